''' <summary>
''' Characteristics of the usual dynamic penetrometers, as suggestions for the user penetrometer
''' of DPutente: the one chosen in the list is copied into the gs_dp_* data with Applica, and
''' DPutente shows it. Where a penetrometer gives a range, the upper end is copied.
''' </summary>
Public Class DPsuggerimenti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its items are m_nomi in the same order, so a selected index addresses the matching row of
    ''' m_dati and entry of m_testi; adding a penetrometer means adding to all three arrays at the
    ''' same position.
    ''' </summary>
    Friend WithEvents lb_penetrometri As ListBox
    Friend WithEvents tb_caratteristiche As TextBox
    Friend WithEvents Applica As Button
    Friend WithEvents Chiudi As Button

    ''' <summary>
    ''' The DPutente to refresh after Applica, set through FormDPutente.
    ''' </summary>
    Private m_dpu As DPutente

    ' Name, hammer mass [kg], fall height [cm], anvil mass [kg], base area [cm²], cylinder length
    ' [cm], cone height [cm], rod mass [kg/m], rod diameter [cm]; the anvil mass of a
    ' penetrometer that does not give it is 0 and is not copied.
    Private ReadOnly m_nomi() As String = {"DPL", "DPH", "DPSH", "AGI-Meardi", "Medio leggero 30-20 o DL030"}
    ''' <summary>
    ''' One row per name, eight columns in the order listed above. Where the text gives a range, the
    ''' upper end is stored: for DPSH the fall is 75 from 50÷75 and the base area is 20 from 16÷20.
    ''' </summary>
    Private ReadOnly m_dati(,) As Double = {{10, 50, 6, 10, 3.57, 1.79, 3, 2.2}, _
                                           {50, 50, 18, 15, 4.37, 2.19, 6, 3.2}, _
                                           {63.5, 75, 30, 20, 9, 2.53, 8, 3.5}, _
                                           {73, 75, 0, 20.27, 2.91, 4.4, 4.6, 3.7}, _
                                           {30, 20, 0, 10, 0.8, 3.1, 2.4, 2.0}}
    ''' <summary>
    ''' Display text per penetrometer, keeping the tolerances and ranges that m_dati reduces to a
    ''' single number.
    ''' </summary>
    Private ReadOnly m_testi() As String = { _
        "Peso del maglio: 10±0,1 kg" & vbCrLf & "Caduta: 50±1,0 cm" & vbCrLf & "Massa: 6 kg" & vbCrLf & "Area di base: 10 cmq" & vbCrLf & _
        "Diametro: 3,57±0,03 cm" & vbCrLf & "Lunghezza cilindro: 3,57±0,1 cm" & vbCrLf & "Altezza cono: 1,79±0,01 cm" & vbCrLf & _
        "Massa aste: 3 kg/m" & vbCrLf & "Diametro aste: 2,2 cm", _
        "Peso del maglio: 50±0,5 kg" & vbCrLf & "Caduta: 50±1,0 cm" & vbCrLf & "Massa: 18 kg" & vbCrLf & "Area di base: 15 cmq" & vbCrLf & _
        "Diametro: 4,37±0,03 cm" & vbCrLf & "Lunghezza cilindro: 4,37±0,1 cm" & vbCrLf & "Altezza cono: 2,19±0,01 cm" & vbCrLf & _
        "Massa aste: 6 kg/m" & vbCrLf & "Diametro aste: 3,2 cm", _
        "Peso del maglio: 63,5±0,5 kg" & vbCrLf & "Caduta: 50÷75 cm" & vbCrLf & "Massa: 18÷30 kg" & vbCrLf & "Area di base: 16÷20 cmq" & vbCrLf & _
        "Diametro: 4,5÷5,05 cm" & vbCrLf & "Lunghezza cilindro: 5,1÷9 cm" & vbCrLf & "Altezza cono: 2,25÷2,53 cm" & vbCrLf & _
        "Massa aste: 6÷8 kg/m" & vbCrLf & "Diametro aste: 3,2÷3,5 cm", _
        "Peso del maglio: 73 kg" & vbCrLf & "Caduta: 75 cm" & vbCrLf & "Area di base: 20,27 cmq" & vbCrLf & "Diametro: 5,08 cm" & vbCrLf & _
        "Lunghezza cilindro: 2,91 cm" & vbCrLf & "Altezza cono: 4,4 cm" & vbCrLf & "Massa aste: 4,6±0,5 kg/m" & vbCrLf & "Diametro aste: 3,7 cm", _
        "Peso del maglio: 30 kg" & vbCrLf & "Caduta: 20 cm" & vbCrLf & "Area di base: 10 cmq" & vbCrLf & "Diametro: 3,57 cm" & vbCrLf & _
        "Lunghezza cilindro: 0,8 cm" & vbCrLf & "Altezza cono: 3,1 cm" & vbCrLf & "Massa aste: 2,4 kg/m" & vbCrLf & "Diametro aste: 2,0 cm"}

    ''' <summary>
    ''' If it is never set, Applica still writes the gs_dp_* values but no form is refreshed.
    ''' </summary>
    Public Property FormDPutente() As DPutente
        Get
            Return m_dpu
        End Get
        Set(ByVal value As DPutente)
            m_dpu = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub InitializeComponent()
        Me.lb_penetrometri = New ListBox()
        Me.tb_caratteristiche = New TextBox()
        Me.Applica = New Button()
        Me.Chiudi = New Button()
        Me.SuspendLayout()
        Me.lb_penetrometri.Location = New Point(12, 12)
        Me.lb_penetrometri.Size = New Size(200, 170)
        Me.lb_penetrometri.Items.AddRange(m_nomi)
        Me.tb_caratteristiche.Location = New Point(220, 12)
        Me.tb_caratteristiche.Size = New Size(230, 170)
        Me.tb_caratteristiche.Multiline = True
        Me.tb_caratteristiche.ReadOnly = True
        Me.Applica.Location = New Point(270, 190)
        Me.Applica.Size = New Size(85, 26)
        Me.Applica.Text = "Applica"
        Me.Chiudi.Location = New Point(365, 190)
        Me.Chiudi.Size = New Size(85, 26)
        Me.Chiudi.Text = "Chiudi"
        Me.Controls.AddRange(New Control() {Me.lb_penetrometri, Me.tb_caratteristiche, Me.Applica, Me.Chiudi})
        Me.ClientSize = New Size(462, 226)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.Manual
        Me.Text = "Suggerimenti caratteristiche penetrometri"
        Me.ResumeLayout(False)
    End Sub

    Private Sub DPsuggerimenti_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Setting the index raises SelectedIndexChanged, so the first penetrometer's text is shown
        ' as soon as the form opens.
        lb_penetrometri.SelectedIndex = 0
    End Sub

    Private Sub lb_penetrometri_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lb_penetrometri.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, and reading m_testi with it would throw.
        If lb_penetrometri.SelectedIndex < 0 Then Exit Sub
        tb_caratteristiche.Text = m_testi(lb_penetrometri.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Copies the chosen penetrometer into the user penetrometer and refreshes DPutente.
    ''' </summary>
    Private Sub Applica_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Applica.Click
        Dim i As Integer = lb_penetrometri.SelectedIndex
        ' With no selection the gs_dp_* values are left untouched.
        If i < 0 Then Exit Sub
        gs_dp_nommag = m_nomi(i)
        gs_dp_pesmag = m_dati(i, 0)
        gs_dp_caduta = m_dati(i, 1)
        ' A zero anvil mass keeps whatever gs_dp_massa already held: choosing AGI-Meardi after DPH
        ' leaves 18.
        If m_dati(i, 2) > 0 Then gs_dp_massa = m_dati(i, 2)
        gs_dp_areaba = m_dati(i, 3)
        gs_dp_luncil = m_dati(i, 4)
        gs_dp_altcon = m_dati(i, 5)
        gs_dp_masast = m_dati(i, 6)
        gs_dp_diaast = m_dati(i, 7)
        ' This runs after every global has been written, so DPutente is refreshed with the
        ' complete set.
        If m_dpu IsNot Nothing Then m_dpu.AggiornaControlli()
    End Sub

    Private Sub Chiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Chiudi.Click
        Me.Close()
    End Sub

End Class

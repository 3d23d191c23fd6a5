''' <summary>
''' Scelta dell'allineamento di un testo: orizzontale (sinistra, centro, destra) e verticale
''' (sopra, centro, linea di base, sotto). Un click su un allineamento orizzontale lo rende
''' AllineamentoOrizzontale e genera ISAllinOrizClick; lo stesso per il verticale.
''' </summary>
Public Class CtrAllineamento
    Inherits UserControl

    ''' <summary>
    ''' Neither event is raised when AllineamentoOrizzontale or AllineamentoVerticale is set from
    ''' code. They are raised only by Oriz_Click and Vert_Click, after a user click.
    ''' </summary>
    Public Event ISAllinOrizClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ISAllinVertClick(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Maps each radio button to the alignment it stands for. Aggiungi fills both maps, and
    ''' Aggiorna and the click handlers read them.
    ''' </summary>
    Private ReadOnly m_ori As New Dictionary(Of RadioButton, G2d.AllinOriz)
    Private ReadOnly m_ver As New Dictionary(Of RadioButton, G2d.AllinVert)
    Private m_o As G2d.AllinOriz = G2d.AllinOriz.Sinistra
    Private m_v As G2d.AllinVert = G2d.AllinVert.Base
    ''' <summary>
    ''' True only while Aggiorna sets Checked. The click handlers test it, so anything they receive
    ''' during that pass changes no property and raises no event.
    ''' </summary>
    Private m_int As Boolean

    Public Sub New()
        Dim go As New GroupBox()
        Dim gv As New GroupBox()
        Me.SuspendLayout()
        go.Text = "Orizzontale"
        go.Dock = DockStyle.Top
        go.Height = 36
        gv.Text = "Verticale"
        gv.Dock = DockStyle.Fill
        Aggiungi(go, m_ori, New String() {"Sinistra", "Centro", "Destra"}, _
                 New G2d.AllinOriz() {G2d.AllinOriz.Sinistra, G2d.AllinOriz.Centro, G2d.AllinOriz.Destra}, AddressOf Oriz_Click)
        Aggiungi(gv, m_ver, New String() {"Su", "Centro", "Base", "Giù"}, _
                 New G2d.AllinVert() {G2d.AllinVert.Sopra, G2d.AllinVert.Centro, G2d.AllinVert.Base, G2d.AllinVert.Sotto}, AddressOf Vert_Click)
        ' gv is added before go. Docking lays out the last-added control first, so go takes the
        ' top strip and gv fills what remains.
        Me.Controls.Add(gv)
        Me.Controls.Add(go)
        Me.Size = New Size(234, 75)
        Me.ResumeLayout(False)
        ' Checks the buttons for the starting values Sinistra and Base.
        Aggiorna()
    End Sub

    ''' <summary>
    ''' Pairs testi(i) with valori(i), so valori needs at least as many items as testi. All buttons
    ''' of a group share one panel, so checking one unchecks the others.
    ''' </summary>
    Private Shared Sub Aggiungi(Of T)(ByVal g As GroupBox, ByVal d As Dictionary(Of RadioButton, T), ByVal testi As String(), ByVal valori As T(), ByVal clic As EventHandler)
        Dim p As New FlowLayoutPanel()
        p.Dock = DockStyle.Fill
        ' Keeps every button of the group on one line, which the fixed 36-pixel box height relies
        ' on.
        p.WrapContents = False
        For i As Integer = 0 To testi.Length - 1
            Dim r As New RadioButton()
            r.Text = testi(i)
            r.AutoSize = True
            r.Margin = New Padding(0, 0, 4, 0)
            AddHandler r.Click, clic
            d.Add(r, valori(i))
            p.Controls.Add(r)
        Next
        g.Controls.Add(p)
    End Sub

    Public Property AllineamentoOrizzontale() As G2d.AllinOriz
        Get
            Return m_o
        End Get
        Set(ByVal value As G2d.AllinOriz)
            m_o = value
            ' Refreshes the buttons but raises no event.
            Aggiorna()
        End Set
    End Property

    Public Property AllineamentoVerticale() As G2d.AllinVert
        Get
            Return m_v
        End Get
        Set(ByVal value As G2d.AllinVert)
            m_v = value
            Aggiorna()
        End Set
    End Property

    ''' <summary>
    ''' Allineamento orizzontale e verticale scelto.
    ''' </summary>
    Public ReadOnly Property Allineamento() As G2d.Allineamento
        Get
            Return New G2d.Allineamento(m_o, m_v)
        End Get
    End Property

    Private Sub Aggiorna()
        m_int = True
        For Each kv As KeyValuePair(Of RadioButton, G2d.AllinOriz) In m_ori
            kv.Key.Checked = (kv.Value = m_o)
        Next
        For Each kv As KeyValuePair(Of RadioButton, G2d.AllinVert) In m_ver
            kv.Key.Checked = (kv.Value = m_v)
        Next
        m_int = False
    End Sub

    Private Sub Oriz_Click(ByVal sender As Object, ByVal e As EventArgs)
        If m_int Then Exit Sub
        ' The sender is looked up in m_ori. Only buttons created by Aggiungi carry this handler,
        ' so the key is present.
        AllineamentoOrizzontale = m_ori(CType(sender, RadioButton))
        RaiseEvent ISAllinOrizClick(Me, EventArgs.Empty)
    End Sub

    Private Sub Vert_Click(ByVal sender As Object, ByVal e As EventArgs)
        If m_int Then Exit Sub
        AllineamentoVerticale = m_ver(CType(sender, RadioButton))
        RaiseEvent ISAllinVertClick(Me, EventArgs.Empty)
    End Sub

End Class

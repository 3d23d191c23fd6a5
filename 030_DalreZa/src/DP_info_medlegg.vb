''' <summary>
''' Information on the medium-light penetrometer 30-20 (DL030): its characteristics and how its
''' blow counts turn into Nspt (De Mello coefficients, as in DPvisualizzaNspt and CalcNSptQuota).
''' </summary>
Public Class DP_info_medlegg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read-only text that holds the penetrometer's characteristics and its Nspt conversion rule;
    ''' the form has no other state.
    ''' </summary>
    Friend WithEvents tb_info As TextBox
    Friend WithEvents Chiudi As Button

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub InitializeComponent()
        Me.tb_info = New TextBox()
        Me.Chiudi = New Button()
        Me.SuspendLayout()
        Me.tb_info.Location = New Point(12, 12)
        Me.tb_info.Size = New Size(420, 250)
        Me.tb_info.Multiline = True
        Me.tb_info.ReadOnly = True
        Me.tb_info.Text = _
            "*** Medio leggero 30-20 o DL030 ***" & vbCrLf & vbCrLf & _
            "Peso del maglio: 30 kg" & vbCrLf & "Caduta: 20 cm" & vbCrLf & "Area di base: 10 cmq" & vbCrLf & _
            "Diametro: 3,57 cm" & vbCrLf & "Altezza cono: 3,1 cm" & vbCrLf & "Massa aste: 2,4 kg/m" & vbCrLf & _
            "Diametro aste: 2,0 cm" & vbCrLf & vbCrLf & _
            "Il numero di colpi Ndp è trasformato in Nspt = Ndp / c con i coefficienti di De Mello:" & vbCrLf & _
            "- ghiaie e sabbie: c = 0,97 per Ndp da 8 a 15, c = 1,1 per Ndp da 15 a 30;" & vbCrLf & _
            "- limi e argille: c = 0,75 per Ndp da 8 a 14, c = 0,9 per Ndp da 14 a 18." & vbCrLf & _
            "Fuori da questi intervalli la correlazione non è disponibile."
        Me.Chiudi.Location = New Point(347, 270)
        Me.Chiudi.Size = New Size(85, 26)
        Me.Chiudi.Text = "Chiudi"
        Me.Controls.AddRange(New Control() {Me.tb_info, Me.Chiudi})
        Me.ClientSize = New Size(444, 306)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Text = "Penetrometro medio leggero 30-20"
        Me.ResumeLayout(False)
    End Sub

    Private Sub Chiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Chiudi.Click
        Me.Close()
    End Sub

End Class

''' <summary>
''' Suggestions for the two data that every liquefaction method uses: the maximum ground
''' acceleration, with the reference values of the seismic zones (those of gs_liq_ag), and the
''' magnitude.
''' </summary>
Public Class Suggerimenti_liq
    Inherits System.Windows.Forms.Form

    Friend WithEvents tb_info As TextBox
    Friend WithEvents Chiudi As Button

    Public Sub New()
        InitializeComponent()
        ' Called after InitializeComponent, so the text box and button already exist when the form
        ' is passed on.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub InitializeComponent()
        Me.tb_info = New TextBox()
        Me.Chiudi = New Button()
        Me.SuspendLayout()
        Me.tb_info.Location = New Point(12, 12)
        Me.tb_info.Size = New Size(420, 200)
        Me.tb_info.Multiline = True
        Me.tb_info.ReadOnly = True
        Me.tb_info.Text = _
            "Accelerazione max: accelerazione orizzontale massima al suolo, in frazione di g (da 0 a 1)." & vbCrLf & _
            "Valori di riferimento per zona sismica:" & vbCrLf & _
            "- zona 1: 0,35" & vbCrLf & "- zona 2: 0,25" & vbCrLf & "- zona 3: 0,15" & vbCrLf & "- zona 4: 0,05" & vbCrLf & vbCrLf & _
            "Magnitudo M: magnitudo del terremoto di riferimento (da 0 a 10). I metodi sono riferiti a " & _
            "M = 7,5 e correggono la sollecitazione per magnitudo diverse."
        Me.Chiudi.Location = New Point(347, 220)
        Me.Chiudi.Size = New Size(85, 26)
        Me.Chiudi.Text = "Chiudi"
        Me.Controls.AddRange(New Control() {Me.tb_info, Me.Chiudi})
        Me.ClientSize = New Size(444, 256)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Suggerimenti per la liquefazione"
        Me.ResumeLayout(False)
    End Sub

    Private Sub Chiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Chiudi.Click
        Me.Close()
    End Sub

End Class

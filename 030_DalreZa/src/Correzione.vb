Public Class Correzione
	Private Sub Annulla_Click(sender As Object, e As EventArgs) Handles Annulla.Click
		Me.Close()
	End Sub

	''' <summary>
	''' AutoScaleMode is None; ScalaFontDpi must run after controls exist.
	''' </summary>
	Public Sub New()

		' La chiamata è richiesta da Progettazione Windows Form.
		InitializeComponent()

		' Aggiungere le eventuali istruzioni di inizializzazione dopo InitializeComponent().
		MideVan.WGui.ScalaFontDpi(Me, 96)
	End Sub
End Class

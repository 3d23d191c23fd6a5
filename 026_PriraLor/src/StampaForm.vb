''' <summary>
''' Closes the dialog with DialogResult.OK when the OK button is clicked.
''' </summary>
Public Class StampaForm

  Private Sub c_btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_btnOK.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

End Class

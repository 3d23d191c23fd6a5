''' <summary>Convenzioni dei segni dei sestetti di sollecitazione.</summary>
Public Class Convenzioni

    ''' <summary>Nasconde la finestra, che il proprietario riapre con Show.</summary>
    Private Sub bt_chiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_chiudi.Click
        Me.Hide()
    End Sub

    Private Sub Convenzioni_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class

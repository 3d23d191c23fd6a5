''' <summary>
''' Esito delle verifiche: icona e fattore di sicurezza minimo per elemento, tabelle dei risultati.
''' </summary>
Public Class NA1_00_verifiche

    Private Sub chiudi_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chiudi_c.Click

        Me.Close()

    End Sub

End Class

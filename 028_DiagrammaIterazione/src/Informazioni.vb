''' <summary>
''' Window whose shown code only closes itself when Button1 is clicked.
''' </summary>
Public Class Informazioni

    ''' <summary>
    ''' Me.Close closes just this window, returning control to its opener.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class

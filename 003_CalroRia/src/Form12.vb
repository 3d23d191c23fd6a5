''' <summary>
''' Read-only, always-on-top tool window that shows the classifications carried out (note_class_eseg).
''' </summary>
Public Class Form12

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Form12_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = note_class_eseg
        TextBox1.Select(0, 0)
    End Sub
End Class

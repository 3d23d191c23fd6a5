''' <summary>
''' Shows and edits one of two values, 0.8 or 1, held in com_cparte at index com_cselez. On load,
''' the stored value picks the matching radio button and enables its label. Each radio's
''' CheckedChanged handler writes its own value back and swaps which label is enabled. OK closes the
''' dialog with an OK result.
''' </summary>
Public Class FattorePartecipaz
    Private b_eventoff As Boolean


    Private Sub FattorePartecipaz_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        b_eventoff = True
        ' The stored value must be exactly 0.8 or 1 to select a radio; any other value leaves the
        ' buttons and labels as the designer set them.
        If com_cparte(com_cselez) = 0.8 Then
            rb_legno.Checked = True
            rb_altro.Checked = False
            lb_legno.Enabled = True
            lb_altro.Enabled = False
        ElseIf com_cparte(com_cselez) = 1 Then
            rb_legno.Checked = False
            rb_altro.Checked = True
            lb_legno.Enabled = False
            lb_altro.Enabled = True
        End If
        b_eventoff = False

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub rb_legno_CheckedChanged(sender As Object, e As EventArgs) Handles rb_legno.CheckedChanged
        If rb_legno.Checked Then
            ' The shared array is updated as soon as the radio changes, so the choice persists
            ' even if the dialog is closed without pressing OK.
            com_cparte(com_cselez) = 0.8
            rb_altro.Checked = False
            lb_legno.Enabled = True
            lb_altro.Enabled = False
        End If
    End Sub

    Private Sub rb_altro_CheckedChanged(sender As Object, e As EventArgs) Handles rb_altro.CheckedChanged
        If rb_altro.Checked Then
            com_cparte(com_cselez) = 1
            rb_altro.Checked = True
            lb_legno.Enabled = False
            lb_altro.Enabled = True
        End If
    End Sub

    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles c_ok.Click
        ' Setting DialogResult before Close makes ShowDialog return OK to the caller.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class

' Shows a text box for entering text and returns its contents one line at a time. premutoOK is
' reset on load and set to 1 only by the OK button, so after closing the caller checks it before
' pulling lines with stringariga_. Each stringariga_ call removes the returned line from the text
' box.
Imports na101.VarBan

Public Class NA1_00_datitesto

    Public premutoOK As Integer
    '
    Private Sub NA1_00_datitesto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cancel and the window close box both leave this at 0.
        Me.premutoOK = 0
    End Sub
    '
    Private Sub annulla_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles annulla_c.Click
        Me.Close()
    End Sub
    '
    Private Sub ok_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok_c.Click
        Me.premutoOK = 1
        Me.Close()
    End Sub
    '
    Public Function stringariga_() As String
        Dim primo_ritorno, s As String
        Dim p1 As Integer
        ' For example, "abc" CR LF "def" gives p1 = 4 and returns "abc", leaving LF "def", because
        ' Trim does not remove LF. The next call finds no CR, takes all the text and strips the
        ' LF, and returns "def". This is why both CR and LF are replaced.
        p1 = InStr(Me.testo_c.Text, vbCr)
        If p1 > 0 Then
            primo_ritorno = Trim(Microsoft.VisualBasic.Left(Me.testo_c.Text, p1 - 1))
            Me.testo_c.Text = Trim(Microsoft.VisualBasic.Right(Me.testo_c.Text, Len(Me.testo_c.Text) - p1))
        Else
            ' The last line, or an empty box, is taken whole and the box is cleared, so later
            ' calls return "".
            primo_ritorno = Me.testo_c.Text
            Me.testo_c.Text = ""
        End If
        s = vbCr
        VarieBanali.sostituisci_stringa(primo_ritorno, s, "", 0, 0, 0, 0)
        s = vbLf
        VarieBanali.sostituisci_stringa(primo_ritorno, s, "", 0, 0, 0, 0)
        Return Trim(primo_ritorno)
    End Function
    '
End Class

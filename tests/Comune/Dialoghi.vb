''' <summary>
''' For the tests that drive a program's own dialogs (linked into their projects): modal boxes
''' answered as the user would, and the programs that a command starts.
''' </summary>
Module Dialoghi

    ''' <summary>
    ''' Runs azione and answers the dialogs it opens: a file dialog with the name nf, each message
    ''' box with Cancel (or its only button). Returns the messages shown.
    ''' </summary>
    Function Rispondi(ByVal azione As Action, Optional ByVal nf As String = "") As List(Of String)
        Dim messaggi As New List(Of String)
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToArray()
                                       ' Mono's message box keeps its text in msgbox_text.
                                       Dim testo As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                       If testo IsNot Nothing Then
                                           messaggi.Add(CStr(testo.GetValue(f)))
                                           f.DialogResult = DialogResult.Cancel
                                       Else
                                           f.ActiveControl.Text = nf
                                           CType(f.AcceptButton, Button).PerformClick()
                                       End If
                                   Next
                               End Sub
            t.Start()
            azione()
        End Using
        Return messaggi
    End Function

    ''' <summary>
    ''' The process whose command line (in /proc) holds testo, waited for up to 10 s.
    ''' </summary>
    Function Avviato(ByVal testo As String) As Process
        For i As Integer = 1 To 100
            For Each p As Process In Process.GetProcesses()
                Try
                    If IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(testo) Then Return p
                Catch ex As Exception
                End Try
            Next
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

End Module

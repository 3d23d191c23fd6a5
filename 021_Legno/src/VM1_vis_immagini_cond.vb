''' <summary>
''' Shows one image in a modal form whose size follows the picture box, optionally placed at given
''' screen coordinates. Each of the three loaders (from an Image, a file or an embedded resource)
''' puts the image into the picture box and then calls VM4_interna. VM4_interna stores the title and
''' position in fields and then calls ShowDialog, so the Load handler reads the fields only after
''' they are set. The default coordinates of -1 leave the form where Windows places it.
''' </summary>
Public Class VM1_vis_immagini_cond
    Private VM3_mouse_X As Integer
    Private VM3_mouse_Y As Integer

    Private Sub VM1_visulizza_immagini_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PB_immagine_c.Left = 2
        PB_immagine_c.Top = 2
        ' The picture box sits at 2,2, and the form gets a fixed margin around it in both width
        ' and height.
        Me.Width = PB_immagine_c.Width + 10
        Me.Height = PB_immagine_c.Height + 32
        ' The position is used only when both coordinates are positive, so a single -1 or 0 keeps
        ' the default placement.
        If VM3_mouse_X > 0 And VM3_mouse_Y > 0 Then
            Me.Left = VM3_mouse_X
            Me.Top = VM3_mouse_Y
        End If
    End Sub

    Private Sub VM4_interna(ByVal titoloform As String, ByVal pos_X As Integer, ByVal pos_y As Integer)
        Me.Text = titoloform
        VM3_mouse_X = pos_X
        VM3_mouse_Y = pos_y
        Me.ShowDialog()
    End Sub

    Sub VM2_carica_da_image(ByVal varimm As Image, _
                            Optional ByVal titoloform As String = "IMMAGINE", _
                            Optional ByVal pos_X As Integer = -1, _
                            Optional ByVal pos_y As Integer = -1)
        PB_immagine_c.Image = varimm
        VM4_interna(titoloform, pos_X, pos_y)
    End Sub

    Sub VM2_carica_da_file(ByVal nomfil As String, _
                           Optional ByVal titoloform As String = "IMMAGINE", _
                           Optional ByVal pos_X As Integer = -1, _
                           Optional ByVal pos_y As Integer = -1)

        On Error GoTo L0
        Using immagine As New System.IO.FileStream(nomfil, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ' Copying into a new Bitmap keeps the image usable after the Using block closes the
            ' file stream.
            PB_immagine_c.Image = New Bitmap(Image.FromStream(immagine))
        End Using
        On Error GoTo 0
        VM4_interna(titoloform, pos_X, pos_y)
        Exit Sub
' Any failure while opening or decoding ends here, so an unreadable image also shows the "not
' found" message.
L0:
        On Error GoTo 0
        MsgBox("File immagine non trovato:" & Chr(13) & nomfil, MsgBoxStyle.Exclamation, "VISUALIZZATORE IMMAGINI")
        Me.Close()
    End Sub

    Sub VM2_carica_da_risorsa_incorporata(ByVal nomris As String, _
                                     Optional ByVal titoloform As String = "IMMAGINE", _
                                     Optional ByVal pos_X As Integer = -1, _
                                     Optional ByVal pos_y As Integer = -1)
        Dim MyStream As System.IO.Stream
        Dim MyImage As System.Drawing.Bitmap

        ' The resource name is the form's CompanyName, a dot and nomris.
        MyStream = Me.GetType().Assembly.GetManifestResourceStream(Me.CompanyName & "." & nomris)

        If MyStream Is Nothing Then
            MsgBox("File immagine non trovato:" & Chr(13) & nomris, MsgBoxStyle.Exclamation, "VISUALIZZATORE IMMAGINI")
            Me.Close()
            Exit Sub
        End If

        MyImage = New System.Drawing.Bitmap(MyStream)
        PB_immagine_c.Image = MyImage
        VM4_interna(titoloform, pos_X, pos_y)
        ' The stream is closed only after the dialog returns, so it stays open while the Bitmap
        ' built from it is on screen.
        MyStream.Close()


    End Sub

End Class

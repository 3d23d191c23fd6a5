' Handles clicks and edits on the parameter panel of this user control. The folder title link
' either shows the main folder's name, or asks for confirmation and then restores the default
' values of every parameter in the active subfolder before rebuilding the panel. The fifteen
' parameter links and fifteen check boxes each pass their fixed slot number, 0 to 14, to one
' shared handler, so per-row behaviour belongs in parametroClick and checkChanged rather than in
' these subs. The reset button restores defaults for every parameter in gp2_dt and rebuilds the
' panel from the top. The scroll bar refills the rows from its new value.
Partial Public Class finPar
    Inherits System.Windows.Forms.UserControl

    '---------------------------------------------------------------------------------------------
    'nomeevento: titolo_c_LinkClicked    (titolo)
    'inputs:     sender as object  evento as linklabelLinkClickedeventarg
    'outputs:    sender as object  evento as linklabelLinkClickedeventarg
    'do:         click sul link
    '---------------------------------------------------------------------------------------------
    Private Sub titolo_c_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles titolo_c.LinkClicked
        Dim risp, posme0_, posme1_ As Integer
        ' The two indices are read back after nodoAttivo; a posme1_ of -1 is treated as the main
        ' folder, which has no parameter list of its own to reset and only gets an information
        ' box.
        Call nodoAttivo(posme0_, posme1_)
        If posme1_ = -1 Then
            MsgBox("Cartella principale: " + titolo_c.Text)
        Else

            ' The prompt shows npaSM, the number of entries in ppaSM that the loop below walks, so
            ' the count shown is the count reset.
            risp = MsgBox("Cartella: " & titolo_c.Text & vbCr & "Numero parametri: " & npaSM & vbCr & "Imposta i valori di default per titti i parametri di questa cartella?" _
                          , MsgBoxStyle.YesNo, "Imposta valori di default")
            If risp <> vbYes Then Exit Sub
            ' Each ppaSM entry is an index into the gp2_dt arrays. All three typed slots (integer,
            ' double, string) are copied from default to current without checking tipo, so the
            ' reset works whatever the parameter's type. For example, with npaSM = 3 and ppaSM =
            ' {7, 8, 12}, only indices 7, 8 and 12 change.
            For i = 0 To npaSM - 1
                gp2_dt.VuteI(ppaSM(i)) = gp2_dt.VpreI(ppaSM(i))
                gp2_dt.VuteD(ppaSM(i)) = gp2_dt.VpreD(ppaSM(i))
                gp2_dt.VuteS(ppaSM(i)) = gp2_dt.VpreS(ppaSM(i))
            Next
            ' The same folder is rebuilt so the restored values appear at once. The last argument
            ' 0 is passed as in the full reset below.
            Call costruisciPannello(posme0_, posme1_, 0)
        End If

    End Sub


    '---------------------------------------------------------------------------------------------
    'nomeevento: parX_LinkClicked  (i nomi dei parametri)
    'inputs:     sender as object  evento as linklabelLinkClickedeventarg
    'outputs:    sender as object  evento as linklabelLinkClickedeventarg
    'do:         click su un parametro
    '---------------------------------------------------------------------------------------------
    Private Sub c_parametro00_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro00.LinkClicked
        ' Each link handler forwards only its slot number, 0 for c_parametro00 through 14 for
        ' c_parametro14, so adding a row means adding a control, a handler and the next number.
        Call parametroClick(0)
    End Sub

    Private Sub c_parametro01_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro01.LinkClicked
        Call parametroClick(1)
    End Sub

    Private Sub c_parametro02_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro02.LinkClicked
        Call parametroClick(2)
    End Sub

    Private Sub c_parametro03_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro03.LinkClicked
        Call parametroClick(3)
    End Sub

    Private Sub c_parametro04_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro04.LinkClicked
        Call parametroClick(4)
    End Sub

    Private Sub c_parametro05_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro05.LinkClicked
        Call parametroClick(5)
    End Sub

    Private Sub c_parametro06_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro06.LinkClicked
        Call parametroClick(6)
    End Sub

    Private Sub c_parametro07_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro07.LinkClicked
        Call parametroClick(7)
    End Sub

    Private Sub c_parametro08_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro08.LinkClicked
        Call parametroClick(8)
    End Sub

    Private Sub c_parametro09_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro09.LinkClicked
        Call parametroClick(9)
    End Sub


    Private Sub c_parametro10_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro10.LinkClicked
        Call parametroClick(10)
    End Sub

    Private Sub c_parametro11_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro11.LinkClicked
        Call parametroClick(11)
    End Sub

    Private Sub c_parametro12_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro12.LinkClicked
        Call parametroClick(12)
    End Sub

    Private Sub c_parametro13_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro13.LinkClicked
        Call parametroClick(13)
    End Sub

    Private Sub c_parametro14_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles c_parametro14.LinkClicked
        Call parametroClick(14)
    End Sub

    '---------------------------------------------------------------------------------------------
    'nomeevento: reimposta_c_Click
    'inputs:     sender as object  evento as eventargs
    'outputs:    sender as object  evento as eventargs
    'do:         reimposta il valore di default al parametro
    '---------------------------------------------------------------------------------------------
    Private Sub reimposta_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reimposta_c.Click
        Dim risp As Integer
        ' Unlike the folder link, this reset touches the whole database, so it has its own
        ' confirmation and stops on anything but Yes.
        risp = MsgBox("Tutti i parametri verranno impostati al loro valore di default." & vbCr & _
                      "Si desidera procedere ?", MsgBoxStyle.YesNo, "Attenzione!")
        If risp <> vbYes Then Exit Sub

        ' This walks every index below nroPar directly, not a folder's ppaSM list. Free slots left
        ' between inserted indices are overwritten too, default onto current.
        For i = 0 To gp2_dt.nroPar - 1
            gp2_dt.VuteI(i) = gp2_dt.VpreI(i)
            gp2_dt.VuteD(i) = gp2_dt.VpreD(i)
            gp2_dt.VuteS(i) = gp2_dt.VpreS(i)
        Next
        ' Passing -1, -1 uses the same no-subfolder marker that nodoAttivo reports for the main
        ' folder, so the panel is rebuilt from the top level.
        Call costruisciPannello(-1, -1, 0)
    End Sub

    Private Sub c_Check00_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check00.CheckedChanged
        ' As with the links, each check box passes its fixed slot number, 0 to 14, to
        ' checkChanged.
        Call checkChanged(0)
    End Sub

    Private Sub c_Check01_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check01.CheckedChanged
        Call checkChanged(1)
    End Sub

    Private Sub c_Check02_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check02.CheckedChanged
        Call checkChanged(2)
    End Sub

    Private Sub c_Check03_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check03.CheckedChanged
        Call checkChanged(3)
    End Sub

    Private Sub c_Check04_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check04.CheckedChanged
        Call checkChanged(4)
    End Sub

    Private Sub c_Check05_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check05.CheckedChanged
        Call checkChanged(5)
    End Sub

    Private Sub c_Check06_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check06.CheckedChanged
        Call checkChanged(6)
    End Sub

    Private Sub c_Check07_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check07.CheckedChanged
        Call checkChanged(7)
    End Sub

    Private Sub c_Check08_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check08.CheckedChanged
        Call checkChanged(8)
    End Sub

    Private Sub c_Check09_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check09.CheckedChanged
        Call checkChanged(9)
    End Sub

    Private Sub c_Check10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check10.CheckedChanged
        Call checkChanged(10)
    End Sub

    Private Sub c_Check11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check11.CheckedChanged
        Call checkChanged(11)
    End Sub

    Private Sub c_Check12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check12.CheckedChanged
        Call checkChanged(12)
    End Sub

    Private Sub c_Check13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check13.CheckedChanged
        Call checkChanged(13)
    End Sub

    Private Sub c_Check14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_Check14.CheckedChanged
        Call checkChanged(14)
    End Sub

    Private Sub c_descr09_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_descr09.TextChanged

    End Sub


    Private Sub c_scroollbar_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles c_scroollbar.Scroll
        ' The refill is skipped while disattClickLoc is 1, or when the scroll value already equals
        ' the number shown in the first index label cIndice_(0). This way an event for the
        ' position already on screen does not rebuild the rows.
        If (disattClickLoc = 1) Or c_scroollbar.Value = CInt(cIndice_(0).Text) Then Exit Sub

        ' The scroll value is passed as the starting point for refilling the visible rows.
        Call riempioPannello(c_scroollbar.Value)
    End Sub

End Class

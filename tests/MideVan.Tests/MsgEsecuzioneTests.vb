Imports MideVan
Imports Xunit

Public Class MsgEsecuzioneTests

    ' Il calcolo lanciato dalla finestra di esecuzione (003, traiettorie di caduta massi) gira in
    ' background con i suoi messaggi e l'avanzamento; con AutoChiudi la finestra si chiude da
    ' sé al termine.
    <Fact>
    Public Sub FinestraEsecuzione_EsegueIlLavoroESiChiudeAlTermine()
        ' Records the thread id at each of the four steps of the job.
        Dim fatti As New List(Of Integer)
        ' The id of the test thread, used to show that the job does not run on it.
        Dim filo As Integer = Threading.Thread.CurrentThread.ManagedThreadId
        Using frm As New FrmMsgEsecuzioneBgt
            ' ShowDialog below returns only because AutoChiudi closes the window by itself when
            ' the job ends.
            frm.MsgOpzioniChiusura = FrmMsgEsecuzioneBgt.OpzioniChiusura.AutoChiudi
            frm.MsgMostraMessaggi = True
            frm.MsgFunzioneAvvio = Sub(ies As IMsgEsecuzione)
                                       ies.MsgAscoltatore.Messaggio("*** AVVIO ANALISI ***", Msg.TipoMessaggio.Info)
                                       For i As Integer = 1 To 4
                                           fatti.Add(Threading.Thread.CurrentThread.ManagedThreadId)
                                           ' Progress goes 25, 50, 75, 100.
                                           ies.MsgAvanzamento.Avanza(i * 25)
                                       Next
                                       ies.MsgAscoltatore.Messaggio("*** ANALISI TERMINATA ***", Msg.TipoMessaggio.Info)
                                   End Sub
            Assert.Equal(DialogResult.OK, frm.ShowDialog())
        End Using
        Assert.Equal(4, fatti.Count)
        ' None of the steps ran on the thread that opened the dialog.
        Assert.DoesNotContain(filo, fatti)
    End Sub

    ' Un lavoro che fallisce lascia il suo errore fra i messaggi del controllo (005, ricerca dei
    ' file), che segnala comunque la fine.
    <Fact>
    Public Sub ControlloEsecuzione_ErroreDelLavoroFraIMessaggi()
        Using f As New Form, c As New CtrMsgEsecuzioneBgt
            f.Controls.Add(c)
            f.Show()
            Dim finito As Boolean = False
            AddHandler c.IsMsgEsecuzioneTerminata, Sub(s, e) finito = True
            ' The list is emptied first, so the suggestion added next is the first item, ahead of
            ' anything the job writes.
            c.MsgSvuota()
            c.MsgAggiungi("Avviare la ricerca dei file!", String.Empty, Msg.TipoMessaggio.Suggerimento)
            c.MsgFunzione = Sub(ies As IMsgEsecuzione)
                                ies.MsgAscoltatore.Messaggio("Cartella letta.", Msg.TipoMessaggio.Informazione)
                                ' The job writes one message and then throws; the exception's text
                                ' is expected as a list item and is counted as an error.
                                Throw New IO.DirectoryNotFoundException("La cartella non esiste.")
                            End Sub
            ' MsgAvvia returns before the job ends, so the loop pumps messages with DoEvents until
            ' the end event arrives, giving up after 20 seconds.
            c.MsgAvvia()
            Dim limite As DateTime = DateTime.Now.AddSeconds(20)
            While Not finito AndAlso DateTime.Now < limite
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
            Assert.True(finito)
            Assert.False(c.MsgInEsecuzione)
            Dim lv As ListView = c.Controls.OfType(Of ListView).Single
            ' Order kept: the message added beforehand, the job's message, then the exception's
            ' text.
            Assert.Equal(New String() {"Avviare la ricerca dei file!", "Cartella letta.", "La cartella non esiste."}, _
                         lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
            Assert.Equal(1, c.MsgNumeroErrori)
        End Using
    End Sub

End Class

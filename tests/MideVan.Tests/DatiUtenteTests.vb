Imports MideVan
Imports Xunit

Public Class DatiUtenteTests

    ''' <summary>
    ''' Collects the text from both listener methods, whatever the message type, so the test can
    ''' count the messages.
    ''' </summary>
    Private Class Ascoltatore
        Implements IMsgAscoltatore
        Public Testi As New List(Of String)
        Public Sub Messaggio(ByVal testo As String, ByVal tipo As Msg.TipoMessaggio) Implements IMsgAscoltatore.Messaggio
            Testi.Add(testo)
        End Sub
        Public Sub MessaggioTitolo(ByVal testo As String, ByVal titolo As String, Optional ByVal tipo As Msg.TipoMessaggio = Msg.TipoMessaggio.Info) Implements IMsgAscoltatore.Messaggio
            Testi.Add(testo)
        End Sub
    End Class

    ' La richiesta di assistenza (019) prende mittente, chiave e server dai dati dell'utente
    ' nella cartella delle impostazioni; senza il file lo segnala.
    <Fact>
    Public Sub DatiUtente_LettiDallaCartellaImpostazioni()
        ' A GUID without dashes gives each run its own empty settings folder.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "MideVanTest_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Try
            Dim msg As New Ascoltatore
            Dim dut As New DatiUtente
            ' With no data file, LeggiDatiUtente returns False and reports exactly one message.
            Assert.False(LeggiDatiUtente(dut, dir, "IS CarInc", msg))
            Assert.Single(msg.Testi)

            ' The data file is "datiutente.txt" in the given folder, one "Key = value" line per
            ' field; the values come back without the spaces around "=".
            IO.File.WriteAllLines(IO.Path.Combine(dir, "datiutente.txt"), New String() { _
                "NomeUtente = Mario Rossi", "EMailUtente = mario.rossi@example.org", "IdChiave = 1234", "SmtpServer = 127.0.0.1"})
            Assert.True(LeggiDatiUtente(dut, dir, "IS CarInc", msg))
            Assert.Equal("Mario Rossi", dut.NomeUtente)
            Assert.Equal("mario.rossi@example.org", dut.EMailUtente)
            Assert.Equal("1234", dut.IdChiave)
            Assert.Equal("127.0.0.1", dut.SmtpServer)
        Finally
            ' The recursive delete also removes the data file written above.
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

End Class

Imports System.IO
Imports System.IO.Compression
Imports Xunit

''' <summary>
''' Sends a support request through the form to a local SMTP receiver, then reads the zipped project
''' back out of the raw message.
''' </summary>
Public Class InvioEMailTests

    <Fact>
    Public Sub RichiestaAssistenza_ArrivaAlServerConIlProgettoCompresso()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        ' Port 0 lets the system pick a free port. The port is read back into the user data so the
        ' form sends here.
        Using r As New SmtpRicevitore.Ricevitore(0)
            ' Il server SMTP è quello dei dati dell'utente, come in EMailAuto.Main.
            File.WriteAllLines(Path.Combine(dir, MideVan.FILE_DATI_UTENTE), New String() {
                "NomeUtente = Mario Rossi", "EMailUtente = mario.rossi@studio.example", "IdChiave = 1234",
                "SmtpServer = 127.0.0.1:" & r.Porta.ToString()})
            Dim dut As New MideVan.DatiUtente
            ' The user data must be read from the file just written. The SMTP server the form uses
            ' comes from it.
            Assert.True(MideVan.LeggiDatiUtente(dut, dir, "IS Paratie", Nothing))
            Dim prg As String = Path.Combine(dir, "progetto.prt")
            File.WriteAllText(prg, "mod_NumeroStep = 1")

            Using f As New FrmInvioEMailBgt
                f.EMailNomeMittente = dut.NomeUtente
                f.EMailIndirizzoMittente = dut.EMailUtente
                f.EMailBloccaMittente = True
                f.EMailNomeDestinatario = "Servizio Clienti"
                f.EMailIndirizzoDestinatario = "assistenza@fornitore.example"
                f.EMailBloccaDestinatario = True
                f.EMailOggetto = "Richiesta assistenza, IS Paratie 12"
                f.EMailAllegato = prg
                f.EMailBloccaAllegato = True
                f.EMailComprimiAllegato = True
                f.EMailMessaggio = "Richiesta assistenza."
                f.EMailMessaggioProtetto = "ID chiave: " & dut.IdChiave
                f.EMailSmtpServer = dut.SmtpServer
                ' With this flag the form closes itself after sending. The wait loop below depends
                ' on that to know the send has finished.
                f.EMailChiudiSuInvio = True
                f.Show()
                ' Invio nel testo del messaggio va a capo: il tasto resta alla casella.
                Dim invio As Message = Message.Create(f.tb_messaggio.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
                Assert.False(f.tb_messaggio.PreProcessMessage(invio))
                f.bt_invia.PerformClick()
                ' Un secondo clic mentre l'invio è in corso non manda nulla.
                GetType(FrmInvioEMailBgt).GetMethod("bt_invia_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, New Object() {f.bt_invia, EventArgs.Empty})
                ' L'invio è in background: si attende che la finestra si chiuda da sé.
                Dim limite As DateTime = DateTime.Now.AddSeconds(30)
                ' Pumps messages so the background send can complete and close the form. The loop
                ' gives up after 30 seconds.
                While Not f.IsDisposed AndAlso DateTime.Now < limite
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                End While
                Assert.True(f.IsDisposed)
            End Using

            Dim m As SmtpRicevitore.MessaggioRicevuto = Assert.Single(r.Messaggi)
            Assert.Equal("mario.rossi@studio.example", m.Mittente)
            Assert.Equal(New String() {"assistenza@fornitore.example"}, m.Destinatari.ToArray())
            Assert.Contains("ID chiave: 1234", m.Dati)

            ' Allegato: il progetto compresso in progetto.prt.zip, in base64 dopo le intestazioni
            ' della sua parte.
            Dim i As Integer = m.Dati.IndexOf("progetto.prt.zip")
            Assert.True(i > 0)
            ' The blank line after the attachment name ends that part's headers; adding 4 skips
            ' the two line breaks. The next line break followed by "--" starts the boundary that
            ' ends the base64 text.
            Dim j As Integer = m.Dati.IndexOf(vbCrLf & vbCrLf, i) + 4
            Dim k As Integer = m.Dati.IndexOf(vbCrLf & "--", j)
            ' The base64 body is split across lines, so the line breaks are removed before
            ' decoding.
            Dim zip() As Byte = Convert.FromBase64String(m.Dati.Substring(j, k - j).Replace(vbCrLf, ""))
            ' The archive is expected to hold the project under its own name.
            Using z As New ZipArchive(New MemoryStream(zip)), rd As New StreamReader(z.GetEntry("progetto.prt").Open())
                Assert.Equal("mod_NumeroStep = 1", rd.ReadToEnd())
            End Using
        End Using
        Directory.Delete(dir, True)
    End Sub

End Class

''' <summary>
''' Composizione e invio di un messaggio di posta elettronica: mittente, destinatario,
''' oggetto, allegato (compresso in zip se richiesto) e testo, ciascuno modificabile o bloccato,
''' più un testo protetto, mai modificabile, aggiunto in fondo al messaggio. L'invio per SMTP al
''' server EMailSmtpServer ("server" o "server:porta") avviene in background.
''' </summary>
Public Class FrmInvioEMailBgt

    ' Porta SMTP quando il server non la indica.
    Private Const PORTA_SMTP As Integer = 25

    ''' <summary>
    ''' Read only by CreaMessaggio: when true and an attachment is named, the file is zipped in
    ''' memory instead of being attached directly.
    ''' </summary>
    Private m_comprimi As Boolean
    ''' <summary>
    ''' Starts empty and the setter turns Nothing into an empty string, so the Trim calls in
    ''' bt_invia_Click and bgw_invio_DoWork never see Nothing.
    ''' </summary>
    Private m_server As String = String.Empty
    ''' <summary>
    ''' Checked only after a successful send: true closes the form, false shows a confirmation box.
    ''' </summary>
    Private m_chiudi As Boolean

#Region "Proprietà"
    Public Property EMailNomeMittente() As String
        Get
            Return tb_nomemit.Text
        End Get
        Set(ByVal value As String)
            tb_nomemit.Text = value
        End Set
    End Property

    Public Property EMailIndirizzoMittente() As String
        Get
            Return tb_indmit.Text
        End Get
        Set(ByVal value As String)
            tb_indmit.Text = value
        End Set
    End Property

    ''' <summary>Vero: nome e indirizzo del mittente non si possono modificare.</summary>
    Public Property EMailBloccaMittente() As Boolean
        Get
            ' Reports only the name box, but the setter always changes both boxes together, so it
            ' reflects both unless one is changed elsewhere.
            Return tb_nomemit.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            tb_nomemit.ReadOnly = value
            tb_indmit.ReadOnly = value
        End Set
    End Property

    Public Property EMailNomeDestinatario() As String
        Get
            Return tb_nomedes.Text
        End Get
        Set(ByVal value As String)
            tb_nomedes.Text = value
        End Set
    End Property

    Public Property EMailIndirizzoDestinatario() As String
        Get
            Return tb_inddes.Text
        End Get
        Set(ByVal value As String)
            tb_inddes.Text = value
        End Set
    End Property

    ''' <summary>Vero: nome e indirizzo del destinatario non si possono modificare.</summary>
    Public Property EMailBloccaDestinatario() As Boolean
        Get
            Return tb_nomedes.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            tb_nomedes.ReadOnly = value
            tb_inddes.ReadOnly = value
        End Set
    End Property

    Public Property EMailOggetto() As String
        Get
            Return tb_oggetto.Text
        End Get
        Set(ByVal value As String)
            tb_oggetto.Text = value
        End Set
    End Property

    Public Property EMailBloccaOggetto() As Boolean
        Get
            Return tb_oggetto.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            tb_oggetto.ReadOnly = value
        End Set
    End Property

    ''' <summary>File da allegare (vuoto: nessun allegato).</summary>
    Public Property EMailAllegato() As String
        Get
            Return tb_allegato.Text
        End Get
        Set(ByVal value As String)
            tb_allegato.Text = value
        End Set
    End Property

    Public Property EMailBloccaAllegato() As Boolean
        Get
            Return tb_allegato.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            tb_allegato.ReadOnly = value
        End Set
    End Property

    ''' <summary>Vero: l'allegato parte compresso in un file zip con lo stesso nome e ".zip".</summary>
    Public Property EMailComprimiAllegato() As Boolean
        Get
            Return m_comprimi
        End Get
        Set(ByVal value As Boolean)
            m_comprimi = value
        End Set
    End Property

    Public Property EMailMessaggio() As String
        Get
            Return tb_messaggio.Text
        End Get
        Set(ByVal value As String)
            tb_messaggio.Text = value
        End Set
    End Property

    Public Property EMailBloccaMessaggio() As Boolean
        Get
            Return tb_messaggio.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            tb_messaggio.ReadOnly = value
        End Set
    End Property

    ''' <summary>Testo aggiunto in fondo al messaggio, mostrato ma mai modificabile.</summary>
    Public Property EMailMessaggioProtetto() As String
        Get
            Return tb_protetto.Text
        End Get
        Set(ByVal value As String)
            tb_protetto.Text = value
        End Set
    End Property

    ''' <summary>Server SMTP, "server" o "server:porta" (porta predefinita 25).</summary>
    Public Property EMailSmtpServer() As String
        Get
            Return m_server
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string, which bt_invia_Click then rejects as a missing
            ' server.
            m_server = If(value, String.Empty)
        End Set
    End Property

    ''' <summary>Vero: la finestra si chiude quando il messaggio è stato inviato.</summary>
    Public Property EMailChiudiSuInvio() As Boolean
        Get
            Return m_chiudi
        End Get
        Set(ByVal value As Boolean)
            m_chiudi = value
        End Set
    End Property
#End Region

#Region "Invio"
    Private Sub bt_invia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_invia.Click
        ' A second RunWorkerAsync while the worker is running would throw, so repeated clicks
        ' during a send are ignored.
        If bgw_invio.IsBusy Then Return
        ' Only the addresses are required; empty names are passed on to MailAddress as they are.
        If tb_indmit.Text.Trim.Length = 0 OrElse tb_inddes.Text.Trim.Length = 0 Then
            MessageBox.Show("Indicare gli indirizzi del mittente e del destinatario.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        If m_server.Trim.Length = 0 Then
            MessageBox.Show("Server SMTP non indicato nei dati dell'utente.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim msg As MailMessage
        Try
            ' MailAddress, file access and zipping can throw here, for example on a malformed
            ' address or a missing file, so the error is shown on the UI thread before anything
            ' starts in the background.
            msg = CreaMessaggio()
        Catch ex As Exception
            MessageBox.Show("Impossibile preparare il messaggio: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        ' Disabled here and re-enabled only in RunWorkerCompleted, whether the send succeeds or
        ' fails.
        bt_invia.Enabled = False
        lb_stato.Text = "Invio in corso..."
        ' The message is handed to the worker, which disposes it once the send ends.
        bgw_invio.RunWorkerAsync(msg)
    End Sub

    ''' <summary>
    ''' Messaggio con il testo e, in fondo, il testo protetto; l'allegato, se c'è, compresso in
    ''' memoria quando richiesto.
    ''' </summary>
    Private Function CreaMessaggio() As MailMessage
        Dim msg As New MailMessage(New MailAddress(tb_indmit.Text.Trim, tb_nomemit.Text.Trim), New MailAddress(tb_inddes.Text.Trim, tb_nomedes.Text.Trim))
        msg.Subject = tb_oggetto.Text
        ' The protected text always follows a blank line, even when it is empty, and the user
        ' cannot change it.
        msg.Body = tb_messaggio.Text & Environment.NewLine & Environment.NewLine & tb_protetto.Text
        Dim nf As String = tb_allegato.Text.Trim
        If nf.Length > 0 Then
            If m_comprimi Then
                Dim ms As New MemoryStream
                ' leaveOpen is True because disposing the archive writes the zip directory but
                ' must not close the MemoryStream that the Attachment reads afterwards.
                Using z As New ZipArchive(ms, ZipArchiveMode.Create, True)
                    z.CreateEntryFromFile(nf, Path.GetFileName(nf))
                End Using
                ' Rewinds the stream after writing, so the attachment is read from the first byte.
                ms.Position = 0
                ' The attachment name keeps the original extension and adds ".zip", for example
                ' "relazione.pdf" becomes "relazione.pdf.zip".
                msg.Attachments.Add(New Attachment(ms, Path.GetFileName(nf) & ".zip", "application/zip"))
            Else
                msg.Attachments.Add(New Attachment(nf))
            End If
        End If
        Return msg
    End Function

    Private Sub bgw_invio_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bgw_invio.DoWork
        Dim msg As MailMessage = CType(e.Argument, MailMessage)
        Dim server As String = m_server.Trim
        Dim porta As Integer = PORTA_SMTP
        ' Splits at the last colon: "host:587" gives server "host" and port 587. A colon in the
        ' first position is ignored because p must be above 0.
        Dim p As Integer = server.LastIndexOf(":"c)
        If p > 0 Then
            ' A port that is not an integer makes Parse throw, and the exception reaches
            ' RunWorkerCompleted as e.Error.
            porta = Integer.Parse(server.Substring(p + 1))
            server = server.Substring(0, p)
        End If
        Try
            Using smtp As New SmtpClient(server, porta)
                smtp.Send(msg)
            End Using
        Finally
            ' Runs whether Send succeeds or throws, releasing the attachment streams, including
            ' the in-memory zip.
            msg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Raised on the UI thread, so the controls and message boxes can be used directly.
    ''' </summary>
    Private Sub bgw_invio_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgw_invio.RunWorkerCompleted
        bt_invia.Enabled = True
        If e.Error IsNot Nothing Then
            lb_stato.Text = "Invio non riuscito."
            MessageBox.Show("Impossibile inviare il messaggio: " & e.Error.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        lb_stato.Text = "Messaggio inviato."
        If m_chiudi Then
            ' When this handler runs the worker no longer reports busy, so the FormClosing guard
            ' lets this Close through.
            Me.Close()
        Else
            MessageBox.Show("Messaggio inviato.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub bt_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_annulla.Click
        ' While a send is running, the FormClosing handler cancels this close.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancels every kind of close, including bt_annulla and the title-bar button, until the worker
    ''' finishes, so the message is never abandoned mid-send.
    ''' </summary>
    Private Sub FrmInvioEMailBgt_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Finché l'invio è in corso la finestra resta aperta.
        If bgw_invio.IsBusy Then e.Cancel = True
    End Sub
#End Region

End Class

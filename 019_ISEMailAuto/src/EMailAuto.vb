' Opens a support-request e-mail form filled in from command-line parameters. Main first calls
' LeggiRigaDiComando, which needs five name=value parameters, stores them in the module fields and
' passes m_dut to LeggiDatiUtente. If any parameter is missing, an error box is shown and the
' program ends before any form exists. Main then fills FrmInvioEMailBgt with sender data from
' m_dut, a fixed recipient, the nomfil file as a compressed attachment and a protected block of
' diagnostic details. Finally it runs the form as the application's message loop.
Imports System.Text
Imports MideVan
Imports MideVan.EstPrinera
Imports MideVan03.FunzioniBanali

Module EMailAuto

    ''' <summary>
    ''' Used alone as the caption while m_titprg is still empty, as in the error box for an empty
    ''' command line.
    ''' </summary>
    Private Const TITOLOPROG As String = "IS EMailAuto"

    Private m_titprg As String
    Private m_relprg As String
    Private m_demprg As String
    Private m_dirimp As String
    Private m_nomfil As String
    Private m_dut As DatiUtente
    Private m_msg As AppMsgMessageBox

    Sub Main()

        m_msg = New AppMsgMessageBox
        m_dut = New DatiUtente

        ' Parsing must run first because every property set below reads the fields it fills; a
        ' False result ends Main before any window is shown.
        If Not LeggiRigaDiComando() Then Exit Sub

        Application.EnableVisualStyles()
        Application.DoEvents()

        Dim frmMain As New FrmInvioEMailBgt
        frmMain.Text = TitoloProgramma()

        frmMain.EMailNomeMittente = m_dut.NomeUtente
        frmMain.EMailIndirizzoMittente = m_dut.EMailUtente
        ' Sender, recipient and attachment are set as locked, while subject and message are set as
        ' editable.
        frmMain.EMailBloccaMittente = True

        frmMain.EMailNomeDestinatario = "Servizio Clienti"
        frmMain.EMailIndirizzoDestinatario = "assistenza@fornitore.example"
        frmMain.EMailBloccaDestinatario = True

        frmMain.EMailOggetto = String.Format("Richiesta assistenza, {0} {1}", m_titprg, m_relprg)
        frmMain.EMailBloccaOggetto = False

        frmMain.EMailAllegato = m_nomfil
        frmMain.EMailBloccaAllegato = True
        frmMain.EMailComprimiAllegato = True

        frmMain.EMailMessaggio = "Richiesta assistenza."
        frmMain.EMailBloccaMessaggio = False

        Dim sb As New StringBuilder

        sb.AppendFormat("Nome Utente: {0}", m_dut.NomeUtente)
        sb.AppendLine()

        sb.AppendFormat("E-Mail Utente: {0}", m_dut.EMailUtente)
        sb.AppendLine()

        sb.AppendFormat("ID chiave: {0}", m_dut.IdChiave)
        sb.AppendLine()

        sb.AppendFormat("Programma: {0} {1}", m_titprg, m_relprg)
        sb.AppendLine()

        ' The compare ignores case, so "si", "SI" or "Si" report a demo licence; any other value,
        ' even an empty one, reports a registered one.
        If String.Compare(m_demprg, "si", True) = 0 Then
            sb.Append("Licenza: Versione DEMO")
        Else
            sb.Append("Licenza: Versione Registrata")
        End If
        sb.AppendLine()

        sb.AppendFormat("Data: {0}", DateTime.Now.ToString())
        sb.AppendLine()

        frmMain.EMailMessaggioProtetto = sb.ToString()
        frmMain.EMailSmtpServer = m_dut.SmtpServer

        frmMain.EMailChiudiSuInvio = True

        frmMain.ShowInTaskbar = True
        Application.Run(frmMain)

    End Sub

    ''' <summary>
    ''' For example, titprg=Magazzino gives the caption "IS EMailAuto - Magazzino".
    ''' </summary>
    Private Function TitoloProgramma() As String
        If String.IsNullOrEmpty(m_titprg) Then
            Return TITOLOPROG
        End If
        Return "IS EMailAuto - " & m_titprg
    End Function

    ''' <summary>
    ''' Checks run in a fixed order (titprg, relprg, demprg, dirimp, nomfil), and only the first
    ''' missing name is reported.
    ''' </summary>
    Private Function LeggiRigaDiComando() As Boolean

        Dim rc As String = Command()

        If String.IsNullOrEmpty(rc) Then
            MessageBox.Show("Parametri mancanti.", TitoloProgramma, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If Not EstraiStringaDaTesto(rc, "titprg", m_titprg, "=") Then
            MessageBox.Show("Parametro mancante: titprg.", TitoloProgramma, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If Not EstraiStringaDaTesto(rc, "relprg", m_relprg, "=") Then
            MessageBox.Show("Parametro mancante: relprg.", TitoloProgramma, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If Not EstraiStringaDaTesto(rc, "demprg", m_demprg, "=") Then
            MessageBox.Show("Parametro mancante: demprg.", TitoloProgramma, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If Not EstraiStringaDaTesto(rc, "dirimp", m_dirimp, "=") Then
            MessageBox.Show("Parametro mancante: dirimp.", TitoloProgramma, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If Not EstraiStringaDaTesto(rc, "nomfil", m_nomfil, "=") Then
            MessageBox.Show("Parametro mancante: nomfil.", TitoloProgramma, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' The result of this call is not checked; Main reads the properties of m_dut afterwards.
        LeggiDatiUtente(m_dut, m_dirimp, m_titprg, m_msg)

        Return True

    End Function

End Module

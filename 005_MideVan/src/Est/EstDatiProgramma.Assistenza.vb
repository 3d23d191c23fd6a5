Imports System.IO
Imports System.Text

Partial Public Class EstDatiProgramma

    ' Programma che compone e invia la richiesta di assistenza (019).
    Private Const PROG_EMAIL As String = "ISEMailAuto.exe"

    ''' <summary>
    ''' Apre il manuale PDF: nomefile nella cartella dei manuali o, se vuoto, quello del programma
    ''' (prefisso_estensione_manuale.pdf).
    ''' </summary>
    Public Sub ApriManualePDF(Optional ByVal nomefile As String = "")
        Try
            MideVan03.Module1.ApriManuale(nomefile, String.Empty, String.Empty)
        Catch ex As Exception
            MessageBox.Show("Impossibile aprire il manuale: " & ex.Message, m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Mostra le informazioni sul programma: titolo, release, licenza, la descrizione data e la
    ''' cartella di lavoro.
    ''' </summary>
    Public Sub ApriInformazioni(ByVal descrizione As String, ByVal proprietario As IWin32Window)
        Dim sb As New StringBuilder
        sb.AppendFormat("{0} - release {1}", m_titolo, m_release)
        sb.AppendLine()
        If m_demo Then
            sb.Append("Versione dimostrativa")
        ElseIf m_dkey.trovata Then
            sb.Append("Versione registrata")
        End If
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine(descrizione)
        sb.AppendLine()
        sb.AppendFormat("Cartella di lavoro: {0}", m_ddol.dirlav)
        MessageBox.Show(proprietario, sb.ToString, "Informazioni su " & m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Prepara la richiesta di assistenza: salva una copia del progetto nella cartella
    ''' temporanea con la routine del programma e avvia il programma di invio dell'e-mail, che la
    ''' allega. Il dialogo del programma non serve: la copia non sceglie il nome.
    ''' </summary>
    Public Sub ApriInvioEMailPerAssistenza(ByVal proprietario As IWin32Window, ByVal dlg As SaveFileDialog, ByVal salva As FunzioneFile)
        Dim copia As String = Path.Combine(m_ddol.dirtmp, Path.GetFileName(m_nomefile))
        Try
            salva(copia)
        Catch ex As Exception
            MessageBox.Show(proprietario, "Impossibile salvare il file da allegare: " & ex.Message, m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        Dim io As New Process
        io.StartInfo.FileName = Path.Combine(m_ddol.dirpro, PROG_EMAIL)
        io.StartInfo.Arguments = String.Format("|titprg={0}|relprg={1}|demprg={2}|dirimp={3}|nomfil={4}|", _
                                               m_titolo, m_release, If(m_demo, "si", "no"), m_ddol.dirimp, copia)
        Try
            io.Start()
        Catch ex As Exception
            MessageBox.Show(proprietario, "Impossibile avviare l'invio dell'e-mail: " & ex.Message, m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class

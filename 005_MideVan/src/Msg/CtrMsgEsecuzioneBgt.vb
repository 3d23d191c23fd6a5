Imports System.ComponentModel

''' <summary>
''' Esegue un lavoro in un filo di esecuzione in background e ne mostra i messaggi: MsgFunzione
''' è il lavoro, che riceve l'interfaccia IMsgEsecuzione (AppMsgBgw) per inviare messaggi ed
''' errori e per sapere se è stata chiesta l'interruzione; MsgAvvia lo avvia, MsgInterrompi
''' chiede di interromperlo, IsMsgEsecuzioneTerminata segnala la fine. La barra scorre finché
''' il lavoro è in corso.
''' </summary>
Public Class CtrMsgEsecuzioneBgt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>Lavoro da eseguire.</summary>
    Public Delegate Sub Funzione(ByVal ies As IMsgEsecuzione)

    ''' <summary>Il lavoro è terminato (anche se interrotto o fallito).</summary>
    Public Event IsMsgEsecuzioneTerminata As EventHandler

    Private m_funzione As Funzione
    Private WithEvents m_bgw As BackgroundWorker
    Private m_errori As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Esecuzione"
    Public Property MsgFunzione() As Funzione
        Get
            Return m_funzione
        End Get
        Set(ByVal value As Funzione)
            m_funzione = value
        End Set
    End Property

    ''' <summary>Vero mentre il lavoro è in corso.</summary>
    Public ReadOnly Property MsgInEsecuzione() As Boolean
        Get
            Return m_bgw IsNot Nothing AndAlso m_bgw.IsBusy
        End Get
    End Property

    ' Numero dei messaggi di errore dall'ultimo avvio (o svuotamento).
    Friend ReadOnly Property MsgNumeroErrori() As Integer
        Get
            Return m_errori
        End Get
    End Property

    ''' <summary>Avvia MsgFunzione in background.</summary>
    Public Sub MsgAvvia()
        If Me.MsgInEsecuzione Then Throw New InvalidOperationException("Un'altra operazione è in corso.")
        If m_funzione Is Nothing Then Throw New InvalidOperationException("Nessuna operazione da eseguire.")
        m_errori = 0
        c_avanzamento.Style = ProgressBarStyle.Marquee
        m_bgw = New BackgroundWorker
        m_bgw.WorkerReportsProgress = True
        m_bgw.WorkerSupportsCancellation = True
        m_bgw.RunWorkerAsync(New AppMsgBgw(m_bgw))
    End Sub

    ''' <summary>Chiede al lavoro in corso di interrompersi.</summary>
    Public Sub MsgInterrompi()
        If Me.MsgInEsecuzione Then m_bgw.CancelAsync()
    End Sub

    Private Sub m_bgw_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles m_bgw.DoWork
        Dim amb As AppMsgBgw = CType(e.Argument, AppMsgBgw)
        amb.DoWorkEventArgs = e
        m_funzione(amb)
    End Sub

    ' Messaggi ed errori del lavoro arrivano qui, nel filo dell'interfaccia, come UserState.
    Private Sub m_bgw_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles m_bgw.ProgressChanged
        If TypeOf e.UserState Is Msg.DatiMessaggio Then
            Dim dm As Msg.DatiMessaggio = CType(e.UserState, Msg.DatiMessaggio)
            MsgAggiungi(dm.Testo, dm.Titolo, dm.Tipo)
        ElseIf TypeOf e.UserState Is Err.DatiErrore Then
            Dim de As Err.DatiErrore = CType(e.UserState, Err.DatiErrore)
            MsgAggiungi(de.Testo, de.Titolo, Msg.TipoMessaggio.Errore)
        End If
    End Sub

    Private Sub m_bgw_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles m_bgw.RunWorkerCompleted
        c_avanzamento.Style = ProgressBarStyle.Continuous
        If e.Error IsNot Nothing Then
            MsgAggiungi(e.Error.Message, String.Empty, Msg.TipoMessaggio.Errore)
            c_avanzamento.Value = 0
        ElseIf e.Cancelled Then
            MsgAggiungi("Operazione interrotta.", String.Empty, Msg.TipoMessaggio.Attenzione)
            c_avanzamento.Value = 0
        Else
            c_avanzamento.Value = 100
        End If
        RaiseEvent IsMsgEsecuzioneTerminata(Me, EventArgs.Empty)
    End Sub
#End Region

#Region "Messaggi"
    ''' <summary>Toglie tutti i messaggi.</summary>
    Public Sub MsgSvuota()
        c_messaggi.Items.Clear()
        m_errori = 0
    End Sub

    ''' <summary>Aggiunge un messaggio all'elenco (il titolo, se c'è, lo precede).</summary>
    Public Sub MsgAggiungi(ByVal testo As String, ByVal titolo As String, ByVal tipo As Msg.TipoMessaggio)
        Dim li As New ListViewItem(If(String.IsNullOrEmpty(titolo), testo, titolo & ": " & testo))
        Select Case tipo
            Case Msg.TipoMessaggio.Errore
                li.ForeColor = Color.Red
                m_errori += 1
            Case Msg.TipoMessaggio.Attenzione, Msg.TipoMessaggio.Avviso
                li.ForeColor = Color.DarkOrange
            Case Msg.TipoMessaggio.Suggerimento
                li.ForeColor = Color.Blue
        End Select
        c_messaggi.Items.Add(li)
        li.EnsureVisible()
    End Sub

#End Region

#Region "Componenti"
    Private c_messaggi As ListView
    Private c_avanzamento As ProgressBar

    Private Sub InitializeComponent()
        c_messaggi = New ListView
        c_avanzamento = New ProgressBar
        Me.SuspendLayout()
        c_messaggi.Dock = DockStyle.Fill
        c_messaggi.View = View.Details
        c_messaggi.HeaderStyle = ColumnHeaderStyle.None
        c_messaggi.FullRowSelect = True
        c_messaggi.Columns.Add("Messaggio", 2000)
        c_avanzamento.Dock = DockStyle.Bottom
        c_avanzamento.Height = 16
        Me.Controls.Add(c_messaggi)
        Me.Controls.Add(c_avanzamento)
        Me.Size = New Size(400, 150)
        Me.ResumeLayout(False)
    End Sub
#End Region

End Class

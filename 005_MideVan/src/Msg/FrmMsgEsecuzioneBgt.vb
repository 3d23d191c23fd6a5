''' <summary>
''' Finestra che, appena mostrata, esegue in background il lavoro MsgFunzioneAvvio con i suoi
''' messaggi e l'avanzamento (CtrMsgEsecuzioneBgt). Finché il lavoro è in corso il pulsante lo
''' interrompe e la finestra non si chiude; al termine si chiude da sé con AutoChiudi, se non ci
''' sono stati errori, altrimenti resta aperta sui messaggi.
''' </summary>
Public Class FrmMsgEsecuzioneBgt
    Inherits System.Windows.Forms.Form

    ''' <summary>Che cosa fa la finestra al termine del lavoro.</summary>
    Public Enum OpzioniChiusura
        ''' <summary>Resta aperta finché l'utente non la chiude.</summary>
        Manuale = 0
        ''' <summary>Si chiude da sé se il lavoro termina senza errori.</summary>
        AutoChiudi = 1
    End Enum

    Private m_chiusura As OpzioniChiusura = OpzioniChiusura.Manuale
    Private m_funzione As CtrMsgEsecuzioneBgt.Funzione
    Private m_mostra As Boolean

    Public Sub New()
        InitializeComponent()
        Me.MsgMostraMessaggi = False
    End Sub

    Public Property MsgOpzioniChiusura() As OpzioniChiusura
        Get
            Return m_chiusura
        End Get
        Set(ByVal value As OpzioniChiusura)
            m_chiusura = value
        End Set
    End Property

    ''' <summary>Lavoro che la finestra esegue quando viene mostrata.</summary>
    Public Property MsgFunzioneAvvio() As CtrMsgEsecuzioneBgt.Funzione
        Get
            Return m_funzione
        End Get
        Set(ByVal value As CtrMsgEsecuzioneBgt.Funzione)
            m_funzione = value
        End Set
    End Property

    ''' <summary>Vero per vedere l'elenco dei messaggi, non soltanto l'avanzamento.</summary>
    Public Property MsgMostraMessaggi() As Boolean
        Get
            Return m_mostra
        End Get
        Set(ByVal value As Boolean)
            m_mostra = value
            Me.ClientSize = New Size(480, If(value, 260, 60))
        End Set
    End Property

    Private Sub FrmMsgEsecuzioneBgt_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        c_msg.MsgFunzione = m_funzione
        c_pulsante.Text = "Interrompi"
        c_msg.MsgAvvia()
    End Sub

    Private Sub c_msg_IsMsgEsecuzioneTerminata(ByVal sender As Object, ByVal e As EventArgs) Handles c_msg.IsMsgEsecuzioneTerminata
        c_pulsante.Text = "Chiudi"
        If c_msg.MsgNumeroErrori > 0 Then
            Me.MsgMostraMessaggi = True
        ElseIf m_chiusura = OpzioniChiusura.AutoChiudi Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub c_pulsante_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_pulsante.Click
        If c_msg.MsgInEsecuzione Then
            c_msg.MsgInterrompi()
        Else
            Me.Close()
        End If
    End Sub

    ' Il lavoro in corso va prima interrotto.
    Private Sub FrmMsgEsecuzioneBgt_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If c_msg.MsgInEsecuzione Then
            c_msg.MsgInterrompi()
            e.Cancel = True
        End If
    End Sub

#Region "Componenti"
    Private WithEvents c_msg As CtrMsgEsecuzioneBgt
    Private WithEvents c_pulsante As Button

    Private Sub InitializeComponent()
        c_msg = New CtrMsgEsecuzioneBgt
        c_pulsante = New Button
        Me.SuspendLayout()
        c_msg.Dock = DockStyle.Fill
        c_pulsante.Dock = DockStyle.Bottom
        c_pulsante.Text = "Chiudi"
        Me.Controls.Add(c_msg)
        Me.Controls.Add(c_pulsante)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Esecuzione"
        Me.ResumeLayout(False)
    End Sub
#End Region

End Class

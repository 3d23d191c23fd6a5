Imports System.ComponentModel

''' <summary>
''' Coda dei comandi interattivi: avvia i comandi, passa loro i dati dell'utente e li esegue.
''' Il comando attivo è l'ultimo avviato; un comando che può sospendere gli altri (come quelli
''' della vista) lascia nella coda il comando che era attivo, che riprende quando lui termina.
''' </summary>
<DefaultEvent("IsCmdEseguito")> _
Public Class AppCodaComandi
  Inherits Component
  Implements IAppInfoComandi

#Region "Eventi"

  ''' <summary>
  ''' Dati degli eventi di un comando.
  ''' </summary>
  Public Class AppComandoEventArgs
    Inherits EventArgs

    Private ReadOnly m_cmd As AppComando

    Friend Sub New(ByVal cmd As AppComando)
      m_cmd = cmd
    End Sub

    Public ReadOnly Property Comando() As AppComando
      Get
        Return m_cmd
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Dati della richiesta di un dato da parte di un comando.
  ''' </summary>
  Public Class AppRichiestaEventArgs
    Inherits EventArgs

    Private ReadOnly m_titolo As String
    Private ReadOnly m_testo As String

    Friend Sub New(ByVal titolo As String, ByVal testo As String)
      m_titolo = titolo
      m_testo = testo
    End Sub

    ''' <summary>
    ''' Nome del comando che chiede il dato.
    ''' </summary>
    Public ReadOnly Property Titolo() As String
      Get
        Return m_titolo
      End Get
    End Property

    ''' <summary>
    ''' Testo della richiesta.
    ''' </summary>
    Public ReadOnly Property Testo() As String
      Get
        Return m_testo
      End Get
    End Property
  End Class

  ''' <summary>Un comando è stato avviato.</summary>
  Public Event IsCmdAvviato(ByVal sender As Object, ByVal e As AppComandoEventArgs)
  ''' <summary>Un comando si è eseguito ed è uscito dalla coda.</summary>
  Public Event IsCmdEseguito(ByVal sender As Object, ByVal e As AppComandoEventArgs)
  ''' <summary>Un comando è stato annullato ed è uscito dalla coda.</summary>
  Public Event IsCmdAnnullato(ByVal sender As Object, ByVal e As AppComandoEventArgs)
  ''' <summary>Il comando attivo chiede un dato.</summary>
  Public Event IsCmdRichiesta(ByVal sender As Object, ByVal e As AppRichiestaEventArgs)
  ''' <summary>Non ci sono più richieste in corso.</summary>
  Public Event IsCmdCancellaRichieste(ByVal sender As Object, ByVal e As EventArgs)

#End Region

  Private ReadOnly m_coda As New List(Of AppComando)
  Private ReadOnly m_rich As New Dictionary(Of AppComando, AppRichiestaEventArgs)
  Private m_nmax As Integer = 8

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal container As IContainer)
    MyBase.New()
    container.Add(Me)
  End Sub

#Region "Proprietà"

  ''' <summary>
  ''' Numero dei comandi nella coda.
  ''' </summary>
  <Browsable(False)> _
  Public ReadOnly Property Numero() As Integer
    Get
      Return m_coda.Count
    End Get
  End Property

  ''' <summary>
  ''' Numero massimo dei comandi nella coda: oltre, i comandi sospesi sono annullati.
  ''' </summary>
  <DefaultValue(8)> _
  Public Property NumeroMax() As Integer
    Get
      Return m_nmax
    End Get
    Set(ByVal value As Integer)
      m_nmax = Math.Max(value, 1)
    End Set
  End Property

  ''' <summary>
  ''' Comandi nella coda, dal primo avviato all'attivo.
  ''' </summary>
  Friend ReadOnly Property Comandi() As AppComando()
    Get
      Return m_coda.ToArray()
    End Get
  End Property

  Private ReadOnly Property Attivo() As AppComando
    Get
      Return m_coda(m_coda.Count - 1)
    End Get
  End Property

#End Region

#Region "Comandi"

  ''' <summary>
  ''' Avvia il comando cmd. Un comando che può sospendere gli altri si pone sopra quelli nella
  ''' coda; altrimenti, o con la coda piena, i comandi nella coda sono annullati.
  ''' </summary>
  Public Sub Avvia(ByVal cmd As AppComando)
    If m_coda.Count > 0 Then
      If m_coda.Count >= m_nmax OrElse Not cmd.PuoSospendere(Me) Then AnnullaTutto(True)
    End If
    m_coda.Add(cmd)
    RaiseEvent IsCmdAvviato(Me, New AppComandoEventArgs(cmd))
    If cmd.Avvia(Me) Then Esegui(cmd)
  End Sub

  ''' <summary>
  ''' Annulla il comando attivo; con notifica genera IsCmdAnnullato.
  ''' </summary>
  Public Sub Annulla(ByVal notifica As Boolean)
    If m_coda.Count = 0 Then Exit Sub
    Dim cmd As AppComando = Attivo
    cmd.Annulla(Me)
    Rimuovi(cmd)
    If notifica Then RaiseEvent IsCmdAnnullato(Me, New AppComandoEventArgs(cmd))
  End Sub

  ''' <summary>
  ''' Annulla tutti i comandi della coda, dall'attivo al primo.
  ''' </summary>
  Public Sub AnnullaTutto(ByVal notifica As Boolean)
    While m_coda.Count > 0
      Annulla(notifica)
    End While
  End Sub

  ''' <summary>
  ''' Annulla l'ultimo dato dato al comando attivo.
  ''' </summary>
  Public Sub AnnullaUltimoPasso()
    If m_coda.Count = 0 Then Exit Sub
    Attivo.AnnullaUltimoPasso(Me)
  End Sub

  ''' <summary>
  ''' Chiude il comando attivo con i dati dati finora: se ha prodotto il suo risultato genera
  ''' IsCmdEseguito, altrimenti IsCmdAnnullato.
  ''' </summary>
  Public Sub Chiudi()
    If m_coda.Count = 0 Then Exit Sub
    Dim cmd As AppComando = Attivo
    Dim ok As Boolean = cmd.Chiudi(Me)
    Rimuovi(cmd)
    If ok Then
      RaiseEvent IsCmdEseguito(Me, New AppComandoEventArgs(cmd))
    Else
      RaiseEvent IsCmdAnnullato(Me, New AppComandoEventArgs(cmd))
    End If
  End Sub

#End Region

#Region "Dati dell'utente"

  Public Sub DatiCadMouseClick(ByVal sender As Object, ByVal e As CtrMiniCad.PriraLorMouseEventArgs)
    If m_coda.Count = 0 Then Exit Sub
    Dim cmd As AppComando = Attivo
    Elabora(cmd, cmd.CadMouseClick(sender, e, Me))
  End Sub

  Public Sub DatiCadMouseMove(ByVal sender As Object, ByVal e As CtrMiniCad.PriraLorMouseEventArgs)
    If m_coda.Count = 0 Then Exit Sub
    Dim cmd As AppComando = Attivo
    Elabora(cmd, cmd.CadMouseMove(sender, e, Me))
  End Sub

  Public Sub DatiCmdTestoInvio(ByVal sender As Object, ByVal e As CtrTestoComandi.ISCtrComandiEventArgs)
    If m_coda.Count = 0 Then Exit Sub
    Dim cmd As AppComando = Attivo
    Elabora(cmd, cmd.CmdTestoInvio(sender, e, Me))
  End Sub

  Public Sub DatiCmdTestoCambiato(ByVal sender As Object, ByVal e As CtrTestoComandi.ISCtrComandiEventArgs)
    If m_coda.Count = 0 Then Exit Sub
    Dim cmd As AppComando = Attivo
    Elabora(cmd, cmd.CmdTestoCambiato(sender, e, Me))
  End Sub

  Public Sub DatiCmdTestoEscape(ByVal sender As Object, ByVal e As CtrTestoComandi.ISCtrComandiEventArgs)
    If m_coda.Count = 0 Then Exit Sub
    Dim cmd As AppComando = Attivo
    Elabora(cmd, cmd.CmdTestoEscape(sender, e, Me))
  End Sub

#End Region

#Region "Servizio"

  Private Sub Elabora(ByVal cmd As AppComando, ByVal r As AppComando.Risposta)
    ' il comando può essere già uscito dalla coda durante il gestore
    If Not m_coda.Contains(cmd) Then Exit Sub
    Select Case r
      Case AppComando.Risposta.Esegui
        Esegui(cmd)
      Case AppComando.Risposta.Annulla
        cmd.Annulla(Me)
        Rimuovi(cmd)
        RaiseEvent IsCmdAnnullato(Me, New AppComandoEventArgs(cmd))
    End Select
  End Sub

  Private Sub Esegui(ByVal cmd As AppComando)
    Dim s As String = cmd.Esegui()
    Rimuovi(cmd)
    If Not String.IsNullOrEmpty(s) Then InviaMessaggio(s, cmd.Nome, Msg.TipoMessaggio.Errore)
    RaiseEvent IsCmdEseguito(Me, New AppComandoEventArgs(cmd))
  End Sub

  ''' <summary>
  ''' Toglie cmd dalla coda; il comando sospeso che torna attivo ripete la sua richiesta.
  ''' </summary>
  Private Sub Rimuovi(ByVal cmd As AppComando)
    m_coda.Remove(cmd)
    m_rich.Remove(cmd)
    If m_coda.Count > 0 AndAlso m_rich.ContainsKey(Attivo) Then
      RaiseEvent IsCmdRichiesta(Me, m_rich(Attivo))
    Else
      RaiseEvent IsCmdCancellaRichieste(Me, EventArgs.Empty)
    End If
  End Sub

#End Region

#Region "IAppInfoComandi"

  Private Sub RichiediDato(ByVal titolo As String, ByVal testo As String) Implements IAppCmdRichieste.RichiediDato
    Dim e As New AppRichiestaEventArgs(titolo, testo)
    If m_coda.Count > 0 Then m_rich(Attivo) = e
    RaiseEvent IsCmdRichiesta(Me, e)
  End Sub

  Private Sub InviaMessaggio(ByVal testo As String, ByVal titolo As String, ByVal tipo As Msg.TipoMessaggio) Implements IAppCmdMessaggi.InviaMessaggio
    Dim ico As MessageBoxIcon = MessageBoxIcon.Information
    Select Case tipo
      Case Msg.TipoMessaggio.Errore
        ico = MessageBoxIcon.Error
      Case Msg.TipoMessaggio.Attenzione, Msg.TipoMessaggio.Avviso, Msg.TipoMessaggio.Alto
        ico = MessageBoxIcon.Warning
    End Select
    MessageBox.Show(testo, titolo, MessageBoxButtons.OK, ico)
  End Sub

#End Region

End Class

''' <summary>
''' Richieste che un comando rivolge a chi lo esegue: il dato che attende.
''' </summary>
Public Interface IAppCmdRichieste
  ''' <summary>
  ''' Chiede un dato all'utente: titolo è il nome del comando, testo la richiesta.
  ''' </summary>
  Sub RichiediDato(ByVal titolo As String, ByVal testo As String)
End Interface

''' <summary>
''' Messaggi che un comando invia all'utente.
''' </summary>
Public Interface IAppCmdMessaggi
  Sub InviaMessaggio(ByVal testo As String, ByVal titolo As String, ByVal tipo As Msg.TipoMessaggio)
End Interface

''' <summary>
''' Informazioni sulla coda che esegue il comando, per decidere se può sospendere gli altri.
''' </summary>
Public Interface IAppCmdInformazioni
End Interface

''' <summary>
''' Tutto ciò che un comando riceve con i dati dell'utente: richieste, messaggi e informazioni.
''' </summary>
Public Interface IAppInfoComandi
  Inherits IAppCmdRichieste, IAppCmdMessaggi, IAppCmdInformazioni
End Interface

''' <summary>
''' Comando interattivo eseguito da una <see cref="AppCodaComandi"/>: riceve i dati dell'utente
''' (click e movimenti del mouse sul disegno, testi digitati) passo dopo passo e, quando li ha
''' tutti, si esegue.
''' </summary>
''' <remarks>
''' Ogni gestore restituisce una <see cref="Risposta"/>: un dato accettato fa avanzare il passo,
''' Esegui esegue il comando e lo chiude, Annulla lo chiude senza eseguirlo.
''' </remarks>
Public MustInherit Class AppComando

  ''' <summary>
  ''' Risposta di un comando a un dato. I nomi dopo il primo di ogni valore sono sinonimi usati
  ''' dai comandi.
  ''' </summary>
  Public Enum Risposta
    ''' <summary>Il dato non riguarda il comando: nulla cambia.</summary>
    NessunDato = 0
    ''' <summary>Dato accettato: il comando passa al passo successivo.</summary>
    Prosegui = 1
    ''' <summary>Dato accettato e ultimo: il comando si esegue e termina.</summary>
    Esegui = 2
    ''' <summary>Dato rifiutato: il comando resta allo stesso passo.</summary>
    Errore = 3
    ''' <summary>Il comando termina senza eseguirsi.</summary>
    Annulla = 4
    NonUsato = NessunDato
    nessuna = NessunDato
    Richiedi = Prosegui
    DatoPronto = Prosegui
    dato = Prosegui
    CmdEsegui = Esegui
    eseguibile = Esegui
    DatoNonValido = Errore
    errato = Errore
  End Enum

  Private m_passo As Integer

  ''' <summary>
  ''' Nome del comando.
  ''' </summary>
  Public MustOverride ReadOnly Property Nome() As String

  ''' <summary>
  ''' Numero dei dati accettati finora.
  ''' </summary>
  Protected ReadOnly Property Passo() As Integer
    Get
      Return m_passo
    End Get
  End Property

  ''' <summary>
  ''' Stabilisce se il comando, avviato mentre altri sono nella coda, li sospende (e quelli
  ''' riprendono quando termina) invece di annullarli.
  ''' </summary>
  Public MustOverride Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean

#Region "Gestori dei comandi"

  ''' <summary>
  ''' Avvio del comando: chiede il primo dato. Restituisce True se il comando non chiede dati e
  ''' va eseguito subito.
  ''' </summary>
  Protected Overridable Function OnAvvia(ByVal info As IAppCmdRichieste) As Boolean
    Return False
  End Function

  ''' <summary>
  ''' Esecuzione del comando; restituisce un messaggio di errore o la stringa vuota.
  ''' </summary>
  Protected MustOverride Function OnEsegui() As String

  Protected Overridable Function OnCadMouseClick(ByVal sender As Object, ByVal e As CtrMiniCad.PriraLorMouseEventArgs, ByVal info As IAppInfoComandi) As Risposta
    Return Risposta.NessunDato
  End Function

  Protected Overridable Function OnCadMouseMove(ByVal sender As Object, ByVal e As CtrMiniCad.PriraLorMouseEventArgs, ByVal info As IAppInfoComandi) As Risposta
    Return Risposta.NessunDato
  End Function

  Protected Overridable Function OnCmdTestoInvio(ByVal sender As Object, ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, ByVal info As IAppInfoComandi) As Risposta
    Return Risposta.NessunDato
  End Function

  Protected Overridable Function OnCmdTestoCambiato(ByVal sender As Object, ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, ByVal info As IAppInfoComandi) As Risposta
    Return Risposta.NessunDato
  End Function

  ''' <summary>
  ''' Escape durante il comando: per difetto lo annulla.
  ''' </summary>
  Protected Overridable Function OnCmdTestoEscape(ByVal sender As Object, ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, ByVal info As IAppInfoComandi) As Risposta
    Return Risposta.Annulla
  End Function

  ''' <summary>
  ''' Annulla l'ultimo dato accettato; restituisce True se c'era un dato da annullare.
  ''' </summary>
  Protected Overridable Function OnAnnullaUltimoPasso(ByVal info As IAppCmdRichieste) As Boolean
    Return False
  End Function

  ''' <summary>
  ''' Chiusura del comando con i dati dati finora; restituisce True se il comando ha prodotto il
  ''' suo risultato.
  ''' </summary>
  Protected Overridable Function OnChiudi(ByVal info As IAppCmdMessaggi) As Boolean
    Return False
  End Function

  ''' <summary>
  ''' Annullamento del comando: ripristina ciò che il comando aveva cambiato; restituisce un
  ''' messaggio di errore o la stringa vuota.
  ''' </summary>
  Protected Overridable Function OnAnnulla() As String
    Return String.Empty
  End Function

  ''' <summary>
  ''' Annullamento del comando con la possibilità di avvisare l'utente.
  ''' </summary>
  Protected Overridable Function OnAnnulla(ByVal info As IAppCmdMessaggi) As Boolean
    Dim s As String = OnAnnulla()
    If s.Length > 0 Then info.InviaMessaggio(s, Nome, Msg.TipoMessaggio.Errore)
    Return True
  End Function

#End Region

#Region "Chiamate della coda"

  Friend Function Avvia(ByVal info As IAppCmdRichieste) As Boolean
    m_passo = 0
    Return OnAvvia(info)
  End Function

  Friend Function Esegui() As String
    Return OnEsegui()
  End Function

  Friend Function CadMouseClick(ByVal sender As Object, ByVal e As CtrMiniCad.PriraLorMouseEventArgs, ByVal info As IAppInfoComandi) As Risposta
    Return Avanza(OnCadMouseClick(sender, e, info))
  End Function

  Friend Function CadMouseMove(ByVal sender As Object, ByVal e As CtrMiniCad.PriraLorMouseEventArgs, ByVal info As IAppInfoComandi) As Risposta
    Return Avanza(OnCadMouseMove(sender, e, info))
  End Function

  Friend Function CmdTestoInvio(ByVal sender As Object, ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, ByVal info As IAppInfoComandi) As Risposta
    Return Avanza(OnCmdTestoInvio(sender, e, info))
  End Function

  Friend Function CmdTestoCambiato(ByVal sender As Object, ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, ByVal info As IAppInfoComandi) As Risposta
    Return Avanza(OnCmdTestoCambiato(sender, e, info))
  End Function

  Friend Function CmdTestoEscape(ByVal sender As Object, ByVal e As CtrTestoComandi.ISCtrComandiEventArgs, ByVal info As IAppInfoComandi) As Risposta
    Return Avanza(OnCmdTestoEscape(sender, e, info))
  End Function

  Friend Function AnnullaUltimoPasso(ByVal info As IAppCmdRichieste) As Boolean
    If Not OnAnnullaUltimoPasso(info) Then Return False
    If m_passo > 0 Then m_passo -= 1
    Return True
  End Function

  Friend Function Chiudi(ByVal info As IAppCmdMessaggi) As Boolean
    Return OnChiudi(info)
  End Function

  Friend Function Annulla(ByVal info As IAppCmdMessaggi) As Boolean
    Return OnAnnulla(info)
  End Function

  ''' <summary>
  ''' Un dato accettato fa avanzare il passo.
  ''' </summary>
  Private Function Avanza(ByVal r As Risposta) As Risposta
    If r = Risposta.Prosegui Then m_passo += 1
    Return r
  End Function

#End Region

End Class

''' <summary>
''' Comando che non chiede dati: la coda lo esegue appena avviato.
''' </summary>
Public MustInherit Class AppComandoImmediato
  Inherits AppComando

  Protected NotOverridable Overrides Function OnAvvia(ByVal info As IAppCmdRichieste) As Boolean
    Return True
  End Function

End Class

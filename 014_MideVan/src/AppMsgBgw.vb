' Relays user messages and errors raised during a BackgroundWorker's work back to the caller. Each
' one is packed into a DatiMessaggio or DatiErrore and sent as the UserState of ReportProgress,
' with the percentage always 0. One instance fills several roles at once, since the IMsgEsecuzione
' properties return the object itself for every role except dialog and completion. Every error
' method increments a shared counter before reporting, and the message methods keep their own
' counter. Cancellation is read from the worker's CancellationPending and written to the
' DoWorkEventArgs, which must first be assigned through the DoWorkEventArgs property or the write
' is dropped.
Option Explicit On
Option Infer Off
Option Strict On

Imports MideVan.Err
Imports MideVan.Msg
Imports System.ComponentModel

Namespace MideVan
''' <summary>
''' Implementazione di un dialogo avente la dimensione di messaggi utente, da istanziare
''' durante una esecuzione di un BackgroundWorker in background mode (cioè non associato
''' ad un Form), cioè quando si vuole che i messaggi e gli errori volino verso il chiamante
''' attraverso BackgroundWorker.ReportProgress
''' </summary>
''' <remarks></remarks>
Public Class AppMsgBgw
  Implements IMsgAscoltatore
  Implements IErrAscoltatoreEsteso
  Implements IMsgAvanzamento
  Implements IMsgEsecuzione


  ''' <summary>
  ''' Worker that every report goes through; set once in the constructor and never replaced, so it
  ''' must not be Nothing when any reporting or cancellation member runs.
  ''' </summary>
  Private m_bkw As BackgroundWorker
  ''' <summary>
  ''' Arguments of the running DoWork event; while Nothing, cancellation reads as False and writes
  ''' are ignored.
  ''' </summary>
  Private m_dwe As DoWorkEventArgs
  ''' <summary>
  ''' Incremented on each Messaggio call, including calls whose report then throws.
  ''' </summary>
  Private m_nmsg As Integer
  ''' <summary>
  ''' Counts error calls of every kind; exposed by NumeroErrori and cleared only by AzzeraErrori.
  ''' </summary>
  Private m_nerr As Integer

  ''' <summary>
  ''' Costruttore, da invocare soltanto all'interno di CatApp
  ''' </summary>
  ''' <param name="bkw"></param>
  ''' <remarks></remarks>
  Friend Sub New(ByVal bkw As BackgroundWorker)
    m_bkw = bkw
    ' Starting without event arguments means CancellazioneEffettuata stays False until the
    ' DoWorkEventArgs property is assigned.
    m_dwe = Nothing
    m_nmsg = 0
    m_nerr = 0
  End Sub

  ''' <summary>
  ''' Assign the DoWork handler's arguments here before the work code records a cancellation; the
  ''' value is only stored, never copied or checked.
  ''' </summary>
  Friend Property DoWorkEventArgs() As DoWorkEventArgs
    Get
      Return m_dwe
    End Get
    Set(ByVal dwe As DoWorkEventArgs)
      m_dwe = dwe
    End Set
  End Property

  Private Sub Messaggio(ByVal testo As String, ByVal tipo As TipoMessaggio) Implements IMsgAscoltatore.Messaggio
    Try
      ' The counter rises before ReportProgress, so a report that throws (for example when
      ' WorkerReportsProgress is False, which makes ReportProgress raise
      ' InvalidOperationException) is still counted.
      m_nmsg += 1
      ' String.Empty stands for the missing title. The payload's type, DatiMessaggio rather than
      ' DatiErrore, is what separates messages from errors in UserState.
      m_bkw.ReportProgress(0, New DatiMessaggio(testo, String.Empty, tipo))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Messaggio(ByVal testo As String, ByVal titolo As String, ByVal tipo As TipoMessaggio) Implements IMsgAscoltatore.Messaggio
    Try
      m_nmsg += 1
      ' Same path as the untitled overload, but carries the caller's title through to the payload.
      m_bkw.ReportProgress(0, New DatiMessaggio(testo, titolo, tipo))
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Example: two Errore calls give 2; then AzzeraErrori gives 0; a later Messaggio call leaves it
  ''' at 0, because only error methods touch m_nerr.
  ''' </summary>
  Private ReadOnly Property NumeroErrori() As Integer Implements IErrAscoltatore.NumeroErrori
    Get
      Return m_nerr
    End Get
  End Property

  Private Sub AzzeraErrori() Implements IErrAscoltatore.AzzeraErrori
    ' Resets only the error count; the message count keeps running.
    m_nerr = 0
  End Sub

  Private Sub Errore(ByVal testo As String, ByVal liv As LivelloErrore) Implements IErrAscoltatore.Errore
    Try
      m_nerr += 1
      ' The swallowed exception below means a failed report never reaches the worker code,
      ' although m_nerr has already been increased.
      m_bkw.ReportProgress(0, New DatiErrore(testo, String.Empty, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Errore(ByVal testo As String, ByVal titolo As String, ByVal liv As LivelloErrore) Implements IErrAscoltatore.Errore
    Try
      m_nerr += 1
      m_bkw.ReportProgress(0, New DatiErrore(testo, titolo, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreIndiceInadatto(ByVal i As Integer, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreIndiceInadatto
    Try
      m_nerr += 1
      ' The text is formatted from the index by StringaErrIndiceInadatto, so callers pass only the
      ' value and the severity.
      Dim testo As String = StringaErrIndiceInadatto(i)
      m_bkw.ReportProgress(0, New DatiErrore(testo, String.Empty, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreIndiceInadatto(ByVal i As Integer, ByVal titolo As String, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreIndiceInadatto
    Try
      m_nerr += 1
      Dim testo As String = StringaErrIndiceInadatto(i)
      m_bkw.ReportProgress(0, New DatiErrore(testo, titolo, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroInadatto(ByVal v As Double, ByVal g As UMisGrandezza, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroInadatto
    Try
      m_nerr += 1
      ' The value and its quantity g go to StringaErrNumeroInadatto, which builds the whole
      ' message text.
      Dim testo As String = StringaErrNumeroInadatto(v, g)
      m_bkw.ReportProgress(0, New DatiErrore(testo, String.Empty, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroInadatto(ByVal v As Double, ByVal g As UMisGrandezza, ByVal titolo As String, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroInadatto
    Try
      m_nerr += 1
      Dim testo As String = StringaErrNumeroInadatto(v, g)
      m_bkw.ReportProgress(0, New DatiErrore(testo, titolo, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiteInf(ByVal v As Double, ByVal vmin As Double, ByVal g As UMisGrandezza, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteInf
    Try
      m_nerr += 1
      ' The lower bound vmin goes to the formatter along with the offending value, so the report
      ' can show both.
      Dim testo As String = StringaErrNumeroOltreLimiteInf(v, vmin, g)
      m_bkw.ReportProgress(0, New DatiErrore(testo, String.Empty, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiteInf(ByVal v As Double, ByVal vmin As Double, ByVal g As UMisGrandezza, ByVal titolo As String, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteInf
    Try
      m_nerr += 1
      Dim testo As String = StringaErrNumeroOltreLimiteInf(v, vmin, g)
      m_bkw.ReportProgress(0, New DatiErrore(testo, titolo, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiteInf(ByVal msg As String, ByVal v As Double, ByVal vmin As Double, ByVal g As UMisGrandezza, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteInf
    Try
      m_nerr += 1
      ' The caller's msg is forwarded to the formatter as an extra argument after value, bound and
      ' quantity, rather than replacing the built text.
      Dim testo As String = StringaErrNumeroOltreLimiteInf(v, vmin, g, msg)
      m_bkw.ReportProgress(0, New DatiErrore(testo, String.Empty, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiteInf(ByVal msg As String, ByVal v As Double, ByVal vmin As Double, ByVal g As UMisGrandezza, ByVal titolo As String, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteInf
    Try
      m_nerr += 1
      Dim testo As String = StringaErrNumeroOltreLimiteInf(v, vmin, g, msg)
      m_bkw.ReportProgress(0, New DatiErrore(testo, titolo, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiteSup(ByVal v As Double, ByVal vmax As Double, ByVal g As UMisGrandezza, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteSup
    Try
      m_nerr += 1
      ' Mirrors the lower-bound overloads, with vmax as the bound passed to the formatter.
      Dim testo As String = StringaErrNumeroOltreLimiteSup(v, vmax, g)
      m_bkw.ReportProgress(0, New DatiErrore(testo, String.Empty, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiteSup(ByVal v As Double, ByVal vmax As Double, ByVal g As UMisGrandezza, ByVal titolo As String, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteSup
    Try
      m_nerr += 1
      Dim testo As String = StringaErrNumeroOltreLimiteSup(v, vmax, g)
      m_bkw.ReportProgress(0, New DatiErrore(testo, titolo, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiteSup(ByVal msg As String, ByVal v As Double, ByVal vmax As Double, ByVal g As UMisGrandezza, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteSup
    Try
      m_nerr += 1
      Dim testo As String = StringaErrNumeroOltreLimiteSup(v, vmax, g, msg)
      m_bkw.ReportProgress(0, New DatiErrore(testo, String.Empty, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiteSup(ByVal msg As String, ByVal v As Double, ByVal vmax As Double, ByVal g As UMisGrandezza, ByVal titolo As String, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteSup
    Try
      m_nerr += 1
      Dim testo As String = StringaErrNumeroOltreLimiteSup(v, vmax, g, msg)
      m_bkw.ReportProgress(0, New DatiErrore(testo, titolo, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiti(ByVal v As Double, ByVal vmin As Double, ByVal vmax As Double, ByVal g As UMisGrandezza, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiti
    Try
      m_nerr += 1
      ' Both bounds reach the formatter in the order vmin, vmax, then the quantity.
      Dim testo As String = StringaErrNumeroOltreLimiti(v, vmin, vmax, g)
      m_bkw.ReportProgress(0, New DatiErrore(testo, String.Empty, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiti(ByVal v As Double, ByVal vmin As Double, ByVal vmax As Double, ByVal g As UMisGrandezza, ByVal titolo As String, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiti
    Try
      m_nerr += 1
      Dim testo As String = StringaErrNumeroOltreLimiti(v, vmin, vmax, g)
      m_bkw.ReportProgress(0, New DatiErrore(testo, titolo, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiti(ByVal msg As String, ByVal v As Double, ByVal vmin As Double, ByVal vmax As Double, ByVal g As UMisGrandezza, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiti
    Try
      m_nerr += 1
      ' As in the other msg overloads, msg is the formatter's last argument.
      Dim testo As String = StringaErrNumeroOltreLimiti(v, vmin, vmax, g, msg)
      m_bkw.ReportProgress(0, New DatiErrore(testo, String.Empty, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreNumeroOltreLimiti(ByVal msg As String, ByVal v As Double, ByVal vmin As Double, ByVal vmax As Double, ByVal g As UMisGrandezza, ByVal titolo As String, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreNumeroOltreLimiti
    Try
      m_nerr += 1
      Dim testo As String = StringaErrNumeroOltreLimiti(v, vmin, vmax, g, msg)
      m_bkw.ReportProgress(0, New DatiErrore(testo, titolo, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreTestoInadatto(ByVal s As String, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreTestoInadatto
    Try
      m_nerr += 1
      ' The rejected string s is handed to StringaErrTestoInadatto to build the error text.
      Dim testo As String = StringaErrTestoInadatto(s)
      m_bkw.ReportProgress(0, New DatiErrore(testo, String.Empty, liv))
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ErroreTestoInadatto(ByVal s As String, ByVal titolo As String, ByVal liv As LivelloErrore) Implements IErrAscoltatoreEsteso.ErroreTestoInadatto
    Try
      m_nerr += 1
      Dim testo As String = StringaErrTestoInadatto(s)
      m_bkw.ReportProgress(0, New DatiErrore(testo, titolo, liv))
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' np is ignored, so no progress percentage is ever forwarded, matching the 0 passed to every
  ''' ReportProgress call.
  ''' </summary>
  Private Sub Avanza(ByVal np As Integer) Implements IMsgAvanzamento.Avanza
    ' non fa nulla
  End Sub

  Private Property CancellazioneEffettuata() As Boolean Implements IMsgAvanzamento.CancellazioneEffettuata
    Get
      ' Without event arguments no cancellation can have been recorded.
      If (m_dwe Is Nothing) Then Return False
      Return m_dwe.Cancel
    End Get
    Set(ByVal value As Boolean)
      ' Setting True on the stored arguments makes the BackgroundWorker report Cancelled in
      ' RunWorkerCompleted; with no arguments the value is silently lost.
      If (Not m_dwe Is Nothing) Then m_dwe.Cancel = value
    End Set
  End Property

  Private ReadOnly Property CancellazioneRichiesta() As Boolean Implements IMsgAvanzamento.CancellazioneRichiesta
    Get
      ' Becomes True once CancelAsync is called on the worker; the work code has to poll it and
      ' then set CancellazioneEffettuata itself.
      Return m_bkw.CancellationPending
    End Get
  End Property

  ' Implementazione proprietà interfaccia

  Public ReadOnly Property ErrAscoltatore() As IErrAscoltatore Implements IMsgEsecuzione.ErrAscoltatore
    Get
      ' Returning Me here and in the next two properties means counters and cancellation state are
      ' shared by every role a caller obtains.
      Return Me
    End Get
  End Property

  Public ReadOnly Property ErrAscoltatoreEsteso() As IErrAscoltatoreEsteso Implements IMsgEsecuzione.ErrAscoltatoreEsteso
    Get
      Return Me
    End Get
  End Property

  Public ReadOnly Property MsgAscoltatore() As IMsgAscoltatore Implements IMsgEsecuzione.MsgAscoltatore
    Get
      Return Me
    End Get
  End Property

  Public ReadOnly Property MsgAvanzamento() As IMsgAvanzamento Implements IMsgEsecuzione.MsgAvanzamento
    Get
      Return Me
    End Get
  End Property

  Public ReadOnly Property MsgDialogo() As IMsgDialogo Implements IMsgEsecuzione.MsgDialogo
    Get
      ' Dialog and completion are delegated to PattumieraDialogo and PattumieraUltimazione, so
      ' this class's counters and ReportProgress calls do not apply to them.
      Return PattumieraDialogo
    End Get
  End Property

  Public ReadOnly Property MsgUltimazione() As IMsgUltimazione Implements IMsgEsecuzione.MsgUltimazione
    Get
      Return PattumieraUltimazione
    End Get
  End Property

End Class

End Namespace

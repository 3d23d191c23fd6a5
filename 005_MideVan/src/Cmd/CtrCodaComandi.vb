Imports System.ComponentModel

''' <summary>
''' Elenco dei comandi nella coda dei comandi: il comando attivo è in cima, con la sua ultima
''' richiesta; sotto, i comandi sospesi.
''' </summary>
Public Class CtrCodaComandi
  Inherits UserControl

  ''' <summary>
  ''' Shows the command names with the active one at the top, because Aggiorna walks the queue array
  ''' from its last element down to the first.
  ''' </summary>
  Private ReadOnly c_elenco As ListBox
  Private ReadOnly c_richiesta As Label
  Private WithEvents m_coda As AppCodaComandi

  Public Sub New()
    c_elenco = New ListBox()
    c_elenco.Dock = DockStyle.Fill
    c_elenco.IntegralHeight = False
    c_richiesta = New Label()
    c_richiesta.Dock = DockStyle.Top
    c_richiesta.AutoSize = False
    c_richiesta.Height = 40
    ' WinForms docks the control added last first, so the Top label takes its strip before the
    ' Fill list takes the rest.
    Controls.Add(c_elenco)
    Controls.Add(c_richiesta)
  End Sub

  ''' <summary>
  ''' Coda dei comandi da mostrare.
  ''' </summary>
  <DefaultValue(GetType(AppCodaComandi), Nothing)> _
  Public Property CmdCoda() As AppCodaComandi
    Get
      Return m_coda
    End Get
    Set(ByVal value As AppCodaComandi)
      ' WithEvents moves the handlers below to the new queue. The immediate rebuild shows a queue
      ' that already holds commands without waiting for its next event.
      m_coda = value
      Aggiorna()
    End Set
  End Property

  Private Sub Aggiorna()
    c_elenco.Items.Clear()
    If m_coda Is Nothing Then Exit Sub
    Dim v() As AppComando = m_coda.Comandi
    For i As Integer = v.Length - 1 To 0 Step -1
      c_elenco.Items.Add(v(i).Nome)
    Next
    ' The request label is cleared only for an empty queue. Otherwise it keeps the text last set
    ' by the IsCmdRichiesta handler, because start, execute and cancel events carry no request
    ' text.
    If v.Length = 0 Then c_richiesta.Text = String.Empty
  End Sub

  Private Sub m_coda_IsCmdAvviato(ByVal sender As Object, ByVal e As AppCodaComandi.AppComandoEventArgs) Handles m_coda.IsCmdAvviato
    Aggiorna()
  End Sub

  Private Sub m_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As AppCodaComandi.AppComandoEventArgs) Handles m_coda.IsCmdEseguito
    Aggiorna()
  End Sub

  Private Sub m_coda_IsCmdAnnullato(ByVal sender As Object, ByVal e As AppCodaComandi.AppComandoEventArgs) Handles m_coda.IsCmdAnnullato
    Aggiorna()
  End Sub

  Private Sub m_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As AppCodaComandi.AppRichiestaEventArgs) Handles m_coda.IsCmdRichiesta
    ' Command name and request go on two lines, which the fixed 40-pixel label height is sized to
    ' hold.
    c_richiesta.Text = e.Titolo & Environment.NewLine & e.Testo
  End Sub

  Private Sub m_coda_IsCmdCancellaRichieste(ByVal sender As Object, ByVal e As EventArgs) Handles m_coda.IsCmdCancellaRichieste
    c_richiesta.Text = String.Empty
  End Sub

End Class

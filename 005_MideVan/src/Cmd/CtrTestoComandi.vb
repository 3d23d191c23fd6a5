Imports System.ComponentModel

''' <summary>
''' Riga dei comandi: mostra le richieste della coda dei comandi e raccoglie il testo digitato
''' dall'utente, che invia con Invio o annulla con Esc.
''' </summary>
<DefaultEvent("ISCmdTestoInvio")> _
Public Class CtrTestoComandi
  Inherits UserControl

  ''' <summary>
  ''' Dati degli eventi della riga dei comandi: il testo digitato.
  ''' </summary>
  Public Class ISCtrComandiEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' The text as it was when the event was raised. Svuota empties the box afterwards, so handlers
    ''' must read it from here.
    ''' </summary>
    Private ReadOnly m_testo As String

    Public Sub New(ByVal testo As String)
      m_testo = testo
    End Sub

    Public ReadOnly Property Testo() As String
      Get
        Return m_testo
      End Get
    End Property
  End Class

  ''' <summary>Il testo digitato è cambiato.</summary>
  Public Event ISCmdTestoCambiato(ByVal sender As Object, ByVal e As ISCtrComandiEventArgs)
  ''' <summary>L'utente ha premuto Invio.</summary>
  Public Event ISCmdTestoInvio(ByVal sender As Object, ByVal e As ISCtrComandiEventArgs)
  ''' <summary>L'utente ha premuto Esc.</summary>
  Public Event ISCmdTestoEscape(ByVal sender As Object, ByVal e As ISCtrComandiEventArgs)

  Private WithEvents c_testo As TextBox
  Private ReadOnly c_storia As ListBox
  Private WithEvents m_coda As AppCodaComandi
  ''' <summary>
  ''' True only while Svuota clears the box, so that the clearing does not raise ISCmdTestoCambiato
  ''' with an empty text.
  ''' </summary>
  Private m_noeventi As Boolean

  Public Sub New()
    c_storia = New ListBox()
    c_storia.Dock = DockStyle.Fill
    c_storia.IntegralHeight = False
    c_storia.TabStop = False
    c_testo = New TextBox()
    c_testo.Dock = DockStyle.Bottom
    Controls.Add(c_storia)
    ' Added after the Fill history so that its Bottom dock is laid out first and the history fills
    ' the rest.
    Controls.Add(c_testo)
    ' Keys typed into the control go straight to the text box.
    ActiveControl = c_testo
  End Sub

  ''' <summary>
  ''' Coda dei comandi di cui mostrare le richieste.
  ''' </summary>
  <DefaultValue(GetType(AppCodaComandi), Nothing)> _
  Public Property CmdCoda() As AppCodaComandi
    Get
      Return m_coda
    End Get
    Set(ByVal value As AppCodaComandi)
      ' Only the assignment is done here. WithEvents attaches the request and cancel handlers
      ' below to the new queue.
      m_coda = value
    End Set
  End Property

  ''' <summary>
  ''' Testo digitato.
  ''' </summary>
  <Browsable(False)> _
  Public Property CmdTesto() As String
    Get
      Return c_testo.Text
    End Get
    Set(ByVal value As String)
      c_testo.Text = value
    End Set
  End Property

  Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
    MyBase.OnGotFocus(e)
    ' Focus given to the user control is passed on to the text box, so typing always lands there.
    c_testo.Focus()
  End Sub

  Private Sub Scrivi(ByVal riga As String)
    c_storia.Items.Add(riga)
    ' Scrolls the history so the line just added is visible. The Max keeps the index at 0 when the
    ' list is empty.
    c_storia.TopIndex = Math.Max(c_storia.Items.Count - 1, 0)
  End Sub

  Private Sub Svuota()
    m_noeventi = True
    c_testo.Text = String.Empty
    m_noeventi = False
  End Sub

  Private Sub c_testo_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_testo.TextChanged
    If m_noeventi Then Exit Sub
    RaiseEvent ISCmdTestoCambiato(Me, New ISCtrComandiEventArgs(c_testo.Text))
  End Sub

  Private Sub c_testo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles c_testo.KeyDown
    Select Case e.KeyCode
      Case Keys.Enter
        ' Handled and SuppressKeyPress stop the text box from processing Enter any further.
        e.Handled = True
        e.SuppressKeyPress = True
        Dim s As String = c_testo.Text
        ' Empty text is not echoed, but ISCmdTestoInvio is still raised, so a command can take a
        ' bare Enter as input.
        If s.Length > 0 Then Scrivi("> " & s)
        RaiseEvent ISCmdTestoInvio(Me, New ISCtrComandiEventArgs(s))
        ' Clearing comes after the event, so handlers see the typed text, and the clearing raises
        ' no ISCmdTestoCambiato.
        Svuota()
      Case Keys.Escape
        e.Handled = True
        e.SuppressKeyPress = True
        ' Escape also passes the current text before the box is emptied.
        RaiseEvent ISCmdTestoEscape(Me, New ISCtrComandiEventArgs(c_testo.Text))
        Svuota()
    End Select
  End Sub

  Private Sub m_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As AppCodaComandi.AppRichiestaEventArgs) Handles m_coda.IsCmdRichiesta
    ' The queue raises IsCmdRichiesta again when a suspended command becomes active, so that
    ' request appears in the history a second time.
    Scrivi(e.Titolo & ": " & e.Testo)
  End Sub

  Private Sub m_coda_IsCmdAnnullato(ByVal sender As Object, ByVal e As AppCodaComandi.AppComandoEventArgs) Handles m_coda.IsCmdAnnullato
    ' Only cancellations are echoed; executed commands add no line here.
    Scrivi(e.Comando.Nome & ": annullato.")
  End Sub

End Class

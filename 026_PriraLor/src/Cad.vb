' Starts the Windows Forms program on a CadForm and defines the editing commands that act on that
' form's c_cad control. Each command keeps the form it was built with in m_f. Interactive commands
' derived from AppComando prompt through RichiediDato in OnAvvia, collect points in
' OnCadMouseClick by Passo, draw a dashed preview in OnCadMouseMove, and apply the change in
' OnEsegui, so OnEsegui relies on the clicks having filled the point fields first. Commands
' derived from AppComandoImmediato forward values fixed in their constructor to a single c_cad
' call. Every command here answers False to PuoSospendere.
Option Strict On
Option Explicit On

Imports MideVan
Imports MideVan.G2d
Imports MideVan.CtrMiniCad
Imports MideVan.Aree

Friend Module Cad

  '''<summary>Titolo del programma</summary>
  Public Const TITOLOPROG As String = "IS Cad"

  ''' <summary>Carattere di separazione di una stringa con lista</summary>
  Public Const SEPLISTA As String = ","

  '-------------------------------------------------------------------------------
  ' PUNTO D'INGRESSO 
  '-------------------------------------------------------------------------------
  ''' <summary>Punto d'ingresso</summary>
  <STAThread()> _
  Public Sub Main()
    ' Any exception from getting the process or setting the priority boost is discarded, so
    ' startup continues without it.
    Try
      Dim p As Process = Process.GetCurrentProcess()
      p.PriorityBoostEnabled = True
    Catch ex As Exception
    End Try

    ' Visual styles are enabled before the form is constructed, since they only affect controls
    ' created afterwards.
    Application.EnableVisualStyles()
    Application.DoEvents()
    ' Run blocks until the CadForm closes, and the form runs on this STAThread thread, which
    ' Windows Forms and the clipboard commands require.
    Application.Run(New CadForm)

  End Sub

End Module

''' <summary>
''' Three-click command: m_p0 is fixed first, then m_p1 and m_p2, and the angle between the vectors
''' m_p0→m_p1 and m_p0→m_p2, together with m_p0, builds the transform applied to the selection.
''' </summary>
Friend Class CmdSelezioneRuota
  Inherits AppComando

  ''' <summary>
  ''' Form whose c_cad control is edited and whose ImpostaCadTrappola is called at each step.
  ''' </summary>
  Private m_f As CadForm
  Private m_p0 As G2dPunto
  Private m_p1 As G2dPunto
  Private m_p2 As G2dPunto

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  ''' <summary>
  ''' Nome is also the first argument of every RichiediDato prompt this command makes.
  ''' </summary>
  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Ruota Selezione"
    End Get
  End Property

  ''' <summary>
  ''' Asks for the first point and calls ImpostaCadTrappola with G2dPunto.Zero and False; after each
  ''' accepted click the clicked point is passed with True instead.
  ''' </summary>
  Protected Overrides Function OnAvvia(ByVal info As MideVan.IAppCmdRichieste) As Boolean
    info.RichiediDato(Nome, "Inserire primo punto.")
    m_f.ImpostaCadTrappola(True, G2dPunto.Zero, False)
    Return False
  End Function

  Protected Overrides Function OnEsegui() As String
    ' Example: m_p0=(1,1), m_p1=(3,1), m_p2=(1,4) passes the vectors (2,0) and (0,3) to
    ' G2d.Angolo, and the transform is built from that angle and m_p0's coordinates.
    Dim a As Double = G2d.Angolo(m_p1.x - m_p0.x, m_p1.y - m_p0.y, m_p2.x - m_p0.x, m_p2.y - m_p0.y)
    Dim t As New G2dTrasf(a, m_p0.x, m_p0.y)
    m_f.c_cad.CadSelEleTrasforma(t)
    m_f.c_cad.CadSelNessuno()
    Return String.Empty
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As System.Object, ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta

    ' Passo decides which point this click supplies: 0 stores m_p0, 1 stores m_p1, and any higher
    ' step stores m_p2 and asks for execution.
    If Passo = 0 Then
      m_p0 = e.TrappolaPuntoReale
      m_f.ImpostaCadTrappola(True, m_p0, True)
      info.RichiediDato(Nome, "Inserire secondo punto.")
      Return Risposta.DatoPronto
    ElseIf Passo = 1 Then
      m_p1 = e.TrappolaPuntoReale
      ' A second point equal to the first makes the first vector zero length, leaving no direction
      ' to measure the angle from, so the click is rejected.
      If m_p1 = m_p0 Then Return Risposta.DatoNonValido

      m_f.ImpostaCadTrappola(True, m_p1, True)
      info.RichiediDato(Nome, "Inserire terzo punto.")
      Return Risposta.DatoPronto
    Else
      m_p2 = e.TrappolaPuntoReale
      ' The third point must differ from both earlier ones; equal to m_p0 it would make the second
      ' vector zero length.
      If m_p2 = m_p0 OrElse m_p2 = m_p1 Then Return Risposta.DatoNonValido
      Return Risposta.CmdEsegui
    End If
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As System.Object, ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta

    ' In step 1 the preview is one dashed line from m_p0 to the cursor; m_p1 follows the cursor
    ' here, and the click at this step then stores its own value.
    If Me.Passo = 1 Then
      m_f.c_cad.CadFormRidisegna(True, True)
      m_p1 = e.TrappolaPuntoReale
      Dim _p0 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
      Dim _p1 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p1.x, m_p1.y)
      ' A new pen of width 4 is built and disposed for every line, so no pen outlives a mouse
      ' move.
      Dim pen As New Pen(Color.Black, 4)
      pen.DashStyle = Drawing2D.DashStyle.Dash
      pen.SetLineCap(Drawing2D.LineCap.RoundAnchor, Drawing2D.LineCap.Round, Drawing2D.DashCap.Flat)
      m_f.c_cad.CadFormLinea(_p0, _p1, pen)
      pen.Dispose()
    ElseIf Passo = 2 Then
      m_f.c_cad.CadFormRidisegna(True, True)
      Dim _p0 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
      Dim _p1 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p1.x, m_p1.y)
      Dim pen As New Pen(Color.Black, 4)
      pen.DashStyle = Drawing2D.DashStyle.Dash
      pen.SetLineCap(Drawing2D.LineCap.RoundAnchor, Drawing2D.LineCap.Round, Drawing2D.DashCap.Flat)
      m_f.c_cad.CadFormLinea(_p0, _p1, pen)
      pen.Dispose()
      m_p2 = e.TrappolaPuntoReale
      _p0 = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
      _p1 = m_f.c_cad.CadPuntoFormDaReale(m_p2.x, m_p2.y)
      pen = New Pen(Color.Black, 4)
      pen.DashStyle = Drawing2D.DashStyle.Dash
      pen.SetLineCap(Drawing2D.LineCap.RoundAnchor, Drawing2D.LineCap.Round, Drawing2D.DashCap.Flat)
      m_f.c_cad.CadFormLinea(_p0, _p1, pen)
      pen.Dispose()

      ' Same computation as OnEsegui, so the preview matches the result for the point finally
      ' clicked.
      Dim a As Double = G2d.Angolo(m_p1.x - m_p0.x, m_p1.y - m_p0.y, m_p2.x - m_p0.x, m_p2.y - m_p0.y)
      Dim t As New G2dTrasf(a, m_p0.x, m_p0.y)
      m_f.c_cad.CadSelEleDisegna(t)

    End If
    ' NonUsato is returned at every step, including step 0, where nothing is drawn.
    Return MideVan.AppComando.Risposta.NonUsato
  End Function

  ''' <summary>
  ''' Undoing a step calls CadFormRidisegna and returns True; the stored points are kept and later
  ''' clicks overwrite them.
  ''' </summary>
  Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As MideVan.IAppCmdRichieste) As Boolean
    m_f.c_cad.CadFormRidisegna(True, True)
    Return True
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function

End Class


''' <summary>
''' Two-click command: the displacement from m_p0 to m_p1 builds a translation used to duplicate the
''' selection.
''' </summary>
Friend Class CmdSelezioneCopia
  Inherits AppComando

  Private m_f As CadForm
  Private m_p0 As G2dPunto
  Private m_p1 As G2dPunto

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Copia Selezione"
    End Get
  End Property

  Protected Overrides Function OnAvvia(ByVal info As MideVan.IAppCmdRichieste) As Boolean
    info.RichiediDato(Nome, "Inserire primo punto.")
    m_f.ImpostaCadTrappola(True, G2dPunto.Zero, False)
    Return False
  End Function

  Protected Overrides Function OnEsegui() As String
    ' Example: m_p0=(2,5), m_p1=(7,3) gives G2dTrasf(5,-2).
    Dim t As New G2dTrasf(m_p1.x - m_p0.x, m_p1.y - m_p0.y)
    m_f.c_cad.CadSelEleDuplica(t, False)
    m_f.c_cad.CadSelNessuno()
    Return String.Empty
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As System.Object, ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta

    ' Step 0 stores m_p0; any later click supplies m_p1 and, when valid, ends input with
    ' CmdEsegui.
    If Passo = 0 Then
      m_p0 = e.TrappolaPuntoReale
      m_f.ImpostaCadTrappola(True, m_p0, True)
      info.RichiediDato(Nome, "Inserire secondo punto.")
      Return Risposta.DatoPronto
    Else
      m_p1 = e.TrappolaPuntoReale
      ' Equal points would give a zero translation, so the click is rejected.
      If m_p1 = m_p0 Then Return Risposta.DatoNonValido
      m_f.ImpostaCadTrappola(True, m_p0, True)
      Return Risposta.CmdEsegui
    End If
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As System.Object, ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta

    ' Only step 1 has a preview: a dashed line from m_p0 with an arrowhead at the cursor end, and
    ' the selection drawn with the translation a click here would produce.
    If Me.Passo = 1 Then
      m_f.c_cad.CadFormRidisegna(True, True)
      m_p1 = e.TrappolaPuntoReale
      Dim _p0 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
      Dim _p1 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p1.x, m_p1.y)
      Dim pen As New Pen(Color.Black, 4)
      pen.DashStyle = Drawing2D.DashStyle.Dash
      pen.SetLineCap(Drawing2D.LineCap.Flat, Drawing2D.LineCap.ArrowAnchor, Drawing2D.DashCap.Flat)
      m_f.c_cad.CadFormLinea(_p0, _p1, pen)
      pen.Dispose()
      Dim t As New G2dTrasf(m_p1.x - m_p0.x, m_p1.y - m_p0.y)
      m_f.c_cad.CadSelEleDisegna(t)

    End If

    Return MideVan.AppComando.Risposta.NonUsato
  End Function

  Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As MideVan.IAppCmdRichieste) As Boolean
    m_f.c_cad.CadFormRidisegna(True, True)
    Return True
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function

End Class

Friend Class CmdSelezioneElimina
  Inherits AppComandoImmediato

  Private m_f As CadForm

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Selezione Colore"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    m_f.c_cad.CadSelEleElimina()
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function
End Class

''' <summary>
''' The colour is fixed at construction, so each colour offered needs its own instance.
''' </summary>
Friend Class CmdSelezioneColore
  Inherits AppComandoImmediato

  Private m_f As CadForm
  Private m_col As Color

  Friend Sub New(ByVal f As CadForm, ByVal col As Color)
    m_f = f
    m_col = col
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Selezione Colore"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    m_f.c_cad.CadSelEleColore(m_col)
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function

End Class

Friend Class CmdSelezioneStile
  Inherits AppComandoImmediato

  Private m_f As CadForm
  Private m_is As Integer
  Private m_ts As Integer

  ''' <summary>
  ''' The style type comes first (tts) and the index second (tis), the reverse of the field
  ''' declaration order.
  ''' </summary>
  Friend Sub New(ByVal f As CadForm, ByVal tts As Integer, ByVal tis As Integer)
    m_f = f
    m_is = tis
    m_ts = tts
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Selezione Stile"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    ' CType turns m_ts into TipologiaStile without checking that the integer is a defined member
    ' of the enum.
    m_f.c_cad.CadSelEleStileAssegna(CType(m_ts, MideVan.CadStile.TipologiaStile), m_is)
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function

End Class

Friend Class CmdSelezioneAllinOriz
  Inherits AppComandoImmediato

  Private m_f As CadForm
  Private m_i As Integer

  Friend Sub New(ByVal f As CadForm, ByVal i As Integer)
    m_f = f
    m_i = i
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Selezione Allineamento Orizzontale"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    ' Casting to AllinOriz is what sets this call apart from CmdSelezioneAllinVert, which calls
    ' the same method with an AllinVert value.
    m_f.c_cad.CadSelEleAllineamento(CType(m_i, MideVan.G2d.AllinOriz))
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function

End Class

Friend Class CmdSelezioneAllinVert
  Inherits AppComandoImmediato

  Private m_f As CadForm
  Private m_i As Integer

  Friend Sub New(ByVal f As CadForm, ByVal i As Integer)
    m_f = f
    m_i = i
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Selezione Allineamento Verticale"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    m_f.c_cad.CadSelEleAllineamento(CType(m_i, MideVan.G2d.AllinVert))
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function

End Class

Friend Class CmdSelezioneLivello
  Inherits AppComandoImmediato

  Private m_f As CadForm
  Private m_i As Integer

  Friend Sub New(ByVal f As CadForm, ByVal i As Integer)
    m_f = f
    m_i = i
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Selezione Livello"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    ' The level m_i fixed at construction is passed as given.
    m_f.c_cad.CadSelEleLivello(m_i)
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function

End Class

''' <summary>
''' The clipboard commands each forward to one c_cad clipboard method; only the two paste commands
''' also update the form afterwards.
''' </summary>
Friend Class CmdAppuntiCopia
  Inherits AppComandoImmediato

  Private m_f As CadForm

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Copia in Appunti"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    m_f.c_cad.CadAppuntiCopia()
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function
End Class

Friend Class CmdAppuntiCopiaTutto
  Inherits AppComandoImmediato

  Private m_f As CadForm

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Copia Tutto in Appunti"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    m_f.c_cad.CadAppuntiCopiaTutto()
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function

End Class

Friend Class CmdAppuntiIncolla
  Inherits AppComandoImmediato

  Private m_f As CadForm

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Incolla gli Appunti"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    m_f.c_cad.CadAppuntiIncolla()
    ' CtrlAggiornaStiliLivelli runs after the paste, so the form's update sees the drawing as the
    ' paste left it.
    m_f.CtrlAggiornaStiliLivelli()
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function

End Class

Friend Class CmdAppuntiSostituisci
  Inherits AppComandoImmediato

  Private m_f As CadForm

  Friend Sub New(ByVal f As CadForm)
    m_f = f
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Sostituisce da Appunti"
    End Get
  End Property

  Protected Overrides Function OnEsegui() As String
    m_f.c_cad.CadAppuntiSostituisci()
    ' Same order as in CmdAppuntiIncolla: the form is updated only after the replacement.
    m_f.CtrlAggiornaStiliLivelli()
    Return String.Empty
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function

End Class

''' <summary>
''' Single-click command: the start point comes from the constructor, so the first click already
''' gives the destination.
''' </summary>
Friend Class CmdNodiSposta
  Inherits AppComando

  Private m_f As CadForm
  Private m_p0 As G2dPunto
  Private m_p1 As G2dPunto

  ''' <summary>
  ''' (x, y) is the position of the locked nodes, the start of the preview arrow.
  ''' </summary>
  Friend Sub New(ByVal f As CadForm, ByVal x As Double, ByVal y As Double)
    m_f = f
    m_p0 = New G2dPunto(x, y)
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Sposta Nodi"
    End Get
  End Property

  Protected Overrides Function OnAvvia(ByVal info As MideVan.IAppCmdRichieste) As Boolean
    info.RichiediDato(Nome, "Inserire un punto.")
    m_f.ImpostaCadTrappola(True, G2dPunto.Zero, False)
    Return False
  End Function

  Protected Overrides Function OnEsegui() As String

    ' The locked nodes are moved to m_p1 before CadNodiSblocca runs, so the move still acts on
    ' them.
    m_f.c_cad.CadNodiBloccatiSposta(New G2dPunto(m_p1.x, m_p1.y))
    m_f.c_cad.CadNodiSblocca()
    Return String.Empty
  End Function

  Protected Overrides Function OnCadMouseClick(ByVal sender As System.Object, ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta
    ' No Passo check: any click supplies the destination and ends input at once.
    m_p1 = e.TrappolaPuntoReale
    Return Risposta.CmdEsegui
  End Function

  Protected Overrides Function OnCadMouseMove(ByVal sender As System.Object, ByVal e As MideVan.CtrMiniCad.PriraLorMouseEventArgs, ByVal info As MideVan.IAppInfoComandi) As MideVan.AppComando.Risposta

    ' Each move draws an arrow from m_p0 to the cursor, then the locked nodes at the cursor
    ' position; m_p1 always holds the last cursor position seen.
    m_f.c_cad.CadFormRidisegna(True, True)
    m_p1 = e.TrappolaPuntoReale
    Dim _p0 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p0.x, m_p0.y)
    Dim _p1 As Point = m_f.c_cad.CadPuntoFormDaReale(m_p1.x, m_p1.y)
    Dim pen As New Pen(Color.Black, 4)
    pen.DashStyle = Drawing2D.DashStyle.Dash
    pen.SetLineCap(Drawing2D.LineCap.Flat, Drawing2D.LineCap.ArrowAnchor, Drawing2D.DashCap.Flat)
    m_f.c_cad.CadFormLinea(_p0, _p1, pen)
    pen.Dispose()

    m_f.c_cad.CadNodiBloccatiDisegna(New G2dPunto(m_p1.x, m_p1.y))

    Return MideVan.AppComando.Risposta.NonUsato
  End Function

  ''' <summary>
  ''' Undo calls CadFormRidisegna and returns True; m_p0 keeps the constructor's value.
  ''' </summary>
  Protected Overrides Function OnAnnullaUltimoPasso(ByVal info As MideVan.IAppCmdRichieste) As Boolean
    m_f.c_cad.CadFormRidisegna(True, True)
    Return True
  End Function

  Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return False
  End Function

End Class

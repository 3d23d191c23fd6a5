Imports System.ComponentModel

''' <summary>
''' Piccolo CAD: mostra un disegno (<see cref="CadDisegno"/>) con GDI+, con zoom e traslazione
''' della vista, trappole (aggancio del puntatore), selezione, nodi da spostare e appunti, e
''' genera gli eventi del mouse con i punti nei riferimenti dello schermo, del foglio e reale.
''' </summary>
''' <remarks>
''' Il riferimento reale passa al foglio [mm] con la scala del disegno e il foglio allo schermo
''' con lo zoom (1 = foglio in grandezza naturale) e il centro della vista.
''' </remarks>
<DefaultEvent("PriraLorMouseClick")> _
Partial Public Class CtrMiniCad
  Inherits UserControl
  Implements ISupportInitialize

#Region "Tipi"

  ''' <summary>
  ''' Margini della vista attorno al disegno.
  ''' </summary>
  Public Enum ModoMargini
    Domanda
    FissoPixel
    Manuali
    Auto_X_o_Z
    Elementi
    ConStrati
  End Enum

  ''' <summary>
  ''' Uso del mouse sulla vista; nessuno e normale: i click vanno a chi usa il controllo.
  ''' </summary>
  Public Enum ModoMouse
    nessuno = 0
    normale = 0
    ''' <summary>Zoom alla finestra trascinata con il tasto sinistro.</summary>
    ZoomFinestreTrascin = 1
    ''' <summary>Zoom alla finestra di due click successivi.</summary>
    ZoomFinestreSuccessive = 2
  End Enum

  ''' <summary>
  ''' Dati degli eventi del mouse: il punto del puntatore e quello agganciato dalle trappole,
  ''' nei riferimenti dello schermo [pixel], del disegnatore [mm dall'angolo del controllo], del
  ''' foglio [mm] e reale.
  ''' </summary>
  Public Class PriraLorMouseEventArgs
    Inherits EventArgs

    Private ReadOnly m_pm As Point
    Private ReadOnly m_pr As G2dPunto
    Private ReadOnly m_tpm As Point
    Private ReadOnly m_tpr As G2dPunto
    Private ReadOnly m_tpf As G2dPunto
    Private ReadOnly m_tpd As G2dPunto
    Private ReadOnly m_bt As MouseButtons

    Friend Sub New(ByVal pm As Point, ByVal pr As G2dPunto, ByVal tpm As Point, ByVal tpr As G2dPunto, _
                   ByVal tpf As G2dPunto, ByVal tpd As G2dPunto, ByVal bt As MouseButtons)
      m_pm = pm
      m_pr = pr
      m_tpm = tpm
      m_tpr = tpr
      m_tpf = tpf
      m_tpd = tpd
      m_bt = bt
    End Sub

    Public ReadOnly Property PuntoMouse() As Point
      Get
        Return m_pm
      End Get
    End Property

    Public ReadOnly Property PuntoReale() As G2dPunto
      Get
        Return m_pr
      End Get
    End Property

    Public ReadOnly Property TrappolaPuntoMouse() As Point
      Get
        Return m_tpm
      End Get
    End Property

    Public ReadOnly Property TrappolaPuntoReale() As G2dPunto
      Get
        Return m_tpr
      End Get
    End Property

    Public ReadOnly Property TrappolaPuntoFoglio() As G2dPunto
      Get
        Return m_tpf
      End Get
    End Property

    Public ReadOnly Property TrappolaPuntoDisegnatore() As G2dPunto
      Get
        Return m_tpd
      End Get
    End Property

    Public ReadOnly Property Button() As MouseButtons
      Get
        Return m_bt
      End Get
    End Property
  End Class

#End Region

#Region "Eventi"

  ''' <summary>Click del tasto sinistro sulla vista, fuori dai modi di zoom.</summary>
  Public Event PriraLorMouseClick(ByVal sender As Object, ByVal e As PriraLorMouseEventArgs)
  ''' <summary>Movimento del puntatore sulla vista.</summary>
  Public Event PriraLorMouseMove(ByVal sender As Object, ByVal e As PriraLorMouseEventArgs)
  ''' <summary>La vista (zoom, centro o scala) è cambiata.</summary>
  Public Event PriraLorMouseVista(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "Membri"

  Private WithEvents m_dis As New CadDisegno
  ' vista: zoom e centro nel foglio
  Private m_zoom As Double = 1.0
  Private m_cx As Double
  Private m_cy As Double
  Private m_dpi As Single = 96.0F
  ' immagine del disegno, rifatta quando il disegno o la vista cambiano
  Private m_buf As Bitmap
  Private m_bufok As Boolean
  Private m_sospendi As Boolean
  ' opzioni
  Private m_dislim As Boolean
  Private m_modomarg As ModoMargini = ModoMargini.Domanda
  Private m_margpx As Integer = 10
  Private m_margcol As Color = Color.Empty
  Private m_spmax As Single
  Private m_sololimtz As Boolean
  Private m_modomouse As ModoMouse = ModoMouse.nessuno
  ' mouse
  Private m_pan As Boolean
  Private m_panp As Point
  Private m_zfatt As Boolean
  Private m_zf0 As Point

#End Region

  Public Sub New()
    SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or _
             ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
    BackColor = SystemColors.Window
    Try
      Using g As Graphics = CreateGraphics()
        If g.DpiX > 0 Then m_dpi = g.DpiX
      End Using
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Durante l'inizializzazione del progettista il disegno resta sospeso.
  ''' </summary>
  Private Sub BeginInit() Implements ISupportInitialize.BeginInit
    CadSospendiDisegno = True
  End Sub

  Private Sub EndInit() Implements ISupportInitialize.EndInit
    CadSospendiDisegno = False
  End Sub

#Region "Proprietà"

  ''' <summary>
  ''' Disegno mostrato dal controllo.
  ''' </summary>
  Friend ReadOnly Property Disegno() As CadDisegno
    Get
      Return m_dis
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property CadStili() As CadInsStili
    Get
      Return m_dis.Stili
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property CadLivelli() As CadInsLivelli
    Get
      Return m_dis.Livelli
    End Get
  End Property

  ''' <summary>
  ''' Scala del disegno: unità reali per millimetro di foglio.
  ''' </summary>
  <Browsable(False)> _
  Public ReadOnly Property CadScala() As Double
    Get
      Return m_dis.Scala
    End Get
  End Property

  ''' <summary>
  ''' Zoom della vista: 1 mostra il foglio in grandezza naturale.
  ''' </summary>
  <Browsable(False)> _
  Public ReadOnly Property CadZoom() As Double
    Get
      Return m_zoom
    End Get
  End Property

  <Browsable(False)> _
  Public ReadOnly Property CadVuoto() As Boolean
    Get
      Return m_dis.Vuoto
    End Get
  End Property

  ''' <summary>
  ''' Sospende il ridisegno mentre si aggiungono elementi; tornando False la vista si aggiorna.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property CadSospendiDisegno() As Boolean
    Get
      Return m_sospendi
    End Get
    Set(ByVal value As Boolean)
      m_sospendi = value
      If Not value Then
        m_bufok = False
        Invalidate()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Disegna il rettangolo dei limiti del disegno.
  ''' </summary>
  <DefaultValue(False)> _
  Public Property CadDisegnaLimiti() As Boolean
    Get
      Return m_dislim
    End Get
    Set(ByVal value As Boolean)
      m_dislim = value
      Ridisegna()
    End Set
  End Property

  <DefaultValue(GetType(ModoMargini), "Domanda")> _
  Public Property CadModoMargini() As ModoMargini
    Get
      Return m_modomarg
    End Get
    Set(ByVal value As ModoMargini)
      m_modomarg = value
    End Set
  End Property

  ''' <summary>
  ''' Margine [pixel] tra il disegno e il bordo della vista ottimizzata.
  ''' </summary>
  <DefaultValue(10)> _
  Public Property CadMarginiPixel() As Integer
    Get
      Return m_margpx
    End Get
    Set(ByVal value As Integer)
      m_margpx = Math.Max(value, 0)
    End Set
  End Property

  ''' <summary>
  ''' Colore dello sfondo fuori dai limiti del disegno (con i margini); vuoto per nessuno.
  ''' </summary>
  Public Property CadMarginiColoreSfondo() As Color
    Get
      Return m_margcol
    End Get
    Set(ByVal value As Color)
      m_margcol = value
      Ridisegna()
    End Set
  End Property

  Private Function ShouldSerializeCadMarginiColoreSfondo() As Boolean
    Return Not m_margcol.IsEmpty
  End Function

  ''' <summary>
  ''' Spessore massimo delle linee sullo schermo [pixel]; 0 nessun limite.
  ''' </summary>
  <DefaultValue(0.0F)> _
  Public Property CadDisegnoSpessoreMassimo() As Single
    Get
      Return m_spmax
    End Get
    Set(ByVal value As Single)
      m_spmax = Math.Max(value, 0.0F)
      Ridisegna()
    End Set
  End Property

  ''' <summary>
  ''' Nella vista ottimizzata conta solo i limiti degli elementi, non quelli dei loro testi.
  ''' </summary>
  <DefaultValue(False)> _
  Public Property CadSoloLimitiTZ() As Boolean
    Get
      Return m_sololimtz
    End Get
    Set(ByVal value As Boolean)
      m_sololimtz = value
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property CadModoMouse() As ModoMouse
    Get
      Return m_modomouse
    End Get
    Set(ByVal value As ModoMouse)
      m_modomouse = value
      m_zfatt = False
      Cursor = If(value = ModoMouse.nessuno, Cursors.Default, Cursors.Cross)
    End Set
  End Property

#End Region

#Region "Trasformazioni"

  Private ReadOnly Property PixelPerMm() As Double
    Get
      Return m_zoom * m_dpi / 25.4
    End Get
  End Property

  ''' <summary>
  ''' Trasformazione dal foglio allo schermo.
  ''' </summary>
  Friend Function TrasfFoglioSchermo() As G2dTrasf
    Dim k As Double = PixelPerMm
    Return New G2dTrasf(k, 0, 0, -k, ClientSize.Width / 2.0 - m_cx * k, ClientSize.Height / 2.0 + m_cy * k)
  End Function

  Private Function FoglioDaSchermo(ByVal x As Double, ByVal y As Double) As G2dPunto
    Dim k As Double = PixelPerMm
    Return New G2dPunto(m_cx + (x - ClientSize.Width / 2.0) / k, m_cy - (y - ClientSize.Height / 2.0) / k)
  End Function

  Private Function RealeDaFoglio(ByVal p As G2dPunto) As G2dPunto
    Dim inv As New G2dTrasf
    m_dis.TrasfRealeFoglio().Inversa(inv)
    Return inv.Trasforma(p)
  End Function

  ''' <summary>
  ''' Punto dello schermo del punto reale (x, y).
  ''' </summary>
  Public Function CadPuntoFormDaReale(ByVal x As Double, ByVal y As Double) As Point
    Dim p As G2dPunto = TrasfFoglioSchermo().Trasforma(m_dis.TrasfRealeFoglio().Trasforma(New G2dPunto(x, y)))
    Return New Point(CInt(Math.Round(Math.Max(Math.Min(p.x, 1000000.0), -1000000.0))), _
                     CInt(Math.Round(Math.Max(Math.Min(p.y, 1000000.0), -1000000.0))))
  End Function

  ''' <summary>
  ''' Punto reale del punto (x, y) dello schermo; con usatrappola è il punto agganciato dalle
  ''' trappole attive.
  ''' </summary>
  Public Function CadPuntoRealeDaForm(ByVal x As Integer, ByVal y As Integer, Optional ByVal usatrappola As Boolean = False) As G2dPunto
    Dim p As G2dPunto = RealeDaFoglio(FoglioDaSchermo(x, y))
    If usatrappola Then p = Trappola(p)
    Return p
  End Function

  Public Function CadLunghezzaFormDaReale(ByVal l As Double) As Double
    Return l / m_dis.Scala * PixelPerMm
  End Function

  Public Function CadLunghezzaRealeDaForm(ByVal l As Double) As Double
    Return l / PixelPerMm * m_dis.Scala
  End Function

  Public Function CadLunghezzaRealeDaFoglio(ByVal l As Double) As Double
    Return m_dis.LunghezzaRealeDaFoglio(l)
  End Function

#End Region

#Region "Vista"

  Private Sub VistaCambiata()
    m_bufok = False
    Invalidate()
    RaiseEvent PriraLorMouseVista(Me, EventArgs.Empty)
  End Sub

  ''' <summary>
  ''' Area reale visibile.
  ''' </summary>
  Public Function CadLimiti() As G2dRett
    Return New G2dRett(RealeDaFoglio(FoglioDaSchermo(0, ClientSize.Height)), RealeDaFoglio(FoglioDaSchermo(ClientSize.Width, 0)))
  End Function

  ''' <summary>
  ''' Imposta la scala del disegno (unità reali per millimetro di foglio) e l'origine.
  ''' </summary>
  Public Sub CadImpostaScala(ByVal scala As Double, ByVal x0 As Double, ByVal y0 As Double)
    m_dis.ImpostaScala(scala, x0, y0)
    VistaCambiata()
  End Sub

  ''' <summary>
  ''' Imposta lo zoom mantenendo il centro della vista.
  ''' </summary>
  Public Sub CadVistaScala(ByVal zoom As Double)
    If zoom <= 0 OrElse Double.IsNaN(zoom) OrElse Double.IsInfinity(zoom) Then Exit Sub
    m_zoom = zoom
    VistaCambiata()
  End Sub

  ''' <summary>
  ''' Sposta il contenuto della vista di (dx, dy) pixel.
  ''' </summary>
  Public Sub CadVistaTrasla(ByVal dx As Integer, ByVal dy As Integer)
    Dim k As Double = PixelPerMm
    m_cx -= dx / k
    m_cy += dy / k
    VistaCambiata()
  End Sub

  ''' <summary>
  ''' Mostra l'area del foglio r con un margine in pixel.
  ''' </summary>
  Private Sub VistaFoglio(ByVal r As G2dRett, ByVal margine As Integer)
    If r Is Nothing Then Exit Sub
    Dim w As Double = Math.Max(ClientSize.Width - 2 * margine, 1)
    Dim h As Double = Math.Max(ClientSize.Height - 2 * margine, 1)
    Dim k As Double = Math.Min(w / Math.Max(r.Base, 0.000001), h / Math.Max(r.Altezza, 0.000001))
    If r.Base <= 0.000001 AndAlso r.Altezza <= 0.000001 Then k = PixelPerMm
    m_zoom = k * 25.4 / m_dpi
    m_cx = (r.p0.x + r.p1.x) / 2
    m_cy = (r.p0.y + r.p1.y) / 2
    VistaCambiata()
  End Sub

  Private Function LimitiVista() As G2dRett
    If m_sololimtz Then
      Dim tr_rf As G2dTrasf = m_dis.TrasfRealeFoglio()
      Dim r As G2dRett = Nothing
      For Each e As CadElemento In m_dis.Elementi
        If m_dis.LivelloVisibile(e.Livello) AndAlso e.HaLimiti(False) Then
          Dim q As G2dRett = e.Limiti()
          q.Trasforma(tr_rf)
          r = CadGrafica.Unione(r, q)
        End If
      Next
      Return r
    End If
    Return m_dis.LimitiFoglio()
  End Function

  ''' <summary>
  ''' Vista di tutto il disegno.
  ''' </summary>
  Public Sub CadVistaOttimizza()
    CadVistaOttimizza(m_margpx)
  End Sub

  ''' <summary>
  ''' Vista di tutto il disegno con il margine dato [pixel].
  ''' </summary>
  Public Sub CadVistaOttimizza(ByVal margine As Integer)
    VistaFoglio(LimitiVista(), margine)
  End Sub

  ''' <summary>
  ''' Rimpicciolisce la vista in modo che quanto visibile ora stia nella finestra dello schermo
  ''' da (x0, y0) a (x1, y1).
  ''' </summary>
  Public Sub CadVistaOttimizza(ByVal x0 As Integer, ByVal y0 As Integer, ByVal x1 As Integer, ByVal y1 As Integer)
    Dim w As Double = Math.Abs(x1 - x0), h As Double = Math.Abs(y1 - y0)
    If w < 1 OrElse h < 1 OrElse ClientSize.Width < 1 OrElse ClientSize.Height < 1 Then Exit Sub
    Dim f As Double = Math.Min(w / ClientSize.Width, h / ClientSize.Height)
    Dim k As Double = PixelPerMm * f
    Dim rcx As Double = (x0 + x1) / 2.0, rcy As Double = (y0 + y1) / 2.0
    m_zoom *= f
    m_cx -= (rcx - ClientSize.Width / 2.0) / k
    m_cy += (rcy - ClientSize.Height / 2.0) / k
    VistaCambiata()
  End Sub

  ''' <summary>
  ''' Vista della finestra reale da (x0, y0) a (x1, y1).
  ''' </summary>
  Public Sub CadVistaFinestra(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double)
    Dim r As New G2dRett(New G2dPunto(x0, y0), New G2dPunto(x1, y1))
    r.Trasforma(m_dis.TrasfRealeFoglio())
    VistaFoglio(r, 0)
  End Sub

  ''' <summary>
  ''' Centra il disegno nella vista e ne moltiplica lo zoom per f.
  ''' </summary>
  Public Sub CadVistaCentra(ByVal f As Double)
    Dim r As G2dRett = LimitiVista()
    If r IsNot Nothing Then
      m_cx = (r.p0.x + r.p1.x) / 2
      m_cy = (r.p0.y + r.p1.y) / 2
    End If
    If f > 0 Then m_zoom *= f
    VistaCambiata()
  End Sub

#End Region

#Region "Disegno sullo schermo"

  Private Sub m_dis_Modificato(ByVal sender As Object, ByVal e As EventArgs) Handles m_dis.Modificato
    Ridisegna()
  End Sub

  ''' <summary>
  ''' Il disegno è cambiato: l'immagine va rifatta.
  ''' </summary>
  Private Sub Ridisegna()
    m_bufok = False
    If Not m_sospendi Then Invalidate()
  End Sub

  Protected Overrides Sub OnResize(ByVal e As EventArgs)
    MyBase.OnResize(e)
    m_bufok = False
  End Sub

  Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
    MyBase.OnBackColorChanged(e)
    Ridisegna()
  End Sub

  Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
  End Sub

  Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
    DisegnaVista(e.Graphics, True, True)
    MyBase.OnPaint(e)
  End Sub

  ''' <summary>
  ''' Rifà, se serve, l'immagine del disegno.
  ''' </summary>
  Private Sub AggiornaImmagine()
    Dim w As Integer = Math.Max(ClientSize.Width, 1), h As Integer = Math.Max(ClientSize.Height, 1)
    If m_bufok AndAlso m_buf IsNot Nothing AndAlso m_buf.Width = w AndAlso m_buf.Height = h Then Exit Sub
    If m_buf Is Nothing OrElse m_buf.Width <> w OrElse m_buf.Height <> h Then
      If m_buf IsNot Nothing Then m_buf.Dispose()
      m_buf = New Bitmap(w, h)
    End If
    Using g As Graphics = Graphics.FromImage(m_buf)
      DisegnaSfondoEDisegno(g, TrasfFoglioSchermo())
    End Using
    m_bufok = True
  End Sub

  ''' <summary>
  ''' Sfondo, margini, limiti ed elementi del disegno sulla superficie g.
  ''' </summary>
  Private Sub DisegnaSfondoEDisegno(ByVal g As Graphics, ByVal tr_fd As G2dTrasf)
    g.Clear(BackColor)
    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
    g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
    Dim r As G2dRett = m_dis.LimitiFoglio()
    If r IsNot Nothing Then
      Dim a As G2dPunto = tr_fd.Trasforma(r.p0), b As G2dPunto = tr_fd.Trasforma(r.p1)
      Dim rd As RectangleF = RectangleF.FromLTRB(CSng(Math.Min(a.x, b.x)), CSng(Math.Min(a.y, b.y)), CSng(Math.Max(a.x, b.x)), CSng(Math.Max(a.y, b.y)))
      If Not m_margcol.IsEmpty Then
        Dim rm As RectangleF = rd
        rm.Inflate(m_margpx, m_margpx)
        Using br As New SolidBrush(m_margcol)
          g.FillRectangle(br, g.VisibleClipBounds)
        End Using
        Using br As New SolidBrush(BackColor)
          g.FillRectangle(br, rm)
        End Using
      End If
      If m_dislim Then
        Using p As New Pen(Color.Gray)
          p.DashStyle = Drawing2D.DashStyle.Dot
          g.DrawRectangle(p, rd.X, rd.Y, rd.Width, rd.Height)
        End Using
      End If
    End If
    Dim dis As New WGdiDisegnatore(g)
    dis.SpessoreMassimo = m_spmax
    m_dis.Disegna(dis, tr_fd)
  End Sub

  ''' <summary>
  ''' Immagine del disegno e, se richieste, selezione e nodi attivi.
  ''' </summary>
  Private Sub DisegnaVista(ByVal g As Graphics, ByVal sel As Boolean, ByVal nodi As Boolean)
    If m_sospendi AndAlso m_buf IsNot Nothing Then
      g.DrawImageUnscaled(m_buf, 0, 0)
      Exit Sub
    End If
    AggiornaImmagine()
    g.DrawImageUnscaled(m_buf, 0, 0)
    If sel Then DisegnaSelezione(g)
    If nodi Then DisegnaNodi(g)
  End Sub

  ''' <summary>
  ''' Ridisegna subito la vista, cancellando quanto vi è stato disegnato sopra.
  ''' </summary>
  Public Sub CadFormRidisegna(Optional ByVal sel As Boolean = True, Optional ByVal nodi As Boolean = True)
    If Not IsHandleCreated Then Exit Sub
    Using g As Graphics = CreateGraphics()
      DisegnaVista(g, sel, nodi)
    End Using
  End Sub

  Public Sub CadFormLinea(ByVal p0 As Point, ByVal p1 As Point, ByVal pen As Pen)
    If Not IsHandleCreated Then Exit Sub
    Using g As Graphics = CreateGraphics()
      g.DrawLine(pen, p0, p1)
    End Using
  End Sub

  Public Sub CadFormRettangolo(ByVal p0 As Point, ByVal p1 As Point, ByVal pen As Pen, Optional ByVal br As Brush = Nothing)
    If Not IsHandleCreated Then Exit Sub
    Dim r As Rectangle = Rectangle.FromLTRB(Math.Min(p0.X, p1.X), Math.Min(p0.Y, p1.Y), Math.Max(p0.X, p1.X), Math.Max(p0.Y, p1.Y))
    Using g As Graphics = CreateGraphics()
      If br IsNot Nothing Then g.FillRectangle(br, r)
      g.DrawRectangle(pen, r)
    End Using
  End Sub

  Public Sub CadFormCerchio(ByVal c As Point, ByVal r As Integer, ByVal pen As Pen, Optional ByVal br As Brush = Nothing)
    If Not IsHandleCreated Then Exit Sub
    Using g As Graphics = CreateGraphics()
      If br IsNot Nothing Then g.FillEllipse(br, c.X - r, c.Y - r, 2 * r, 2 * r)
      g.DrawEllipse(pen, c.X - r, c.Y - r, 2 * r, 2 * r)
    End Using
  End Sub

  ''' <summary>
  ''' Disegna sullo schermo, sopra la vista, l'elemento provvisorio ele con gli stili del
  ''' disegno.
  ''' </summary>
  Private Sub DisegnaProvvisorio(ByVal ele As CadElemento)
    If Not IsHandleCreated Then Exit Sub
    Using g As Graphics = CreateGraphics()
      g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
      ele.Disegna(New WGdiDisegnatore(g), m_dis.TrasfRealeFoglio(), TrasfFoglioSchermo(), m_dis.Stili, New Cad.OpzDisegno)
    End Using
  End Sub

  ''' <summary>
  ''' Immagine del disegno larga lar pixel: di tutto il disegno o, con tutto False, della vista
  ''' corrente.
  ''' </summary>
  Public Function CadImmagineBitmap(ByVal lar As Integer, Optional ByVal tutto As Boolean = True) As Bitmap
    If tutto Then Return m_dis.Immagine(lar, Color.White)
    lar = Math.Max(lar, 1)
    Dim f As Double = lar / Math.Max(ClientSize.Width, 1)
    Dim bmp As New Bitmap(lar, Math.Max(CInt(Math.Round(ClientSize.Height * f)), 1))
    Using g As Graphics = Graphics.FromImage(bmp)
      Dim k As Double = PixelPerMm * f
      Dim tr_fd As New G2dTrasf(k, 0, 0, -k, bmp.Width / 2.0 - m_cx * k, bmp.Height / 2.0 + m_cy * k)
      DisegnaSfondoEDisegno(g, tr_fd)
    End Using
    Return bmp
  End Function

  ''' <summary>
  ''' Scrive il disegno nel file DXF nf.
  ''' </summary>
  Public Sub CadEsportaDxf(ByVal nf As String, ByVal opz As Cad.OpzEsportaDxf)
    m_dis.EsportaDxf(nf, opz)
  End Sub

#End Region

#Region "Mouse"

  ''' <summary>
  ''' Dati dell'evento del mouse nel punto (x, y) dello schermo.
  ''' </summary>
  Private Function DatiMouse(ByVal x As Integer, ByVal y As Integer, ByVal bt As MouseButtons) As PriraLorMouseEventArgs
    Dim pm As New Point(x, y)
    Dim pr As G2dPunto = CadPuntoRealeDaForm(x, y)
    Dim tpr As G2dPunto = Trappola(pr)
    Dim tpm As Point = CadPuntoFormDaReale(tpr.x, tpr.y)
    Dim tpf As G2dPunto = m_dis.TrasfRealeFoglio().Trasforma(tpr)
    Dim tpd As New G2dPunto(tpm.X * 25.4 / m_dpi, tpm.Y * 25.4 / m_dpi)
    Return New PriraLorMouseEventArgs(pm, pr, tpm, tpr, tpf, tpd, bt)
  End Function

  Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
    MyBase.OnMouseDown(e)
    If Not Focused Then Focus()
    If e.Button = MouseButtons.Middle Then
      m_pan = True
      m_panp = e.Location
    ElseIf e.Button = MouseButtons.Left AndAlso m_modomouse = ModoMouse.ZoomFinestreTrascin Then
      m_zfatt = True
      m_zf0 = e.Location
    End If
  End Sub

  Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
    MyBase.OnMouseMove(e)
    If m_pan Then
      CadVistaTrasla(e.X - m_panp.X, e.Y - m_panp.Y)
      m_panp = e.Location
      Exit Sub
    End If
    If m_zfatt Then
      CadFormRidisegna()
      Using p As New Pen(Color.Black)
        p.DashStyle = Drawing2D.DashStyle.Dash
        CadFormRettangolo(m_zf0, e.Location, p)
      End Using
      Exit Sub
    End If
    RaiseEvent PriraLorMouseMove(Me, DatiMouse(e.X, e.Y, e.Button))
  End Sub

  Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
    MyBase.OnMouseUp(e)
    If e.Button = MouseButtons.Middle Then
      m_pan = False
      Exit Sub
    End If
    If e.Button <> MouseButtons.Left Then Exit Sub
    Select Case m_modomouse
      Case ModoMouse.ZoomFinestreTrascin
        If m_zfatt Then
          m_zfatt = False
          ZoomFinestraSchermo(m_zf0, e.Location)
        End If
      Case ModoMouse.ZoomFinestreSuccessive
        If m_zfatt Then
          m_zfatt = False
          ZoomFinestraSchermo(m_zf0, e.Location)
        Else
          m_zfatt = True
          m_zf0 = e.Location
        End If
      Case Else
        RaiseEvent PriraLorMouseClick(Me, DatiMouse(e.X, e.Y, e.Button))
    End Select
  End Sub

  Private Sub ZoomFinestraSchermo(ByVal p0 As Point, ByVal p1 As Point)
    If Math.Abs(p1.X - p0.X) < 3 OrElse Math.Abs(p1.Y - p0.Y) < 3 Then
      CadFormRidisegna()
      Exit Sub
    End If
    Dim a As G2dPunto = FoglioDaSchermo(p0.X, p0.Y), b As G2dPunto = FoglioDaSchermo(p1.X, p1.Y)
    VistaFoglio(New G2dRett(a, b), 0)
  End Sub

  Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
    MyBase.OnMouseWheel(e)
    If e.Delta = 0 Then Exit Sub
    ' zoom attorno al puntatore, che resta sullo stesso punto del foglio
    Dim pf As G2dPunto = FoglioDaSchermo(e.X, e.Y)
    Dim f As Double = If(e.Delta > 0, 1.25, 0.8)
    m_zoom *= f
    Dim k As Double = PixelPerMm
    m_cx = pf.x - (e.X - ClientSize.Width / 2.0) / k
    m_cy = pf.y + (e.Y - ClientSize.Height / 2.0) / k
    VistaCambiata()
  End Sub

#End Region

End Class

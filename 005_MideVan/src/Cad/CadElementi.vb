' Elementi grafici propri del disegno: segmento, retta, polilinea, poligono, cerchio, arco,
' testo, casella di testo, quota, quota connessa, vettore e scala graduata.

''' <summary>
''' Segmento da m_p(0) a m_p(1).
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadEleSegmento
  Inherits CadEleBase

  ''' <summary>
  ''' Parameterless constructor for Clone, which builds an empty segment and then fills it through
  ''' CopiaIn.
  ''' </summary>
  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  ''' <summary>
  ''' Stores the two endpoints in order as m_p(0) and m_p(1) and records stt as the element's line
  ''' style.
  ''' </summary>
  Friend Sub New(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal col As Color, ByVal stt As Integer)
    MyBase.New(col)
    m_p.Add(p0)
    m_p.Add(p1)
    Stile(CadStile.TipologiaStile.Tratto) = stt
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Segmento"
    End Get
  End Property

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    ' Takes the segment straight from the two stored nodes each time it draws, so editing a node
    ' moves the drawn segment with no cached geometry to refresh.
    Cad.DisegnaSegmento(dis, New G2dSegmento(m_p(0), m_p(1)), tr_rf, tr_fd, Colore, StileTratto(ist), opzd)
  End Sub

  Public Overrides Function Clone() As CadElemento
    Return CopiaIn(New CadEleSegmento())
  End Function

End Class

''' <summary>
''' Retta per m_p(0) e m_p(1), senza limiti.
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadEleRetta
  Inherits CadEleBase

  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  ''' <summary>
  ''' The line is stored as two nodes, a point and that point moved by v, so the direction survives
  ''' generic node editing and transforms like any other pair of points.
  ''' </summary>
  Friend Sub New(ByVal p As G2dPunto, ByVal v As G2dVettore, ByVal col As Color, ByVal stt As Integer)
    MyBase.New(col)
    m_p.Add(p)
    m_p.Add(p + v)
    Stile(CadStile.TipologiaStile.Tratto) = stt
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Retta"
    End Get
  End Property

  ''' <summary>
  ''' An infinite line has no bounding rectangle, so this reports no limits whatever the fog
  ''' argument.
  ''' </summary>
  Public Overrides ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
    Get
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Builds a finite piece of the line centred on m_p(0), reaching l along each side of the unit
  ''' direction, so its total length is 2l.
  ''' </summary>
  Private Function Tratto(ByVal l As Double) As G2dSegmento
    Dim v As New G2dVettore(m_p(0), m_p(1))
    ' With coincident nodes there is no direction, so the degenerate zero-length segment between
    ' the two nodes is returned instead.
    If v.Nullo() Then Return New G2dSegmento(m_p(0), m_p(1))
    v.Versore()
    Return New G2dSegmento(m_p(0) - l * v, m_p(0) + l * v)
  End Function

  Friend Overrides Function Segmenti() As List(Of G2dSegmento)
    Dim l As New List(Of G2dSegmento)
    ' The half-length is a million times the node spacing, with a floor of one unit. For nodes
    ' (0,0) and (3,4) the spacing is 5, so the piece runs from -5,000,000 to +5,000,000 along the
    ' direction (0.6, 0.8).
    l.Add(Tratto(1000000.0 * Math.Max(G2d.DistanzaPuntoPunto(m_p(0), m_p(1)), 1.0)))
    Return l
  End Function

  Friend Overrides Function DistanzaReale(ByVal p As G2dPunto) As Double
    Dim v As New G2dVettore(m_p(0), m_p(1))
    ' When the nodes coincide the distance to the line falls back to the distance to the single
    ' point.
    If v.Nullo() Then Return G2d.DistanzaPuntoPunto(p, m_p(0))
    Return G2d.DistanzaPuntoRetta(p, m_p(0), v)
  End Function

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    ' un tratto che esce dal dispositivo da entrambe le parti
    Dim f As Double = tr_fd.Trasforma(tr_rf.Trasforma(1.0))
    ' f is the length of one reference unit after both transforms, from reference to sheet and
    ' from sheet to device; a zero or negative factor gives no usable scale, so nothing is drawn.
    If f <= 0 Then Exit Sub
    ' A half-length of 100,000 device units is turned back into reference units by dividing by f;
    ' at f = 2 the piece reaches 50,000 reference units each way, which keeps both ends outside
    ' the visible area.
    Cad.DisegnaSegmento(dis, Tratto(100000.0 / f), tr_rf, tr_fd, Colore, StileTratto(ist), opzd)
  End Sub

  Public Overrides Function Clone() As CadElemento
    Return CopiaIn(New CadEleRetta())
  End Function

End Class

''' <summary>
''' Polilinea aperta dei vertici m_p.
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadElePolilinea
  Inherits CadEleBase

  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  ''' <summary>
  ''' Takes the vertices in the order the enumeration yields them; that order is the drawing order
  ''' of the open chain.
  ''' </summary>
  Friend Sub New(ByVal v As IEnumerable(Of G2dPunto), ByVal col As Color, ByVal stt As Integer)
    MyBase.New(col)
    m_p.AddRange(v)
    Stile(CadStile.TipologiaStile.Tratto) = stt
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Polilinea"
    End Get
  End Property

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    ' False keeps the chain open, and Nothing passes no hatch style, so an open polyline is never
    ' filled.
    Cad.DisegnaPolilinea(dis, m_p, False, tr_rf, tr_fd, Colore, StileTratto(ist), Nothing, opzd)
  End Sub

  Public Overrides Function Clone() As CadElemento
    Return CopiaIn(New CadElePolilinea())
  End Function

End Class

''' <summary>
''' Poligono dei vertici m_p, con il contorno e il retino.
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadElePoligono
  Inherits CadEleBase

  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  ''' <summary>
  ''' Besides the outline style stt, the polygon also records str as its hatch style, which is used
  ''' when the closed contour is filled.
  ''' </summary>
  Friend Sub New(ByVal v As IEnumerable(Of G2dPunto), ByVal col As Color, ByVal stt As Integer, ByVal str As Integer)
    MyBase.New(col)
    m_p.AddRange(v)
    Stile(CadStile.TipologiaStile.Tratto) = stt
    Stile(CadStile.TipologiaStile.Retino) = str
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Poligono"
    End Get
  End Property

  Friend Overrides Function Segmenti() As List(Of G2dSegmento)
    Dim l As List(Of G2dSegmento) = MyBase.Segmenti()
    ' The closing edge from the last vertex back to the first is added only above two vertices;
    ' with two, it would lie on the only edge already in the list.
    If m_p.Count > 2 Then l.Add(New G2dSegmento(m_p(m_p.Count - 1), m_p(0)))
    Return l
  End Function

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    ' True closes the outline, and the hatch style from the style set is passed for the fill.
    Cad.DisegnaPolilinea(dis, m_p, True, tr_rf, tr_fd, Colore, StileTratto(ist), StileRetino(ist), opzd)
  End Sub

  Public Overrides Function Clone() As CadElemento
    Return CopiaIn(New CadElePoligono())
  End Function

End Class

''' <summary>
''' Cerchio di centro m_p(0) passante per m_p(1).
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadEleCerchio
  Inherits CadEleBase

  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  Friend Sub New(ByVal c As G2dPunto, ByVal r As Double, ByVal col As Color, ByVal stt As Integer, ByVal str As Integer)
    MyBase.New(col)
    m_p.Add(c)
    ' The radius is stored as a second node on the horizontal through the centre; Math.Abs makes a
    ' negative r give the same circle, so r = -3 at (1,1) stores the node (4,1).
    m_p.Add(New G2dPunto(c.x + Math.Abs(r), c.y))
    Stile(CadStile.TipologiaStile.Tratto) = stt
    Stile(CadStile.TipologiaStile.Retino) = str
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Cerchio"
    End Get
  End Property

  Friend ReadOnly Property Centro() As G2dPunto
    Get
      Return m_p(0)
    End Get
  End Property

  Friend ReadOnly Property Raggio() As Double
    Get
      Return G2d.DistanzaPuntoPunto(m_p(0), m_p(1))
    End Get
  End Property

  ''' <summary>
  ''' Il centro sposta il cerchio; il secondo nodo ne cambia il raggio.
  ''' </summary>
  Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
    ' Moving the centre shifts the radius node by the same vector, so the radius is kept; for
    ' example centre (0,0) with node (2,0) moved to (5,5) gives node (7,5).
    If i = 0 Then
      m_p(1) = m_p(1) + New G2dVettore(m_p(0), pc)
      m_p(0) = pc
      Return True
    End If
    ' Any other index, including the radius node, is handled by the base class, so the radius
    ' becomes the new distance from the centre.
    Return MyBase.PcImposta(i, pc, pdef)
  End Function

  ''' <summary>
  ''' The square circumscribing the circle, built from the centre and the radius, both recomputed
  ''' from the nodes.
  ''' </summary>
  Public Overrides Function Limiti() As G2dRett
    Dim r As Double = Raggio
    Return New G2dRett(New G2dPunto(Centro.x - r, Centro.y - r), New G2dPunto(Centro.x + r, Centro.y + r))
  End Function

  Friend Overrides Function Segmenti() As List(Of G2dSegmento)
    Dim l As New List(Of G2dSegmento)
    Dim c As G2dPunto = Centro
    Dim r As Double = Raggio
    ' The circle is approximated by 72 chords of 5 degrees each, starting at angle 0 on the
    ' positive x side and going counterclockwise.
    Const N As Integer = 72
    For i As Integer = 0 To N - 1
      Dim a0 As Double = 2 * Math.PI * i / N, a1 As Double = 2 * Math.PI * (i + 1) / N
      l.Add(New G2dSegmento(New G2dPunto(c.x + r * Math.Cos(a0), c.y + r * Math.Sin(a0)), _
                            New G2dPunto(c.x + r * Math.Cos(a1), c.y + r * Math.Sin(a1))))
    Next
    Return l
  End Function

  Friend Overrides Function DistanzaReale(ByVal p As G2dPunto) As Double
    ' The distance from the curve is the gap between the distance from the centre and the radius;
    ' with centre (0,0) and radius 2, the point (5,0) gives 3 and the centre itself gives 2.
    Return Math.Abs(G2d.DistanzaPuntoPunto(p, Centro) - Raggio)
  End Function

  ''' <summary>
  ''' Projects radially: the point is pushed along the ray from the centre until it reaches the
  ''' circumference.
  ''' </summary>
  Public Overrides Function Proietta(ByVal p As G2dPunto, ByRef ppr As G2dPunto) As Boolean
    Dim v As New G2dVettore(Centro, p)
    ' A point on the centre has no radial direction, so the projection fails and ppr is left
    ' unchanged.
    If v.Nullo() Then Return False
    v.Versore()
    ppr = Centro + Raggio * v
    Return True
  End Function

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    Cad.DisegnaCerchio(dis, New G2dCerchio(Centro, Raggio), tr_rf, tr_fd, Colore, StileTratto(ist), StileRetino(ist), opzd)
  End Sub

  Public Overrides Function Clone() As CadElemento
    Return CopiaIn(New CadEleCerchio())
  End Function

End Class

''' <summary>
''' Arco da m_p(0) a m_p(2) passante per m_p(1).
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadEleArco
  Inherits CadEleBase

  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  ''' <summary>
  ''' The three nodes are the start, a point the arc passes through and the end, kept in that order
  ''' as m_p(0), m_p(1) and m_p(2).
  ''' </summary>
  Friend Sub New(ByVal p0 As G2dPunto, ByVal pm As G2dPunto, ByVal p1 As G2dPunto, ByVal col As Color, ByVal stt As Integer)
    MyBase.New(col)
    m_p.Add(p0)
    m_p.Add(pm)
    m_p.Add(p1)
    Stile(CadStile.TipologiaStile.Tratto) = stt
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Arco"
    End Get
  End Property

  ''' <summary>
  ''' Rebuilt from the three nodes on every call, so it always matches the current nodes after edits
  ''' or transforms.
  ''' </summary>
  Private Function Arco() As G2dArco
    Return New G2dArco(m_p(0), m_p(1), m_p(2), False)
  End Function

  ''' <summary>
  ''' The arc is sampled at 36 points and consecutive samples are joined, giving one segment fewer
  ''' than the number of points returned.
  ''' </summary>
  Friend Overrides Function Segmenti() As List(Of G2dSegmento)
    Dim v As List(Of G2dPunto) = Arco().Punti(36)
    Dim l As New List(Of G2dSegmento)
    For i As Integer = 0 To v.Count - 2
      l.Add(New G2dSegmento(v(i), v(i + 1)))
    Next
    Return l
  End Function

  ''' <summary>
  ''' The rectangle encloses the same 36 samples used for the segments.
  ''' </summary>
  Public Overrides Function Limiti() As G2dRett
    Return CadGrafica.Rettangolo(Arco().Punti(36))
  End Function

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    Dim a As G2dArco = Arco()
    ' Only a valid arc has a centre, radius, start angle and sweep to hand to the drawing routine.
    If a.Valido Then
      Cad.DisegnaArco(dis, a.Centro, a.Raggio, a.AngoloIniziale, a.Ampiezza, tr_rf, tr_fd, Colore, StileTratto(ist), opzd)
    Else
      ' When the arc is not valid, the chord between the two end nodes is drawn instead, so the
      ' element stays visible.
      Cad.DisegnaSegmento(dis, New G2dSegmento(m_p(0), m_p(2)), tr_rf, tr_fd, Colore, StileTratto(ist), opzd)
    End If
  End Sub

  Public Overrides Function Clone() As CadElemento
    Return CopiaIn(New CadEleArco())
  End Function

End Class

''' <summary>
''' Testo nel punto m_p(0), ruotato dell'angolo m_ang.
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadEleTesto
  Inherits CadEleBase

  ''' <summary>
  ''' m_s is the text, never Nothing after construction; m_ang is the rotation in radians, measured
  ''' in the reference frame.
  ''' </summary>
  Private m_s As String
  Private m_ang As Double

  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  Friend Sub New(ByVal p As G2dPunto, ByVal s As String, ByVal ang As Double, ByVal all As G2d.Allineamento, ByVal col As Color, ByVal ste As Integer)
    MyBase.New(col)
    m_p.Add(p)
    ' A Nothing text is stored as an empty string, so the code below can use m_s without a null
    ' check.
    m_s = If(s, String.Empty)
    m_ang = ang
    Allineamento = all
    Stile(CadStile.TipologiaStile.Testo) = ste
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Testo"
    End Get
  End Property

  Friend ReadOnly Property Testo() As String
    Get
      Return m_s
    End Get
  End Property

  ''' <summary>
  ''' Vertici della casella del testo nel foglio.
  ''' </summary>
  Private Function Casella(ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dPunto()
    ' The style height is converted to sheet units through tr_rf, and the anchor is also mapped to
    ' the sheet, so the returned corners are sheet coordinates and not reference ones.
    Dim st As CadStileTesto = StileTesto(ist)
    Dim h As Double = CadGrafica.FoglioDaStile(st.Testo.Altezza, st.DimensioniStile, tr_rf)
    Return CadGrafica.CasellaTesto(tr_rf.Trasforma(m_p(0)), m_s, st.Testo.NomeFont, h, m_ang, Allineamento)
  End Function

  ''' <summary>
  ''' Text contributes no geometric segments; picking, limits and intersections go through the
  ''' text's box instead.
  ''' </summary>
  Friend Overrides Function Segmenti() As List(Of G2dSegmento)
    Return New List(Of G2dSegmento)
  End Function

  ''' <summary>
  ''' Limits depend on the font and the view, so they are taken from the sheet-space box and need
  ''' the transform and the style set.
  ''' </summary>
  Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
    Return CadGrafica.Rettangolo(Casella(tr_rf, ist))
  End Function

  ''' <summary>
  ''' Because the box is in sheet coordinates, p0 is compared as a sheet point.
  ''' </summary>
  Public Overrides Function Distanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As Double
    Return CadGrafica.DistanzaPoligono(p0, Casella(tr_rf, ist))
  End Function

  ''' <summary>
  ''' Each of the four box edges is intersected with the segment p0–p1, and every hit point is added
  ''' to ip.
  ''' </summary>
  Public Overrides Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal ip As G2dInsPunti, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Integer
    Dim v() As G2dPunto = Casella(tr, ist)
    Dim n As Integer = 0
    For i As Integer = 0 To 3
      Dim q0, q1 As G2dPunto
      ' k is the number of points G2d.IntersecaSegmenti returned for this edge: 1 for a crossing
      ' and 2 when it also fills q1; the sum of all k is the return value.
      Dim k As Integer = G2d.IntersecaSegmenti(v(i), v((i + 1) Mod 4), p0, p1, q0, q1)
      If k >= 1 Then ip.Aggiungi(q0)
      If k >= 2 Then ip.Aggiungi(q1)
      n += k
    Next
    Return n
  End Function

  Public Overrides Sub Trasforma(ByVal tr As G2dTrasf)
    ' A point one unit along the text direction is mapped before the base class moves m_p(0),
    ' because it must be built from the old anchor.
    Dim q As G2dPunto = tr.Trasforma(New G2dPunto(m_p(0).x + Math.Cos(m_ang), m_p(0).y + Math.Sin(m_ang)))
    MyBase.Trasforma(tr)
    ' The new angle is read from the moved anchor to the mapped point; for anchor (1,0), angle 0
    ' and a 90-degree rotation about the origin, q = (0,2), the anchor becomes (0,1) and the angle
    ' becomes π/2.
    m_ang = Math.Atan2(q.y - m_p(0).y, q.x - m_p(0).x)
  End Sub

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    Cad.DisegnaTesto(dis, m_p(0), m_s, m_ang, Allineamento, tr_rf, tr_fd, Colore, StileTesto(ist), opzd)
  End Sub

  ''' <summary>
  ''' The object comes from the private constructor with no text or angle set, so both fields are
  ''' copied here before CopiaIn.
  ''' </summary>
  Public Overrides Function Clone() As CadElemento
    Dim c As New CadEleTesto()
    c.m_s = m_s
    c.m_ang = m_ang
    Return CopiaIn(c)
  End Function

End Class

''' <summary>
''' Testo nella casella di vertice m_p(0), base m_b e altezza m_h, ruotata dell'angolo m_ang;
''' il testo è disposto nella casella secondo l'allineamento e adattato secondo m_ada.
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadEleCasellaTesto
  Inherits CadEleBase

  Private m_s As String
  ''' <summary>
  ''' m_b and m_h are the box width and height in reference units, measured along and across the
  ''' direction m_ang from the corner m_p(0).
  ''' </summary>
  Private m_b, m_h, m_ang As Double
  ''' <summary>
  ''' m_ada chooses how the text is scaled to fit the box, and m_mar holds the insets of the inner
  ''' area from each side.
  ''' </summary>
  Private m_ada As Cad.MCAdattamento
  Private m_mar As G2d.MarginiRett

  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  Friend Sub New(ByVal p As G2dPunto, ByVal b As Double, ByVal h As Double, ByVal s As String, ByVal ang As Double, _
                 ByVal all As G2d.Allineamento, ByVal ada As Cad.MCAdattamento, ByVal mar As G2d.MarginiRett, _
                 ByVal col As Color, ByVal ste As Integer)
    MyBase.New(col)
    m_p.Add(p)
    m_s = If(s, String.Empty)
    m_b = b
    m_h = h
    m_ang = ang
    m_ada = ada
    m_mar = mar
    Allineamento = all
    Stile(CadStile.TipologiaStile.Testo) = ste
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Casella di testo"
    End Get
  End Property

  ''' <summary>
  ''' Maps box-local coordinates to the reference frame by rotating (x, y) by m_ang about m_p(0);
  ''' with m_ang = π/2, Punto(m_b, 0) gives m_p(0) + (0, m_b).
  ''' </summary>
  Private Function Punto(ByVal x As Double, ByVal y As Double) As G2dPunto
    Dim c As Double = Math.Cos(m_ang), s As Double = Math.Sin(m_ang)
    Return New G2dPunto(m_p(0).x + x * c - y * s, m_p(0).y + x * s + y * c)
  End Function

  ''' <summary>
  ''' The corners in box order: origin, end of the base, far corner, top of the origin side.
  ''' </summary>
  Private Function Vertici() As G2dPunto()
    Return New G2dPunto() {Punto(0, 0), Punto(m_b, 0), Punto(m_b, m_h), Punto(0, m_h)}
  End Function

  Friend Overrides Function Segmenti() As List(Of G2dSegmento)
    Dim v() As G2dPunto = Vertici()
    Dim l As New List(Of G2dSegmento)
    For i As Integer = 0 To 3
      l.Add(New G2dSegmento(v(i), v((i + 1) Mod 4)))
    Next
    Return l
  End Function

  Friend Overrides Function DistanzaReale(ByVal p As G2dPunto) As Double
    Return CadGrafica.DistanzaPoligono(p, Vertici())
  End Function

  Public Overrides Function Limiti() As G2dRett
    Return CadGrafica.Rettangolo(Vertici())
  End Function

  Public Overrides Sub Trasforma(ByVal tr As G2dTrasf)
    ' The end of a unit step along the box base is mapped before the base class moves the anchor,
    ' as with the text angle.
    Dim q As G2dPunto = tr.Trasforma(Punto(1, 0))
    ' tr.Trasforma(1.0) is the factor by which the transform scales a length; the width and height
    ' are multiplied by it so the box keeps its shape under scaling.
    Dim f As Double = tr.Trasforma(1.0)
    MyBase.Trasforma(tr)
    m_ang = Math.Atan2(q.y - m_p(0).y, q.x - m_p(0).x)
    m_b *= f
    m_h *= f
  End Sub

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    Dim st As CadStileTesto = StileTesto(ist)
    ' casella interna ai margini
    Dim x0 As Double = m_mar.Sinistro, x1 As Double = m_b - m_mar.Destro
    ' x0..x1 and y0..y1 bound the inner area in box-local units.
    Dim y0 As Double = m_mar.Basso, y1 As Double = m_h - m_mar.Alto
    ' If the margins leave no positive width and height, there is no room for text and nothing is
    ' drawn.
    If x1 <= x0 OrElse y1 <= y0 Then Exit Sub
    ' altezza reale del testo, adattata alla casella
    Dim h As Double = CadGrafica.RealeDaStile(st.Testo.Altezza, st.DimensioniStile, tr_rf)
    ' The text is measured at its real height, so its size can be compared with the box, which is
    ' also in real units.
    Dim sz As SizeF = CadGrafica.MisuraTesto(m_s, st.Testo.NomeFont, h)
    ' Empty text or a failed measure gives zero size, and the ratios below would divide by zero.
    If sz.Width <= 0 OrElse sz.Height <= 0 Then Exit Sub
    ' f is the largest uniform scale that fits the text into the inner area; for an inner area of
    ' 40×10 and text of 20×5, f = min(2, 2) = 2.
    Dim f As Double = Math.Min((x1 - x0) / sz.Width, (y1 - y0) / sz.Height)
    ' Riduci only shrinks (f = 2 becomes 1), Espandi only grows (f = 2 is kept, 0.5 becomes 1) and
    ' Libero ignores the box; any other value keeps the fitted f.
    Select Case m_ada
      Case Cad.MCAdattamento.Riduci
        f = Math.Min(f, 1.0)
      Case Cad.MCAdattamento.Espandi
        f = Math.Max(f, 1.0)
      Case Cad.MCAdattamento.Libero
        f = 1.0
    End Select
    ' punto di inserimento: il testo sta dentro la casella dal lato dell'allineamento
    Dim x, y As Double
    Dim av As G2d.AllinVert
    ' The horizontal insertion point is the inner edge on the aligned side, or the middle for any
    ' other alignment.
    Select Case Allineamento.Oriz
      Case G2d.AllinOriz.Sinistra : x = x0
      Case G2d.AllinOriz.Destra : x = x1
      Case Else : x = (x0 + x1) / 2
    End Select
    ' The vertical anchor passed to the text is the opposite of the box side: against the top side
    ' the text gets Sotto, against the bottom or baseline it gets Sopra, and it is centred
    ' otherwise.
    Select Case Allineamento.Vert
      Case G2d.AllinVert.Sopra
        y = y1 : av = G2d.AllinVert.Sotto
      Case G2d.AllinVert.Sotto, G2d.AllinVert.Base
        y = y0 : av = G2d.AllinVert.Sopra
      Case Else
        y = (y0 + y1) / 2 : av = G2d.AllinVert.Centro
    End Select
    Dim g As New CadDatiGlifo
    g.NomeFont = st.Testo.NomeFont
    ' The glyph height is the style height in sheet units multiplied by the fit factor.
    g.Altezza = CSng(CadGrafica.FoglioDaStile(st.Testo.Altezza, st.DimensioniStile, tr_rf) * f)
    ' A text style is built in sheet dimensions, so the scaled height is used as it stands, while
    ' the background and border settings are taken from the element's style.
    Dim stf As CadStileTesto = CadGrafica.Testo(g, Cad.DimensioniStile.dimFoglio, st.UsaSfondo, st.RiempimentoSfondo, _
                                                st.UsaBordo, st.TrattoBordo, st.RiempimentoBordo)
    ' The insertion point is computed in box-local units and rotated into place by Punto; the text
    ' keeps the element's rotation and its horizontal alignment.
    Cad.DisegnaTesto(dis, Punto(x, y), m_s, m_ang, New G2d.Allineamento(Allineamento.Oriz, av), tr_rf, tr_fd, Colore, stf, opzd)
  End Sub

  ''' <summary>
  ''' The private constructor leaves every specific field unset, so the text, size, angle, fit mode
  ''' and margins are all copied before CopiaIn.
  ''' </summary>
  Public Overrides Function Clone() As CadElemento
    Dim c As New CadEleCasellaTesto()
    c.m_s = m_s
    c.m_b = m_b
    c.m_h = m_h
    c.m_ang = m_ang
    c.m_ada = m_ada
    c.m_mar = m_mar
    Return CopiaIn(c)
  End Function

End Class

''' <summary>
''' Quota della distanza tra m_p(0) e m_p(1) con la linea di quota per m_p(2).
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadEleQuota
  Inherits CadEleBase

  ''' <summary>
  ''' m_tipo fixes the measured direction; m_s, if not Nothing, replaces the computed value as the
  ''' displayed text.
  ''' </summary>
  Private m_tipo As Cad.TipoQuota
  Private m_s As String

  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  ''' <param name="s">Testo della quota; Nothing per la misura.</param>
  Friend Sub New(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal tipo As Cad.TipoQuota, ByVal s As String, _
                 ByVal all As G2d.Allineamento, ByVal col As Color, ByVal stq As Integer)
    MyBase.New(col)
    m_p.Add(p0)
    m_p.Add(p1)
    m_p.Add(pq)
    m_tipo = tipo
    ' Unlike the text elements, Nothing is kept here, because it means the measured value is
    ' shown.
    m_s = s
    Allineamento = all
    Stile(CadStile.TipologiaStile.Quota) = stq
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Quota"
    End Get
  End Property

  ''' <summary>
  ''' Direzione della misura.
  ''' </summary>
  Private Function Direzione() As G2dVettore
    ' Horizontal and vertical dimensions measure along the x and y axes; any other type measures
    ' along m_p(0)→m_p(1), falling back to x when the points coincide.
    Select Case m_tipo
      Case Cad.TipoQuota.Orizzontale
        Return G2dVettore.VersoreIx
      Case Cad.TipoQuota.Verticale
        Return G2dVettore.VersoreJy
      Case Else
        Dim d As New G2dVettore(m_p(0), m_p(1))
        If d.Nullo() Then Return G2dVettore.VersoreIx
        d.Versore()
        Return d
    End Select
  End Function

  ''' <summary>
  ''' Estremi della linea di quota.
  ''' </summary>
  Private Sub Linea(ByRef a As G2dPunto, ByRef b As G2dPunto)
    ' Both measured points are projected onto the line through m_p(2) parallel to the measured
    ' direction.
    Dim d As G2dVettore = Direzione()
    ' For a horizontal dimension with p0 (0,0), p1 (10,5) and pq (3,8), d = (1,0), so a = (3,8) +
    ' (-3)·(1,0) = (0,8) and b = (10,8).
    a = m_p(2) + New G2dVettore(m_p(2), m_p(0)).ProdScal(d) * d
    b = m_p(2) + New G2dVettore(m_p(2), m_p(1)).ProdScal(d) * d
  End Sub

  ''' <summary>
  ''' Misura quotata.
  ''' </summary>
  Friend ReadOnly Property Misura() As Double
    Get
      ' The absolute projection of m_p(1) − m_p(0) on the direction; in the example above it is
      ' 10, while an aligned dimension of the same points gives √125 ≈ 11.18.
      Return Math.Abs(New G2dVettore(m_p(0), m_p(1)).ProdScal(Direzione()))
    End Get
  End Property

  ''' <summary>
  ''' In order: the dimension line, then the extension from each measured point to its foot on that
  ''' line.
  ''' </summary>
  Friend Overrides Function Segmenti() As List(Of G2dSegmento)
    Dim a, b As G2dPunto
    Linea(a, b)
    Dim l As New List(Of G2dSegmento)
    l.Add(New G2dSegmento(a, b))
    l.Add(New G2dSegmento(m_p(0), a))
    l.Add(New G2dSegmento(m_p(1), b))
    Return l
  End Function

  Public Overrides Function Limiti() As G2dRett
    Dim a, b As G2dPunto
    Linea(a, b)
    Return CadGrafica.Rettangolo(New G2dPunto() {m_p(0), m_p(1), a, b})
  End Function

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    ' If no dimension style is found, a new default style is used, so drawing never stops for a
    ' missing style.
    Dim stq As CadStileQuota = TryCast(StileDi(ist, CadStile.TipologiaStile.Quota), CadStileQuota)
    If stq Is Nothing Then stq = New CadStileQuota
    Dim dm As Cad.DimensioniStile = stq.DimensioniStile
    Dim a, b As G2dPunto
    Linea(a, b)
    Dim d As G2dVettore = Direzione()
    Dim col As Color = Colore
    ' The value is rounded and printed with NumeroDecimali decimals using the current culture;
    ' with 2 decimals, 10 becomes "10.00".
    Dim s As String = If(m_s, Math.Round(Misura, stq.NumeroDecimali).ToString("F" & stq.NumeroDecimali.ToString()))
    If Not stq.DisegnaSoloTesto Then
      ' linee di estensione, staccate dai punti quotati e un poco oltre la linea di quota
      Dim stte As CadStileTratto = CadGrafica.Tratto(stq.Estensione, dm)
      Dim gap As Double = CadGrafica.RealeDaStile(stq.DistanzaEstensione, dm, tr_rf)
      ' Each pair goes from a measured point to its foot on the dimension line, so u points
      ' towards the line.
      For Each pp() As G2dPunto In New G2dPunto()() {New G2dPunto() {m_p(0), a}, New G2dPunto() {m_p(1), b}}
        Dim u As New G2dVettore(pp(0), pp(1))
        Dim l As Double = u.Modulo
        If l > gap Then
          u.Versore()
          Dim l0 As Double = gap
          ' With a positive maximum length, the start is moved forward so that the part before the
          ' foot is at most that long, but never closer than gap; for l = 20, gap = 1 and a
          ' maximum of 5, l0 = 15 and the line runs from 15 to 21 along u.
          If stq.LunghezzaMaxEstensione > 0 Then l0 = Math.Max(gap, l - CadGrafica.RealeDaStile(stq.LunghezzaMaxEstensione, dm, tr_rf))
          ' The line ends gap beyond the foot, past the dimension line; extensions no longer than
          ' gap are skipped.
          Cad.DisegnaSegmento(dis, New G2dSegmento(pp(0) + l0 * u, pp(1) + gap * u), tr_rf, tr_fd, col, stte, opzd)
        End If
      Next
      ' linea di quota con le frecce
      Dim sttl As CadStileTratto = CadGrafica.Tratto(stq.Linea, dm)
      Cad.DisegnaSegmento(dis, New G2dSegmento(a, b), tr_rf, tr_fd, col, sttl, opzd)
      Dim lf As Double = CadGrafica.RealeDaStile(stq.DimensioniPuntaFreccia, dm, tr_rf)
      ' Arrowheads need a direction, so they are drawn only when the dimension line has a length.
      If G2d.DistanzaPuntoPunto(a, b) > 0 Then
        ' Each arrowhead sits at one end and points away from the other end, along b→a at a and
        ' along a→b at b.
        CadGrafica.Freccia(dis, a, New G2dVettore(b, a), lf, tr_rf, tr_fd, col, sttl, opzd, stq.StilePuntaFreccia)
        CadGrafica.Freccia(dis, b, New G2dVettore(a, b), lf, tr_rf, tr_fd, col, sttl, opzd, stq.StilePuntaFreccia)
      End If
    End If
    ' testo sulla linea, dal lato opposto ai punti quotati, mai capovolto
    Dim n As G2dVettore = d.Ruotato90a()
    ' The normal is turned to point from m_p(0) towards its foot, so the text sits on the far side
    ' from the measured points; when m_p(0) lies on the line, the product is 0 and the normal is
    ' kept.
    If New G2dVettore(m_p(0), a).ProdScal(n) < 0 Then n.Inverti()
    ' AngoloLeggibile turns the line angle into one at which the text reads the right way up; su
    ' is the text's up direction at that angle.
    Dim ang As Double = CadGrafica.AngoloLeggibile(d.Angolo())
    Dim su As New G2dVettore(-Math.Sin(ang), Math.Cos(ang))
    ' The vertical anchor is chosen by comparing the text's up direction with the normal, so the
    ' text grows away from the line on the normal side.
    Dim av As G2d.AllinVert = If(su.ProdScal(n) >= 0, G2d.AllinVert.Sopra, G2d.AllinVert.Sotto)
    Dim pt As G2dPunto
    Select Case Allineamento.Oriz
      ' The cosine and sine sum is the dot product of the reading direction with d: when the text
      ' reads along d, left alignment takes a and right takes b, and the opposite otherwise.
      Case G2d.AllinOriz.Sinistra : pt = If(Math.Cos(ang) * d.u + Math.Sin(ang) * d.v >= 0, a, b)
      Case G2d.AllinOriz.Destra : pt = If(Math.Cos(ang) * d.u + Math.Sin(ang) * d.v >= 0, b, a)
      Case Else : pt = G2d.PuntoMedio(a, b)
    End Select
    ' The text point is moved off the line by DistanzaTestoLinea along the normal.
    pt = pt + CadGrafica.RealeDaStile(stq.DistanzaTestoLinea, dm, tr_rf) * n
    Dim ste As CadStileTesto = CadGrafica.Testo(stq.Testo, dm, stq.UsaSfondoTesto, stq.RiempimentoSfondoTesto, _
                                                stq.UsaBordoTesto, stq.TrattoBordoTesto, stq.RiempimentoBordoTesto)
    Cad.DisegnaTesto(dis, pt, s, ang, New G2d.Allineamento(Allineamento.Oriz, av), tr_rf, tr_fd, col, ste, opzd)
  End Sub

  ''' <summary>
  ''' The private constructor leaves the type and text unset, so both are copied before CopiaIn.
  ''' </summary>
  Public Overrides Function Clone() As CadElemento
    Dim c As New CadEleQuota()
    c.m_tipo = m_tipo
    c.m_s = m_s
    Return CopiaIn(c)
  End Function

End Class

''' <summary>
''' Quota connessa: il connettore va dal punto del testo m_p(0) a m_p(1); i punti quotati
''' (m_p(2) e seguenti) sono riportati sulla sua retta, con le misure tra punti consecutivi.
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadEleQuotaConnessa
  Inherits CadEleBase

  Private m_s As String
  Private m_ang As Double

  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  Friend Sub New(ByVal pt As G2dPunto, ByVal pl As G2dPunto, ByVal pq() As G2dPunto, ByVal s As String, ByVal all As G2d.Allineamento, _
                 ByVal ang As Double, ByVal col As Color, ByVal stq As Integer)
    MyBase.New(col)
    m_p.Add(pt)
    m_p.Add(pl)
    If pq IsNot Nothing Then m_p.AddRange(pq)
    m_s = If(s, String.Empty)
    m_ang = ang
    Allineamento = all
    Stile(CadStile.TipologiaStile.QuotaConnessa) = stq
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Quota connessa"
    End Get
  End Property

  ''' <summary>
  ''' The unit direction of the connector, from the text point to m_p(1); when the two coincide, the
  ''' x axis is used.
  ''' </summary>
  Private Function Direzione() As G2dVettore
    Dim d As New G2dVettore(m_p(0), m_p(1))
    If d.Nullo() Then Return G2dVettore.VersoreIx
    d.Versore()
    Return d
  End Function

  ''' <summary>
  ''' Ascisse sulla retta del connettore (dal punto del testo) dei punti quotati, in ordine.
  ''' </summary>
  Private Function Ascisse() As List(Of Double)
    ' Each measured point is reduced to its signed projection on the connector, measured from
    ' m_p(0).
    Dim d As G2dVettore = Direzione()
    Dim l As New List(Of Double)
    For i As Integer = 2 To m_p.Count - 1
      l.Add(New G2dVettore(m_p(0), m_p(i)).ProdScal(d))
    Next
    ' Sorted, so consecutive entries are neighbouring points on the connector; with m_p(0) (0,0),
    ' m_p(1) (10,0) and points (3,2), (7,-1), (-2,0), the list is -2, 3, 7.
    l.Sort()
    Return l
  End Function

  Friend Overrides Function Segmenti() As List(Of G2dSegmento)
    Dim d As G2dVettore = Direzione()
    Dim l As New List(Of G2dSegmento)
    ' The connector covers 0 to |m_p(0)m_p(1)| and is extended to reach every projection; in the
    ' example above it runs from -2 to 10.
    Dim t0 As Double = 0, t1 As Double = G2d.DistanzaPuntoPunto(m_p(0), m_p(1))
    For Each t As Double In Ascisse()
      t0 = Math.Min(t0, t) : t1 = Math.Max(t1, t)
    Next
    ' The first segment is always the connector; the drawing code below relies on this order.
    l.Add(New G2dSegmento(m_p(0) + t0 * d, m_p(0) + t1 * d))
    For i As Integer = 2 To m_p.Count - 1
      ' One extension per measured point, from the point to its foot on the connector, in node
      ' order from m_p(2).
      l.Add(New G2dSegmento(m_p(i), m_p(0) + New G2dVettore(m_p(0), m_p(i)).ProdScal(d) * d))
    Next
    Return l
  End Function

  ''' <summary>
  ''' The bounds enclose every segment endpoint, so they include the extended connector and all the
  ''' measured points.
  ''' </summary>
  Public Overrides Function Limiti() As G2dRett
    Dim v As New List(Of G2dPunto)
    For Each s As G2dSegmento In Segmenti()
      v.Add(s.p0)
      v.Add(s.p1)
    Next
    Return CadGrafica.Rettangolo(v)
  End Function

  Public Overrides Sub Trasforma(ByVal tr As G2dTrasf)
    Dim q As G2dPunto = tr.Trasforma(New G2dPunto(m_p(0).x + Math.Cos(m_ang), m_p(0).y + Math.Sin(m_ang)))
    MyBase.Trasforma(tr)
    m_ang = Math.Atan2(q.y - m_p(0).y, q.x - m_p(0).x)
  End Sub

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    ' If no style is found, a default one is used.
    Dim stq As CadStileQuotaConnessa = TryCast(StileDi(ist, CadStile.TipologiaStile.QuotaConnessa), CadStileQuotaConnessa)
    If stq Is Nothing Then stq = New CadStileQuotaConnessa
    Dim dm As Cad.DimensioniStile = stq.DimensioniStile
    Dim d As G2dVettore = Direzione()
    Dim n As G2dVettore = d.Ruotato90a()
    Dim col As Color = Colore
    Dim ste As CadStileTesto = CadGrafica.Testo(stq.Testo, dm, stq.UsaSfondoTesto, stq.RiempimentoSfondoTesto, _
                                                stq.UsaBordoTesto, stq.TrattoBordoTesto, stq.RiempimentoBordoTesto)
    Dim asc As List(Of Double) = Ascisse()
    If Not stq.DisegnaSoloTesto Then
      Dim sttl As CadStileTratto = CadGrafica.Tratto(stq.Linea, dm)
      Dim stte As CadStileTratto = CadGrafica.Tratto(stq.Estensione, dm)
      Dim gap As Double = CadGrafica.RealeDaStile(stq.DistanzaEstensione, dm, tr_rf)
      Dim lt As Double = CadGrafica.RealeDaStile(stq.DimensioniTacche, dm, tr_rf)
      ' connettore e linea di quota
      Dim ss As List(Of G2dSegmento) = Segmenti()
      ' ss(0) is the connector, drawn with the dimension line style.
      Cad.DisegnaSegmento(dis, ss(0), tr_rf, tr_fd, col, sttl, opzd)
      ' linee di estensione e tacche
      For i As Integer = 1 To ss.Count - 1
        ' For i from 1, ss(i) runs from the measured point m_p(i + 1) to its foot; u is its
        ' direction.
        Dim u As New G2dVettore(ss(i).p0, ss(i).p1)
        If u.Modulo > gap Then
          u.Versore()
          ' Like the plain dimension, each extension starts gap after the point and ends gap past
          ' the foot; extensions no longer than gap are skipped, but their tick is still drawn.
          Cad.DisegnaSegmento(dis, New G2dSegmento(ss(i).p0 + gap * u, ss(i).p1 + gap * u), tr_rf, tr_fd, col, stte, opzd)
        End If
        ' An oblique tick runs along d + n, at 45 degrees to the connector; any other tick style
        ' is perpendicular.
        Dim dt As G2dVettore = If(stq.StileTacche = Cad.TipoTacca.Obliqua, d + n, n)
        dt.Versore()
        ' The tick has total length lt and is centred on the foot.
        Cad.DisegnaSegmento(dis, New G2dSegmento(ss(i).p1 - (lt / 2) * dt, ss(i).p1 + (lt / 2) * dt), tr_rf, tr_fd, col, sttl, opzd)
      Next
    End If
    ' misure tra punti quotati consecutivi
    Dim ang As Double = CadGrafica.AngoloLeggibile(d.Angolo())
    Dim dtl As Double = CadGrafica.RealeDaStile(stq.DistanzaTestoLinea, dm, tr_rf)
    ' With fewer than two measured points this loop does not run and no values are drawn.
    For i As Integer = 0 To asc.Count - 2
      ' The value is the gap between neighbouring projections; in the example: 3 − (−2) = 5 and 7
      ' − 3 = 4.
      Dim m As Double = asc(i + 1) - asc(i)
      ' Each value is placed halfway between its two projections and lifted by DistanzaTestoLinea
      ' along the normal.
      Dim pm As G2dPunto = m_p(0) + ((asc(i) + asc(i + 1)) / 2) * d + dtl * n
      Cad.DisegnaTesto(dis, pm, Math.Round(m, stq.NumeroDecimali).ToString("F" & stq.NumeroDecimali.ToString()), ang, _
                       New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sopra), tr_rf, tr_fd, col, ste, opzd)
    Next
    ' testo all'inizio del connettore
    Cad.DisegnaTesto(dis, m_p(0), m_s, m_ang, Allineamento, tr_rf, tr_fd, col, ste, opzd)
  End Sub

  Public Overrides Function Clone() As CadElemento
    Dim c As New CadEleQuotaConnessa()
    c.m_s = m_s
    c.m_ang = m_ang
    Return CopiaIn(c)
  End Function

End Class

''' <summary>
''' Vettore m_p(1) - m_p(0) applicato in m_p(0): con la coda nel punto o con la punta. L'asta è
''' lunga il modulo per la scala dello stile.
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadEleVettore
  Inherits CadEleBase

  Private m_coda As Boolean
  Private m_s As String

  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  Friend Sub New(ByVal p As G2dPunto, ByVal v As G2dVettore, ByVal coda As Boolean, ByVal s As String, ByVal all As G2d.Allineamento, _
                 ByVal col As Color, ByVal stv As Integer)
    MyBase.New(col)
    m_p.Add(p)
    m_p.Add(p + v)
    m_coda = coda
    m_s = If(s, String.Empty)
    Allineamento = all
    Stile(CadStile.TipologiaStile.Vettore) = stv
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Vettore"
    End Get
  End Property

  ''' <summary>
  ''' Falls back to a default vector style when the set has none of the right type.
  ''' </summary>
  Private Function StileVettore(ByVal ist As CadInsStili) As CadStileVettore
    Dim s As CadStileVettore = TryCast(StileDi(ist, CadStile.TipologiaStile.Vettore), CadStileVettore)
    If s Is Nothing Then s = New CadStileVettore
    Return s
  End Function

  ''' <summary>
  ''' Coda e punta dell'asta disegnata (riferimento reale).
  ''' </summary>
  Private Sub Asta(ByVal stv As CadStileVettore, ByVal tr_rf As G2dTrasf, ByRef c As G2dPunto, ByRef p As G2dPunto)
    ' The shaft length depends on the style, so the end points are recomputed from the style and
    ' the view on every call.
    Dim v As New G2dVettore(m_p(0), m_p(1))
    ' The modulus is scaled and then clamped by the optional minimum and maximum; modulus 4 with
    ' scale 2.5 gives 10, which a minimum of 12 raises to 12.
    Dim l As Double = v.Modulo * stv.ScalaAstaDaModulo
    If stv.UsaLunghezzaMinAsta Then l = Math.Max(l, stv.LunghezzaMinAsta)
    If stv.UsaLunghezzaMaxAsta Then l = Math.Min(l, stv.LunghezzaMaxAsta)
    ' The clamped length is in style units and is converted to real units through tr_rf.
    l = CadGrafica.RealeDaStile(l, stv.DimensioniStile, tr_rf)
    ' A zero vector is left unnormalised, so both shaft ends fall on m_p(0).
    If Not v.Nullo() Then v.Versore()
    ' With the tail anchored, the shaft starts at m_p(0) and points along the vector; otherwise it
    ' ends with its tip at m_p(0).
    If m_coda Then
      c = m_p(0)
      p = m_p(0) + l * v
    Else
      c = m_p(0) - l * v
      p = m_p(0)
    End If
  End Sub

  Public Overrides Function Distanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As Double
    Dim c, p As G2dPunto
    Asta(StileVettore(ist), tr_rf, c, p)
    ' The shaft ends are mapped with tr_rf, so the distance is measured in sheet coordinates,
    ' where p0 is expected.
    Return G2d.DistanzaPuntoSegmento(p0, tr_rf.Trasforma(c), tr_rf.Trasforma(p))
  End Function

  ''' <summary>
  ''' The limits are the sheet rectangle of the drawn shaft, not of the stored nodes.
  ''' </summary>
  Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
    Dim c, p As G2dPunto
    Asta(StileVettore(ist), tr_rf, c, p)
    Return CadGrafica.Rettangolo(New G2dPunto() {tr_rf.Trasforma(c), tr_rf.Trasforma(p)})
  End Function

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    Dim stv As CadStileVettore = StileVettore(ist)
    Dim dm As Cad.DimensioniStile = stv.DimensioniStile
    Dim c, p As G2dPunto
    Asta(stv, tr_rf, c, p)
    Dim stt As CadStileTratto = CadGrafica.Tratto(stv.Asta, dm)
    Cad.DisegnaSegmento(dis, New G2dSegmento(c, p), tr_rf, tr_fd, Colore, stt, opzd)
    ' The arrowhead is drawn at the tip, pointing from tail to tip, with a size converted from
    ' style units.
    CadGrafica.Freccia(dis, p, New G2dVettore(c, p), CadGrafica.RealeDaStile(stv.DimensioniPuntaFreccia, dm, tr_rf), tr_rf, tr_fd, Colore, stt, opzd, stv.StilePuntaFreccia)
    Dim s As String = m_s
    ' An empty text shows the vector's real modulus, rounded to the style's decimals, and not the
    ' drawn shaft length.
    If s.Length = 0 Then s = Math.Round(New G2dVettore(m_p(0), m_p(1)).Modulo, stv.NumeroDecimali).ToString("F" & stv.NumeroDecimali.ToString())
    Dim d As New G2dVettore(c, p)
    ' Aligned text follows the shaft, turned to be readable; otherwise, or for a zero-length
    ' shaft, it is horizontal.
    Dim ang As Double = If(stv.StileDisposizioneTesto = Cad.TipoDisposizioneTesto.Allineato AndAlso Not d.Nullo(), CadGrafica.AngoloLeggibile(d.Angolo()), 0.0)
    Dim ste As CadStileTesto = CadGrafica.Testo(stv.Testo, dm, stv.UsaSfondoTesto, stv.RiempimentoSfondoTesto, _
                                                stv.UsaBordoTesto, stv.TrattoBordoTesto, stv.RiempimentoBordoTesto)
    ' The text goes at the free end of the shaft: the tip when the tail is anchored, the tail
    ' otherwise.
    Dim pt As G2dPunto = If(m_coda, p, c)
    Cad.DisegnaTesto(dis, pt, s, ang, Allineamento, tr_rf, tr_fd, Colore, ste, opzd)
  End Sub

  Public Overrides Function Clone() As CadElemento
    Dim c As New CadEleVettore()
    c.m_coda = m_coda
    c.m_s = m_s
    Return CopiaIn(c)
  End Function

End Class

''' <summary>
''' Scala graduata da m_p(0) a m_p(1), divisa in m_ndiv parti, con i valori alle tacche.
''' </summary>
<Serializable()> _
Friend NotInheritable Class CadEleScalaGraduata
  Inherits CadEleBase

  Private m_angt As Double
  Private m_tipo As Cad.TipoScalaGraduata
  ''' <summary>
  ''' m_ndiv is the number of divisions, at least 1; m_v0 and m_v1 are the values at the two ends.
  ''' </summary>
  Private m_ndiv As Integer
  Private m_v0, m_v1 As Double

  Private Sub New()
    MyBase.New(Color.Empty)
  End Sub

  Friend Sub New(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal all As G2d.Allineamento, ByVal angt As Double, _
                 ByVal tipo As Cad.TipoScalaGraduata, ByVal ndiv As Integer, ByVal v0 As Double, ByVal v1 As Double, _
                 ByVal col As Color, ByVal sts As Integer)
    MyBase.New(col)
    m_p.Add(p0)
    m_p.Add(p1)
    Allineamento = all
    m_angt = angt
    m_tipo = tipo
    ' Clamping to at least 1 keeps the i / m_ndiv divisions below defined and always draws at
    ' least the two end ticks.
    m_ndiv = Math.Max(ndiv, 1)
    m_v0 = v0
    m_v1 = v1
    Stile(CadStile.TipologiaStile.ScalaGraduata) = sts
  End Sub

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Scala graduata"
    End Get
  End Property

  ''' <summary>
  ''' Valore della tacca i: le quantità da v0 a v1 o, per una scala di lunghezze o senza
  ''' intervallo di valori, la distanza dall'inizio.
  ''' </summary>
  Private Function Valore(ByVal i As Integer) As Double
    ' Length scales, and scales with equal end values, show the distance from m_p(0); for length
    ' 10 and 4 divisions: 0, 2.5, 5, 7.5, 10.
    If m_tipo = Cad.TipoScalaGraduata.Lunghezza OrElse m_v1 = m_v0 Then
      Return G2d.DistanzaPuntoPunto(m_p(0), m_p(1)) * i / m_ndiv
    End If
    ' Otherwise the values are interpolated linearly; with v0 = 100 and v1 = 200 over 4 divisions:
    ' 100, 125, 150, 175, 200.
    Return m_v0 + (m_v1 - m_v0) * i / m_ndiv
  End Function

  ''' <summary>
  ''' The label angle m_angt is carried through the transform the same way as the text angles: by
  ''' mapping a unit step before the anchor moves.
  ''' </summary>
  Public Overrides Sub Trasforma(ByVal tr As G2dTrasf)
    Dim q As G2dPunto = tr.Trasforma(New G2dPunto(m_p(0).x + Math.Cos(m_angt), m_p(0).y + Math.Sin(m_angt)))
    MyBase.Trasforma(tr)
    m_angt = Math.Atan2(q.y - m_p(0).y, q.x - m_p(0).x)
  End Sub

  Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
    Dim sts As CadStileScalaGraduata = TryCast(StileDi(ist, CadStile.TipologiaStile.ScalaGraduata), CadStileScalaGraduata)
    If sts Is Nothing Then sts = New CadStileScalaGraduata
    Dim dm As Cad.DimensioniStile = sts.DimensioniStile
    Dim stt As CadStileTratto = CadGrafica.Tratto(sts.Linea, dm)
    Dim ste As CadStileTesto = CadGrafica.Testo(sts.Testo, dm, False, Nothing, False, Nothing, Nothing)
    Dim d As New G2dVettore(m_p(0), m_p(1))
    ' Coincident end points give no direction for the ticks, so nothing is drawn, not even the
    ' base line.
    If d.Nullo() Then Exit Sub
    Cad.DisegnaSegmento(dis, New G2dSegmento(m_p(0), m_p(1)), tr_rf, tr_fd, Colore, stt, opzd)
    ' The ticks and labels go on the left normal of m_p(0)→m_p(1).
    Dim n As G2dVettore = d.Ruotato90a()
    n.Versore()
    ' The text height, converted to real units, also sets the tick length (half of it) and the
    ' label distance (all of it).
    Dim lt As Double = CadGrafica.RealeDaStile(sts.Testo.Altezza, dm, tr_rf)
    ' m_ndiv + 1 ticks, from i = 0 at m_p(0) to i = m_ndiv at m_p(1).
    For i As Integer = 0 To m_ndiv
      Dim p As G2dPunto = m_p(0) + (CDbl(i) / m_ndiv) * d
      Cad.DisegnaSegmento(dis, New G2dSegmento(p, p + (lt / 2) * n), tr_rf, tr_fd, Colore, stt, opzd)
      ' Values are printed with at most two decimals and no trailing zeros, so 2.5 becomes "2.5"
      ' and 150 becomes "150".
      Cad.DisegnaTesto(dis, p + lt * n, Valore(i).ToString("0.##"), m_angt, Allineamento, tr_rf, tr_fd, Colore, ste, opzd)
    Next
  End Sub

  ''' <summary>
  ''' Every scale-specific field is copied here, because the private constructor leaves them unset.
  ''' </summary>
  Public Overrides Function Clone() As CadElemento
    Dim c As New CadEleScalaGraduata()
    c.m_angt = m_angt
    c.m_tipo = m_tipo
    c.m_ndiv = m_ndiv
    c.m_v0 = m_v0
    c.m_v1 = m_v1
    Return CopiaIn(c)
  End Function

End Class

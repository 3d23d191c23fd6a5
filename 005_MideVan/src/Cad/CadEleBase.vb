''' <summary>
''' Base degli elementi grafici propri del disegno: punti caratteristici in una lista, stili per
''' tipologia e geometria descritta da segmenti, per distanze, proiezioni e intersezioni.
''' </summary>
<Serializable()> _
Friend MustInherit Class CadEleBase
  Inherits CadElemento

  ''' <summary>
  ''' Punti caratteristici, nel riferimento reale.
  ''' </summary>
  Protected m_p As New List(Of G2dPunto)

  ' indice dello stile di ogni tipologia; -1 per una tipologia che l'elemento non usa
  Private ReadOnly m_st() As Integer = {-1, -1, -1, -1, -1, -1, -1, -1}

  ''' <summary>
  ''' A new element starts with no characteristic points and every style type marked unused (-1).
  ''' </summary>
  Protected Sub New(ByVal col As Color)
    Colore = col
  End Sub

#Region "Stili"

  ''' <summary>
  ''' Indice dello stile di tipologia ts; -1 se l'elemento non ne usa.
  ''' </summary>
  Friend Property Stile(ByVal ts As CadStile.TipologiaStile) As Integer
    Get
      ' The array has eight slots indexed by the type's value, so a type beyond the eighth throws.
      Return m_st(ts)
    End Get
    Set(ByVal value As Integer)
      ' Negative values are clamped to 0, so once this property sets a type it counts as used and
      ' can never return to -1 through it.
      m_st(ts) = Math.Max(value, 0)
    End Set
  End Property

  Public Overrides Function StileUsa(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
    ' The ≥ 0 test keeps an unused type from matching a query for index -1.
    Return m_st(ts) >= 0 AndAlso m_st(ts) = ind
  End Function

  Public Overrides Sub StileSostituisci(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
    If m_st(ts) >= 0 AndAlso m_st(ts) = ind Then m_st(ts) = ind_nuovo
  End Sub

  Public Overrides Sub StileAssegna(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer)
    ' Types the element does not use stay at -1 and are not given a style.
    If m_st(ts) >= 0 Then m_st(ts) = ind
  End Sub

  Protected Function StileTratto(ByVal ist As CadInsStili) As CadStileTratto
    ' A missing style falls back to style 0. An unused outline type is also read as 0, so every
    ' element has an outline style.
    Dim s As CadStileTratto = ist.StileTratto(Math.Max(m_st(CadStile.TipologiaStile.Tratto), 0))
    If s Is Nothing Then s = ist.StileTratto(0)
    Return s
  End Function

  Protected Function StileRetino(ByVal ist As CadInsStili) As CadStileRetino
    ' Unlike outline and text, an unused fill type yields Nothing, meaning the element has no
    ' fill.
    If m_st(CadStile.TipologiaStile.Retino) < 0 Then Return Nothing
    Dim s As CadStileRetino = ist.StileRetino(m_st(CadStile.TipologiaStile.Retino))
    If s Is Nothing Then s = ist.StileRetino(0)
    Return s
  End Function

  Protected Function StileTesto(ByVal ist As CadInsStili) As CadStileTesto
    Dim s As CadStileTesto = ist.StileTesto(Math.Max(m_st(CadStile.TipologiaStile.Testo), 0))
    If s Is Nothing Then s = ist.StileTesto(0)
    Return s
  End Function

  Protected Function StileDi(ByVal ist As CadInsStili, ByVal ts As CadStile.TipologiaStile) As CadStile
    ' Resolves any type the same way: negative becomes 0, and a missing style becomes style 0 of
    ' that type.
    Dim s As CadStile = ist.Stile(ts, Math.Max(m_st(ts), 0))
    If s Is Nothing Then s = ist.Stile(ts, 0)
    Return s
  End Function

#End Region

#Region "Punti caratteristici"

  Public Overrides ReadOnly Property PcNum() As Integer
    Get
      Return m_p.Count
    End Get
  End Property

  Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
    Get
      Return m_p(i)
    End Get
  End Property

  Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
    ' An out-of-range index returns False and leaves the points unchanged; pdef is not used here.
    If i < 0 OrElse i >= m_p.Count Then Return False
    m_p(i) = pc
    Return True
  End Function

#End Region

#Region "Geometria"

  ''' <summary>
  ''' Segmenti che descrivono la geometria dell'elemento (riferimento reale).
  ''' </summary>
  Friend Overridable Function Segmenti() As List(Of G2dSegmento)
    ' Points form an open chain: n points give n − 1 segments, and 0 or 1 point gives none. Closed
    ' shapes must override this to add the closing side.
    Dim l As New List(Of G2dSegmento)
    For i As Integer = 0 To m_p.Count - 2
      l.Add(New G2dSegmento(m_p(i), m_p(i + 1)))
    Next
    Return l
  End Function

  ''' <summary>
  ''' Distanza reale dell'elemento dal punto reale p.
  ''' </summary>
  Friend Overridable Function DistanzaReale(ByVal p As G2dPunto) As Double
    Dim d As Double = Double.MaxValue
    For Each s As G2dSegmento In Segmenti()
      d = Math.Min(d, G2d.DistanzaPuntoSegmento(p, s.p0, s.p1))
    Next
    ' With no segments, a single point is measured directly. With no points at all, the result
    ' stays Double.MaxValue.
    If d = Double.MaxValue AndAlso m_p.Count > 0 Then d = G2d.DistanzaPuntoPunto(p, m_p(0))
    Return d
  End Function

  Public Overrides Function Limiti() As G2dRett
    ' The limits cover the characteristic points only, not the outline as drawn with its style.
    Return CadGrafica.Rettangolo(m_p)
  End Function

  Public Overrides Function Distanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As Double
    Dim inv As New G2dTrasf
    tr_rf.Inversa(inv)
    ' The sheet point is brought into real coordinates and measured there; the resulting distance
    ' goes back through tr_rf.
    Return tr_rf.Trasforma(DistanzaReale(inv.Trasforma(p0)))
  End Function

  Public Overrides Function Proietta(ByVal p As G2dPunto, ByRef ppr As G2dPunto) As Boolean
    Dim dmin As Double = Double.MaxValue
    Dim trovato As Boolean = False
    For Each s As G2dSegmento In Segmenti()
      ' The closest projection wins by squared distance, so no square root is needed. With no
      ' segments, ppr is untouched and the result is False.
      Dim q As G2dPunto = CadGrafica.PuntoVicinoSegmento(p, s.p0, s.p1)
      Dim d As Double = G2d.DistanzaPuntoPunto2(p, q)
      If d < dmin Then
        dmin = d
        ppr = q
        trovato = True
      End If
    Next
    Return trovato
  End Function

#End Region

#Region "Intersezioni"

  Public Overrides Function Interseca(ByVal lin As IG2dLinea) As Boolean
    For Each s As G2dSegmento In Segmenti()
      ' Stops at the first segment that meets the line.
      If lin.Interseca(s.p0, s.p1) Then Return True
    Next
    Return False
  End Function

  Public Overrides Function Interseca(ByVal lin As IG2dLinea, ByVal ip As G2dInsPunti) As Integer
    Dim n As Integer = 0
    For Each s As G2dSegmento In Segmenti()
      n += lin.Interseca(s.p0, s.p1, ip)
    Next
    Return n
  End Function

  Public Overrides Function Interseca(ByVal ele As CadElemento) As Boolean
    Return Interseca(ele, New G2dInsPunti) > 0
  End Function

  Public Overrides Function Interseca(ByVal ele As CadElemento, ByVal ip As G2dInsPunti) As Integer
    Dim e As CadEleBase = TryCast(ele, CadEleBase)
    ' Only elements of this base are tested; any other element gives 0 intersections.
    If e Is Nothing Then Return 0
    Dim n As Integer = 0
    Dim l As List(Of G2dSegmento) = e.Segmenti()
    For Each s As G2dSegmento In Segmenti()
      For Each t As G2dSegmento In l
        Dim q0, q1 As G2dPunto
        ' Each pair of segments adds up to two points to ip, and n adds k for that pair.
        Dim k As Integer = G2d.IntersecaSegmenti(s.p0, s.p1, t.p0, t.p1, q0, q1)
        If k >= 1 Then ip.Aggiungi(q0)
        If k >= 2 Then ip.Aggiungi(q1)
        n += k
      Next
    Next
    Return n
  End Function

  Public Overrides Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Boolean
    Return Interseca(p0, p1, New G2dInsPunti, dis, tr, ist) > 0
  End Function

  Public Overrides Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal ip As G2dInsPunti, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Integer
    Dim inv As New G2dTrasf
    tr.Inversa(inv)
    ' The segment arrives in the coordinates of tr, so it is brought into real coordinates; the
    ' hits found are converted back with tr before being stored.
    Dim a As G2dPunto = inv.Trasforma(p0)
    Dim b As G2dPunto = inv.Trasforma(p1)
    Dim n As Integer = 0
    For Each s As G2dSegmento In Segmenti()
      Dim q0, q1 As G2dPunto
      Dim k As Integer = G2d.IntersecaSegmenti(s.p0, s.p1, a, b, q0, q1)
      If k >= 1 Then ip.Aggiungi(tr.Trasforma(q0))
      If k >= 2 Then ip.Aggiungi(tr.Trasforma(q1))
      n += k
    Next
    Return n
  End Function

#End Region

#Region "Trasformazioni"

  Public Overrides Sub Trasforma(ByVal tr As G2dTrasf)
    For i As Integer = 0 To m_p.Count - 1
      m_p(i) = tr.Trasforma(m_p(i))
    Next
  End Sub

  ''' <summary>
  ''' Copia in c i dati comuni dell'elemento.
  ''' </summary>
  Protected Function CopiaIn(ByVal c As CadEleBase) As CadEleBase
    ' The copy gets its own point list and style array, so later edits to one element do not
    ' change the other's list or styles.
    c.m_p = New List(Of G2dPunto)(m_p)
    Array.Copy(m_st, c.m_st, m_st.Length)
    c.Colore = Colore
    c.Allineamento = Allineamento
    c.Livello = Livello
    c.IDati = IDati
    Return c
  End Function

#End Region

End Class

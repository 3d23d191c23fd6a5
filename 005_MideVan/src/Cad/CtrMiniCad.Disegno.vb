' Elementi del disegno del controllo: aggiunta, svuotamento e disegno provvisorio sullo schermo.
Partial Public Class CtrMiniCad
  Implements ICadDisegno

#Region "ICadDisegno"

  ''' <summary>
  ''' Each ICadDisegno member here is Private, so it can only be reached through an ICadDisegno
  ''' reference, and each one only forwards to m_dis or to the public Cad method of the same
  ''' purpose. This property reads m_dis's style set on every access.
  ''' </summary>
  Private ReadOnly Property Stili() As CadInsStili Implements ICadDisegno.Stili
    Get
      Return m_dis.Stili
    End Get
  End Property

  ''' <summary>
  ''' The level set is also read from m_dis on every access. CadSvuotaLivelloAttivo reads its Attivo
  ''' index from here.
  ''' </summary>
  Private ReadOnly Property Livelli() As CadInsLivelli Implements ICadDisegno.Livelli
    Get
      Return m_dis.Livelli
    End Get
  End Property

  ''' <summary>
  ''' Goes through the public CadImpostaScala rather than straight to m_dis, so interface callers
  ''' get the same behaviour as direct callers.
  ''' </summary>
  Private Sub ImpostaScala(ByVal scala As Double, ByVal x0 As Double, ByVal y0 As Double) Implements ICadDisegno.ImpostaScala
    CadImpostaScala(scala, x0, y0)
  End Sub

  ''' <summary>
  ''' The conversion comes from m_dis, not from the CadGrafica helpers, so the scale used is
  ''' whatever m_dis currently holds.
  ''' </summary>
  Private Function LunghezzaRealeDaFoglio(ByVal l As Double) As Double Implements ICadDisegno.LunghezzaRealeDaFoglio
    Return m_dis.LunghezzaRealeDaFoglio(l)
  End Function

  Private Function LunghezzaRealeDaStile(ByVal l As Double, ByVal dimst As Cad.DimensioniStile) As Double Implements ICadDisegno.LunghezzaRealeDaStile
    Return m_dis.LunghezzaRealeDaStile(l, dimst)
  End Function

  ''' <summary>
  ''' Goes through CadSvuotaLivelloAttivo, so the control's selection and node lists are pruned
  ''' before m_dis empties the level.
  ''' </summary>
  Private Sub SvuotaLivelloAttivo() Implements ICadDisegno.SvuotaLivelloAttivo
    CadSvuotaLivelloAttivo()
  End Sub

  ''' <summary>
  ''' The call chain ends in CadSvuotaTutto with ridisegna left True. Through the interface this
  ''' therefore removes all elements, the selection and the nodes, not only levels and styles.
  ''' </summary>
  Private Sub SvuotaLivelliEStili() Implements ICadDisegno.SvuotaLivelliEStili
    CadSvuotaLivelliEStili()
  End Sub

  ''' <summary>
  ''' A colore left as Nothing arrives as Color.Empty, the default of the Color structure, which
  ''' elements treat as "use the style colour". The value -1 is the default style argument
  ''' throughout.
  ''' </summary>
  Private Sub AggiungiSegmento(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiSegmento
    m_dis.AggiungiSegmento(p0, p1, idati, colore, stile)
  End Sub

  Private Sub AggiungiPolilinea(ByVal pl As G2dPolilinea, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiPolilinea
    m_dis.AggiungiPolilinea(pl, idati, colore, stile)
  End Sub

  ''' <summary>
  ''' Polygons and circles take two style indices, one for the outline (tratto) and one for the fill
  ''' (retino).
  ''' </summary>
  Private Sub AggiungiPoligono(ByVal pol As G2dPoligono, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stileTratto As Integer = -1, Optional ByVal stileRetino As Integer = -1) Implements ICadDisegno.AggiungiPoligono
    m_dis.AggiungiPoligono(pol, idati, colore, stileTratto, stileRetino)
  End Sub

  Private Sub AggiungiCerchio(ByVal c As G2dPunto, ByVal r As Double, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stileTratto As Integer = -1, Optional ByVal stileRetino As Integer = -1) Implements ICadDisegno.AggiungiCerchio
    m_dis.AggiungiCerchio(c, r, idati, colore, stileTratto, stileRetino)
  End Sub

  Private Sub AggiungiArco(ByVal p0 As G2dPunto, ByVal pm As G2dPunto, ByVal p1 As G2dPunto, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiArco
    m_dis.AggiungiArco(p0, pm, p1, idati, colore, stile)
  End Sub

  ''' <summary>
  ''' An all left as Nothing is forwarded unchanged, so m_dis decides what the default alignment is.
  ''' </summary>
  Private Sub AggiungiTesto(ByVal p As G2dPunto, ByVal testo As String, Optional ByVal angolo As Double = 0.0, Optional ByVal all As G2d.Allineamento = Nothing, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiTesto
    m_dis.AggiungiTesto(p, testo, angolo, all, idati, colore, stile)
  End Sub

  Private Sub AggiungiCasellaTesto(ByVal p As G2dPunto, ByVal b As Double, ByVal h As Double, ByVal testo As String, ByVal angolo As Double, ByVal all As G2d.Allineamento, ByVal ada As Cad.MCAdattamento, ByVal mar As G2d.MarginiRett, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiCasellaTesto
    m_dis.AggiungiCasellaTesto(p, b, h, testo, angolo, all, ada, mar, idati, colore, stile)
  End Sub

  Private Sub AggiungiQuota(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal tipo As Cad.TipoQuota, ByVal all As G2d.Allineamento, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiQuota
    m_dis.AggiungiQuota(p0, p1, pq, tipo, all, idati, colore, stile)
  End Sub

  ''' <summary>
  ''' This implements the text-taking overload of ICadDisegno.AggiungiQuota under a different method
  ''' name. It forwards to the m_dis overload that also takes testo.
  ''' </summary>
  Private Sub AggiungiQuotaTesto(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal tipo As Cad.TipoQuota, ByVal testo As String, ByVal all As G2d.Allineamento, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiQuota
    m_dis.AggiungiQuota(p0, p1, pq, tipo, testo, all, idati, colore, stile)
  End Sub

  ''' <summary>
  ''' The interface version passes the caller's text. The public CadAggiungiVettore always passes
  ''' String.Empty instead.
  ''' </summary>
  Private Sub AggiungiVettore(ByVal p As G2dPunto, ByVal v As G2dVettore, ByVal coda As Boolean, ByVal testo As String, ByVal all As G2d.Allineamento, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiVettore
    m_dis.AggiungiVettore(p, v, coda, testo, all, idati, colore, stile)
  End Sub

  ''' <summary>
  ''' Accepts any Object. Checking its type is left entirely to m_dis.AggiungiElemento.
  ''' </summary>
  Private Sub AggiungiElemento(ByVal ele As Object) Implements ICadDisegno.AggiungiElemento
    m_dis.AggiungiElemento(ele)
  End Sub

  Private Function ImmagineBitmap(ByVal lar As Integer) As Bitmap Implements ICadDisegno.ImmagineBitmap
    Return CadImmagineBitmap(lar)
  End Function

  Private Sub EsportaDxf(ByVal nf As String, ByVal opz As Cad.OpzEsportaDxf) Implements ICadDisegno.EsportaDxf
    CadEsportaDxf(nf, opz)
  End Sub

#End Region

#Region "Svuotamento"

  ''' <summary>
  ''' Toglie tutti gli elementi, la selezione e i nodi e riporta livelli e stili a quelli
  ''' predefiniti.
  ''' </summary>
  ''' <param name="ridisegna">Se False la vista non si aggiorna.</param>
  Public Sub CadSvuotaTutto(Optional ByVal ridisegna As Boolean = True)
    ' The selection and nodes are emptied before the drawing, so the control never holds selected
    ' elements that m_dis has already dropped.
    SvuotaSelezioneENodi()
    m_dis.SvuotaTutto(ridisegna)
    ' When the view is not redrawn now, m_bufok is cleared so the buffered image is not taken as
    ' up to date.
    If Not ridisegna Then m_bufok = False
  End Sub

  Public Sub CadSvuotaLivelliEStili()
    CadSvuotaTutto()
  End Sub

  Public Sub CadSvuotaLivelloAttivo()
    ' The active level is read before anything is removed; the lambda below captures this value.
    ' Example: with Attivo = 2, only selected elements whose Livello is 2 leave m_sel.
    Dim liv As Integer = m_dis.Livelli.Attivo
    m_sel.RemoveAll(Function(e) e.Livello = liv)
    ' All entries of m_nodib are cleared, not just those on the active level.
    m_nodib.Clear()
    ' m_dis empties the level only after the control's own lists no longer refer to its elements.
    m_dis.SvuotaLivelloAttivo()
  End Sub

#End Region

#Region "Aggiunta"

  ''' <summary>
  ''' The public Cad Aggiungi methods forward to the same m_dis methods as the interface members,
  ''' with the same defaults (Color.Empty colour, style -1).
  ''' </summary>
  Public Sub CadAggiungiSegmento(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    m_dis.AggiungiSegmento(p0, p1, idati, colore, stile)
  End Sub

  ''' <summary>
  ''' Takes a point and a direction vector; no end points are given.
  ''' </summary>
  Public Sub CadAggiungiRetta(ByVal p As G2dPunto, ByVal v As G2dVettore, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    m_dis.AggiungiRetta(p, v, idati, colore, stile)
  End Sub

  Public Sub CadAggiungiPolilinea(ByVal pl As G2dPolilinea, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    m_dis.AggiungiPolilinea(pl, idati, colore, stile)
  End Sub

  Public Sub CadAggiungiPoligono(ByVal pol As G2dPoligono, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stileTratto As Integer = -1, Optional ByVal stileRetino As Integer = -1)
    m_dis.AggiungiPoligono(pol, idati, colore, stileTratto, stileRetino)
  End Sub

  Public Sub CadAggiungiCerchio(ByVal c As G2dPunto, ByVal r As Double, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stileTratto As Integer = -1, Optional ByVal stileRetino As Integer = -1)
    m_dis.AggiungiCerchio(c, r, idati, colore, stileTratto, stileRetino)
  End Sub

  ''' <summary>
  ''' Arco da p0 a p1 passante per pm.
  ''' </summary>
  Public Sub CadAggiungiArco(ByVal p0 As G2dPunto, ByVal pm As G2dPunto, ByVal p1 As G2dPunto, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    ' The argument order is start, passing point, end. CadDisegnaArco builds its temporary arc in
    ' this same order.
    m_dis.AggiungiArco(p0, pm, p1, idati, colore, stile)
  End Sub

  Public Sub CadAggiungiTesto(ByVal p As G2dPunto, ByVal testo As String, Optional ByVal angolo As Double = 0.0, Optional ByVal all As G2d.Allineamento = Nothing, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    m_dis.AggiungiTesto(p, testo, angolo, all, idati, colore, stile)
  End Sub

  Public Sub CadAggiungiQuota(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal tipo As Cad.TipoQuota, ByVal all As G2d.Allineamento, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    m_dis.AggiungiQuota(p0, p1, pq, tipo, all, idati, colore, stile)
  End Sub

  ''' <summary>
  ''' Quota connessa: connettore da pt a pl, punti quotati pq, testo in pt.
  ''' </summary>
  Public Sub CadAggiungiQuotaConnessa(ByVal pt As G2dPunto, ByVal pl As G2dPunto, ByVal pq() As G2dPunto, ByVal testo As String, ByVal all As G2d.Allineamento, ByVal angolo As Double, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    ' The pq array is passed on as the caller's array, not copied here.
    m_dis.AggiungiQuotaConnessa(pt, pl, pq, testo, all, angolo, idati, colore, stile)
  End Sub

  ''' <summary>
  ''' Vettore v applicato in p, con il suo modulo come testo.
  ''' </summary>
  Public Sub CadAggiungiVettore(ByVal p As G2dPunto, ByVal v As G2dVettore, ByVal coda As Boolean, ByVal all As G2d.Allineamento, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    ' Always passes String.Empty as the text.
    m_dis.AggiungiVettore(p, v, coda, String.Empty, all, idati, colore, stile)
  End Sub

  ''' <summary>
  ''' ndiv, v0 and v1 are passed to m_dis unchanged and not checked here.
  ''' </summary>
  Public Sub CadAggiungiScalaGraduata(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal all As G2d.Allineamento, ByVal angolo As Double, ByVal tipo As Cad.TipoScalaGraduata, ByVal ndiv As Integer, ByVal v0 As Double, ByVal v1 As Double, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    m_dis.AggiungiScalaGraduata(p0, p1, all, angolo, tipo, ndiv, v0, v1, idati, colore, stile)
  End Sub

#End Region

#Region "Disegno provvisorio"

  ''' <summary>
  ''' Inside this class, calls to Tratto() resolve to this method rather than to CadGrafica.Tratto.
  ''' It asks m_dis for the stroke style index for -1, the same value the Aggiungi methods use as
  ''' their default style.
  ''' </summary>
  Private Function Tratto() As Integer
    Return m_dis.IndiceStile(CadStile.TipologiaStile.Tratto, -1)
  End Function

  Public Sub CadDisegnaSegmento(ByVal s As G2dSegmento, ByVal colore As Color)
    ' Every CadDisegna method builds a new element and hands it to DisegnaProvvisorio. None of
    ' them calls m_dis's Aggiungi methods.
    DisegnaProvvisorio(New CadEleSegmento(s.p0, s.p1, colore, Tratto()))
  End Sub

  Public Sub CadDisegnaRetta(ByVal r As G2dRetta, ByVal colore As Color)
    ' The line is rebuilt from its point p0 and its direction v0.
    DisegnaProvvisorio(New CadEleRetta(r.p0, r.v0, colore, Tratto()))
  End Sub

  Public Sub CadDisegnaCerchio(ByVal c As G2dCerchio, ByVal colore As Color)
    ' The circle gets both the stroke index and the fill index for -1, like CadDisegnaPoligono.
    DisegnaProvvisorio(New CadEleCerchio(c.Centro, c.Raggio, colore, Tratto(), m_dis.IndiceStile(CadStile.TipologiaStile.Retino, -1)))
  End Sub

  Public Sub CadDisegnaArco(ByVal a As G2dArco, ByVal colore As Color)
    ' An invalid arc draws nothing and returns without error.
    If Not a.Valido Then Exit Sub
    ' Only v(0), v(1) and v(2) are read, as start, middle and end, so this relies on Punti(2)
    ' returning at least three points.
    Dim v As List(Of G2dPunto) = a.Punti(2)
    DisegnaProvvisorio(New CadEleArco(v(0), v(1), v(2), colore, Tratto()))
  End Sub

  Public Sub CadDisegnaPolilinea(ByVal pl As G2dPolilinea, ByVal colore As Color)
    ' The vertices are copied into a new list for the element. A polyline with no vertices gives
    ' an empty list.
    Dim v As New List(Of G2dPunto)
    For i As Integer = 0 To pl.NumVertici - 1
      v.Add(pl.Vertice(i))
    Next
    DisegnaProvvisorio(New CadElePolilinea(v, colore, Tratto()))
  End Sub

  Public Sub CadDisegnaPoligono(ByVal pol As G2dPoligono, ByVal colore As Color)
    Dim v As New List(Of G2dPunto)
    For i As Integer = 0 To pol.NumVertici - 1
      v.Add(pol.Vertice(i))
    Next
    ' The fill index is looked up on each call, so a change of styles in m_dis shows up in the
    ' next temporary drawing.
    DisegnaProvvisorio(New CadElePoligono(v, colore, Tratto(), m_dis.IndiceStile(CadStile.TipologiaStile.Retino, -1)))
  End Sub

  Public Sub CadDisegnaTesto(ByVal p As G2dPunto, ByVal testo As String, ByVal angolo As Double, ByVal all As G2d.Allineamento, ByVal colore As Color)
    DisegnaProvvisorio(New CadEleTesto(p, testo, angolo, all, colore, m_dis.IndiceStile(CadStile.TipologiaStile.Testo, -1)))
  End Sub

  Public Sub CadDisegnaQuota(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal tipo As Cad.TipoQuota, ByVal all As G2d.Allineamento, ByVal colore As Color)
    ' The measure text is passed as Nothing, matching the AggiungiQuota overload that takes no
    ' text.
    DisegnaProvvisorio(New CadEleQuota(p0, p1, pq, tipo, Nothing, all, colore, m_dis.IndiceStile(CadStile.TipologiaStile.Quota, -1)))
  End Sub

  Public Sub CadDisegnaQuotaConnessa(ByVal pt As G2dPunto, ByVal pl As G2dPunto, ByVal pq() As G2dPunto, ByVal testo As String, ByVal all As G2d.Allineamento, ByVal angolo As Double, ByVal colore As Color)
    DisegnaProvvisorio(New CadEleQuotaConnessa(pt, pl, pq, testo, all, angolo, colore, m_dis.IndiceStile(CadStile.TipologiaStile.QuotaConnessa, -1)))
  End Sub

  Public Sub CadDisegnaVettore(ByVal p As G2dPunto, ByVal v As G2dVettore, ByVal coda As Boolean, ByVal all As G2d.Allineamento, ByVal colore As Color)
    ' The text is String.Empty, as in CadAggiungiVettore.
    DisegnaProvvisorio(New CadEleVettore(p, v, coda, String.Empty, all, colore, m_dis.IndiceStile(CadStile.TipologiaStile.Vettore, -1)))
  End Sub

  Public Sub CadDisegnaScalaGraduata(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal all As G2d.Allineamento, ByVal angolo As Double, ByVal tipo As Cad.TipoScalaGraduata, ByVal ndiv As Integer, ByVal v0 As Double, ByVal v1 As Double, ByVal colore As Color)
    ' Takes the same arguments as CadAggiungiScalaGraduata, except idati; the style is the scale
    ' style for -1.
    DisegnaProvvisorio(New CadEleScalaGraduata(p0, p1, all, angolo, tipo, ndiv, v0, v1, colore, m_dis.IndiceStile(CadStile.TipologiaStile.ScalaGraduata, -1)))
  End Sub

#End Region

End Class

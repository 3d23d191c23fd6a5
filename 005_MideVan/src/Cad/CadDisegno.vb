Imports System.IO

''' <summary>
''' Disegno: elementi grafici divisi in livelli, con i loro stili, nel riferimento reale; la
''' scala e l'origine portano il riferimento reale nel foglio [mm]. Si disegna in un'immagine o
''' si esporta in un file DXF.
''' </summary>
Public Class CadDisegno
  Implements ICadDisegno

  ''' <summary>
  ''' Elements are drawn and exported in list order, so later elements paint over earlier ones. Each
  ''' element's Livello is an index into m_liv, and the level event handlers below keep those
  ''' indices aligned.
  ''' </summary>
  Private ReadOnly m_ele As New List(Of CadElemento)
  ''' <summary>
  ''' WithEvents lets the handlers below renumber element levels when levels are deleted, swapped or
  ''' reset.
  ''' </summary>
  Private WithEvents m_liv As New CadInsLivelli
  Private ReadOnly m_sti As New CadInsStili
  ''' <summary>
  ''' Only ImpostaScala writes this field, and it accepts only positive values, so the divisions in
  ''' TrasfRealeFoglio never divide by zero.
  ''' </summary>
  Private m_scala As Double = 1.0
  ''' <summary>
  ''' m_x0 and m_y0 are the real coordinates that map to the sheet origin.
  ''' </summary>
  Private m_x0 As Double
  Private m_y0 As Double

  ''' <summary>
  ''' Il disegno è cambiato: elementi, livelli o scala.
  ''' </summary>
  Friend Event Modificato(ByVal sender As Object, ByVal e As EventArgs)

#Region "Proprietà"

  Public ReadOnly Property Stili() As CadInsStili Implements ICadDisegno.Stili
    Get
      Return m_sti
    End Get
  End Property

  Public ReadOnly Property Livelli() As CadInsLivelli Implements ICadDisegno.Livelli
    Get
      Return m_liv
    End Get
  End Property

  ''' <summary>
  ''' Scala: unità reali per millimetro di foglio.
  ''' </summary>
  Public ReadOnly Property Scala() As Double
    Get
      Return m_scala
    End Get
  End Property

  ''' <summary>
  ''' Stabilisce se il disegno non ha elementi.
  ''' </summary>
  Public ReadOnly Property Vuoto() As Boolean
    Get
      Return m_ele.Count = 0
    End Get
  End Property

  Friend ReadOnly Property Elementi() As List(Of CadElemento)
    Get
      Return m_ele
    End Get
  End Property

  ''' <summary>
  ''' Trasformazione dal riferimento reale al foglio.
  ''' </summary>
  Friend Function TrasfRealeFoglio() As G2dTrasf
    ' Sheet = (real − origin) / scala on each axis. With scala 50 and x0 = 100, a real x of 600
    ' becomes (600 − 100) / 50 = 10 mm on the sheet.
    Return New G2dTrasf(1 / m_scala, 0, 0, 1 / m_scala, -m_x0 / m_scala, -m_y0 / m_scala)
  End Function

#End Region

#Region "Scala"

  ''' <summary>
  ''' Imposta la scala (unità reali per millimetro di foglio) e l'origine del foglio.
  ''' </summary>
  Public Sub ImpostaScala(ByVal scala As Double, ByVal x0 As Double, ByVal y0 As Double) Implements ICadDisegno.ImpostaScala
    ' A zero or negative scale is ignored and the previous scale kept, but the origin is still
    ' updated and Modificato is still raised.
    If scala > 0 Then m_scala = scala
    m_x0 = x0
    m_y0 = y0
    Cambiato()
  End Sub

  ''' <summary>
  ''' Imposta la scala dall'unità delle coordinate reali e dal rapporto di scala del foglio.
  ''' </summary>
  Public Sub ImpostaScala(ByVal dimr As Cad.DimensioniReali, ByVal rap As Cad.RapportoScala)
    ' The scale is the numeric value of rap divided by that of dimr, and the origin is reset to
    ' 0,0.
    ImpostaScala(CDbl(rap) / CDbl(dimr), 0, 0)
  End Sub

  ''' <summary>
  ''' Converts sheet millimetres to real units. At scala 50, 2 mm on the sheet is 100 real units.
  ''' </summary>
  Public Function LunghezzaRealeDaFoglio(ByVal l As Double) As Double Implements ICadDisegno.LunghezzaRealeDaFoglio
    Return l * m_scala
  End Function

  ''' <summary>
  ''' InMetri lengths are returned unchanged. AssolutoPS lengths are in points of 1/72 inch,
  ''' converted to millimetres with 25.4 mm per inch and then scaled: 72 pt → 25.4 mm → 1270 real
  ''' units at scala 50. Any other value is treated as sheet millimetres.
  ''' </summary>
  Public Function LunghezzaRealeDaStile(ByVal l As Double, ByVal dimst As Cad.DimensioniStile) As Double Implements ICadDisegno.LunghezzaRealeDaStile
    Select Case dimst
      Case Cad.DimensioniStile.InMetri
        Return l
      Case Cad.DimensioniStile.AssolutoPS
        Return l * 25.4 / 72.0 * m_scala
      Case Else
        Return l * m_scala
    End Select
  End Function

#End Region

#Region "Svuotamento"

  ''' <summary>
  ''' Only the active level's elements are removed; the level itself stays in m_liv.
  ''' </summary>
  Public Sub SvuotaLivelloAttivo() Implements ICadDisegno.SvuotaLivelloAttivo
    Dim liv As Integer = m_liv.Attivo
    m_ele.RemoveAll(Function(e) e.Livello = liv)
    Cambiato()
  End Sub

  Public Sub SvuotaLivelliEStili() Implements ICadDisegno.SvuotaLivelliEStili
    ' Always notifies, because it uses the default of SvuotaTutto.
    SvuotaTutto()
  End Sub

  ''' <summary>
  ''' Toglie tutti gli elementi e riporta livelli e stili a quelli predefiniti.
  ''' </summary>
  ''' <param name="notifica">Se False il disegno non avvisa del cambiamento.</param>
  Public Sub SvuotaTutto(Optional ByVal notifica As Boolean = True)
    ' With notifica False, the levels and styles are still reset but no Modificato event is
    ' raised, for example while a caller reloads the whole drawing.
    m_ele.Clear()
    m_liv.Svuota()
    m_sti.Svuota()
    If notifica Then Cambiato()
  End Sub

#End Region

#Region "Aggiunta di elementi"

  ''' <summary>
  ''' Aggiunge l'elemento nel livello attivo.
  ''' </summary>
  Friend Function Aggiungi(ByVal ele As CadElemento) As CadElemento
    ' Any level the caller set on the element is overwritten with the active level.
    ele.Livello = m_liv.Attivo
    m_ele.Add(ele)
    Cambiato()
    ' The same element is returned so callers can set IDati on it. IDati is therefore assigned
    ' after Modificato has already been raised.
    Return ele
  End Function

  ''' <summary>
  ''' Indice dello stile: -1 vale lo stile attivo della tipologia.
  ''' </summary>
  Friend Function IndiceStile(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer) As Integer
    ' Any negative index selects the active style of the type. Non-negative indices pass through
    ' unchecked, and CadEleBase falls back to style 0 when an index has no style.
    If ind < 0 Then Return m_sti.Attivo(ts)
    Return ind
  End Function

  Public Sub AggiungiElemento(ByVal ele As Object) Implements ICadDisegno.AggiungiElemento
    ' An object that is not a CadElemento throws InvalidCastException here.
    Aggiungi(DirectCast(ele, CadElemento))
  End Sub

  Public Sub AggiungiSegmento(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiSegmento
    Aggiungi(New CadEleSegmento(p0, p1, colore, IndiceStile(CadStile.TipologiaStile.Tratto, stile))).IDati = idati
  End Sub

  Public Sub AggiungiPolilinea(ByVal pl As G2dPolilinea, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiPolilinea
    ' The element receives its own list of vertices rather than the polyline object itself.
    Dim v As New List(Of G2dPunto)
    For i As Integer = 0 To pl.NumVertici - 1
      v.Add(pl.Vertice(i))
    Next
    Aggiungi(New CadElePolilinea(v, colore, IndiceStile(CadStile.TipologiaStile.Tratto, stile))).IDati = idati
  End Sub

  Public Sub AggiungiPoligono(ByVal pol As G2dPoligono, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stileTratto As Integer = -1, Optional ByVal stileRetino As Integer = -1) Implements ICadDisegno.AggiungiPoligono
    Dim v As New List(Of G2dPunto)
    For i As Integer = 0 To pol.NumVertici - 1
      v.Add(pol.Vertice(i))
    Next
    ' Polygons and circles take two styles, one for the outline and one for the fill, each
    ' resolved separately.
    Aggiungi(New CadElePoligono(v, colore, IndiceStile(CadStile.TipologiaStile.Tratto, stileTratto), _
                                IndiceStile(CadStile.TipologiaStile.Retino, stileRetino))).IDati = idati
  End Sub

  Public Sub AggiungiCerchio(ByVal c As G2dPunto, ByVal r As Double, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stileTratto As Integer = -1, Optional ByVal stileRetino As Integer = -1) Implements ICadDisegno.AggiungiCerchio
    Aggiungi(New CadEleCerchio(c, r, colore, IndiceStile(CadStile.TipologiaStile.Tratto, stileTratto), _
                               IndiceStile(CadStile.TipologiaStile.Retino, stileRetino))).IDati = idati
  End Sub

  Public Sub AggiungiArco(ByVal p0 As G2dPunto, ByVal pm As G2dPunto, ByVal p1 As G2dPunto, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiArco
    Aggiungi(New CadEleArco(p0, pm, p1, colore, IndiceStile(CadStile.TipologiaStile.Tratto, stile))).IDati = idati
  End Sub

  Public Sub AggiungiRetta(ByVal p As G2dPunto, ByVal v As G2dVettore, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    Aggiungi(New CadEleRetta(p, v, colore, IndiceStile(CadStile.TipologiaStile.Tratto, stile))).IDati = idati
  End Sub

  Public Sub AggiungiTesto(ByVal p As G2dPunto, ByVal testo As String, Optional ByVal angolo As Double = 0.0, Optional ByVal all As G2d.Allineamento = Nothing, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiTesto
    Aggiungi(New CadEleTesto(p, testo, angolo, all, colore, IndiceStile(CadStile.TipologiaStile.Testo, stile))).IDati = idati
  End Sub

  Public Sub AggiungiCasellaTesto(ByVal p As G2dPunto, ByVal b As Double, ByVal h As Double, ByVal testo As String, ByVal angolo As Double, ByVal all As G2d.Allineamento, ByVal ada As Cad.MCAdattamento, ByVal mar As G2d.MarginiRett, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiCasellaTesto
    Aggiungi(New CadEleCasellaTesto(p, b, h, testo, angolo, all, ada, mar, colore, IndiceStile(CadStile.TipologiaStile.Testo, stile))).IDati = idati
  End Sub

  Public Sub AggiungiQuota(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal tipo As Cad.TipoQuota, ByVal all As G2d.Allineamento, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiQuota
    ' This overload passes Nothing as the text, unlike the overload below, which passes the
    ' caller's text.
    Aggiungi(New CadEleQuota(p0, p1, pq, tipo, Nothing, all, colore, IndiceStile(CadStile.TipologiaStile.Quota, stile))).IDati = idati
  End Sub

  Public Sub AggiungiQuota(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal tipo As Cad.TipoQuota, ByVal testo As String, ByVal all As G2d.Allineamento, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiQuota
    Aggiungi(New CadEleQuota(p0, p1, pq, tipo, testo, all, colore, IndiceStile(CadStile.TipologiaStile.Quota, stile))).IDati = idati
  End Sub

  Public Sub AggiungiQuotaConnessa(ByVal pt As G2dPunto, ByVal pl As G2dPunto, ByVal pq() As G2dPunto, ByVal testo As String, ByVal all As G2d.Allineamento, ByVal angolo As Double, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    Aggiungi(New CadEleQuotaConnessa(pt, pl, pq, testo, all, angolo, colore, IndiceStile(CadStile.TipologiaStile.QuotaConnessa, stile))).IDati = idati
  End Sub

  Public Sub AggiungiVettore(ByVal p As G2dPunto, ByVal v As G2dVettore, ByVal coda As Boolean, ByVal testo As String, ByVal all As G2d.Allineamento, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1) Implements ICadDisegno.AggiungiVettore
    Aggiungi(New CadEleVettore(p, v, coda, testo, all, colore, IndiceStile(CadStile.TipologiaStile.Vettore, stile))).IDati = idati
  End Sub

  Public Sub AggiungiScalaGraduata(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal all As G2d.Allineamento, ByVal angolo As Double, ByVal tipo As Cad.TipoScalaGraduata, ByVal ndiv As Integer, ByVal v0 As Double, ByVal v1 As Double, Optional ByVal idati As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal stile As Integer = -1)
    Aggiungi(New CadEleScalaGraduata(p0, p1, all, angolo, tipo, ndiv, v0, v1, colore, IndiceStile(CadStile.TipologiaStile.ScalaGraduata, stile))).IDati = idati
  End Sub

#End Region

#Region "Livelli"

  ''' <summary>
  ''' Stabilisce se il livello di indice i ha lo stato dato (un indice fuori dall'insieme vale
  ''' il livello "0").
  ''' </summary>
  Friend Function LivelloVisibile(ByVal i As Integer) As Boolean
    ' An index outside the levels counts as level 0, so elements with stale indices follow level
    ' 0's state.
    If i < 0 OrElse i >= m_liv.Numero Then i = 0
    Return m_liv.StatoVisibile(m_liv(i))
  End Function

  Friend Function LivelloSelezionabile(ByVal i As Integer) As Boolean
    If i < 0 OrElse i >= m_liv.Numero Then i = 0
    ' Selectable, trappable and readable all also require the level to be visible. Modificabile is
    ' the only state checked without visibility.
    Return m_liv.StatoVisibile(m_liv(i)) AndAlso m_liv.StatoSelezionabile(m_liv(i))
  End Function

  Friend Function LivelloIntrappolabile(ByVal i As Integer) As Boolean
    If i < 0 OrElse i >= m_liv.Numero Then i = 0
    Return m_liv.StatoVisibile(m_liv(i)) AndAlso m_liv.StatoIntrappolabile(m_liv(i))
  End Function

  Friend Function LivelloModificabile(ByVal i As Integer) As Boolean
    If i < 0 OrElse i >= m_liv.Numero Then i = 0
    Return m_liv.StatoModificabile(m_liv(i))
  End Function

  Friend Function LivelloLeggibile(ByVal i As Integer) As Boolean
    If i < 0 OrElse i >= m_liv.Numero Then i = 0
    Return m_liv.StatoVisibile(m_liv(i)) AndAlso m_liv.StatoLeggibile(m_liv(i))
  End Function

  ''' <summary>
  ''' Deleting level 2 removes its elements; elements on 3 move to 2, those on 4 move to 3, and so
  ''' on, so indices keep matching m_liv.
  ''' </summary>
  Private Sub m_liv_LivelloEliminato(ByVal sender As Object, ByVal e As ICadLivelli.LivelloEliminatoEventArgs) Handles m_liv.LivelloEliminato
    ' gli elementi del livello eliminato escono dal disegno, quelli dei livelli seguenti scalano
    m_ele.RemoveAll(Function(x) x.Livello = e.Indice)
    For Each x As CadElemento In m_ele
      If x.Livello > e.Indice Then x.Livello -= 1
    Next
    Cambiato()
  End Sub

  ''' <summary>
  ''' Elements follow a level moved inside a list. With i=1 and q=3, level 1 becomes 3, 2 becomes 1
  ''' and 3 becomes 2. With i=3 and q=1, level 3 becomes 1, 1 becomes 2 and 2 becomes 3. Elements
  ''' outside the range between i and q are untouched.
  ''' </summary>
  Private Sub m_liv_LivelliScambiati(ByVal sender As Object, ByVal e As ICadLivelli.LivelliScambiatiEventArgs) Handles m_liv.LivelliScambiati
    ' il livello Indice0 è passato alla posizione Indice1
    Dim i As Integer = e.Indice0, q As Integer = e.Indice1
    For Each x As CadElemento In m_ele
      If x.Livello = i Then
        x.Livello = q
      ElseIf i < q AndAlso x.Livello > i AndAlso x.Livello <= q Then
        x.Livello -= 1
      ElseIf q < i AndAlso x.Livello >= q AndAlso x.Livello < i Then
        x.Livello += 1
      End If
    Next
    Cambiato()
  End Sub

  ''' <summary>
  ''' Every element goes to level 0. Unlike the other handlers, this one raises no Modificato.
  ''' </summary>
  Private Sub m_liv_LivelliResettati(ByVal sender As Object, ByVal e As EventArgs) Handles m_liv.LivelliResettati
    For Each x As CadElemento In m_ele
      x.Livello = 0
    Next
  End Sub

  ''' <summary>
  ''' Any change of a level's state counts as a change of the drawing, so listeners can redraw.
  ''' </summary>
  Private Sub m_liv_StatoModificato(ByVal sender As Object, ByVal e As ICadLivelli.StatoModificatoEventArgs) Handles m_liv.StatoModificato
    Cambiato()
  End Sub

#End Region

#Region "Disegno"

  ''' <summary>
  ''' Every change in this class is announced through this single method.
  ''' </summary>
  Friend Sub Cambiato()
    RaiseEvent Modificato(Me, EventArgs.Empty)
  End Sub

  ''' <summary>
  ''' Limiti nel foglio degli elementi visibili che hanno limiti; Nothing se non ce ne sono.
  ''' </summary>
  Friend Function LimitiFoglio() As G2dRett
    ' Limits are measured in sheet millimetres through tr_rf. Elements on hidden levels, and those
    ' whose HaLimiti(True) is false, are skipped.
    Dim tr_rf As G2dTrasf = TrasfRealeFoglio()
    Dim r As G2dRett = Nothing
    For Each e As CadElemento In m_ele
      If LivelloVisibile(e.Livello) AndAlso e.HaLimiti(True) Then r = CadGrafica.Unione(r, e.Limiti(Nothing, tr_rf, m_sti))
    Next
    Return r
  End Function

  ''' <summary>
  ''' Disegna gli elementi dei livelli visibili, ognuno nel suo livello del disegnatore.
  ''' </summary>
  Friend Sub Disegna(ByVal dis As WGdiDisegnatore, ByVal tr_fd As G2dTrasf)
    Dim tr_rf As G2dTrasf = TrasfRealeFoglio()
    ' One options object is shared by all elements in a single drawing pass.
    Dim opzd As New Cad.OpzDisegno
    For Each e As CadElemento In m_ele
      If LivelloVisibile(e.Livello) Then
        ' The drawer's level name comes from the element's index, falling back to "0" when the
        ' index is out of range.
        dis.Livello = If(e.Livello < m_liv.Numero AndAlso e.Livello >= 0, m_liv(e.Livello), "0")
        e.Disegna(dis, tr_rf, tr_fd, m_sti, opzd)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Immagine del disegno larga lar pixel, su fondo bianco, con un piccolo margine.
  ''' </summary>
  Public Function ImmagineBitmap(ByVal lar As Integer) As Bitmap Implements ICadDisegno.ImmagineBitmap
    Return Immagine(lar, Color.White)
  End Function

  Friend Function Immagine(ByVal lar As Integer, ByVal sfondo As Color) As Bitmap
    ' The width is forced to at least 1 pixel so the bitmap can be created.
    lar = Math.Max(lar, 1)
    Dim r As G2dRett = LimitiFoglio()
    ' An empty drawing is framed as a 1 × 1 mm square.
    If r Is Nothing Then r = New G2dRett(New G2dPunto(0, 0), New G2dPunto(1, 1))
    ' The tiny minimum keeps a zero-width or zero-height extent, such as a single horizontal
    ' segment, from causing a division by zero.
    Dim w As Double = Math.Max(r.Base, 0.000001)
    Dim h As Double = Math.Max(r.Altezza, 0.000001)
    ' The margin on each side is 2% of the longer side of the extent.
    Dim m As Double = 0.02 * Math.Max(w, h)
    ' k is pixels per sheet millimetre. With w=200, h=100 and lar=1000: m=4, k=1000/208≈4.808, and
    ' the height is ceil(108·4.808)=520 px.
    Dim k As Double = lar / (w + 2 * m)
    ' The height is kept between 1 pixel and ten times the width, so very tall extents are cut off
    ' at the bottom.
    Dim alt As Integer = CInt(Math.Min(Math.Max(Math.Ceiling((h + 2 * m) * k), 1), 10.0 * lar))
    Dim bmp As New Bitmap(lar, alt)
    Using g As Graphics = Graphics.FromImage(bmp)
      g.Clear(sfondo)
      g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
      g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
      ' The y axis is flipped because sheet y grows upward and bitmap y grows downward. x maps to
      ' (x − p0.x + m)·k and y to (p1.y + m − y)·k, so the top of the extent lands m·k pixels
      ' below the top edge.
      Dim tr_fd As New G2dTrasf(k, 0, 0, -k, (m - r.p0.x) * k, (r.p1.y + m) * k)
      Disegna(New WGdiDisegnatore(g), tr_fd)
    End Using
    ' The caller owns the returned bitmap and must dispose it.
    Return bmp
  End Function

  ''' <summary>
  ''' Scrive il disegno nel file DXF nf (testo ANSI), con le coordinate reali e un livello DXF
  ''' per livello.
  ''' </summary>
  Public Sub EsportaDxf(ByVal nf As String, ByVal opz As Cad.OpzEsportaDxf) Implements ICadDisegno.EsportaDxf
    ' Nothing selects the default export options.
    If opz Is Nothing Then opz = New Cad.OpzEsportaDxf
    Dim nomi As New List(Of String)
    ' Names are added in index order so each element's level index selects its own layer name in
    ' the DXF.
    For i As Integer = 0 To m_liv.Numero - 1
      nomi.Add(m_liv(i))
    Next
    ' Any existing file is overwritten, and the text is written in code page 1252.
    Using w As New StreamWriter(nf, False, System.Text.Encoding.GetEncoding(1252))
      Dim dis As New WGdiDisegnatore(w, nomi, opz.EsportaRetini)
      ' il dispositivo del DXF è il riferimento reale
      Dim tr_fd As New G2dTrasf
      ' The device transform is the inverse of real→sheet. Elements apply tr_rf and then tr_fd, so
      ' the coordinates written out are the real ones.
      TrasfRealeFoglio().Inversa(tr_fd)
      Disegna(dis, tr_fd)
      ' Chiudi runs before the Using block disposes the writer, so everything the drawer writes
      ' reaches the file.
      dis.Chiudi()
    End Using
  End Sub

#End Region

End Class

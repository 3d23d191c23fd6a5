Imports MideVan

'-----------------------------------------------------------
' Superfici di scivolamento, strisce e fattori di sicurezza con i metodi all'equilibrio limite
'-----------------------------------------------------------
Public Module ModuloCalcolo

#Region "Normativa"
    ''' <summary>Fattore di sicurezza minimo richiesto dalla normativa scelta.</summary>
    Public Function FsMinimoNorma() As Double
        Select Case gp_norma
            Case Norma.dm88
                Return 1.3
            Case Norma.ntc08
                Return 1.1
            Case Else
                Return 1.0
        End Select
    End Function

    ' Coefficienti parziali dei parametri del terreno (M2 per Eurocodice 7 e NTC 2008).
    Private Function GammaFi() As Double
        Return If(gp_norma = Norma.ec7 OrElse gp_norma = Norma.ntc08, 1.25, 1.0)
    End Function

    Private Function GammaCu() As Double
        Return If(gp_norma = Norma.ec7 OrElse gp_norma = Norma.ntc08, 1.4, 1.0)
    End Function

    ' Coefficiente parziale delle azioni variabili (A2).
    Private Function GammaQ(ByVal dur As DurataCarico) As Double
        If dur = DurataCarico.variabile AndAlso (gp_norma = Norma.ec7 OrElse gp_norma = Norma.ntc08) Then Return 1.3
        Return 1.0
    End Function
#End Region

#Region "Materiali"
    ''' <summary>Zona occupata da un intervento: muro, terra rinforzata, scavo dei gradoni, rinterro.</summary>
    Private Class Zona
        Public Pol As G2dPoligono
        Public Gam, Gsat, Coe, Fi As Double
    End Class

    ' Geometria preparata per il calcolo (in sola lettura durante il calcolo parallelo).
    Private m_polstr() As G2dPoligono
    Private m_polfal As G2dPoligono
    Private m_zone As New List(Of Zona)
    Private m_profilo As G2dInsPunti

    ''' <summary>Prepara poligoni di strati, falda e interventi validi per il calcolo.</summary>
    Public Sub PreparaCalcolo()
        ControllaOrientamentoProfilo()
        ReDim m_polstr(Math.Max(gp_numstra - 1, 0))
        For i As Integer = 0 To gp_numstra - 1
            m_polstr(i) = CreaPoligonoDelloStrato(i)
        Next
        m_polfal = If(gp_attfal AndAlso gp_npfalda >= 3, CreaPoligonoDellaFalda(), Nothing)
        m_profilo = ProfiloTerreno()
        m_zone = New List(Of Zona)
        If gp_attrin Then
            For i As Integer = 0 To gp_nrin - 1
                Dim t As Integer = gp_punrin(i)
                If ControllaRinterro(i) Then m_zone.Add(New Zona With {.Pol = PoligonoRinterro(i), .Gam = gp_gamter(gp_rinter(t)), _
                    .Gsat = gp_gamsat(gp_rinter(t)), .Coe = gp_coeter(gp_rinter(t)), .Fi = gp_fiater(gp_rinter(t))})
            Next
        End If
        If gp_attgra Then
            For i As Integer = 0 To gp_ngra - 1
                If ControllaGradonatura(i) Then m_zone.Add(New Zona With {.Pol = PoligonoGradonatura(i)})
            Next
        End If
        If gp_attint Then
            For i As Integer = 0 To gp_nter - 1
                Dim t As Integer = gp_punter(i)
                If ControllaTerraRinforzata(i) Then m_zone.Add(New Zona With {.Pol = PoligonoTerraRinforzata(i), .Gam = gp_tergam(t), _
                    .Gsat = gp_tergam(t) + 1, .Coe = 0, .Fi = gp_terfia(t)})
            Next
            For i As Integer = 0 To gp_nmur - 1
                Dim t As Integer = gp_punmur(i)
                ' il muro è un corpo rigido: una superficie che lo attraversa ne incontra la resistenza
                If ControllaMuro(i) Then m_zone.Add(New Zona With {.Pol = PoligonoMuro(i), .Gam = gp_murgam(t), .Gsat = gp_murgam(t), _
                    .Coe = 10000, .Fi = 45})
            Next
        End If
    End Sub

    ''' <summary>Prepara la geometria del calcolo se non è ancora stata preparata.</summary>
    Public Sub PreparaSeNecessario()
        If m_polstr Is Nothing Then PreparaCalcolo()
    End Sub

    ''' <summary>
    ''' Materiale nel punto (x, y): interventi prima degli strati. Falso dove non c'è terreno (o
    ''' nello scavo dei gradoni). La coesione e l'attrito sono quelli di progetto.
    ''' </summary>
    Public Function Materiale(ByVal x As Double, ByVal y As Double, ByRef gam As Double, ByRef gsat As Double, ByRef coe As Double, ByRef tanfi As Double) As Boolean
        Dim p As New G2dPunto(x, y)
        For k As Integer = m_zone.Count - 1 To 0 Step -1
            Dim z As Zona = m_zone(k)
            If z.Pol.Contiene(p) Then
                gam = z.Gam : gsat = z.Gsat : coe = z.Coe / GammaFi()
                tanfi = Math.Tan(z.Fi * Math.PI / 180) / GammaFi()
                Return z.Gam > 0
            End If
        Next
        For i As Integer = 0 To gp_numstra - 1
            If m_polstr(i).Contiene(p) Then
                Dim t As Integer = gp_terstr(i)
                gam = gp_gamter(t) : gsat = gp_gamsat(t)
                If gp_nondre(t) Then
                    coe = gp_cunter(t) / GammaCu()
                    tanfi = 0
                Else
                    coe = gp_coeter(t) / GammaFi()
                    tanfi = Math.Tan(gp_fiater(t) * Math.PI / 180) / GammaFi()
                End If
                Return True
            End If
        Next
        Return False
    End Function

    ' Vero nel poligono della falda, quando la falda è attiva.
    Private Function InFalda(ByVal x As Double, ByVal y As Double) As Boolean
        Return m_polfal IsNot Nothing AndAlso m_polfal.Contiene(New G2dPunto(x, y))
    End Function

    ' Quote in cui i contorni del poligono attraversano la verticale x.
    Private Sub AggiungiQuote(ByVal pol As G2dPoligono, ByVal x As Double, ByVal q As List(Of Double))
        If pol Is Nothing Then Exit Sub
        For j As Integer = 0 To pol.NumVertici - 1
            Dim a As G2dPunto = pol(j), b As G2dPunto = pol((j + 1) Mod pol.NumVertici)
            If x < Math.Min(a.x, b.x) OrElse x > Math.Max(a.x, b.x) OrElse a.x = b.x Then Continue For
            q.Add(a.y + (b.y - a.y) * (x - a.x) / (b.x - a.x))
        Next
    End Sub

    ''' <summary>Sommità del terreno e degli interventi in x.</summary>
    Private Function QuotaSommita(ByVal x As Double) As Double
        Dim y As Double = TrovaySuperiore(x)
        If Double.IsInfinity(y) Then y = Double.NegativeInfinity
        For Each z As Zona In m_zone
            If z.Gam <= 0 Then Continue For
            Dim q As New List(Of Double)
            AggiungiQuote(z.Pol, x, q)
            If q.Count > 0 Then y = Math.Max(y, q.Max())
        Next
        Return y
    End Function

    ''' <summary>
    ''' Peso della colonna di terreno di larghezza unitaria sulla verticale x tra yb e yt [kN/m2],
    ''' con il peso saturo in falda, e quota del suo baricentro.
    ''' </summary>
    Private Sub PesoColonna(ByVal x As Double, ByVal yb As Double, ByVal yt As Double, ByRef w As Double, ByRef yg As Double)
        w = 0 : yg = yb
        If yt <= yb Then Exit Sub
        Dim q As New List(Of Double) From {yb, yt}
        For i As Integer = 0 To gp_numstra - 1
            AggiungiQuote(m_polstr(i), x, q)
        Next
        AggiungiQuote(m_polfal, x, q)
        For Each z As Zona In m_zone
            AggiungiQuote(z.Pol, x, q)
        Next
        q = q.Where(Function(v) v >= yb AndAlso v <= yt).Distinct().OrderBy(Function(v) v).ToList()
        Dim sm As Double = 0
        For k As Integer = 0 To q.Count - 2
            Dim dy As Double = q(k + 1) - q(k)
            If dy <= 0 Then Continue For
            Dim ym As Double = 0.5 * (q(k) + q(k + 1))
            Dim gam, gsat, coe, tf As Double
            If Not Materiale(x, ym, gam, gsat, coe, tf) Then Continue For
            Dim g As Double = If(InFalda(x, ym), gsat, gam)
            w += g * dy
            sm += g * dy * ym
        Next
        If w > 0 Then yg = sm / w
    End Sub

    ''' <summary>Pressione neutra nel punto (x, y) [kPa]: idrostatica sotto la superficie della falda.</summary>
    Private Function PressioneNeutra(ByVal x As Double, ByVal y As Double) As Double
        If Not InFalda(x, y) Then Return 0
        Return GAMMA_ACQUA * Math.Max(0, QuotaFalda(x) - y)
    End Function
#End Region

#Region "Superfici"
    ' Intersezioni con il profilo del terreno della semicirconferenza inferiore di centro c e raggio r.
    Private Function ArcoSulProfilo(ByVal c As G2dPunto, ByVal r As Double, ByVal pro As G2dInsPunti, ByRef pa As G2dPunto, ByRef pb As G2dPunto) As Boolean
        Dim xs As New List(Of G2dPunto)
        For k As Integer = 0 To pro.Numero - 2
            Dim p As G2dPunto = pro(k), q As G2dPunto = pro(k + 1)
            Dim dx As Double = q.x - p.x, dy As Double = q.y - p.y
            Dim a As Double = dx * dx + dy * dy
            If a <= 0 Then Continue For
            Dim bb As Double = 2 * (dx * (p.x - c.x) + dy * (p.y - c.y))
            Dim cc As Double = (p.x - c.x) ^ 2 + (p.y - c.y) ^ 2 - r * r
            Dim disc As Double = bb * bb - 4 * a * cc
            If disc < 0 Then Continue For
            For Each t As Double In New Double() {(-bb - Math.Sqrt(disc)) / (2 * a), (-bb + Math.Sqrt(disc)) / (2 * a)}
                If t < 0 OrElse t > 1 Then Continue For
                Dim pt As New G2dPunto(p.x + t * dx, p.y + t * dy)
                If pt.y <= c.y + 0.000000001 Then xs.Add(pt)
            Next
        Next
        If xs.Count < 2 Then Return False
        xs.Sort(Function(u, v) u.x.CompareTo(v.x))
        pa = xs(0)
        pb = xs(xs.Count - 1)
        If pb.x - pa.x < 0.001 Then Return False
        ' l'arco deve stare sotto il terreno e dentro la sezione
        Dim xm As Double = 0.5 * (pa.x + pb.x)
        If TrovaySuperiore(xm) <= c.y - Math.Sqrt(Math.Max(0, r * r - (xm - c.x) ^ 2)) Then Return False
        Dim xmin, ymin, xmax, ymax As Double
        CalcolaLimiti(xmin, ymin, xmax, ymax)
        Dim yfondo As Double = If(c.x > pa.x AndAlso c.x < pb.x, c.y - r, Math.Min(pa.y, pb.y))
        Return yfondo >= ymin - 0.000001
    End Function

    ' Distanza del punto dal segmento tangente (polilinea gp_segmex, gp_segmey).
    Private Function DistanzaSegmentoTangente(ByVal p As G2dPunto) As Double
        Dim d As Double = Double.MaxValue
        For k As Integer = 0 To gp_segnum - 2
            d = Math.Min(d, G2d.DistanzaPuntoSegmento(p, New G2dPunto(gp_segmex(k), gp_segmey(k)), New G2dPunto(gp_segmex(k + 1), gp_segmey(k + 1))))
        Next
        Return d
    End Function

    ''' <summary>
    ''' Superfici circolari del centro icen secondo il tipo scelto (gp_supcir): i raggi, i punti
    ''' di ingresso (pmin), medio e di uscita (pmax) sul profilo.
    ''' </summary>
    Public Sub PuntiCerchi(ByVal icen As Integer)
        Dim c As New G2dPunto(gp_xcentro(icen), gp_ycentro(icen))
        Dim pro As G2dInsPunti = ProfiloTerreno()
        Dim raggi As New List(Of Double)
        Dim nr As Integer = If(gp_tiprag = RaggioRotondo.viaggio, 0, gp_ragninc)
        Select Case gp_supcir
            Case SuperficiCircolari.perunpunto
                raggi.Add(Math.Sqrt(G2d.DistanzaPuntoPunto2(c, New G2dPunto(gp_x1punt, gp_y1punt))))
            Case SuperficiCircolari.perduepunti
                raggi.Add(gp_ragsup(0, icen))
            Case SuperficiCircolari.tgsegmento
                If gp_segnum >= 2 Then raggi.Add(DistanzaSegmentoTangente(c))
            Case Else
                For k As Integer = 0 To Math.Min(nr, MAXSUP)
                    Dim r As Double = gp_raggio + k * gp_raginc
                    If gp_supcir = SuperficiCircolari.soprasegmento AndAlso gp_segnum >= 2 AndAlso r > DistanzaSegmentoTangente(c) Then Continue For
                    raggi.Add(r)
                Next
        End Select
        Dim n As Integer = 0
        For Each r As Double In raggi
            If r <= 0 OrElse n > MAXSUP Then Continue For
            Dim pa, pb As G2dPunto
            If Not ArcoSulProfilo(c, r, pro, pa, pb) Then Continue For
            If gp_supcir = SuperficiCircolari.limitata AndAlso _
               (pa.x < Math.Min(gp_x1punt, gp_x2punt) - 0.000001 OrElse pb.x > Math.Max(gp_x1punt, gp_x2punt) + 0.000001) Then Continue For
            Dim xm As Double = 0.5 * (pa.x + pb.x)
            gp_ragsup(n, icen) = r
            gp_xpmin(n, icen) = pa.x : gp_ypmin(n, icen) = pa.y
            gp_xpmax(n, icen) = pb.x : gp_ypmax(n, icen) = pb.y
            gp_xpmed(n, icen) = xm : gp_ypmed(n, icen) = c.y - Math.Sqrt(Math.Max(0, r * r - (xm - c.x) ^ 2))
            n += 1
        Next
        gp_numsup(icen) = n
    End Sub

    ''' <summary>
    ''' Superfici generiche: la 0 inserita e gp_ntrasl sue traslazioni di (gp_dxtras, gp_dytras).
    ''' </summary>
    Public Sub PuntiSuperficiGeneriche()
        gp_nsuper = 0
        If gp_numpunt(0) < 2 Then Exit Sub
        Dim n As Integer = Math.Min(gp_ntrasl, MAXSUP)
        For k As Integer = 1 To n
            gp_numpunt(k) = gp_numpunt(0)
            For i As Integer = 0 To gp_numpunt(0) - 1
                gp_xspunto(i, k) = gp_xspunto(i, 0) + k * gp_dxtras
                gp_yspunto(i, k) = gp_yspunto(i, 0) + k * gp_dytras
            Next
        Next
        gp_nsuper = n + 1
        gp_nsuptot = gp_nsuper
    End Sub

    ''' <summary>
    ''' Tratto della superficie generica isup tra il primo e l'ultimo incontro con il profilo,
    ''' da sinistra a destra; Nothing quando non attraversa il terreno.
    ''' </summary>
    Public Function SuperficieGenericaSulProfilo(ByVal isup As Integer) As List(Of G2dPunto)
        Dim pro As G2dInsPunti = If(m_profilo, ProfiloTerreno())
        Dim pl As New List(Of G2dPunto)
        For i As Integer = 0 To gp_numpunt(isup) - 1
            pl.Add(New G2dPunto(gp_xspunto(i, isup), gp_yspunto(i, isup)))
        Next
        If pl.Count < 2 Then Return Nothing
        If pl(pl.Count - 1).x < pl(0).x Then pl.Reverse()
        ' incontri (posizione sulla polilinea, punto)
        Dim s0 As Double = Double.MaxValue, s1 As Double = Double.MinValue
        Dim p0, p1 As G2dPunto
        For i As Integer = 0 To pl.Count - 2
            For k As Integer = 0 To pro.Numero - 2
                Dim t, u As Double
                If Not IntersezioneSegmenti(pl(i), pl(i + 1), pro(k), pro(k + 1), t, u) Then Continue For
                Dim pt As New G2dPunto(pl(i).x + t * (pl(i + 1).x - pl(i).x), pl(i).y + t * (pl(i + 1).y - pl(i).y))
                If i + t < s0 Then s0 = i + t : p0 = pt
                If i + t > s1 Then s1 = i + t : p1 = pt
            Next
        Next
        If s1 - s0 < 0.000001 Then Return Nothing
        Dim ris As New List(Of G2dPunto) From {p0}
        For i As Integer = CInt(Math.Floor(s0)) + 1 To CInt(Math.Ceiling(s1)) - 1
            If i > s0 AndAlso i < s1 Then ris.Add(pl(i))
        Next
        ris.Add(p1)
        Return ris
    End Function

    ''' <summary>Intersezione dei segmenti a0-a1 e b0-b1 alle posizioni t (su a) e u (su b).</summary>
    Public Function IntersezioneSegmenti(ByVal a0 As G2dPunto, ByVal a1 As G2dPunto, ByVal b0 As G2dPunto, ByVal b1 As G2dPunto, ByRef t As Double, ByRef u As Double) As Boolean
        Dim rx As Double = a1.x - a0.x, ry As Double = a1.y - a0.y
        Dim sx As Double = b1.x - b0.x, sy As Double = b1.y - b0.y
        Dim den As Double = rx * sy - ry * sx
        If Math.Abs(den) < 0.000000000001 Then Return False
        t = ((b0.x - a0.x) * sy - (b0.y - a0.y) * sx) / den
        u = ((b0.x - a0.x) * ry - (b0.y - a0.y) * rx) / den
        Return t >= -0.0000001 AndAlso t <= 1.0000001 AndAlso u >= -0.0000001 AndAlso u <= 1.0000001
    End Function
#End Region

#Region "Strisce"
    ''' <summary>
    ''' Strisce di una superficie nel riferimento di calcolo: x' = gp_verso·x, così che il pendio
    ''' scivoli sempre verso le x' crescenti; alfa è positiva dove la base scende nel verso del moto.
    ''' </summary>
    Public Class StrisceSuperficie
        Public n As Integer
        ' bordi delle strisce (n + 1), in coordinate globali, da sinistra a destra
        Public xg(), ybg(), ytg() As Double
        ' per striscia, nell'ordine del moto
        ' xm, ybm: punto medio della base; xw: verticale del baricentro
        Public b(), alfa(), l(), W(), Wy(), Hs(), xm(), xw(), ybm(), yg(), U(), c(), tf(), Dx(), Dy(), MD() As Double
        ' bordi nell'ordine del moto: x', quota della base e della sommità, altezza d'acqua
        Public xi(), ybi(), yti(), hwi() As Double
        ' centro dei momenti (riferimento di calcolo)
        Public Ox, Oy As Double
        ' superficie (per la correzione di Janbu): corda e profondità massima
        Public Corda, Profondita As Double
        ' risultati dell'ultimo metodo: forze normale e di taglio alla base
        Public Nor(), Tag() As Double

        Public Sub New(ByVal ns As Integer)
            n = ns
            ReDim xg(ns), ybg(ns), ytg(ns), xi(ns), ybi(ns), yti(ns), hwi(ns)
            ReDim b(ns - 1), alfa(ns - 1), l(ns - 1), W(ns - 1), Wy(ns - 1), Hs(ns - 1), xm(ns - 1), xw(ns - 1), ybm(ns - 1), yg(ns - 1)
            ReDim U(ns - 1), c(ns - 1), tf(ns - 1), Dx(ns - 1), Dy(ns - 1), MD(ns - 1), Nor(ns - 1), Tag(ns - 1)
        End Sub
    End Class

    ''' <summary>Strisce della superficie circolare isup del centro icen.</summary>
    Public Function StrisceCerchio(ByVal icen As Integer, ByVal isup As Integer) As StrisceSuperficie
        PreparaSeNecessario()
        Dim c As New G2dPunto(gp_xcentro(icen), gp_ycentro(icen))
        Dim r As Double = gp_ragsup(isup, icen)
        Dim base As New List(Of G2dPunto) From {New G2dPunto(gp_xpmin(isup, icen), gp_ypmin(isup, icen)), New G2dPunto(gp_xpmax(isup, icen), gp_ypmax(isup, icen))}
        Return CostruisciStrisce(base, True, c, r)
    End Function

    ''' <summary>Strisce della superficie generica isup; Nothing quando non attraversa il terreno.</summary>
    Public Function StrisceGenerica(ByVal isup As Integer) As StrisceSuperficie
        PreparaSeNecessario()
        Dim base As List(Of G2dPunto) = SuperficieGenericaSulProfilo(isup)
        If base Is Nothing Then Return Nothing
        Return CostruisciStrisce(base, False, G2dPunto.Zero, 0)
    End Function

    ' Quota della base in x: arco inferiore del cerchio o polilinea.
    Private Function QuotaBase(ByVal base As List(Of G2dPunto), ByVal cerchio As Boolean, ByVal c As G2dPunto, ByVal r As Double, ByVal x As Double) As Double
        If cerchio Then Return c.y - Math.Sqrt(Math.Max(0, r * r - (x - c.x) ^ 2))
        For k As Integer = 0 To base.Count - 2
            If x >= base(k).x AndAlso x <= base(k + 1).x Then
                If base(k + 1).x = base(k).x Then Return Math.Min(base(k).y, base(k + 1).y)
                Return base(k).y + (base(k + 1).y - base(k).y) * (x - base(k).x) / (base(k + 1).x - base(k).x)
            End If
        Next
        Return If(x < base(0).x, base(0).y, base(base.Count - 1).y)
    End Function

    Private Function CostruisciStrisce(ByVal base As List(Of G2dPunto), ByVal cerchio As Boolean, ByVal c As G2dPunto, ByVal r As Double) As StrisceSuperficie
        Dim v As Integer = gp_verso
        Dim xa As Double = base(0).x, xb As Double = base(base.Count - 1).x
        ' bordi: divisione uniforme, vertici della superficie e del profilo
        Dim nu As Integer = Math.Max(2, Math.Min(gp_nstrisce, MAXSTI))
        Dim bx As New List(Of Double)
        For k As Integer = 0 To nu
            bx.Add(xa + (xb - xa) * k / nu)
        Next
        For Each p As G2dPunto In base
            bx.Add(p.x)
        Next
        For k As Integer = 0 To m_profilo.Numero - 1
            If m_profilo(k).x > xa AndAlso m_profilo(k).x < xb Then bx.Add(m_profilo(k).x)
        Next
        bx.Sort()
        Dim bordi As New List(Of Double) From {bx(0)}
        For Each x As Double In bx
            If x - bordi(bordi.Count - 1) > 0.000001 * (xb - xa) Then bordi.Add(x)
        Next
        bordi(bordi.Count - 1) = xb
        Dim ns As Integer = Math.Min(bordi.Count - 1, MAXSTI)
        Dim s As New StrisceSuperficie(ns)

        ' bordi in coordinate globali
        For k As Integer = 0 To ns
            s.xg(k) = bordi(k)
            s.ybg(k) = QuotaBase(base, cerchio, c, r, bordi(k))
            s.ytg(k) = If(k = 0 OrElse k = ns, s.ybg(k), Math.Max(s.ybg(k), QuotaSommita(bordi(k))))
        Next
        s.Corda = Math.Sqrt((xb - xa) ^ 2 + (base(base.Count - 1).y - base(0).y) ^ 2)
        For k As Integer = 0 To ns
            Dim yc As Double = base(0).y + (base(base.Count - 1).y - base(0).y) * (s.xg(k) - xa) / (xb - xa)
            s.Profondita = Math.Max(s.Profondita, yc - s.ybg(k))
        Next
        ' centro dei momenti: quello del cerchio, o del cerchio per gli estremi e il punto medio
        Dim o As G2dPunto = c
        If Not cerchio Then
            Dim pm As New G2dPunto(0.5 * (xa + xb), QuotaBase(base, False, c, 0, 0.5 * (xa + xb)))
            If Not CentroPerTrePunti(base(0), pm, base(base.Count - 1), o) Then
                o = New G2dPunto(0.5 * (xa + xb), 0.5 * (base(0).y + base(base.Count - 1).y) + s.Corda)
            End If
        End If
        s.Ox = v * o.x : s.Oy = o.y

        For kk As Integer = 0 To ns - 1
            ' indice della striscia nell'ordine del moto
            Dim i As Integer = If(v > 0, kk, ns - 1 - kk)
            Dim xl As Double = s.xg(kk), xr As Double = s.xg(kk + 1)
            Dim xm As Double = 0.5 * (xl + xr)
            s.b(i) = xr - xl
            Dim ybm As Double, xbm As Double = xm
            If cerchio Then
                ' base sull'arco: punto e tangente all'angolo medio, lunghezza dell'arco
                Dim tl As Double = Math.Atan2(s.ybg(kk) - c.y, xl - c.x), tr As Double = Math.Atan2(s.ybg(kk + 1) - c.y, xr - c.x)
                If tl > 0 Then tl -= 2 * Math.PI
                If tr > 0 Then tr -= 2 * Math.PI
                Dim tm As Double = 0.5 * (tl + tr)
                xbm = c.x + r * Math.Cos(tm)
                ybm = c.y + r * Math.Sin(tm)
                s.alfa(i) = -Math.Atan(v * (xbm - c.x) / Math.Max(0.000001, c.y - ybm))
                s.l(i) = r * Math.Abs(tr - tl)
            Else
                ybm = 0.5 * (s.ybg(kk) + s.ybg(kk + 1))
                s.alfa(i) = -Math.Atan(v * (s.ybg(kk + 1) - s.ybg(kk)) / s.b(i))
                s.l(i) = s.b(i) / Math.Cos(s.alfa(i))
            End If
            s.xm(i) = v * xbm
            s.xw(i) = v * xm
            s.ybm(i) = ybm
            Dim wc, yg As Double
            PesoColonna(xm, ybm, QuotaSommita(xm), wc, yg)
            s.W(i) = wc * s.b(i)
            s.yg(i) = yg
            s.Wy(i) = s.W(i)
            If gp_attsis Then
                s.Hs(i) = gp_kh * s.W(i)
                s.Wy(i) = s.W(i) * (1 - gp_kv)
            End If
            Dim gam, gsat, coe, tf As Double
            If Materiale(xbm, ybm + 0.0001, gam, gsat, coe, tf) Then
                s.c(i) = coe
                s.tf(i) = tf
            End If
            If gp_attfal Then s.U(i) = PressioneNeutra(xbm, ybm) * s.l(i)
        Next
        ' bordi nell'ordine del moto
        For kk As Integer = 0 To ns
            Dim k As Integer = If(v > 0, kk, ns - kk)
            s.xi(k) = v * s.xg(kk)
            s.ybi(k) = s.ybg(kk)
            s.yti(k) = s.ytg(kk)
            If m_polfal IsNot Nothing Then s.hwi(k) = Math.Max(0, Math.Min(QuotaFalda(s.xg(kk)), s.ytg(kk)) - s.ybg(kk))
        Next
        AggiungiAzioni(s, base, cerchio, c, r)
        Return s
    End Function

    ''' <summary>Centro del cerchio per tre punti; falso se allineati.</summary>
    Public Function CentroPerTrePunti(ByVal a As G2dPunto, ByVal b As G2dPunto, ByVal c As G2dPunto, ByRef o As G2dPunto) As Boolean
        Dim d As Double = 2 * (a.x * (b.y - c.y) + b.x * (c.y - a.y) + c.x * (a.y - b.y))
        If Math.Abs(d) < 0.000001 Then Return False
        Dim a2 As Double = a.x * a.x + a.y * a.y, b2 As Double = b.x * b.x + b.y * b.y, c2 As Double = c.x * c.x + c.y * c.y
        o = New G2dPunto((a2 * (b.y - c.y) + b2 * (c.y - a.y) + c2 * (a.y - b.y)) / d, (a2 * (c.x - b.x) + b2 * (a.x - c.x) + c2 * (b.x - a.x)) / d)
        Return True
    End Function

    ' Aggiunge alla striscia che contiene l'ascissa globale x la forza (fx, fy) applicata in (px, py).
    Private Sub AggiungiForza(ByVal s As StrisceSuperficie, ByVal fx As Double, ByVal fy As Double, ByVal px As Double, ByVal py As Double)
        If px < s.xg(0) OrElse px > s.xg(s.n) Then Exit Sub
        Dim kk As Integer = 0
        Do While kk < s.n - 1 AndAlso px > s.xg(kk + 1)
            kk += 1
        Loop
        Dim i As Integer = If(gp_verso > 0, kk, s.n - 1 - kk)
        Dim fxl As Double = gp_verso * fx, pxl As Double = gp_verso * px
        s.Dx(i) += fxl
        s.Dy(i) += fy
        s.MD(i) += (pxl - s.Ox) * fy - (py - s.Oy) * fxl
    End Sub

    ''' <summary>Carichi, tiranti, palificate e rinforzi delle terre rinforzate agenti sulle strisce.</summary>
    Private Sub AggiungiAzioni(ByVal s As StrisceSuperficie, ByVal base As List(Of G2dPunto), ByVal cerchio As Boolean, ByVal c As G2dPunto, ByVal r As Double)
        Dim v As Integer = gp_verso
        If gp_attcar Then
            For k As Integer = 0 To gp_numcar - 1
                If Not gp_caratt(k) Then Continue For
                Dim gq As Double = GammaQ(gp_durcar(k))
                If gp_tipcar(k) = 0 Then
                    AggiungiCarico(s, k, gp_xinizi(k), gq * gp_qinizi(k))
                Else
                    Dim x0 As Double = Math.Min(gp_xinizi(k), gp_xfinal(k)), x1 As Double = Math.Max(gp_xinizi(k), gp_xfinal(k))
                    If x1 <= x0 Then Continue For
                    For kk As Integer = 0 To s.n - 1
                        Dim a As Double = Math.Max(x0, s.xg(kk)), bb As Double = Math.Min(x1, s.xg(kk + 1))
                        If bb <= a Then Continue For
                        Dim qa As Double = gp_qinizi(k) + (gp_qfinal(k) - gp_qinizi(k)) * (a - x0) / (x1 - x0)
                        Dim qb As Double = gp_qinizi(k) + (gp_qfinal(k) - gp_qinizi(k)) * (bb - x0) / (x1 - x0)
                        AggiungiCarico(s, k, 0.5 * (a + bb), gq * 0.5 * (qa + qb) * (bb - a))
                    Next
                End If
            Next
        End If
        If Not gp_attint Then Exit Sub
        ' tiranti: il tiro (al più la resistenza del bulbo oltre la superficie) trattiene la massa
        For k As Integer = 0 To gp_ntir - 1
            Dim t As Integer = gp_puntir(k)
            Dim h As New G2dPunto(gp_xtir(k), gp_ytir(k))
            If h.x < s.xg(0) OrElse h.x > s.xg(s.n) OrElse h.y < QuotaBase(base, cerchio, c, r, h.x) Then Continue For
            Dim th As Double = gp_tirinc(t) * Math.PI / 180
            Dim d As New G2dVettore(-v * Math.Cos(th), -Math.Sin(th))
            Dim lt As Double = gp_tirlib(t) + gp_tirbul(t)
            Dim sx As Double = IncontroBase(s, h, New G2dPunto(h, d, lt))
            If sx < 0 Then Continue For
            Dim lb As Double = Math.Max(0, Math.Min(gp_tirbul(t), lt - Math.Max(sx * lt, gp_tirlib(t))))
            Dim f As Double = Math.Min(gp_tirtir(t), Math.PI * gp_tirdia(t) * lb * gp_tiradr(t)) / Math.Max(gp_tirint(t), 0.01)
            Dim p As New G2dPunto(h, d, sx * lt)
            AggiungiForza(s, f * d.u, f * d.v, p.x, p.y)
        Next
        ' palificate: la resistenza del palo alla quota di intersezione, contro il moto
        For k As Integer = 0 To gp_npal - 1
            Dim t As Integer = gp_punpal(k)
            If gp_xpal(k) <= s.xg(0) OrElse gp_xpal(k) >= s.xg(s.n) Then Continue For
            Dim yb As Double = QuotaBase(base, cerchio, c, r, gp_xpal(k))
            Dim zs As Double = gp_ypal(k) - yb
            If zs <= 0 OrElse zs >= gp_pallun(t) Then Continue For
            Dim f As Double = ResistenzaPaloAltezza(t, zs, gp_ypal(k)) / Math.Max(gp_palint(t), 0.01)
            AggiungiForza(s, -v * f, 0, gp_xpal(k), yb)
        Next
        ' terre rinforzate: ogni rinforzo tagliato dalla superficie, per la resistenza a trazione
        ' o allo sfilamento del tratto stabile
        For k As Integer = 0 To gp_nter - 1
            If Not ControllaTerraRinforzata(k) Then Continue For
            Dim t As Integer = gp_punter(k)
            Dim nl As Integer = Math.Max(1, gp_ternli(t))
            Dim xe As Double = gp_xter(k) - v * gp_terlar(t)
            For j As Integer = 1 To nl
                Dim yr As Double = gp_yter(k) - (j - 0.5) * gp_teralt(t) / nl
                Dim sx As Double = IncontroBase(s, New G2dPunto(gp_xter(k), yr), New G2dPunto(xe, yr))
                If sx < 0 Then Continue For
                Dim xr As Double = gp_xter(k) + sx * (xe - gp_xter(k))
                ' tratto stabile: quello sotto la superficie
                Dim le As Double = If(QuotaBase(base, cerchio, c, r, xr - v * 0.01) > yr, Math.Abs(xr - xe), Math.Abs(gp_xter(k) - xr))
                Dim sv As Double = gp_tergam(t) * Math.Max(0, TrovaySuperiore(xr) - yr)
                Dim f As Double = Math.Min(gp_terres(t), 2 * sv * Math.Tan(gp_terfia(t) * Math.PI / 180) * 0.8 * le)
                AggiungiForza(s, -v * f, 0, xr, yr)
            Next
        Next
    End Sub

    ' Carico k di intensità f [kN/m] applicato in x sul terreno, nella sua direzione.
    Private Sub AggiungiCarico(ByVal s As StrisceSuperficie, ByVal k As Integer, ByVal x As Double, ByVal f As Double)
        Dim y As Double = TrovaySuperiore(x)
        If Double.IsInfinity(y) Then Exit Sub
        Dim fx As Double = 0, fy As Double = -f
        Select Case gp_dircar(k)
            Case DirezCarico.normale
                Dim pd As Double = (TrovaySuperiore(x + 0.01) - TrovaySuperiore(x - 0.01)) / 0.02
                If Double.IsInfinity(pd) OrElse Double.IsNaN(pd) Then pd = 0
                fx = f * pd / Math.Sqrt(1 + pd * pd)
                fy = -f / Math.Sqrt(1 + pd * pd)
            Case DirezCarico.inclinato
                fx = gp_verso * f * Math.Sin(gp_inccar(k) * Math.PI / 180)
                fy = -f * Math.Cos(gp_inccar(k) * Math.PI / 180)
        End Select
        AggiungiForza(s, fx, fy, x, y)
    End Sub

    ''' <summary>
    ''' Primo incontro del segmento p0-p1 con la base delle strisce, come frazione del segmento;
    ''' -1 se non la incontra.
    ''' </summary>
    Private Function IncontroBase(ByVal s As StrisceSuperficie, ByVal p0 As G2dPunto, ByVal p1 As G2dPunto) As Double
        Dim tmin As Double = -1
        For k As Integer = 0 To s.n - 1
            Dim t, u As Double
            If IntersezioneSegmenti(p0, p1, New G2dPunto(s.xg(k), s.ybg(k)), New G2dPunto(s.xg(k + 1), s.ybg(k + 1)), t, u) Then
                If tmin < 0 OrElse t < tmin Then tmin = t
            End If
        Next
        Return tmin
    End Function
#End Region

End Module

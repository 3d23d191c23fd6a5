Imports MideVan

'-----------------------------------------------------------
' Disegno della sezione, delle superfici e dei risultati
'-----------------------------------------------------------
Partial Module ModuloDisegni

#Region "Sezione"
    ''' <summary>Disegna la sezione del pendio: strati, falda, carichi, interventi e assi, secondo le opzioni.</summary>
    Public Sub DisegnaTutto(ByVal dis As ICadDisegno, ByVal dop As OpzioniDisegnoPendio)
        ' CadCreaLayer runs before any layer is activated by name, as it also does at the start of
        ' DisegnaColoriSuperfici, DisegnaScalaColori and ColoraMagliaCentri; the later Attiva
        ' calls pick layers by the same names.
        CadCreaLayer(dis)
        If dop.DisegnaOrigineAssi Then
            dis.Livelli.Attiva("Assi")
            DisegnaAssi(dis)
        End If
        If dop.DisegnaAssiLimiti Then DisegnaAssiLimiti(dis)
        DisegnaStrati(dis)
        ' Vertex labels for strata 0 to gp_numstra - 1 are drawn only when there is at least one
        ' stratum and at least one of the three label options is set. The labels go to the "Info"
        ' layer.
        If gp_numstra > 0 AndAlso (dop.DisegnaStratiNome OrElse dop.DisegnaStratiVerticiIndice OrElse dop.DisegnaStratiVerticiCoord) Then
            dis.Livelli.Attiva("Info")
            DisegnaNumeriVertici(dis, 0, gp_numstra - 1, dop.DisegnaStratiNome, dop.DisegnaStratiVerticiIndice, dop.DisegnaStratiVerticiCoord)
        End If
        If dop.DisegnaStratiVertici AndAlso gp_numstra > 0 Then
            dis.Livelli.Attiva("Info")
            DisegnaVertici(dis, 0, gp_numstra - 1)
        End If
        ' DisegnaFalda activates "Falda" itself and may return early. "Info" is activated after
        ' it, so the water-table vertices and labels go to "Info" even when the polygon is not
        ' drawn.
        DisegnaFalda(dis)
        dis.Livelli.Attiva("Info")
        DisegnaVerticiFalda(dis, dop.DisegnaFaldaVertici)
        DisegnaNumeroVerticiFalda(dis, dop.DisegnaFaldaNome, dop.DisegnaFaldaVerticiIndice, dop.DisegnaFaldaVerticiCoord)
        ' DisegnaInterventi switches among its own layers, so "Carichi" must be activated again
        ' afterwards, before the loads are drawn.
        DisegnaInterventi(dis)
        dis.Livelli.Attiva("Carichi")
        For k As Integer = 0 To gp_numcar - 1
            If Not gp_caratt(k) Then Continue For
            Dim p0 As New G2dPunto(gp_xinizi(k), gp_yinizi(k))
            Dim p1 As New G2dPunto(gp_xfinal(k), gp_yfinal(k))
            ' For type 1, the points from TrovaPuntiSuperiori are placed in order between the two
            ' endpoints. Each consecutive pair is then drawn as its own tratto j. If two points
            ' come back, pp holds four points and the load is drawn as tratti 0, 1 and 2.
            If gp_tipcar(k) = 1 Then
                Dim pun As G2dInsPunti = TrovaPuntiSuperiori(p0.x, p0.y, p1.x, p1.y)
                Dim pp As New List(Of G2dPunto) From {p0}
                For j As Integer = 0 To pun.Numero - 1
                    pp.Add(pun(j))
                Next
                pp.Add(p1)
                For j As Integer = 0 To pp.Count - 2
                    DisegnaCarico(dis, k, pp(j), pp(j + 1), j)
                Next
            Else
                ' Any other load type is drawn as a concentrated load: p0 is passed twice, so
                ' DisegnaCarico draws a single stem and a single arrow.
                DisegnaCarico(dis, k, p0, p0, 0)
            End If
        Next
        ' Leaves "Strati" as the active layer when drawing ends.
        dis.Livelli.Attiva("Strati")
    End Sub

    ' Rettangolo dei limiti del pendio.
    Private Sub DisegnaAssiLimiti(ByVal dis As ICadDisegno)
        dis.Livelli.Attiva("Assi")
        Dim pol As New G2dPoligono
        ' Corners are added counter-clockwise. The Mod 4 in the loop below joins corner 3 back to
        ' corner 0, which closes the rectangle.
        pol.Aggiungi(gp_minx, gp_miny) : pol.Aggiungi(gp_maxx, gp_miny)
        pol.Aggiungi(gp_maxx, gp_maxy) : pol.Aggiungi(gp_minx, gp_maxy)
        dis.Stili.AttivaStileRetino(0)
        For j As Integer = 0 To 3
            dis.AggiungiSegmento(pol(j), pol((j + 1) Mod 4), "", Color.LightGray)
        Next
    End Sub

    ''' <summary>Poligoni degli strati, riempiti del colore del loro terreno.</summary>
    Public Sub DisegnaStrati(ByVal dis As ICadDisegno)
        dis.Livelli.Attiva("Strati")
        For i As Integer = 0 To gp_numstra - 1
            ' Each stratum gets its own new hatch style because each fill colour is different.
            ' FromArgb(110, colour) keeps the terrain's RGB and sets alpha to 110 of 255, so the
            ' fill is partly transparent over the drawing beneath it.
            Dim ret As CadStileRetino = dis.Stili.AggiungiStileRetino(True)
            ret.UsaRiempimento = True
            ret.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            ret.Riempimento.Colore = Color.FromArgb(110, gp_colore(gp_terstr(i)))
            ' Every item carries a pipe-delimited "|key=value|" info string. Here it holds the
            ' stratum index, and all the drawing methods in this module use the same format.
            dis.AggiungiPoligono(CreaPoligonoDelloStrato(i), String.Format("|tipo=strato|indice={0}|", i), Color.Black, -1, ret.Indice)
        Next
        ' Restores hatch style 0 after the per-stratum styles, as the other filled drawings in
        ' this module also do.
        dis.Stili.AttivaStileRetino(0)
    End Sub

    ''' <summary>Poligono della falda, azzurro.</summary>
    Public Sub DisegnaFalda(ByVal dis As ICadDisegno)
        dis.Livelli.Attiva("Falda")
        ' Fewer than three points cannot form a polygon. The layer has still been activated, but
        ' nothing is drawn on it.
        If gp_npfalda < 3 Then Exit Sub
        Dim ret As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
        ret.UsaRiempimento = True
        ret.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        ' The fill uses the same blue as the outline but at alpha 70, while the outline is opaque.
        ret.Riempimento.Colore = Color.FromArgb(70, 1, 53, 226)
        dis.AggiungiPoligono(CreaPoligonoDellaFalda(), "|tipo=falda|", Color.FromArgb(255, 1, 53, 226), -1, ret.Indice)
    End Sub

    ''' <summary>
    ''' Tratto j del carico ind tra p0 e p1 (uguali per il carico concentrato): diagramma del
    ''' carico sopra il terreno e frecce verso il terreno.
    ''' </summary>
    Public Sub DisegnaCarico(ByVal dis As ICadDisegno, ByVal ind As Integer, ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal j As Integer)
        Dim xmin, ymin, xmax, ymax As Double
        CalcolaLimiti(xmin, ymin, xmax, ymax)
        ' alt is one twenty-fifth of the larger extent of the section. With extents of 50 by 20,
        ' alt is 2. It sets the height of the diagram, is passed to DisegnaFrecciaCarico for the
        ' arrows, and sets the spacing of the arrows.
        Dim alt As Double = Math.Max(xmax - xmin, ymax - ymin) / 25
        Dim info As String = String.Format("|tipo=carico|indice={0}|tratto={1}|", ind, j)
        Dim ang As Double = 0
        ' Only inclined loads turn the arrows. The angle is converted from degrees to radians, and
        ' its sign is flipped by gp_verso. Any other direction leaves ang at 0, so the arrows are
        ' vertical.
        If gp_dircar(ind) = DirezCarico.inclinato Then ang = gp_verso * gp_inccar(ind) * Math.PI / 180
        Dim pa As New G2dPunto(p0.x, p0.y + alt), pb As New G2dPunto(p1.x, p1.y + alt)
        ' The diagram is always raised vertically by alt, whatever the load direction. A
        ' concentrated load (p0 = p1) draws only one stem. A distributed tratto draws a top line
        ' plus the two end verticals.
        If p0 = p1 Then
            dis.AggiungiSegmento(pa, p0, info, gp_colcar(ind))
        Else
            dis.AggiungiSegmento(pa, pb, info, gp_colcar(ind))
            dis.AggiungiSegmento(p0, pa, info, gp_colcar(ind))
            dis.AggiungiSegmento(p1, pb, info, gp_colcar(ind))
        End If
        ' The arrow count is the tratto length divided by alt, rounded by CInt (banker's
        ' rounding), plus one, with a minimum of two. A length of 7 with alt 2 gives 3.5, which
        ' rounds to 4, so 5 arrows are drawn.
        Dim na As Integer = If(p0 = p1, 1, Math.Max(2, CInt(Math.Sqrt(G2d.DistanzaPuntoPunto2(p0, p1)) / alt) + 1))
        For k As Integer = 0 To na - 1
            ' t runs evenly from 0 to 1, which puts arrows at both ends. The na = 1 case avoids
            ' dividing by zero.
            Dim t As Double = If(na = 1, 0, k / (na - 1))
            ' The arrow angle is vertical (pi/2) plus the inclination. The cast means the drawing
            ' object passed in must also implement ICadBlocco, or an InvalidCastException is
            ' thrown.
            DisegnaFrecciaCarico(p0.x + t * (p1.x - p0.x), p0.y + t * (p1.y - p0.y), alt, Math.PI / 2 + ang, ind, CType(dis, ICadBlocco))
        Next
    End Sub

    ''' <summary>Muri, gradonature, tiranti, terre rinforzate, palificate e rinterri posti sulla sezione.</summary>
    Public Sub DisegnaInterventi(ByVal dis As ICadDisegno)
        dis.Livelli.Attiva("Muri")
        For i As Integer = 0 To gp_nmur - 1
            ' Each kind of intervention goes to its own layer and is tagged with its instance
            ' index i.
            dis.AggiungiPoligono(PoligonoMuro(i), String.Format("|tipo=muro|indice={0}|", i), Color.DimGray)
        Next
        dis.Livelli.Attiva("Gradoni")
        For i As Integer = 0 To gp_ngra - 1
            dis.AggiungiPoligono(PoligonoGradonatura(i), String.Format("|tipo=gradonatura|indice={0}|", i), Color.SaddleBrown)
        Next
        dis.Livelli.Attiva("Rinterri")
        For i As Integer = 0 To gp_nrin - 1
            dis.AggiungiPoligono(PoligonoRinterro(i), String.Format("|tipo=rinterro|indice={0}|", i), Color.Olive)
        Next
        dis.Livelli.Attiva("Terre")
        For i As Integer = 0 To gp_nter - 1
            ' Instance data (gp_xter, gp_yter) is indexed by i. Type data (height, width, layer
            ' count) is indexed by the type t that the instance points to.
            Dim t As Integer = gp_punter(i)
            dis.AggiungiPoligono(PoligonoTerraRinforzata(i), String.Format("|tipo=terrarinf|indice={0}|", i), Color.DarkGreen)
            ' Math.Max draws at least one reinforcement line even when the stored count is zero or
            ' negative.
            Dim nl As Integer = Math.Max(1, gp_ternli(t))
            For j As Integer = 1 To nl
                ' Lines sit at the mid-heights of nl equal bands below the top gp_yter(i). For a
                ' height of 3 and nl = 3 they fall at 0.5, 1.5 and 2.5 below the top.
                Dim yr As Double = gp_yter(i) - (j - 0.5) * gp_teralt(t) / nl
                ' The lines run from gp_xter(i) a distance gp_terlar(t) toward -gp_verso, so the
                ' sign of gp_verso decides which side they extend to.
                dis.AggiungiSegmento(New G2dPunto(gp_xter(i), yr), New G2dPunto(gp_xter(i) - gp_verso * gp_terlar(t), yr), _
                                     String.Format("|tipo=terrarinf|indice={0}|", i), Color.DarkGreen)
            Next
        Next
        dis.Livelli.Attiva("Tiranti")
        For i As Integer = 0 To gp_ntir - 1
            Dim t As Integer = gp_puntir(i)
            Dim th As Double = gp_tirinc(t) * Math.PI / 180
            ' d has unit length because it is built from cos and sin. For positive inclinations it
            ' points downward, and horizontally against gp_verso.
            Dim d As New G2dVettore(-gp_verso * Math.Cos(th), -Math.Sin(th))
            Dim h As New G2dPunto(gp_xtir(i), gp_ytir(i))
            Dim info As String = String.Format("|tipo=tirante|indice={0}|", i)
            ' The anchor is drawn as two collinear pieces from the head h along d. The free length
            ' gp_tirlib is drawn in black, then the bonded length gp_tirbul continues from its end
            ' in red.
            dis.AggiungiSegmento(h, New G2dPunto(h, d, gp_tirlib(t)), info, Color.Black)
            dis.AggiungiSegmento(New G2dPunto(h, d, gp_tirlib(t)), New G2dPunto(h, d, gp_tirlib(t) + gp_tirbul(t)), info, Color.Red)
            ' The head circle has a fixed radius of 0.2 in drawing units, independent of the
            ' section size.
            dis.AggiungiCerchio(h, 0.2, info, Color.Black)
        Next
        dis.Livelli.Attiva("Paratie")
        For i As Integer = 0 To gp_npal - 1
            Dim t As Integer = gp_punpal(i)
            Dim info As String = String.Format("|tipo=palificata|indice={0}|", i)
            ' A pile is drawn as its axis plus two side lines half a diameter to either side, each
            ' running gp_pallun(t) down from the head.
            dis.AggiungiSegmento(New G2dPunto(gp_xpal(i), gp_ypal(i)), New G2dPunto(gp_xpal(i), gp_ypal(i) - gp_pallun(t)), info, Color.Black)
            dis.AggiungiSegmento(New G2dPunto(gp_xpal(i) + gp_paldia(t) / 2, gp_ypal(i)), New G2dPunto(gp_xpal(i) + gp_paldia(t) / 2, gp_ypal(i) - gp_pallun(t)), info, Color.Black)
            dis.AggiungiSegmento(New G2dPunto(gp_xpal(i) - gp_paldia(t) / 2, gp_ypal(i)), New G2dPunto(gp_xpal(i) - gp_paldia(t) / 2, gp_ypal(i) - gp_pallun(t)), info, Color.Black)
        Next
    End Sub

    ''' <summary>Tipo di tirante t disegnato con la testa in (x, y), per le immagini della relazione.</summary>
    Public Sub DisegnaTipoTirante(ByVal t As Integer, ByVal x As Double, ByVal y As Double, ByVal dis As ICadDisegno)
        ' Unlike the section drawing, no gp_verso factor is applied, so this sample anchor always
        ' slopes toward negative x.
        Dim th As Double = gp_tirinc(t) * Math.PI / 180
        Dim d As New G2dVettore(-Math.Cos(th), -Math.Sin(th))
        Dim h As New G2dPunto(x, y)
        dis.AggiungiSegmento(h, New G2dPunto(h, d, gp_tirlib(t)), "", Color.Black)
        Dim pb As New G2dPunto(h, d, gp_tirlib(t))
        ' n is d turned 90 degrees and scaled to half the diameter. Offsetting by +n and -n turns
        ' the bonded length into a rectangle as wide as the diameter, with corners in order along
        ' one side and back along the other.
        Dim n As G2dVettore = d.Ruotato90a() * (gp_tirdia(t) / 2)
        Dim pol As New G2dPoligono
        pol.Aggiungi(pb + n) : pol.Aggiungi(New G2dPunto(pb, d, gp_tirbul(t)) + n)
        pol.Aggiungi(New G2dPunto(pb, d, gp_tirbul(t)) - n) : pol.Aggiungi(pb - n)
        dis.AggiungiPoligono(pol, "", Color.Red)
        dis.AggiungiTesto(h, String.Format("L = {0:N2} + {1:N2} m", gp_tirlib(t), gp_tirbul(t)), 0, G2d.Allineamento.SopraSinistra, "", Color.Black)
    End Sub

    Public Sub DisegnaTipoTerraRinf(ByVal t As Integer, ByVal x As Double, ByVal y As Double, ByVal dis As ICadDisegno)
        Dim pol As New G2dPoligono
        ' The sample rectangle is drawn upward from (x, y), whereas in the section the block hangs
        ' below its reference point.
        pol.Aggiungi(x, y) : pol.Aggiungi(x + gp_terlar(t), y) : pol.Aggiungi(x + gp_terlar(t), y + gp_teralt(t)) : pol.Aggiungi(x, y + gp_teralt(t))
        dis.AggiungiPoligono(pol, "", Color.DarkGreen)
        Dim nl As Integer = Math.Max(1, gp_ternli(t))
        For j As Integer = 1 To nl
            ' Mid-heights are measured upward from y here: a height of 3 with nl = 3 gives lines
            ' at y + 0.5, y + 1.5 and y + 2.5.
            Dim yr As Double = y + (j - 0.5) * gp_teralt(t) / nl
            dis.AggiungiSegmento(New G2dPunto(x, yr), New G2dPunto(x + gp_terlar(t), yr), "", Color.DarkGreen)
        Next
    End Sub

    Public Sub DisegnaTipoMuro(ByVal t As Integer, ByVal x As Double, ByVal y As Double, ByVal dis As ICadDisegno)
        Dim pol As New G2dPoligono
        ' A trapezoid with a vertical back at x: base width gp_murbas at the bottom and top width
        ' gp_murtes at height gp_muralt.
        pol.Aggiungi(x, y) : pol.Aggiungi(x + gp_murbas(t), y) : pol.Aggiungi(x + gp_murtes(t), y + gp_muralt(t)) : pol.Aggiungi(x, y + gp_muralt(t))
        dis.AggiungiPoligono(pol, "", Color.DimGray)
    End Sub

    Public Sub DisegnaTipoGradone(ByVal t As Integer, ByVal x As Double, ByVal y As Double, ByVal dis As ICadDisegno)
        Dim p As New G2dPunto(x, y)
        ' Math.Max draws at least one step. Each step adds a horizontal tread gp_grapda and then a
        ' vertical riser gp_graalz, and the next step starts from the riser's top. Three steps
        ' with tread 1 and riser 0.5 end at (x + 3, y + 1.5).
        For k As Integer = 1 To Math.Max(1, gp_granum(t))
            Dim q As New G2dPunto(p.x + gp_grapda(t), p.y)
            Dim r As New G2dPunto(q.x, q.y + gp_graalz(t))
            dis.AggiungiSegmento(p, q, "", Color.SaddleBrown)
            dis.AggiungiSegmento(q, r, "", Color.SaddleBrown)
            p = r
        Next
    End Sub

    Public Sub DisegnaTipoPalificata(ByVal t As Integer, ByVal x As Double, ByVal y As Double, ByVal dis As ICadDisegno)
        For Each dx As Double In New Double() {-gp_paldia(t) / 2, gp_paldia(t) / 2}
            dis.AggiungiSegmento(New G2dPunto(x + dx, y), New G2dPunto(x + dx, y - gp_pallun(t)), "", Color.Black)
        Next
        ' The bottom segment joins the two side lines, so the sample pile is drawn as an
        ' open-topped outline with its label at the head.
        dis.AggiungiSegmento(New G2dPunto(x - gp_paldia(t) / 2, y - gp_pallun(t)), New G2dPunto(x + gp_paldia(t) / 2, y - gp_pallun(t)), "", Color.Black)
        dis.AggiungiTesto(New G2dPunto(x, y), String.Format("L = {0:N2} m, i = {1:N2} m", gp_pallun(t), gp_palint(t)), 0, G2d.Allineamento.SopraDestra, "", Color.Black)
    End Sub

    Public Sub DisegnaTipoRinterro(ByVal t As Integer, ByVal x As Double, ByVal y As Double, ByVal dis As ICadDisegno)
        ' sc is the horizontal run of each side slope. The slope angle is clamped to at least 1
        ' degree so that Tan never returns 0. A height of 2 at 45 degrees gives sc = 2, so the
        ' base is the crest width plus 4.
        Dim sc As Double = gp_rinalt(t) / Math.Tan(Math.Max(1, gp_rinsca(t)) * Math.PI / 180)
        Dim pol As New G2dPoligono
        ' The trapezoid has its base centred on x and widened by sc on each side, and its crest
        ' gp_rinlar wide at height gp_rinalt.
        pol.Aggiungi(x - gp_rinlar(t) / 2 - sc, y) : pol.Aggiungi(x + gp_rinlar(t) / 2 + sc, y)
        pol.Aggiungi(x + gp_rinlar(t) / 2, y + gp_rinalt(t)) : pol.Aggiungi(x - gp_rinlar(t) / 2, y + gp_rinalt(t))
        dis.AggiungiPoligono(pol, "", Color.Olive)
    End Sub
#End Region

#Region "Superfici"
    ''' <summary>Tutte le superfici generate: gli archi dei centri o le superfici generiche.</summary>
    Public Sub DisegnaSuperfici(ByVal dis As ICadDisegno)
        ' In the circular case the "Superfici" layer is cleared here and filled centre by centre
        ' by DisegnaCerchi. In the other case DisegnaSuperficiGenriche clears the layer and also
        ' makes it visible.
        If gp_suprot = SuperficiRottura.circolare Then
            dis.Livelli.Attiva("Superfici")
            dis.SvuotaLivelloAttivo()
            For i As Integer = 0 To gp_ncentri - 1
                DisegnaCerchi(dis, i)
            Next
        Else
            DisegnaSuperficiGenriche(dis)
        End If
    End Sub

    ''' <summary>Superfici generiche generate.</summary>
    Public Sub DisegnaSuperficiGenriche(ByVal dis As ICadDisegno)
        dis.Livelli.Attiva("Superfici")
        dis.Livelli.StatoVisibile("Superfici") = True
        dis.SvuotaLivelloAttivo()
        For k As Integer = 0 To gp_nsuper - 1
            DisegnaSupGen(dis, k, gp_col_superfi, False)
        Next
    End Sub

    ''' <summary>Superficie generica isup; con evidenzia più spessa.</summary>
    Public Sub DisegnaSupGen(ByVal dis As ICadDisegno, ByVal isup As Integer, ByVal col As Color, ByVal evidenzia As Boolean)
        ' A new line style is added on every call. Highlighted surfaces take the gp_spe_scritic
        ' thickness and the others take gp_spe_superfi.
        Dim st As CadStileTratto = dis.Stili.AggiungiStileTratto(If(evidenzia, gp_spe_scritic, gp_spe_superfi))
        Dim pl As New G2dPolilinea
        For i As Integer = 0 To gp_numpunt(isup) - 1
            pl.Aggiungi(gp_xspunto(i, isup), gp_yspunto(i, isup))
        Next
        ' A polyline needs at least two vertices, so a surface with fewer points is skipped.
        If pl.NumVertici >= 2 Then dis.AggiungiPolilinea(pl, String.Format("|tipo=superficie|indice={0}|", isup), col, st.Indice)
    End Sub

    ''' <summary>Arco della superficie isup del centro icen.</summary>
    Public Sub DisegnaArco(ByVal dis As ICadDisegno, ByVal icen As Integer, ByVal isup As Integer, ByVal col As Color)
        dis.Livelli.Attiva("Arco")
        ' The "Arco" layer is cleared on each call, so only the last arc requested stays on it.
        dis.SvuotaLivelloAttivo()
        dis.Livelli.StatoVisibile("Arco") = True
        dis.Stili.AggiungiStileTratto(gp_spe_scritic)
        ' The arc passes through three stored points, indexed (surface, centre): the min, med and
        ' max points.
        dis.AggiungiArco(New G2dPunto(gp_xpmin(isup, icen), gp_ypmin(isup, icen)), New G2dPunto(gp_xpmed(isup, icen), gp_ypmed(isup, icen)), _
                         New G2dPunto(gp_xpmax(isup, icen), gp_ypmax(isup, icen)), String.Format("|tipo=superficie|centro={0}|indice={1}|", icen, isup), col)
    End Sub

    ''' <summary>Centro icen evidenziato.</summary>
    Public Sub DisegnaCentro(ByVal dis As ICadDisegno, ByVal icen As Integer, ByVal col As Color)
        dis.Livelli.Attiva("Centro")
        dis.SvuotaLivelloAttivo()
        dis.Livelli.StatoVisibile("Centro") = True
        Dim xmin, ymin, xmax, ymax As Double
        CalcolaLimiti(xmin, ymin, xmax, ymax)
        ' The centre marker's radius is one hundred-fiftieth of the larger extent of the section.
        dis.AggiungiCerchio(New G2dPunto(gp_xcentro(icen), gp_ycentro(icen)), Math.Max(xmax - xmin, ymax - ymin) / 150, String.Format("|tipo=centro|indice={0}|", icen), col)
    End Sub

    ''' <summary>Raggi della prima e dell'ultima superficie del centro icen.</summary>
    Public Sub DisegnaRaggi(ByVal dis As ICadDisegno, ByVal icen As Integer)
        dis.Livelli.Attiva("Raggi")
        dis.SvuotaLivelloAttivo()
        dis.Livelli.StatoVisibile("Raggi") = True
        ' With no surfaces the layer is left cleared and empty.
        If gp_numsup(icen) <= 0 Then Exit Sub
        Dim c As New G2dPunto(gp_xcentro(icen), gp_ycentro(icen))
        ' Only the first and last surfaces are drawn. When there is a single surface, both indices
        ' are 0 and it is drawn twice.
        For Each k As Integer In New Integer() {0, gp_numsup(icen) - 1}
            dis.AggiungiSegmento(c, New G2dPunto(gp_xpmin(k, icen), gp_ypmin(k, icen)), "", Color.Black)
            dis.AggiungiSegmento(c, New G2dPunto(gp_xpmax(k, icen), gp_ypmax(k, icen)), "", Color.Black)
            dis.AggiungiArco(New G2dPunto(gp_xpmin(k, icen), gp_ypmin(k, icen)), New G2dPunto(gp_xpmed(k, icen), gp_ypmed(k, icen)), _
                             New G2dPunto(gp_xpmax(k, icen), gp_ypmax(k, icen)), "", Color.Black)
        Next
    End Sub

    ''' <summary>Punti per cui passano le superfici circolari (uno o due).</summary>
    Public Sub DisegnaPunti(ByVal dis As ICadDisegno)
        dis.Livelli.Attiva("Punti")
        dis.SvuotaLivelloAttivo()
        dis.AggiungiCerchio(New G2dPunto(gp_x1punt, gp_y1punt), 0.3, "", Color.Red)
        ' The second point is drawn only for the two-point method.
        If gp_supcir = SuperficiCircolari.perduepunti Then dis.AggiungiCerchio(New G2dPunto(gp_x2punt, gp_y2punt), 0.3, "", Color.Red)
    End Sub

    ''' <summary>Strisce dell'ultima superficie calcolata come poligoni.</summary>
    Public Sub DisegnaVerticiStriscia(ByVal dis As ICadDisegno, ByVal col As Color)
        dis.Livelli.Attiva("Strisce")
        dis.SvuotaLivelloAttivo()
        dis.Livelli.StatoVisibile("Strisce") = True
        ' gp_numpal points bound gp_numpal - 1 strips, and fewer than two points draw nothing.
        ' Strip k joins points k and k + 1 at the gp_ypalet heights and at the gp_ysupal heights.
        For k As Integer = 0 To gp_numpal - 2
            Dim pol As New G2dPoligono
            pol.Aggiungi(gp_xpalet(k), gp_ypalet(k)) : pol.Aggiungi(gp_xpalet(k + 1), gp_ypalet(k + 1))
            pol.Aggiungi(gp_xpalet(k + 1), gp_ysupal(k + 1)) : pol.Aggiungi(gp_xpalet(k), gp_ysupal(k))
            dis.AggiungiPoligono(pol, String.Format("|tipo=striscia|indice={0}|", k), col)
        Next
    End Sub
#End Region

#Region "Risultati"
    ' Fattore della superficie (isup, icen) del metodo; FS_NONCALCOLATO quando non c'è.
    Private Function FsSuperficie(ByVal m As MetodiStrisce, ByVal isup As Integer, ByVal icen As Integer) As Double
        ' FattoriMetodo(m) is indexed (surface, centre). A value of 0 or less is mapped to
        ' FS_NONCALCOLATO, so callers skip it with the test f >= FS_NONCALCOLATO.
        Dim f As Double = FattoriMetodo(m)(isup, icen)
        Return If(f > 0, f, FS_NONCALCOLATO)
    End Function

    ' Intervallo dei fattori calcolati del metodo (per la scala dei colori).
    Private Sub IntervalloFs(ByVal m As MetodiStrisce, ByRef fmin As Double, ByRef fmax As Double)
        fmin = Double.MaxValue : fmax = Double.MinValue
        ' Generic surfaces are treated as a single pseudo-centre 0 holding gp_nsuper surfaces.
        ' DisegnaColoriSuperfici loops the same way, so the range matches what it draws.
        Dim nc As Integer = If(gp_suprot = SuperficiRottura.circolare, gp_ncentri, 1)
        For c As Integer = 0 To nc - 1
            Dim ns As Integer = If(gp_suprot = SuperficiRottura.circolare, gp_numsup(c), gp_nsuper)
            For k As Integer = 0 To ns - 1
                Dim f As Double = FsSuperficie(m, k, c)
                If f >= FS_NONCALCOLATO Then Continue For
                fmin = Math.Min(fmin, f) : fmax = Math.Max(fmax, f)
            Next
        Next
        ' If nothing is computed, fmin stays at MaxValue, above fmax, and the scale falls back to
        ' 0 to 1.
        If fmin > fmax Then fmin = 0 : fmax = 1
        ' A minimum span of 0.001 keeps ColoreFs from dividing by zero when all the factors are
        ' equal.
        If fmax - fmin < 0.001 Then fmax = fmin + 0.001
    End Sub

    ''' <summary>Colore del fattore f nella scala da fmin (rosso) a fmax (blu).</summary>
    Public Function ColoreFs(ByVal f As Double, ByVal fmin As Double, ByVal fmax As Double) As Color
        ' t is the normalized factor, clamped to the range 0 to 1. Below 0.5 the colour goes from
        ' red to yellow as green rises: t = 0.25 gives (255, 128, 0). From 0.5 up, red and green
        ' fall while blue rises: t = 0.5 is yellow and t = 1 is pure blue.
        Dim t As Double = Math.Max(0, Math.Min(1, (f - fmin) / (fmax - fmin)))
        If t < 0.5 Then Return Color.FromArgb(255, CInt(510 * t), 0)
        Return Color.FromArgb(CInt(255 * (2 - 2 * t)), CInt(255 * (2 - 2 * t)), CInt(255 * (2 * t - 1)))
    End Function

    ''' <summary>Superfici colorate secondo il loro fattore di sicurezza; con filtok solo quelle nel filtro.</summary>
    Public Sub DisegnaColoriSuperfici(ByVal dis As ICadDisegno, ByVal m As MetodiStrisce, ByVal filtok As Boolean)
        CadCreaLayer(dis)
        ' The plain "Superfici" layer is hidden so that only the coloured copies drawn on
        ' "SuperficiFS" show. "FS" is cleared as well.
        dis.Livelli.StatoVisibile("Superfici") = False
        dis.Livelli.Attiva("FS")
        dis.SvuotaLivelloAttivo()
        dis.Livelli.Attiva("SuperficiFS")
        dis.Livelli.StatoVisibile("SuperficiFS") = True
        dis.SvuotaLivelloAttivo()
        Dim fmin, fmax As Double
        IntervalloFs(m, fmin, fmax)
        Dim nc As Integer = If(gp_suprot = SuperficiRottura.circolare, gp_ncentri, 1)
        For c As Integer = 0 To nc - 1
            Dim ns As Integer = If(gp_suprot = SuperficiRottura.circolare, gp_numsup(c), gp_nsuper)
            For k As Integer = 0 To ns - 1
                Dim f As Double = FsSuperficie(m, k, c)
                If f >= FS_NONCALCOLATO Then Continue For
                ' The filter bounds are inclusive: a factor equal to gp_filmin or gp_filmax is
                ' kept.
                If filtok AndAlso (f < gp_filmin OrElse f > gp_filmax) Then Continue For
                ' The info string adds the factor to three decimals, next to the centre and
                ' surface indices.
                Dim info As String = String.Format("|tipo=superficie|centro={0}|indice={1}|fs={2:N3}|", c, k, f)
                If gp_suprot = SuperficiRottura.circolare Then
                    dis.AggiungiArco(New G2dPunto(gp_xpmin(k, c), gp_ypmin(k, c)), New G2dPunto(gp_xpmed(k, c), gp_ypmed(k, c)), _
                                     New G2dPunto(gp_xpmax(k, c), gp_ypmax(k, c)), info, ColoreFs(f, fmin, fmax))
                Else
                    Dim pl As New G2dPolilinea
                    For i As Integer = 0 To gp_numpunt(k) - 1
                        pl.Aggiungi(gp_xspunto(i, k), gp_yspunto(i, k))
                    Next
                    dis.AggiungiPolilinea(pl, info, ColoreFs(f, fmin, fmax))
                End If
            Next
        Next
    End Sub

    ''' <summary>Scala dei colori in nclassi caselle di lato dim, a sinistra della sezione.</summary>
    Public Sub DisegnaScalaColori(ByVal dis As ICadDisegno, ByVal nclassi As Integer, ByVal dimc As Double, ByVal m As MetodiStrisce)
        CadCreaLayer(dis)
        dis.Livelli.Attiva("ScalaColori")
        dis.Livelli.StatoVisibile("ScalaColori") = True
        dis.SvuotaLivelloAttivo()
        Dim fmin, fmax As Double
        IntervalloFs(m, fmin, fmax)
        Dim xmin, ymin, xmax, ymax As Double
        CalcolaLimiti(xmin, ymin, xmax, ymax)
        ' n is at least 2 because the step below divides by n - 1.
        Dim n As Integer = Math.Max(2, nclassi)
        ' The column of boxes sits three box widths to the left of the section's minimum x and is
        ' stacked upward from ymin. Each label starts at 1.2 box widths, just right of its box.
        Dim x0 As Double = xmin - 3 * dimc
        ' The text height is the box size converted by LunghezzaRealeDaFoglio(1) and scaled by
        ' 0.4, with a minimum of 1. The 0.000001 floor guards against division by zero.
        dis.Stili.AggiungiStileTesto(CSng(Math.Max(1, dimc / Math.Max(dis.LunghezzaRealeDaFoglio(1), 0.000001) * 0.4)))
        For k As Integer = 0 To n - 1
            ' The values are evenly spaced from fmin at the bottom to fmax at the top. With fmin
            ' 1, fmax 2 and n 5 they are 1, 1.25, 1.5, 1.75 and 2.
            Dim f As Double = fmin + (fmax - fmin) * k / (n - 1)
            Dim ret As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
            ret.UsaRiempimento = True
            ret.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            ret.Riempimento.Colore = ColoreFs(f, fmin, fmax)
            Dim pol As New G2dPoligono
            Dim y0 As Double = ymin + k * dimc
            pol.Aggiungi(x0, y0) : pol.Aggiungi(x0 + dimc, y0) : pol.Aggiungi(x0 + dimc, y0 + dimc) : pol.Aggiungi(x0, y0 + dimc)
            dis.AggiungiPoligono(pol, "", Color.Black, -1, ret.Indice)
            dis.AggiungiTesto(New G2dPunto(x0 + 1.2 * dimc, y0 + dimc / 2), String.Format("{0:N3}", f), 0, G2d.Allineamento.CentroSinistra, "", Color.Black)
        Next
        dis.Stili.AttivaStileRetino(0)
    End Sub

    ''' <summary>Centri della maglia colorati secondo il fattore minimo delle loro superfici.</summary>
    Public Sub ColoraMagliaCentri(ByVal dis As ICadDisegno, ByVal m As MetodiStrisce)
        CadCreaLayer(dis)
        dis.Livelli.Attiva("Centro")
        dis.Livelli.StatoVisibile("Centro") = True
        dis.SvuotaLivelloAttivo()
        Dim fmin, fmax As Double
        IntervalloFs(m, fmin, fmax)
        Dim xmin, ymin, xmax, ymax As Double
        CalcolaLimiti(xmin, ymin, xmax, ymax)
        ' The disc radius is half the smaller grid step, but never less than one two-hundredth of
        ' the section extent.
        Dim r As Double = Math.Max(Math.Min(gp_xpasso, gp_ypasso) / 2, Math.Max(xmax - xmin, ymax - ymin) / 200)
        For c As Integer = 0 To gp_ncentri - 1
            ' Each centre takes the minimum factor over its surfaces. A centre with no computed
            ' surface stays at FS_NONCALCOLATO and is skipped. The colour range is the same one
            ' used for the surfaces.
            Dim f As Double = FS_NONCALCOLATO
            For k As Integer = 0 To gp_numsup(c) - 1
                f = Math.Min(f, FsSuperficie(m, k, c))
            Next
            If f >= FS_NONCALCOLATO Then Continue For
            Dim ret As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
            ret.UsaRiempimento = True
            ret.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            ret.Riempimento.Colore = ColoreFs(f, fmin, fmax)
            dis.AggiungiCerchio(New G2dPunto(gp_xcentro(c), gp_ycentro(c)), r, String.Format("|tipo=centro|indice={0}|fs={1:N3}|", c, f), ColoreFs(f, fmin, fmax), -1, ret.Indice)
        Next
        dis.Stili.AttivaStileRetino(0)
    End Sub

    ''' <summary>
    ''' Istogramma dei fattori minimi dei metodi calcolati, con origine in ori, barre larghe lar e
    ''' alz per unità di fattore; la linea del minimo della normativa.
    ''' </summary>
    Public Sub DisegnaGrafico(ByVal dis As ICadDisegno, ByVal ori As G2dVettore, ByVal lar As Double, ByVal alz As Double)
        Dim o As New G2dPunto(ori.u, ori.v)
        ' One bar is drawn per selected method. A method with no computed factor gets a
        ' zero-height bar labelled 0.000.
        Dim metodi As List(Of MetodiStrisce) = MetodiScelti()
        dis.Stili.AggiungiStileTesto(3)
        For k As Integer = 0 To metodi.Count - 1
            Dim f As Double = FsMinimoMetodo(metodi(k))
            If f >= FS_NONCALCOLATO Then f = 0
            ' Bars are spaced 1.5 * lar apart, leaving a gap of half a bar between them. With lar
            ' 10 the bars start at 0, 15 and 30.
            Dim x0 As Double = o.x + k * 1.5 * lar
            Dim ret As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
            ret.UsaRiempimento = True
            ret.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            ' A bar whose factor is at least the normative minimum is filled with gp_col_scritik,
            ' and any other with gp_col_scritic.
            ret.Riempimento.Colore = If(f >= FsMinimoNorma(), gp_col_scritik, gp_col_scritic)
            Dim pol As New G2dPoligono
            pol.Aggiungi(x0, o.y) : pol.Aggiungi(x0 + lar, o.y) : pol.Aggiungi(x0 + lar, o.y + f * alz) : pol.Aggiungi(x0, o.y + f * alz)
            dis.AggiungiPoligono(pol, "", Color.Black, -1, ret.Indice)
            dis.AggiungiTesto(New G2dPunto(x0 + lar / 2, o.y + f * alz), String.Format("{0:N3}", f), 0, G2d.Allineamento.SopraCentro, "", Color.Black)
            dis.AggiungiTesto(New G2dPunto(x0 + lar / 2, o.y), NomeMetodo(metodi(k)), 0, G2d.Allineamento.SottoCentro, "", Color.Black)
        Next
        ' Both lines start a quarter bar to the left of the origin and end past the last bar slot.
        ' Math.Max keeps one slot of length when the method list is empty. The red line sits at
        ' the normative minimum and the black line is the base.
        Dim xf As Double = o.x + Math.Max(1, metodi.Count) * 1.5 * lar
        dis.AggiungiSegmento(New G2dPunto(o.x - lar / 4, o.y + FsMinimoNorma() * alz), New G2dPunto(xf, o.y + FsMinimoNorma() * alz), "", Color.Red)
        dis.AggiungiSegmento(New G2dPunto(o.x - lar / 4, o.y), New G2dPunto(xf, o.y), "", Color.Black)
        dis.Stili.AttivaStileRetino(0)
    End Sub
#End Region

End Module

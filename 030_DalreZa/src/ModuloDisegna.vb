' Draws a soil column into a CAD drawing: a ground-level marker, then one filled rectangle per
' layer with a label, a height dimension and its top elevation, then the water tables, and
' optionally a pressure diagram and in-situ test readings beside the column. Every position is a
' multiple of altpic. The column spans x 0..altpic, the pressure diagram 1.2–1.5 altpic, and the
' test data 1.2–1.5 or 1.7–2.0 altpic. Each section activates its own CAD level, then adds and
' configures its styles before adding its entities. All input comes from module-level gs_* values.
Imports MideVan
Imports MideVan.G2d

Partial Public Module ModuloDisegna

    ''' <summary>
    ''' Adds every entity to dis. When rel is True, only the layers and water tables are drawn, and
    ''' the pressure diagram and test data are omitted. gs_quosup must hold gs_nrostr entries, and
    ''' gs_quosup(0) is read even before the layer loop.
    ''' </summary>
    Public Sub DisegnaTutto(ByVal dis As ICadDisegno, ByVal rel As Boolean)

        Dim pds As G2dPoligono
        Dim pt2 As G2dPunto
        Dim spt As Single
        Dim stt As CadStileTesto
        Dim scpt As CadStileQuota
        Dim rnd As CadStileRetino
        Dim sss As CadStileTratto
        Dim idati As String
        Dim i As Integer
        Dim tmp As Double
        Dim tq As CadStileTesto

        ' Column width, half the total layer height but never below 11. For example, a total of 30
        ' gives 15, while a total of 10 gives 5, which is raised to 11.
        Dim altpic As Double = Math.Max(11.0, StratiAltezzaTotale() / 2.0)

        ' imposto il livello
        dis.Livelli.Attiva("Strati")

        'Stile testo riferimento
        stt = dis.Stili.AggiungiStileTesto(gs_htesti, "Arial", True)
        ' Reference text style with background fill and border, activated before each layer's text
        ' box.
        With stt
            .DimensioniStile = Cad.DimensioniStile.dimFoglio
            .UsaSfondo = True
            .RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Tinta
            .RiempimentoSfondo.Colore = Color.White
            .UsaBordo = True
        End With

        'Stile testo quota
        tq = dis.Stili.AggiungiStileTesto(gs_hquote, "Arial", True)
        ' Plain text style for elevation numbers, activated before each elevation label.
        With tq
            .DimensioniStile = Cad.DimensioniStile.dimFoglio
            .UsaSfondo = False
            .UsaBordo = False
        End With


        '-- stile quote
        scpt = dis.Stili.AggiungiStileQuota(gs_hquote, "Arial", True)
        ' Arrowhead size follows the dimension text height, e.g. gs_hquote 2.5 gives 1.75, and
        ' text fitting follows gs_automat.
        With scpt
            .DimensioniStile = Cad.DimensioniStile.dimFoglio
            .StilePuntaFreccia = Cad.TipoPuntaFreccia.Pallino
            .DimensioniPuntaFreccia = 0.7 * gs_hquote
            If gs_automat = True Then
                .AdattaTesto = True
            Else
                .AdattaTesto = False
            End If
        End With

        ' Disegno del piano campagna
        pds = New G2dPoligono(3)
        ' Ground-level triangle with its apex at 2/3 altpic on the top of the first layer and its
        ' base 0.02 altpic above. With altpic 15, the apex is (10, quosup0) and the base corners
        ' are (9.7, +0.3) and (10.3, +0.3).
        pds.Vertice(0) = New G2dPunto(2 / 3 * altpic, gs_quosup(0))
        pds.Vertice(1) = New G2dPunto(2 / 3 * altpic - 0.02 * altpic, gs_quosup(0) + 0.02 * altpic)
        pds.Vertice(2) = New G2dPunto(2 / 3 * altpic + 0.02 * altpic, gs_quosup(0) + 0.02 * altpic)

        dis.AggiungiPoligono(pds, "", Color.Black)

        Dim all As Allineamento = New Allineamento(AllinOriz.Sinistra, AllinVert.Centro)
        ' Label sits 0.01 altpic right of the triangle's right corner, left-aligned and centered
        ' vertically on it.
        pt2 = New G2dPunto(pds.Vertice(2).x + 0.01 * altpic, pds.Vertice(2).y)
        dis.AggiungiTesto(pt2, "p.c.", 0.0, all, "", Color.Black)

        '-- strati
        For i = 0 To (gs_nrostr - 1)
            '-- stile retino
            rnd = dis.Stili.AggiungiStileRetino(True)
            ' Each layer gets its own hatch and stroke styles; StileRetinoStrato fills the hatch
            ' from the layer index and the stroke fill uses StratoColore(i).
            rnd.DimensioniStile = Cad.DimensioniStile.dimFoglio
            StileRetinoStrato(i, rnd)
            '-- stile tratto
            sss = dis.Stili.AggiungiStileTratto(gs_spebord, True)
            sss.DimensioniStile = Cad.DimensioniStile.dimFoglio
            sss.UsaRiempimento = True
            sss.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
            sss.Riempimento.Colore = StratoColore(i)

            pds = New G2dPoligono(4)
            ' Vertices run top-left, top-right, bottom-right, bottom-left; the top is gs_quosup(i)
            ' and the depth is StratoAltezza. Example: quosup -2, height 3, altpic 15 gives
            ' (0,-2), (15,-2), (15,-5), (0,-5).
            pds.Vertice(0) = New G2dPunto(0, gs_quosup(i))
            pds.Vertice(1) = pds.Vertice(0).Traslato(altpic, 0)
            pds.Vertice(2) = pds.Vertice(1).Traslato(0, -StratoAltezza(i, gs_quosup(0)))
            pds.Vertice(3) = pds.Vertice(0).Traslato(0, -StratoAltezza(i, gs_quosup(0)))

            ' The same tag, e.g. "|strato=2|", is passed to both the layer polygon and its text
            ' box.
            idati = String.Format("|strato={0}|", i)
            dis.AggiungiPoligono(pds, idati, StratoColore(i))

            dis.Stili.AttivaStileTesto(stt.Indice)
            ' Converts the sheet-sized text height into drawing units so it can be compared with
            ' the layer height.
            Dim htmax As Double = dis.LunghezzaRealeDaFoglio(gs_htesti)

            ' Vertical offset that centers the text box in the layer, clamped to 0. Height 3 with
            ' htmax 0.5 gives 1.25. Height 0.4 gives -0.05, clamped to 0, and the next line then
            ' shrinks htmax to 0.4, so the box fills the thin layer.
            Dim dist As Double = (pds.Vertice(0).y - pds.Vertice(3).y - htmax) / 2
            If dist < 0 Then dist = 0
            If htmax > pds.Vertice(0).y - pds.Vertice(3).y Then htmax = pds.Vertice(0).y - pds.Vertice(3).y
            ' Box width is 0.7 altpic starting 0.15 altpic from the left edge, so it spans
            ' 0.15..0.85 altpic (2.25..12.75 when altpic is 15).
            Dim amax As Double = altpic - 0.3 * altpic
            Dim pte As G2dPunto = pds.Vertice(3).Traslato(0.15 * altpic, dist)
            ' The box fits by font by default, or by x-height when gs_automat is set.
            Dim adatt As Cad.MCAdattamento = Cad.MCAdattamento.Font
            If gs_automat = True Then adatt = Cad.MCAdattamento.XAltezza
            dis.AggiungiCasellaTesto(pte, amax, htmax, " " & gs_litolo(i), _
                                                      0, Allineamento.CentroSinistra, adatt, MarginiRett.Zero, _
                                                      idati, StratoColore(i))
            all = New Allineamento(AllinOriz.Centro, AllinVert.Sotto)
            ' Vertical dimension of the layer's left edge, with its line placed 0.1 altpic left of
            ' the column.
            dis.AggiungiQuota(pds.Vertice(0), pds.Vertice(3), pds.Vertice(0).Traslato(-0.1 * altpic, 0), Cad.TipoQuota.Verticale, all, "", Color.Black)
            ' Switches to the plain text style so the top elevation, written with two decimals
            ' just right of the top-right corner, has no background.
            dis.Stili.AttivaStileTesto(tq.Indice)
            pt2 = New G2dPunto(pds.Vertice(1).x + 0.01 * altpic, pds.Vertice(1).y)
            all = New Allineamento(AllinOriz.Sinistra, AllinVert.Centro)
            dis.AggiungiTesto(pt2, String.Format("{0:N2}", gs_quosup(i)), 0.0, all, "", Color.Black)
        Next

        '-- falde
        dis.Livelli.Attiva("Falda")
        ' Water-table hatch is a 90-degree gradient between two colors with alpha 100, i.e. partly
        ' transparent, while the stroke fill uses the same RGB fully opaque.
        rnd = dis.Stili.AggiungiStileRetino(True)
        rnd.DimensioniStile = Cad.DimensioniStile.dimFoglio
        rnd.UsaRiempimento = True
        rnd.Riempimento.Tipo = CadDatiTinta.TipoRetino.Sfumatura
        rnd.Riempimento.GradLinColore0 = Color.FromArgb(100, 1, 53, 226)
        rnd.Riempimento.GradLinColore1 = Color.FromArgb(100, 151, 254, 249)
        rnd.Riempimento.GradLinAngolo = 90
        sss = dis.Stili.AggiungiStileTratto(gs_spebord, True)
        sss.DimensioniStile = Cad.DimensioniStile.dimFoglio
        sss.UsaRiempimento = True
        sss.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
        sss.Riempimento.Colore = Color.FromArgb(255, 1, 53, 226)

        ' Column bottom. A water table is drawn only if its top is at or above it, and a deeper
        ' bottom is clipped to it. Total 20, top -5 and bottom -25 give a band from -5 to -20 with
        ' only the top elevation written.
        Dim ycalc As Double = -StratiAltezzaTotale()

        For i = 0 To (gs_numfal - 1)
            If (gs_ysfald(i) >= ycalc) Then
                'inserisco il testo della quota per le falde
                tq = dis.Stili.AggiungiStileTesto(gs_hquote, "Arial", True)
                ' A new plain text style with the same settings as tq is added for each drawn
                ' water table and replaces tq.
                With tq
                    .DimensioniStile = Cad.DimensioniStile.dimFoglio
                    .UsaSfondo = False
                    .UsaBordo = False
                End With

                dis.Stili.AttivaStileTesto(tq.Indice)
                all = New Allineamento(AllinOriz.Sinistra, AllinVert.Centro)
                ' Vertex 2 is derived from vertex 3, so it is set only after the branch below
                ' chooses the bottom edge.
                Dim poly As G2dPoligono = New G2dPoligono(4)
                poly.Vertice(0) = New G2dPunto(0, gs_ysfald(i))
                poly.Vertice(1) = poly.Vertice(0).Traslato(altpic, 0)

                pt2 = New G2dPunto(altpic + 0.01 * altpic, gs_ysfald(i))
                dis.AggiungiTesto(pt2, String.Format("{0:N2}", gs_ysfald(i)), 0.0, _
                               all, "", Color.FromArgb(255, 1, 53, 226))
                ' The bottom elevation is labelled only when it lies within the column; otherwise
                ' the band stops at ycalc without a label.
                If gs_yifald(i) >= ycalc Then
                    poly.Vertice(3) = New G2dPunto(0.0, gs_yifald(i))
                    pt2 = New G2dPunto(altpic + 0.01 * altpic, gs_yifald(i))
                    dis.AggiungiTesto(pt2, String.Format("{0:N2}", gs_yifald(i)), 0.0, _
                                       all, "", Color.FromArgb(255, 1, 53, 226))
                Else
                    poly.Vertice(3) = New G2dPunto(0.0, ycalc)
                End If
                poly.Vertice(2) = poly.Vertice(3).Traslato(altpic, 0)

                ' Tag such as "|falda=1|" attached to the water-table polygon.
                idati = String.Format("|falda={0}|", i)
                dis.AggiungiPoligono(poly, idati, Color.FromArgb(255, 1, 53, 226))
                ' The marker triangle uses the same geometry as the ground-level marker, so it is
                ' skipped when the water table top coincides with gs_quosup(0).
                If gs_ysfald(i) <> gs_quosup(0) Then
                    pds = New G2dPoligono(3)
                    pds.Vertice(0) = New G2dPunto(2 / 3 * altpic, gs_ysfald(i))
                    pds.Vertice(1) = New G2dPunto(2 / 3 * altpic - 0.02 * altpic, gs_ysfald(i) + 0.02 * altpic)
                    pds.Vertice(2) = New G2dPunto(2 / 3 * altpic + 0.02 * altpic, gs_ysfald(i) + 0.02 * altpic)

                    dis.AggiungiPoligono(pds, "", Color.FromArgb(255, 1, 53, 226))
                    all = New Allineamento(AllinOriz.Sinistra, AllinVert.Centro)
                    pt2 = New G2dPunto(pds.Vertice(2).x + 0.01 * altpic, pds.Vertice(2).y)
                    dis.AggiungiTesto(pt2, "Falda", 0.0, all, "", Color.FromArgb(255, 1, 53, 226))
                End If
            End If
        Next

        ' Diagramma delle pressioni
        If gs_diagr_vis And Not rel Then

            ' Entered only when gs_diagr_vis is set and rel is False.
            dis.Livelli.Attiva("Pressioni")

            rnd = dis.Stili.AggiungiStileRetino(True)
            rnd.DimensioniStile = Cad.DimensioniStile.dimFoglio
            rnd.UsaRiempimento = True
            rnd.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
            rnd.Riempimento.Colore = Color.White
            sss = dis.Stili.AggiungiStileTratto(gs_spebord, True)
            sss.DimensioniStile = Cad.DimensioniStile.dimFoglio
            sss.UsaRiempimento = True
            sss.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
            sss.Riempimento.Colore = Color.Black

            stt = dis.Stili.AggiungiStileTesto(gs_htesti, "Arial", True)
            With stt
                .DimensioniStile = Cad.DimensioniStile.dimFoglio
                .UsaSfondo = True
                .RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Tinta
                .RiempimentoSfondo.Colore = Color.FromArgb(255, 236, 255, 236)
                .UsaBordo = True
            End With

            'poligono per diagramma delle pressioni
            Dim pdp As G2dPoligono = New G2dPoligono(4)

            ' Diagram frame from x 1.2 to 1.5 altpic and from gs_quosup(0) down to minus the total
            ' layer height; with altpic 15 it spans x 18..22.5.
            pdp.Vertice(0) = New G2dPunto(1.2 * altpic, gs_quosup(0))
            pdp.Vertice(1) = New G2dPunto(1.5 * altpic, gs_quosup(0))
            pdp.Vertice(2) = New G2dPunto(1.5 * altpic, -StratiAltezzaTotale())
            pdp.Vertice(3) = New G2dPunto(1.2 * altpic, -StratiAltezzaTotale())

            dis.AggiungiPoligono(pdp, "", Color.Black)

            all = New Allineamento(AllinOriz.Centro, AllinVert.Sotto)
            ' Title centered over the frame, 0.02 altpic above its top.
            pt2 = New G2dPunto(pdp.Vertice(0).x + (pdp.Vertice(1).x - pdp.Vertice(0).x) / 2.0, _
                                pdp.Vertice(0).y + 0.02 * altpic)
            dis.AggiungiTesto(pt2, "-Diagramma pressioni-", _
                        0.0, all, "", Color.Black)

            ' First pass samples 2001 depths from gs_quosup(0) down by the total height in steps
            ' of total/2000, keeping the maximum of each of the three quantities in scaled kPa.
            ' The maxima start at 0, so negative values never raise them.
            Dim pnmax As Single = 0
            Dim tmax As Single = 0
            Dim ttmax As Single = 0
            Dim nsp As Integer = 2000
            Dim kk As Integer
            For kk = 0 To nsp
                tmp = CalcPressNeutra(gs_quosup(0) - kk * StratiAltezzaTotale() / nsp) * umis_tens_moltkPa
                pnmax = Math.Max(pnmax, tmp)
                tmp = CalcTensTot(gs_quosup(0) - kk * StratiAltezzaTotale() / nsp) * umis_tens_moltkPa
                ttmax = Math.Max(ttmax, tmp)
                tmp = CalcTensEff(gs_quosup(0) - kk * StratiAltezzaTotale() / nsp) * umis_tens_moltkPa
                tmax = Math.Max(tmax, tmp)
            Next

            ' Scale factor that maps the largest of the three maxima to 0.3 altpic, the frame
            ' width. A maximum of 300 with altpic 15 gives 0.015, so 300 plots 4.5 right of the
            ' frame's left edge.
            tmp = Math.Max(Math.Max(pnmax, ttmax), tmax)
            tmp = 0.3 * altpic / tmp

            ' Neutral pressure curve is drawn only when it is positive somewhere. Each vertex is x
            ' = left edge + scale × value and y = frame top − kk × step.
            If pnmax > 0 Then
                sss = dis.Stili.AggiungiStileTratto(gs_spediag, True)
                sss.DimensioniStile = Cad.DimensioniStile.dimFoglio
                sss.UsaRiempimento = True
                sss.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
                sss.Riempimento.Colore = gs_col_u
                Dim pln As G2dPolilinea = New G2dPolilinea(2000)
                For kk = 0 To nsp - 1
                    pln.Vertice(kk) = New G2dPunto( _
                                pdp.Vertice(0).x + tmp * (CalcPressNeutra(gs_quosup(0) - kk * StratiAltezzaTotale() / nsp) * umis_tens_moltkPa), _
                                pdp.Vertice(0).y - (kk * StratiAltezzaTotale() / nsp))
                Next
                idati = String.Format("|tipo=pneutra|", kk)
                dis.AggiungiPolilinea(pln, idati, gs_col_u)
            End If

            ' Total stress curve is drawn regardless of pnmax, with the same sampling and scale as
            ' the others.
            sss = dis.Stili.AggiungiStileTratto(gs_spediag, True)
            sss.DimensioniStile = Cad.DimensioniStile.dimFoglio
            sss.UsaRiempimento = True
            sss.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
            sss.Riempimento.Colore = gs_col_sv
            Dim plt As G2dPolilinea = New G2dPolilinea(2000)
            For kk = 0 To nsp - 1
                plt.Vertice(kk) = New G2dPunto( _
                            pdp.Vertice(0).x + tmp * (CalcTensTot(gs_quosup(0) - kk * StratiAltezzaTotale() / nsp) * umis_tens_moltkPa), _
                            pdp.Vertice(0).y - (kk * StratiAltezzaTotale() / nsp))
            Next

            idati = String.Format("|tipo=tenstot|", kk)
            dis.AggiungiPolilinea(plt, idati, gs_col_sv)

            ' Effective stress curve is also drawn only when pnmax is positive.
            If pnmax > 0 Then
                sss = dis.Stili.AggiungiStileTratto(gs_spediag, True)
                sss.DimensioniStile = Cad.DimensioniStile.dimFoglio
                sss.UsaRiempimento = True
                sss.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
                sss.Riempimento.Colore = gs_col_s1v
                Dim plp As G2dPolilinea = New G2dPolilinea(2000)
                For kk = 0 To nsp - 1
                    plp.Vertice(kk) = New G2dPunto( _
                                pdp.Vertice(0).x + tmp * (CalcTensEff(gs_quosup(0) - kk * StratiAltezzaTotale() / nsp) * umis_tens_moltkPa), _
                                pdp.Vertice(0).y - (kk * StratiAltezzaTotale() / nsp))
                Next

                idati = String.Format("|tipo=tenseff|", kk)
                dis.AggiungiPolilinea(plp, idati, gs_col_s1v)
            End If

        End If


        ' -> dati prove
        If gs_dati_vis And Not rel Then

            Dim xmin As Double
            Dim xmax As Double

            ' Entered only when gs_dati_vis is set and rel is False.
            dis.Livelli.Attiva("Datiprova")

            rnd = dis.Stili.AggiungiStileRetino(True)
            rnd.DimensioniStile = Cad.DimensioniStile.dimFoglio
            rnd.UsaRiempimento = True
            rnd.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
            rnd.Riempimento.Colore = Color.White
            sss = dis.Stili.AggiungiStileTratto(gs_spebord, True)
            sss.DimensioniStile = Cad.DimensioniStile.dimFoglio
            sss.UsaRiempimento = True
            sss.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
            sss.Riempimento.Colore = Color.Black

            stt = dis.Stili.AggiungiStileTesto(gs_htesti, "Arial", True)
            With stt
                .DimensioniStile = Cad.DimensioniStile.dimFoglio
                .UsaSfondo = True
                .RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Tinta
                .RiempimentoSfondo.Colore = Color.FromArgb(255, 236, 255, 236)
                .UsaBordo = True
            End With

            ' With the pressure diagram shown, the data frame moves right to 1.7–2.0 altpic,
            ' leaving 0.2 altpic after the diagram frame; otherwise it takes the diagram's 1.2–1.5
            ' slot.
            If gs_diagr_vis Then
                xmin = 1.7 * altpic
                xmax = 2.0 * altpic
            Else
                xmin = 1.2 * altpic
                xmax = 1.5 * altpic
            End If

            'poligono per dati prove
            Dim pds2 As G2dPoligono = New G2dPoligono(4)

            pds2.Vertice(0) = New G2dPunto(xmin, gs_quosup(0))
            pds2.Vertice(1) = New G2dPunto(xmax, gs_quosup(0))
            ' Frame bottom is the column bottom when there are no readings or the last reading
            ' lies above it, otherwise the last reading's depth. With a total of 20, a last z of
            ' -15 gives -20, while -25 gives -25.
            If gs_punpro = TipoProva.cpt Then
                If gs_numcpt = 0 OrElse gs_zcpt(gs_numcpt - 1) > -StratiAltezzaTotale() Then
                    pds2.Vertice(2) = New G2dPunto(xmax, -StratiAltezzaTotale())
                Else
                    pds2.Vertice(2) = New G2dPunto(xmax, gs_zcpt(gs_numcpt - 1))
                End If
            ElseIf gs_punpro = TipoProva.dp Then
                If gs_numdp = 0 OrElse gs_zdp(gs_numdp - 1) > -StratiAltezzaTotale() Then
                    pds2.Vertice(2) = New G2dPunto(xmax, -StratiAltezzaTotale())
                Else
                    pds2.Vertice(2) = New G2dPunto(xmax, gs_zdp(gs_numdp - 1))
                End If
            ElseIf gs_punpro = TipoProva.spt Then
                If gs_numspt = 0 OrElse gs_zspt(gs_numspt - 1) > -StratiAltezzaTotale() Then
                    pds2.Vertice(2) = New G2dPunto(xmax, -StratiAltezzaTotale())
                Else
                    pds2.Vertice(2) = New G2dPunto(xmax, gs_zspt(gs_numspt - 1))
                End If
            End If
            ' The bottom-left corner shares the bottom edge chosen above.
            pds2.Vertice(3) = New G2dPunto(xmin, pds2.Vertice(2).y)

            dis.AggiungiPoligono(pds2, "", Color.Black)

            all = New Allineamento(AllinOriz.Centro, AllinVert.Sotto)
            Dim ptd As G2dPunto = New G2dPunto(pds2.Vertice(0).x + (pds2.Vertice(1).x - pds2.Vertice(0).x) / 2.0, _
                                                pds2.Vertice(0).y + 0.02 * altpic)
            ' Title text depends on the test type in gs_punpro.
            If gs_punpro = TipoProva.cpt Then
                dis.AggiungiTesto(ptd, " Dati prova - Qc -", _
                            0.0, all, "", Color.Black)
            ElseIf gs_punpro = TipoProva.spt Then
                dis.AggiungiTesto(ptd, " Dati prova - Nspt -", _
                        0.0, all, "", Color.Black)
            ElseIf gs_punpro = TipoProva.dp Then
                dis.AggiungiTesto(ptd, " Dati prova - Ndp -", _
                        0.0, all, "", Color.Black)
            End If

            ' Inserisco i dati delle prove
            stt = dis.Stili.AggiungiStileTesto(gs_hquote, "Arial", True)
            ' Plain text style for the maximum-value label.
            With stt
                .DimensioniStile = Cad.DimensioniStile.dimFoglio
                .UsaSfondo = False
                .UsaBordo = False
            End With

            ' CPT needs at least two readings. Qc values are scaled by umis_tens_moltMPa before
            ' finding the maximum. A non-positive maximum ends the whole method via Exit Sub.
            If gs_punpro = TipoProva.cpt Then
                '-- cerco il valore massimo delle qc
                If gs_numcpt > 1 Then

                    Dim qmax As Double = gs_qc(0) * umis_tens_moltMPa
                    For nloop As Integer = 1 To (gs_numcpt - 1)
                        If gs_qc(nloop) * umis_tens_moltMPa > qmax Then qmax = gs_qc(nloop) * umis_tens_moltMPa
                    Next

                    If qmax <= 0 Then Exit Sub
                    ' Maps qmax to the frame width 0.3 altpic; with altpic 15 and qmax 10, each
                    ' unit plots 0.45.
                    spt = 0.3 * altpic / qmax
                    all = New Allineamento(AllinOriz.Sinistra, AllinVert.Sotto)
                    ' Maximum is written at the frame's bottom-right corner with two decimals and
                    ' the unit text.
                    dis.AggiungiTesto(pds2.Vertice(2), String.Format("  qcmax = {0:N2} " & umis_tens_scritta, qmax), _
                                    0.0, all, "", Color.Black)

                    sss = dis.Stili.AggiungiStileTratto(gs_spedati, True)
                    sss.DimensioniStile = Cad.DimensioniStile.dimFoglio
                    sss.UsaRiempimento = True
                    sss.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
                    sss.Riempimento.Colore = gs_col_dat
                    Dim plq As G2dPolilinea = New G2dPolilinea(gs_numcpt)
                    For i = 0 To (gs_numcpt - 1)
                        ' y is the frame top plus gs_zcpt(i), so readings are offset from
                        ' gs_quosup(0).
                        plq.Vertice(i) = New G2dPunto( _
                                        pds2.Vertice(0).x + spt * gs_qc(i) * _
                                        umis_tens_moltMPa, pds2.Vertice(0).y + gs_zcpt(i))
                    Next
                    idati = String.Format("|tipo=qc|", i)
                    dis.AggiungiPolilinea(plq, idati, gs_col_dat)
                End If
            ElseIf gs_punpro = TipoProva.dp Then

                ' DP also needs at least two readings; counts are used unscaled and the maximum is
                ' written with no decimals.
                If gs_numdp > 1 Then

                    Dim qmax As Double = gs_ndp(0)
                    For nloop As Integer = 1 To (gs_numdp - 1)
                        If gs_ndp(nloop) > qmax Then qmax = gs_ndp(nloop)
                    Next

                    If qmax <= 0 Then Exit Sub
                    spt = 0.3 * altpic / qmax
                    all = New Allineamento(AllinOriz.Sinistra, AllinVert.Sotto)
                    dis.AggiungiTesto(pds2.Vertice(2), String.Format("  Nmax = {0:N0}", qmax), _
                                    0.0, all, "", Color.Black)

                    sss = dis.Stili.AggiungiStileTratto(gs_spedati, True)
                    sss.DimensioniStile = Cad.DimensioniStile.dimFoglio
                    sss.UsaRiempimento = True
                    sss.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
                    sss.Riempimento.Colore = gs_col_dat
                    Dim pln As G2dPolilinea = New G2dPolilinea(gs_numdp)
                    For i = 0 To (gs_numdp - 1)
                        pln.Vertice(i) = New G2dPunto( _
                        pds2.Vertice(0).x + spt * gs_ndp(i), pds2.Vertice(0).y + gs_zdp(i))
                    Next
                    idati = String.Format("|tipo=dp|", i)
                    dis.AggiungiPolilinea(pln, idati, gs_col_dat)
                End If

            ElseIf gs_punpro = TipoProva.spt Then

                ' SPT needs only one reading and is drawn as horizontal bars, each filled with
                ' gs_col_dat, rather than a curve.
                If gs_numspt >= 1 Then

                    'stile per il poligono
                    rnd = dis.Stili.AggiungiStileRetino(True)
                    rnd.DimensioniStile = Cad.DimensioniStile.dimFoglio
                    rnd.UsaRiempimento = True
                    rnd.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
                    rnd.Riempimento.Colore = gs_col_dat
                    sss = dis.Stili.AggiungiStileTratto(gs_spebord, True)
                    sss.DimensioniStile = Cad.DimensioniStile.dimFoglio
                    sss.UsaRiempimento = True
                    sss.Riempimento.Tipo = CadDatiTinta.TipoRetino.Tinta
                    sss.Riempimento.Colore = Color.Black

                    Dim qmax As Double = gs_nspt(0)
                    For nloop As Integer = 1 To (gs_numspt - 1)
                        If gs_nspt(nloop) > qmax Then qmax = gs_nspt(nloop)
                    Next

                    If qmax <= 0 Then Exit Sub
                    spt = 0.3 * altpic / qmax
                    all = New Allineamento(AllinOriz.Sinistra, AllinVert.Sotto)
                    dis.AggiungiTesto(pds2.Vertice(2), String.Format("  Nmax = {0:N1}", qmax), _
                                     0.0, all, "", Color.Black)

                    ' Average spacing is the depth span divided by the reading count, and it picks
                    ' the bar thickness. Seven readings from -1.5 to -12 give 1.5, so 0.2. Three
                    ' from -1 to -2 give about 0.33, so 0.05. A single reading gives 0, so 0.2.
                    Dim hspt As Double = Math.Abs(gs_zspt(gs_numspt - 1) - gs_zspt(0)) / gs_numspt
                    Dim hsptr As Double
                    If hspt = 0 Then
                        hsptr = 0.2
                    ElseIf hspt > 0 And hspt < 0.5 Then
                        hsptr = 0.05
                    ElseIf hspt >= 0.5 And hspt < 1.5 Then
                        hsptr = 0.15
                    Else
                        hsptr = 0.2
                    End If

                    For i = 0 To (gs_numspt - 1)
                        'disegno l'Nspt con un po' di spessore
                        Dim pns As G2dPoligono = New G2dPoligono(4)
                        ' Bar centered on gs_zspt(i) with half the thickness above and below;
                        ' unlike the CPT and DP curves, y is not offset by the frame top.
                        pns.Vertice(0) = New G2dPunto(pds2.Vertice(0).x, gs_zspt(i) + hsptr / 2.0)
                        ' Bar length is the count times the scale, e.g. 20 blows with spt 0.3
                        ' gives 6.
                        pns.Vertice(1) = New G2dPunto(pds2.Vertice(0).x + gs_nspt(i) * spt, pns.Vertice(0).y)
                        pns.Vertice(2) = New G2dPunto(pns.Vertice(1).x, gs_zspt(i) - hsptr / 2.0)
                        pns.Vertice(3) = New G2dPunto(pns.Vertice(0).x, pns.Vertice(2).y)

                        ' Tag records test type, value and depth, e.g.
                        ' "|tipo=spt|valore=20|quota=-3|".
                        dis.AggiungiPoligono(pns, String.Format("|tipo={0}|valore={1}|quota={2}|", "spt", gs_nspt(i), gs_zspt(i)), Color.Black)

                    Next

                End If

            End If

        End If

    End Sub

End Module

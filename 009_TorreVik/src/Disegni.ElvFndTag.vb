' Draws two shear-force diagrams for one load combination `ccas` into an `ICadDisegno`: one along
' the elevation stations (values spread horizontally from `Xp`) and one along the foundation
' stations (values spread vertically from `Yp`). Both subs follow the same order. They create
' fill, text and stroke styles, find the extremes of the combination's results and derive a scale.
' Then they draw a background box, one segment and one numeric label per station, a filled outline
' polygon, and a bilingual title box. Both read shared state: the `RIS_*` result arrays, the
' `opz_*` layout sizes, `tmp_dis_grad` and `g_dp` global parameters.
Imports MideVan
Imports MideVan.Cad
Imports MideVan.G2d
Imports TorreVik.Global_2D
Imports TorreVik.Module1_mur
Namespace TorreVik
Partial Module Disegni

    ''' <summary>
    ''' Disegna Diagramma del Taglio relativo ad una combinazione DATA
    ''' </summary>
    ''' <param name="Xp">Coordinata geometrica X di riferimento per lo schema</param>
    ''' <param name="lc">Codice della lingua in cui scrive il testo (= "I" oppure "E")</param>
    Public Sub DisegnaSollecitazioni_elv_Tag(ByVal dis As ICadDisegno, ByVal ccas As Integer, ByVal Xp As Double, ByVal lc As String, Optional ByVal rel As Boolean = False)
        Dim xv, sc As Double
        Dim i As Integer
        Dim pt0, pt1, pt2 As G2dPunto
        Dim pt_bas, pt_val As G2dPunto
        Dim pln, pln2 As G2dPoligono
        Dim stl_tensm_x As CadStileTratto
        Dim pt_cnt_tit As G2dPunto
        Dim coltit1, coltit2 As Color

        pt0 = Nothing

        ' Colour 13 tints the diagram fill and the title background. Colour 14 is the stroke fill
        ' and the title border.
        coltit1 = g_dp.ParGlo(0).ParColor(13)
        coltit2 = g_dp.ParGlo(0).ParColor(14)

        'gestisce il riempimento con o senza sfumature
        Dim stilrtn As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
        stilrtn.UsaRiempimento = True
        ' When `tmp_dis_grad` is False the diagram area is a flat half-transparent tint. Otherwise
        ' it is a horizontal linear gradient (angle 0) fading from full to 10% alpha of `coltit1`.
        If tmp_dis_grad = False Then
            stilrtn.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            stilrtn.Riempimento.Colore = Col.MoltiplicaAlpha(coltit1, 0.5)
        Else
            stilrtn.Riempimento.Tipo = CadDatiTinta.TipoRetino.GradientLineare
            stilrtn.Riempimento.GradLinColore0 = Col.MoltiplicaAlpha(coltit1, 1)
            stilrtn.Riempimento.GradLinColore1 = Col.MoltiplicaAlpha(coltit1, 0.1)
            stilrtn.Riempimento.GradLinAngolo = 0
        End If
        Dim stltxt As CadStileTesto
        ' `rel` only selects which global text-size parameter sizes the value labels; everything
        ' else about the label style is identical.
        If rel Then
            stltxt = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stltxt = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If

        stltxt.UsaSfondo = True
        stltxt.UsaBordo = True
        stltxt.TrattoBordo.Spessore = 0.01
        stltxt.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
        stltxt.RiempimentoBordo.Colore = Color.Black
        stltxt.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
        stltxt.RiempimentoSfondo.Colore = Color.WhiteSmoke

        ' The title style uses a fixed size of 1. In gradient mode its background fades from
        ' `coltit1` to white at angle 90, unlike the diagram fill.
        Dim stlsfdtxtmat As CadStileTesto = dis.Stili.AggiungiStileTesto(1, "Arial", True)
        stlsfdtxtmat.UsaSfondo = True
        stlsfdtxtmat.UsaBordo = True
        stlsfdtxtmat.TrattoBordo.Spessore = 0.01
        stlsfdtxtmat.RiempimentoBordo.Colore = coltit2
        'gestisce il riempimento con o senza sfumature
        If tmp_dis_grad = False Then
            stlsfdtxtmat.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
            stlsfdtxtmat.RiempimentoSfondo.Colore = Col.MoltiplicaAlpha(coltit1, 0.5)
        Else
            stlsfdtxtmat.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.GradientLineare
            stlsfdtxtmat.RiempimentoSfondo.GradLinColore0 = Col.MoltiplicaAlpha(coltit1, 1)
            stlsfdtxtmat.RiempimentoSfondo.GradLinColore1 = Color.White
            stlsfdtxtmat.RiempimentoSfondo.GradLinAngolo = 90
        End If

        ' This one stroke style outlines the background box, the station segments and the diagram
        ' polygon.
        stl_tensm_x = dis.Stili.AggiungiStileTratto(0.01, True)
        stl_tensm_x.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        stl_tensm_x.Riempimento.Colore = Col.MoltiplicaAlpha(coltit2, 1)
        stl_tensm_x.UsaRiempimento = True

        ' Extremes are taken over indices 0 to `RIS_num_elv - 2`, the same range the drawing loop
        ' uses. Index 0 is read unconditionally and seeds both max and min.
        Dim Elv_Tagmax As Double = RIS_sol_elv_Tag(0, ccas)
        For i = 1 To RIS_num_elv - 2
            Elv_Tagmax = Math.Max(Elv_Tagmax, RIS_sol_elv_Tag(i, ccas))
        Next

        Dim Elv_Tagmin As Double = RIS_sol_elv_Tag(0, ccas)
        For i = 1 To RIS_num_elv - 2
            Elv_Tagmin = Math.Min(Elv_Tagmin, RIS_sol_elv_Tag(i, ccas))
        Next
        'calcolo la scala in base ai dati
        sc = 1
        ' Scale maps the whole value range onto `opz_larg_grafici`. For example, min -20, max 30
        ' and width 100 give sc = 2. If all values are equal the range is 0, and sc stays 1 to
        ' avoid dividing by zero.
        If Elv_Tagmax - Elv_Tagmin > 0 Then
            sc = opz_larg_grafici / (Elv_Tagmax - Elv_Tagmin)
        End If
        'Punto iniziale di grafici
        xv = Xp - opz_larg_grafici

        pln2 = New G2dPoligono
        ' Baseline value: 0 when the values change sign or touch zero, otherwise the extreme
        ' nearest zero. All positive uses the min; all negative uses the max.
        Dim loc_min As Double = 0
        'determina il punto minimo rispetto a cui diagrammare il minimo
        If Elv_Tagmax > 0 AndAlso Elv_Tagmin > 0 Then
            loc_min = Elv_Tagmin
        ElseIf Elv_Tagmax < 0 AndAlso Elv_Tagmin < 0 Then
            loc_min = Elv_Tagmax
        End If

        'gestisce il riempimento con o senza sfumature della casella contenitrice
        Dim stilsofd As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
        stilsofd.UsaRiempimento = True
        stilsofd.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        stilsofd.Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8)

        ' The background box starts half a graph gap left of `xv` and is a fixed 150 wide. It
        ' extends 10 beyond the first and last elevation heights.
        pt1 = New G2dPunto(xv - opz_dist_grafici * 0.5, RIS_quo_elv(0) + 10)
        pt2 = New G2dPunto(pt1.x + 150, RIS_quo_elv(RIS_num_elv - 2) - 10)

        ' Five vertices with the last equal to the first, so the rectangle is explicitly closed.
        pln = New G2dPoligono(5)
        pln.Vertice(0) = pt1
        pln.Vertice(1) = New G2dPunto(pt2.x, pt1.y)
        pln.Vertice(2) = pt2
        pln.Vertice(3) = New G2dPunto(pt1.x, pt2.y)
        pln.Vertice(4) = pln.Vertice(0)
        dis.AggiungiPoligono(pln, "", Color.Red, stl_tensm_x.Indice, stilsofd.Indice)
        ' The loop builds `pln2` and draws the per-station graphics in the same pass.
        For i = 0 To RIS_num_elv - 2

            ' The minimum always maps to `Xp` and larger values move left toward `xv`. With min
            ' -20, sc 2 and baseline 0, the baseline sits at `Xp - 40`.
            pt_bas = New G2dPunto(Xp - (loc_min - Elv_Tagmin) * sc, RIS_quo_elv(i))

            ' Continuing the example, 30 lands at `Xp - 100` (= `xv`) and -20 lands at `Xp`. The
            ' point's y is the station's elevation.
            pt_val = New G2dPunto(Xp - (RIS_sol_elv_Tag(i, ccas) - Elv_Tagmin) * sc, RIS_quo_elv(i))

            ' The outline opens on the baseline at the first station and closes on the baseline at
            ' the last. The filled area is therefore bounded by the baseline on one side and the
            ' value curve on the other.
            If i = 0 Then
                pln2.Aggiungi(pt_bas)
            End If
            pln2.Aggiungi(pt_val)
            If i = RIS_num_elv - 2 Then
                pln2.Aggiungi(pt_bas)
            End If
            dis.AggiungiSegmento(pt_bas, pt_val, "", Color.FromArgb(255, 255, 180, 20), stl_tensm_x.Indice)

            ' Positive values are labelled 5 units to the left and right-aligned. Zero or negative
            ' values are labelled 5 units to the right and left-aligned. Labels are rounded to one
            ' decimal.
            If RIS_sol_elv_Tag(i, ccas) > 0 Then
                dis.AggiungiTesto(pt_val.Traslato(-5, 0), Math.Round(RIS_sol_elv_Tag(i, ccas), 1).ToString, 0, New Allineamento(AllinOriz.Destrallinea, AllinVert.Centrato), "", Color.Black, stltxt.Indice)
            Else
                dis.AggiungiTesto(pt_val.Traslato(5, 0), Math.Round(RIS_sol_elv_Tag(i, ccas), 1).ToString, 0, New Allineamento(AllinOriz.Sinistrallinea, AllinVert.Centrato), "", Color.Black, stltxt.Indice)
            End If

        Next
        ' The area polygon is added after all segments and labels, using the fill style chosen
        ' above.
        dis.AggiungiPoligono(pln2, "", Color.FromArgb(255, 255, 180, 20), stl_tensm_x.Indice, stilrtn.Indice)
        pt_cnt_tit = New G2dPunto(xv + (0.5 * (Elv_Tagmax + Elv_Tagmin) - Elv_Tagmin) * sc, RIS_quo_elv(0))

        ' The title box is anchored at the background box's corner with the box's width, height
        ' 30, no rotation and expandable fitting. Its text is Italian or English according to
        ' `lc`.
        dis.AggiungiCasellaTesto(pt1,
                                 pt2.x - pt1.x,
                                 30,
                                 lin_txt_("- Taglio -" & vbCrLf & "[daN]", "- Shear F. -" & vbCrLf & "[daN]", lc),
                                 0,
                                 New Allineamento(AllinOriz.Centrato, AllinVert.Centrato),
                                 Cad.MCAdattamento.Espandibile,
                                 G2d.MarginiRett.Uguali(2),
                                 "",
                                 Color.Black,
                                 stlsfdtxtmat.Indice)

    End Sub

    ''' <summary>
    ''' Disegna Diagramma del Taglio relativo ad una combinazione DATA
    ''' </summary>
    ''' <param name="Yp">Coordinata geometrica Y di riferimento per lo schema</param>
    ''' <param name="lc">Codice della lingua in cui scrive il testo (= "I" oppure "E")</param>
    Public Sub DisegnaSollecitazioni_fnd_Tag(ByVal dis As ICadDisegno, ByVal ccas As Integer, ByVal Yp As Double, ByVal Tlin As Boolean, ByVal lc As String, Optional ByVal rel As Boolean = False)
        Dim i As Integer
        Dim pt0, pt1, pt2 As G2dPunto
        Dim pt_bas, pt_val As G2dPunto
        Dim pln, pln1, pln2 As G2dPoligono
        Dim stl_tensm_x As CadStileTratto
        Dim yv, sc As Double
        Dim pt_cnt_tit As G2dPunto
        Dim coltit1, coltit2 As Color
        Dim mensF_sx_e, mensF_dx_e As Double

        pt0 = Nothing

        ' The same two global colours as the elevation diagram, used the same way.
        coltit1 = g_dp.ParGlo(0).ParColor(13)
        coltit2 = g_dp.ParGlo(0).ParColor(14)

        'gestisce il riempimento con o senza sfumature
        Dim stilrtn As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
        stilrtn.UsaRiempimento = True
        ' Flat half-alpha fill or horizontal gradient, matching the elevation diagram.
        If tmp_dis_grad = False Then
            stilrtn.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            stilrtn.Riempimento.Colore = Col.MoltiplicaAlpha(coltit1, 0.5)
        Else
            stilrtn.Riempimento.Tipo = CadDatiTinta.TipoRetino.GradientLineare
            stilrtn.Riempimento.GradLinColore0 = Col.MoltiplicaAlpha(coltit1, 1)
            stilrtn.Riempimento.GradLinColore1 = Col.MoltiplicaAlpha(coltit1, 0.1)
            stilrtn.Riempimento.GradLinAngolo = 0
        End If

        Dim stltxt As CadStileTesto
        ' Label size parameter chosen by `rel`, as in the elevation diagram.
        If rel Then
            stltxt = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stltxt = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If

        stltxt.UsaSfondo = True
        stltxt.UsaBordo = True
        stltxt.TrattoBordo.Spessore = 0.01
        stltxt.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
        stltxt.RiempimentoBordo.Colore = Color.Black
        stltxt.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
        stltxt.RiempimentoSfondo.Colore = Color.WhiteSmoke

        ' A second fill with light-grey forward-diagonal hatching over a faint background. It
        ' marks the sub-range of the diagram collected in `pln2`.
        Dim stlrtnrig As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
        stlrtnrig.UsaRiempimento = True
        stlrtnrig.Riempimento.Tipo = CadDatiTinta.TipoRetino.Righe
        stlrtnrig.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.ForDiag
        stlrtnrig.Riempimento.MotivoColore = Color.LightGray
        stlrtnrig.Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.5)

        Dim stlsfdtxtmat As CadStileTesto = dis.Stili.AggiungiStileTesto(1, "Arial", True)
        stlsfdtxtmat.UsaSfondo = True
        stlsfdtxtmat.UsaBordo = True
        stlsfdtxtmat.TrattoBordo.Spessore = 0.01
        stlsfdtxtmat.RiempimentoBordo.Colore = coltit2
        'gestisce il riempimento con o senza sfumature
        If tmp_dis_grad = False Then
            stlsfdtxtmat.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
            stlsfdtxtmat.RiempimentoSfondo.Colore = Col.MoltiplicaAlpha(coltit1, 0.5)
        Else
            stlsfdtxtmat.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.GradientLineare
            stlsfdtxtmat.RiempimentoSfondo.GradLinColore0 = Col.MoltiplicaAlpha(coltit1, 1)
            stlsfdtxtmat.RiempimentoSfondo.GradLinColore1 = Color.White
            ' Here the title gradient uses angle 0, because the title box is rotated by a quarter
            ' turn below.
            stlsfdtxtmat.RiempimentoSfondo.GradLinAngolo = 0
        End If
        stl_tensm_x = dis.Stili.AggiungiStileTratto(0.01, True)
        stl_tensm_x.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        stl_tensm_x.Riempimento.Colore = Col.MoltiplicaAlpha(coltit2, 1)
        stl_tensm_x.UsaRiempimento = True

        ' Extremes run over every foundation station, indices 0 to `RIS_num_fnd - 1`.
        Dim fnd_Tagmax As Double = RIS_sol_fnd_Tag(0, ccas)
        For i = 1 To RIS_num_fnd - 1
            fnd_Tagmax = Math.Max(fnd_Tagmax, RIS_sol_fnd_Tag(i, ccas))
        Next

        Dim fnd_Tagmin As Double = RIS_sol_fnd_Tag(0, ccas)
        For i = 1 To RIS_num_fnd - 1
            fnd_Tagmin = Math.Min(fnd_Tagmin, RIS_sol_fnd_Tag(i, ccas))
        Next

        'calcolo la scala in base ai dati

        sc = 1
        ' Same scaling rule: the full value range spans `opz_larg_grafici`, with 1 kept when the
        ' range is 0.
        If fnd_Tagmax - fnd_Tagmin > 0 Then
            sc = opz_larg_grafici / (fnd_Tagmax - fnd_Tagmin)
        End If
        'Punto iniziale di grafici
        yv = Yp - opz_larg_grafici
        pln1 = New G2dPoligono
        pln2 = New G2dPoligono
        ' Baseline value chosen as in the elevation diagram: 0 across a sign change, else the
        ' extreme closest to zero.
        Dim loc_min As Double = 0
        'determina il punto minimo rispetto a cui diagrammare il minimo
        If fnd_Tagmax > 0 AndAlso fnd_Tagmin > 0 Then
            loc_min = fnd_Tagmin
        ElseIf fnd_Tagmax < 0 AndAlso fnd_Tagmin < 0 Then
            loc_min = fnd_Tagmax
        End If

        'gestisce il riempimento con o senza sfumature della casella contenitrice
        Dim stilsofd As CadStileRetino = dis.Stili.AggiungiStileRetino(False)
        stilsofd.UsaRiempimento = True
        stilsofd.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        stilsofd.Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8)

        ' The box spans 10 beyond the first and last foundation abscissas. Vertically it covers
        ' the graph width plus half a graph gap on each side, centred on the band from `yv` to
        ' `Yp`.
        pt1 = New G2dPunto(RIS_quo_fnd(0) - 10, yv - opz_dist_grafici * 0.5)
        pt2 = New G2dPunto(RIS_quo_fnd(RIS_num_fnd - 1) + 10, yv + opz_larg_grafici + opz_dist_grafici * 0.5)
        pln = New G2dPoligono(5)
        pln.Vertice(0) = pt1
        pln.Vertice(1) = New G2dPunto(pt2.x, pt1.y)
        pln.Vertice(2) = pt2
        pln.Vertice(3) = New G2dPunto(pt1.x, pt2.y)
        pln.Vertice(4) = pln.Vertice(0)
        dis.AggiungiPoligono(pln, "", Color.Red, stl_tensm_x.Indice, stilsofd.Indice)

        'Inizzializza le mensole
        mensF_sx_e = 0.0
        mensF_dx_e = 0.0

        ' The offsets are non-zero only for `Tipo_Muro.a_muratura` with global flag 10 off. Type 0
        ' uses one value for both sides; type 1 uses separate values. Any other type leaves both
        ' at 0.
        If ESG1_tipo = Tipo_Muro.a_muratura AndAlso g_dp.ParGlo(0).ParBoolean(10) = False Then
            If ESG1_mensF_tipo = 0 Then
                mensF_sx_e = ESG1_mensF_0_c
                mensF_dx_e = ESG1_mensF_0_c
            ElseIf ESG1_mensF_tipo = 1 Then
                mensF_sx_e = ESG1_mensF_1_c
                mensF_dx_e = ESG1_mensF_1_e
            End If
        End If

        For i = 0 To RIS_num_fnd - 1
            ' Vertical counterpart of the elevation mapping: the minimum maps to `Yp`, the maximum
            ' maps to `yv = Yp - opz_larg_grafici`, and x is the station abscissa.
            pt_bas = New G2dPunto(RIS_quo_fnd(i), Yp - (loc_min - fnd_Tagmin) * sc)

            pt_val = New G2dPunto(RIS_quo_fnd(i), Yp - (RIS_sol_fnd_Tag(i, ccas) - fnd_Tagmin) * sc)

            If i = 0 Then
                pln1.Aggiungi(pt_bas)

            End If

            ' `pln2` collects stations from node `FEM_pFsx0`'s x minus `mensF_dx_e` to node
            ' `FEM_pFdx0`'s x plus `mensF_sx_e`. Its baseline corners are added only when a
            ' station's x exactly equals a bound, since the comparison is exact Double equality.
            If pt_val.x = f2d.fem_nod(FEM_pFsx0, 0) - mensF_dx_e Then
                pln2.Aggiungi(pt_bas)
                pln2.Aggiungi(pt_val)
            ElseIf pt_val.x > f2d.fem_nod(FEM_pFsx0, 0) - mensF_dx_e And pt_val.x < f2d.fem_nod(FEM_pFdx0, 0) + mensF_sx_e Then
                pln2.Aggiungi(pt_val)
            ElseIf pt_val.x = f2d.fem_nod(FEM_pFdx0, 0) + mensF_sx_e Then
                pln2.Aggiungi(pt_val)
                pln2.Aggiungi(pt_bas)
            End If

            ' `pln1` always receives every station, so it outlines the whole diagram whatever
            ' `pln2` contains.
            pln1.Aggiungi(pt_val)

            If i = RIS_num_fnd - 1 Then
                pln1.Aggiungi(pt_bas)

            End If

            dis.AggiungiSegmento(pt_bas, pt_val, "", Color.FromArgb(255, 255, 180, 20), stl_tensm_x.Indice)

            ' Positive labels are shifted -5 in y and non-positive labels +5. Each is centred
            ' horizontally with the vertical alignment shown and rounded to one decimal.
            If RIS_sol_fnd_Tag(i, ccas) > 0 Then
                dis.AggiungiTesto(pt_val.Traslato(0, -5), Math.Round(RIS_sol_fnd_Tag(i, ccas), 1).ToString, 0, New Allineamento(AllinOriz.Centrato, AllinVert.Destrallinea), "", Color.Black, stltxt.Indice)
            Else
                dis.AggiungiTesto(pt_val.Traslato(0, 5), Math.Round(RIS_sol_fnd_Tag(i, ccas), 1).ToString, 0, New Allineamento(AllinOriz.Centrato, AllinVert.Sinistrallinea), "", Color.Black, stltxt.Indice)

            End If
        Next
        ' `pln1` is drawn with the main fill, then `pln2` is drawn with the hatched fill so it
        ' overlays the matching portion.
        dis.AggiungiPoligono(pln1, "", Color.FromArgb(255, 255, 180, 20), stl_tensm_x.Indice, stilrtn.Indice)
        dis.AggiungiPoligono(pln2, "", Color.FromArgb(255, 255, 180, 20), stl_tensm_x.Indice, stlrtnrig.Indice)
        pt_cnt_tit = New G2dPunto(RIS_quo_fnd(0), yv + (0.5 * (fnd_Tagmax + fnd_Tagmin) - fnd_Tagmin) * sc)

        ' The title box uses the box's height as its length and a rotation of π/2, so it runs
        ' vertically along the box's left edge from `pt1`.
        dis.AggiungiCasellaTesto(pt1,
                                 pt2.y - pt1.y,
                                 30,
                                 lin_txt_("- Taglio -" & vbCrLf & "[daN]", "- Shear F. -" & vbCrLf & "[daN]", lc),
                                 Math.PI / 2,
                                 New Allineamento(AllinOriz.Centrato, AllinVert.Centrato),
                                 Cad.MCAdattamento.Espandibile,
                                 G2d.MarginiRett.Uguali(2),
                                 "",
                                 Color.Black,
                                 stlsfdtxtmat.Indice)

    End Sub

End Module
End Namespace

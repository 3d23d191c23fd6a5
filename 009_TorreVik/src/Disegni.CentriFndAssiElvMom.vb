' Draws diagrams onto a MideVan drawing: numbered markers for the centres, dashed reference
' circles around one or all centres, a level scale along the foundation axes, and a bending-moment
' diagram along the elevation for one case. Each procedure first registers its own text, stroke
' and hatch styles in dis.Stili and then passes their Indice values to the shapes it adds. The
' styles therefore always exist before any shape refers to them. The geometry comes from shared
' module-level arrays and counts (STB1_Ctr_*, RIS_*, cp2_cx). When rel is True, the text
' background size is read from the DisSfondoTestoLung global parameter; otherwise it is read from
' DisSfondoTestoLarg.
Namespace TorreVik
Partial Module Disegni

    ''' <summary>
    ''' Disegno maglia
    ''' </summary>
    ''' <param name="dis">Disegno su cui disegnare</param>
    Sub Disegna_magliaCentri(ByVal dis As MideVan.ICadDisegno, Optional ByVal rel As Boolean = False)
        ' Three styles are built here: a boxed text style for the numbers, a solid black outline,
        ' and a solid grey fill for the marker circles.
        Dim stileTst As MideVan.CadStileTesto
        Dim stileRtn As MideVan.CadStileRetino
        Dim stileTrt As MideVan.CadStileTratto
        If rel Then
            stileTst = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stileTst = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        With stileTst
            .UsaSfondo = True
            .UsaBordo = True
            .TrattoBordo.Spessore = 0.01
            .RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .RiempimentoBordo.Colore = Color.Black
            .RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .RiempimentoSfondo.Colore = Color.WhiteSmoke
        End With

        stileTrt = dis.Stili.AggiungiStileTratto(0.01, True)
        With stileTrt
            .Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .Riempimento.Colore = Color.Black
            .UsaRiempimento = True
        End With

        stileRtn = dis.Stili.AggiungiStileRetino(False)
        With stileRtn
            .UsaRiempimento = True
            .Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .Riempimento.Colore = Color.Gray
        End With

        Dim pc_i As MideVan.G2dPunto
        ' Loops over indices 0 to STB1_Ctr_num - 1, so nothing is drawn when the count is zero.
        ' Each label shows the index plus one, so the first centre is labelled 1.
        For I As Integer = 0 To STB1_Ctr_num - 1
            pc_i = New MideVan.G2dPunto(STB1_Ctr_x(I), STB1_Ctr_z(I))
            dis.AggiungiCerchio(pc_i, 2, , Color.Black, stileTrt.Indice, stileRtn.Indice)
            ' The label is anchored 3 units left of the centre, left-aligned and vertically
            ' centred on the marker's height.
            dis.AggiungiTesto(pc_i.Traslato(-3, 0), (I + 1).ToString, 0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Sinistra, MideVan.G2d.AllinVert.Centro), , Color.Black, stileTst.Indice)
        Next I

    End Sub

    ''' <summary>
    ''' Disegna almeno per ora i raggi dei centri
    ''' </summary>
    Sub Disegna_raggiCentri(ByVal dis As MideVan.ICadDisegno, ByVal indC As Integer, Optional ByVal rel As Boolean = False)

        Dim stileTst As MideVan.CadStileTesto
        Dim stileTrt As MideVan.CadStileTratto
        If rel Then
            stileTst = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stileTst = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        With stileTst
            .UsaSfondo = True
            .UsaBordo = True
            .TrattoBordo.Spessore = 0.01
            .RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .RiempimentoBordo.Colore = Color.Black
            .RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .RiempimentoSfondo.Colore = Color.WhiteSmoke
        End With

        ' A dashed stroke with equal dash and gap of 0.2 and no fill, so the reference circles do
        ' not hide each other.
        stileTrt = dis.Stili.AggiungiStileTratto(0.01, False)
        With stileTrt
            .Tratto.Tratteggio = {0.2, 0.2}
            .UsaRiempimento = False
        End With

        ' indC = -1 selects every centre, and any other value draws only that one index. The
        ' caller must keep indC within 0 to STB1_Ctr_num - 1.
        Dim i_min As Integer = 0
        Dim i_max As Integer = STB1_Ctr_num - 1
        If indC <> -1 Then
            i_min = indC
            i_max = indC
        End If
        Dim pc_i As MideVan.G2dPunto
        Dim rai_db As Double
        For I As Integer = i_min To i_max
            pc_i = New MideVan.G2dPunto(STB1_Ctr_x(I), STB1_Ctr_z(I))
            ' Adds a size-20 circle at every centre with a translucent light grey fill (alpha 100)
            ' and the literal style indices 1 and 0.
            dis.AggiungiCerchio(pc_i, 20, "", Color.FromArgb(100, 220, 220, 220), 1, 0)
            ' The bound is inclusive, so STB1_Ctr_rg_num + 1 circles are drawn. For example, with
            ' ini 5, pas 10 and num 2, the sizes passed are 2*5 = 10, 2*15 = 30 and 2*25 = 50.
            For J As Integer = 0 To STB1_Ctr_rg_num
                rai_db = 2 * (STB1_Ctr_rg_ini + J * STB1_Ctr_rg_pas)
                dis.AggiungiCerchio(pc_i, rai_db, "", Color.LightGray, stileTrt.Indice, 1)
            Next J
        Next I

    End Sub

    ''' <summary>
    ''' Disegno sollecitazioni fondazione
    ''' </summary>
    ''' <param name="dis">Disegno su cui disegnare</param>
    ''' <param name="Yp">Quota piano fondazione vicolo sopra le fondazioni</param>
    ''' <param name="rel">Indica se disegnare per relazione</param>
    Sub DisegnaSollecitazioni_fnd_assi(ByVal dis As MideVan.ICadDisegno, ByVal Yp As Double, Optional ByVal rel As Boolean = False)
        Dim stile As MideVan.CadStileTesto
        Dim trt_vrt As MideVan.CadStileTratto
        Dim trt_nrm As MideVan.CadStileTratto
        If rel Then
            stile = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stile = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        With stile
            .UsaSfondo = True
            .UsaBordo = True
            .TrattoBordo.Spessore = 0.01
            .RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .RiempimentoBordo.Colore = Color.Black
            .RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .RiempimentoSfondo.Colore = Color.WhiteSmoke
        End With

        ' Red strokes draw the 10-unit ticks and black strokes draw the level marks and the base
        ' line.
        trt_vrt = dis.Stili.AggiungiStileTratto(0.01, True)
        With trt_vrt
            .Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .Riempimento.Colore = Color.Red
            .UsaRiempimento = True
        End With

        trt_nrm = dis.Stili.AggiungiStileTratto(0.01, True)
        With trt_nrm
            .Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .Riempimento.Colore = Color.Black
            .UsaRiempimento = True
        End With

        Dim p1 As MideVan.G2dPunto = N_P
        Dim p2 As MideVan.G2dPunto = N_P

        ' The scale starts at the first foundation level on the x axis, and all marks are placed
        ' below Yp at fixed offsets of 28 to 40 units.
        p1 = New MideVan.G2dPunto(RIS_quo_fnd(0), Yp)
        p2 = New MideVan.G2dPunto(p1.x, Yp)

        ' The span runs between the two axes taken from cp2_cx. When it is zero or negative, no
        ' 10-unit ticks are drawn, and the base line is still drawn.
        Dim dist_assi As Double = cp2_cx(2, 0) - cp2_cx(3, 0)
        ' Assigning the Double to an Integer rounds to the nearest whole number. For example, a
        ' span of 47 gives 4.7, which rounds to 5 ticks at 10, 20 … 50, so the last tick can fall
        ' past the span.
        Dim num_seg As Integer = dist_assi / 10
        Dim distx As Double
        For J As Integer = 1 To num_seg
            distx = J * 10
            dis.AggiungiSegmento(p1.Traslato(distx, -30), p1.Traslato(distx, -35), , , trt_vrt.Indice)
        Next

        ' Each foundation level gets a value label rounded to one decimal, set 28 units below Yp,
        ' right-aligned and rotated by PG2 / 2, plus a black mark from 30 to 40 units below.
        For I As Integer = 0 To RIS_num_fnd - 1
            dis.AggiungiTesto(New MideVan.G2dPunto(RIS_quo_fnd(I), p1.y - 28), Math.Round(RIS_quo_fnd(I), 1).ToString, PG2 / 2, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Destra, MideVan.G2d.AllinVert.Centro), , , stile.Indice)
            dis.AggiungiSegmento(New MideVan.G2dPunto(RIS_quo_fnd(I), p1.y - 30), New MideVan.G2dPunto(RIS_quo_fnd(I), p1.y - 40), , , trt_nrm.Indice)
        Next

        ' The base line sits 30 units below Yp, where the ticks start, and extends 10 units past
        ' each end of the span.
        dis.AggiungiSegmento(p1.Traslato(-10, -30), p1.Traslato(dist_assi + 10, -30), , , trt_nrm.Indice)
    End Sub

    ''' <summary>
    ''' Disegno del momento flettente in elevazione
    ''' </summary>
    ''' <param name="dis">Disegno su cui disegnare</param>
    ''' <param name="ccas">Indice caso su elevazione</param>
    ''' <param name="Xp">Ascissa sezione diagramma elevazione</param>
    ''' <param name="lc">Descrizione del caso</param>
    ''' <param name="rel">Indica se disegnare per relazione</param>
    Sub DisegnaSollecitazioni_elv_Mom(ByVal dis As MideVan.ICadDisegno, ByVal ccas As Integer, ByVal Xp As Double, ByVal lc As String, Optional ByVal rel As Boolean = False)

        Dim _pg1 As MideVan.G2dPunto = N_P
        Dim colore_elv As Color = g_dp.ParGlo(0).ParColor(ParGloColore.CoreRetSollecitMemb)
        Dim colore_elv_bordo As Color = g_dp.ParGlo(0).ParColor(ParGloColore.CoreTratSollecitMemb)

        ' When tmp_dis_grad is False, the fill is the configured colour at half opacity. When it
        ' is True, the fill is a linear gradient at angle 0 that fades from full opacity to 10%.
        Dim stile_riempimento As MideVan.CadStileRetino = dis.Stili.AggiungiStileRetino()
        With stile_riempimento
            .UsaRiempimento = True
            If Not tmp_dis_grad Then
                .Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
                .Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(colore_elv, 0.5)
            Else
                .Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.GradienteLineare
                .Riempimento.GradLinColore0 = MideVan.Col.MoltiplicaAlpha(colore_elv, 1)
                .Riempimento.GradLinColore1 = MideVan.Col.MoltiplicaAlpha(colore_elv, 0.1)
                .Riempimento.GradLinAngolo = 0
            End If
        End With

        Dim stile As MideVan.CadStileTesto
        If rel Then
            stile = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stile = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        With stile
            .UsaSfondo = True
            .UsaBordo = True
            .TrattoBordo.Spessore = 0.01
            .RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .RiempimentoBordo.Colore = Color.Black
            .RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .RiempimentoSfondo.Colore = Color.WhiteSmoke
        End With

        ' Only indices 0 to RIS_num_elv - 2 are scanned, and the same range is plotted below, so
        ' the last entry of RIS_sol_elv_Mom never affects the scale.
        Dim max As Double = RIS_sol_elv_Mom(0, ccas)
        Dim min As Double = RIS_sol_elv_Mom(0, ccas)

        For I As Integer = 1 To RIS_num_elv - 2
            max = Math.Max(max, RIS_sol_elv_Mom(I, ccas))
        Next I
        For I As Integer = 1 To RIS_num_elv - 2
            min = Math.Min(min, RIS_sol_elv_Mom(I, ccas))
        Next I

        ' The scale maps the range min..max onto the width opz_larg_grafici. If every value is
        ' equal, the range is zero, so mol stays 1 and the division is skipped.
        Dim mol As Double = 1

        If max - min > 0 Then
            mol = opz_larg_grafici / (max - min)
        End If

        Dim V_x As Double

        ' V_x is the left edge of the diagram, so the diagram occupies V_x to Xp.
        V_x = Xp - opz_larg_grafici

        Dim poligono_elv As MideVan.G2dPoligono = New MideVan.G2dPoligono
        Dim limite_dis As Double = 0

        ' The base line is the zero axis when the values change sign or touch zero. When every
        ' value has the same sign, the base line moves to the value nearest zero (min or max) so
        ' it stays inside the plotted width. For example, max 200, min -100 and width 60 give mol
        ' 0.2, the base line at V_x + 20, and 200 at V_x + 60.
        If max > 0 AndAlso min > 0 Then
            limite_dis = min
        ElseIf max < 0 AndAlso min < 0 Then
            limite_dis = max
        End If

        Dim st_retino As MideVan.CadStileRetino = dis.Stili.AggiungiStileRetino()
        With st_retino
            .UsaRiempimento = True
            .Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8)
        End With

        ' The frame starts half of opz_dist_grafici left of the diagram, is 150 units wide, and
        ' runs from 10 units beyond the first plotted level to 10 units beyond the last.
        Dim pb As MideVan.G2dPunto = New MideVan.G2dPunto(V_x - opz_dist_grafici * 0.5, RIS_quo_elv(0) + 10)
        Dim ph As MideVan.G2dPunto = New MideVan.G2dPunto(pb.x + 150, RIS_quo_elv(RIS_num_elv - 2) - 10)
        ' Five vertices are used, with the last repeating the first so that the outline closes.
        Dim pol As MideVan.G2dPoligono = New MideVan.G2dPoligono(5)
        pol(0) = pb
        pol(1) = New MideVan.G2dPunto(ph.x, pb.y)
        pol(2) = ph
        pol(3) = New MideVan.G2dPunto(pb.x, ph.y)
        pol(4) = pol(0)

        Dim st_vrt As MideVan.CadStileTratto = dis.Stili.AggiungiStileTratto(0.01, True)
        With st_vrt
            .Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            .Riempimento.Colore = Color.Red
            .UsaRiempimento = True
        End With
        ' The frame is added before the diagram, with a red outline and a near-white fill at 80%
        ' opacity.
        dis.AggiungiPoligono(pol, , , st_vrt.Indice, st_retino.Indice)
        Dim lim_y0, lim_y1 As MideVan.G2dPunto

        ' At each level, a horizontal segment runs from the base line to the scaled moment. The
        ' polygon opens with the base-line point at the first level, collects every value point,
        ' and closes back on the base line at the last level, so the filled area lies between the
        ' curve and the base line.
        For I As Integer = 0 To RIS_num_elv - 2
            lim_y0 = New MideVan.G2dPunto(V_x + (limite_dis - min) * mol, RIS_quo_elv(I))
            lim_y1 = New MideVan.G2dPunto(V_x + (RIS_sol_elv_Mom(I, ccas) - min) * mol, RIS_quo_elv(I))

            If I = 0 Then
                poligono_elv.Aggiungi(lim_y0)
            End If

            poligono_elv.Aggiungi(lim_y1)

            If I = RIS_num_elv - 2 Then
                poligono_elv.Aggiungi(lim_y0)
            End If

            dis.AggiungiSegmento(lim_y0, lim_y1, , Color.FromArgb(255, 255, 180, 20), st_vrt.Indice)

            ' Positive values get their label 5 units to the right, and zero or negative values
            ' get it 5 units to the left, with the alignment flipped to match.
            If RIS_sol_elv_Mom(I, ccas) > 0 Then
                dis.AggiungiTesto(lim_y1.Traslato(5, 0), Math.Round(RIS_sol_elv_Mom(I, ccas), 1).ToString, 0F, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Destra, MideVan.G2d.AllinVert.Centro), , , stile.Indice)
            Else
                dis.AggiungiTesto(lim_y1.Traslato(-5, 0), Math.Round(RIS_sol_elv_Mom(I, ccas), 1).ToString, 0F, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Sinistra, MideVan.G2d.AllinVert.Centro), , , stile.Indice)
            End If

        Next I

        dis.AggiungiPoligono(poligono_elv, , Color.FromArgb(255, 255, 180, 20), st_vrt.Indice, stile_riempimento.Indice)

        ' The caption box spans the frame's width, is 30 units high, and shows the title from
        ' lin_txt_ built from the two captions and lc, with the unit daN*cm on a second line.
        dis.AggiungiCasellaTesto(pb, ph.x - pb.x, 30, String.Concat(lin_txt_("- Momento -", "- Bending M. -", lc), vbCrLf, "[daN*cm]"), 0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Centro), MideVan.Cad.MCAdattamento.DentroSxAltoBasso, MideVan.G2d.MarginiRett.Uguali(2), , , stile.Indice)

    End Sub

End Module
End Namespace

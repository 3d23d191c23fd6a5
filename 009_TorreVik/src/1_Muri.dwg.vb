' Draws a band chart of the foundation's shear safety factor for one load case into a CAD drawing,
' with one station for each foundation abscissa in RIS_quo_fnd. The routine first adds its fill,
' line and text styles to the drawing. It then reads the verdict and the value range from
' RisultatiPerCaso and scales that range to the band height. Each station is plotted as a stem
' from a baseline, with a value label above it. Stations under the wall footprint are flattened
' and get a patterned fill instead of a number, and a rotated caption with a coloured circle
' reports the overall verdict.
Imports MideVan.Cad
Imports MideVan.G2d
Imports MideVan

Namespace TorreVik
Partial Module Disegni

    '-------------------------------------------------------------------------------
    '   Fattore di sicurezza a taglio della fondazione
    '-------------------------------------------------------------------------------
    Public Sub DisegnaSollecitazioni_fnd_Tag_FS(ByVal dis As ICadDisegno, ByVal ccas As Int32, ByVal Yp As Double, ByVal lc As String, Optional ByVal rel As Boolean = False)
        Dim t_enne As CadStileRetino
        Dim t_mattoni As CadStileRetino

        Dim tam_t_diAllargamento As CadStileTesto
        Dim t_enne_tratt As CadStileTratto

        Dim aggiungi_b_1 As CadStileTesto

        Dim sol_xy As G2dPoligono
        Dim sol_xy_up As G2dPoligono

        Dim col_a, col_c As Color
        Dim ris_xy_txt As G2dPunto
        Dim fattor_z As Double

        Dim old_d_pfropoEsterno2, old_d_pfropoEsterno As Double

        Dim risu_tmp As G2dPunto
        Dim ris_xy As G2dPunto

        Dim rtsg As RisultatoVerificaMuro

        col_c = g_dp.ParGlo(0).ParColor(23)
        col_a = g_dp.ParGlo(0).ParColor(24)

        ' Fill for the area between the curve and the baseline: half-transparent solid col_c, or a
        ' horizontal gradient when tmp_dis_grad is set.
        t_enne = dis.Stili.AggiungiStileRetino

        t_enne.UsaRiempimento = True
        If Not tmp_dis_grad Then
            t_enne.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            t_enne.Riempimento.Colore = Col.MoltiplicaAlpha(col_c, 0.5)
        Else
            t_enne.Riempimento.Tipo = CadDatiTinta.TipoRetino.GradLin
            t_enne.Riempimento.GradLinColore0 = Col.MoltiplicaAlpha(col_c, 1.0)
            t_enne.Riempimento.GradLinColore1 = Col.MoltiplicaAlpha(col_c, 0.1)
            t_enne.Riempimento.GradLinAngolo = 0
        End If


        ' Fill for sol_xy_up, the part of the chart lying under the wall footprint.
        t_mattoni = dis.Stili.AggiungiStileRetino
        With t_mattoni
            .UsaRiempimento = True
            .Riempimento.Tipo = CadDatiTinta.TipoRetino.Motivo
            .Riempimento.Tipo = CadDatiTinta.TipoRetino.SimboloVettoriale
            .Riempimento.MotivoStile = CadDatiTinta.StileMotivo.AQuadri3
            .Riempimento.MotivoColore = Color.LightGray
            .Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.5)
        End With


        ' Pink label style for values below 1.0 when a verdict exists; its size comes from
        ' DisSfondoTestoLung when rel is True, otherwise from DisSfondoTestoLarg.
        If rel Then
            tam_t_diAllargamento = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            tam_t_diAllargamento = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If

        With tam_t_diAllargamento
            .UsaSfondo = True
            .UsaBordo = True
            .TrattoBordo.Spessore = 0.01
            .RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
            .RiempimentoBordo.Colore = Color.Black
            .RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
            .RiempimentoSfondo.Colore = Color.FromArgb(255, 255, 155, 155)
        End With

        ' Fixed-size style for the rotated side caption, with the same solid-or-gradient
        ' background choice as t_enne.
        aggiungi_b_1 = dis.Stili.AggiungiStileTesto(1, "Arial", True)
        With aggiungi_b_1
            .UsaSfondo = True
            .UsaBordo = True
            .TrattoBordo.Spessore = 0.01
            .RiempimentoBordo.Colore = Color.Black

            If Not tmp_dis_grad Then
                .RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
                .RiempimentoSfondo.Colore = Col.MoltiplicaAlpha(col_c, 0.5)
            Else
                .RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.GradLin
                .RiempimentoSfondo.GradLinColore0 = Col.MoltiplicaAlpha(col_c, 1.0)
                .RiempimentoSfondo.GradLinColore1 = Color.White
                .RiempimentoSfondo.GradLinAngolo = 0
            End If


        End With

        Dim aggiungi_b_1_up As New CadStileTesto

        ' Light green label style for values of at least 1.0, and for the under-wall placeholders,
        ' when a verdict exists.
        If rel Then
            aggiungi_b_1_up = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            aggiungi_b_1_up = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If

        With aggiungi_b_1_up
            .UsaSfondo = True
            .UsaBordo = True
            .TrattoBordo.Spessore = 0.01
            .RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
            .RiempimentoBordo.Colore = Color.Black

            .RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
            .RiempimentoSfondo.Colore = Color.LightGreen

        End With


        Dim aggiungi_b_1_dw As New CadStileTesto

        ' Light grey label style, used for every station label when the verdict is Nessuno.
        If rel Then
            aggiungi_b_1_dw = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            aggiungi_b_1_dw = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If

        With aggiungi_b_1_dw
            .UsaSfondo = True
            .UsaBordo = True
            .TrattoBordo.Spessore = 0.01
            .RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
            .RiempimentoBordo.Colore = Color.Black

            .RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
            .RiempimentoSfondo.Colore = Color.LightGray

        End With

        ' Thin outline style shared by the frame, the stems and both polygons.
        t_enne_tratt = dis.Stili.AggiungiStileTratto(0.01, True)
        t_enne_tratt.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        t_enne_tratt.Riempimento.Colore = Color.DarkGray
        t_enne_tratt.UsaRiempimento = True

        Dim FattoreZ As Double = 1.0

        Dim Min_Z As Double
        Dim max_Z As Double

        ' Besides the verdict, the call yields the range in Min_Z and max_Z that the vertical
        ' scale is built from.
        rtsg = RisultatiPerCaso(TipoVerificaMuro.FondTaglio, ccas, -1, Min_Z, max_Z)
        ' Maps the range onto the band height: with Min_Z 0.5, max_Z 2.5 and opz_larg_grafici 40,
        ' FattoreZ is 20. A zero or inverted range keeps FattoreZ at 1.
        If max_Z - Min_Z > 0 Then
            FattoreZ = opz_larg_grafici / (max_Z - Min_Z)
        End If

        'Tag-74.RT.1
        Yp = Yp - opz_larg_grafici

        ' With Yp lowered by opz_larg_grafici, a value v is drawn at Yp + (v - Min_Z) * FattoreZ,
        ' so Min_Z sits on the band's bottom and max_Z on its top.
        sol_xy = New G2dPoligono
        sol_xy_up = New G2dPoligono

        ' Baseline value for the stems: 1.0 when the range straddles it, otherwise the range end
        ' nearest to 1. With Min_Z 0.8 and max_Z 3 the baseline is 1.0, drawn 0.2 * FattoreZ above
        ' Yp; with 1.4 to 3 it is 1.4, on the band's bottom.
        Dim tmp_min_max As Double = 1.0
        If max_Z > 1 AndAlso Min_Z > 1 Then
            tmp_min_max = Min_Z
        ElseIf max_Z < 1 AndAlso Min_Z < 1 Then
            tmp_min_max = max_Z
        End If

        Dim aggiungi_riept_1 As CadStileRetino
        aggiungi_riept_1 = dis.Stili.AggiungiStileRetino
        With aggiungi_riept_1
            .UsaRiempimento = True
            .Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            .Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8)
        End With

        Dim pz1, pz2 As G2dPunto
        ' Frame corners reach 10 units past the first and last stations, and half of
        ' opz_dist_grafici above and below the band.
        pz1 = New G2dPunto(RIS_quo_fnd(0) - 10, Yp - (opz_dist_grafici * 0.5))
        pz2 = New G2dPunto(RIS_quo_fnd(RIS_num_fnd - 1) + 10, Yp + opz_larg_grafici + (opz_dist_grafici * 0.5))

        Dim pz3 As G2dPoligono
        pz3 = New G2dPoligono(5)
        pz3.Vertice(0) = pz1
        pz3.Vertice(1) = New G2dPunto(pz2.X, pz1.Y)
        pz3.Vertice(2) = pz2
        pz3.Vertice(3) = New G2dPunto(pz1.X, pz2.Y)
        ' Repeating the first vertex closes the rectangle.
        pz3.Vertice(4) = pz3.Vertice(0)
        dis.AggiungiPoligono(pz3, , Color.Red, t_enne_tratt.Indice, aggiungi_riept_1.Indice)

        ' Extra widths added to the wall footprint on the left (old_d_pfropoEsterno) and right
        ' (old_d_pfropoEsterno2); they stay 0 unless the wall is masonry with ParBoolean(10) off
        ' and ESG1_mensF_tipo is 0 or 1.
        old_d_pfropoEsterno2 = 0
        old_d_pfropoEsterno = 0

        If ESG1_tipo = Tipo_Muro.a_muratura AndAlso g_dp.ParGlo(0).ParBoolean(10) = False Then
            If ESG1_mensF_tipo = 0 Then
                old_d_pfropoEsterno2 = ESG1_mensF_0_c
                old_d_pfropoEsterno = ESG1_mensF_0_c
            ElseIf ESG1_mensF_tipo = 1 Then
                old_d_pfropoEsterno2 = ESG1_mensF_1_c
                old_d_pfropoEsterno = ESG1_mensF_1_e
            End If
        End If

        Dim fs_lim As Double

        For j = 0 To RIS_num_fnd - 1
            ' Baseline point of station j, at the height of tmp_min_max.
            ris_xy = New G2dPunto(RIS_quo_fnd(j), Yp + (tmp_min_max - Min_Z) * FattoreZ)
            fattor_z = RIS_sol_fnd_S_Tag_fs(j, ccas)
            ' Stations strictly inside the widened footprint have their value replaced by the
            ' lower range bound, which puts their points on the band's bottom.
            If RIS_quo_fnd(j) > f2d.fem_nod(FEM_pFsx0, 0) - old_d_pfropoEsterno And
             RIS_quo_fnd(j) < f2d.fem_nod(FEM_pFdx0, 0) + old_d_pfropoEsterno2 Then

                fattor_z = Math.Min(Min_Z, max_Z)
            End If


            ' Clamps the plotted value to [-100, 100]; the scale is not recomputed, so a clamped
            ' point can fall outside the band.
            fs_lim = 0
            If fattor_z > 100 Then
                fs_lim = 100
            ElseIf fattor_z < -100 Then
                fs_lim = -100
            Else
                fs_lim = fattor_z
            End If
            risu_tmp = New G2dPunto(RIS_quo_fnd(j), Yp + (fs_lim - Min_Z) * FattoreZ)

            ' sol_xy runs from the first baseline point along every value point to the last
            ' baseline point, enclosing the area between curve and baseline.
            If j = 0 Then
                sol_xy.Aggiungi(ris_xy)
            End If

            ' sol_xy_up is dropped to the baseline only where a station abscissa equals a
            ' footprint edge exactly. On the left edge it goes baseline then value, and on the
            ' right edge value then baseline.
            If risu_tmp.X = f2d.fem_nod(FEM_pFsx0, 0) - old_d_pfropoEsterno Then
                sol_xy_up.Aggiungi(ris_xy)
                sol_xy_up.Aggiungi(risu_tmp)
                'Tag-85.RT.1
            ElseIf risu_tmp.X > f2d.fem_nod(FEM_pFsx0, 0) - old_d_pfropoEsterno And
                    risu_tmp.X < f2d.fem_nod(FEM_pFdx0, 0) + old_d_pfropoEsterno2 Then
                sol_xy_up.Aggiungi(risu_tmp)
            ElseIf risu_tmp.X = f2d.fem_nod(FEM_pFdx0, 0) + old_d_pfropoEsterno2 Then
                sol_xy_up.Aggiungi(risu_tmp)
                sol_xy_up.Aggiungi(ris_xy)
            End If

            sol_xy.Aggiungi(risu_tmp)

            If j = RIS_num_fnd - 1 Then
                sol_xy.Aggiungi(ris_xy)
            End If

            ' Orange stem from the baseline to the value point of every station.
            dis.AggiungiSegmento(ris_xy, risu_tmp, , Color.FromArgb(255, 255, 180, 20), t_enne_tratt.Indice)

            If RIS_quo_fnd(j) > f2d.fem_nod(FEM_pFsx0, 0) - old_d_pfropoEsterno And
                RIS_quo_fnd(j) < f2d.fem_nod(FEM_pFdx0, 0) + old_d_pfropoEsterno2 Then

                ' Stations strictly under the footprint show a " - - " placeholder instead of a
                ' number, except the first and last stations, which get no label at all.
                If j > 0 And j < RIS_num_fnd - 1 Then
                    'Tag-77.RT.1
                    If rtsg = RisultatoVerificaMuro.Nessuno Then
                        'Tag-80.RT.1
                        dis.AggiungiTesto(risu_tmp.Traslato(0, 5), " - - ", 0, New Allineamento(AllinOriz.Centro, AllinVert.Basso), , , aggiungi_b_1_dw.Indice)
                    Else
                        dis.AggiungiTesto(risu_tmp.Traslato(0, 5), " - - ", 0, New Allineamento(AllinOriz.Centro, AllinVert.Basso), , , aggiungi_b_1_up.Indice)
                    End If
                End If
            Else
                'Tag-78.RT.1
                If rtsg = RisultatoVerificaMuro.Nessuno Then
                    'Tag-80.RT.1
                    dis.AggiungiTesto(risu_tmp.Traslato(0, 5), Math.Round(fs_lim, 1).ToString, 0, New Allineamento(AllinOriz.Centro, AllinVert.Basso), , , aggiungi_b_1_dw.Indice)
                ElseIf fs_lim >= 1.0 Then
                    ' Colour is chosen from the unrounded value: 0.96 is labelled as 1 after
                    ' rounding, yet it is below 1.0 and so takes the pink style.
                    dis.AggiungiTesto(risu_tmp.Traslato(0, 5), Math.Round(fs_lim, 1).ToString, 0, New Allineamento(AllinOriz.Centro, AllinVert.Basso), , , aggiungi_b_1_up.Indice)
                Else
                    dis.AggiungiTesto(risu_tmp.Traslato(0, 5), Math.Round(fs_lim, 1).ToString, 0, New Allineamento(AllinOriz.Centro, AllinVert.Basso), , , tam_t_diAllargamento.Indice)
                End If
            End If
        Next

        ' The under-wall polygon is added after the full area so that its pattern lies over the
        ' plain fill.
        dis.AggiungiPoligono(sol_xy, , Color.FromArgb(255, 255, 180, 20), t_enne_tratt.Indice, t_enne.Indice)
        dis.AggiungiPoligono(sol_xy_up, , Color.FromArgb(255, 255, 180, 20), t_enne_tratt.Indice, t_mattoni.Indice)


        ris_xy_txt = New G2dPunto(RIS_quo_fnd(0), Yp + (((max_Z + Min_Z) * 0.5) - Min_Z) * FattoreZ)


        ' The caption fills the frame height as a 30-wide box rotated a quarter turn at pz1,
        ' worded in the language chosen through lc; Case Else covers Nessuno and any other
        ' verdict.
        Select Case rtsg
            Case RisultatoVerificaMuro.Superata
                dis.AggiungiCasellaTesto(pz1, pz2.Y - pz1.Y, 30, lin_txt_("- FS - [taglio]" + vbCrLf + "Verificato", "- SF - [shear]" + vbCrLf + "Satisfactory", lc), Math.PI / 2, New Allineamento(AllinOriz.Centro, AllinVert.Centro), MCAdattamento.Riduci, MarginiRett.Uguali(2), , , aggiungi_b_1.Indice)
                ' The indicator is a radius-8 circle with a radius-7 circle inside it, 15 units
                ' left of and 10 above the frame corner; the inner one is green for a pass, red
                ' for a failure and grey otherwise.
                dis.AggiungiCerchio(pz1.Traslato(-15, 10), 8)
                dis.AggiungiCerchio(pz1.Traslato(-15, 10), 7, , Color.LightGreen)

            Case RisultatoVerificaMuro.NonSuperata
                dis.AggiungiCasellaTesto(pz1, pz2.Y - pz1.Y, 30, lin_txt_("- FS - [taglio]" + vbCrLf + "NON Verificato", "- SF - [shear]" + vbCrLf + "Failure", lc), Math.PI / 2, New Allineamento(AllinOriz.Centro, AllinVert.Centro), MCAdattamento.Riduci, MarginiRett.Uguali(2), , , aggiungi_b_1.Indice)
                dis.AggiungiCerchio(pz1.Traslato(-15, 10), 8)
                dis.AggiungiCerchio(pz1.Traslato(-15, 10), 7, , Color.Red)

            Case Else
                dis.AggiungiCasellaTesto(pz1, pz2.Y - pz1.Y, 30, lin_txt_("- FS - [taglio]" + vbCrLf + "- - -", "- SF - [shear]" + vbCrLf + "- - -", lc), Math.PI / 2, New Allineamento(AllinOriz.Centro, AllinVert.Centro), MCAdattamento.Riduci, MarginiRett.Uguali(2), , , aggiungi_b_1.Indice)
                dis.AggiungiCerchio(pz1.Traslato(-15, 10), 8)
                dis.AggiungiCerchio(pz1.Traslato(-15, 10), 7, , Color.LightGray)

        End Select

    End Sub

End Module
End Namespace

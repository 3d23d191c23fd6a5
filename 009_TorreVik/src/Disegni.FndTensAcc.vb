' Draws into a CAD drawing a diagram of the per-sample steel stress values held in the
' module-level foundation result arrays for load case ccas, as a filled band whose top edge is at
' height Yp. Text, hatch and stroke styles are created first, then the clamped extremes of the
' samples give a vertical scale, a background panel is drawn, and a single loop adds a vertical
' bar, polygon vertices and a label for each sample. A zone between two FEM node abscissas,
' widened for masonry walls, gets its own patterned polygon and placeholder labels. The check
' outcome ris chooses the label styles and the colour of a status circle beside a rotated title
' box.
Option Strict Off
Option Explicit On

Imports MideVan.G2d
Imports MideVan

Namespace TorreVik
Partial Module Disegni

    ''' <summary>
    ''' Needs RIS_num_fnd of at least 1, because index 0 of the result arrays is read
    ''' unconditionally. rel only selects which global size value the three boxed text styles use.
    ''' Yp is the upper edge of the plot band.
    ''' </summary>
    Public Sub DisegnaSollecitazioni_fnd_tens_Acc(ByVal dis As ICadDisegno, ByVal ccas As Integer, ByVal Yp As Double, ByVal lc As String, Optional ByVal rel As Boolean = False)
        Dim sty_retino_acc, sty_retino_acc_msf, sty_retino_sfondo As CadStileRetino
        Dim sty_testo_r, sty_testo_gr_r, sty_testo_nc_r As CadStileTesto
        Dim sty_testo_nc As CadStileTesto
        Dim max, min As Double
        Dim scala, Ypp As Double
        Dim i As Integer
        Dim T0, T1, T2, T1f, T2f, tens_verab As Double
        Dim pp, p0, p1, p2, p1c As G2dPunto
        Dim poligono, poligono_f, poligono_msf As G2dPoligono
        Dim ris As RisultatoVerificaMuro
        Dim msg_txt As String
        Dim cl_ACC_L, cl_ACC_S As System.Drawing.Color
        Dim crit_max, crit_min As Double
        '-------------------------------------------------------
        '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
        cl_ACC_L = g_dp.ParGlo(0).ParColor(25)
        cl_ACC_S = g_dp.ParGlo(0).ParColor(26)
        '------------------------------------------------------------------------
        '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
        '
        '--------------------------------------------------------------------------------
        '< Definizione stili cad
        sty_retino_acc = dis.Stili.AggiungiStileRetino(False)
        ' With tmp_dis_grad off the diagram fill is a flat half-alpha colour. With it on, the fill
        ' is a horizontal linear gradient that fades from the full colour to 0.1 alpha.
        sty_retino_acc.UsaRiempimento = True

        If tmp_dis_grad = False Then

            sty_retino_acc.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
            sty_retino_acc.Riempimento.Colore = Col.MoltiplicaAlpha(cl_ACC_L, 0.5)

        Else

            sty_retino_acc.Riempimento.Tipo = CadDatiTinta.TipoRetino.Gradiente
            sty_retino_acc.Riempimento.GradLinColore0 = Col.MoltiplicaAlpha(cl_ACC_L, 1)
            sty_retino_acc.Riempimento.GradLinColore1 = Col.MoltiplicaAlpha(cl_ACC_L, 0.1)
            sty_retino_acc.Riempimento.GradLinAngolo = 0
        End If

        sty_retino_acc_msf = dis.Stili.AggiungiStileRetino(False)
        sty_retino_acc_msf.UsaRiempimento = True
        sty_retino_acc_msf.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
        sty_retino_acc_msf.Riempimento.Tipo = CadDatiTinta.TipoRetino.Bitmap
        sty_retino_acc_msf.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.Moduli
        sty_retino_acc_msf.Riempimento.MotivoColore = Color.LightGray
        sty_retino_acc_msf.Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.5)

        Dim sty_tratto_acc As CadStileTratto

        If rel = True Then

            ' Three boxed label styles share the same size and border settings and differ only in
            ' colours. sty_testo_r (black border, light green) and sty_testo_gr_r (red border,
            ' pink) mark values at or above 1 and below 1 respectively. sty_testo_nc_r (light
            ' grey) is used when ris is Nessuno.
            sty_testo_r = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)

        Else

            sty_testo_r = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)

        End If

        sty_testo_r.UsaSfondo = True
        sty_testo_r.UsaBordo = True
        sty_testo_r.TrattoBordo.Spessore = 0.01
        sty_testo_r.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Continuo
        sty_testo_r.RiempimentoBordo.Colore = Color.Black
        sty_testo_r.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Continuo
        sty_testo_r.RiempimentoSfondo.Colore = Color.LightGreen

        If rel = True Then

            sty_testo_gr_r = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)

        Else

            sty_testo_gr_r = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)

        End If

        sty_testo_gr_r.UsaSfondo = True
        sty_testo_gr_r.UsaBordo = True
        sty_testo_gr_r.TrattoBordo.Spessore = 0.01
        sty_testo_gr_r.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Continuo
        sty_testo_gr_r.RiempimentoBordo.Colore = Color.Red
        sty_testo_gr_r.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Continuo
        sty_testo_gr_r.RiempimentoSfondo.Colore = Color.FromArgb(255, 255, 155, 155)

        sty_testo_nc_r = New CadStileTesto

        If rel = True Then

            sty_testo_nc_r = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)

        Else

            sty_testo_nc_r = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)

        End If

        sty_testo_nc_r.UsaSfondo = True
        sty_testo_nc_r.UsaBordo = True
        sty_testo_nc_r.TrattoBordo.Spessore = 0.01
        sty_testo_nc_r.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Continuo
        sty_testo_nc_r.RiempimentoBordo.Colore = Color.Black
        sty_testo_nc_r.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Continuo
        sty_testo_nc_r.RiempimentoSfondo.Colore = Color.LightGray

        '-------------------------
        sty_testo_nc = dis.Stili.AggiungiStileTesto(1.0#, "Arial", True)
        sty_testo_nc.UsaSfondo = True
        sty_testo_nc.UsaBordo = True
        sty_testo_nc.TrattoBordo.Spessore = 0.01
        sty_testo_nc.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Continuo
        sty_testo_nc.RiempimentoBordo.Colore = Color.Black
        '-
        sty_testo_nc.RiempimentoBordo.Colore = cl_ACC_S
        '--
        If tmp_dis_grad = False Then

            sty_testo_nc.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Continuo
            sty_testo_nc.RiempimentoSfondo.Colore = Col.MoltiplicaAlpha(cl_ACC_L, 0.5)

        Else

            sty_testo_nc.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Gradiente
            sty_testo_nc.RiempimentoSfondo.GradLinColore0 = Col.MoltiplicaAlpha(cl_ACC_L, 1)
            sty_testo_nc.RiempimentoSfondo.GradLinColore1 = Color.White

            sty_testo_nc.RiempimentoSfondo.GradLinAngolo = 90

        End If



        sty_tratto_acc = dis.Stili.AggiungiStileTratto(0.01, True)
        sty_tratto_acc.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
        sty_tratto_acc.Riempimento.Colore = Color.IndianRed
        sty_tratto_acc.UsaRiempimento = True

        '-------------------------------
        ris = RisultatiPerCaso(TipoVerificaMuro.FondTensioneLimAcciaio, ccas, -1, crit_max, crit_min)
        max = RIS_sol_fnd_TensAccMax(0, ccas)
        For i = 1 To RIS_num_fnd - 1
            max = Math.Max(max, RIS_sol_fnd_TensAccMax(i, ccas))
        Next i
        ' Extremes are clamped to ±10000 so one runaway sample cannot flatten the scale. For
        ' example, samples 50, 80 and 25000 give max = 10000.
        max = Math.Max(Math.Min(max, 10000.0#), -10000.0#)
        min = RIS_sol_fnd_TensAccMax(0, ccas)
        For i = 1 To RIS_num_fnd - 1
            min = Math.Min(min, RIS_sol_fnd_TensAccMax(i, ccas))
        Next i
        min = Math.Min(Math.Max(min, -10000.0#), 10000.0#)


        '-------------------------
        scala = 1.0#
        ' The scale maps the range min..max onto opz_larg_grafici. For max = 200, min = -100 and a
        ' width of 30, scala = 0.1, so 200 plots at Ypp + 30 = Yp and -100 at Ypp. When every
        ' sample is equal, scala stays 1 and all points sit on Ypp.
        If max - min > 0.0# Then
            scala = opz_larg_grafici / (max - min)
        End If
        Ypp = Yp - opz_larg_grafici


        poligono = New G2dPoligono
        poligono_f = New G2dPoligono

        T0 = 0.0#
        ' T0 is the baseline the bars grow from. It is min when all values are positive, max when
        ' all are negative, and zero otherwise. For samples 20..50, T0 = 20, so the baseline is
        ' Ypp. For samples -100..200 it lies at Ypp + 100·scala.
        If max > 0.0# AndAlso min > 0.0# Then
            T0 = min
        ElseIf max < 0.0# AndAlso min < 0.0# Then
            T0 = max
        End If


        '<************************
        sty_retino_sfondo = dis.Stili.AggiungiStileRetino(False)
        sty_retino_sfondo.UsaRiempimento = True
        sty_retino_sfondo.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
        sty_retino_sfondo.Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8)

        '> *************************

        '< aggiunta retino sotto grafico
        p0 = New G2dPunto(RIS_quo_fnd(0) - 10.0#, Ypp - opz_dist_grafici * 0.5)
        p1 = New G2dPunto(RIS_quo_fnd(RIS_num_fnd - 1) + 10.0#, Ypp + opz_larg_grafici + opz_dist_grafici * 0.5)
        poligono_msf = New G2dPoligono(5)
        poligono_msf.Vertice(0) = p0
        poligono_msf.Vertice(1) = New G2dPunto(p1.x, p0.y)
        poligono_msf.Vertice(2) = p1
        poligono_msf.Vertice(3) = New G2dPunto(p0.x, p1.y)
        ' Repeating vertex 0 closes the rectangle.
        poligono_msf.Vertice(4) = poligono_msf.Vertice(0)
        dis.AggiungiPoligono(poligono_msf, "", Color.Red, sty_tratto_acc.Indice, sty_retino_sfondo.Indice)

        T1f = 0.0#
        T2f = 0.0#
        ' The zone bounds are the x coordinates of nodes FEM_pFsx0 and FEM_pFdx0. Only for
        ' a_muratura walls are they widened: by T2f on the left and T1f on the right. Type 0
        ' widens both sides equally, type 1 uses separate values, and any other case keeps zero.
        If ESG1_tipo = Tipo_Muro.a_muratura Then

            If ESG1_mensF_tipo = 0 Then

                T1f = ESG1_mensF_0_c
                T2f = ESG1_mensF_0_c

            ElseIf ESG1_mensF_tipo = 1 Then

                T1f = ESG1_mensF_1_c
                T2f = ESG1_mensF_1_e

            End If

        End If

        For i = 0 To RIS_num_fnd - 1

            ' Each sample is clamped to ±10000 like the extremes, so its point stays inside the
            ' scaled band. pp is the baseline point and p2 the value point at the same abscissa.
            T2 = RIS_sol_fnd_TensAccMax(i, ccas)

            T2 = Math.Min(T2, 10000.0#)
            T2 = Math.Max(T2, -10000.0#)

            pp = New G2dPunto(RIS_quo_fnd(i), Ypp + (T0 - min) * scala)
            p2 = New G2dPunto(RIS_quo_fnd(i), Ypp + (T2 - min) * scala)

            tens_verab = RIS_sol_fnd_TensAcc_fs(i, ccas)
            ' This uses the same strict zone test as the label branch further down.
            If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) - T2f And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) + T1f Then
                tens_verab = Math.Min(crit_max, crit_min)
            End If

            T1 = 0.0#

            ' The comparison value is capped to ±100 before it is printed or compared with 1. A
            ' raw value of 250 therefore shows as "(100)".
            If tens_verab > 100.0# Then
                tens_verab = 100.0#
            ElseIf tens_verab < -100.0# Then
                tens_verab = -100.0#
            End If

            ' The area polygon starts and ends on the baseline at the first and last abscissa. The
            ' value points in between form a closed shape between the curve and the baseline.
            If i = 0 Then
                poligono.Aggiungi(pp)
            End If

            ' The zone polygon gets its baseline vertices only when a sample abscissa equals a
            ' bound exactly. Samples strictly inside the zone add just their value point.
            If p2.x = f2d.fem_nod(FEM_pFsx0, 0) - T2f Then
                poligono_f.Aggiungi(pp)
                poligono_f.Aggiungi(p2)
            ElseIf p2.x > f2d.fem_nod(FEM_pFsx0, 0) - T2f And p2.x < f2d.fem_nod(FEM_pFdx0, 0) + T1f Then
                poligono_f.Aggiungi(p2)
            ElseIf p2.x = f2d.fem_nod(FEM_pFdx0, 0) + T1f Then
                poligono_f.Aggiungi(p2)
                poligono_f.Aggiungi(pp)
            End If

            poligono.Aggiungi(p2)

            If i = RIS_num_fnd - 1 Then
                poligono.Aggiungi(pp)
            End If

            ' Each sample also gets a vertical stroke from the baseline to its value.
            dis.AggiungiSegmento(pp, p2, "", Color.FromArgb(255, 255, 180, 20), sty_tratto_acc.Indice)

            ' Samples strictly inside the zone print " - - " instead of a number, and only when
            ' they are neither the first nor the last sample.
            If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) - T2f And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) + T1f Then

                If (i > 0) And (i < RIS_num_fnd - 1) Then
                    If ris = RisultatoVerificaMuro.Nessuno Then

                        dis.AggiungiTesto(p2.Traslato(0, 5.0#), " - - ", 0.0#, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sotto), "", Color.Black, sty_testo_nc_r.Indice)
                    Else
                        dis.AggiungiTesto(p2.Traslato(0, 5.0#), " - - ", 0.0#, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sotto), "", Color.Black, sty_testo_r.Indice)
                    End If
                End If
            Else
                ' Values are rounded to one decimal. For a_ca and a_fusmur_fonca walls, a
                ' bracketed second figure is appended: a dash when ris is Nessuno, otherwise the
                ' capped comparison value.
                If ris = RisultatoVerificaMuro.Nessuno Then

                    msg_txt = Math.Round(RIS_sol_fnd_TensAccMax(i, ccas), 1).ToString()
                    If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                        msg_txt = msg_txt & " ( - )"
                    End If

                    ' Positive values are labelled 5 units above the point and anchored by their
                    ' bottom edge. Zero and negative values are labelled 5 units below and
                    ' anchored by their top edge, so labels never overlap the bar.
                    If RIS_sol_fnd_TensAccMax(i, ccas) > 0.0# Then

                        dis.AggiungiTesto(p2.Traslato(0, 5.0#), msg_txt, 0.0#, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sotto), "", Color.Black, sty_testo_nc_r.Indice)
                    Else

                        dis.AggiungiTesto(p2.Traslato(0, -5.0#), msg_txt, 0.0#, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sopra), "", Color.Black, sty_testo_nc_r.Indice)
                    End If
                Else

                    msg_txt = Math.Round(RIS_sol_fnd_TensAccMax(i, ccas), 1).ToString()
                    If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                        msg_txt = msg_txt & " (" & Math.Round(tens_verab, 1).ToString() & ")"
                    End If
                    ' A capped comparison value of 1 or more takes the green style and anything
                    ' lower the red one. For example, 0.85 gets the pink box with a red border.
                    If tens_verab >= 1.0# Then
                        If RIS_sol_fnd_TensAccMax(i, ccas) > 0.0# Then

                            dis.AggiungiTesto(p2.Traslato(0, 5.0#), msg_txt, 0.0#, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sotto), "", Color.Black, sty_testo_r.Indice)
                        Else

                            dis.AggiungiTesto(p2.Traslato(0, -5.0#), msg_txt, 0.0#, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sopra), "", Color.Black, sty_testo_r.Indice)
                        End If
                    Else

                        If RIS_sol_fnd_TensAccMax(i, ccas) > 0.0# Then

                            dis.AggiungiTesto(p2.Traslato(0, 5.0#), msg_txt, 0.0#, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sotto), "", Color.Black, sty_testo_gr_r.Indice)
                        Else

                            dis.AggiungiTesto(p2.Traslato(0, -5.0#), msg_txt, 0.0#, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sopra), "", Color.Black, sty_testo_gr_r.Indice)
                        End If
                    End If
                End If
            End If
        Next i

        ' The area and zone polygons are added after the loop has filled them, which puts them
        ' after the per-sample segments and labels.
        dis.AggiungiPoligono(poligono, "", Color.FromArgb(255, 255, 180, 20), sty_tratto_acc.Indice, sty_retino_acc.Indice)
        dis.AggiungiPoligono(poligono_f, "", Color.FromArgb(255, 255, 180, 20), sty_tratto_acc.Indice, sty_retino_acc_msf.Indice)


        '---------------|
        p1c = New G2dPunto(RIS_quo_fnd(0), Ypp + (0.5 * (max + min) - min) * scala)

        '---------------|
        Select Case ris
            Case RisultatoVerificaMuro.Superata
                ' The title box is anchored at p0, rotated by π/2 and as tall as the panel. Both
                ' title texts and lc are passed to lin_txt_. A black ring of radius 8 with a
                ' coloured disc of radius 7 sits 15 units left of p0.
                dis.AggiungiCasellaTesto(p0, (p1.y - p0.y), 30.0#, lin_txt_("- Tensioni -" & vbCrLf & " Acciaio [daN/cm2(fs)]", "- Stress -" & vbCrLf & " Steel [daN/cm2(fs)]", lc), Math.PI / 2.0#, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Centro), Cad.MCAdattamento.Scala, G2d.MarginiRett.Uguali(2.0#), "", Color.Black, sty_testo_nc.Indice)

                dis.AggiungiCerchio(p0.Traslato(-15, 10), 8.0#, "", Color.Black)
                dis.AggiungiCerchio(p0.Traslato(-15, 10), 7.0#, "", Color.LightGreen)
            ' The NonSuperata case draws the same box with a red disc.
            Case RisultatoVerificaMuro.NonSuperata
                dis.AggiungiCasellaTesto(p0, (p1.y - p0.y), 30.0#, lin_txt_("- Tensioni -" & vbCrLf & " Acciaio [daN/cm2(fs)]", "- Stress -" & vbCrLf & " Steel [daN/cm2(fs)]", lc), Math.PI / 2.0#, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Centro), Cad.MCAdattamento.Scala, G2d.MarginiRett.Uguali(2.0#), "", Color.Black, sty_testo_nc.Indice)

                dis.AggiungiCerchio(p0.Traslato(-15, 10), 8.0#, "", Color.Black)
                dis.AggiungiCerchio(p0.Traslato(-15, 10), 7.0#, "", Color.Red)
            ' Any other outcome, Nessuno included, draws a light grey disc.
            Case Else
                dis.AggiungiCasellaTesto(p0, (p1.y - p0.y), 30.0#, lin_txt_("- Tensioni -" & vbCrLf & " Acciaio [daN/cm2(fs)]", "- Stress -" & vbCrLf & " Steel [daN/cm2(fs)]", lc), Math.PI / 2.0#, New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Centro), Cad.MCAdattamento.Scala, G2d.MarginiRett.Uguali(2.0#), "", Color.Black, sty_testo_nc.Indice)

                dis.AggiungiCerchio(p0.Traslato(-15, 10), 8.0#, "", Color.Black)
                dis.AggiungiCerchio(p0.Traslato(-15, 10), 7.0#, "", Color.LightGray)
        End Select
        '---------------|

    End Sub



End Module
End Namespace

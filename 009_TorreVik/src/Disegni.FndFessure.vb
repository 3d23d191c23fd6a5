' Draws the foundation crack-width diagram for one load case onto a CAD drawing, colouring each
' value by the outcome of the check. The single routine first registers fill, line and text styles
' on dis.Stili. It then reads the check outcome and the per-station values from the module-level
' arrays RIS_quo_fnd, RIS_sol_fnd_Tens_AF_val and RIS_sol_fnd_Tens_AF_fs, and scales them into a
' band that is opz_larg_grafici high and ends at Yp. Onto that band it adds a background frame,
' one bar per station, two filled polygons and the value labels, and finishes with a rotated title
' box and a coloured status dot. RIS_num_fnd must be at least one, because stations 0 and
' RIS_num_fnd-1 are read without a guard.
Imports System.Math
Imports MideVan

Namespace TorreVik
Partial Module Disegni

    ''' <summary>
    ''' ccas selects the load-case column of the result arrays, Yp is the top edge of the plotted
    ''' band, lc picks the title language through lin_txt_, and rel switches every value label to
    ''' the DisSfondoTestoLung size instead of DisSfondoTestoLarg.
    ''' </summary>
    Public Sub DisegnaSollecitazioni_fnd_fessure(ByVal dis As MideVan.ICadDisegno, ByVal ccas As Integer, ByVal Yp As Double, ByVal lc As String, Optional ByVal rel As Boolean = False)

        'SLE rara
        Dim cpos As System.Drawing.Color = g_dp.ParGlo(0).ParColor(25)
        Dim cneg As System.Drawing.Color = g_dp.ParGlo(0).ParColor(26)
        Dim st_pos As MideVan.CadStileRetino = dis.Stili.AggiungiStileRetino, st_neg As MideVan.CadStileRetino
        st_pos.UsaRiempimento = True
        If tmp_dis_grad = False Then
            st_pos.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            st_pos.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(cpos, 0.5)
        Else
            st_pos.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.GradienteLineare
            st_pos.Riempimento.GradLinColore0 = MideVan.Col.MoltiplicaAlpha(cpos, 1)
            st_pos.Riempimento.GradLinColore1 = MideVan.Col.MoltiplicaAlpha(cpos, 0.1)
            st_pos.Riempimento.GradLinAngolo = 0
        End If
        ' st_neg fills the second polygon, the stretch of the diagram over the wall footprint,
        ' with a grey brick motif over a translucent light background.
        st_neg = dis.Stili.AggiungiStileRetino
        st_neg.UsaRiempimento = True
        st_neg.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Deriva
        st_neg.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.MotivoSfumato
        st_neg.Riempimento.MotivoStile = MideVan.CadDatiTinta.StileMotivo.Mattoni
        st_neg.Riempimento.MotivoColore = Color.LightGray
        st_neg.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.5)

        Dim st_linea_neg As MideVan.CadStileTratto
        ' Three value-label styles differ only in colours: st_te_valpos (green background) marks a
        ' factor of at least 1, st_te_valneg (red border, pink background) a factor below 1, and
        ' st_te_txtval (grey) is used when the check has no result.
        Dim st_te_valpos As MideVan.CadStileTesto
        If rel = True Then
            st_te_valpos = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            st_te_valpos = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        st_te_valpos.UsaSfondo = True
        st_te_valpos.UsaBordo = True
        st_te_valpos.TrattoBordo.Spessore = 0.01
        st_te_valpos.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
        st_te_valpos.RiempimentoBordo.Colore = Color.Black
        st_te_valpos.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
        st_te_valpos.RiempimentoSfondo.Colore = Color.LightGreen

        Dim st_te_valneg As MideVan.CadStileTesto
        If rel = True Then
            st_te_valneg = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            st_te_valneg = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        st_te_valneg.UsaSfondo = True
        st_te_valneg.UsaBordo = True
        st_te_valneg.TrattoBordo.Spessore = 0.01
        st_te_valneg.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
        st_te_valneg.RiempimentoBordo.Colore = Color.Red
        st_te_valneg.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
        st_te_valneg.RiempimentoSfondo.Colore = Color.FromArgb(255, 255, 155, 155)

        Dim st_te_txtval As MideVan.CadStileTesto
        st_te_txtval = New MideVan.CadStileTesto
        If rel = True Then
            st_te_txtval = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            st_te_txtval = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        st_te_txtval.UsaSfondo = True
        st_te_txtval.UsaBordo = True
        st_te_txtval.TrattoBordo.Spessore = 0.01
        st_te_txtval.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
        st_te_txtval.RiempimentoBordo.Colore = Color.Black
        st_te_txtval.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
        st_te_txtval.RiempimentoSfondo.Colore = Color.LightGray

        Dim st_te_txt As MideVan.CadStileTesto
        ' Title style has a fixed size of 1 instead of the rel-dependent size; with gradients on,
        ' its background runs from cpos to white at 90 degrees.
        st_te_txt = dis.Stili.AggiungiStileTesto(1, "Arial", True)
        st_te_txt.UsaSfondo = True
        st_te_txt.UsaBordo = True
        st_te_txt.TrattoBordo.Spessore = 0.01
        st_te_txt.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
        st_te_txt.RiempimentoBordo.Colore = Color.Black
        st_te_txt.RiempimentoBordo.Colore = cneg
        If tmp_dis_grad = False Then
            st_te_txt.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            st_te_txt.RiempimentoSfondo.Colore = MideVan.Col.MoltiplicaAlpha(cpos, 0.5)
        Else
            st_te_txt.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.GradienteLineare
            st_te_txt.RiempimentoSfondo.GradLinColore0 = MideVan.Col.MoltiplicaAlpha(cpos, 1)
            st_te_txt.RiempimentoSfondo.GradLinColore1 = Color.White
            st_te_txt.RiempimentoSfondo.GradLinAngolo = 90
        End If

        'Verifica
        Dim st_fess As MideVan.CadStileTratto
        ' Thin outline style shared by the frame, the bars and both polygons; its IndianRed fill
        ' is what the frame is drawn with.
        st_fess = dis.Stili.AggiungiStileTratto(0.01, True)
        st_fess.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
        st_fess.Riempimento.Colore = Color.IndianRed
        st_fess.UsaRiempimento = True

        Dim sfs_min, sfs_max As Double
        ' The returned outcome picks the label styles and the status-dot colour; the smaller of
        ' sfs_min and sfs_max becomes the factor shown for stations over the footprint.
        Dim verif As RisultatoVerificaMuro = RisultatiPerCaso(TipoVerificaMuro.FondFessure, ccas, -1, sfs_min, sfs_max)

        ' Every value is multiplied by 10 both for plotting and for the labels, which carry the
        ' unit mm; sfmax and sfmin are the extremes over all stations.
        Dim sfmax As Double = RIS_sol_fnd_Tens_AF_val(0, ccas) * 10
        For i As Integer = 1 To RIS_num_fnd - 1
            sfmax = Math.Max(sfmax, RIS_sol_fnd_Tens_AF_val(i, ccas) * 10)
        Next
        Dim sfmin As Double = RIS_sol_fnd_Tens_AF_val(0, ccas) * 10
        For i As Integer = 1 To RIS_num_fnd - 1
            sfmin = Math.Min(sfmin, RIS_sol_fnd_Tens_AF_val(i, ccas) * 10)
        Next
        ' fss maps the value range onto opz_larg_grafici. For example, values 0.2 and 0.5 with a
        ' band of 60 give fss = 60/0.3 = 200. With a zero range fss stays 1, so equal values do
        ' not divide by zero.
        Dim fss As Double = 1
        If sfmax - sfmin > 0 Then
            fss = opz_larg_grafici / (sfmax - sfmin)
        End If
        ' z0 is the bottom of the band: sfmin maps to z0 and sfmax maps to z0 + (sfmax-sfmin)*fss
        ' = Yp.
        Dim z0 As Double = Yp - opz_larg_grafici

        'Poligoni
        Dim poli_esg_s As New G2dPoligono
        Dim poli_esg_ms As New G2dPoligono
        Dim pf1 As G2dPunto, pf2 As G2dPunto
        Dim zzval As Double = 0
        ' The baseline sits at zero when the values change sign. When all values are positive it
        ' moves down to sfmin, and when all are negative it moves up to sfmax, so the bars always
        ' start inside the band.
        If sfmax > 0 AndAlso sfmin > 0 Then
            zzval = sfmin
        ElseIf sfmax < 0 AndAlso sfmin < 0 Then
            zzval = sfmax
        End If

        Dim st_sfondo As MideVan.CadStileRetino = dis.Stili.AggiungiStileRetino
        st_sfondo.UsaRiempimento = True
        st_sfondo.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
        st_sfondo.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8)

        ' The frame extends 10 units beyond the first and last station and half of
        ' opz_dist_grafici above and below the band; p1 and p2 are reused below for the title box
        ' and the status dot.
        Dim p1 As New G2dPunto(RIS_quo_fnd(0) - 10, z0 - opz_dist_grafici * 0.5)
        Dim p2 As New G2dPunto(RIS_quo_fnd(RIS_num_fnd - 1) + 10, z0 + opz_larg_grafici + opz_dist_grafici * 0.5)
        Dim pc As New G2dPoligono(5)
        pc.Vertice(0) = p1
        pc.Vertice(1) = New G2dPunto(p2.x, p1.y)
        pc.Vertice(2) = p2
        pc.Vertice(3) = New G2dPunto(p1.x, p2.y)
        ' Repeating vertex 0 closes the rectangle.
        pc.Vertice(4) = pc.Vertice(0)
        dis.AggiungiPoligono(pc, , Color.Red, st_fess.Indice, st_sfondo.Indice)


        Dim eft0 As Double = 0, eft1 As Double = 0
        ' Only masonry walls widen the footprint interval: type 0 uses the same offset on both
        ' sides, type 1 uses separate _c and _e offsets. Every other wall type keeps both offsets
        ' at 0.
        If ESG1_tipo = Tipo_Muro.a_muratura Then
            If ESG1_mensF_tipo = 0 Then
                eft0 = ESG1_mensF_0_c
                eft1 = ESG1_mensF_0_c
            ElseIf ESG1_mensF_tipo = 1 Then
                eft0 = ESG1_mensF_1_c
                eft1 = ESG1_mensF_1_e
            End If
        End If
        For i As Integer = 0 To RIS_num_fnd - 1
            ' pmr is the station's point on the baseline and pf_esg is its value point; the bar
            ' drawn between them shows the value.
            Dim pmr As G2dPunto = New G2dPunto(RIS_quo_fnd(i), z0 + (zzval - sfmin) * fss)
            Dim pf_esg As G2dPunto = New G2dPunto(RIS_quo_fnd(i), z0 + (RIS_sol_fnd_Tens_AF_val(i, ccas) * 10 - sfmin) * fss)
            Dim ff_esg As Double = RIS_sol_fnd_Tens_AF_fs(i, ccas)
            ' Stations strictly between the left node minus eft1 and the right node plus eft0 lie
            ' over the footprint, where the per-station factor is replaced by the governing one
            ' from the check.
            If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) - eft1 And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) + eft0 Then
                ff_esg = Math.Min(sfs_min, sfs_max)
            End If
            Dim a_esg As Double = 0
            ' Factors are clamped to [-100, 100] before they are rounded into labels or compared
            ' with 1.
            If ff_esg > 100 Then
                ff_esg = 100
            ElseIf ff_esg < -100 Then
                ff_esg = -100
            End If
            ' poli_esg_s runs baseline, every value point, baseline, so it encloses the whole area
            ' between curve and baseline.
            If i = 0 Then poli_esg_s.Aggiungi(pmr)
            ' poli_esg_ms collects only footprint points. A station lying exactly on the left
            ' bound adds baseline then value, and one exactly on the right bound adds value then
            ' baseline, which closes that polygon on the baseline.
            If pf_esg.x = f2d.fem_nod(FEM_pFsx0, 0) - eft1 Then
                poli_esg_ms.Aggiungi(pmr)
                poli_esg_ms.Aggiungi(pf_esg)
            ElseIf pf_esg.x > f2d.fem_nod(FEM_pFsx0, 0) - eft1 And pf_esg.x < f2d.fem_nod(FEM_pFdx0, 0) + eft0 Then
                poli_esg_ms.Aggiungi(pf_esg)
            ElseIf pf_esg.x = f2d.fem_nod(FEM_pFdx0, 0) + eft0 Then
                poli_esg_ms.Aggiungi(pf_esg)
                poli_esg_ms.Aggiungi(pmr)
            End If
            poli_esg_s.Aggiungi(pf_esg)
            If i = RIS_num_fnd - 1 Then poli_esg_s.Aggiungi(pmr)
            dis.AggiungiSegmento(pmr, pf_esg, , Color.FromArgb(255, 255, 180, 20), st_fess.Indice)

            ' Interior stations over the footprint get a " - - " placeholder instead of a number,
            ' and the first and last stations there get no label. The placeholder is grey when the
            ' check has no result and uses the green style otherwise.
            If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) - eft1 And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) + eft0 Then
                If i > 0 And i < RIS_num_fnd - 1 Then
                    If verif = RisultatoVerificaMuro.Nessuno Then
                        dis.AggiungiTesto(pf_esg.Traslato(0, 5), " - - ", , New G2d.Allineamento(0, 1), , Color.Black, st_te_txtval.Indice)
                    Else
                        dis.AggiungiTesto(pf_esg.Traslato(0, 5), " - - ", , New G2d.Allineamento(0, 1), , Color.Black, st_te_valpos.Indice)
                    End If
                End If
            Else
                If verif = RisultatoVerificaMuro.Nessuno Then
                    ' When the check has no result, the value is rounded to 3 decimals, for
                    ' example 0.0234*10 gives "0.234". Positive values are labelled 5 units above
                    ' their point and all others 5 units below, with the matching alignment.
                    Dim stxt As String = Math.Round(RIS_sol_fnd_Tens_AF_val(i, ccas) * 10, 3).ToString
                    If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                        stxt = stxt + " ( - )"
                    End If
                    If RIS_sol_fnd_Tens_AF_val(i, ccas) > 0 Then
                        dis.AggiungiTesto(pf_esg.Traslato(0, 5), stxt, , New G2d.Allineamento(0, 1), , Color.Black, st_te_txtval.Indice)
                    Else
                        dis.AggiungiTesto(pf_esg.Traslato(0, -5), stxt, , New G2d.Allineamento(0, -1), , Color.Black, st_te_txtval.Indice)
                    End If
                Else
                    Dim stxt As String = Math.Round(RIS_sol_fnd_Tens_AF_val(i, ccas) * 10, 3).ToString
                    ' The factor is appended for the same wall types as the not-run placeholder
                    ' above.
                    If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                        stxt = stxt + " (" + Math.Round(ff_esg, 1).ToString + ")"
                    End If
                    ' A clamped factor of 1 or more gets the green style and anything lower the
                    ' red one. For example, a factor of 1.27 is shown as "(1.3)" in green.
                    If ff_esg >= 1 Then
                        If RIS_sol_fnd_Tens_AF_val(i, ccas) > 0 Then
                            dis.AggiungiTesto(pf_esg.Traslato(0, 5), stxt, , New G2d.Allineamento(0, 1), , Color.Black, st_te_valpos.Indice)
                        Else
                            dis.AggiungiTesto(pf_esg.Traslato(0, -5), stxt, , New G2d.Allineamento(0, -1), , Color.Black, st_te_valpos.Indice)
                        End If
                    Else
                        If RIS_sol_fnd_Tens_AF_val(i, ccas) > 0 Then
                            dis.AggiungiTesto(pf_esg.Traslato(0, 5), stxt, , New G2d.Allineamento(0, 1), , Color.Black, st_te_valneg.Indice)
                        Else
                            dis.AggiungiTesto(pf_esg.Traslato(0, -5), stxt, , New G2d.Allineamento(0, -1), , Color.Black, st_te_valneg.Indice)
                        End If
                    End If
                End If

            End If
        Next
        ' The polygons are added after the bars, in this order, so the footprint polygon is drawn
        ' last.
        dis.AggiungiPoligono(poli_esg_s, , Color.FromArgb(255, 255, 180, 20), st_fess.Indice, st_pos.Indice)
        dis.AggiungiPoligono(poli_esg_ms, , Color.FromArgb(255, 255, 180, 20), st_fess.Indice, st_neg.Indice)
        Dim pmaxt As New G2dPunto(RIS_quo_fnd(0), z0 + (0.5 * (sfmax + sfmin) - sfmin) * fss)
        Select Case verif
            Case RisultatoVerificaMuro.Superata
                ' Every branch draws the same title box, rotated by PI/2 to run up the left side
                ' of the frame across its full height; only the dot colour differs between
                ' branches.
                dis.AggiungiCasellaTesto(p1, p2.y - p1.y, 30, lin_txt_("- Fessure -" + vbCrLf + " [ mm (fs)]", "- Crack width -" + vbCrLf + " [ mm (fs)]", lc), PI / 2, New G2d.Allineamento(0, 0), 1, G2d.MarginiRett.Uguali(2), , Color.Black, st_te_txt.Indice)
                ' The radius-8 black circle followed by the radius-7 coloured one gives a dot with
                ' a black rim: green for a passed check, red for a failed one, grey otherwise.
                dis.AggiungiCerchio(p1.Traslato(-15, 10), 8, , Color.Black)
                dis.AggiungiCerchio(p1.Traslato(-15, 10), 7, , Color.LightGreen)
            Case RisultatoVerificaMuro.NonSuperata
                dis.AggiungiCasellaTesto(p1, p2.y - p1.y, 30, lin_txt_("- Fessure -" + vbCrLf + " [ mm (fs)]", "- Crack width -" + vbCrLf + " [ mm (fs)]", lc), PI / 2, New G2d.Allineamento(0, 0), 1, G2d.MarginiRett.Uguali(2), , Color.Black, st_te_txt.Indice)
                dis.AggiungiCerchio(p1.Traslato(-15, 10), 8, , Color.Black)
                dis.AggiungiCerchio(p1.Traslato(-15, 10), 7, , Color.Red)
            Case Else
                dis.AggiungiCasellaTesto(p1, p2.y - p1.y, 30, lin_txt_("- Fessure -" + vbCrLf + " [ mm (fs)]", "- Crack width -" + vbCrLf + " [ mm (fs)]", lc), PI / 2, New G2d.Allineamento(0, 0), 1, G2d.MarginiRett.Uguali(2), , Color.Black, st_te_txt.Indice)
                dis.AggiungiCerchio(p1.Traslato(-15, 10), 8, , Color.Black)
                dis.AggiungiCerchio(p1.Traslato(-15, 10), 7, , Color.LightGray)
        End Select


    End Sub

End Module
End Namespace

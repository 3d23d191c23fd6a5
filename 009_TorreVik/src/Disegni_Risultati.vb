' Draws, into the given drawing, a strip diagram of the concrete stress values
' RIS_sol_fnd_TensClsMax along the foundation stations RIS_quo_fnd for one load case. It scales
' all station values into a band of height opz_larg_grafici below Yp, fills the area between a
' reference baseline and the values, and hatches the part lying between the two
' FEM_pFsx0/FEM_pFdx0 bounds. Each station gets a vertical segment and, depending on whether it
' lies in that part, a placeholder or its value with a colour-coded label. A rotated title box and
' a coloured circle at the left summarise the check result returned by RisultatiPerCaso.
Namespace TorreVik
Partial Module Disegni

    ''' <summary>
    ''' ccas is the load-case column of every RIS_ result array read here, Yp is the top edge of the
    ''' diagram band, lc is passed to lin_txt_ to pick the title language, and rel only selects
    ''' which ParGloDouble entry sets the label text size.
    ''' </summary>
    Public Sub DisegnaSollecitazioni_fnd_tens_Cls(ByVal dis As MideVan.ICadDisegno, ByVal ccas As Integer, ByVal Yp As Double, ByVal lc As String, Optional ByVal rel As Boolean = False)

        'inizio disegno sollecitazione
        Dim des As New MideVan.G2dPunto
        Dim sd As Double
        Dim alt_sd As MideVan.G2dPunto

        Dim col As System.Drawing.Color
        ' col feeds both the stress area fill and the title background, while colb is used only
        ' for the title border.
        col = g_dp.ParGlo(0).ParColor(25)

        Dim colb As System.Drawing.Color
        colb = g_dp.ParGlo(0).ParColor(26)

        Dim tens_cls_max_compr, tens_cls_max_traz As Double
        Dim sd_min, val_max_cls As Double

        'stile retino
        Dim stf As MideVan.CadStileRetino
        stf = dis.Stili.AggiungiStileRetino(False)
        stf.UsaRiempimento = True

        ' With tmp_dis_grad the area fill becomes a horizontal gradient fading from full to 10%
        ' alpha; otherwise it is a solid fill at half alpha.
        If Not tmp_dis_grad Then
            stf.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.TinteUnita
            stf.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(col, 0.5F)
        Else
            stf.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Gradiente
            stf.Riempimento.GradLinColore0 = MideVan.Col.MoltiplicaAlpha(col, 1.0F)
            stf.Riempimento.GradLinColore1 = MideVan.Col.MoltiplicaAlpha(col, 0.1F)
            stf.Riempimento.GradLinAngolo = 0.0F
        End If

        'STILE RISPETTATO
        Dim stfrisp As MideVan.CadStileRetino
        ' Patterned fill style used only for the pol_rispetto polygon drawn after the loop.
        stfrisp = dis.Stili.AggiungiStileRetino(False)
        stfrisp.UsaRiempimento = True
        stfrisp.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Tratteggio
        stfrisp.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Motivo
        stfrisp.Riempimento.MotivoStile = MideVan.CadDatiTinta.StileMotivo.MotivoAlternato
        stfrisp.Riempimento.MotivoColore = Color.LightGray
        stfrisp.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.5F)

        'stile tratto
        Dim stt As MideVan.CadStileTratto
        Dim stfs As MideVan.CadStileTesto
        Dim stfe As MideVan.CadStileTesto


        ' stfs, stfe and stfp share the same size and border width and differ only in colours:
        ' stfs (green) marks labels when sd is at least 1, stfe (light red) when sd is below 1,
        ' and stfp (grey) when there is no check result.
        If rel Then
            stfs = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stfs = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If

        stfs.UsaSfondo = True
        stfs.UsaBordo = True
        stfs.TrattoBordo.Spessore = 0.01F
        stfs.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.TinteUnita
        stfs.RiempimentoBordo.Colore = Color.Black
        stfs.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.TinteUnita
        stfs.RiempimentoSfondo.Colore = Color.LightGreen

        ' Red-bordered style for station labels whose sd is below 1.
        If rel Then
            stfe = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stfe = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If

        stfe.UsaSfondo = True
        stfe.UsaBordo = True
        stfe.TrattoBordo.Spessore = 0.01F
        stfe.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.TinteUnita
        stfe.RiempimentoBordo.Colore = Color.Red
        stfe.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.TinteUnita
        stfe.RiempimentoSfondo.Colore = Color.FromArgb(255, 255, 155, 155)

        Dim stfp As New MideVan.CadStileTesto

        ' Grey style for labels drawn when ris_verif is Nessuno.
        If rel Then
            stfp = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            stfp = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If

        stfp.UsaSfondo = True
        stfp.UsaBordo = True
        stfp.TrattoBordo.Spessore = 0.01F
        stfp.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.TinteUnita
        stfp.RiempimentoBordo.Colore = Color.Black
        stfp.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.TinteUnita
        stfp.RiempimentoSfondo.Colore = Color.LightGray

        'stile titolo
        Dim stf_tit As MideVan.CadStileTesto
        ' Title style with fixed text height 1; in gradient mode its background fades from col to
        ' white at 90 degrees, unlike the horizontal area fill.
        stf_tit = dis.Stili.AggiungiStileTesto(1, "Arial", True)
        stf_tit.UsaSfondo = True
        stf_tit.UsaBordo = True
        stf_tit.TrattoBordo.Spessore = 0.01F
        stf_tit.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.TinteUnita
        stf_tit.RiempimentoBordo.Colore = Color.Black
        stf_tit.RiempimentoBordo.Colore = colb
        If Not tmp_dis_grad Then
            stf_tit.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.TinteUnita
            stf_tit.RiempimentoSfondo.Colore = MideVan.Col.MoltiplicaAlpha(col, 0.5F)
        Else
            stf_tit.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Gradiente
            stf_tit.RiempimentoSfondo.GradLinColore0 = MideVan.Col.MoltiplicaAlpha(col, 1.0F)
            stf_tit.RiempimentoSfondo.GradLinColore1 = Color.White
            stf_tit.RiempimentoSfondo.GradLinAngolo = 90.0F
        End If
        ' Thin indian-red outline shared by the background rectangle, both polygons and every
        ' station segment.
        stt = dis.Stili.AggiungiStileTratto(0.01F, True)
        stt.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.TinteUnita
        stt.Riempimento.Colore = Color.IndianRed
        stt.UsaRiempimento = True

        Dim ris_verif As RisultatoVerificaMuro = RisultatiPerCaso(TipoVerificaMuro.FondTensioneLimCls, ccas, -1, tens_cls_max_compr, tens_cls_max_traz)

        'determino massimo e minimo delle tensioni
        Dim fs_min_cls As Double
        ' Despite its name, fs_min_cls ends up holding the largest station value, clamped to
        ' ±10000; index 0 is read unconditionally, so at least one station is required.
        fs_min_cls = RIS_sol_fnd_TensClsMax(0, ccas)
        For i = 1 To RIS_num_fnd - 1
            fs_min_cls = Math.Max(fs_min_cls, RIS_sol_fnd_TensClsMax(i, ccas))
        Next
        fs_min_cls = Math.Max(Math.Min(fs_min_cls, 10000), -10000)
        ' Despite its name, val_max_cls ends up holding the smallest station value, clamped the
        ' same way.
        val_max_cls = RIS_sol_fnd_TensClsMax(0, ccas)
        For i = 1 To RIS_num_fnd - 1
            val_max_cls = Math.Min(val_max_cls, RIS_sol_fnd_TensClsMax(i, ccas))
        Next
        val_max_cls = Math.Min(Math.Max(val_max_cls, -10000), 10000)

        Dim fatt_scala As Double = 1
        ' Maps the value range onto the band height: with a largest value of 12, a smallest of -3
        ' and opz_larg_grafici 30, fatt_scala is 2, so -3 lands on base_fr and 12 on Yp; with
        ' equal values the factor stays 1.
        If fs_min_cls - val_max_cls > 0 Then fatt_scala = opz_larg_grafici / (fs_min_cls - val_max_cls)
        Dim base_fr As Double

        ' The band spans base_fr to Yp, with the smallest value on its lower edge.
        base_fr = Yp - opz_larg_grafici

        'creo i poligoni x le aree dell'ordinogramma
        Dim pol_ten As New MideVan.G2dPoligono

        Dim pol_rispetto As New MideVan.G2dPoligono

        'linea di riferimento dello zero
        Dim val_zero As Double
        val_zero = 0
        ' The baseline is zero only when values straddle zero; with all values in 2..8 it moves to
        ' 2 (the lower edge), and with all values in -8..-2 it moves to -2 (the upper edge), so it
        ' always stays inside the band.
        If fs_min_cls > 0 AndAlso val_max_cls > 0 Then
            val_zero = val_max_cls
        ElseIf fs_min_cls < 0 AndAlso val_max_cls < 0 Then
            val_zero = fs_min_cls
        End If

        'sfondo del grafico
        Dim stf_sfondo As MideVan.CadStileRetino
        stf_sfondo = dis.Stili.AggiungiStileRetino(False)
        stf_sfondo.UsaRiempimento = True
        stf_sfondo.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.TinteUnita
        stf_sfondo.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8F)
        ' The background rectangle extends 10 units past the first and last station and half of
        ' opz_dist_grafici above and below the band.
        Dim pt_inf As New MideVan.G2dPunto(RIS_quo_fnd(0) - 10, base_fr - opz_dist_grafici * 0.5)
        Dim pt_sup As New MideVan.G2dPunto(RIS_quo_fnd(RIS_num_fnd - 1) + 10, base_fr + opz_larg_grafici + opz_dist_grafici * 0.5)
        Dim pol_sfondo As New MideVan.G2dPoligono(5)
        pol_sfondo.Vertice(0) = pt_inf
        pol_sfondo.Vertice(1) = New MideVan.G2dPunto(pt_sup.x, pt_inf.y)
        pol_sfondo.Vertice(2) = pt_sup
        pol_sfondo.Vertice(3) = New MideVan.G2dPunto(pt_inf.x, pt_sup.y)
        ' The fifth vertex repeats the first to close the rectangle.
        pol_sfondo.Vertice(4) = pol_sfondo.Vertice(0)
        dis.AggiungiPoligono(pol_sfondo, "", Color.Red, stt.Indice, stf_sfondo.Indice)

        Dim bs, be, val_tra_cls As Double
        bs = 0
        be = 0
        ' bs and be widen the bounds only for masonry walls with mensF type 0 (equal widths) or 1
        ' (separate widths); any other wall or type leaves them at 0.
        If ESG1_tipo = Tipo_Muro.a_muratura Then
            If ESG1_mensF_tipo = 0 Then
                bs = ESG1_mensF_0_c
                be = ESG1_mensF_0_c
            ElseIf ESG1_mensF_tipo = 1 Then
                bs = ESG1_mensF_1_c
                be = ESG1_mensF_1_e
            End If
        End If

        For i = 0 To RIS_num_fnd - 1

            val_tra_cls = RIS_sol_fnd_TensClsMax(i, ccas)
            ' Clamping matches the range computation, so every plotted point stays within the
            ' band.
            val_tra_cls = Math.Min(val_tra_cls, 10000)
            val_tra_cls = Math.Max(val_tra_cls, -10000)
            ' alt_sd is the station's point on the baseline and des is its point at the scaled
            ' value.
            alt_sd = New MideVan.G2dPunto(RIS_quo_fnd(i), base_fr + (val_zero - val_max_cls) * fatt_scala)
            des = New MideVan.G2dPunto(RIS_quo_fnd(i), base_fr + (val_tra_cls - val_max_cls) * fatt_scala)
            sd = RIS_sol_fnd_TensCls_fs(i, ccas)

            ' Strictly inside the widened bounds, sd is replaced by the smaller of the two limits
            ' returned by RisultatiPerCaso.
            If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) - be And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) + bs Then
                sd = Math.Min(tens_cls_max_compr, tens_cls_max_traz)
            End If

            sd_min = 0
            ' sd is clamped to ±100 before it is printed in labels.
            If sd > 100 Then
                sd = 100
            ElseIf sd < -100 Then
                sd = -100
            End If

            ' pol_ten starts and ends on the baseline at the first and last station, so the filled
            ' area closes along the baseline.
            If i = 0 Then
                pol_ten.Aggiungi(alt_sd)
            End If

            ' The baseline corners of pol_rispetto are added only when a station's x equals a
            ' bound exactly; stations strictly between the bounds add only their value point.
            If des.x = f2d.fem_nod(FEM_pFsx0, 0) - be Then
                pol_rispetto.Aggiungi(alt_sd)
                pol_rispetto.Aggiungi(des)
            ElseIf des.x > f2d.fem_nod(FEM_pFsx0, 0) - be And des.x < f2d.fem_nod(FEM_pFdx0, 0) + bs Then
                pol_rispetto.Aggiungi(des)
            ElseIf des.x = f2d.fem_nod(FEM_pFdx0, 0) + bs Then
                pol_rispetto.Aggiungi(des)
                pol_rispetto.Aggiungi(alt_sd)
            End If

            pol_ten.Aggiungi(des)

            If i = RIS_num_fnd - 1 Then
                pol_ten.Aggiungi(alt_sd)
            End If

            ' Orange segment from the baseline up or down to the value, drawn for every station.
            dis.AggiungiSegmento(alt_sd, des, "", Color.FromArgb(255, 255, 180, 20), stt.Indice)

            'verifiche
            Dim sdstr As String
            ' Inside the bounds no value is printed: only interior stations get a " - - "
            ' placeholder, grey when there is no result and green otherwise, and the first and
            ' last stations get no label at all.
            If RIS_quo_fnd(i) > f2d.fem_nod(FEM_pFsx0, 0) - be And RIS_quo_fnd(i) < f2d.fem_nod(FEM_pFdx0, 0) + bs Then
                If i > 0 And i < RIS_num_fnd - 1 Then
                    If ris_verif = RisultatoVerificaMuro.Nessuno Then
                        dis.AggiungiTesto(des.Traslato(0, 5), " - - ", 0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Base), "", Color.Black, stfp.Indice)
                    Else
                        dis.AggiungiTesto(des.Traslato(0, 5), " - - ", 0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Base), "", Color.Black, stfs.Indice)
                    End If


                End If
            Else
                ' Without a check result, the label shows the rounded stress in grey, with " ( -
                ' )" appended for the two wall types.
                If ris_verif = RisultatoVerificaMuro.Nessuno Then
                    sdstr = System.Math.Round(RIS_sol_fnd_TensClsMax(i, ccas), 1).ToString
                    If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                        sdstr += " ( - )"
                    End If

                    ' Positive values are labelled 5 units above the point on its baseline
                    ' alignment; zero and negative values 5 units below with Indietro alignment.
                    If RIS_sol_fnd_TensClsMax(i, ccas) > 0 Then
                        'verifiche

                        dis.AggiungiTesto(des.Traslato(0, 5), sdstr, 0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Base), "", Color.Black, stfp.Indice)

                    Else
                        'verifiche
                        dis.AggiungiTesto(des.Traslato(0, -5), sdstr, 0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Indietro), "", Color.Black, stfp.Indice)

                    End If
                Else
                    sdstr = System.Math.Round(RIS_sol_fnd_TensClsMax(i, ccas), 1).ToString
                    ' Reinforced concrete walls and masonry-shaft walls on concrete foundations show
                    ' sd in brackets next to the stress.
                    If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
                        ' Example: a stress of 3.46 with sd 1.23 prints as "3.5 (1.2)".
                        sdstr += " (" + System.Math.Round(sd, 1).ToString + ")"
                    End If

                    ' The label colour follows sd, not the stress: sd 0.8 uses the red stfe style,
                    ' sd 1 or more the green stfs style.
                    If sd >= 1 Then
                        If RIS_sol_fnd_TensClsMax(i, ccas) > 0 Then
                            dis.AggiungiTesto(des.Traslato(0, 5), sdstr, 0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Base), "", Color.Black, stfs.Indice)
                        Else
                            dis.AggiungiTesto(des.Traslato(0, -5), sdstr, 0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Indietro), "", Color.Black, stfs.Indice)
                        End If
                    Else
                        If RIS_sol_fnd_TensClsMax(i, ccas) > 0 Then
                            dis.AggiungiTesto(des.Traslato(0, 5), sdstr, 0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Base), "", Color.Black, stfe.Indice)
                        Else
                            dis.AggiungiTesto(des.Traslato(0, -5), sdstr, 0, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Indietro), "", Color.Black, stfe.Indice)
                        End If
                    End If
                End If
            End If
        Next

        ' Both polygons are added after the loop because their vertex lists are complete only
        ' then.
        dis.AggiungiPoligono(pol_ten, "", Color.FromArgb(255, 255, 180, 20), stt.Indice, stf.Indice)
        dis.AggiungiPoligono(pol_rispetto, "", Color.FromArgb(255, 255, 180, 20), stt.Indice, stfrisp.Indice)

        Dim altxt As New MideVan.G2dPunto
        altxt = New MideVan.G2dPunto(RIS_quo_fnd(0), base_fr + (0.5 * (fs_min_cls + val_max_cls) - val_max_cls) * fatt_scala)

        ' The three branches draw the same title box and ring and differ only in the inner circle
        ' colour: green for Superata, red for NonSuperata, grey for any other result, Nessuno
        ' included.
        Select Case ris_verif

            Case RisultatoVerificaMuro.Superata

                ' The title box is anchored at the lower-left background corner, 30 units wide and
                ' as tall as the background, with text rotated 90 degrees.
                dis.AggiungiCasellaTesto(pt_inf, pt_sup.y - pt_inf.y, 30, _
                                                lin_txt_("- Tensioni -" + vbNewLine + " Cls [daN/cm2(fs)]", _
                                                "- Stress -" + vbNewLine + " Conc [daN/cm2(fs)]", lc), _
                                                MideVan.G2d.RAD90, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Alto), _
                                                 MideVan.Cad.MCAdattamento.AltoVincolato, MideVan.G2d.MarginiRett.Uguali(2), "", Color.Black, stf_tit.Indice)
                ' A black circle of radius 8 under a radius-7 coloured circle at the same centre
                ' leaves a black ring around the indicator.
                dis.AggiungiCerchio(pt_inf.Traslato(-15, 10), 8, "", Color.Black, 0, 0)
                dis.AggiungiCerchio(pt_inf.Traslato(-15, 10), 7, "", Color.LightGreen, 0, 0)

            Case RisultatoVerificaMuro.NonSuperata

                dis.AggiungiCasellaTesto(pt_inf, pt_sup.y - pt_inf.y, 30, _
                                                 lin_txt_("- Tensioni -" + vbNewLine + " Cls [daN/cm2(fs)]", _
                                                "- Stress -" + vbNewLine + " Conc [daN/cm2(fs)]", lc), _
                                                 MideVan.G2d.RAD90, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Alto), _
                                                  MideVan.Cad.MCAdattamento.AltoVincolato, MideVan.G2d.MarginiRett.Uguali(2), "", Color.Black, stf_tit.Indice)
                dis.AggiungiCerchio(pt_inf.Traslato(-15, 10), 8, "", Color.Black, 0, 0)
                dis.AggiungiCerchio(pt_inf.Traslato(-15, 10), 7, "", Color.Red, 0, 0)

            Case Else

                dis.AggiungiCasellaTesto(pt_inf, pt_sup.y - pt_inf.y, 30, _
                                                lin_txt_("- Tensioni -" + vbNewLine + " Cls [daN/cm2(fs)]", _
                                               "- Stress -" + vbNewLine + " Conc [daN/cm2(fs)]", lc), _
                                                MideVan.G2d.RAD90, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.Centro, MideVan.G2d.AllinVert.Alto), _
                                                 MideVan.Cad.MCAdattamento.AltoVincolato, MideVan.G2d.MarginiRett.Uguali(2), "", Color.Black, stf_tit.Indice)
                dis.AggiungiCerchio(pt_inf.Traslato(-15, 10), 8, "", Color.Black, 0, 0)
                dis.AggiungiCerchio(pt_inf.Traslato(-15, 10), 7, "", Color.LightGray, 0, 0)
        End Select

    End Sub

End Module
End Namespace

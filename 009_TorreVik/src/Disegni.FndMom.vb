Namespace TorreVik
    Partial Module Disegni

        'SOLLECITAZIONI FONDAZIONI
        '--------------------------------------------------------------------------------------------
        Public Sub DisegnaSollecitazioni_fnd_Mom(ByVal dis As MideVan.ICadDisegno, _
                                                     ByVal ccas As Integer, _
                                                     ByVal Yp As Double, _
                                                     ByVal lc As String, _
                                                     Optional ByVal rel As Boolean = False)

            ' p0 is reassigned below as the lower-left corner of the frame. The caption box is
            ' anchored there.
            Dim p0 As New MideVan.G2dPunto

            ' colore sets the diagram fill and the caption background. coltrat is used only for
            ' the caption border.
            Dim colore As System.Drawing.Color = g_dp.ParGlo(0).ParColor(ParGloColore.CoreRetSollecitMemb)
            Dim coltrat As System.Drawing.Color = g_dp.ParGlo(0).ParColor(ParGloColore.CoreTratSollecitMemb)
            Dim sr As MideVan.CadStileRetino = dis.Stili.AggiungiStileRetino
            sr.UsaRiempimento = True
            ' tmp_dis_grad switches the diagram fill between a half-transparent solid colour and a
            ' linear gradient at angle 0. The gradient runs from the full colour to the same
            ' colour at 0.1 alpha.
            If tmp_dis_grad = False Then
                sr.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
                sr.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(colore, 0.5)
            Else
                sr.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.SfumaturaLineare
                sr.Riempimento.GradLinColore0 = MideVan.Col.MoltiplicaAlpha(colore, 1)
                sr.Riempimento.GradLinColore1 = MideVan.Col.MoltiplicaAlpha(colore, 0.1)
                sr.Riempimento.GradLinAngolo = 0
            End If

            ' srMensola is the patterned fill for pol_mensola, the part of the diagram between the
            ' two FEM nodes. It is drawn over the main fill.
            Dim srMensola As MideVan.CadStileRetino
            srMensola = dis.Stili.AggiungiStileRetino
            srMensola.UsaRiempimento = True
            srMensola.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            srMensola.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Motivo
            srMensola.Riempimento.MotivoStile = MideVan.CadDatiTinta.StileMotivo.Bacino

            srMensola.Riempimento.MotivoColore = Drawing.Color.LightGray
            srMensola.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(Drawing.Color.WhiteSmoke, 0.5)

            ' st styles the value label at each station. When rel is True the text size comes from
            ' DisSfondoTestoLung; otherwise it comes from DisSfondoTestoLarg.
            Dim st As MideVan.CadStileTesto
            If rel = True Then
                st = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
            Else
                st = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
            End If
            st.UsaSfondo = True
            st.UsaBordo = True
            st.TrattoBordo.Spessore = 0.01
            st.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            st.RiempimentoBordo.Colore = Drawing.Color.Black
            st.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            st.RiempimentoSfondo.Colore = Drawing.Color.WhiteSmoke


            ' stb styles the caption box at the left of the frame. The caption always has size 1,
            ' whatever rel is.
            Dim stb As MideVan.CadStileTesto
            stb = dis.Stili.AggiungiStileTesto(1, "Arial", True)
            stb.UsaSfondo = True
            stb.UsaBordo = True
            stb.TrattoBordo.Spessore = 0.01
            stb.RiempimentoBordo.Colore = coltrat
            If tmp_dis_grad = False Then
                stb.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
                stb.RiempimentoSfondo.Colore = MideVan.Col.MoltiplicaAlpha(colore, 0.5)
            Else
                stb.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.SfumaturaLineare
                stb.RiempimentoSfondo.GradLinColore0 = MideVan.Col.MoltiplicaAlpha(colore, 1)
                stb.RiempimentoSfondo.GradLinColore1 = System.Drawing.Color.White
                stb.RiempimentoSfondo.GradLinAngolo = 0
            End If

            ' sl is the thin stroke shared by the frame, both diagram polygons and the station
            ' segments.
            Dim sl As MideVan.CadStileTratto
            sl = dis.Stili.AggiungiStileTratto(0.01, True)
            sl.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            sl.Riempimento.Colore = Drawing.Color.Fuchsia
            sl.UsaRiempimento = True

            ' The maximum and minimum are taken over all RIS_num_fnd stations of load case ccas,
            ' and index 0 seeds both. With a single station the loops do not run, so mM equals
            ' mMin.
            Dim mM As Double = RIS_sol_fnd_Mom(0, ccas)
            For n As Integer = 1 To RIS_num_fnd - 1
                mM = Math.Max(mM, RIS_sol_fnd_Mom(n, ccas))
            Next
            Dim mMin = RIS_sol_fnd_Mom(0, ccas)
            For n As Integer = 1 To RIS_num_fnd - 1
                mMin = Math.Min(mMin, RIS_sol_fnd_Mom(n, ccas))
            Next
            ' scala maps the moment range onto the band height. For example, mMin -200, mM 600 and
            ' opz_larg_grafici 40 give scala 0.05, so a moment of 200 plots (200 + 200) * 0.05 =
            ' 20 units above ymin. Equal values leave scala at 1, which avoids dividing by zero,
            ' and every point then plots at ymin.
            Dim scala As Double = 1.0#
            If (mM - mMin) > 0.0# Then scala = opz_larg_grafici / (mM - mMin)
            ' mMin plots at ymin and mM at ymin + opz_larg_grafici, which is Yp, so the band ends
            ' at Yp.
            Dim ymin = Yp - opz_larg_grafici

            Dim pol, pol_mensola As MideVan.G2dPoligono

            pol = New MideVan.G2dPoligono
            pol_mensola = New MideVan.G2dPoligono
            ' The baseline is zero moment when the values change sign. When they all share a sign,
            ' it is the value nearest zero. For example, moments from 100 to 500 give zero = 100,
            ' so the bars start at the lower edge of the band and not below it.
            Dim zero As Double = 0
            If mM > 0.0# AndAlso mMin > 0.0# Then
                zero = mMin
            ElseIf mM < 0.0# AndAlso mMin < 0.0# Then
                zero = mM
            End If


            ' srFondMMS is the light background fill of the frame rectangle.
            Dim srFondMMS As MideVan.CadStileRetino
            srFondMMS = dis.Stili.AggiungiStileRetino
            srFondMMS.UsaRiempimento = True
            srFondMMS.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            srFondMMS.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(Drawing.Color.WhiteSmoke, 0.8)

            ' The frame reaches 10 units past the first and last station and half of
            ' opz_dist_grafici above and below the band.
            Dim p2 As MideVan.G2dPunto
            p0 = New MideVan.G2dPunto(RIS_quo_fnd(0) - 10, ymin - opz_dist_grafici * 0.5)
            p2 = New MideVan.G2dPunto(RIS_quo_fnd(RIS_num_fnd - 1) + 10, ymin + opz_larg_grafici + opz_dist_grafici * 0.5)

            ' The fifth vertex repeats the first to close the rectangle.
            Dim pr As New MideVan.G2dPoligono(5)
            pr.Vertice(0) = p0
            pr.Vertice(1) = New MideVan.G2dPunto(p2.x, p0.y)
            pr.Vertice(2) = p2
            pr.Vertice(3) = New MideVan.G2dPunto(p0.x, p2.y)
            pr.Vertice(4) = pr.Vertice(0)
            dis.AggiungiPoligono(pr, "", Drawing.Color.Red, sl.Indice, srFondMMS.Indice)

            ' Only masonry walls with mensF_tipo 0 or 1 widen the span. H_sotto_press extends it
            ' to the left of the FEM_pFsx0 node and H_sopra_press to the right of the FEM_pFdx0
            ' node. Other walls keep both at zero, so the span runs exactly between the two node
            ' x-coordinates.
            Dim H_sopra_press As Double = 0.0
            Dim H_sotto_press As Double = 0.0


            If ESG1_tipo = Tipo_Muro.a_muratura Then
                If ESG1_mensF_tipo = 0 Then

                    H_sopra_press = ESG1_mensF_0_c
                    H_sotto_press = ESG1_mensF_0_c

                ElseIf ESG1_mensF_tipo = 1 Then

                    H_sopra_press = ESG1_mensF_1_c
                    H_sotto_press = ESG1_mensF_1_e
                End If
            End If

            ' Each station gives a baseline point p1 and a value point p3 at the same x. The bar
            ' between them is the plotted moment.
            For n As Integer = 0 To RIS_num_fnd - 1
                Dim p1 = New MideVan.G2dPunto(RIS_quo_fnd(n), ymin + (zero - mMin) * scala)
                Dim p3 = New MideVan.G2dPunto(RIS_quo_fnd(n), ymin + (RIS_sol_fnd_Mom(n, ccas) - mMin) * scala)

                ' pol opens on the baseline at the first station and closes on it at the last, so
                ' its fill reaches the baseline at both ends. For example, three stations give
                ' p1(0), p3(0), p3(1), p3(2), p1(2).
                If n = 0 Then pol.Aggiungi(p1)
                ' pol_mensola collects only points within the span. Baseline points join it only
                ' when a station's x exactly equals a span bound, which is an exact Double
                ' comparison. Otherwise the polygon opens and closes on the first and last values
                ' inside the span.
                If p3.x = f2d.fem_nod(FEM_pFsx0, 0) - H_sotto_press Then
                    pol_mensola.Aggiungi(p1)
                    pol_mensola.Aggiungi(p3)

                ElseIf p3.x > f2d.fem_nod(FEM_pFsx0, 0) - H_sotto_press And p3.x < f2d.fem_nod(FEM_pFdx0, 0) + H_sopra_press Then
                    pol_mensola.Aggiungi(p3)

                ElseIf p3.x = f2d.fem_nod(FEM_pFdx0, 0) + H_sopra_press Then
                    pol_mensola.Aggiungi(p3)
                    pol_mensola.Aggiungi(p1)
                End If
                pol.Aggiungi(p3)

                If n = RIS_num_fnd - 1 Then
                    pol.Aggiungi(p1)

                End If

                ' A vertical segment joins the baseline to the value at every station, inside the
                ' span or not.
                dis.AggiungiSegmento(p1, p3, , Drawing.Color.FromArgb(255, 255, 180, 20), sl.Indice)

                ' Labels are rounded to one decimal. Positive moments are placed 5 units above the
                ' point with bottom alignment, and zero or negative ones 5 units below with top
                ' alignment, so the label stays outside the bar.
                If RIS_sol_fnd_Mom(n, ccas) > 0.0# Then
                    dis.AggiungiTesto(p3.Traslato(0, 05), Math.Round(RIS_sol_fnd_Mom(n, ccas), 1).ToString, , New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.C, MideVan.G2d.AllinVert.B), , Drawing.Color.Black, st.Indice)

                Else
                    dis.AggiungiTesto(p3.Traslato(0, -05), Math.Round(RIS_sol_fnd_Mom(n, ccas), 1).ToString, , New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.C, MideVan.G2d.AllinVert.A), , Drawing.Color.Black, st.Indice)

                End If

            Next
            ' pol_mensola is added after pol, so its pattern lies over the main fill across the
            ' span.
            dis.AggiungiPoligono(pol, "", Drawing.Color.FromArgb(255, 255, 180, 20), sl.Indice, sr.Indice)
            dis.AggiungiPoligono(pol_mensola, "", Drawing.Color.FromArgb(255, 255, 180, 20), sl.Indice, srMensola.Indice)

            Dim p5 = New MideVan.G2dPunto(RIS_quo_fnd(0), ymin + (0.5 * (mM + mMin) - mMin) * scala)
            ' The caption box is anchored at p0. It is as tall as the frame, 30 wide and turned a
            ' quarter turn. lin_txt_ uses lc to choose between the Italian and English text.
            dis.AggiungiCasellaTesto(p0, p2.y - p0.y, 30, lin_txt_("- Momento -" & vbNewLine & "[daN*cm]", "- Bending M. -" & vbNewLine & "[daN*cm]", lc), Math.PI / 2, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.C, MideVan.G2d.AllinVert.C), MideVan.Cad.MCAdattamento.Ridimensiona, MideVan.G2d.MarginiRett.uguali(2), , Drawing.Color.Black, stb.Indice)

        End Sub
        ''' <summary>
        ''' Draws the bending safety-factor diagram for load case ccas in the same band layout as
        ''' the moment diagram. The scale bounds and the overall result come from RisultatiPerCaso
        ''' instead of from the station values. Labels and the status marker are coloured by result.
        ''' </summary>
        Public Sub DisegnaSollecitazioni_fnd_Mom_FS(ByVal dis As MideVan.ICadDisegno, _
                                                     ByVal ccas As Integer, _
                                                     ByVal Yp As Double, _
                                                     ByVal lc As String, _
                                                     Optional ByVal rel As Boolean = False)

            Dim p0 As New MideVan.G2dPunto

            Dim colore As System.Drawing.Color = g_dp.ParGlo(0).ParColor(ParGloColore.CoreTratCamp)
            Dim coltrat As System.Drawing.Color = g_dp.ParGlo(0).ParColor(ParGloColore.CoreRetCamp)
            Dim sr As MideVan.CadStileRetino = dis.Stili.AggiungiStileRetino
            sr.UsaRiempimento = True
            If tmp_dis_grad = False Then
                sr.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
                sr.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(colore, 0.5)
            Else
                sr.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.SfumaturaLineare
                sr.Riempimento.GradLinColore0 = MideVan.Col.MoltiplicaAlpha(colore, 1)
                sr.Riempimento.GradLinColore1 = MideVan.Col.MoltiplicaAlpha(colore, 0.1)
                sr.Riempimento.GradLinAngolo = 0
            End If

            Dim srMensola As MideVan.CadStileRetino
            srMensola = dis.Stili.AggiungiStileRetino
            srMensola.UsaRiempimento = True
            srMensola.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            srMensola.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Motivo
            srMensola.Riempimento.MotivoStile = MideVan.CadDatiTinta.StileMotivo.Bacino

            srMensola.Riempimento.MotivoColore = Drawing.Color.LightGray
            srMensola.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(Drawing.Color.WhiteSmoke, 0.5)

            ' st has a light red background. It labels stations whose factor is below 1 when a
            ' result exists.
            Dim st As MideVan.CadStileTesto
            If rel = True Then
                st = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
            Else
                st = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
            End If
            st.UsaSfondo = True
            st.UsaBordo = True
            st.TrattoBordo.Spessore = 0.01
            st.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            st.RiempimentoBordo.Colore = Drawing.Color.Black
            st.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            ' This RGB value is the same light red used for failing labels in the crack-width
            ' diagram.
            st.RiempimentoSfondo.Colore = Drawing.Color.FromArgb(255, 255, 155, 155)


            Dim stb As MideVan.CadStileTesto = dis.Stili.AggiungiStileTesto(1, "Arial", True)
            stb.UsaSfondo = True
            stb.UsaBordo = True
            stb.TrattoBordo.Spessore = 0.01
            stb.RiempimentoBordo.Colore = Drawing.Color.Black
            If tmp_dis_grad = False Then
                stb.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
                stb.RiempimentoSfondo.Colore = MideVan.Col.MoltiplicaAlpha(colore, 0.5)
            Else
                stb.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.SfumaturaLineare
                stb.RiempimentoSfondo.GradLinColore0 = MideVan.Col.MoltiplicaAlpha(colore, 1)
                stb.RiempimentoSfondo.GradLinColore1 = System.Drawing.Color.White
                stb.RiempimentoSfondo.GradLinAngolo = 0
            End If

            '----------------------------
            Dim sts As MideVan.CadStileTesto = New MideVan.CadStileTesto
            ' sts has a green background. It is used for factors of 1 or more, and for the span
            ' dashes when a result exists.
            If rel = True Then
                sts = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
            Else
                sts = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
            End If
            sts.UsaSfondo = True
            sts.UsaBordo = True
            sts.TrattoBordo.Spessore = 0.01
            sts.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            sts.RiempimentoBordo.Colore = Drawing.Color.Black
            sts.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            sts.RiempimentoSfondo.Colore = Drawing.Color.LightGreen
            '-------------------------------
            'testo grigio percoperture estreme
            '-------------------------------
            Dim stc As MideVan.CadStileTesto = New MideVan.CadStileTesto
            ' stc has a grey background. It is used for every label when the result is Nessuno.
            If rel = True Then
                stc = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
            Else
                stc = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
            End If
            stc.UsaSfondo = True
            stc.UsaBordo = True
            stc.TrattoBordo.Spessore = 0.01
            stc.RiempimentoBordo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            stc.RiempimentoBordo.Colore = Drawing.Color.Black
            stc.RiempimentoSfondo.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            stc.RiempimentoSfondo.Colore = Drawing.Color.LightGray

            '-----------------------------------------
            Dim sl As MideVan.CadStileTratto
            sl = dis.Stili.AggiungiStileTratto(0.01, True)
            sl.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            sl.Riempimento.Colore = Drawing.Color.DarkGray
            sl.UsaRiempimento = True

            Dim mM As Double 'valoe max dei momenti
            Dim mMin As Double 'valoe min dei momenti
            ' The out-parameters come back as mMin then mM. These bounds, not the per-station
            ' values, set the scale, and their smaller value stands in for stations inside the
            ' span.
            Dim ris As RisultatoVerificaMuro = RisultatiPerCaso(TipoVerificaMuro.FondPressoFlessione, ccas, -1, mMin, mM) 'cerca nella tabella FS

            ' For example, mMin 0.5, mM 4.5 and opz_larg_grafici 40 give scala 10, so a factor of
            ' 1 plots 5 units above ymin.
            Dim scala As Double = 1.0#
            If (mM - mMin) > 0.0# Then scala = opz_larg_grafici / (mM - mMin)
            Dim ymin = Yp - opz_larg_grafici

            Dim pol, pol_mensola As MideVan.G2dPoligono

            pol = New MideVan.G2dPoligono
            pol_mensola = New MideVan.G2dPoligono
            ' The baseline sits at factor 1 when the range straddles 1, so bars above it mark
            ' factors over 1 and bars below it factors under 1. When all factors lie on one side
            ' of 1, the baseline is the value nearest 1. For example, mMin 1.5 and mM 3 give zero
            ' = 1.5, which is the lower band edge.
            Dim zero As Double = 1.0
            If mM > 1 AndAlso mMin > 1 Then
                zero = mMin
            ElseIf mM < 1 AndAlso mMin < 1 Then
                zero = mM
            End If


            Dim srFondMMS As MideVan.CadStileRetino
            srFondMMS = dis.Stili.AggiungiStileRetino
            srFondMMS.UsaRiempimento = True
            srFondMMS.Riempimento.Tipo = MideVan.CadDatiTinta.TipoRetino.Solido
            srFondMMS.Riempimento.Colore = MideVan.Col.MoltiplicaAlpha(Drawing.Color.WhiteSmoke, 0.8)

            Dim p2 As MideVan.G2dPunto
            p0 = New MideVan.G2dPunto(RIS_quo_fnd(0) - 10, ymin - opz_dist_grafici * 0.5)
            p2 = New MideVan.G2dPunto(RIS_quo_fnd(RIS_num_fnd - 1) + 10, ymin + opz_larg_grafici + opz_dist_grafici * 0.5)

            Dim pr As New MideVan.G2dPoligono(5)
            pr.Vertice(0) = p0
            pr.Vertice(1) = New MideVan.G2dPunto(p2.x, p0.y)
            pr.Vertice(2) = p2
            pr.Vertice(3) = New MideVan.G2dPunto(p0.x, p2.y)
            pr.Vertice(4) = pr.Vertice(0)
            dis.AggiungiPoligono(pr, "", Drawing.Color.Red, sl.Indice, srFondMMS.Indice)


            ' This uses the same span widening as the moment diagram, with H_sotto_press on the
            ' FEM_pFsx0 side and H_sopra_press on the FEM_pFdx0 side.
            Dim H_sopra_press As Double = 0.0
            Dim H_sotto_press As Double = 0.0
            If ESG1_tipo = Tipo_Muro.a_muratura Then
                If ESG1_mensF_tipo = 0 Then

                    H_sopra_press = ESG1_mensF_0_c
                    H_sotto_press = ESG1_mensF_0_c

                ElseIf ESG1_mensF_tipo = 1 Then

                    H_sopra_press = ESG1_mensF_1_c
                    H_sotto_press = ESG1_mensF_1_e
                End If
            End If
            For n As Integer = 0 To RIS_num_fnd - 1
                Dim p1 = New MideVan.G2dPunto(RIS_quo_fnd(n), ymin + (zero - mMin) * scala)

                ' Each station starts from its own factor in RIS_sol_fnd_S_Mom_fs. Stations
                ' strictly inside the span instead take the smaller of the two bounds from
                ' RisultatiPerCaso.
                Dim FS_M_max As Double = RIS_sol_fnd_S_Mom_fs(n, ccas)

                If RIS_quo_fnd(n) > f2d.fem_nod(FEM_pFsx0, 0) - H_sotto_press And _
                  RIS_quo_fnd(n) < f2d.fem_nod(FEM_pFdx0, 0) + H_sopra_press Then
                    FS_M_max = Math.Min(mMin, mM)
                End If


                ' The factor is clamped to the range -100 to 100 for both plotting and printing.
                ' For example, 250 becomes 100, while the scale still uses the unclamped bounds.
                Dim FS_M_punto_massimo As Double = 0.0#
                If FS_M_max > 100.0# Then
                    FS_M_punto_massimo = 100

                ElseIf FS_M_max < -100.0# Then
                    FS_M_punto_massimo = -100.0#

                Else
                    FS_M_punto_massimo = FS_M_max

                End If

                ' p3 is placed from the clamped factor, so a clamped station plots at the clamp
                ' value.
                Dim p3 = New MideVan.G2dPunto(RIS_quo_fnd(n), ymin + (FS_M_punto_massimo - mMin) * scala)

                ' The polygons are built as in the moment diagram: pol closes on the baseline at
                ' both ends, and pol_mensola takes the span points.
                If n = 0 Then pol.Aggiungi(p1)
                If p3.x = f2d.fem_nod(FEM_pFsx0, 0) - H_sotto_press Then
                    pol_mensola.Aggiungi(p1)
                    pol_mensola.Aggiungi(p3)

                ElseIf p3.x > f2d.fem_nod(FEM_pFsx0, 0) - H_sotto_press And p3.x < f2d.fem_nod(FEM_pFdx0, 0) + H_sopra_press Then
                    pol_mensola.Aggiungi(p3)

                ElseIf p3.x = f2d.fem_nod(FEM_pFdx0, 0) + H_sopra_press Then
                    pol_mensola.Aggiungi(p3)
                    pol_mensola.Aggiungi(p1)
                End If
                pol.Aggiungi(p3)
                If n = RIS_num_fnd - 1 Then
                    pol.Aggiungi(p1)
                End If

                ' Every station gets its bar, including those inside the span whose factor was
                ' replaced.
                dis.AggiungiSegmento(p1, p3, , Drawing.Color.FromArgb(255, 255, 180, 20), sl.Indice)

                ' Inside the span only a dash marker is printed, and the first and last stations
                ' there get nothing. Outside the span the factor is printed to one decimal, always
                ' 5 units above the point, whatever its sign.
                If RIS_quo_fnd(n) > f2d.fem_nod(FEM_pFsx0, 0) - H_sotto_press And RIS_quo_fnd(n) < f2d.fem_nod(FEM_pFdx0, 0) + H_sopra_press Then 'punto(0) - mensola(0.5m) app. anche alle mensole
                    If n > 0 And n < RIS_num_fnd - 1 Then
                        If ris = RisultatoVerificaMuro.Nessuno Then
                            dis.AggiungiTesto(p3.Traslato(0, 05), " - - ", , New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.C, MideVan.G2d.AllinVert.B), , Drawing.Color.Black, stc.Indice)

                        Else
                            dis.AggiungiTesto(p3.Traslato(0, 05), " - - ", , New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.C, MideVan.G2d.AllinVert.B), , Drawing.Color.Black, sts.Indice)

                        End If
                    End If
                ElseIf ris = RisultatoVerificaMuro.Nessuno Then
                    dis.AggiungiTesto(p3.Traslato(0, 05), Math.Round(FS_M_punto_massimo, 1).ToString, , New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.C, MideVan.G2d.AllinVert.B), , Drawing.Color.Black, stc.Indice)

                ElseIf FS_M_punto_massimo >= 1.0 Then
                    dis.AggiungiTesto(p3.Traslato(0, 05), Math.Round(FS_M_punto_massimo, 1).ToString, , New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.C, MideVan.G2d.AllinVert.B), , Drawing.Color.Black, sts.Indice)

                Else
                    dis.AggiungiTesto(p3.Traslato(0, 05), Math.Round(FS_M_punto_massimo, 1).ToString, , New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.C, MideVan.G2d.AllinVert.B), , Drawing.Color.Black, st.Indice)

                End If
            Next
            ' pol_mensola is added after pol, so its pattern covers the span.
            dis.AggiungiPoligono(pol, "", Drawing.Color.FromArgb(255, 255, 180, 20), sl.Indice, sr.Indice)

            dis.AggiungiPoligono(pol_mensola, "", Drawing.Color.FromArgb(255, 255, 180, 20), sl.Indice, srMensola.Indice)

            Dim p5 = New MideVan.G2dPunto(RIS_quo_fnd(0), ymin + (0.5 * (mM + mMin) - mMin) * scala)


            ' Both the caption text and the marker fill follow the overall result. A pass gives
            ' the passed text and green, a failure gives the failed text and red, and any other
            ' result gives dashes and grey.
            Select Case ris
                Case RisultatoVerificaMuro.Superata
                    dis.AggiungiCasellaTesto(p0, p2.y - p0.y, 30, lin_txt_("- FS - [flessione]" & vbNewLine & "Verificato", "- SF - [bending]" & vbNewLine & "Satisfactory", lc), Math.PI / 2, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.C, MideVan.G2d.AllinVert.C), MideVan.Cad.MCAdattamento.Ridimensiona, MideVan.G2d.MarginiRett.uguali(2), , Drawing.Color.Black, stb.Indice)
                    ' A radius-8 black circle under a radius-7 coloured one leaves a 1-unit
                    ' outline. The marker sits 15 units left of and 10 units above p0.
                    dis.AggiungiCerchio(p0.Traslato(-15, 10), 8, , Drawing.Color.Black)
                    dis.AggiungiCerchio(p0.Traslato(-15, 10), 7, , Drawing.Color.LightGreen)
                Case RisultatoVerificaMuro.NonSuperata
                    dis.AggiungiCasellaTesto(p0, p2.y - p0.y, 30, lin_txt_("- FS - [flessione]" & vbNewLine & "NON Verificato", "- SF - [bending]" & vbNewLine & "Failure", lc), Math.PI / 2, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.C, MideVan.G2d.AllinVert.C), MideVan.Cad.MCAdattamento.Ridimensiona, MideVan.G2d.MarginiRett.uguali(2), , Drawing.Color.Black, stb.Indice)
                    dis.AggiungiCerchio(p0.Traslato(-15, 10), 8, , Drawing.Color.Black)
                    dis.AggiungiCerchio(p0.Traslato(-15, 10), 7, , Drawing.Color.Red)
                Case Else
                    dis.AggiungiCasellaTesto(p0, p2.y - p0.y, 30, lin_txt_("- FS - [flessione]" & vbNewLine & "- - -", "- SF - [bending]" & vbNewLine & "- - -", lc), Math.PI / 2, New MideVan.G2d.Allineamento(MideVan.G2d.AllinOriz.C, MideVan.G2d.AllinVert.C), MideVan.Cad.MCAdattamento.Ridimensiona, MideVan.G2d.MarginiRett.uguali(2), , Drawing.Color.Black, stb.Indice)
                    dis.AggiungiCerchio(p0.Traslato(-15, 10), 8, , Drawing.Color.Black)
                    dis.AggiungiCerchio(p0.Traslato(-15, 10), 7, , Drawing.Color.LightGray)
            End Select

        End Sub

    End Module
End Namespace

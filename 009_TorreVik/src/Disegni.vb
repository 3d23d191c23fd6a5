' Draws diagrams of foundation results and an elevation scale into a CAD drawing through the
' MideVan ICadDisegno interface. Each routine first registers its own fill, line, text, vector or
' dimension styles in dis.Stili and then passes their Indice values to the Aggiungi calls, so each
' call adds a new set of styles to the drawing. The two foundation routines read module-level
' arrays (RIS_quo_fnd for station abscissas, RIS_sol_fnd_Pre or RIS_sol_fnd_SottPre for values per
' load case) and draw one bar per station from the baseline Yp inside a framed strip of height
' opz_larg_grafici. The pressure routine also marks where the resultant acts and its H and N
' components. The elevation routine draws a vertical scale at Xp starting from ris_Z(0).
Imports MideVan

Namespace TorreVik
Partial Module Disegni

    ''' <summary>
    ''' Plots the pressure under the foundation for load case ccas. Yp is the diagram baseline, lc
    ''' selects the label language through lin_txt_, and rel picks the DisSfondoTestoLung text
    ''' height instead of DisSfondoTestoLarg. At least one station is needed, because index 0 and
    ''' index RIS_num_fnd - 1 are read without a check.
    ''' </summary>
    Public Sub DisegnaSollecitazioni_fnd_Pre(ByVal dis As MideVan.ICadDisegno, ByVal ccas As Integer, ByVal Yp As Double, ByVal lc As String, Optional ByVal rel As Boolean = False)

        Dim tmp As G2dPunto = Nothing
        Dim colrif As Color, colhcr As Color

        ' Global colour slots 19 and 20 are used here: colrif tints the fills and colhcr draws the
        ' outlines.
        colrif = g_dp.ParGlo(0).ParColor(19)
        colhcr = g_dp.ParGlo(0).ParColor(20)

        Dim dimtxt As Single = 4.0!

        Dim ss_r1 As MideVan.CadStileRetino
        ss_r1 = dis.Stili.AggiungiStileRetino(False)

        ss_r1.UsaRiempimento = True
        ' When tmp_dis_grad is off, the fill is colrif at half alpha. When it is on, the fill is a
        ' linear gradient at angle 0, running from full alpha down to 10% alpha.
        If Not tmp_dis_grad Then
            ss_r1.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
            ss_r1.Riempimento.Colore = Col.MoltiplicaAlpha(colrif, 0.5!)
        Else
            ss_r1.Riempimento.Tipo = CadDatiTinta.TipoRetino.GradienteLineare
            ss_r1.Riempimento.GradLinColore0 = Col.MoltiplicaAlpha(colrif, 1.0!)
            ss_r1.Riempimento.GradLinColore1 = Col.MoltiplicaAlpha(colrif, 0.1!)
            ss_r1.Riempimento.GradLinAngolo = 0.0!
        End If


        Dim ss_r2 As MideVan.CadStileRetino

        Dim ss_tt_yel_sf, ss_tt_yel_bo As MideVan.CadStileTesto

        ' The value labels use a black-bordered WhiteSmoke box, and rel chooses which global text
        ' height they take.
        If rel Then
            ss_tt_yel_sf = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            ss_tt_yel_sf = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        ss_tt_yel_sf.UsaSfondo = True
        ss_tt_yel_sf.UsaBordo = True
        ss_tt_yel_sf.TrattoBordo.Spessore = 0.01!
        ss_tt_yel_sf.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_tt_yel_sf.RiempimentoBordo.Colore = Color.Black
        ss_tt_yel_sf.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_tt_yel_sf.RiempimentoSfondo.Colore = Color.WhiteSmoke
        ' This style is for the rotated title box. Its background follows the same solid or
        ' gradient choice as the area fill, but the gradient ends in white.
        ss_tt_yel_bo = dis.Stili.AggiungiStileTesto(1.0!, "Arial", True)
        ss_tt_yel_bo.UsaSfondo = True
        ss_tt_yel_bo.UsaBordo = True
        ss_tt_yel_bo.TrattoBordo.Spessore = 0.01!
        ss_tt_yel_bo.RiempimentoBordo.Colore = colhcr
        If Not tmp_dis_grad Then
            ss_tt_yel_bo.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Colore
            ss_tt_yel_bo.RiempimentoSfondo.Colore = Col.MoltiplicaAlpha(colrif, 0.5!)
        Else
            ss_tt_yel_bo.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.GradienteLineare
            ss_tt_yel_bo.RiempimentoSfondo.GradLinColore0 = Col.MoltiplicaAlpha(colrif, 1.0!)
            ss_tt_yel_bo.RiempimentoSfondo.GradLinColore1 = Color.White
            ss_tt_yel_bo.RiempimentoSfondo.GradLinAngolo = 0.0!
        End If

        ' A thin colhcr stroke outlines both the background frame and the filled area.
        Dim ss_ln_res_bl As MideVan.CadStileTratto
        ss_ln_res_bl = dis.Stili.AggiungiStileTratto(0.01!, True)
        ss_ln_res_bl.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_ln_res_bl.Riempimento.Colore = colhcr
        ss_ln_res_bl.UsaRiempimento = True

        Dim vmax, vmin, delta, scale As Double

        ' Scans every station for the largest value in column ccas, starting from station 0.
        vmax = RIS_sol_fnd_Pre(0, ccas)
        Dim ii As Integer

        For ii = 1 To RIS_num_fnd - 1
            vmax = Math.Max(vmax, RIS_sol_fnd_Pre(ii, ccas))
        Next

        ' vmin always ends at zero, so bars are measured from zero and not from the smallest
        ' value.
        vmin = RIS_sol_fnd_Pre(0, ccas) : vmin = 0

        scale = 1
        ' The largest value fills the strip height. For example, vmax 2.5 and opz_larg_grafici 50
        ' give scale 20. If every value is zero or negative, vmax - vmin is not positive and scale
        ' stays 1, which avoids a division by zero.
        If vmax - vmin > 0 Then scale = opz_larg_grafici / (vmax - vmin)

        Dim Ym As Double
        ' Ym is the far edge of the strip, one strip height below the baseline.
        Ym = Yp - opz_larg_grafici


        Dim Area As New MideVan.G2dPoligono

        delta = 0
        ' With vmin fixed at zero, neither branch can be taken, so delta stays 0 and every bar
        ' starts exactly on Yp.
        If vmax > 0 AndAlso vmin > 0 Then
            delta = vmin
        ElseIf vmax < 0 AndAlso vmin < 0 Then
            delta = vmax
        End If

        ss_r2 = dis.Stili.AggiungiStileRetino(False)
        ss_r2.UsaRiempimento = True
        ss_r2.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_r2.Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8!)

        ss_r2 = dis.Stili.AggiungiStileRetino(False)
        ss_r2.UsaRiempimento = True
        ss_r2.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_r2.Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8!)

        Dim pm1, pMax1 As MideVan.G2dPunto
        ' The frame extends 10 units beyond the first and last stations and half of
        ' opz_dist_grafici beyond the strip. For example, Yp 0, width 50 and distance 20 give y
        ' from -60 to 10.
        pm1 = New MideVan.G2dPunto(RIS_quo_fnd(0) - 10, Ym - opz_dist_grafici * 0.5)
        pMax1 = New MideVan.G2dPunto(RIS_quo_fnd(RIS_num_fnd - 1) + 10, Ym + opz_larg_grafici + opz_dist_grafici * 0.5)

        Dim pol1 As New MideVan.G2dPoligono(5)
        pol1.Vertice(0) = pm1
        pol1.Vertice(1) = New MideVan.G2dPunto(pMax1.x, pm1.y)
        pol1.Vertice(2) = pMax1
        pol1.Vertice(3) = New MideVan.G2dPunto(pm1.x, pMax1.y)
        pol1.Vertice(4) = pol1.Vertice(0)

        ' The frame is drawn before the bars and the area, so its translucent WhiteSmoke fill lies
        ' behind them.
        dis.AggiungiPoligono(pol1, "", Color.Red, ss_ln_res_bl.Indice, ss_r2.Indice)

        Dim p1, P2 As New MideVan.G2dPunto

        For ii = 0 To RIS_num_fnd - 1

            ' p1 is the bar foot on the baseline and P2 is its tip. For example, with scale 20, a
            ' value of 1.25 puts P2 at Yp - 25, while negative values rise above Yp.
            p1 = New MideVan.G2dPunto(RIS_quo_fnd(ii), Yp - (delta - vmin) * scale)

            P2 = New MideVan.G2dPunto(RIS_quo_fnd(ii), Yp - (RIS_sol_fnd_Pre(ii, ccas) - vmin) * scale)

            If ii = 0 Then
                Area.Aggiungi(p1)
            End If

            Area.Aggiungi(P2)

            If ii = RIS_num_fnd - 1 Then
                Area.Aggiungi(p1)
            End If

            dis.AggiungiSegmento(p1, P2, "", Color.FromArgb(255, 255, 180, 20))

            ' Each label sits 5 units beyond the tip, away from the baseline: below positive bars
            ' and above negative ones. Values are rounded to three decimals.
            If RIS_sol_fnd_Pre(ii, ccas) >= 0 Then
                dis.AggiungiTesto(P2.Traslato(0, -5), Math.Round(RIS_sol_fnd_Pre(ii, ccas), 3).ToString, _
                                  0.0, New G2d.Allineamento(G2d.AllinOriz.al_centro, G2d.AllinVert.in_basso), "", Color.Black, ss_tt_yel_sf.Indice)
            Else
                dis.AggiungiTesto(P2.Traslato(0, +5), Math.Round(RIS_sol_fnd_Pre(ii, ccas), 3).ToString, _
                                  0.0, New G2d.Allineamento(G2d.AllinOriz.al_centro, G2d.AllinVert.in_alto), "", Color.Black, ss_tt_yel_sf.Indice)
            End If

        Next

        ' The filled diagram outline is added after the loop because it needs every tip collected
        ' first.
        dis.AggiungiPoligono(Area, "", Color.FromArgb(255, 255, 180, 20), ss_ln_res_bl.Indice, ss_r1.Indice)

        Dim pp1, pp2 As New MideVan.G2dPunto

        pp1 = New MideVan.G2dPunto(RIS_quo_fnd(0), Ym + (0.5 * (vmax + vmin) - vmin) * scale)

        ' The title box covers the frame's full height and is 30 units wide, with its text rotated
        ' a quarter turn. It gives the bilingual heading and the unit.
        dis.AggiungiCasellaTesto(pm1, pMax1.y - pm1.y, 30.0, _
                                 lin_txt_("- Pressioni -", "- Pressures -", lc) & vbCrLf & "[daN/cm2]", _
                                 Math.PI / 2, New MideVan.G2d.Allineamento(G2d.AllinOriz.al_centro, G2d.AllinVert.al_centro), _
                                    Cad.MCAdattamento.SciegliLibero, _
                                    G2d.MarginiRett.Uguali(2), "", Color.Black, ss_tt_yel_bo.Indice)

        ' dimtxt is set again here from the same rel choice as the labels. It sizes the dimension
        ' text, and ten times its value sizes the vector text.
        dimtxt = 4.0! : If rel Then dimtxt = g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung) Else dimtxt = g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg)

        Dim ss_vt_rd_ot As MideVan.CadStileVettore
        Dim ss_qu_rd As MideVan.CadStileQuota
        Dim notaH, notaN As String

        Dim colvet As Color

        ' The resultant's point lies on the baseline, at the first station's abscissa plus the
        ' distance RIS_sol_fnd_daSupFnd_dist(ccas).
        tmp = New MideVan.G2dPunto(RIS_quo_fnd(0) + RIS_sol_fnd_daSupFnd_dist(ccas), (Yp - (delta - vmin) * scale))

        ' The minimum and maximum stem lengths are both 30, so every arrow is drawn 30 mm long
        ' whatever its magnitude. Only the label carries the value.
        ss_vt_rd_ot = dis.Stili.AggiungiStileVettore(dimtxt * 10, "Arial", True)
        ss_vt_rd_ot.DistanzaTestoLinea = 0.8!
        ss_vt_rd_ot.DimensioniStile = Cad.DimensioniStile.mm
        ss_vt_rd_ot.UsaLunghezzaMinAsta = True
        ss_vt_rd_ot.LunghezzaMinAsta = 30
        ss_vt_rd_ot.UsaLunghezzaMaxAsta = True
        ss_vt_rd_ot.LunghezzaMaxAsta = 30
        ss_vt_rd_ot.Asta.Spessore = 0.5!
        ss_vt_rd_ot.DimensioniPuntaFreccia = 4!
        ss_vt_rd_ot.UsaSfondoTesto = True
        ss_vt_rd_ot.RiempimentoSfondoTesto.Colore = Color.White

        ' The dimension style uses point-style terminators, no text background, and one decimal in
        ' the measured value.
        ss_qu_rd = dis.Stili.AggiungiStileQuota(dimtxt, "Arial", True)
        ss_qu_rd.StilePuntaFreccia = MideVan.Cad.TipoPuntaFreccia.PuntoQuota
        ss_qu_rd.Linea.Spessore = 0.01!
        ss_qu_rd.Estensione.Spessore = 0.01!
        ss_qu_rd.DistanzaEstensione = 1.0!
        ss_qu_rd.LunghezzaMaxEstensione = 1.0!
        ss_qu_rd.DistanzaTestoLinea = -0.1!
        ss_qu_rd.DimensioniPuntaFreccia = 0.5!
        ss_qu_rd.UsaSfondoTesto = False
        ss_qu_rd.AdattaTesto = False

        ss_qu_rd.NumeroDecimali = 1

        ' Dimensions the distance from the first station to the resultant along the baseline, with
        ' the dimension line placed 5 units above it.
        dis.AggiungiQuota(tmp.Traslato(-RIS_sol_fnd_daSupFnd_dist(ccas), 0), tmp, tmp.Traslato(0, 5), _
                          Cad.TipoQuota.MisuraSkew, _
                          New G2d.Allineamento(G2d.AllinOriz.al_centro, G2d.AllinVert.in_alto), "", Color.Black, ss_qu_rd.Indice)

        colvet = Color.Red

        ' When FEM_temp_fndbloc is set, the horizontal arrow is drawn grey instead of red.
        If FEM_temp_fndbloc Then colvet = Color.Gray

        ' A negative H is drawn along +x, and any other H along -x. The label always shows the
        ' absolute value with one decimal, formatted with N1 under the current culture.
        If RIS_sol_fnd_daSupFnd_H(ccas) < 0 Then
            notaH = String.Format("{0:N1}", -RIS_sol_fnd_daSupFnd_H(ccas))
            dis.AggiungiVettore(tmp, G2dVettore.VersoreIx, True, _
                notaH, New G2d.Allineamento(G2d.AllinOriz.al_centro, G2d.AllinVert.in_basso), "", colvet, ss_vt_rd_ot.Indice)
        Else
            notaH = String.Format("{0:N1}", RIS_sol_fnd_daSupFnd_H(ccas))
            dis.AggiungiVettore(tmp, -G2dVettore.VersoreIx, True, _
                notaH, New G2d.Allineamento(G2d.AllinOriz.al_centro, G2d.AllinVert.in_basso), "", colvet, ss_vt_rd_ot.Indice)
        End If


        ' N follows the same rule on the y axis: a negative value points along +y and any other
        ' value along -y, drawn in orange.
        If RIS_sol_fnd_daSupFnd_N(ccas) < 0 Then
            notaN = String.Format("{0:N1}", -RIS_sol_fnd_daSupFnd_N(ccas))
            dis.AggiungiVettore(tmp, G2dVettore.VersoreJy, True, _
                notaN, New G2d.Allineamento(G2d.AllinOriz.al_centro, G2d.AllinVert.in_basso), "", Color.Orange, ss_vt_rd_ot.Indice)
        Else
            notaN = String.Format("{0:N1}", RIS_sol_fnd_daSupFnd_N(ccas))
            dis.AggiungiVettore(tmp, -G2dVettore.VersoreJy, True, _
                notaN, New G2d.Allineamento(G2d.AllinOriz.al_centro, G2d.AllinVert.in_basso), "", Color.Orange, ss_vt_rd_ot.Indice)
        End If

        ' A green circle of radius 1 marks the point where both arrows start.
        dis.AggiungiCerchio(tmp, 1.0, "", Color.Green, 0, 0)

    End Sub

    ''' <summary>
    ''' Draws the hydraulic uplift diagram for load case ccas with the same frame, bars, labels and
    ''' title as the pressure routine. It uses RIS_sol_fnd_SottPre and colour slots 21 and 22, and
    ''' it draws no resultant arrows.
    ''' </summary>
    Public Sub DisegnaSollecitazioni_fnd_SottoPre(ByVal dis As MideVan.ICadDisegno, ByVal ccas As Integer, ByVal Yp As Double, ByVal lc As String, Optional ByVal rel As Boolean = False)

        ' When the coefficient FEM_temp_coefFilt is exactly zero, nothing is drawn and no styles
        ' are added.
        If FEM_temp_coefFilt = 0.0 Then Exit Sub

        Dim tmp As G2dPunto = Nothing
        Dim colrif As Color, colhcr As Color

        colrif = g_dp.ParGlo(0).ParColor(21)
        colhcr = g_dp.ParGlo(0).ParColor(22)

        Dim ss_r1 As MideVan.CadStileRetino
        ss_r1 = dis.Stili.AggiungiStileRetino(False)

        ss_r1.UsaRiempimento = True
        If Not tmp_dis_grad Then
            ss_r1.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
            ss_r1.Riempimento.Colore = Col.MoltiplicaAlpha(colrif, 0.5!)
        Else
            ss_r1.Riempimento.Tipo = CadDatiTinta.TipoRetino.GradienteLineare
            ss_r1.Riempimento.GradLinColore0 = Col.MoltiplicaAlpha(colrif, 1.0!)
            ss_r1.Riempimento.GradLinColore1 = Col.MoltiplicaAlpha(colrif, 0.1!)
            ss_r1.Riempimento.GradLinAngolo = 0.0!
        End If


        Dim ss_r2 As MideVan.CadStileRetino

        Dim ss_tt_yel_sf, ss_tt_yel_bo As MideVan.CadStileTesto

        If rel Then
            ss_tt_yel_sf = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            ss_tt_yel_sf = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        ss_tt_yel_sf.UsaSfondo = True
        ss_tt_yel_sf.UsaBordo = True
        ss_tt_yel_sf.TrattoBordo.Spessore = 0.01!
        ss_tt_yel_sf.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_tt_yel_sf.RiempimentoBordo.Colore = Color.Black
        ss_tt_yel_sf.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_tt_yel_sf.RiempimentoSfondo.Colore = Color.WhiteSmoke
        ss_tt_yel_bo = dis.Stili.AggiungiStileTesto(1.0!, "Arial", True)
        ss_tt_yel_bo.UsaSfondo = True
        ss_tt_yel_bo.UsaBordo = True
        ss_tt_yel_bo.TrattoBordo.Spessore = 0.01!
        ss_tt_yel_bo.RiempimentoBordo.Colore = colhcr
        If Not tmp_dis_grad Then
            ss_tt_yel_bo.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Colore
            ss_tt_yel_bo.RiempimentoSfondo.Colore = Col.MoltiplicaAlpha(colrif, 0.5!)
        Else
            ss_tt_yel_bo.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.GradienteLineare
            ss_tt_yel_bo.RiempimentoSfondo.GradLinColore0 = Col.MoltiplicaAlpha(colrif, 1.0!)
            ss_tt_yel_bo.RiempimentoSfondo.GradLinColore1 = Color.White
            ss_tt_yel_bo.RiempimentoSfondo.GradLinAngolo = 0.0!
        End If

        Dim ss_ln_res_bl As MideVan.CadStileTratto
        ss_ln_res_bl = dis.Stili.AggiungiStileTratto(0.01!, True)
        ss_ln_res_bl.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_ln_res_bl.Riempimento.Colore = colhcr
        ss_ln_res_bl.UsaRiempimento = True

        Dim vmax, vmin, delta, scale As Double

        vmax = RIS_sol_fnd_SottPre(0, ccas)
        Dim ii As Integer

        For ii = 1 To RIS_num_fnd - 1
            vmax = Math.Max(vmax, RIS_sol_fnd_SottPre(ii, ccas))
        Next

        ' As in the pressure diagram, the baseline is zero. With only negative values, scale stays
        ' 1 and the bars rise above Yp.
        vmin = RIS_sol_fnd_SottPre(0, ccas) : vmin = 0

        scale = 1
        If vmax - vmin > 0 Then scale = opz_larg_grafici / (vmax - vmin)

        Dim Ym As Double
        Ym = Yp - opz_larg_grafici


        Dim Area As New MideVan.G2dPoligono

        delta = 0
        If vmax > 0 AndAlso vmin > 0 Then
            delta = vmin
        ElseIf vmax < 0 AndAlso vmin < 0 Then
            delta = vmax
        End If

        ss_r2 = dis.Stili.AggiungiStileRetino(False)
        ss_r2.UsaRiempimento = True
        ss_r2.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_r2.Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8!)

        ss_r2 = dis.Stili.AggiungiStileRetino(False)
        ss_r2.UsaRiempimento = True
        ss_r2.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_r2.Riempimento.Colore = Col.MoltiplicaAlpha(Color.WhiteSmoke, 0.8!)

        Dim pm1, pMax1 As MideVan.G2dPunto
        pm1 = New MideVan.G2dPunto(RIS_quo_fnd(0) - 10, Ym - opz_dist_grafici * 0.5)
        pMax1 = New MideVan.G2dPunto(RIS_quo_fnd(RIS_num_fnd - 1) + 10, Ym + opz_larg_grafici + opz_dist_grafici * 0.5)

        Dim pol1 As New MideVan.G2dPoligono(5)
        pol1.Vertice(0) = pm1
        pol1.Vertice(1) = New MideVan.G2dPunto(pMax1.x, pm1.y)
        pol1.Vertice(2) = pMax1
        pol1.Vertice(3) = New MideVan.G2dPunto(pm1.x, pMax1.y)
        pol1.Vertice(4) = pol1.Vertice(0)

        dis.AggiungiPoligono(pol1, "", Color.Red, ss_ln_res_bl.Indice, ss_r2.Indice)

        Dim p1, P2 As New MideVan.G2dPunto

        ' Builds the bars, labels and closed area in the same order as the pressure diagram, so
        ' the area polygon starts and ends on the baseline.
        For ii = 0 To RIS_num_fnd - 1

            p1 = New MideVan.G2dPunto(RIS_quo_fnd(ii), Yp - (delta - vmin) * scale)

            P2 = New MideVan.G2dPunto(RIS_quo_fnd(ii), Yp - (RIS_sol_fnd_SottPre(ii, ccas) - vmin) * scale)

            If ii = 0 Then
                Area.Aggiungi(p1)
            End If

            Area.Aggiungi(P2)

            If ii = RIS_num_fnd - 1 Then
                Area.Aggiungi(p1)
            End If

            dis.AggiungiSegmento(p1, P2, "", Color.FromArgb(255, 255, 180, 20))

            If RIS_sol_fnd_SottPre(ii, ccas) >= 0 Then
                dis.AggiungiTesto(P2.Traslato(0, -5), Math.Round(RIS_sol_fnd_SottPre(ii, ccas), 3).ToString, _
                                  0.0, New G2d.Allineamento(G2d.AllinOriz.al_centro, G2d.AllinVert.in_basso), "", Color.Black, ss_tt_yel_sf.Indice)
            Else
                dis.AggiungiTesto(P2.Traslato(0, +5), Math.Round(RIS_sol_fnd_SottPre(ii, ccas), 3).ToString, _
                                  0.0, New G2d.Allineamento(G2d.AllinOriz.al_centro, G2d.AllinVert.in_alto), "", Color.Black, ss_tt_yel_sf.Indice)
            End If

        Next

        dis.AggiungiPoligono(Area, "", Color.FromArgb(255, 255, 180, 20), ss_ln_res_bl.Indice, ss_r1.Indice)

        Dim pp1, pp2 As New MideVan.G2dPunto

        pp1 = New MideVan.G2dPunto(RIS_quo_fnd(0), Ym + (0.5 * (vmax + vmin) - vmin) * scale)

        ' The rotated title box spans the frame height, with the uplift heading in the language
        ' chosen by lc.
        dis.AggiungiCasellaTesto(pm1, pMax1.y - pm1.y, 30.0, _
                                 lin_txt_("- Sottopressioni idrauliche -", "- Hydraulic upward seepage pressure -", lc) & vbCrLf & "[daN/cm2]", _
                                 Math.PI / 2, New MideVan.G2d.Allineamento(G2d.AllinOriz.al_centro, G2d.AllinVert.al_centro), _
                                    Cad.MCAdattamento.SciegliLibero, _
                                    G2d.MarginiRett.Uguali(2), "", Color.Black, ss_tt_yel_bo.Indice)

    End Sub

    ''' <summary>
    ''' Draws a vertical elevation scale at abscissa Xp. Red minor ticks run every 10 units, black
    ''' labelled ticks mark each RIS_quo_elv level except the last, and a black axis line runs along
    ''' the left side. rel selects the label height as in the foundation routines.
    ''' </summary>
    Public Sub DisegnaSollecitazioni_elv_assi(ByVal dis As MideVan.ICadDisegno, ByVal Xp As Double, Optional ByVal rel As Boolean = False)

        Dim ss_ln_red_dsh, ss_ln_blk_dsh As MideVan.CadStileTratto

        Dim tmp As G2dPunto = Nothing, tmp2 As G2dPunto = Nothing, dy As Double
        Dim sh1 As MideVan.CadStileTesto

        If rel Then
            sh1 = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLung), "Arial", True)
        Else
            sh1 = dis.Stili.AggiungiStileTesto(g_dp.ParGlo(0).ParDouble(ParGloDouble.DisSfondoTestoLarg), "Arial", True)
        End If
        sh1.UsaSfondo = True
        sh1.UsaBordo = True
        sh1.TrattoBordo.Spessore = 0.01!
        sh1.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Colore
        sh1.RiempimentoBordo.Colore = Color.Black
        sh1.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Colore
        sh1.RiempimentoSfondo.Colore = Color.WhiteSmoke

        ss_ln_red_dsh = dis.Stili.AggiungiStileTratto(0.01!, True)
        ss_ln_red_dsh.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_ln_red_dsh.Riempimento.Colore = Color.Red
        ss_ln_red_dsh.UsaRiempimento = True

        ss_ln_blk_dsh = dis.Stili.AggiungiStileTratto(0.01!, True)
        ss_ln_blk_dsh.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
        ss_ln_blk_dsh.Riempimento.Colore = Color.Black
        ss_ln_blk_dsh.UsaRiempimento = True

        Dim num_ris, ii As Integer

        tmp = Nothing : tmp2 = Nothing

        ' The scale is anchored at ris_Z(0). All ticks and the axis are offset horizontally by 30
        ' to 40 units to the left of Xp.
        tmp = New MideVan.G2dPunto(Xp, ris_Z(0))
        tmp2 = New MideVan.G2dPunto(Xp, tmp.y)

        ' The number of 10-unit ticks comes from the last concrete elevation height. CInt rounds
        ' half to even, so a height of 125 gives 12 ticks and 135 gives 14.
        num_ris = CInt(ESG1_elev_conc_h(ESG1_elev_conc_num - 1) / 10)

        ' Minor ticks go downward from the anchor, at -10, -20 and so on. Each spans from x - 30
        ' to x - 35.
        For ii = 1 To num_ris
            dy = -ii * 10
            dis.AggiungiSegmento(tmp.Traslato(-30, dy), tmp.Traslato(-35, dy), "", Color.Red, ss_ln_red_dsh.Indice)
        Next

        ' The loop stops at RIS_num_elv - 2, so the last elevation value gets no label or tick.
        ' Each label is placed at the vertical offset RIS_quo_elv(ii) and shows that value rounded
        ' to one decimal, beside a 10-unit black tick.
        For ii = 0 To RIS_num_elv - 2

            dis.AggiungiTesto(tmp.Traslato(-28, RIS_quo_elv(ii)), Math.Round(RIS_quo_elv(ii), 1).ToString, _
                                           0.0, New G2d.Allineamento(G2d.AllinOriz.at_destra, G2d.AllinVert.al_centro), "", Color.Black, sh1.Indice)

            dis.AggiungiSegmento(tmp.Traslato(-30, RIS_quo_elv(ii)), tmp.Traslato(-40, RIS_quo_elv(ii)), "", Color.Black, ss_ln_blk_dsh.Indice)

        Next

        ' The axis line runs from 10 units above the anchor to 10 units below the full concrete
        ' height, so it covers every minor tick.
        dis.AggiungiSegmento(tmp.Traslato(-30, 10.0), tmp.Traslato(-30, -ESG1_elev_conc_h(ESG1_elev_conc_num - 1) - 10.0), "", Color.Black, ss_ln_blk_dsh.Indice)

    End Sub


End Module
End Namespace

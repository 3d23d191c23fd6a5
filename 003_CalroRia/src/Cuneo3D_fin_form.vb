Imports MideVan

Partial Public Class Cuneo3D_fin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the shared values into the controls. Agg_Tab decides whether the two grids and the
    ''' sketch are rebuilt too, while ControllaCB always runs at the end. SSM1_Si shows or hides the
    ''' ten extra result boxes and their ten labels (the giu and su sets) as a group.
    ''' </summary>
    Sub AssegnaValori(Optional ByVal Agg_Tab As Boolean = True)

        Me.txt1_fs_giu.Visible = SSM1_Si
        Me.txt2_fs_giu.Visible = SSM1_Si
        Me.txt3_fs_giu.Visible = SSM1_Si
        Me.txt4_fs_giu.Visible = SSM1_Si
        Me.txt5_fs_giu.Visible = SSM1_Si

        Me.txt1_fs_su.Visible = SSM1_Si
        Me.txt2_fs_su.Visible = SSM1_Si
        Me.txt3_fs_su.Visible = SSM1_Si
        Me.txt4_fs_su.Visible = SSM1_Si
        Me.txt5_fs_su.Visible = SSM1_Si

        Me.lb1_fs_giu.Visible = SSM1_Si
        Me.lb2_fs_giu.Visible = SSM1_Si
        Me.lb3_fs_giu.Visible = SSM1_Si
        Me.lb4_fs_giu.Visible = SSM1_Si
        Me.lb5_fs_giu.Visible = SSM1_Si

        Me.lb1_fs_su.Visible = SSM1_Si
        Me.lb2_fs_su.Visible = SSM1_Si
        Me.lb3_fs_su.Visible = SSM1_Si
        Me.lb4_fs_su.Visible = SSM1_Si
        Me.lb5_fs_su.Visible = SSM1_Si

        Me.c_coeff_c.NumValore = st3d_coeff_c
        Me.c_coeff_gamma.NumValore = st3d_coeff_gamma
        Me.c_coeff_gammaW.NumValore = st3d_coeff_gammaW
        Me.c_coeff_phi.NumValore = st3d_coeff_phi
        Me.c_coeff_fs.NumValore = st3d_coeff_fsmin
        Me.c_coeff_forza.NumValore = st3d_coeff_forza


        ' In WinForms, setting Checked to a different value raises CheckedChanged, so each line
        ' below can run its cb_fs handler, which writes the same flag back and calls ControllaCB.
        Me.cb_fs1.Checked = stc_fs_compl_1_ok ' 1) Acquaap
        Me.cb_fs2.Checked = stc_fs_compl_2_ok ' 2) Acquaap  ciana
        Me.cb_fs3.Checked = stc_fs_compl_3_ok ' 3) Senza acquaap
        Me.cb_fs4.Checked = stc_fs_compl_4_ok ' 4) Senza acquaap ciana
        Me.cb_fs5.Checked = stc_fs_compl_5_ok ' 5) Acquaap
        Me.cb_fs5_AcG.Checked = stc_fs_compl_5_ok_AG ' 5) Acquaap
        Me.Nu_fs5_AcG_prc.Value = stc_fs_compl_5_ok_AG_prc ' 5) % Acquaap
        Me.cb_fs5_AcP.Checked = stc_fs_compl_5_ok_AP ' 5) Acquaap parziale
        Me.Nu_fs5_AcP_prc.Value = stc_fs_compl_5_ok_AP_prc ' 5) % Acquaap parziale
        Me.cb_fs5_Fo.Checked = stc_fs_compl_5_ok_FO ' 5) Forza SLE con FS

        Me.c_phi_j1.NumValore = stc_j1_phi
        Me.c_phi_j2.NumValore = stc_j2_phi
        Me.c_coe_j1.NumValore = stc_j1_coe
        Me.c_coe_j2.NumValore = stc_j2_coe
        Me.c_gr.NumValore = stc_gr
        Me.c_gw.NumValore = stc_gw

        ' Results are shown unrounded via ToString, unlike the geometry values further down, which
        ' are rounded.
        Me.tx_fs_1.Text = stc_fs_compl_1.ToString '(st3d_coeff)
        Me.tx_fs_2.Text = stc_fs_compl_2.ToString '(st3d_coeff)
        Me.tx_fs_3.Text = stc_fs_compl_3.ToString '(st3d_coeff)
        Me.tx_fs_4.Text = stc_fs_compl_4.ToString '(st3d_coeff)
        Me.tx_fs_5.Text = stc_fs_compl_5.ToString '(st3d_coeff) 5) Acquaap

        Me.txt1_fs_giu.Text = stc_fs_compl_1_ssmGIU.ToString '(st3d_coeff)
        Me.txt2_fs_giu.Text = stc_fs_compl_2_ssmGIU.ToString '(st3d_coeff)
        Me.txt3_fs_giu.Text = stc_fs_compl_3_ssmGIU.ToString '(st3d_coeff)
        Me.txt4_fs_giu.Text = stc_fs_compl_4_ssmGIU.ToString '(st3d_coeff)
        Me.txt5_fs_giu.Text = stc_fs_compl_5_ssmGIU.ToString '(st3d_coeff) 5) Acquaap

        Me.txt1_fs_su.Text = stc_fs_compl_1_ssmSU.ToString '(st3d_coeff)
        Me.txt2_fs_su.Text = stc_fs_compl_2_ssmSU.ToString '(st3d_coeff)
        Me.txt3_fs_su.Text = stc_fs_compl_3_ssmSU.ToString '(st3d_coeff)
        Me.txt4_fs_su.Text = stc_fs_compl_4_ssmSU.ToString '(st3d_coeff)
        Me.txt5_fs_su.Text = stc_fs_compl_5_ssmSU.ToString '(st3d_coeff) 5) Acquaap

        ' A case's type label is visible only while its check flag is on, and its text is the type
        ' wrapped in brackets, e.g. "[" + tipo + "]".
        Me.lb_fs_1.Visible = stc_fs_compl_1_ok
        Me.lb_fs_2.Visible = stc_fs_compl_2_ok
        Me.lb_fs_3.Visible = stc_fs_compl_3_ok
        Me.lb_fs_4.Visible = stc_fs_compl_4_ok
        Me.lb_fs_5.Visible = stc_fs_compl_5_ok
        Me.lb_fs_1.Text = "[" + stc_fs_compl_1_ok_tipo + "]"
        Me.lb_fs_2.Text = "[" + stc_fs_compl_2_ok_tipo + "]"
        Me.lb_fs_3.Text = "[" + stc_fs_compl_3_ok_tipo + "]"
        Me.lb_fs_4.Text = "[" + stc_fs_compl_4_ok_tipo + "]"
        Me.lb_fs_5.Text = "[" + stc_fs_compl_5_ok_tipo + "]"
        ' Dip and dip direction are rounded to 1 decimal, volume and weight to 2; for example
        ' 12.347 is shown as 12.35.
        tx_j1j2_dip.Text = Math.Round(stc_int_dip, 1).ToString
        tx_j1j2_dipdir.Text = Math.Round(stc_int_dipdir, 1).ToString
        tx_vol.Text = Math.Round(m_cuneo.VolumeCuneo(), 2).ToString ' [m3]
        tx_peso.Text = Math.Round(stc_peso, 2).ToString ' [t]

        ' A result is red only when strictly below the minimum factor of safety; with a minimum of
        ' 1.5, a result of 1.49 is red and 1.5 stays black.
        Dim st3d_coeff As Double = st3d_coeff_fsmin
        If stc_fs_compl_1 < st3d_coeff Then tx_fs_1.ForeColor = Color.Red Else tx_fs_1.ForeColor = Color.Black '(st3d_coeff)
        If stc_fs_compl_2 < st3d_coeff Then tx_fs_2.ForeColor = Color.Red Else tx_fs_2.ForeColor = Color.Black  '(st3d_coeff)
        If stc_fs_compl_3 < st3d_coeff Then tx_fs_3.ForeColor = Color.Red Else tx_fs_3.ForeColor = Color.Black '(st3d_coeff)
        If stc_fs_compl_4 < st3d_coeff Then tx_fs_4.ForeColor = Color.Red Else tx_fs_4.ForeColor = Color.Black '(st3d_coeff)
        If stc_fs_compl_5 < st3d_coeff Then tx_fs_5.ForeColor = Color.Red Else tx_fs_5.ForeColor = Color.Black '(st3d_coeff) 5) Acquaap

        ' Colors of the giu/su boxes are updated only when SSM1_Si is on; otherwise those boxes
        ' are hidden and keep whatever color they last had.
        If SSM1_Si Then

            If stc_fs_compl_1_ssmGIU < st3d_coeff Then Me.txt1_fs_giu.ForeColor = Color.Red Else Me.txt1_fs_giu.ForeColor = Color.Black '(st3d_coeff)
            If stc_fs_compl_2_ssmGIU < st3d_coeff Then Me.txt2_fs_giu.ForeColor = Color.Red Else Me.txt2_fs_giu.ForeColor = Color.Black '(st3d_coeff)
            If stc_fs_compl_3_ssmGIU < st3d_coeff Then Me.txt3_fs_giu.ForeColor = Color.Red Else Me.txt3_fs_giu.ForeColor = Color.Black '(st3d_coeff)
            If stc_fs_compl_4_ssmGIU < st3d_coeff Then Me.txt4_fs_giu.ForeColor = Color.Red Else Me.txt4_fs_giu.ForeColor = Color.Black '(st3d_coeff)
            If stc_fs_compl_5_ssmGIU < st3d_coeff Then Me.txt5_fs_giu.ForeColor = Color.Red Else Me.txt5_fs_giu.ForeColor = Color.Black '(st3d_coeff) 5) Acquaap

            If stc_fs_compl_1_ssmSU < st3d_coeff Then Me.txt1_fs_su.ForeColor = Color.Red Else Me.txt1_fs_su.ForeColor = Color.Black '(st3d_coeff)
            If stc_fs_compl_2_ssmSU < st3d_coeff Then Me.txt2_fs_su.ForeColor = Color.Red Else Me.txt2_fs_su.ForeColor = Color.Black '(st3d_coeff)
            If stc_fs_compl_3_ssmSU < st3d_coeff Then Me.txt3_fs_su.ForeColor = Color.Red Else Me.txt3_fs_su.ForeColor = Color.Black '(st3d_coeff)
            If stc_fs_compl_4_ssmSU < st3d_coeff Then Me.txt4_fs_su.ForeColor = Color.Red Else Me.txt4_fs_su.ForeColor = Color.Black '(st3d_coeff)
            If stc_fs_compl_5_ssmSU < st3d_coeff Then Me.txt5_fs_su.ForeColor = Color.Red Else Me.txt5_fs_su.ForeColor = Color.Black '(st3d_coeff) 5) Acquaap

        End If

        ' Each table refresh already calls DisegnaForze_of, so with Agg_Tab the sketch and the
        ' m_cuneo redraw run three times. The last call runs after both grids are filled.
        If Agg_Tab = True Then

            'aggiornatabella int
            AggiornaTabellaForze()
            AggiornaTabellaTiranti()
            DisegnaForze_of()

        End If

        'controlla cb forzo solo acq
        ControllaCB()

    End Sub

    ''' <summary>
    ''' Lays out the wedge in a 2D frame built on the trace from stc_pcn_fend(2) to stc_pcn_fend(3):
    ''' origin at point 2 and x along the trace. A "front" triangle sits below y = 0, and a "top"
    ''' polygon is shifted up by z_traslato. Anchors and forces are placed in that frame, drawn, and
    ''' flagged inside or outside. Rid_Princ also triggers the m_cuneo redraw.
    ''' </summary>
    Public Sub DisegnaForze_of(Optional ByVal Rid_Princ As Boolean = True)

        ' Resets the scale and clears the canvas, then suspends painting so that every shape added
        ' below shows at once when painting is resumed.
        cad_tir_for.CadImpostaScala(0.1, 0, 0) 'scala default
        cad_tir_for.CadSvuotaTutto(False)
        cad_tir_for.CadSospendiDisegno = True

        Dim d_pd, d_bd As Double
        Dim z_traslato As Double = 100

        Dim P_T, P_E, P_C, P_D As G3dPunto ' proiezioni sulla traccia fr pa BD

        Dim V2D_A, V2D_B, V2D_C As G2dPunto ' punti rif piano fratt 2d

        Dim V2D_A_sopra_ter As G2dPunto ' punto piano BD sopra terreno
        Dim V2D_B_sopra_ter As G2dPunto ' punto piano PD sopra terreno
        Dim V2D_D_sopra_ter As G2dPunto ' punto propag su fratt sopra terreno
        Dim V2D_E_sopra_ter As G2dPunto ' punto propag su fratt BASE to sopra terreno
        Dim V2D_T_sopra_ter As G2dPunto ' punto propag su fratt quota tip sopra terreno

        Dim S_tir(stc_tir_num) As G2dPunto ' tiranti geom sopra f-cuneo piano fratt
        Dim S_foe(stc_foe_num) As G2dPunto ' forze geom sopra f-cuneo piano fratt

        V2D_A = New G2dPunto(0, 0) 'piano fratt
        ' B lies on the x axis at the square root of DistanzaPuntoPunto2 between points 2 and 3;
        ' if that gives 9, B is (3, 0).
        V2D_B = V2D_A.Traslato(Math.Sqrt(G3d.DistanzaPuntoPunto2(stc_pcn_fend(2), stc_pcn_fend(3))), 0)

        ' Direction of the trace line, used for all projections and point-to-line distances below.
        Dim V As New G3dVettore(stc_pcn_fend(2), stc_pcn_fend(3)) 'vettore traccia fr pa BD

        'punto C : vert fratt

        G3d.ProiettaPuntoSuRetta(stc_pcn_fend(2), V, stc_pcn_fend(5), P_C)
        ' C takes as x the distance from point 2 to the projection of point 5 on the trace, and as
        ' y minus its distance from the trace line, so it falls below the axis; a projection 2
        ' along and 1.5 away gives C = (2, -1.5). Because of the square root, x is never negative.
        V2D_C.x = Math.Sqrt(G3d.DistanzaPuntoPunto2(stc_pcn_fend(2), P_C))
        V2D_C.y = -1 * Math.Sqrt(G3d.DistanzaPuntoRetta2(stc_pcn_fend(5), stc_pcn_fend(2), V))

        ' Four vertices, with the last repeating the first to close the triangle A-B-C.
        Dim p_cuneo_c As New G2dPoligono(4)
        p_cuneo_c.Vertice(0) = V2D_A
        p_cuneo_c.Vertice(1) = V2D_B
        p_cuneo_c.Vertice(2) = V2D_C
        p_cuneo_c.Vertice(3) = p_cuneo_c.Vertice(0)

        'punti sopra terreno

        V2D_A_sopra_ter = New G2dPunto(0, z_traslato)
        ' Same length as A-B, but lifted by z_traslato (100) so the top view does not overlap the
        ' front triangle.
        V2D_B_sopra_ter = V2D_A_sopra_ter.Traslato(Math.Sqrt(G3d.DistanzaPuntoPunto2(stc_pcn_fend(2), stc_pcn_fend(3))), 0)

        ' punto D: propag su fratt sopra
        G3d.ProiettaPuntoSuRetta(stc_pcn_fend(2), V, stc_pcn_fend(6), P_D)

        ' D is built like C from point 6, but with a positive y plus 100, so it lies above the
        ' lifted A-B edge.
        V2D_D_sopra_ter.x = Math.Sqrt(G3d.DistanzaPuntoPunto2(stc_pcn_fend(2), P_D))
        V2D_D_sopra_ter.y = Math.Sqrt(G3d.DistanzaPuntoRetta2(stc_pcn_fend(6), stc_pcn_fend(2), V)) + z_traslato

        'punto E: base acq
        d_pd = Math.Sqrt(G3d.DistanzaPuntoPunto2(stc_pcn_fend(3), stc_pcn_fend(12)))
        d_bd = Math.Sqrt(G3d.DistanzaPuntoPunto2(stc_pcn_fend(2), stc_pcn_fend(11)))
        ' E (from point 12) and T (from point 11) are built the same way as D and are used only in
        ' the jtr outline.
        G3d.ProiettaPuntoSuRetta(stc_pcn_fend(2), V, stc_pcn_fend(12), P_E)
        V2D_E_sopra_ter.x = Math.Sqrt(G3d.DistanzaPuntoPunto2(stc_pcn_fend(2), P_E))
        V2D_E_sopra_ter.y = Math.Sqrt(G3d.DistanzaPuntoRetta2(stc_pcn_fend(12), stc_pcn_fend(2), V)) + z_traslato

        'punto T: quota tip
        G3d.ProiettaPuntoSuRetta(stc_pcn_fend(2), V, stc_pcn_fend(11), P_T)
        V2D_T_sopra_ter.x = Math.Sqrt(G3d.DistanzaPuntoPunto2(stc_pcn_fend(2), P_T))
        V2D_T_sopra_ter.y = Math.Sqrt(G3d.DistanzaPuntoRetta2(stc_pcn_fend(11), stc_pcn_fend(2), V)) + z_traslato


        ' Fixed six vertices with the last closing on the first; repeating D (or E) fills the
        ' count, so the ordinary shape is the triangle A-B-D and the jtr shape is A-B-E-T.
        Dim pl_sopra_ter As New G2dPoligono(6)

        ' stc_metodo = 0 and the case with stc_jtr_presente = 0 produce the same outline; only a
        ' nonzero method with a nonzero jtr flag uses E and T.
        If stc_metodo = 0 Then

            pl_sopra_ter.Vertice(0) = V2D_A_sopra_ter
            pl_sopra_ter.Vertice(1) = V2D_B_sopra_ter
            pl_sopra_ter.Vertice(2) = V2D_D_sopra_ter
            pl_sopra_ter.Vertice(3) = V2D_D_sopra_ter
            pl_sopra_ter.Vertice(4) = V2D_D_sopra_ter

            pl_sopra_ter.Vertice(5) = pl_sopra_ter.Vertice(0)

        Else

            If stc_jtr_presente = 0 Then '------<<<caso ordinario

                pl_sopra_ter.Vertice(0) = V2D_A_sopra_ter
                pl_sopra_ter.Vertice(1) = V2D_B_sopra_ter
                pl_sopra_ter.Vertice(2) = V2D_D_sopra_ter
                pl_sopra_ter.Vertice(3) = V2D_D_sopra_ter
                pl_sopra_ter.Vertice(4) = V2D_D_sopra_ter

                pl_sopra_ter.Vertice(5) = pl_sopra_ter.Vertice(0)

            Else

                pl_sopra_ter.Vertice(0) = V2D_A_sopra_ter
                pl_sopra_ter.Vertice(1) = V2D_B_sopra_ter
                pl_sopra_ter.Vertice(2) = V2D_E_sopra_ter
                pl_sopra_ter.Vertice(3) = V2D_E_sopra_ter
                pl_sopra_ter.Vertice(4) = V2D_T_sopra_ter
                pl_sopra_ter.Vertice(5) = pl_sopra_ter.Vertice(0)

            End If
        End If

        cad_tir_for.CadAggiungiPoligono(pl_sopra_ter, "", Color.Black, 0, 1)
        cad_tir_for.CadAggiungiPoligono(p_cuneo_c, "", Color.Black, 0, 1)

        Dim Al_1 As New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Centro)
        Dim Al_2 As New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Sotto)

        Dim V2D_testo_sopra As New G2dPunto

        ' The midpoint of the two B vertices (factor 0.5) is x = |AB|, y = 50. The labels are then
        ' shifted 100 to the right of it and share that anchor, differing only in vertical
        ' alignment.
        V2D_testo_sopra = G2d.PuntoMedio(pl_sopra_ter.Vertice(1), p_cuneo_c.Vertice(1), 0.5) 'baricentro per testo nome
        Dim st_t_200 As New CadStileTesto
        ' The height argument is z_traslato * 3 / 10, which is 30.
        st_t_200 = cad_tir_for.CadStili.AggiungiStileTesto(CInt(z_traslato * 3 / 10), "Arial", True) 'stile testo

        cad_tir_for.CadAggiungiTesto(V2D_testo_sopra.Traslato(z_traslato, 0), "Sopra", 0, Al_1, "", Color.Blue)
        cad_tir_for.CadAggiungiTesto(V2D_testo_sopra.Traslato(z_traslato, 0), "Fronte", 0, Al_2, "", Color.Blue)

        ' Blue separator at y = 50 between the two views, extended past A and B by 20% of the
        ' trace length on each side; with a length of 10 it runs from x = -2 to x = 12.
        cad_tir_for.CadAggiungiSegmento(p_cuneo_c.Vertice(0).Traslato(-V.Modulo * 0.2, z_traslato * 0.5), p_cuneo_c.Vertice(1).Traslato(V.Modulo * 0.2, z_traslato * 0.5), "", Color.Blue)


        Dim Pdis As G2dPunto
        Pdis = Nothing 'punto da disegnare

        'tiranti
        For i = 0 To stc_tir_num - 1

            ' A positive y places the anchor in the lifted top view, while y <= 0 keeps it in the
            ' front frame; (3, 2) is drawn at (3, 102) and (3, -1) stays at (3, -1).
            If stc_tir_y(i) > 0 Then
                Pdis = New G2dPunto(stc_tir_x(i), stc_tir_y(i) + z_traslato)
            Else
                Pdis = New G2dPunto(stc_tir_x(i), stc_tir_y(i))
            End If

            ' Outside both polygons gives red circles and a "fuori dal cuneo!" note; inside either
            ' gives cyan. Both Contiene calls always run because And does not short-circuit.
            If pl_sopra_ter.Contiene(Pdis) = False And p_cuneo_c.Contiene(Pdis) = False Then
                cad_tir_for.CadAggiungiCerchio(Pdis, 200, "", Color.Red)
                cad_tir_for.CadAggiungiCerchio(Pdis, 150, "", Color.LightGray)
                cad_tir_for.CadAggiungiTesto(Pdis, " [T" & (i + 1).ToString & "] fuori dal cuneo!", 0, Al_1, "", Color.Red)
                ' The inside flag is stored per anchor on every redraw, so it always reflects the
                ' latest coordinates and outline.
                stc_tir_dentro(i) = False
            Else
                cad_tir_for.CadAggiungiCerchio(Pdis, 200, "", Color.Cyan)
                cad_tir_for.CadAggiungiCerchio(Pdis, 150, "", Color.LightGray)
                cad_tir_for.CadAggiungiTesto(Pdis, " [T" & (i + 1).ToString & "]", 0, Al_1, "", Color.Cyan)
                stc_tir_dentro(i) = True
            End If
        Next

        'forze
        For i = 0 To stc_foe_num - 1

            ' Same placement and inside test as the anchors, with lime marking an inside force.
            If stc_foe_y(i) > 0 Then
                Pdis = New G2dPunto(stc_foe_x(i), stc_foe_y(i) + z_traslato)
            Else
                Pdis = New G2dPunto(stc_foe_x(i), stc_foe_y(i))
            End If

            If pl_sopra_ter.Contiene(Pdis) = False And p_cuneo_c.Contiene(Pdis) = False Then
                cad_tir_for.CadAggiungiCerchio(Pdis, 200, "", Color.Red)
                cad_tir_for.CadAggiungiCerchio(Pdis, 150, "", Color.LightGray)
                cad_tir_for.CadAggiungiTesto(Pdis, " [F" & (i + 1).ToString & "] fuori dal cuneo!", 0, Al_1, "", Color.Red)
                stc_foe_dentro(i) = False
            Else

                cad_tir_for.CadAggiungiCerchio(Pdis, 200, "", Color.Lime)
                cad_tir_for.CadAggiungiCerchio(Pdis, 150, "", Color.LightGray)
                cad_tir_for.CadAggiungiTesto(Pdis, " [F" & (i + 1).ToString & "]", 0, Al_1, "", Color.Lime)
                stc_foe_dentro(i) = True

            End If

        Next

        ' Resumes painting, fits the view to the new content, and optionally asks m_cuneo for a
        ' full redraw.
        cad_tir_for.CadSospendiDisegno = False
        cad_tir_for.CadVistaOttimizza()
        If Rid_Princ = True Then m_cuneo.RidisegnaTutto(True, False)

    End Sub

    Public Sub PosizioneTiranti(ByVal ind As Integer, ByVal coord_X As Double, ByVal coord_y As Double)

    End Sub

    ''' <summary>
    ''' Fills the form, including grids and sketch, before clearing m_eventoff.
    ''' </summary>
    Private Sub Cuneo3D_fin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AssegnaValori()
        m_eventoff = False
    End Sub

    ''' <summary>
    ''' Sizes the grid to stc_tir_num rows and fills columns 0-4 with x, y, dip, dip direction and
    ''' intensity, then redraws. With a count of 0 the grid is empty and the loop is skipped.
    ''' </summary>
    Public Sub AggiornaTabellaTiranti()

        Me.CtrGri_tiranti.Enabled = True
        Me.CtrGri_tiranti.GriNumRig = stc_tir_num

        For i = 0 To stc_tir_num - 1
            Me.CtrGri_tiranti.GriValoreNumero(i, 0) = stc_tir_x(i)
            Me.CtrGri_tiranti.GriValoreNumero(i, 1) = stc_tir_y(i)
            Me.CtrGri_tiranti.GriValoreNumero(i, 2) = stc_tir_dip(i)
            Me.CtrGri_tiranti.GriValoreNumero(i, 3) = stc_tir_dipdir(i)
            Me.CtrGri_tiranti.GriValoreNumero(i, 4) = stc_tir_int(i)
        Next

        DisegnaForze_of()

    End Sub

    ''' <summary>
    ''' Same as the anchor table, driven by stc_foe_num and the stc_foe_* arrays.
    ''' </summary>
    Public Sub AggiornaTabellaForze()

        Me.CtrGri_forze.Enabled = True
        Me.CtrGri_forze.GriNumRig = stc_foe_num

        For i = 0 To stc_foe_num - 1
            Me.CtrGri_forze.GriValoreNumero(i, 0) = stc_foe_x(i)
            Me.CtrGri_forze.GriValoreNumero(i, 1) = stc_foe_y(i)
            Me.CtrGri_forze.GriValoreNumero(i, 2) = stc_foe_dip(i)
            Me.CtrGri_forze.GriValoreNumero(i, 3) = stc_foe_dipdir(i)
            Me.CtrGri_forze.GriValoreNumero(i, 4) = stc_foe_int(i)
        Next

        DisegnaForze_of()

    End Sub

#Region " TAB forze tiranti 3d"

    Private Sub bt_tir_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_tir_agg.Click


        ' Only the count grows, so the new row shows whatever the arrays already hold at that
        ' index; the arrays need room for it or the refresh would index past their end.
        stc_tir_num += 1
        AggiornaTabellaTiranti()


    End Sub

    Private Sub bt_foe_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_foe_agg.Click


        stc_foe_num += 1
        AggiornaTabellaForze()

    End Sub

    Private Sub bt_tir_elim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_tir_elim.Click

        ' Removes the selected row, or the last one when nothing is selected; with zero rows the
        ' index passed on is -1.
        Dim ind As Integer = stc_tir_num - 1
        If CtrGri_tiranti.GriSelRig >= 0 = True Then ind = CtrGri_tiranti.GriSelRig
        EliminaTir(ind)
        AggiornaTabellaTiranti()
        m_cuneo.RidisegnaTutto(True, False)

    End Sub

    Private Sub bt_foe_elim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_foe_elim.Click

        Dim ind As Integer = stc_foe_num - 1
        If CtrGri_forze.GriSelRig >= 0 = True Then ind = CtrGri_forze.GriSelRig
        EliminaFoe(ind)
        AggiornaTabellaForze()
        m_cuneo.RidisegnaTutto(True, False)

    End Sub

    ''' <summary>
    ''' Maps the grid column to an anchor array. x and y are accepted as typed, dip must be 0-90
    ''' inclusive, dip direction 0-360 inclusive, and intensity 0 or more; a rejected value (e.g.
    ''' dip 95) sets ConsentiModifica False and leaves the array unchanged.
    ''' </summary>
    Private Sub CtrGri_tiranti_ISGriTextChanging(ByVal sender As System.Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles CtrGri_tiranti.ISGriTextChanging

        Select Case e.ICol

            Case 0 ' coord x

                stc_tir_x(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
                DisegnaForze_of() 'aggiorna disegno

            Case 1 ' coord y

                stc_tir_y(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
                DisegnaForze_of() 'aggiorna disegno

            Case 2 ' dip

                If e.ValoreNumeroNuovo >= 0 And e.ValoreNumeroNuovo <= 90 Then

                    stc_tir_dip(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                    DisegnaForze_of() 'aggiorna disegno

                Else

                    e.ConsentiModifica = False

                End If


            Case 3 ' dipdir

                If e.ValoreNumeroNuovo >= 0 And e.ValoreNumeroNuovo <= 360 Then

                    stc_tir_dipdir(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                    DisegnaForze_of() 'aggiorna disegno

                Else

                    e.ConsentiModifica = False

                End If

            ' Intensity does not change the sketch, so no local redraw is done for it.
            Case 4 ' intensita

                If e.ValoreNumeroNuovo >= 0 Then

                    stc_tir_int(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True

                Else

                    e.ConsentiModifica = False

                End If

        End Select

        ' Runs for every edit, including rejected ones and columns outside 0-4.
        m_cuneo.RidisegnaTutto(True, False)

    End Sub

    Function PuntoInArea() As Boolean


        Dim P_in_outArea As Boolean = False ' default bool
        Return P_in_outArea 'risultato

    End Function

    ''' <summary>
    ''' Same column mapping and limits as the anchor grid, applied to the stc_foe_* arrays.
    ''' </summary>
    Private Sub CtrGri_forze_ISGriTextChanging(ByVal sender As System.Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles CtrGri_forze.ISGriTextChanging


        Select Case e.ICol

            Case 0 ' coord x

                stc_foe_x(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
                DisegnaForze_of() 'aggiorna disegno


            Case 1 ' coord y

                stc_foe_y(e.IRig) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
                DisegnaForze_of() 'aggiorna disegno



            Case 2 ' dip

                If e.ValoreNumeroNuovo >= 0 And e.ValoreNumeroNuovo <= 90 Then

                    stc_foe_dip(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                    DisegnaForze_of() 'aggiorna disegno

                Else

                    e.ConsentiModifica = False

                End If

            Case 3  ' dipdir

                If e.ValoreNumeroNuovo >= 0 And e.ValoreNumeroNuovo <= 360 Then

                    stc_foe_dipdir(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                    DisegnaForze_of() 'aggiorna disegno


                Else

                    e.ConsentiModifica = False

                End If


            Case 4 ' intensita

                If e.ValoreNumeroNuovo >= 0 Then

                    stc_foe_int(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True

                Else

                    e.ConsentiModifica = False

                End If

        End Select

        m_cuneo.RidisegnaTutto(True, False)

    End Sub

#End Region 'gestione tab forze-tiranti di lato

#Region "coeff.sicurezza e caltrmnzne focus "

    ''' <summary>
    ''' Each coefficient box writes straight to its shared value. c, phi and the force coefficient
    ''' allow 0, while gamma, gammaW and minimum FS require a value above 0. Nothing is redrawn or
    ''' recolored here.
    ''' </summary>
    Private Sub c_coeff_c_ISNumTextChanging(ByVal sender As System.Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_c.ISNumTextChanging

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False : Exit Sub
        e.ConsentiModifica = True : st3d_coeff_c = e.ValoreNuovo

    End Sub
    Private Sub c_coeff_phi_ISNumTextChanging(ByVal sender As System.Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_phi.ISNumTextChanging

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False : Exit Sub
        e.ConsentiModifica = True : st3d_coeff_phi = e.ValoreNuovo

    End Sub
    Private Sub c_coeff_gamma_ISNumTextChanging(ByVal sender As System.Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_gamma.ISNumTextChanging

        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False : Exit Sub
        e.ConsentiModifica = True : st3d_coeff_gamma = e.ValoreNuovo

    End Sub
    Private Sub c_coeff_gammaW_ISNumTextChanging(ByVal sender As System.Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_gammaW.ISNumTextChanging

        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False : Exit Sub
        e.ConsentiModifica = True : st3d_coeff_gammaW = e.ValoreNuovo

    End Sub

    Private Sub c_coeff_forza_ISNumTextChanging(ByVal sender As System.Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_forza.ISNumTextChanging


        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False : Exit Sub
        e.ConsentiModifica = True : st3d_coeff_forza = e.ValoreNuovo

    End Sub

    ''' <summary>
    ''' A new minimum only changes the red/black result colors the next time AssegnaValori runs.
    ''' </summary>
    Private Sub c_coeff_fs_ISNumTextChanging(ByVal sender As System.Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_fs.ISNumTextChanging

        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False : Exit Sub
        e.ConsentiModifica = True : st3d_coeff_fsmin = e.ValoreNuovo

    End Sub

#End Region 'coeff.sicurezza e caltrmnzne focus

#Region "  spunta checkbox e ridesegna risultati"

    ''' <summary>
    ''' Each case checkbox stores its flag and calls ControllaCB; the bracketed type labels are
    ''' shown or hidden only by AssegnaValori.
    ''' </summary>
    Private Sub cb_fs1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_fs1.CheckedChanged
        stc_fs_compl_1_ok = cb_fs1.Checked
        ControllaCB()
    End Sub
    Private Sub cb_fs2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_fs2.CheckedChanged
        stc_fs_compl_2_ok = cb_fs2.Checked
        ControllaCB()
    End Sub
    Private Sub cb_fs3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_fs3.CheckedChanged
        stc_fs_compl_3_ok = cb_fs3.Checked
        ControllaCB()
    End Sub
    Private Sub cb_fs4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_fs4.CheckedChanged
        stc_fs_compl_4_ok = cb_fs4.Checked
        ControllaCB()
    End Sub
    Private Sub cb_fs5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_fs5.CheckedChanged
        stc_fs_compl_5_ok = cb_fs5.Checked
        ControllaCB()
    End Sub


#End Region ' spunta checkbox

End Class

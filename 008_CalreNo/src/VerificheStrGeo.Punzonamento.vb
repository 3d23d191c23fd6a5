' Computes punching-shear quantities for footings: the bar area of a reinforcement set, the
' critical area and perimeter around each column corner and side (optionally drawn on an
' ICadDisegno), and two shear checks. The corner routine works one quadrant per call, selected by
' ruot, and fills only that quadrant's pair of the eight boundary points. The side routine adds
' the strip between two corners. VerificaPunzDM and VerificaPunzEC2 read pm_Aeff, punz_Acri,
' punz_Pcri and punz_Pucr from PL9_ver(ipm), so those fields must already be filled when they run.
' When the footing sits on piles, both checks subtract the axial loads of the piles inside the
' critical polygon, summed by SommaNpaliPunz.
Imports MideVan
Partial Module VerificheStrGeo



    ''' <summary>
    ''' Sums the bar cross-sections of every group for footing indpl, layer sos and direction xoy as
    ''' count × π(φ/2)², with φ looked up through the group's pointer into PL8_fer_phi; for example,
    ''' 5 bars of φ 16 give 5 × π × 64 ≈ 1005.3. Returns 0 when the group count is 0 or tp matches
    ''' neither case.
    ''' </summary>
    Public Function CalcoloAreaFerro(indpl As Integer, tp As Module1_plt.tipo_plinto, sos As Integer, xoy As Integer) As Double
        Dim d As Double = 0
        Dim ap As Double
        Dim i As Integer

        Select Case tp
            Case Module1_plt.tipo_plinto.quadrato
                For i = 0 To Module1_plt.PL7_quad_camp_numCam(indpl, sos, xoy) - 1
                    ap = Module1_plt.PL8_fer_phi(Module1_plt.PL7_quad_camp_puntatF(indpl, sos, xoy, i))
                    ' Area of one bar is π·(φ/2)², multiplied by the number of bars in group i.
                    d += Module1_plt.PL7_quad_camp_numFer(indpl, sos, xoy, i) * (Math.Pow(ap * 0.5, 2) * Math.PI)
                Next
            Case Module1_plt.tipo_plinto.rettangolare
                For i = 0 To Module1_plt.PL7_rett_camp_numCam(indpl, sos, xoy) - 1
                    ap = Module1_plt.PL8_fer_phi(Module1_plt.PL7_rett_camp_puntatF(indpl, sos, xoy, i))
                    d += Module1_plt.PL7_rett_camp_numFer(indpl, sos, xoy, i) * (Math.Pow(ap * 0.5, 2) * Math.PI)
                Next
        End Select

        CalcoloAreaFerro = d
    End Function

    ''' <summary>
    ''' Computes the same bar-area sum as CalcoloAreaFerro and returns it; AFerInf and AFerSup are
    ''' not assigned here.
    ''' </summary>
    Public Function CalcolaCopriferroMedio(indpl As Integer, tp As Module1_plt.tipo_plinto, sos As Integer, xoy As Integer, ByRef AFerInf As Double, ByRef AFerSup As Double) As Double
        Dim d As Double = 0
        Dim ap As Double
        Dim i As Integer
        Dim copm As Double = 0


        Select Case tp
            Case Module1_plt.tipo_plinto.quadrato
                For i = 0 To Module1_plt.PL7_quad_camp_numCam(indpl, sos, xoy) - 1
                    ap = Module1_plt.PL8_fer_phi(Module1_plt.PL7_quad_camp_puntatF(indpl, sos, xoy, i))
                    d += Module1_plt.PL7_quad_camp_numFer(indpl, sos, xoy, i) * (Math.Pow(ap * 0.5, 2) * Math.PI)
                Next
            Case Module1_plt.tipo_plinto.rettangolare
                For i = 0 To Module1_plt.PL7_rett_camp_numCam(indpl, sos, xoy) - 1
                    ap = Module1_plt.PL8_fer_phi(Module1_plt.PL7_rett_camp_puntatF(indpl, sos, xoy, i))
                    d += Module1_plt.PL7_rett_camp_numFer(indpl, sos, xoy, i) * (Math.Pow(ap * 0.5, 2) * Math.PI)
                Next
        End Select

        CalcolaCopriferroMedio = d
    End Function

    ''' <summary>
    ''' Gathers the footing and column dimensions for direction xoy (0 or 1) and builds a rounded
    ''' control area at 1.5·h around the column. It then subtracts the strips cut off when an edge
    ''' distance is shorter than 1.5·h.
    ''' </summary>
    Public Sub CalcoloAe2PpunzEc2(indpl As Integer, tp As Module1_plt.tipo_plinto, indpil As Integer, tpil As Module1_plt.tipo_bicch, xoy As Integer)
        Dim ass_q As Double
        Dim ass_qp As Double
        Dim B1 As Double
        Dim B2 As Double
        Dim h As Double
        Dim L_q As Double
        Dim lq_pt1d As Double
        Dim lq_pt3d As Double
        Dim dpt2a As Double
        Dim B As Double
        Dim A As Double


        'calcolo della superficie Aeff

        Select Case tp
            Case Module1_plt.tipo_plinto.quadrato
                If xoy = 0 Then

                    lq_pt1d = Module1_plt.PL1_pl_quad_c(indpl)
                    dpt2a = Module1_plt.PL1_pl_quad_d(indpl)
                    B1 = Module1_plt.PL1_pl_quad_A(indpl)
                    B2 = Module1_plt.PL1_pl_quad_A(indpl)


                ElseIf xoy = 1 Then
                    lq_pt1d = Module1_plt.PL1_pl_quad_f(indpl)
                    dpt2a = Module1_plt.PL1_pl_quad_e(indpl)
                    B1 = Module1_plt.PL1_pl_quad_A(indpl)
                    B2 = Module1_plt.PL1_pl_quad_A(indpl)

                End If
                A = Module1_plt.PL1_pl_quad_A(indpl)
                B = Module1_plt.PL1_pl_quad_A(indpl)
                ' Effective height is the footing height minus PL6_quad_inf_r2 for the same
                ' footing.
                h = Module1_plt.PL1_pl_quad_H(indpl) - Module1_plt.PL6_quad_inf_r2(indpl)

            Case Module1_plt.tipo_plinto.rettangolare
                If xoy = 0 Then

                    lq_pt1d = Module1_plt.PL1_pl_rett_c(indpl)
                    dpt2a = Module1_plt.PL1_pl_rett_d(indpl)
                    A = Module1_plt.PL1_pl_rett_B(indpl)
                    B1 = Module1_plt.PL1_pl_rett_A(indpl)
                    B2 = Module1_plt.PL1_pl_rett_B(indpl)
                ElseIf xoy = 1 Then

                    lq_pt1d = Module1_plt.PL1_pl_rett_f(indpl)
                    dpt2a = Module1_plt.PL1_pl_rett_e(indpl)
                    B = Module1_plt.PL1_pl_rett_A(indpl)
                    B1 = Module1_plt.PL1_pl_rett_A(indpl)
                    B2 = Module1_plt.PL1_pl_rett_B(indpl)

                End If
                h = Module1_plt.PL1_pl_rett_H(indpl) - Module1_plt.PL6_rett_inf_r2(indpl)
            Case Else

        End Select

        ' Column sizes go into lq_pt3d and ass_qp. Square and circular columns set both. The other
        ' shapes set only the one matching xoy, so the other keeps its default of 0.
        Select Case tpil
            Case Module1_plt.tipo_bicch.pil_quadrato
                lq_pt3d = Module1_plt.PL1_pil_quad_A(indpil)
                ass_qp = Module1_plt.PL1_pil_quad_A(indpil)
            Case Module1_plt.tipo_bicch.pil_rettangolare
                If xoy = 0 Then

                    lq_pt3d = Module1_plt.PL1_pil_rett_A(indpil)
                Else
                    ass_qp = Module1_plt.PL1_pil_rett_B(indpil)
                End If
            Case Module1_plt.tipo_bicch.pil_circolare
                lq_pt3d = Module1_plt.PL1_pil_circ_A(indpil)
                ass_qp = Module1_plt.PL1_pil_circ_A(indpil)
            Case Module1_plt.tipo_bicch.rastremato
                If xoy = 0 Then

                    lq_pt3d = Module1_plt.PL1_bc_rastr_A(indpil)

                Else
                    ass_qp = Module1_plt.PL1_bc_rastr_B(indpil)
                End If
            Case Module1_plt.tipo_bicch.pil_formaLibera
                If xoy = 0 Then

                    lq_pt3d = Module1_plt.PL1_pil_flib_bas(indpil)
                Else
                    ass_qp = Module1_plt.PL1_pil_flib_alt(indpil)
                End If
            Case Else
        End Select
        ' Area is a full circle of radius 1.5·h plus two strips 1.5·h wide along the column sides.
        ' For h = 1, lq_pt3d = 0.4 and ass_qp = 0: 2.25π + 1.5 × 0.4 × 2 ≈ 7.07 + 1.2 = 8.27.
        ass_q = (Math.Pow(1.5 * h, 2) * Math.PI) + (1.5 * h * (lq_pt3d + ass_qp) * 2)
        L_q = 1.5 * h * Math.PI + lq_pt3d + ass_qp

        ' When an edge distance is under 1.5·h, a band is subtracted whose depth is that distance
        ' and whose length is 3·h plus the column side across it.
        If lq_pt1d < 1.5 * h Then
            If xoy = 0 Then
                ass_q -= lq_pt1d * (1.5 * h * 2 + ass_qp)
            Else
                ass_q -= lq_pt1d * (1.5 * h * 2 + lq_pt3d)
            End If
        End If

        If dpt2a < 1.5 * h Then
            If xoy = 0 Then
                ass_q -= dpt2a * (1.5 * h * 2 + ass_qp)
            Else
                ass_q -= dpt2a * (1.5 * h * 2 + lq_pt3d)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Computes the critical area and arc length of one column-corner quadrant of radius l around
    ''' pta, clipped by the footing corner ptb. ruot selects the quadrant (0: +x+y, 1: −x+y, 2:
    ''' −x−y, 3: +x−y). The boundary points go into InsDCiP, and the two ends go into the ByRef pair
    ''' for that quadrant (p1_/p8_, p2_/p3_, p4_/p5_ or p6_/p7_). Acri and Pcri start at 0, so they
    ''' stay 0 when no branch applies.
    ''' </summary>
    Public Sub CalcoloAreaCriticaPunz_QuaRett_cir(dis As ICadDisegno, clr As Color, ruot As Integer, xa As Double, ya As Double, xb As Double, yb As Double, l As Double, ByRef Acri As Double, ByRef Pcri As Double, ByRef p1_ As MideVan.G2dPunto, ByRef p2_ As MideVan.G2dPunto, ByRef p3_ As MideVan.G2dPunto, ByRef p4_ As MideVan.G2dPunto, ByRef p5_ As MideVan.G2dPunto, ByRef p6_ As MideVan.G2dPunto, ByRef p7_ As MideVan.G2dPunto, ByRef p8_ As MideVan.G2dPunto, i1 As Integer, ByRef InsDCiP As SDaInsVettore(Of MideVan.G2dPunto))

        Dim pta As New MideVan.G2dPunto(xa, ya)
        Dim pt1 As MideVan.G2dPunto
        Dim pt2 As MideVan.G2dPunto
        Dim pt3 As MideVan.G2dPunto
        Dim pt4_ As MideVan.G2dPunto

        Dim ptb As New MideVan.G2dPunto(xb, yb)

        'pta = pt altro...

        Acri = 0
        Pcri = 0

        ' First case: the corner ptb lies inside the l-square on both axes but outside the circle
        ' of radius l, so the arc is cut by both edges. The helper returns two edge points and two
        ' arc ends.
        If ((ruot = 0) And (xa + l > xb) And (ya + l > yb) And (MideVan.G2d.DistanzaPuntoPunto2(pta, ptb) > Math.Pow(l, 2))) Or ((ruot = 1) And (xa - l < xb) And (ya + l > yb) And (MideVan.G2d.DistanzaPuntoPunto2(pta, ptb) > Math.Pow(l, 2))) Or ((ruot = 2) And (xa - l < xb) And (ya - l < yb) And (MideVan.G2d.DistanzaPuntoPunto2(pta, ptb) > Math.Pow(l, 2))) Or ((ruot = 3) And (xa + l > xb) And (ya - l < yb) And (MideVan.G2d.DistanzaPuntoPunto2(pta, ptb) > Math.Pow(l, 2))) Then

            CalcoloAreaCriticaPunz_QuaRett_cir4(ruot, xa, ya, xb, yb, l, pt1, pt2, pt3, pt4_)

            If Not dis Is Nothing Then
                dis.AggiungiArco(pt2, MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt2, pt3, 0.5), pt3, "", clr)
                dis.AggiungiSegmento(pt1, pt2, "", Color.Gray)
                dis.AggiungiSegmento(pt3, pt4_, "", Color.Gray)
            End If
            ' Points are appended in boundary order: the two segment ends, the arc ends, then the
            ' arc points at 25%, 50% and 75%.
            InsDCiP.Aggiungi(pt1)
            InsDCiP.Aggiungi(pt2)
            InsDCiP.Aggiungi(pt3)
            InsDCiP.Aggiungi(pt4_)

            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt2, pt3, 0.25))
            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt2, pt3, 0.5))
            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt2, pt3, 0.75))

            ' Each quadrant writes only its own pair, so running all four ruot values fills all
            ' eight points.
            If ruot = 0 Then
                p1_ = pt4_
                p8_ = pt1

            ElseIf ruot = 1 Then
                p2_ = pt1
                p3_ = pt4_
            ElseIf ruot = 2 Then
                p4_ = pt1
                p5_ = pt4_
            ElseIf ruot = 3 Then
                p6_ = pt1
                p7_ = pt4_
            End If


            Dim ss = MideVan.G2d.Angolo(pt2, pt3, pta)
            ' Each term is half the product of two distances, i.e. the area of a right triangle
            ' with legs pta–pt1 and pt2–pt1. The triangle cut off at the other edge is added next.
            Acri = (((Math.Sqrt(MideVan.G2d.DistanzaPuntoPunto2(pta, pt1) * MideVan.G2d.DistanzaPuntoPunto2(pt2, pt1))) * 0.5))
            Acri = Acri + (((Math.Sqrt(MideVan.G2d.DistanzaPuntoPunto2(pta, pt4_) * MideVan.G2d.DistanzaPuntoPunto2(pt3, pt4_))) * 0.5))
            ' The sector area is l²·ss/2 and the arc length is l·ss, with ss taken as the sector
            ' angle. For l = 2 and ss = π/4, the sector adds π/2 and Pcri = π/2.
            Acri = Acri + (Math.Pow(l, 2) * (ss * 0.5))
            Pcri = l * ss

        ElseIf ((ruot = 0) And (xa + l > xb) And (ya + l > yb) And (MideVan.G2d.DistanzaPuntoPunto2(pta, ptb) <= Math.Pow(l, 2))) Or ((ruot = 1) And (xa - l < xb) And (ya + l > yb) And (MideVan.G2d.DistanzaPuntoPunto2(pta, ptb) <= Math.Pow(l, 2))) Or ((ruot = 2) And (xa - l < xb) And (ya - l < yb) And (MideVan.G2d.DistanzaPuntoPunto2(pta, ptb) <= Math.Pow(l, 2))) Or ((ruot = 3) And (xa + l > xb) And (ya - l < yb) And (MideVan.G2d.DistanzaPuntoPunto2(pta, ptb) <= Math.Pow(l, 2))) Then


            ' Second case: ptb lies within radius l, so the region is bounded by straight segments
            ' to ptb only. No arc is drawn, and Pcri ends at 0.
            CalcoloAreaCriticaPunz_QuaRett_cir5(ruot, xa, ya, xb, yb, l, pt1, pt2)
            Acri = (xb - xa) * (yb - ya)
            Pcri = (xb - xa) + (yb - ya)

            If Not dis Is Nothing Then

                dis.AggiungiSegmento(pt1, ptb, "", Color.Gray)
                dis.AggiungiSegmento(pt2, ptb, "", Color.Gray)
            End If
            InsDCiP.Aggiungi(pt1)
            InsDCiP.Aggiungi(pt2)
            InsDCiP.Aggiungi(ptb)

            If ruot = 0 Then
                p1_ = pt2
                p8_ = pt1

            ElseIf ruot = 1 Then
                p2_ = pt1
                p3_ = pt2
            ElseIf ruot = 2 Then
                p4_ = pt1
                p5_ = pt2
            ElseIf ruot = 3 Then
                p6_ = pt1
                p7_ = pt2
            End If

            ' The final area is the product of the distances from pta to the two edge points
            ' returned by the helper.
            Acri = Math.Sqrt(MideVan.G2d.DistanzaPuntoPunto2(pta, pt1) * MideVan.G2d.DistanzaPuntoPunto2(pta, pt2))
            Pcri = 0

        ElseIf ((ruot = 0) And (xa + l >= xb) And (ya + l <= yb)) Or ((ruot = 1) And (xa - l >= xb) And (ya + l >= yb)) Or ((ruot = 2) And (xa - l <= xb) And (ya - l >= yb)) Or ((ruot = 3) And (xa + l <= xb) And (ya - l <= yb)) Then

            'caso 3

            CalcoloAreaCriticaPunz_QuaRett_cir3(ruot, xa, ya, xb, yb, l, pt1, pt2, pt3)

            ' Third case (one edge crossed): a single right triangle pta–pt1–pt2 plus a sector
            ' from pt2 to pt3; pt3 is the free arc end.
            If Not dis Is Nothing Then
                dis.AggiungiArco(pt2, MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt2, pt3, 0.5), pt3, "", clr)
                dis.AggiungiSegmento(pt1, pt2, "", Color.Gray)
            End If
            InsDCiP.Aggiungi(pt1)
            InsDCiP.Aggiungi(pt2)
            InsDCiP.Aggiungi(pt3)

            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt2, pt3, 0.25))
            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt2, pt3, 0.5))
            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt2, pt3, 0.75))

            If ruot = 0 Then
                p1_ = pt3
                p8_ = pt1

            ElseIf ruot = 1 Then
                p2_ = pt1
                p3_ = pt3
            ElseIf ruot = 2 Then
                p4_ = pt1
                p5_ = pt3
            ElseIf ruot = 3 Then
                p6_ = pt1
                p7_ = pt3
            End If


            Dim ss = MideVan.G2d.Angolo(pt2, pt3, pta)
            Acri = (((Math.Sqrt(MideVan.G2d.DistanzaPuntoPunto2(pta, pt1) * MideVan.G2d.DistanzaPuntoPunto2(pt2, pt1))) * 0.5))
            Acri = Acri + ((Math.Pow(l, 2) * (ss * 0.5)))
            Pcri = l * ss
        ElseIf ((ruot = 0) And (xa + l <= xb) And (ya + l >= yb)) Or ((ruot = 1) And (xa - l <= xb) And (ya + l <= yb)) Or ((ruot = 2) And (xa - l >= xb) And (ya - l <= yb)) Or ((ruot = 3) And (xa + l >= xb) And (ya - l >= yb)) Then


            'case 2

            CalcoloAreaCriticaPunz_QuaRett_cir2(ruot, xa, ya, xb, yb, l, pt1, pt2, pt3)

            ' In this branch the arc runs from pt1 to pt2, and the straight piece runs from pt2 to
            ' pt3.
            If Not dis Is Nothing Then
                dis.AggiungiArco(pt1, MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt1, pt2, 0.5), pt2, "", clr)
                dis.AggiungiSegmento(pt2, pt3, "", Color.Gray)
            End If
            InsDCiP.Aggiungi(pt1)
            InsDCiP.Aggiungi(pt2)
            InsDCiP.Aggiungi(pt3)

            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt1, pt2, 0.25))
            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt1, pt2, 0.5))
            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt1, pt2, 0.75))

            If ruot = 0 Then
                p1_ = pt3
                p8_ = pt1

            ElseIf ruot = 1 Then
                p2_ = pt1
                p3_ = pt3
            ElseIf ruot = 2 Then
                p4_ = pt1
                p5_ = pt3
            ElseIf ruot = 3 Then
                p6_ = pt1
                p7_ = pt3
            End If


            ' The angle is measured between the arc ends pt1 and pt2, and the triangle uses pta,
            ' pt3 and pt2.
            Dim ss = MideVan.G2d.Angolo(pt1, pt2, pta)
            Acri = (Math.Sqrt(MideVan.G2d.DistanzaPuntoPunto2(pta, pt3) * MideVan.G2d.DistanzaPuntoPunto2(pt2, pt3))) * 0.5
            Acri = Acri + (Math.Pow(l, 2) * (ss * 0.5))
            Pcri = l * ss

        ElseIf MideVan.G2d.DistanzaPuntoPunto2(pta, ptb) > Math.Pow(l, 2) Then


            'Case 1

            CalcoloAreaCriticaPunz_QuaRett_cir1(ruot, xa, ya, xb, yb, l, pt1, pt2)

            ' Free quarter circle: area πl²/4 and arc πl/2; for l = 2 these give π and π.
            Acri = Math.Pow(l, 2) * Math.PI * 0.25
            Pcri = l * Math.PI * 0.5

            If Not dis Is Nothing Then
                dis.AggiungiArco(pt1, MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt1, pt2, 0.5), pt2, "", clr)
            End If
            InsDCiP.Aggiungi(pt1)
            InsDCiP.Aggiungi(pt2)
            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt1, pt2, 0.25))
            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt1, pt2, 0.5))
            InsDCiP.Aggiungi(MideVan.G2d.PuntoSuArcoCen2Pt(pta, pt1, pt2, 0.75))

            If ruot = 0 Then
                p1_ = pt2
                p8_ = pt1

            ElseIf ruot = 1 Then
                p2_ = pt1
                p3_ = pt2
            ElseIf ruot = 2 Then
                p4_ = pt1
                p5_ = pt2
            ElseIf ruot = 3 Then
                p6_ = pt1
                p7_ = pt2
            End If

        End If
    End Sub

    ''' <summary>
    ''' Computes the critical strip beside one column side running from pta to ptc, offset by l
    ''' outward in the direction given by ruot (0: +y, 1: −x, 2: −y, 3: +x). When the offset would
    ''' pass the footing edge coordinate in ptb, the strip is clipped at that edge.
    ''' </summary>
    Public Sub CalcoloAreaCriticaPunz_QuaRett_rett(dis As ICadDisegno, clr As Color, ruot As Integer, xa As Double, ya As Double, xb As Double, yb As Double, xc As Double, yc As Double, l As Double, ByRef Acri As Double, ByRef Pcri As Double)

        Dim pta As New MideVan.G2dPunto(xa, ya)
        Dim ora As MideVan.G2dPunto
        Dim pte As MideVan.G2dPunto

        Dim ptc As New MideVan.G2dPunto(xc, yc)
        Dim ptb As New MideVan.G2dPunto(xb, yb)

        'pta = pt altro...

        Acri = 0
        Pcri = 0

        ' The offset line stays inside the footing edge, so the strip is a full rectangle of side
        ' length × l. Its outer side counts as critical perimeter.
        If ((ruot = 0) And (ya + l <= yb)) Or ((ruot = 1) And (xa - l >= xb)) Or ((ruot = 2) And (ya - l >= yb)) Or ((ruot = 3) And (xa + l <= xb)) Then

            If ruot = 0 Then
                ora = New MideVan.G2dPunto(xa, ya + l)
                pte = New MideVan.G2dPunto(xc, yc + l)

            ElseIf ruot = 1 Then
                ora = New MideVan.G2dPunto(xa - l, ya)
                pte = New MideVan.G2dPunto(xc - l, yc)
            ElseIf ruot = 2 Then
                ora = New MideVan.G2dPunto(xa, ya - l)
                pte = New MideVan.G2dPunto(xc, yc - l)
            ElseIf ruot = 3 Then
                ora = New MideVan.G2dPunto(xa + l, ya)
                pte = New MideVan.G2dPunto(xc + l, yc)
            End If

            ' Area is the offset distance times the side length. For pta (0,0), ptc (3,0), l = 1,
            ' ruot 0: ora (0,1), pte (3,1), Acri = 1 × 3 = 3, Pcri = 3.
            Acri = Math.Sqrt(MideVan.G2d.DistanzaPuntoPunto2(pta, ora) * MideVan.G2d.DistanzaPuntoPunto2(pte, ora))
            Pcri = Math.Sqrt(MideVan.G2d.DistanzaPuntoPunto2(pte, ora))

            If Not dis Is Nothing Then
                dis.AggiungiSegmento(ora, pte, "", clr)
            End If

        ElseIf ((ruot = 0) And (ya + l > yb)) Or ((ruot = 1) And (xa - l < xb)) Or ((ruot = 2) And (ya - l < yb)) Or ((ruot = 3) And (xa + l > xb)) Then


            ' The strip is clipped at the footing edge, so its outer side lies on the edge and
            ' adds no perimeter (Pcri = 0). Its area uses the distance to the edge instead of l.
            If ruot = 0 Then
                ora = New MideVan.G2dPunto(xa, yb)
                pte = New MideVan.G2dPunto(xc, yb)
            ElseIf ruot = 1 Then
                ora = New MideVan.G2dPunto(xb, ya)
                pte = New MideVan.G2dPunto(xb, yc)
            ElseIf ruot = 2 Then
                ora = New MideVan.G2dPunto(xa, yb)
                pte = New MideVan.G2dPunto(xc, yb)
            ElseIf ruot = 3 Then
                ora = New MideVan.G2dPunto(xb, ya)
                pte = New MideVan.G2dPunto(xb, yc)
            End If
            Acri = Math.Sqrt(MideVan.G2d.DistanzaPuntoPunto2(pta, ora) * MideVan.G2d.DistanzaPuntoPunto2(pte, ora))
            Pcri = 0

            If Not dis Is Nothing Then
                dis.AggiungiSegmento(ora, pte, "", Color.Gray)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Compares a concrete resistance Fcls with the punching force Fpunz for point ipm, and stores
    ''' Fcls in PL9_ver(ipm).punz_dm_Fcls.
    ''' </summary>
    Public Sub VerificaPunzDM(ipm As Integer, Nor As Double, ByRef Fcls As Double, ByRef Fpunz As Double, indcas As Integer, indses As Integer)
        Dim fctd As Double
        Dim h As Double = AltezzaPlinto(ipm)
        Dim u1 As Double
        Dim cp As Double

        ' Uses the stored critical perimeter when it is positive; otherwise it uses the whole
        ' footing perimeter.
        If PL9_ver(ipm).punz_Pcri > 0 Then
            u1 = PL9_ver(ipm).punz_Pcri
        Else
            u1 = PerimetroPlinto(ipm)
        End If


        ' With neither flag set, fctd keeps its default of 0. Under the TA flag, the value at
        ' index 0 is divided by 1.45.
        If PL4_DM_SLU_ok Then
            fctd = PL4_DM_cls_fctd(0)
        ElseIf PL4_DM_TA_ok Then
            fctd = PL4_DM_cls_fctd(0) / 1.45

        End If

        cp = 0

        ' Extra socket resistance applies only to tapered sockets with PL11_BicchResAgg on and one
        ' of the SLU or NTC flags set. fctd is either the manual value or PL4_DM_cls_fctd(2).
        If PL11_BicchResAgg And (PL4_DM_SLU_ok Or PL5_NTC_ok) And PL1_tipo_bicch(ipm) = tipo_bicch.rastremato Then
            Dim f As Double
            If PL11_BicchResAgg_fctdMan Then
                f = PL11_BicchResAgg_fctdMan_val
            Else
                f = PL4_DM_cls_fctd(2)
            End If
            Dim d As Double = PL1_bc_rastr_o(PL1_puntat_bicch(ipm))
            Dim c As Double
            If PL11_BicchResAgg_Up Then
                c = 2 * (PL1_bc_rastr_e(PL1_puntat_bicch(ipm)) + PL1_bc_rastr_f(PL1_puntat_bicch(ipm)))
            Else
                c = Math.Min(PL1_bc_rastr_e(PL1_puntat_bicch(ipm)), PL1_bc_rastr_f(PL1_puntat_bicch(ipm)))
            End If
            ' cp = 0.35·f·d·c, with c either twice (e + f) or the smaller of e and f, depending on
            ' PL11_BicchResAgg_Up. The value is also stored per point in PL11_BicchResAgg_val.
            cp = 0.35 * (f * d * c)
            PL11_BicchResAgg_val(ipm) = cp
        End If

        ' For u1 = 4, h = 0.5, fctd = 1 and cp = 0: Fcls = 0.5 × 4 × 0.5 × 1 = 1.
        Fcls = 0.5 * u1 * h * fctd + cp

        ' On soil, a negative Nor passes through unchanged, as the comment states. A positive Nor
        ' is reduced by the share of load falling inside the critical area: Aeff = 4, Acri = 1,
        ' Nor = 100 gives Fpunz = 75.
        If PuntoMagliaSuPali(ipm) = False Then
            'se negativa lascio al valore positivo...
            If Nor < 0 Then
                Fpunz = Nor
            Else
                Fpunz = (PL9_ver(ipm).pm_Aeff - PL9_ver(ipm).punz_Acri) * Nor / PL9_ver(ipm).pm_Aeff
            End If
        Else
            ' On piles, the load of the piles inside the critical polygon is removed, and the
            ' result is floored at 0.
            Fpunz = Nor - SommaNpaliPunz(ipm, indcas, indses)
            Fpunz = Math.Max(Fpunz, 0)
        End If
        PL9_ver(ipm).punz_dm_Fcls = Fcls

    End Sub

    ''' <summary>
    ''' Computes the design punching force Vpd and the resistance Vpu for point ipm, using soil
    ''' pressure, the reinforcement ratios in both directions and the critical perimeter.
    ''' </summary>
    Public Sub VerificaPunzEC2(ipm As Integer, Nor As Double, ByRef Vpd As Double, ByRef Vpu As Double, indcas As Integer, indses As Integer)
        Dim fjk As Double
        Dim Aeff As Double
        Dim Acr As Double
        Dim hpl As Double
        Dim fux As PL9_info_fer = New PL9_info_fer()
        Dim u1 As Double 'perimetro punzonamento al lembo del pilastro 
        Dim krd As Double
        Dim ro_si As Double
        Dim ro_sj As Double
        Dim ro_s As Double

        Aeff = PL9_ver(ipm).pm_Aeff
        Acr = PL9_ver(ipm).punz_Acri

        ' Average contact pressure over the effective area; a zero Aeff makes this division
        ' undefined.
        fjk = Nor / Aeff

        Select Case PL1_tipo_plinto(ipm)
            Case tipo_plinto.quadrato
                'calcolo perimetro acciaio

                FerriInPlintoQuad(PL1_puntat_plinto(ipm), 0, 0, 1, fux)

                ' The fourth argument selects the bar direction. The area returned in fux.m_afer
                ' is divided by the footing's A width times its height. The call with 0 uses B.
                ro_si = fux.m_afer / (PL1_pl_quad_A(PL1_puntat_plinto(ipm)) * PL1_pl_quad_H(PL1_puntat_plinto(ipm)))

                FerriInPlintoQuad(PL1_puntat_plinto(ipm), 0, 0, 0, fux)

                ro_sj = fux.m_afer / (PL1_pl_quad_B(PL1_puntat_plinto(ipm)) * PL1_pl_quad_H(PL1_puntat_plinto(ipm)))
                hpl = PL1_pl_quad_H(PL1_puntat_plinto(ipm))


            Case tipo_plinto.rettangolare
                'calcolo perimetro acciaio

                FerriInPlintoRett(PL1_puntat_plinto(ipm), 0, 0, 1, fux)

                ro_si = fux.m_afer / (PL1_pl_rett_A(PL1_puntat_plinto(ipm)) * PL1_pl_rett_H(PL1_puntat_plinto(ipm)))

                FerriInPlintoRett(PL1_puntat_plinto(ipm), 0, 0, 0, fux)

                ro_sj = fux.m_afer / (PL1_pl_rett_B(PL1_puntat_plinto(ipm)) * PL1_pl_rett_H(PL1_puntat_plinto(ipm)))

                hpl = PL1_pl_rett_H(PL1_puntat_plinto(ipm))

            Case Else

        End Select

        ' Size factor: for hpl = 50, 0.9 × 50 = 45 ≤ 60, so krd = (160 − 45)/100 = 1.15. Above 60
        ' it is fixed at 1.
        If 0.9 * hpl > 60 Then
            krd = 1
        Else
            krd = (160 - 0.9 * hpl) / 100
        End If

        ' The combined ratio is the geometric mean of the two directional ratios and is then
        ' limited to the range 0 to 0.015.
        ro_s = Math.Sqrt(ro_si * ro_sj)


        ' u1 here is perimeter times footing height, unlike VerificaPunzDM, which uses the bare
        ' perimeter.
        If PL9_ver(ipm).punz_Pcri > 0 Then
            u1 = PL9_ver(ipm).punz_Pcri * hpl
        Else
            Dim PerimetroPLint As Double = PerimetroPlinto(ipm)
            u1 = PerimetroPLint * hpl
        End If

        If ro_s < 0 Then
            ro_s = 0
        End If

        If ro_s > 0.015 Then
            ro_s = 0.015
        End If


        ' Same split as the other check: negative pressure uses the whole area, and positive
        ' pressure uses the area outside the critical zone. On piles, the total load minus the
        ' pile reactions inside punz_Pucr is not floored here.
        If PuntoMagliaSuPali(ipm) = False Then
            If fjk < 0 Then
                Vpd = fjk * Aeff
            Else
                Vpd = fjk * (Aeff - Acr)
            End If
        Else

            Dim SommaPali As Double = SommaNpaliPunz(ipm, indcas, indses)
            Vpd = (fjk * Aeff) - SommaPali

        End If

        ' With ro_s = 0.01, the bracket is 1.2 + 0.4 = 1.6, so Vpu = u1 × CalcolaTauRd() × krd ×
        ' 1.6.
        Vpu = u1 * CalcolaTauRd() * krd * (1.2 + 40 * ro_s)

    End Sub

    ''' <summary>
    ''' Sums the axial loads, for case icas and section ises, of the piles whose centres lie inside
    ''' the critical polygon punz_Pucr of point ipm. It returns 0 if the point is not on piles or
    ''' the tipo_plinto has no case here.
    ''' </summary>
    Private Function SommaNpaliPunz(ipm As Integer, icas As Integer, ises As Integer) As Double

        Dim ip As Integer

        SommaNpaliPunz = 0

        ' Not on piles means no pile reactions to subtract.
        If Not PuntoMagliaSuPali(ipm) Then
            Exit Function
        End If

        ip = PL1_puntat_plinto(ipm)
        Select Case PL1_tipo_plinto(ipm)


            Case tipo_plinto.quadrato

                For i = 0 To PL10_quad_num_paliplinto(PL1_puntat_plinto(ipm)) - 1
                    Dim xcen As Double
                    Dim ycen As Double
                    Dim xpal As Double
                    Dim ypal As Double
                    ' Pile coordinates are relative to the footing. They are moved by the footing
                    ' position plus the offset from TraslaCentro into the same frame as punz_Pucr.
                    TraslaCentro(ipm, xcen, ycen)

                    xpal = PL10_quad_x_palo(ip, i) + PL1_x_plinto(ipm) + xcen
                    ypal = PL10_quad_y_palo(ip, i) + PL1_y_plinto(ipm) + ycen
                    If PL9_ver(ipm).punz_Pucr.Contiene(New MideVan.G2dPunto(xpal, ypal)) Then
                        ' If the data check for this case returns 0, the whole sum is abandoned
                        ' and 0 is returned rather than a partial total.
                        If VerificheDati_SLU_TA_Str(New MsgEsecuzionePattumiera(), icas) = 0 Then
                            Return 0
                        End If
                        ' A pile inside the polygon without calculated results also makes the
                        ' function return 0, discarding piles already summed.
                        If PL9_ver(ipm).pali_calc(icas, ises, i) = True Then
                            SommaNpaliPunz = SommaNpaliPunz + PL9_ver(ipm).pali_Norm(icas, ises, i)
                        Else
                            Return 0
                        End If
                    End If
                Next


            Case tipo_plinto.rettangolare

                For i = 0 To PL10_rett_num_paliplinto(PL1_puntat_plinto(ipm)) - 1
                    Dim xcen As Double
                    Dim ycen As Double
                    Dim xpal As Double
                    Dim ypal As Double
                    TraslaCentro(ipm, xcen, ycen)

                    xpal = PL10_rett_x_palo(ip, i) + PL1_x_plinto(ipm) + xcen
                    ypal = PL10_rett_y_palo(ip, i) + PL1_y_plinto(ipm) + ycen
                    If PL9_ver(ipm).punz_Pucr.Contiene(New MideVan.G2dPunto(xpal, ypal)) Then
                        If VerificheDati_SLU_TA_Str(New MsgEsecuzionePattumiera(), icas) = 0 Then
                            Return 0
                        End If
                        If PL9_ver(ipm).pali_calc(icas, ises, i) = True Then
                            SommaNpaliPunz = SommaNpaliPunz + PL9_ver(ipm).pali_Norm(icas, ises, i)
                        Else
                            Return 0
                        End If
                    End If
                Next
        End Select

    End Function


End Module

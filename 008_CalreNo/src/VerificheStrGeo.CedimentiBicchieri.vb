' Computes corner values for pile-supported plinths and checks a plinth's socket for one load
' case, section and direction, with results kept per plinth in PL9_ver.
' CalcolaCedimentiVerticiPlintoPali combines an axial envelope value with two rotations as a rigid
' plane over the plinth's four corners. CalcolaBicchieri first calls TraslaSollAlColletto, which
' moves the applied moments by shear times a lever arm. It then runs two force checks, a strut/tie
' check and a section-moment comparison through p_calsez, and records the governing case. Data are
' shared through the PL1_* geometry, PL2_cascar_* loads, PL4/PL5 code settings and the PL9_ver
' results. TrovaStratoDaQuota maps an elevation to a stratum index.
Option Strict Off
Option Explicit On

Imports System
Imports System.Math
Imports CalreNo.Module1_plt

Partial Module VerificheStrGeo

    '******************************
    'SEZIONE SU PALI
    '******************************
    Sub CalcolaCedimentiVerticiPlintoPali()
        Dim i As Integer, p As Integer, t As Integer
        Dim s As Integer, par As Integer, pmz As Integer
        Dim iNmaxc As Integer, iMxmaxc As Integer, iMymaxc As Integer, iNminc As Integer
        Dim iMxminc As Integer, iMyminc As Integer, iNmaxs As Integer, iMxmaxs As Integer
        Dim iMymaxs As Integer, iNmins As Integer, iMxmins As Integer, iMymins As Integer
        Dim Ymaxp As Double, Xmaxp As Double, CentroC As Double
        Dim Y_ver_afp As Double, X_ver_afp As Double
        Dim Y_ver_bfp As Double, X_ver_bfp As Double, Nmax As Double


        t = 0
        ' Visits every plinth, but only those for which PuntoMagliaSuPali is True are touched; the
        ' others keep whatever pali_ced_vert already held.
        For i = t To PL1_n_plinti - 1
            If PuntoMagliaSuPali(i) = True Then
                par = PL1_tipo_plinto(i)
                s = PL1_puntat_plinto(i)
                ' Clears one entry per element of pm_vp, so a pile plinth whose type matches no
                ' Case below ends with all zeros.
                For p = 0 To PL9_ver(i).pm_vp.Length - 1
                    PL9_ver(i).pali_ced_vert(p) = 0.0
                Next

                ' Element 0 of each z_pali_* array gives one index into the matching
                ' two-dimensional envelope array; the _c index is the first subscript and the _s
                ' index is the second.
                iNmaxc = PL9_ver(i).z_pali_Nmax_c(0)
                iMxmaxc = PL9_ver(i).z_pali_MXmax_c(0)
                iMymaxc = PL9_ver(i).z_pali_MYmax_c(0)
                iNminc = PL9_ver(i).z_pali_Nmin_c(0)
                iMxminc = PL9_ver(i).z_pali_MXmin_c(0)
                iMyminc = PL9_ver(i).z_pali_MYmin_c(0)
                iNmaxs = PL9_ver(i).z_pali_Nmax_s(0)
                iMxmaxs = PL9_ver(i).z_pali_MXmax_s(0)
                iMymaxs = PL9_ver(i).z_pali_MYmax_s(0)
                iNmins = PL9_ver(i).z_pali_Nmin_s(0)
                iMxmins = PL9_ver(i).z_pali_MXmin_s(0)
                iMymins = PL9_ver(i).z_pali_MYmin_s(0)

                ' The axial term takes the smaller of the maximum and minimum envelope values,
                ' while each rotation takes the larger of its two envelope values.
                Nmax = Min(PL9_ver(i).pali_NMax_sz(iNmaxc, iNmaxs), PL9_ver(i).pali_Nmin_sz(iNminc, iNmins))
                Ymaxp = Max(PL9_ver(i).pali_MxMax_rx(iMxmaxc, iMxmaxs), PL9_ver(i).pali_Mxmin_rx(iMxminc, iMxmins))
                Xmaxp = Max(PL9_ver(i).pali_MyMax_ry(iMymaxc, iMymaxs), PL9_ver(i).pali_Mymin_ry(iMyminc, iMymins))
                ' The rotations are held in degrees and converted to radians for Tan; for example,
                ' 0.5 degrees becomes about 0.008727.
                Ymaxp = (Ymaxp * Math.PI) / 180
                Xmaxp = (Xmaxp * Math.PI) / 180

                Select Case par

                    Case tipo_plinto.quadrato
                        ' Corner offsets from the plinth axis: with B = 100, c = 20 and d = 30,
                        ' Y_ver_bfp = 80 and Y_ver_afp = -70; the X pair uses A, f and e the same
                        ' way.
                        Y_ver_bfp = PL1_pl_quad_B(s) - PL1_pl_quad_c(s)
                        Y_ver_afp = (-PL1_pl_quad_B(s)) + PL1_pl_quad_d(s)
                        X_ver_bfp = PL1_pl_quad_A(s) - PL1_pl_quad_f(s)
                        X_ver_afp = (-PL1_pl_quad_A(s)) + PL1_pl_quad_e(s)

                        ' Rigid-plane value at each corner = Nmax - tan(Xmaxp)*Y + tan(Ymaxp)*X,
                        ' with corners ordered (Y,X) = (afp,afp), (bfp,afp), (bfp,bfp), (afp,bfp).
                        ' Example: Nmax = -2, tan(Xmaxp) = 0.01, Y = -70 and Ymaxp = 0 give -2 +
                        ' 0.7 = -1.3.
                        PL9_ver(i).pali_ced_vert(0) = Nmax - Tan(Xmaxp) * Y_ver_afp + Tan(Ymaxp) * X_ver_afp
                        PL9_ver(i).pali_ced_vert(1) = Nmax - Tan(Xmaxp) * Y_ver_bfp + Tan(Ymaxp) * X_ver_afp
                        PL9_ver(i).pali_ced_vert(2) = Nmax - Tan(Xmaxp) * Y_ver_bfp + Tan(Ymaxp) * X_ver_bfp
                        PL9_ver(i).pali_ced_vert(3) = Nmax - Tan(Xmaxp) * Y_ver_afp + Tan(Ymaxp) * X_ver_bfp

                    ' Same formulas with the rectangular-plinth dimensions.
                    Case tipo_plinto.rettangolare
                        Y_ver_bfp = PL1_pl_rett_B(s) - PL1_pl_rett_c(s)
                        Y_ver_afp = (-PL1_pl_rett_B(s)) + PL1_pl_rett_d(s)
                        X_ver_bfp = PL1_pl_rett_A(s) - PL1_pl_rett_f(s)
                        X_ver_afp = (-PL1_pl_rett_A(s)) + PL1_pl_rett_e(s)

                        PL9_ver(i).pali_ced_vert(0) = Nmax - Tan(Xmaxp) * Y_ver_afp + Tan(Ymaxp) * X_ver_afp
                        PL9_ver(i).pali_ced_vert(1) = Nmax - Tan(Xmaxp) * Y_ver_bfp + Tan(Ymaxp) * X_ver_afp
                        PL9_ver(i).pali_ced_vert(2) = Nmax - Tan(Xmaxp) * Y_ver_bfp + Tan(Ymaxp) * X_ver_bfp
                        PL9_ver(i).pali_ced_vert(3) = Nmax - Tan(Xmaxp) * Y_ver_afp + Tan(Ymaxp) * X_ver_bfp

                End Select

            End If

        Next i

    End Sub

    ''' <summary>
    ''' Checks plinth ipm's socket for load case icas, section ises and direction xoy (0 or 1). It
    ''' sets the pass flags for that direction, updates the governing-case fields in PL9_ver(ipm),
    ''' and returns aricpil = re/ftd and aprepil = m through its ByRef arguments.
    ''' </summary>
    Sub CalcolaBicchieri(ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer _
                         , ByVal xoy As Integer, ByRef aricpil As Double, ByRef aprepil As Double)
        Dim f1d As Double, ftd As Double, fcd As Double, d1 As Double, j1 As Double
        Dim hutile As Double, y As Double, qstr As Double
        Dim A As Double, b As Double, c As Double, d As Double, e As Double, f As Double
        Dim k As Double, h As Double, i As Double, l As Double, m As Double, n As Double, o As Double
        Dim su As Double, p As Double, tetac As Double, Msdtot As Double, Nsdtot As Double, ag As Double
        Dim Msd As Double, Mingr As Double, Nsd As Double, aso As Double, dp As Double, tgtet As Double, csdtet As Double
        Dim Vsdtot As Double, Fstot As Double, Ftdtot As Double, Tsdc As Double, Tsds As Double, Tsdp As Double
        Dim np As Integer, s As Integer, ds As Double, t As Double
        Dim ia As Boolean, ib As Boolean, ic As Boolean, ie As Boolean, id As Boolean, ig As Boolean
        Dim ls As New p_calsez.pfd_classePrincipale.PfdEc2(50, 100, 2, 4, 10)
        Dim ms As New p_calsez.materialiCA08_funzioniedati.materiali08_dati
        Dim ncry As Integer, dc As Double
        Dim mdcx As Double, mort As Double, ccmx As Double, mmx As Double, mkx As Double, hh As Double
        Dim Tsdx As Double, Tsdy As Double
        Dim re As Double, ad As Double, Afric As Double, bsez As Double, copr As Double

        ' s indexes the socket tables PL1_bc_*, which are separate from the plinth tables reached
        ' through PL1_puntat_plinto.
        s = PL1_puntat_bicch(ipm)

        Tsdx = PL2_cascar_Tx(icas, ises, ipm)
        Tsdy = PL2_cascar_Ty(icas, ises, ipm)

        Nsd = PL2_cascar_N(icas, ises, ipm)

        ' Msdtot receives the shifted MomX and Nsdtot the shifted MomY, so Nsdtot holds a moment
        ' here, not an axial force.
        Call TraslaSollAlColletto(ipm, icas, ises, Msdtot, Nsdtot)

        d = PL1_bc_rastr_o(s)

        dc = PL1_bc_rastr_d(s)

        ' Direction 0 pairs the shifted My with Tx and the dimensions f and A; direction 1 pairs
        ' the shifted Mx with Ty and e and B. Any other xoy leaves c, b and Msd at 0.
        Select Case xoy
            Case 0
                c = PL1_bc_rastr_f(s)
                b = PL1_bc_rastr_A(s)
                Msd = Abs(Nsdtot)

                VsdTot = Tsdx


            Case 1
                c = PL1_bc_rastr_e(s)
                b = PL1_bc_rastr_B(s)
                Msd = Abs(Msdtot)

                VsdTot = Tsdy

        End Select


        ' Fixed coefficients: f scales the first resistance o, while aso and i build the second
        ' resistance p.
        f = 0.3

        aso = 0.7

        i = 0.27

        ' Actions are scaled by PL1_bc_arm_coeff only in DM allowable-stress mode. If no code flag
        ' is set, fcd and ftd stay 0.
        If PL5_DM_ok = True Then

            If PL4_DM_TA_ok = True Then

                VsdTot = VsdTot * PL1_bc_arm_coeff
                Msd = Msd * PL1_bc_arm_coeff
                Nsd = Nsd * PL1_bc_arm_coeff
                fcd = PL4_DM_cls_fcd(2)
                ftd = PL4_DM_acc_fyd


            ElseIf PL4_DM_SLU_ok = True Then


                fcd = PL4_DM_cls_fcd(2)
                ftd = PL4_DM_acc_fyd


            End If

        ElseIf PL5_EC_ok = True Then    '-----------------------------------------EUROCODICI NB

            fcd = PL4_EC_cls_fcd(2)
            ftd = PL4_EC_acc_fyd

        ElseIf PL5_NTC_ok = True Then    '-----------------------------------------NTC

            fcd = PL4_NTC_cls_fcd(2)
            ftd = PL4_NTC_acc_fyd


        End If
        ' Example: Msd = 300, d = 30 and VsdTot = 12 give Msd/d = 10, so h = 1.5*(10 + 11) = 31.5
        ' and hh = 1.5*(10 + 3) = 19.5.
        h = Abs(1.5 * ((Msd / d) + (11.0 / 12.0) * VsdTot))


        hh = Abs(1.5 * ((Msd / d) + (1 / 4) * VsdTot))

        ' o depends only on concrete strength and the c by d area, while p also grows with the
        ' axial force Nsd. A larger Nsd therefore helps only the hh check.
        o = f * fcd * c * d

        p = (aso * Nsd) + (i * fcd * c * d)
        ' The pass flag is written on every call, so it reflects the latest case checked, not the
        ' governing case stored further down.
        Select Case xoy
            Case 0
                If h <= o And hh <= p Then
                    PL9_ver(ipm).bc_verTr_x = True
                Else
                    PL9_ver(ipm).bc_verTr_x = False
                End If

            Case 1
                If h <= o And hh <= p Then
                    PL9_ver(ipm).bc_verTr_y = True
                Else
                    PL9_ver(ipm).bc_verTr_y = False
                End If


        End Select


        ' l is the area of nCer_fl bars of diameter phi: 4 bars with phi = 1.6 give 4*PI*0.64,
        ' about 8.04.
        l = PL1_bc_arm_nCer_fl(s) * (PI * (PL1_bc_arm_phi(s) * 0.5) ^ 2)

        ' n is the strut angle. When 0.75*d equals 0.85*b - dc/2, n = 45 degrees, so re = h/2 and
        ' j1 = h/2/cos(n), about 0.707*h.
        n = Atan(0.75 * d / ((0.85 * b) - (dc / 2)))

        ' e = 0.3*b*sin(n) is the width that, multiplied by dc and fcd, gives the strut resistance
        ' ad.
        e = 2 * (0.15 * b * Sin(n))
        re = h / 2 * Tan(n)
        j1 = h / 2 / Cos(n)

        ' m and k are bar areas built the same way as l, using the pillar bar count and diameter
        ' for m and the transverse hoop count for k.
        m = PL1_bc_arm_nPil_tr(s) * PI * (PL1_bc_arm_phi_pil(s) * 0.5) ^ 2

        k = PL1_bc_arm_nCer_tr(s) * PI * (PL1_bc_arm_phi(s) * 0.5) ^ 2

        ' Afric is the area needed to carry half of h at ftd. It is only stored and takes no part
        ' in any check.
        Afric = Abs(h / (2 * ftd))

        ag = ftd * m
        ad = fcd * e * dc
        ' aricpil is the required area re/ftd and aprepil the provided area m, letting the caller
        ' compare the two.
        aricpil = re / ftd
        aprepil = m
        ' The tie passes when re <= ftd*m and the strut passes when j1 <= ad. Like the earlier
        ' flag, this one is overwritten on every call.
        Select Case xoy

            Case 0
                If re <= ag And j1 <= ad Then
                    PL9_ver(ipm).bc_verPr_x = True
                Else
                    PL9_ver(ipm).bc_verPr_x = False
                End If

            Case 1
                If re <= ag And j1 <= ad Then
                    PL9_ver(ipm).bc_verPr_y = True
                Else
                    PL9_ver(ipm).bc_verPr_y = False
                End If

        End Select


        ' The resisting moment is taken on a section of depth d/2 and width dc, with the same bar
        ' area l at cover copr on both faces.
        hutile = d * 0.5
        bsez = dc
        y = c + dc
        copr = PL1_bc_arm_coprif(s)

        ' The material is configured from the active code's concrete and steel data before the
        ' moment call. In DM mode with neither SLU nor TA set, mmx stays 0.
        If PL5_DM_ok = True Then

            Call ms.m83_impostaMateriale(0, 0.000012, 16, PL4_DM_cls_gammac(2), PL4_DM_cls_descr(2), PL4_DM_cls_fck(2), 0.002, 0.0035, 0.85, 1, 2 _
                                         , PL4_DM_acc_gammaS, PL4_DM_acc_descr, PL4_DM_acc_fyk, PL4_DM_acc_E, 1, PL4_DM_acc_epsilonUD, 15, PL4_DM_acc_sigmaAmm)

            If PL4_DM_SLU_ok = True Then
                mmx = Abs(p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(ls, ms, 1, hutile, bsez, copr, l, copr, l, 0, 0, 0))
            ElseIf PL4_DM_TA_ok = True Then
                mmx = Abs(p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettTA_(ls, ms, 1, hutile, bsez, copr, l, copr, l, 0, 0))
            End If

        ElseIf PL5_EC_ok = True Then    '-----------------------------------------EUROCODICI NB

            Call ms.m83_impostaMateriale(0, 0.000012, 16, PL4_EC_cls_gammac(2), PL4_EC_cls_descr(2), PL4_EC_cls_fck(2), PL4_EC_cls_epsilonC2(2), PL4_EC_cls_epsilonCu2(2), PL4_EC_cls_alfacc(2), 1 _
                                         , 2, PL4_EC_acc_gammaS, PL4_EC_acc_descr, PL4_EC_acc_fyk, PL4_EC_acc_E, PL4_EC_acc_fud / PL4_EC_acc_fyd, PL4_EC_acc_epsilonUD, 15, 2550)

            mmx = Abs(p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(ls, ms, 1, hutile, bsez, copr, l, copr, l, 0, 0, 0))

        ElseIf PL5_NTC_ok = True Then    '-----------------------------------------NTC

            ' A concrete type from 1 to 16 is passed on as type-1 with fixed remaining arguments;
            ' any other value passes 16 with the user-defined concrete properties. For steel, type
            ' 1 or 2 passes type-1 with fixed values, and other types pass 2 with the user's steel
            ' data.
            ncry = PL4_NTC_cls_tipoCls(2)

            If ncry > 0 And ncry < 17 Then
                Select Case PL4_NTC_acc_tipoAcc
                    Case 1, 2
                        Call ms.m83_impostaMateriale(0, 0.000012, PL4_NTC_cls_tipoCls(2) - 1, 1.5, "Altro", 230, 0.002, 0.0035, 0.85, 1, PL4_NTC_acc_tipoAcc - 1 _
                                                     , 1.15, "Altro", 4500, 2000000, 1.15, 0.075, 15, 2550)
                    Case Else
                        Call ms.m83_impostaMateriale(0, 0.000012, PL4_NTC_cls_tipoCls(2) - 1, 1.5, "Altro", 230, 0.002, 0.0035, 0.85, 1, 2 _
                                                     , PL4_NTC_acc_gammaS, PL4_NTC_acc_descr, PL4_NTC_acc_fyk, PL4_NTC_acc_E, PL4_NTC_acc_fud / PL4_NTC_acc_fyd, PL4_NTC_acc_epsilonUD, 15, 2550)

                End Select
            Else

                Select Case PL4_NTC_acc_tipoAcc
                    Case 1, 2
                        Call ms.m83_impostaMateriale(0, 0.000012, 16, PL4_NTC_cls_gammac(2), PL4_NTC_cls_descr(2), PL4_NTC_cls_fck(2), PL4_NTC_cls_epsilonC2(2), PL4_NTC_cls_epsilonCu2(2), PL4_NTC_cls_alfacc(2), 1 _
                                                     , PL4_NTC_acc_tipoAcc - 1, 1.15, "Altro", 4500, 2000000, 1.15, 0.075, 15, 2550)
                    Case Else
                        Call ms.m83_impostaMateriale(0, 0.000012, 16, PL4_NTC_cls_gammac(2), PL4_NTC_cls_descr(2), PL4_NTC_cls_fck(2), PL4_NTC_cls_epsilonC2(2), PL4_NTC_cls_epsilonCu2(2), PL4_NTC_cls_alfacc(2), 1 _
                                                     , 2, PL4_NTC_acc_gammaS, PL4_NTC_acc_descr, PL4_NTC_acc_fyk, PL4_NTC_acc_E, PL4_NTC_acc_fud / PL4_NTC_acc_fyd, PL4_NTC_acc_epsilonUD, 15, 2550)
                End Select

            End If

            mmx = Abs(p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(ls, ms, 1, hutile, bsez, copr, l, copr, l, 0, 0, 0))

        End If

        ' Exponentiation is evaluated first and the rest left to right, so ccmx = h*y/12. For
        ' example, h = 31.5 and y = 60 give 157.5, and mkx = |mmx/ccmx|.
        ccmx = h / y * y ^ 2 / 12
        mkx = Abs(mmx / ccmx)


        ia = False
        ic = False
        ie = False
        ib = False
        id = False
        ig = False

        ' The call for the first useful case with ises = 0 seeds every stored field. All later
        ' calls compare against those values, so that call must come first.
        If (icas = PL9_ver(ipm).primoCasoUtileStr And ises = 0) Then
            ia = True
            ic = True
            ie = True
            ib = True
            id = True
            ig = True

        Else

            ' A case governs when its h+hh or re+j1 is larger than the stored sum, or when its
            ' ratio mkx is smaller than the stored one. Only the flags for the current direction
            ' can be set here.
            Select Case xoy
                Case 0
                    If h + hh > PL9_ver(ipm).bc_verTr_F1sd_x + PL9_ver(ipm).bc_verTr_Fsd_x Then ic = True
                    If re + j1 > PL9_ver(ipm).bc_verPr_NsSd_x + PL9_ver(ipm).bc_verPr_NcSd_x Then ia = True
                    If mkx < PL9_ver(ipm).bc_ver_Cer_Fs_x Then ie = True

                Case 1
                    If h + hh > PL9_ver(ipm).bc_verTr_F1sd_y + PL9_ver(ipm).bc_verTr_Fsd_y Then id = True
                    If re + j1 > PL9_ver(ipm).bc_verPr_NsSd_y + PL9_ver(ipm).bc_verPr_NcSd_y Then ib = True
                    If mkx < PL9_ver(ipm).bc_ver_Cer_Fs_y Then ig = True
            End Select

        End If

        ' Each group is written with its icas and ises, so the stored values always belong to the
        ' case that governs that group.
        Select Case xoy
            Case 0
                If ic Then
                    PL9_ver(ipm).bc_verTr_F1sd_x = h
                    PL9_ver(ipm).bc_verTr_Fsd_x = hh
                    PL9_ver(ipm).bc_verTr_F1rd_x = o
                    PL9_ver(ipm).bc_verTr_Frd_x = p
                    PL9_ver(ipm).bc_verTr_ic_x = icas
                    PL9_ver(ipm).bc_verTr_is_x = ises
                    PL9_ver(ipm).bc_verTr_Af_ef_circ_fl_x = l
                    PL9_ver(ipm).bc_verTr_Af_ef_circ_tr_x = k
                    PL9_ver(ipm).bc_verTr_Af_ef_pil_x = m
                    PL9_ver(ipm).bc_verTr_Af_ef_circ_tr_ric_x = Afric
                End If

                If ia Then
                    PL9_ver(ipm).bc_verPr_NsSd_x = re
                    PL9_ver(ipm).bc_verPr_NcSd_x = j1
                    PL9_ver(ipm).bc_verPr_NsRd_x = ag
                    PL9_ver(ipm).bc_verPr_NcRd_x = ad
                    PL9_ver(ipm).bc_verPr_ic_x = icas
                    PL9_ver(ipm).bc_verPr_is_x = ises
                End If

                If ie Then
                    PL9_ver(ipm).bc_ver_Cer_MomAg_x = ccmx
                    PL9_ver(ipm).bc_ver_Cer_MomRes_x = mmx
                    ' This is the same value as mkx, which the next comparisons read back.
                    PL9_ver(ipm).bc_ver_Cer_Fs_x = Abs(mmx / ccmx)
                    PL9_ver(ipm).bc_ver_Cer_ic_x = icas
                    PL9_ver(ipm).bc_ver_Cer_is_x = ises
                End If

            Case 1
                If id Then
                    PL9_ver(ipm).bc_verTr_F1sd_y = h
                    PL9_ver(ipm).bc_verTr_Fsd_y = hh
                    PL9_ver(ipm).bc_verTr_F1rd_y = o
                    PL9_ver(ipm).bc_verTr_Frd_y = p
                    PL9_ver(ipm).bc_verTr_ic_y = icas
                    PL9_ver(ipm).bc_verTr_is_y = ises
                    PL9_ver(ipm).bc_verTr_Af_ef_circ_tr_y = k
                    PL9_ver(ipm).bc_verTr_Af_ef_circ_fl_y = l
                    PL9_ver(ipm).bc_verTr_Af_ef_pil_y = m
                    PL9_ver(ipm).bc_verTr_Af_ef_circ_tr_ric_y = Afric
                End If

                If ib Then
                    PL9_ver(ipm).bc_verPr_NsSd_y = re
                    PL9_ver(ipm).bc_verPr_NcSd_y = j1
                    PL9_ver(ipm).bc_verPr_NsRd_y = ag
                    PL9_ver(ipm).bc_verPr_NcRd_y = ad
                    PL9_ver(ipm).bc_verPr_ic_y = icas
                    PL9_ver(ipm).bc_verPr_is_y = ises
                End If

                If ig Then
                    PL9_ver(ipm).bc_ver_Cer_MomAg_y = ccmx
                    PL9_ver(ipm).bc_ver_Cer_MomRes_y = mmx
                    PL9_ver(ipm).bc_ver_Cer_Fs_y = Abs(mmx / ccmx)
                    PL9_ver(ipm).bc_ver_Cer_ic_y = icas
                    PL9_ver(ipm).bc_ver_Cer_is_y = ises
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Shifts the case's My and Mx by shear times a lever arm that depends on where the loads are
    ''' applied, returning them through MomY and MomX.
    ''' </summary>
    Public Sub TraslaSollAlColletto(ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, ByRef MomX As Double, ByRef MomY As Double)
        Dim s As Integer
        Dim par As Integer
        Dim Altezza As Double
        Dim qbas As Double
        Dim offset As Double
        Dim qts As QuotaTipoSoll


        ' Only square and rectangular plinths supply data. For other types, Altezza and qbas stay
        ' 0 and qts keeps its default value.
        par = PL1_tipo_plinto(ipm)
        s = PL1_puntat_plinto(ipm)
        Select Case par
            Case Is = tipo_plinto.quadrato
                Altezza = PL1_pl_quad_H(s)
                qts = PL1_pl_quad_QTpSoll(s)
                qbas = PL1_pl_quad_QuotaSl(s)

            Case Is = tipo_plinto.rettangolare
                Altezza = PL1_pl_rett_H(s)
                qts = PL1_pl_rett_QTpSoll(s)
                qbas = PL1_pl_rett_QuotaSl(s)
        End Select
        ' The arm is rastr_o/100 plus an amount set by the load-elevation type: nothing, half the
        ' height, the full height, or qbas; the socket-top type gives 0. For example, rastr_o = 50
        ' and Altezza = 1.2 with b_centro give 0.5 + 0.6 = 1.1.
        offset = 0
        Select Case qts
            Case Is = QuotaTipoSoll.a_sopra
                offset = (PL1_bc_rastr_o(PL1_puntat_bicch(ipm)) / 100)
            Case Is = QuotaTipoSoll.b_centro
                offset = (PL1_bc_rastr_o(PL1_puntat_bicch(ipm)) / 100) + Altezza * 0.5
            Case Is = QuotaTipoSoll.c_sotto
                offset = (PL1_bc_rastr_o(PL1_puntat_bicch(ipm)) / 100) + Altezza
            Case Is = QuotaTipoSoll.d_quota
                offset = (PL1_bc_rastr_o(PL1_puntat_bicch(ipm)) / 100) + qbas
            Case QuotaTipoSoll.e_bicchiereCima
                offset = 0
        End Select

        ' The unshifted moments remain the result when the matching shear is exactly zero, because
        ' neither sign test below matches then.
        MomY = PL2_cascar_My(icas, ises, ipm)
        MomX = PL2_cascar_Mx(icas, ises, ipm)

        ' Both branches give My - sign(My)*|Tx|*offset, so a nonzero My always loses |Tx|*offset
        ' of magnitude. For example, My = 10, Tx = -2 and offset = 1.1 give 7.8. When My is 0, the
        ' result is Tx*offset.
        If (PL2_cascar_My(icas, ises, ipm) >= 0.0 And PL2_cascar_Tx(icas, ises, ipm) < 0.0) Or (PL2_cascar_My(icas, ises, ipm) <= 0.0 And PL2_cascar_Tx(icas, ises, ipm) > 0.0) Then
            MomY = PL2_cascar_My(icas, ises, ipm) + PL2_cascar_Tx(icas, ises, ipm) * offset
        ElseIf (PL2_cascar_My(icas, ises, ipm) >= 0.0 And PL2_cascar_Tx(icas, ises, ipm) > 0.0) Or (PL2_cascar_My(icas, ises, ipm) <= 0.0 And PL2_cascar_Tx(icas, ises, ipm) < 0.0) Then
            MomY = PL2_cascar_My(icas, ises, ipm) - PL2_cascar_Tx(icas, ises, ipm) * offset
        End If

        ' Same rule for Mx with Ty.
        If (PL2_cascar_Mx(icas, ises, ipm) >= 0.0 And PL2_cascar_Ty(icas, ises, ipm) < 0.0) Or (PL2_cascar_Mx(icas, ises, ipm) <= 0.0 And PL2_cascar_Ty(icas, ises, ipm) > 0.0) Then
            MomX = PL2_cascar_Mx(icas, ises, ipm) + PL2_cascar_Ty(icas, ises, ipm) * offset
        ElseIf (PL2_cascar_Mx(icas, ises, ipm) >= 0.0 And PL2_cascar_Ty(icas, ises, ipm) > 0.0) Or (PL2_cascar_Mx(icas, ises, ipm) <= 0.0 And PL2_cascar_Ty(icas, ises, ipm) < 0.0) Then
            MomX = PL2_cascar_Mx(icas, ises, ipm) - PL2_cascar_Ty(icas, ises, ipm) * offset
        End If


    End Sub

    ''' <summary>
    ''' Returns the index of the stratum just before the first one (scanning from 0) whose
    ''' PL3_str_quota is below z. With quotas 0, -3 and -7 and z = -5, the scan stops at 2 and
    ''' returns 1.
    ''' </summary>
    Public Function TrovaStratoDaQuota(ByVal z As Double, ByVal pstrg As Integer) As Integer
        Dim i As Integer

        For i = 0 To PL3_str_num(pstrg) - 1
            If PL3_str_quota(i, pstrg) < z Then Exit For
        Next i
        ' Gives -1 when the first quota is already below z. When no quota is below z, the loop
        ' ends with i = PL3_str_num, so it returns the last index.
        TrovaStratoDaQuota = i - 1
    End Function


End Module

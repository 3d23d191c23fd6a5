' Checks one load case at every level in RIS_quo_elv, using the soil pressure read at that height,
' for T-shaped sections. VerificaAliCAP treats the outstanding parts of the section as cantilevers
' under that pressure. It derives their bending, shear, stress and crack checks from a PfdEc2
' object, which is reloaded by prepara_pfd_aliCAP before each analysis. VerificaTaglioInterfaccia
' turns a reference stress and a transverse bar ratio into an interface shear resistance and
' compares it with the stored level shear. Both routines locate the segment and build the
' intermediate section on se2_nro first, because every later section query reads it. Results land
' in RIS_sol_* arrays indexed by level and case.
Imports System.Math
Imports MideVan
Imports p_calsez.calcoli_CA.calcoliFacilitatiCA
Imports p_calsez.materialiCA08_funzioniedati
Imports p_Geo

Namespace TorreVik
Partial Module Module1_mur

    ''' <summary>
    ''' Fills the RIS_sol_Ali_* results for case icas. The value PositiveInfinity means there is
    ''' nothing to check, -1 means the level was skipped after initialisation, and 100 means the
    ''' check does not apply to this combination type.
    ''' </summary>
    Public Sub VerificaAliCAP(ByVal icas As Integer)
        ' A single section object is reused for every level and every analysis, so each reading
        ' must follow its own prepara_pfd_aliCAP call; values from the previous level stay in it
        ' until then.
        Dim pfd2 As New p_calsez.pfd_classePrincipale.PfdEc2(50, 200, 20, 4, 10)
        Dim mat2 As New materiali08_dati
        Dim i1 As Integer = 0
        Dim iEl As Integer, iG As Integer, iC As Integer, iG1 As Integer
        Dim Sf As Double, Sm As Double
        Dim z0 As Double, Sup As Double, Inf As Double
        For iEl = i1 To RIS_num_elv - 1
            z0 = RIS_quo_elv(iEl)
            Sup = 0 : Inf = 0
            ' Sup and Inf are reset before the call so a level with no data reads as zero pressure
            ' and takes the unloaded branch below.
            LeggiPressioniTerrenoDaQuota(z0, icas, Sup, Inf)
            ' A pressure at or below 1e-6 counts as no load: every factor of safety becomes
            ' infinite and the level is not analysed.
            If Sup <= 0.000001 Then
                RIS_sol_Ali_Mom_FS(iEl, icas) = Double.PositiveInfinity
                RIS_sol_Ali_Tag_FS(iEl, icas) = Double.PositiveInfinity
                RIS_sol_Ali_Tag_res(iEl, icas) = Double.PositiveInfinity
                RIS_sol_Ali_Tag_ag(iEl, icas) = Double.PositiveInfinity
                RIS_sol_Ali_TensCls_fs(iEl, icas) = Double.PositiveInfinity
                RIS_sol_Ali_TensAcc_fs(iEl, icas) = Double.PositiveInfinity
                RIS_sol_Ali_Tens_AF_fs(iEl, icas) = Double.PositiveInfinity
                Continue For
            End If
            RIS_sol_Ali_Ma_est(iEl, icas) = 0
            RIS_sol_Ali_Ma_int(iEl, icas) = 0
            RIS_sol_Ali_Mr_est(iEl, icas) = 0
            RIS_sol_Ali_Mr_int(iEl, icas) = 0
            ' The -1 sentinels survive only when the section cannot be built below, so a reader
            ' can tell a skipped level from a computed one.
            RIS_sol_Ali_Mom_FS(iEl, icas) = -1
            RIS_sol_Ali_Tag_FS(iEl, icas) = -1
            RIS_sol_Ali_Tag_res(iEl, icas) = -1
            RIS_sol_Ali_Tag_ag(iEl, icas) = -1
            RIS_sol_Ali_fv_ric(iEl, icas) = 0
            RIS_sol_Ali_fm_ric(iEl, icas) = 0
            RIS_sol_Ali_TensClsMax(iEl, icas) = 0
            RIS_sol_Ali_TensCls_fs(iEl, icas) = -1
            RIS_sol_Ali_TensAccMax(iEl, icas) = 0
            RIS_sol_Ali_TensAcc_fs(iEl, icas) = -1
            RIS_sol_Ali_Tens_AF_val(iEl, icas) = 0
            RIS_sol_Ali_Tens_AF_fs(iEl, icas) = -1

            ' When no segment contains z0 (result -1), the last segment is used, so levels past
            ' the top or bottom still get a section.
            iG = co3_concio_da_z_(z0, 0)
            If iG = -1 Then iG = ESG1_elev_conc_num - 1
            iC = ESG1_elev_punSez_sup(iG)
            iG1 = ESG1_elev_punSez_inf(iG)
            co3_estremi_z(iG, Sm, Sf)
            ' If the intermediate section cannot be built, the level keeps the zero and -1 values
            ' set above.
            If se3_calcola_sezione_intermedia_(se2_nro, z0, iC, Sm, iG1, Sf) = False Then Continue For

            Dim y20 As Double, cqr1 As Double, cqr2 As Double, qr As Double, qv As Double
            Dim M2 As Double, M1 As Double, MR1 As Double, MR2 As Double, b2 As Double, Vr2 As Double, Tag2 As Double, Tag1 As Double
            Select Case se2_tipo(se2_nro)
                Case FormaSezione.T_Rovescia_Simmetrica
                    ' Cantilever length is half the difference between the two widths, for example
                    ' (300 - 40) / 2 = 130.
                    y20 = 0.5 * (se3_qs_trosi_b_(se2_nro, 0) - se3_qs_trosi_d_(se2_nro, 0))
                    cqr1 = se3_qs_trosi_a_(se2_nro, 0) + se3_qs_trosi_e_(se2_nro, 0)

                    cqr2 = 100 ' ordinata tensione inferiore TP
                    ' Moment and shear come from uniform pressure on a strip 100 wide. For
                    ' example, with Sup = 0.02 and y20 = 50: qr = 0.5 * 0.02 * 2500 * 100 = 2500
                    ' and qv = 0.02 * 50 * 100 = 100.
                    qr = 0.5 * Sup * y20 * y20 * cqr2
                    qv = Sup * y20 * cqr2
                    prepara_pfd_aliCAP(icas, z0, pfd2, mat2, cqr2, cqr1, qr)

                    M2 = 0
                    M1 = 0
                    ' Stresses are read only when the section has bars and the deformation solve
                    ' reports no error; otherwise both stay 0.
                    If pfd2.nrofer_ec2 > 0 Then
                        pfd2.Ec2_calcolodeformazioni(1)
                        If pfd2.errore_ec2 = 0 Then
                            M2 = Abs(pfd2.Utl_SigmaMinContorno_(0, 0))
                            M1 = Abs(pfd2.utl_sigmaMaxFerModulo_(0))
                        End If
                    End If

                    Dim Wf As Double, S1f As Double
                    Dim Mf1 As Double
                    S1f = 0
                    Wf = 0
                    Mf1 = 0
                    ' The crack routine fills S1f and Wf; their product scaled by 1.7 is the
                    ' stored crack value only when the routine returns True, otherwise it stays 0.
                    Dim flagFS As Boolean = EstPCalSez.NTC08Fessurazione(pfd2, mat2, S1f, Wf)
                    If flagFS Then
                        Mf1 = S1f * Wf * 1.7
                    End If


                    ' The ratio of resisting to acting moment is the bending factor, for example
                    ' 5000 / 2500 = 2; a zero acting moment gives infinity.
                    MR1 = CA3_pfRettaMomRotSezQualunqueSLU_(pfd2, mat2, 1, 0, 0, 0)
                    Tag1 = 0
                    If qr <> 0 Then
                        Tag1 = MR1 / qr
                    Else
                        Tag1 = Double.PositiveInfinity
                    End If
                    ' The shear width is taken between the extreme ordinates reduced by cp1_Cprf
                    ' at each side; the depth subtracts cp1_Cprf once.
                    b2 = se3_taglio_bw_(se2_nro, se2_ymin(se2_nro, 0) + cp1_Cprf, se2_ymax(se2_nro, 0) - cp1_Cprf)
                    Dim H2 As Double = se2_ymax(se2_nro, 0) - se2_ymin(se2_nro, 0) - cp1_Cprf

                    Dim As1 As Double = area_armatura_long_taglio(pfd2, qr)
                    Vr2 = 0
                    ' The shear resistance without shear reinforcement follows the code selected
                    ' in NOR_nor, with the longitudinal area chosen for the acting moment qr.
                    If NOR_nor = NormativaUsata.EC Then
                        Vr2 = NorEC2p1v2010.SluTagNoArmVrdc(MAT1_EC_cls_fck, MAT1_EC_cls_gammac, As1, b2, H2, 0)
                    Else
                        Vr2 = NorNTC14gen08.SluTagNoArmVrd(MAT1_NTC_cls_fck, MAT1_NTC_cls_gammac, As1, b2, H2, 0)
                    End If

                    Tag2 = 0
                    If qv <> 0 Then
                        Tag2 = Vr2 / qv
                    Else
                        Tag2 = Double.PositiveInfinity
                    End If

                    RIS_sol_Ali_Ma_int(iEl, icas) = Round(qr, 1)
                    RIS_sol_Ali_Mr_int(iEl, icas) = Round(MR1, 1)

                    RIS_sol_Ali_Mom_FS(iEl, icas) = Round(Tag1, 3)
                    RIS_sol_Ali_Tag_FS(iEl, icas) = Round(Tag2, 3)
                    RIS_sol_Ali_Tag_res(iEl, icas) = Round(Vr2, 1)
                    RIS_sol_Ali_Tag_ag(iEl, icas) = Round(qv, 1)

                    RIS_sol_Ali_TensAccMax(iEl, icas) = M1
                    RIS_sol_Ali_TensClsMax(iEl, icas) = M2
                    RIS_sol_Ali_Tens_AF_val(iEl, icas) = Mf1
                    ' The combination type decides which ratios are computed. Steel stress is
                    ' checked only for Caratteristica, concrete stress for Caratteristica and
                    ' Quasi_Perm, and crack width for Quasi_Perm and Frequente, where the ratio is
                    ' written only if the crack routine succeeded.
                    Select Case CAS1_tipo(icas)
                        Case tipo_cas.Caratteristica
                            ' Each ratio divides a limit by the absolute stress read above, so a
                            ' larger value means more margin.
                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = limite_tens_acc(icas, mat2.m82_fyk_()) / RIS_sol_Ali_TensAccMax(iEl, icas)
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = limite_tens_cls(icas, mat2.m82_fck_(-1)) / RIS_sol_Ali_TensClsMax(iEl, icas)
                            RIS_sol_Ali_Tens_AF_fs(iEl, icas) = 100
                        Case tipo_cas.Quasi_Perm
                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = 100
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = limite_tens_cls(icas, mat2.m82_fck_(-1)) / RIS_sol_Ali_TensClsMax(iEl, icas)
                            Dim w As Double = limite_apertura_fessure(icas, 0)
                            If flagFS Then
                                RIS_sol_Ali_Tens_AF_fs(iEl, icas) = w / RIS_sol_Ali_Tens_AF_val(iEl, icas)
                            End If
                        Case tipo_cas.Frequente
                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = 100
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = 100
                            Dim w As Double = limite_apertura_fessure(icas, 0)
                            If flagFS Then
                                RIS_sol_Ali_Tens_AF_fs(iEl, icas) = w / RIS_sol_Ali_Tens_AF_val(iEl, icas)
                            End If
                        Case Else
                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = 100
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = 100
                            RIS_sol_Ali_Tens_AF_fs(iEl, icas) = 100
                    End Select
                ' Same procedure as the inverted T above, using the se3_qs_tsi_* dimensions
                ' instead of se3_qs_trosi_*.
                Case FormaSezione.T_Simmetrica
                    y20 = 0.5 * (se3_qs_tsi_b_(se2_nro, 0) - se3_qs_tsi_d_(se2_nro, 0))
                    cqr1 = se3_qs_tsi_a_(se2_nro, 0) + se3_qs_tsi_e_(se2_nro, 0)

                    cqr2 = 100 ' ordinata tensione inferiore TP
                    qr = 0.5 * Sup * y20 * y20 * cqr2
                    qv = Sup * y20 * cqr2
                    ' The section is reloaded for this level before any of its results are read.
                    prepara_pfd_aliCAP(icas, z0, pfd2, mat2, cqr2, cqr1, qr)

                    M2 = 0
                    M1 = 0
                    If pfd2.nrofer_ec2 > 0 Then
                        pfd2.Ec2_calcolodeformazioni(1)
                        If pfd2.errore_ec2 = 0 Then
                            M2 = Abs(pfd2.Utl_SigmaMinContorno_(0, 0))
                            M1 = Abs(pfd2.utl_sigmaMaxFerModulo_(0))
                        End If
                    End If

                    Dim Wf As Double, S1f As Double
                    Dim Mf1 As Double
                    S1f = 0
                    Wf = 0
                    Mf1 = 0
                    Dim flagFS As Boolean = EstPCalSez.NTC08Fessurazione(pfd2, mat2, S1f, Wf)
                    If flagFS Then
                        Mf1 = S1f * Wf * 1.7
                    End If

                    MR1 = CA3_pfRettaMomRotSezQualunqueSLU_(pfd2, mat2, 1, 0, 0, 0)
                    Tag1 = 0
                    If qr <> 0 Then
                        Tag1 = MR1 / qr
                    Else
                        Tag1 = Double.PositiveInfinity
                    End If
                    ' Shear width and depth use the same cp1_Cprf reductions as in the inverted T
                    ' branch.
                    b2 = se3_taglio_bw_(se2_nro, se2_ymin(se2_nro, 0) + cp1_Cprf, se2_ymax(se2_nro, 0) - cp1_Cprf)
                    Dim H2 As Double = se2_ymax(se2_nro, 0) - se2_ymin(se2_nro, 0) - cp1_Cprf

                    Dim As1 As Double = area_armatura_long_taglio(pfd2, qr)
                    Vr2 = 0
                    If NOR_nor = NormativaUsata.EC Then
                        Vr2 = NorEC2p1v2010.SluTagNoArmVrdc(MAT1_EC_cls_fck, MAT1_EC_cls_gammac, As1, b2, H2, 0)
                    Else
                        Vr2 = NorNTC14gen08.SluTagNoArmVrd(MAT1_NTC_cls_fck, MAT1_NTC_cls_gammac, As1, b2, H2, 0)
                    End If
                    Tag2 = 0
                    If qv <> 0 Then
                        Tag2 = Vr2 / qv
                    Else
                        Tag2 = Double.PositiveInfinity
                    End If
                    RIS_sol_Ali_Ma_int(iEl, icas) = Round(qr, 1)
                    RIS_sol_Ali_Mr_int(iEl, icas) = Round(MR1, 1)

                    RIS_sol_Ali_Mom_FS(iEl, icas) = Round(Tag1, 3)
                    RIS_sol_Ali_Tag_FS(iEl, icas) = Round(Tag2, 3)
                    RIS_sol_Ali_Tag_res(iEl, icas) = Round(Vr2, 1)
                    RIS_sol_Ali_Tag_ag(iEl, icas) = Round(qv, 1)

                    RIS_sol_Ali_TensAccMax(iEl, icas) = M1
                    RIS_sol_Ali_TensClsMax(iEl, icas) = M2
                    RIS_sol_Ali_Tens_AF_val(iEl, icas) = Mf1

                    ' Same per-combination selection of stress and crack checks as in the inverted
                    ' T branch.
                    Select Case CAS1_tipo(icas)
                        Case tipo_cas.Caratteristica
                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = limite_tens_acc(icas, mat2.m82_fyk_()) / RIS_sol_Ali_TensAccMax(iEl, icas)
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = limite_tens_cls(icas, mat2.m82_fck_(-1)) / RIS_sol_Ali_TensClsMax(iEl, icas)
                            RIS_sol_Ali_Tens_AF_fs(iEl, icas) = 100
                        Case tipo_cas.Quasi_Perm
                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = 100
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = limite_tens_cls(icas, mat2.m82_fck_(-1)) / RIS_sol_Ali_TensClsMax(iEl, icas)
                            Dim w As Double = limite_apertura_fessure(icas, 0)
                            If flagFS Then
                                RIS_sol_Ali_Tens_AF_fs(iEl, icas) = w / RIS_sol_Ali_Tens_AF_val(iEl, icas)
                            End If
                        Case tipo_cas.Frequente
                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = 100
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = 100
                            Dim w As Double = limite_apertura_fessure(icas, 0)
                            If flagFS Then
                                RIS_sol_Ali_Tens_AF_fs(iEl, icas) = w / RIS_sol_Ali_Tens_AF_val(iEl, icas)
                            End If
                        Case Else
                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = 100
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = 100
                            RIS_sol_Ali_Tens_AF_fs(iEl, icas) = 100
                    End Select

                ' This shape is analysed twice. The first pass uses the outstanding length from
                ' se3_qs_tdosi_c_, and the second uses a moment built from the overall dimensions.
                ' The governing value of each check is kept.
                Case FormaSezione.T_Doppia_Simmetrica

                    Dim b30 As Double = se3_qs_tdosi_c_(se2_nro, 0)
                    Dim bf0 As Double = se3_qs_tdosi_b_(se2_nro, 0)
                    Dim aperturaTP1 As Double = 100 ' ordinata tensione inferiore TP
                    ' With Sup = 0.02 and b30 = 60: moment = 0.5 * 0.02 * 3600 * 100 = 3600 and
                    ' shear = 0.02 * 60 * 100 = 120.
                    Dim aperturaTP3 As Double = 0.5 * Sup * b30 * b30 * aperturaTP1
                    Dim aperturaTP4 As Double = Sup * b30 * aperturaTP1
                    prepara_pfd_aliCAP(icas, z0, pfd2, mat2, aperturaTP1, bf0, aperturaTP3)

                    Dim acls1 As Double, acls2 As Double
                    acls1 = 0
                    acls2 = 0
                    If pfd2.nrofer_ec2 > 0 Then
                        pfd2.Ec2_calcolodeformazioni(1)
                        If pfd2.errore_ec2 = 0 Then
                            acls1 = Abs(pfd2.Utl_SigmaMinContorno_(0, 0))
                            acls2 = Abs(pfd2.utl_sigmaMaxFerModulo_(0))
                        End If
                    End If

                    'CALCOLO APERTURA FESSURE


                    Dim Wf As Double, S1f As Double
                    ' Results of the first pass must be read before the second prepara_pfd_aliCAP
                    ' call below, which overwrites the section object.
                    Dim aperturaTP As Double
                    S1f = 0
                    Wf = 0
                    aperturaTP = 0
                    Dim flagFS As Boolean = EstPCalSez.NTC08Fessurazione(pfd2, mat2, S1f, Wf)
                    If flagFS Then aperturaTP = S1f * Wf * 1.7


                    Dim MRd1, FSM1 As Double

                    MRd1 = CA3_pfRettaMomRotSezQualunqueSLU_(pfd2, mat2, 1, 0, 0, 0)
                    FSM1 = 0
                    ' A Double used as a condition is True when nonzero, so the ratio is computed
                    ' for any nonzero moment; a zero moment gives 100 here.
                    If aperturaTP3 Then
                        FSM1 = MRd1 / aperturaTP3
                    Else
                        FSM1 = 100
                    End If

                    Dim VRd, FSV As Double

                    b2 = se3_taglio_bw_(se2_nro, se2_ymin(se2_nro, 0) + cp1_Cprf, se2_ymax(se2_nro, 0) - cp1_Cprf)
                    Dim H2 As Double = se2_ymax(se2_nro, 0) - se2_ymin(se2_nro, 0) - cp1_Cprf

                    Dim As1 As Double = area_armatura_long_taglio(pfd2, aperturaTP3)
                    VRd = 0
                    If NOR_nor = NormativaUsata.EC Then
                        VRd = NorEC2p1v2010.SluTagNoArmVrdc(MAT1_EC_cls_fck, MAT1_EC_cls_gammac, As1, b2, H2, 0)
                    Else
                        VRd = NorNTC14gen08.SluTagNoArmVrd(MAT1_NTC_cls_fck, MAT1_NTC_cls_gammac, As1, b2, H2, 0)
                    End If
                    FSV = 0
                    ' A zero acting shear gives an infinite shear factor, matching the other
                    ' shapes.
                    If aperturaTP4 Then
                        FSV = VRd / aperturaTP4
                    Else
                        FSV = Double.PositiveInfinity
                    End If

                    Dim H3, L3 As Double
                    H3 = se3_qs_tdosi_e_(se2_nro, 0)
                    ' For example, with H3 = 400, c = 100 and d = 40: L3 = 120 and L4 = 400 - 240
                    ' = 160, so aperturaTP5 = 0.5 * Sup * 400 * (80 - 100), which is -80 when Sup
                    ' = 0.02.
                    L3 = se3_qs_tdosi_c_(se2_nro, 0) + 0.5 * se3_qs_tdosi_d_(se2_nro, 0)
                    Dim L4 As Double = H3 - 2 * L3
                    Dim aperturaTP5 As Double
                    aperturaTP5 = 0.5 * Sup * H3 * (0.5 * L4 - 0.25 * H3)

                    ' Reloads the shared section with the second-pass moment; from here on pfd2
                    ' describes only this second case.
                    prepara_pfd_aliCAP(icas, z0, pfd2, mat2, aperturaTP1, bf0, aperturaTP5)
                    Dim tensioneTmax1 As Double = 0
                    Dim tensioneTmin1 As Double = 0
                    If pfd2.nrofer_ec2 > 0 Then
                        pfd2.Ec2_calcolodeformazioni(1)
                        If pfd2.errore_ec2 = 0 Then
                            tensioneTmax1 = Abs(pfd2.Utl_SigmaMinContorno_(0, 0))
                            tensioneTmin1 = Abs(pfd2.utl_sigmaMaxFerModulo_(0))
                        End If
                    End If


                    Dim aperturaTR As Double
                    Dim WfR As Double, S1fR As Double
                    S1fR = 0
                    WfR = 0
                    aperturaTR = 0
                    ' The crack value for the second pass is kept apart from the first so the
                    ' larger one can be chosen below.
                    Dim flagFSR As Boolean = EstPCalSez.NTC08Fessurazione(pfd2, mat2, S1fR, WfR)
                    If flagFSR Then aperturaTR = S1fR * WfR * 1.7


                    Dim MRd2, FSM2 As Double
                    MRd2 = 0
                    ' A negative second-pass moment makes the resisting-moment routine get 0
                    ' instead of 1 as its third argument, as in the -80 example.
                    If aperturaTP5 < 0 Then
                        MRd2 = CA3_pfRettaMomRotSezQualunqueSLU_(pfd2, mat2, 0, 0, 0, 0)
                    Else
                        MRd2 = CA3_pfRettaMomRotSezQualunqueSLU_(pfd2, mat2, 1, 0, 0, 0)
                    End If
                    FSM2 = 0
                    ' A zero second-pass moment gives an infinite factor; any nonzero value,
                    ' negative included, is divided directly.
                    If aperturaTP5 Then
                        FSM2 = MRd2 / aperturaTP5
                    Else
                        FSM2 = Double.PositiveInfinity
                    End If


                    RIS_sol_Ali_Ma_int(iEl, icas) = Round(aperturaTP3, 1)
                    RIS_sol_Ali_Mr_int(iEl, icas) = Round(MRd1, 1)
                    RIS_sol_Ali_Ma_est(iEl, icas) = Round(aperturaTP5, 1)
                    RIS_sol_Ali_Mr_est(iEl, icas) = Round(MRd2, 1)
                    ' The governing bending factor is the lower of the two passes; the first pass
                    ' is stored under the internal moment keys and the second under the external
                    ' ones.
                    RIS_sol_Ali_Mom_FS(iEl, icas) = Min(Round(FSM2, 3), FSM1)
                    RIS_sol_Ali_Tag_FS(iEl, icas) = Round(FSV, 3)
                    RIS_sol_Ali_Tag_res(iEl, icas) = Round(VRd, 3)
                    RIS_sol_Ali_Tag_ag(iEl, icas) = Round(aperturaTP4, 3)

                    ' Stored stresses are the larger of the two passes, so the limit ratios below
                    ' use the worse case.
                    RIS_sol_Ali_TensAccMax(iEl, icas) = Max(acls2, tensioneTmin1)
                    RIS_sol_Ali_TensClsMax(iEl, icas) = Max(acls1, tensioneTmax1)


                    RIS_sol_Ali_Tens_AF_val(iEl, icas) = aperturaTP
                    ' ipat records which pass gave the larger crack value, 0 for the first and 1
                    ' for the second, and selects the matching crack limit.
                    Dim ipat As Integer = 0
                    If aperturaTR > aperturaTP Then
                        RIS_sol_Ali_Tens_AF_val(iEl, icas) = aperturaTR
                        ipat = 1
                    End If

                    ' Same per-combination selection as the other shapes, using the governing
                    ' stresses and crack value of the two passes.
                    Select Case CAS1_tipo(icas)
                        Case tipo_cas.Caratteristica

                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = limite_tens_acc(icas, mat2.m82_fyk_()) / RIS_sol_Ali_TensAccMax(iEl, icas)
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = limite_tens_cls(icas, mat2.m82_fck_(-1)) / RIS_sol_Ali_TensClsMax(iEl, icas)
                            RIS_sol_Ali_Tens_AF_fs(iEl, icas) = 100
                        Case tipo_cas.Quasi_Perm
                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = 100
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = limite_tens_cls(icas, mat2.m82_fck_(-1)) / RIS_sol_Ali_TensClsMax(iEl, icas)
                            Dim w As Double = limite_apertura_fessure(icas, ipat)
                            If flagFS Then
                                RIS_sol_Ali_Tens_AF_fs(iEl, icas) = w / RIS_sol_Ali_Tens_AF_val(iEl, icas)
                            End If

                        Case tipo_cas.Frequente
                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = 100
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = 100
                            Dim w As Double = limite_apertura_fessure(icas, ipat)
                            If flagFS Then
                                RIS_sol_Ali_Tens_AF_fs(iEl, icas) = w / RIS_sol_Ali_Tens_AF_val(iEl, icas)
                            End If

                        Case Else
                            RIS_sol_Ali_TensAcc_fs(iEl, icas) = 100
                            RIS_sol_Ali_TensCls_fs(iEl, icas) = 100
                            RIS_sol_Ali_Tens_AF_fs(iEl, icas) = 100
                    End Select
                ' Shapes other than the three T forms are not checked; all factors become
                ' infinite.
                Case Else
                    RIS_sol_Ali_Mom_FS(iEl, icas) = Double.PositiveInfinity
                    RIS_sol_Ali_Tag_FS(iEl, icas) = Double.PositiveInfinity
                    RIS_sol_Ali_Tag_res(iEl, icas) = Double.PositiveInfinity
                    RIS_sol_Ali_Tag_ag(iEl, icas) = Double.PositiveInfinity

                    RIS_sol_Ali_TensCls_fs(iEl, icas) = Double.PositiveInfinity
                    RIS_sol_Ali_TensAcc_fs(iEl, icas) = Double.PositiveInfinity
                    RIS_sol_Ali_Tens_AF_fs(iEl, icas) = Double.PositiveInfinity
                    Continue For
            End Select

        Next iEl
    End Sub

    ''' <summary>
    ''' Fills the interface shear resistance and its factor for case icas at each level. It combines
    ''' a reference normal stress, coefficients selected by that stress's sign and a transverse bar
    ''' ratio, then divides by the stored level shear.
    ''' </summary>
    Public Sub VerificaTaglioInterfaccia(ByVal icas As Integer)
        Dim b0 As Double, H0 As Double
        Dim iEl As Integer
        Dim i1 As Integer = 0
        Dim z0 As Double, Sup As Double, Inf As Double
        Dim iG As Integer, iC As Integer, iG1 As Integer
        Dim Sf As Double, Sm As Double
        For iEl = i1 To RIS_num_elv - 1

            z0 = RIS_quo_elv(iEl)
            Sup = 0 : Inf = 0
            LeggiPressioniTerrenoDaQuota(z0, icas, Sup, Inf)
            ' Levels with pressure at or below 1e-6 get infinite resistance and factor and are not
            ' analysed.
            If Sup <= 0.000001 Then
                RIS_sol_elv_STagInVrdi(iEl, icas) = Double.PositiveInfinity
                RIS_sol_elv_S_TagIn_fs(iEl, icas) = Double.PositiveInfinity
                Continue For
            End If
            ' These zeros remain if the section cannot be built below.
            RIS_sol_elv_STagInVrdi(iEl, icas) = 0
            RIS_sol_elv_S_TagIn_fs(iEl, icas) = 0

            iG = co3_concio_da_z_(z0, 0)
            If iG = -1 Then iG = ESG1_elev_conc_num - 1
            iC = ESG1_elev_punSez_sup(iG)
            iG1 = ESG1_elev_punSez_inf(iG)
            co3_estremi_z(iG, Sm, Sf)
            If se3_calcola_sezione_intermedia_(se2_nro, z0, iC, Sm, iG1, Sf) = False Then Continue For

            Dim tensioneRiferimento1 As Double
            tensioneRiferimento1 = 0
            b0 = 0
            H0 = 0
            'tensione di riferimento'
            Select Case se2_tipo(se2_nro)
                Case FormaSezione.T_Simmetrica
                    Dim bf0 As Double = se3_qs_tsi_b_(se2_nro, 0) - se3_qs_tsi_d_(se2_nro, 0)
                    ' When fe_stf_intcls_sb is set, the interface width comes from
                    ' fe_stf_intcls_bi instead of the section's own dimension, in all three
                    ' shapes.
                    If fe_stf_intcls_sb Then
                        b0 = fe_stf_intcls_bi
                    Else
                        b0 = se3_qs_tsi_d_(se2_nro, 0)
                    End If
                    ' The reference stress spreads the pressure over bf0 onto the interface width.
                    ' For example, -0.02 * 260 / 40 = -0.13; this shape and the double T take the
                    ' negative sign and the inverted T the positive one.
                    tensioneRiferimento1 = -Sup * bf0 / b0
                    H0 = se3_qs_tsi_c_(se2_nro, 0) - cp1_Cprf

                Case FormaSezione.T_Rovescia_Simmetrica
                    Dim bf0 As Double = se3_qs_trosi_b_(se2_nro, 0)
                    If fe_stf_intcls_sb Then
                        b0 = fe_stf_intcls_bi
                    Else
                        b0 = se3_qs_trosi_d_(se2_nro, 0)
                    End If
                    tensioneRiferimento1 = Sup * bf0 / b0
                    H0 = se3_qs_trosi_c_(se2_nro, 0) - cp1_Cprf

                Case FormaSezione.T_Doppia_Simmetrica
                    Dim bf0 As Double = se3_qs_tdosi_e_(se2_nro, 0) - 2 * se3_qs_tdosi_d_(se2_nro, 0)
                    If fe_stf_intcls_sb Then
                        b0 = fe_stf_intcls_bi
                    Else
                        b0 = 2 * se3_qs_tdosi_d_(se2_nro, 0)
                    End If
                    tensioneRiferimento1 = -Sup * bf0 / b0
                    H0 = se3_qs_tdosi_a_(se2_nro, 0) - cp1_Cprf
                ' Other shapes get infinite results and are skipped.
                Case Else
                    RIS_sol_elv_STagInVrdi(iEl, icas) = Double.PositiveInfinity
                    RIS_sol_elv_S_TagIn_fs(iEl, icas) = Double.PositiveInfinity
                    Continue For
            End Select

            Dim rsvY As Double = 0
            ' The bar ratio is computed only when a stretch exists for this height and its bar
            ' count, spacing and diameter are all positive; otherwise it is 0.
            Dim idtn As Integer = ModuloCalcolo.TrattoDaQuota_S_(RIS_quo_elv(iEl))
            If idtn >= 0 AndAlso fe_stf_numB_T(idtn) > 0 AndAlso fe_stf_pasS_T(idtn) > 0 AndAlso fe_stf_diam_T(idtn) > 0 Then
                ' For diameter 1.2 and 2 bars: 1.44 * pi * 0.25 * 2 = 2.262. With spacing 20 and
                ' b0 = 40, the ratio is 2.262 / 800, about 0.00283.
                Dim ferft1 As Double = fe_stf_diam_T(idtn) * fe_stf_diam_T(idtn) * PI * 0.25 * fe_stf_numB_T(idtn)
                Dim SSFB As Double = fe_stf_pasS_T(idtn)
                rsvY = ferft1 / (b0 * SSFB)
            End If

            Dim fydd, fctd, fcd As Double
            fydd = 0 : fctd = 0 : fcd = 0
            ' Design strengths come from the code selected in NOR_nor, which also decides which
            ' tensile strength formula is used.
            If NOR_nor = NormativaUsata.EC Then
                fydd = MAT1_EC_acc_fyd
                fctd = NorEC2p1v2010.ClsFctd(NorEC2p1v2010.ClsFctk05(MAT1_EC_cls_fck), MAT1_EC_cls_gammac, 1)
                fcd = MAT1_EC_cls_fcd
            Else
                fydd = MAT1_NTC_acc_fyd
                fctd = NorNTC14gen08.ClsFctd(NorNTC14gen08.ClsFctk(MAT1_NTC_cls_fck), MAT1_NTC_cls_gammac)
                fcd = MAT1_NTC_cls_fcd
            End If
            Dim Cc As Double, Mc As Double ' taglio per la rottura a compressione del calcestruzzo
            Cc = fe_stf_intcls_cc
            Mc = fe_stf_intcls_mc
            ' A negative reference stress switches to the fe_stf_intcls_ct and fe_stf_intcls_mt
            ' coefficients; zero or positive keeps the cc and mc pair.
            If tensioneRiferimento1 < 0 Then
                Cc = fe_stf_intcls_ct
                Mc = fe_stf_intcls_mt
            End If

            ' Both branches use the same expression and differ only in which fck is read.
            Dim nuDelta As Double = 0
            If NOR_nor = NormativaUsata.EC Then
                nuDelta = 0.7 * (1 - NULLO_DIFFER_SOLLEC * MAT1_EC_cls_fck / 250)
            Else
                nuDelta = 0.7 * (1 - NULLO_DIFFER_SOLLEC * MAT1_NTC_cls_fck / 250)
            End If

            Dim Vrd_max1 As Double, Vrd1 As Double
            ' The interface resistance stress is computed with the angle argument 90 and then
            ' multiplied by the interface depth and width to give a force.
            Vrd_max1 = NorEC2p1v2010.SluTagClsIntVrdi(Cc, Mc, fctd, fcd, fydd, tensioneRiferimento1, rsvY, 90, nuDelta)
            Vrd1 = Vrd_max1 * H0 * b0
            RIS_sol_elv_STagInVrdi(iEl, icas) = Vrd1
            ' A stored shear within NULLO_DIFFER_SOLLEC of zero counts as unloaded and gives an
            ' infinite factor; otherwise the factor is resistance over absolute shear.
            If Abs(RIS_sol_elv_Tag(iEl, icas)) <= NULLO_DIFFER_SOLLEC Then
                RIS_sol_elv_S_TagIn_fs(iEl, icas) = Double.PositiveInfinity
            Else
                RIS_sol_elv_S_TagIn_fs(iEl, icas) = RIS_sol_elv_STagInVrdi(iEl, icas) / Abs(1 * RIS_sol_elv_Tag(iEl, icas))
            End If

        Next iEl


    End Sub

End Module
End Namespace

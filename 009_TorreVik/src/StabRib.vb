' Computes, for load case ic, two moment totals about a reference point: RIS_ER_Mmom_s, built from
' the RIS_Pes* weights, vertical forces, anchor and point loads, optional tie terms and a base
' vertical force, and RIS_ER_Mmom_r, built from the negative-signed parts of those loads plus a
' horizontal-force term. All inputs and outputs are module-level state, so the geometry, load and
' case arrays for ic must be filled before the call and the RIS_ER_Mmom_* arrays read after it.
' The s side is finished first because one branch of the r side is derived from it.
Imports MideVan
Imports MideVan.G2d

Namespace TorreVik
Module StabRib

    ''' <summary>
    ''' ic must be a valid index into every RIS_ER_Mmom_*, CAS1_* and ris_* per-case array; each
    ''' lever arm is a coordinate minus the reference coordinate, so a point left of or below the
    ''' reference gives a negative term.
    ''' </summary>
    Friend Sub CalcolaStabilitaRibaltamento(ByVal ic As Integer)

        ' Reference point for every lever arm below: x arms use XrifM and vertical arms use ZrifM.
        Dim XrifM As Double = cp2_cx(3, 0)
        Dim ZrifM As Double = cp2_cz(3, 0)

        Dim sm As Double

        Dim jf, jc As Integer

        Dim Vm As G2dPunto, Vc As G2dPunto
        Dim Nm, Mm, Bm, fm As Double
        Dim fc As Double

        ' Zeroed first because most parts below accumulate with += or -=; without this, a second
        ' call for the same ic would double them.
        RIS_ER_Mmom_pp_s(ic) = 0
        RIS_ER_Mmom_pt_s(ic) = 0
        RIS_ER_Mmom_am_s(ic) = 0
        RIS_ER_Mmom_am_r(ic) = 0
        RIS_ER_Mmom_an_s(ic) = 0
        RIS_ER_Mmom_st_s(ic) = 0
        RIS_ER_Mmom_st_r(ic) = 0
        RIS_ER_Mmom_s(ic) = 0
        RIS_ER_Mmom_r(ic) = 0

        ' Factor for the three weight terms: CAS1_cM_pp(ic), lowered by SSm1_kv when
        ' CAS1_Ssm_SI_sg is 0 and raised when it is 1, only if the case is seismic and
        ' ParBoolean(16) is set; any other sign leaves it unchanged. E.g. 1.0, kv 0.1, sign 0
        ' gives 0.9.
        sm = CAS1_cM_pp(ic)
        If CAS1_Ssm_SI(ic) AndAlso g_dp.ParGlo(0).ParBoolean(16) Then
            If CAS1_Ssm_SI_sg(ic) = 0 Then
                sm = CAS1_cM_pp(ic) - SSm1_kv
            ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                sm = CAS1_cM_pp(ic) + SSm1_kv
            End If
        End If

        'PP s:
        RIS_ER_Mmom_pp_s(ic) += RIS_PesFustoMuro * (RIS_PesFustoMuro_x - XrifM) * sm
        RIS_ER_Mmom_pp_s(ic) += RIS_PesRivestimento * (RIS_PesRivestimento_x - XrifM) * sm
        RIS_ER_Mmom_pp_s(ic) += RIS_PesFondazMuro * (RIS_PesFondazMuro_x - XrifM) * sm

        ' Vertical forces times their x arm over ris_FM_num and ris_FC_num points (a count of zero
        ' skips the loop), then the single ris_FF force, none scaled by sm.
        For jf = 0 To ris_FM_num - 1
            RIS_ER_Mmom_pt_s(ic) += ris_FM_V(jf, ic) * (ris_FM_P(jf, ic).x - XrifM)
        Next
        For jc = 0 To ris_FC_num - 1
            RIS_ER_Mmom_pt_s(ic) += ris_FC_V(jc, ic) * (ris_FC_P(jc, ic).x - XrifM)
        Next
        RIS_ER_Mmom_pt_s(ic) += ris_FF_V(ic) * (ris_FF_P(ic).x - XrifM)

        'TIRANTI STABILITA
        If CAR1_Tst_si Then
            ' Computed once and shared by all three anchor blocks, whose N terms use only its x.
            Vm = G2d.PuntoMedio(poldb_prfV_muro.Vertice(0), poldb_prfM_muro.Vertice(0), 0.5)

            ' Each anchor block computes a vertical term Nm, a horizontal term Bm, optional
            ' seismic terms fm and fc, then splits them by sign between am_s and am_r.
            If CAR1_Tst_1_si Then
                Nm = CAR1_Tst_N * (Vm.x - XrifM) * CAS1_C_str_T(ic)
                Vm.y = 0
                Vc.x = Vm.x
                ' Vc lies on the vertical through Vm.x, found by dbl_intersecaVerticaleTerreno
                ' from y = 0; its y is the arm of the horizontal force.
                Vc.y = (dbl_intersecaVerticaleTerreno(Vc, Vertical, 40, -40))
                Bm = CAR1_Tst_T * (Vc.y - ZrifM) * CAS1_C_str_T(ic)
                ' A seismic case replaces the static coefficient, discarding the values just
                ' computed.
                If CAS1_Ssm_SI(ic) Then
                    Nm = CAR1_Tst_N * (Vm.x - XrifM) * CAS1_C_str_T_sism(ic)
                    Bm = CAR1_Tst_T * (Vc.y - ZrifM) * CAS1_C_str_T_sism(ic)
                End If

                fm = 0 : fc = 0
                ' Extra terms only for a seismic case with ParBoolean(15) set and positive N; fm's
                ' sign follows CAS1_Ssm_SI_sg (0 negative, 1 positive, otherwise 0), and fc uses
                ' SSm1_kh with the vertical arm and a minus sign.
                If CAS1_Ssm_SI(ic) AndAlso g_dp.ParGlo(0).ParBoolean(15) AndAlso CAR1_Tst_N > 0 Then
                    If CAS1_Ssm_SI_sg(ic) = 0 Then
                        fm = -CAR1_Tst_N * (Vm.x - XrifM) * CAS1_C_str_T_sism(ic) * SSm1_kv
                    ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                        fm = CAR1_Tst_N * (Vm.x - XrifM) * CAS1_C_str_T_sism(ic) * SSm1_kv
                    End If

                    fc = -CAR1_Tst_N * (Vc.y - ZrifM) * CAS1_C_str_T_sism(ic) * SSm1_kh
                End If

                ' Nm goes to am_s when positive, otherwise its magnitude to am_r, in every mode;
                ' e.g. Nm = -12 adds 12 to am_r.
                If Nm > 0 Then
                    RIS_ER_Mmom_am_s(ic) += Nm
                Else
                    RIS_ER_Mmom_am_r(ic) -= Nm
                End If
                ' With ParIndiceStringa(6) = 0, positive values add to am_s and negative ones add
                ' their magnitude to am_r; otherwise the branches swap, so Bm = 5 lowers am_r by 5
                ' and Bm = -5 lowers am_s by 5.
                If Bm > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += Bm
                    Else
                        RIS_ER_Mmom_am_r(ic) -= Bm
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= Bm
                    Else
                        RIS_ER_Mmom_am_s(ic) += Bm
                    End If
                End If

                ' Same mode-dependent split as Bm; a zero fm or fc takes the else branch and
                ' changes nothing.
                If fm > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += fm
                    Else
                        RIS_ER_Mmom_am_r(ic) -= fm
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= fm
                    Else
                        RIS_ER_Mmom_am_s(ic) += fm
                    End If
                End If
                If fc > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += fc
                    Else
                        RIS_ER_Mmom_am_r(ic) -= fc
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= fc
                    Else
                        RIS_ER_Mmom_am_s(ic) += fc
                    End If
                End If

                ' Opposite sign convention: in mode 0, M = -8 adds 8 to am_s and M = 8 adds 8 to
                ' am_r; in other modes M = -8 lowers am_r by 8 and M = 8 lowers am_s by 8.
                If CAR1_Tst_M < 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) -= CAR1_Tst_M
                    Else
                        RIS_ER_Mmom_am_r(ic) += CAR1_Tst_M
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) += CAR1_Tst_M
                    Else
                        RIS_ER_Mmom_am_s(ic) -= CAR1_Tst_M
                    End If
                End If
            End If
            ' Same steps with the _2 inputs and CAS1_C_str_2_* coefficients; Vc is recomputed
            ' identically from Vm.
            If CAR1_Tst_2_si Then
                Nm = CAR1_Tst_2_N * (Vm.x - XrifM) * CAS1_C_str_2_T(ic)
                Vm.y = 0
                Vc.x = Vm.x
                Vc.y = (dbl_intersecaVerticaleTerreno(Vc, Vertical, 40, -40))
                Bm = CAR1_Tst_2_T * (Vc.y - ZrifM) * CAS1_C_str_2_T(ic)
                If CAS1_Ssm_SI(ic) Then
                    Nm = CAR1_Tst_2_N * (Vm.x - XrifM) * CAS1_C_str_2_T_sism(ic)
                    Bm = CAR1_Tst_2_T * (Vc.y - ZrifM) * CAS1_C_str_2_T_sism(ic)
                End If

                fm = 0 : fc = 0
                If CAS1_Ssm_SI(ic) AndAlso g_dp.ParGlo(0).ParBoolean(15) AndAlso CAR1_Tst_2_N > 0 Then
                    If CAS1_Ssm_SI_sg(ic) = 0 Then
                        fm = -CAR1_Tst_2_N * (Vm.x - XrifM) * CAS1_C_str_2_T_sism(ic) * SSm1_kv
                    ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                        fm = CAR1_Tst_2_N * (Vm.x - XrifM) * CAS1_C_str_2_T_sism(ic) * SSm1_kv
                    End If

                    fc = -CAR1_Tst_2_N * (Vc.y - ZrifM) * CAS1_C_str_2_T_sism(ic) * SSm1_kh
                End If

                If Nm > 0 Then
                    RIS_ER_Mmom_am_s(ic) += Nm
                Else
                    RIS_ER_Mmom_am_r(ic) -= Nm
                End If
                If Bm > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += Bm
                    Else
                        RIS_ER_Mmom_am_r(ic) -= Bm
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= Bm
                    Else
                        RIS_ER_Mmom_am_s(ic) += Bm
                    End If
                End If

                If fm > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += fm
                    Else
                        RIS_ER_Mmom_am_r(ic) -= fm
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= fm
                    Else
                        RIS_ER_Mmom_am_s(ic) += fm
                    End If
                End If
                If fc > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += fc
                    Else
                        RIS_ER_Mmom_am_r(ic) -= fc
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= fc
                    Else
                        RIS_ER_Mmom_am_s(ic) += fc
                    End If
                End If

                If CAR1_Tst_2_M < 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) -= CAR1_Tst_2_M
                    Else
                        RIS_ER_Mmom_am_r(ic) += CAR1_Tst_2_M
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) += CAR1_Tst_2_M
                    Else
                        RIS_ER_Mmom_am_s(ic) -= CAR1_Tst_2_M
                    End If
                End If
            End If
            ' Same steps with the _3 inputs; each enabled anchor adds independently to the am
            ' totals.
            If CAR1_Tst_3_si Then
                Nm = CAR1_Tst_3_N * (Vm.x - XrifM) * CAS1_C_str_3_T(ic)
                Vm.y = 0
                Vc.x = Vm.x
                Vc.y = (dbl_intersecaVerticaleTerreno(Vc, Vertical, 40, -40))
                Bm = CAR1_Tst_3_T * (Vc.y - ZrifM) * CAS1_C_str_3_T(ic)
                If CAS1_Ssm_SI(ic) Then
                    Nm = CAR1_Tst_3_N * (Vm.x - XrifM) * CAS1_C_str_3_T_sism(ic)
                    Bm = CAR1_Tst_3_T * (Vc.y - ZrifM) * CAS1_C_str_3_T_sism(ic)
                End If

                fm = 0 : fc = 0
                If CAS1_Ssm_SI(ic) AndAlso g_dp.ParGlo(0).ParBoolean(15) AndAlso CAR1_Tst_3_N > 0 Then
                    If CAS1_Ssm_SI_sg(ic) = 0 Then
                        fm = -CAR1_Tst_3_N * (Vm.x - XrifM) * CAS1_C_str_3_T_sism(ic) * SSm1_kv
                    ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                        fm = CAR1_Tst_3_N * (Vm.x - XrifM) * CAS1_C_str_3_T_sism(ic) * SSm1_kv
                    End If

                    fc = -CAR1_Tst_3_N * (Vc.y - ZrifM) * CAS1_C_str_3_T_sism(ic) * SSm1_kh
                End If

                If Nm > 0 Then
                    RIS_ER_Mmom_am_s(ic) += Nm
                Else
                    RIS_ER_Mmom_am_r(ic) -= Nm
                End If
                If Bm > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += Bm
                    Else
                        RIS_ER_Mmom_am_r(ic) -= Bm
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= Bm
                    Else
                        RIS_ER_Mmom_am_s(ic) += Bm
                    End If
                End If

                If fm > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += fm
                    Else
                        RIS_ER_Mmom_am_r(ic) -= fm
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= fm
                    Else
                        RIS_ER_Mmom_am_s(ic) += fm
                    End If
                End If
                If fc > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += fc
                    Else
                        RIS_ER_Mmom_am_r(ic) -= fc
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= fc
                    Else
                        RIS_ER_Mmom_am_s(ic) += fc
                    End If
                End If

                If CAR1_Tst_3_M < 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) -= CAR1_Tst_3_M
                    Else
                        RIS_ER_Mmom_am_r(ic) += CAR1_Tst_3_M
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) += CAR1_Tst_3_M
                    Else
                        RIS_ER_Mmom_am_s(ic) -= CAR1_Tst_3_M
                    End If
                End If
            End If
        End If

        'test cingoli
        If CAR1_Spun_si Then
            Dim jT As Integer, Vp As G2dPunto
            For jT = 0 To CAR1_Spun_num - 1
                ' Both lever arms for load jT come from this point.
                Vp = CalcolaPuntoCaricoPuntualeStruttura(jT)

                Mm = CAR1_Spun_N(jT) * (Vp.x - XrifM) * CAS1_C_str_pun(ic, jT)
                ' Negated here, unlike the anchor blocks, so a positive CAR1_Spun_T above ZrifM
                ' gives a negative Bm; coefficients are indexed by both case and load.
                Bm = -CAR1_Spun_T(jT) * (Vp.y - ZrifM) * CAS1_C_str_pun(ic, jT)

                If CAS1_Ssm_SI(ic) Then
                    Mm = CAR1_Spun_N(jT) * (Vp.x - XrifM) * CAS1_C_str_pun_sism(ic, jT)
                    Bm = -CAR1_Spun_T(jT) * (Vp.y - ZrifM) * CAS1_C_str_pun_sism(ic, jT)
                End If

                fm = 0 : fc = 0
                If CAS1_Ssm_SI(ic) AndAlso g_dp.ParGlo(0).ParBoolean(15) AndAlso CAR1_Spun_N(jT) > 0 Then
                    If CAS1_Ssm_SI_sg(ic) = 0 Then
                        fm = -CAR1_Spun_N(jT) * (Vp.x - XrifM) * CAS1_C_str_pun_sism(ic, jT) * SSm1_kv
                    ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                        fm = CAR1_Spun_N(jT) * (Vp.x - XrifM) * CAS1_C_str_pun_sism(ic, jT) * SSm1_kv
                    End If
                    fc = -CAR1_Spun_N(jT) * (Vp.y - ZrifM) * CAS1_C_str_pun_sism(ic, jT) * SSm1_kh
                End If

                ' Mm, Bm, fm, fc and CAR1_Spun_M split exactly as in the anchor blocks.
                If Mm > 0 Then
                    RIS_ER_Mmom_am_s(ic) += Mm
                Else
                    RIS_ER_Mmom_am_r(ic) -= Mm
                End If
                If Bm > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += Bm
                    Else
                        RIS_ER_Mmom_am_r(ic) -= Bm
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= Bm
                    Else
                        RIS_ER_Mmom_am_s(ic) += Bm
                    End If
                End If

                If fm > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += fm
                    Else
                        RIS_ER_Mmom_am_r(ic) -= fm
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= fm
                    Else
                        RIS_ER_Mmom_am_s(ic) += fm
                    End If
                End If
                If fc > 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) += fc
                    Else
                        RIS_ER_Mmom_am_r(ic) -= fc
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) -= fc
                    Else
                        RIS_ER_Mmom_am_s(ic) += fc
                    End If
                End If

                If CAR1_Spun_M(jT) < 0 Then
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_s(ic) -= CAR1_Spun_M(jT)
                    Else
                        RIS_ER_Mmom_am_r(ic) += CAR1_Spun_M(jT)
                    End If
                Else
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 0 Then
                        RIS_ER_Mmom_am_r(ic) += CAR1_Spun_M(jT)
                    Else
                        RIS_ER_Mmom_am_s(ic) -= CAR1_Spun_M(jT)
                    End If
                End If

            Next
        End If

        '_____ndm02
        If g_dp.ParGlo(0).ParIndiceStringa(6) <> 0 Then
            ' Tie terms only when ParIndiceStringa(6) is nonzero; in mode 0 an_s stays 0.
            If ESG1_tirt_si Then
                Dim Ptreg As G2dPunto
                Dim ESG1_tirt_Tm As Double
                For jf = 0 To ESG1_tirt_num - 1
                    ' Tie point at the tie's height, x from CalcolaXprfV at that height.
                    Ptreg = New G2dPunto(CalcolaXprfV(ESG1_tirt_z(jf)), ESG1_tirt_z(jf))
                    ESG1_tirt_Tm = 0
                    ' Mode 1 scales ESG1_tirt_PreT by ESG1_intmod_val / ESG1_tirt_dst_T, mode 2
                    ' uses the smaller of RIS_Tir_tma and area times Tagr with the same ratio,
                    ' other modes leave 0; being Doubles, a zero dst_T yields a non-finite force,
                    ' not an exception.
                    If g_dp.ParGlo(0).ParIndiceStringa(6) = 1 Then
                        'MURI ancorati
                        'Tm coincide con la Pt
                        ESG1_tirt_Tm = ESG1_tirt_PreT(jf)
                        'PROPORZIONE con il rapporto
                        ESG1_tirt_Tm *= ESG1_intmod_val / ESG1_tirt_dst_T(jf)
                    ElseIf g_dp.ParGlo(0).ParIndiceStringa(6) = 2 Then
                        'MURI in terra rinf
                        Dim Tagr As Double
                        Tagr = 0
                        If (NOR_nor = NormativaUsata.EC) Then
                            Tagr = MAT1_EC_tirt_Tmax_usato
                        Else
                            Tagr = MAT1_NTC_tirt_Tmax_usato
                        End If

                        ' E.g. tma 50, area 2, Tagr 20, intmod 1, dst 2: min(50, 40) * 1 / 2 = 20.
                        ESG1_tirt_Tm = Math.Min(RIS_Tir_tma(jf, ic), ESG1_tirt_Area(jf) * Tagr) * ESG1_intmod_val / ESG1_tirt_dst_T(jf)
                    End If

                    ' Inclination is in degrees; sine uses the x arm, cosine the vertical arm, so
                    ' Tm 10 at 30° gives 5 and about 8.66 times the arms.
                    Nm = ESG1_tirt_Tm * Math.Sin(ESG1_tirt_incl(jf) * Math.PI / 180) * (Ptreg.x - XrifM)
                    Bm = ESG1_tirt_Tm * Math.Cos(ESG1_tirt_incl(jf) * Math.PI / 180) * (Ptreg.y - ZrifM)

                    ' Only positive parts are kept; negative ones are dropped, not sent to the r
                    ' side.
                    If Nm > 0 Then
                        RIS_ER_Mmom_an_s(ic) += Nm
                    End If
                    If Bm > 0 Then
                        RIS_ER_Mmom_an_s(ic) += Bm
                    End If
                Next
            End If
        End If

        ' Assigned, not accumulated: vertical force times the x arm of cp2_cx(2, 0).
        RIS_ER_Mmom_st_s(ic) = RIS_FT_ppb_V(ic) * (cp2_cx(2, 0) - XrifM)

        ' Must be complete before the r side, since the DD1 branch below subtracts from it.
        RIS_ER_Mmom_s(ic) = RIS_ER_Mmom_pp_s(ic) + RIS_ER_Mmom_pt_s(ic) + RIS_ER_Mmom_am_s(ic) + RIS_ER_Mmom_an_s(ic) + RIS_ER_Mmom_st_s(ic)

        'RESISTENTI_______________________________________________________
        'RESISTENTI_______________________________________________________
        'RESISTENTI_______________________________________________________
        'tirantinnn
        If ESG1_tirt_si Then
            ' Stays at the first profile vertex when no segment crosses the ray.
            Dim VsegRib As G2dPunto = poldb_prfM.Vertice(0)

            Dim VF As G2dPunto, VS As G2dPunto
            Dim jV As Integer
            For jV = 0 To poldb_prfM.NumVertici - 2
                VF = poldb_prfM.Vertice(jV)
                VS = poldb_prfM.Vertice(jV + 1)
                Dim Vint1 As New G2dPunto, Vint2 As New G2dPunto
                ' Scans segments in order and keeps the first crossing of the ray along VersoreJy
                ' from (cp2_cx(2, 0), cp2_cz(2, 0)); only a return of 1 counts.
                If G2d.IntersecaSegmentoRaggio(VF, VS, New G2dPunto(cp2_cx(2, 0), cp2_cz(2, 0)), G2dVettore.VersoreJy, Vint1, Vint2) = 1 Then
                    VsegRib = Vint1
                    Exit For
                End If
            Next

            Dim Xi As Double
            Xi = 0
            ' Arm at a fraction of the height from cp2_cz(2, 0) to the crossing, 0.4 seismic or
            ' 0.33 static; base 0, crossing 6, ZrifM -1 gives 3.4 or 2.98.
            If CAS1_Ssm_SI(ic) Then
                Xi = (cp2_cz(2, 0) + 0.4 * (VsegRib.y - cp2_cz(2, 0))) - ZrifM
            Else
                Xi = (cp2_cz(2, 0) + 0.33 * (VsegRib.y - cp2_cz(2, 0))) - ZrifM
            End If

            RIS_ER_Mmom_st_r(ic) = RIS_FT_ppb_H(ic) * Xi
        Else
            '_______________________________________________________________
            Dim DD1 As Double
            ' When positive, st_r is set so the final r total equals Mmom_s minus DD1.
            DD1 = RIS_sol_fnd_daSupFnd_dist(ic) * RIS_sol_fnd_daSupFnd_N(ic)
            If DD1 > 0 Then
                ' Subtracting am_r cancels it in the final sum: Mmom_s 100, am_r 15, DD1 30 gives
                ' st_r 55 and Mmom_r 70.
                RIS_ER_Mmom_st_r(ic) = RIS_ER_Mmom_s(ic) - RIS_ER_Mmom_am_r(ic) - DD1

            Else
                Dim dist As Double
                dist = ris_Z(0) - cp2_cz(2, 0)
                ' Arm at one third of the way up from cp2_cz(2, 0) to ris_Z(0): 6, 0, ZrifM 0 give
                ' 6 - 4 = 2.
                RIS_ER_Mmom_st_r(ic) = RIS_FT_ppb_H(ic) * (ris_Z(0) - 2 * dist / 3 - ZrifM)
            End If
        End If

        RIS_ER_Mmom_r(ic) = RIS_ER_Mmom_am_r(ic) + RIS_ER_Mmom_st_r(ic)

        ' A negative sum, e.g. -3, is stored as 0.
        RIS_ER_Mmom_r(ic) = Math.Max(RIS_ER_Mmom_r(ic), 0)

    End Sub

End Module
End Namespace

' Computes, for the case selected by ic, two moment totals about a pivot point and stores them in
' RIS_ER_Mmom_s(ic) and RIS_ER_Mmom_r(ic), with their partial sums in the other RIS_ER_Mmom_*
' arrays. Self-weight, the vertical parts of the thrust forces, the applied loads, the anchors and
' the seismic earth term feed the _s total. The negative parts of the applied loads and an
' earth-thrust term feed the _r total, which is clamped at zero. The routine writes only the
' RIS_ER_Mmom_*(ic) entries and reads module-level state, so arrays such as ris_FM_V,
' RIS_FT_ppb_V/H and RIS_Tir_tma must already hold values for case ic.
Imports MideVan

Namespace TorreVik
Module StabRib

    Friend Sub CalcolaStabilitaRibaltamento(ByVal ic As Integer)


        Dim cM_pp, ic_x, ic_z As Double
        Dim i_fm, i_fc As Integer


        ' coordinate punto rotazione
        ic_x = cp2_cx(3, 0)
        ic_z = cp2_cz(3, 0)


        ' inizializzazioni
        RIS_ER_Mmom_pp_s(ic) = 0.0#
        RIS_ER_Mmom_pt_s(ic) = 0.0#
        RIS_ER_Mmom_am_s(ic) = 0.0#
        RIS_ER_Mmom_am_r(ic) = 0.0#
        RIS_ER_Mmom_an_s(ic) = 0.0#
        RIS_ER_Mmom_st_s(ic) = 0.0#
        RIS_ER_Mmom_st_r(ic) = 0.0#
        RIS_ER_Mmom_s(ic) = 0.0#
        RIS_ER_Mmom_r(ic) = 0.0#


        ' coefficiente peso proprio
        cM_pp = CAS1_cM_pp(ic)


        ' With a seismic case and global flag 16 set, CAS1_Ssm_SI_sg picks the sign: 0 subtracts
        ' SSm1_kv, 1 adds it, and any other value leaves cM_pp unchanged (e.g. 1.0 with kv 0.05
        ' and sg 0 gives 0.95).
        If CAS1_Ssm_SI(ic) AndAlso g_dp.GetParGlo(0).ParBoolean(16) Then

            If CAS1_Ssm_SI_sg(ic) = 0 Then
                cM_pp = CAS1_cM_pp(ic) - SSm1_kv
            ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                cM_pp = CAS1_cM_pp(ic) + SSm1_kv
            End If

        End If


        ' PESO PROPRIO
        ' fusto muro
        RIS_ER_Mmom_pp_s(ic) += RIS_PesFustoMuro * (RIS_PesFustoMuro_x - ic_x) * cM_pp
        ' rivestimento
        RIS_ER_Mmom_pp_s(ic) += RIS_PesRivestimento * (RIS_PesRivestimento_x - ic_x) * cM_pp
        ' fondazione
        RIS_ER_Mmom_pp_s(ic) += RIS_PesFondazMuro * (RIS_PesFondazMuro_x - ic_x) * cM_pp


        ' SPINTE TERRENO
        For i_fm = 0 To ris_FM_num - 1
            ' The vertical component of each force is multiplied by its horizontal arm; the two
            ' indexed groups are summed and then the single ris_FF term is added.
            RIS_ER_Mmom_pt_s(ic) += ris_FM_V(i_fm, ic) * (ris_FM_P(i_fm, ic).x - ic_x)
        Next
        For i_fc = 0 To ris_FC_num - 1
            RIS_ER_Mmom_pt_s(ic) += ris_FC_V(i_fc, ic) * (ris_FC_P(i_fc, ic).x - ic_x)
        Next
        RIS_ER_Mmom_pt_s(ic) += ris_FF_V(ic) * (ris_FF_P(ic).x - ic_x)


        ' CARICHI APPLICATI SULLA STRUTTURA
        ' CARICO MONTE STRADALE
        If CAR1_Tst_si Then

            ' All three road loads act at the midpoint of the first vertices of the two wall
            ' profiles.
            Dim ppM As G2dPunto = G2d.PuntoMedio(poldb_prfV_muro.Vertice(0), poldb_prfM_muro.Vertice(0), 0.5)


            If CAR1_Tst_1_si Then


                Dim mN, mT, mN_s, mT_s, mN_sv, mN_sh As Double


                ' N uses the horizontal arm and T uses the vertical arm with its sign flipped,
                ' both scaled by the case coefficient, e.g. N 10, arm 2, coefficient 1.5 gives mN
                ' 30.
                mN = CAR1_Tst_N * (ppM.x - ic_x) * CAS1_C_str_T(ic)
                mT = -CAR1_Tst_T * (ppM.y - ic_z) * CAS1_C_str_T(ic)

                mN_s = 0.0#
                mT_s = 0.0#

                ' The seismic extra is added only for a seismic case with global flag 15 set and a
                ' positive N; its vertical part takes its sign from CAS1_Ssm_SI_sg in the same way
                ' as cM_pp.
                If CAS1_Ssm_SI(ic) AndAlso g_dp.GetParGlo(0).ParBoolean(15) AndAlso CAR1_Tst_N > 0.0# Then

                    mN_sv = 0.0#
                    mN_sh = 0.0#

                    If CAS1_Ssm_SI_sg(ic) = 0 Then
                        mN_sv = -CAR1_Tst_N * (ppM.x - ic_x) * CAS1_C_str_T_sism(ic) * SSm1_kv
                    ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                        mN_sv = CAR1_Tst_N * (ppM.x - ic_x) * CAS1_C_str_T_sism(ic) * SSm1_kv
                    End If

                    ' The horizontal seismic part is built from N (not T) times kh and the
                    ' vertical arm.
                    mN_sh = -CAR1_Tst_N * (ppM.y - ic_z) * CAS1_C_str_T_sism(ic) * SSm1_kh

                    mN_s += mN_sv
                    ' The horizontal seismic part is stored in mT_s, so it follows the same sign
                    ' test as the T moment.
                    mT_s += mN_sh

                End If

                ' Each moment is routed by sign: positive values go to _am_s and the magnitude of
                ' non-positive values goes to _am_r, so both sums only grow; mN -15 adds 15 to
                ' _am_r, and zero adds nothing.
                If mN > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mN
                Else
                    RIS_ER_Mmom_am_r(ic) -= mN
                End If

                If mT > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mT
                Else
                    RIS_ER_Mmom_am_r(ic) -= mT
                End If


                If mN_s > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mN_s
                Else
                    RIS_ER_Mmom_am_r(ic) -= mN_s
                End If

                If mT_s > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mT_s
                Else
                    RIS_ER_Mmom_am_r(ic) -= mT_s
                End If


                ' The sign test for the concentrated moment is reversed: a negative M adds its
                ' magnitude to _am_s, and a zero or positive M adds to _am_r.
                If CAR1_Tst_M < 0.0# Then
                    RIS_ER_Mmom_am_s(ic) -= CAR1_Tst_M
                Else
                    RIS_ER_Mmom_am_r(ic) += CAR1_Tst_M
                End If


            End If


            ' Second road load: the same steps as the first block, using the _2 inputs and
            ' coefficients.
            If CAR1_Tst_2_si Then

                Dim mN, mT, mN_s, mT_s, mN_sv, mN_sh As Double

                mN = CAR1_Tst_2_N * (ppM.x - ic_x) * CAS1_C_str_2_T(ic)
                mT = -CAR1_Tst_2_T * (ppM.y - ic_z) * CAS1_C_str_2_T(ic)

                mN_s = 0.0#
                mT_s = 0.0#

                If CAS1_Ssm_SI(ic) AndAlso g_dp.GetParGlo(0).ParBoolean(15) AndAlso CAR1_Tst_2_N > 0.0# Then

                    mN_sv = 0.0#
                    mN_sh = 0.0#

                    If CAS1_Ssm_SI_sg(ic) = 0 Then
                        mN_sv = -CAR1_Tst_2_N * (ppM.x - ic_x) * CAS1_C_str_2_T_sism(ic) * SSm1_kv
                    ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                        mN_sv = CAR1_Tst_2_N * (ppM.x - ic_x) * CAS1_C_str_2_T_sism(ic) * SSm1_kv
                    End If

                    mN_sh = -CAR1_Tst_2_N * (ppM.y - ic_z) * CAS1_C_str_2_T_sism(ic) * SSm1_kh

                    mN_s += mN_sv
                    mT_s += mN_sh

                End If


                If mN > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mN
                Else
                    RIS_ER_Mmom_am_r(ic) -= mN
                End If

                If mT > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mT
                Else
                    RIS_ER_Mmom_am_r(ic) -= mT
                End If


                If mN_s > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mN_s
                Else
                    RIS_ER_Mmom_am_r(ic) -= mN_s
                End If

                If mT_s > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mT_s
                Else
                    RIS_ER_Mmom_am_r(ic) -= mT_s
                End If


                If CAR1_Tst_2_M < 0.0# Then
                    RIS_ER_Mmom_am_s(ic) -= CAR1_Tst_2_M
                Else
                    RIS_ER_Mmom_am_r(ic) += CAR1_Tst_2_M
                End If


            End If


            ' Third road load: the same steps, using the _3 inputs and coefficients.
            If CAR1_Tst_3_si Then

                Dim mN, mT, mN_s, mT_s, mN_sv, mN_sh As Double


                mN = CAR1_Tst_3_N * (ppM.x - ic_x) * CAS1_C_str_3_T(ic)
                mT = -CAR1_Tst_3_T * (ppM.y - ic_z) * CAS1_C_str_3_T(ic)

                mN_s = 0.0#
                mT_s = 0.0#

                If CAS1_Ssm_SI(ic) AndAlso g_dp.GetParGlo(0).ParBoolean(15) AndAlso CAR1_Tst_3_N > 0.0# Then

                    mN_sv = 0.0#
                    mN_sh = 0.0#

                    If CAS1_Ssm_SI_sg(ic) = 0 Then
                        mN_sv = -CAR1_Tst_3_N * (ppM.x - ic_x) * CAS1_C_str_3_T_sism(ic) * SSm1_kv
                    ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                        mN_sv = CAR1_Tst_3_N * (ppM.x - ic_x) * CAS1_C_str_3_T_sism(ic) * SSm1_kv
                    End If

                    mN_sh = -CAR1_Tst_3_N * (ppM.y - ic_z) * CAS1_C_str_3_T_sism(ic) * SSm1_kh

                    mN_s += mN_sv
                    mT_s += mN_sh

                End If

                If mN > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mN
                Else
                    RIS_ER_Mmom_am_r(ic) -= mN
                End If

                If mT > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mT
                Else
                    RIS_ER_Mmom_am_r(ic) -= mT
                End If


                If mN_s > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mN_s
                Else
                    RIS_ER_Mmom_am_r(ic) -= mN_s
                End If

                If mT_s > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mT_s
                Else
                    RIS_ER_Mmom_am_r(ic) -= mT_s
                End If


                If CAR1_Tst_3_M < 0.0# Then
                    RIS_ER_Mmom_am_s(ic) -= CAR1_Tst_3_M
                Else
                    RIS_ER_Mmom_am_r(ic) += CAR1_Tst_3_M
                End If


            End If

        End If


        ' CARICHI PUNTUALI SULLA STRUTTURA
        If CAR1_Spun_si Then


            Dim i_spun As Integer


            For i_spun = 0 To CAR1_Spun_num - 1

                ' Each point load has its own application point and its own coefficient
                ' CAS1_C_str_pun(ic, i_spun); the sign routing is the same as for the road loads.
                Dim pP As G2dPunto = CalcolaPuntoCaricoPuntualeStruttura(i_spun)
                Dim mN, mT, mN_s, mT_s, mN_sv, mN_sh As Double


                mN = CAR1_Spun_N(i_spun) * (pP.x - ic_x) * CAS1_C_str_pun(ic, i_spun)
                mT = -CAR1_Spun_T(i_spun) * (pP.y - ic_z) * CAS1_C_str_pun(ic, i_spun)

                mN_s = 0.0#
                mT_s = 0.0#

                If CAS1_Ssm_SI(ic) AndAlso g_dp.GetParGlo(0).ParBoolean(15) AndAlso CAR1_Spun_N(i_spun) > 0.0# Then

                    mN_sv = 0.0#
                    mN_sh = 0.0#

                    If CAS1_Ssm_SI_sg(ic) = 0 Then
                        mN_sv = -CAR1_Spun_N(i_spun) * (pP.x - ic_x) * CAS1_C_str_pun_sism(ic, i_spun) * SSm1_kv
                    ElseIf CAS1_Ssm_SI_sg(ic) = 1 Then
                        mN_sv = CAR1_Spun_N(i_spun) * (pP.x - ic_x) * CAS1_C_str_pun_sism(ic, i_spun) * SSm1_kv
                    End If

                    mN_sh = -CAR1_Spun_N(i_spun) * (pP.y - ic_z) * CAS1_C_str_pun_sism(ic, i_spun) * SSm1_kh

                    mN_s += mN_sv
                    mT_s += mN_sh

                End If


                If mN > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mN
                Else
                    RIS_ER_Mmom_am_r(ic) -= mN
                End If

                If mT > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mT
                Else
                    RIS_ER_Mmom_am_r(ic) -= mT
                End If


                If mN_s > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mN_s
                Else
                    RIS_ER_Mmom_am_r(ic) -= mN_s
                End If

                If mT_s > 0.0# Then
                    RIS_ER_Mmom_am_s(ic) += mT_s
                Else
                    RIS_ER_Mmom_am_r(ic) -= mT_s
                End If


                If CAR1_Spun_M(i_spun) < 0.0# Then
                    RIS_ER_Mmom_am_s(ic) -= CAR1_Spun_M(i_spun)
                Else
                    RIS_ER_Mmom_am_r(ic) += CAR1_Spun_M(i_spun)
                End If


            Next


        End If


        ' TIRANTI
        If g_dp.GetParGlo(0).ParIndiceStringa(6) <> 0 AndAlso ESG1_tirt_si Then


            Dim i_tirt As Integer


            For i_tirt = 0 To ESG1_tirt_num - 1


                ' Each anchor acts at its own height, with x taken from CalcolaXprfV at that
                ' height.
                Dim pt As New G2dPunto(CalcolaXprfV(ESG1_tirt_z(i_tirt)), ESG1_tirt_z(i_tirt))
                Dim tma, tX, tY As Double


                tma = 0.0#


                ' Mode 1 takes ESG1_tirt_PreT; mode 2 takes the smaller of RIS_Tir_tma and area
                ' times the Tmax chosen by the code in use. Both are scaled by ESG1_intmod_val /
                ' ESG1_tirt_dst_T, e.g. 100 * 1 / 2.5 = 40. Any other mode leaves tma at 0.
                If g_dp.GetParGlo(0).ParIndiceStringa(6) = 1 Then

                    tma = ESG1_tirt_PreT(i_tirt)
                    tma *= ESG1_intmod_val / ESG1_tirt_dst_T(i_tirt)

                ElseIf g_dp.GetParGlo(0).ParIndiceStringa(6) = 2 Then

                    Dim as_tmax As Double

                    as_tmax = 0.0#

                    If NOR_nor = NormativaUsata.EC Then
                        as_tmax = MAT1_EC_tirt_Tmax_usato
                    Else
                        as_tmax = MAT1_NTC_tirt_Tmax_usato
                    End If

                    tma = Math.Min(RIS_Tir_tma(i_tirt, ic), ESG1_tirt_Area(i_tirt) * as_tmax) * ESG1_intmod_val / ESG1_tirt_dst_T(i_tirt)

                End If


                ' The inclination is converted from degrees to radians. The sine part is
                ' multiplied by the horizontal arm and the cosine part by the vertical arm, so at
                ' 0 degrees tX is 0 and tY is tma times (pt.y - ic_z).
                tX = tma * Math.Sin(ESG1_tirt_incl(i_tirt) * Math.PI / 180.0#) * (pt.x - ic_x)
                tY = tma * Math.Cos(ESG1_tirt_incl(i_tirt) * Math.PI / 180.0#) * (pt.y - ic_z)


                ' Only positive products are added; negative anchor moments are dropped and
                ' nothing goes to the _r side.
                If tX > 0.0# Then RIS_ER_Mmom_an_s(ic) += tX
                If tY > 0.0# Then RIS_ER_Mmom_an_s(ic) += tY


            Next


        End If


        ' SPINTA SISMICA TERRENO
        RIS_ER_Mmom_st_s(ic) = RIS_FT_ppb_V(ic) * (cp2_cx(2, 0) - ic_x)


        ' ********************
        ' combinazioni stab rib
        RIS_ER_Mmom_s(ic) = RIS_ER_Mmom_pp_s(ic) + RIS_ER_Mmom_pt_s(ic) + RIS_ER_Mmom_am_s(ic) + RIS_ER_Mmom_an_s(ic) + RIS_ER_Mmom_st_s(ic)


        ' With anchors, the _r earth term is the horizontal force times the height, measured from
        ' ic_z, of a point between the base at row 2 and the upslope ground level.
        If ESG1_tirt_si Then


            Dim IIT1_opMon_pA2 As G2dPunto


            ' inizializzazione intersezione
            IIT1_opMon_pA2 = poldb_prfM.Vertice(0)


            ' ricerca intersezione livello campagna monte
            For i_fc = 0 To poldb_prfM.NumVertici - 2

                Dim pp1 As G2dPunto = poldb_prfM.Vertice(i_fc)
                Dim pp2 As G2dPunto = poldb_prfM.Vertice(i_fc + 1)
                Dim pItA As New G2dPunto
                Dim pItB As New G2dPunto

                ' A vertical ray is cast upward from the row-2 point, and the first segment whose
                ' intersection returns 1 is used.
                If G2d.IntersecaSegmentoRaggio(pp1, pp2, New G2dPunto(cp2_cx(2, 0), cp2_cz(2, 0)), G2dVettore.VersoreJy, pItA, pItB) = 1 Then

                    IIT1_opMon_pA2 = pItA
                    Exit For

                End If

            Next


            Dim t_s As Double


            t_s = 0.0#

            ' The point sits at 0.4 of the height in a seismic case and 0.33 otherwise; with a
            ' base at 0, ground at 6 and ic_z 0 this gives 2.4 or 1.98.
            If CAS1_Ssm_SI(ic) Then
                t_s = (cp2_cz(2, 0) + 0.4 * (IIT1_opMon_pA2.y - cp2_cz(2, 0))) - ic_z
            Else
                t_s = (cp2_cz(2, 0) + 0.33 * (IIT1_opMon_pA2.y - cp2_cz(2, 0))) - ic_z
            End If


            RIS_ER_Mmom_st_r(ic) = RIS_FT_ppb_H(ic) * t_s


        Else


            Dim cdf_r, f_r, b_fnd As Double


            ' Without anchors, a positive product of RIS_sol_fnd_daSupFnd_dist and
            ' RIS_sol_fnd_daSupFnd_N sets _st_r so that _am_r + _st_r later equals _s minus that
            ' product.
            cdf_r = RIS_sol_fnd_daSupFnd_dist(ic) * RIS_sol_fnd_daSupFnd_N(ic)


            If cdf_r > 0.0# Then

                RIS_ER_Mmom_st_r(ic) = RIS_ER_Mmom_s(ic) - RIS_ER_Mmom_am_r(ic) - cdf_r

            Else

                ' braccio spinta terreno
                b_fnd = ris_Z(0) - cp2_cz(2, 0)
                ' Otherwise the arm is ris_Z(0) minus two thirds of the height b_fnd, less ic_z;
                ' with ris_Z(0) 3, a base at 0 and ic_z 0, the arm is 3 - 2 = 1.
                RIS_ER_Mmom_st_r(ic) = RIS_FT_ppb_H(ic) * (ris_Z(0) - 2.0# * b_fnd / 3.0# - ic_z)

            End If


        End If


        ' combinazioni stab rib
        ' forza
        RIS_ER_Mmom_r(ic) = RIS_ER_Mmom_am_r(ic) + RIS_ER_Mmom_st_r(ic)


        ' non consento mai la trazione
        RIS_ER_Mmom_r(ic) = Math.Max(RIS_ER_Mmom_r(ic), 0.0#)


    End Sub

End Module
End Namespace

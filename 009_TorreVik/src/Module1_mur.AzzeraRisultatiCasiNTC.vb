' Clears the stored results for one load case and builds the default list of load cases under the
' NTC branch. AzzeraRisultati takes a case index ic and writes 0, String.Empty or G2dPunto.Zero
' into every slot of that case in the module-level RIS_/ris_ result arrays. ImpostaCasiDefault
' chooses between the EC and NTC builders from NOR_nor. ImpostaCasiDefaultNTC first fills the
' CAS1_C_* coefficient tables for 50 rows, then resets CAS1_num and appends cases one at a time
' through the ImpostaCaso* routines, so CAS1_num ends as the count of cases defined.
Option Explicit On

Imports MideVan
Imports System.Xml.Serialization
Imports TVDG
Imports System.Reflection
Imports Microsoft.Xna.Framework
Imports IS_Risorse.IS_Risorse.Coro
Imports Microsoft.Xna.Framework.Graphics
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.Xna.Framework.Input

Namespace TorreVik
Partial Module Module1_mur

    ''' <summary>
    ''' Resets every result slot of case ic. Only that case's column is touched; other cases keep
    ''' their values. The loop bounds are fixed (200, 250, 10, 20, 15, 150 and 500 entries), so each
    ''' array's position dimension must hold at least that many entries and ic must be a valid case
    ''' index. Otherwise an IndexOutOfRangeException stops the sub part-way and leaves the case only
    ''' partly cleared.
    ''' </summary>
    Sub AzzeraRisultati(ByVal ic As Integer)

        Dim i, j, k, l As Integer

        ' The elv and Ali per-position arrays all span positions 0 to 199, and ic is always their
        ' second index.
        For i = 0 To 199
            RIS_sol_elv_Nor(i, ic) = 0
            RIS_sol_elv_Mom(i, ic) = 0
            RIS_sol_elv_Tag(i, ic) = 0
        Next

        For i = 0 To 199
            RIS_sol_elv_SMomResPos(i, ic) = 0
            RIS_sol_elv_SMomResNeg(i, ic) = 0
            RIS_sol_elv_S_Mom_fs(i, ic) = 0
            RIS_sol_elv_STagRes(i, ic) = 0
            RIS_sol_elv_STagVrcd(i, ic) = 0
            RIS_sol_elv_STagVrsd(i, ic) = 0
            RIS_sol_elv_S_Tag_fs(i, ic) = 0
            RIS_sol_elv_STagInVrdi(i, ic) = 0
            RIS_sol_elv_S_TagIn_fs(i, ic) = 0
        Next

        For i = 0 To 199
            RIS_sol_elv_TensClsMax(i, ic) = 0
            RIS_sol_elv_TensCls_fs(i, ic) = 0
            RIS_sol_elv_TensAccMax(i, ic) = 0
            RIS_sol_elv_TensAcc_fs(i, ic) = 0
            RIS_sol_elv_Tens_AF_val(i, ic) = 0
            RIS_sol_elv_Tens_AF_fs(i, ic) = 0
        Next

        For i = 0 To 199

            RIS_sol_Ali_Ma_est(i, ic) = 0
            RIS_sol_Ali_Ma_int(i, ic) = 0
            RIS_sol_Ali_Mr_est(i, ic) = 0
            RIS_sol_Ali_Mr_int(i, ic) = 0
            RIS_sol_Ali_Mom_FS(i, ic) = 0
            RIS_sol_Ali_Tag_FS(i, ic) = 0
            RIS_sol_Ali_Tag_ag(i, ic) = 0
            RIS_sol_Ali_Tag_res(i, ic) = 0

        Next

        For i = 0 To 199
            RIS_sol_Ali_fv_ric(i, ic) = 0
            RIS_sol_Ali_fm_ric(i, ic) = 0
        Next

        For i = 0 To 199
            RIS_sol_Ali_TensClsMax(i, ic) = 0
            RIS_sol_Ali_TensCls_fs(i, ic) = 0
            RIS_sol_Ali_TensAccMax(i, ic) = 0
            RIS_sol_Ali_TensAcc_fs(i, ic) = 0
            RIS_sol_Ali_Tens_AF_val(i, ic) = 0
            RIS_sol_Ali_Tens_AF_fs(i, ic) = 0
        Next

        ' The mex arrays hold strings, so they are reset to String.Empty rather than to 0.
        For i = 0 To 199
            RIS_sol_elv_S_Tag_passo_(i, ic) = 0
            RIS_sol_elv_S_Tag_phiR_(i, ic) = 0
            RIS_sol_elv_mex(i, ic) = String.Empty
        Next

        ' The fnd arrays span 250 positions, 0 to 249, wider than the 200 used for the elv and Ali
        ' groups, so their loops use a separate bound.
        For i = 0 To 249
            RIS_sol_fnd_Nor(i, ic) = 0
            RIS_sol_fnd_Mom(i, ic) = 0
            RIS_sol_fnd_Tag(i, ic) = 0
            RIS_sol_fnd_Pre(i, ic) = 0
            RIS_sol_fnd_SottPre(i, ic) = 0
        Next
        ' These three hold one value per case rather than one per position, so they are cleared
        ' outside any loop.
        RIS_sol_fnd_daSupFnd_dist(ic) = 0
        RIS_sol_fnd_daSupFnd_H(ic) = 0
        RIS_sol_fnd_daSupFnd_N(ic) = 0

        For i = 0 To 249
            RIS_sol_fnd_SMomResPos(i, ic) = 0
            RIS_sol_fnd_SMomResNeg(i, ic) = 0
            RIS_sol_fnd_S_Mom_fs(i, ic) = 0
            RIS_sol_fnd_STagRes(i, ic) = 0
            RIS_sol_fnd_S_Tag_fs(i, ic) = 0
            RIS_sol_fnd_mex(i, ic) = String.Empty
        Next

        For i = 0 To 249
            RIS_sol_fnd_TensClsMax(i, ic) = 0
            RIS_sol_fnd_TensCls_fs(i, ic) = 0
            RIS_sol_fnd_TensAccMax(i, ic) = 0
            RIS_sol_fnd_TensAcc_fs(i, ic) = 0
            RIS_sol_fnd_Tens_AF_val(i, ic) = 0
            RIS_sol_fnd_Tens_AF_fs(i, ic) = 0
        Next

        '***** ris calcolo cedimenti
        RIS_def_Max(ic) = 0
        ' The def arrays also span 250 positions, matching the fnd groups; RIS_def_Max above is a
        ' single value per case.
        For i = 0 To 249
            RIS_def_Ver(i, ic) = 0
            RIS_def_Ori(i, ic) = 0
        Next

        ' Single values per case, cleared directly.
        RIS_ReazVert_F(ic) = 0
        RIS_ReazOriz_F(ic) = 0
        RIS_ReazVert_X(ic) = 0
        RIS_ReazOriz_Y(ic) = 0

        ' Only 10 entries per case for the Vin arrays.
        For i = 0 To 9
            RIS_Vin_reaz_h(i, ic) = 0
            RIS_Vin_reaz_m(i, ic) = 0
        Next

        ' The Tir and Pal groups each have 20 entries per case.
        For i = 0 To 19
            RIS_Tir_lef(i, ic) = 0
            RIS_Tir_tma(i, ic) = 0
            RIS_Tir_nor(i, ic) = 0
            RIS_Tir_ds(i, ic) = 0
            RIS_Tir_Qs(i, ic) = 0
        Next

        For i = 0 To 19
            RIS_Pal_N(i, ic) = 0
            RIS_Pal_M(i, ic) = 0
            RIS_Pal_T(i, ic) = 0
        Next

        For i = 0 To 199
            ris_FT_V(i, ic) = 0
            ris_FT_H(i, ic) = 0
        Next
        ' Point-valued arrays are reset to G2dPunto.Zero and their numeric companions to 0; the FM
        ' set spans 20 entries and the FC set 15.
        For i = 0 To 19
            ris_FM_P(i, ic) = G2dPunto.Zero
            ris_FM_V(i, ic) = 0
        Next
        For i = 0 To 14
            ris_FC_P(i, ic) = G2dPunto.Zero
            ris_FC_V(i, ic) = 0
        Next
        ' One point and three numbers per case for the FF group, so no loop is needed.
        ris_FF_P(ic) = G2dPunto.Zero
        ris_FF_V(ic) = 0
        ris_FF_X0(ic) = 0
        ris_FF_X1(ic) = 0

        RIS_FT_att_H(ic) = 0
        RIS_FT_att_V(ic) = 0
        RIS_FT_ppb_H(ic) = 0
        RIS_FT_ppb_V(ic) = 0

        ' The P arrays go back to the 200-position range.
        For i = 0 To 199
            ris_P_V(i, ic) = 0
            ris_P_H(i, ic) = 0
        Next
        '*** ris tas analitico
        RIS_D_Ma(ic) = 0
        RIS_D_Na(ic) = 0
        RIS_D_Ta(ic) = 0
        RIS_D_Mr(ic) = 0
        RIS_D_Nr(ic) = 0
        RIS_D_Tr(ic) = 0

        RIS_D_FS(ic) = 0

        RIS_Cp_QappD(ic) = 0
        RIS_Cp_QappND(ic) = 0
        RIS_Cp_QlimD(ic) = 0
        RIS_Cp_QlimND(ic) = 0
        RIS_Cp_BridD(ic) = 0
        RIS_Cp_BridND(ic) = 0
        RIS_Cp_NlimD(ic) = 0
        RIS_Cp_NlimND(ic) = 0
        RIS_Cp_Fs_d(ic) = 0
        RIS_Cp_Fs_nd(ic) = 0

        RIS_Cp_pal_NTot(ic) = 0
        RIS_Cp_pal_QcTot(ic) = 0
        RIS_Cp_pal_QtTot(ic) = 0
        ' In the RIS_Cp_pal_ arrays the case index ic comes first and the position i second, the
        ' reverse of the arrays above; swapping the order would clear the wrong cells or go out of
        ' range.
        For i = 0 To 19
            RIS_Cp_pal_Fsc(ic, i) = 0
            RIS_Cp_pal_Fst(ic, i) = 0
            RIS_Cp_pal_N(ic, i) = 0
            RIS_Cp_pal_Qc(ic, i) = 0
            RIS_Cp_pal_Qt(ic, i) = 0
            RIS_Cp_pal_Fstr(ic, i) = 0
            RIS_Cp_pal_T(ic, i) = 0
            RIS_Cp_pal_Tr(ic, i) = 0
        Next
        ' The fpp values are single per case, like the Cp and Sc totals around them.
        RIS_Cp_fpp_NTot(ic) = 0
        RIS_Cp_fpp_NlimD(ic) = 0
        RIS_Cp_fpp_NlimND(ic) = 0
        RIS_Cp_fpp_Fs_d(ic) = 0
        RIS_Cp_fpp_Fs_nd(ic) = 0

        RIS_Sc_VappD(ic) = 0
        RIS_Sc_VappND(ic) = 0
        RIS_Sc_VlimND(ic) = 0
        RIS_Sc_VlimD(ic) = 0
        RIS_Sc_Fs_d(ic) = 0
        RIS_Sc_Fs_nd(ic) = 0

        ' Per-case scalars of the ER block, cleared individually.
        RIS_ER_fs(ic) = 0
        RIS_ER_Mmom_pp_s(ic) = 0
        RIS_ER_Mmom_pt_s(ic) = 0
        RIS_ER_Mmom_am_s(ic) = 0
        RIS_ER_Mmom_am_r(ic) = 0
        RIS_ER_Mmom_an_s(ic) = 0
        RIS_ER_Mmom_st_s(ic) = 0
        RIS_ER_Mmom_st_r(ic) = 0

        RIS_ER_Mmom_s(ic) = 0
        RIS_ER_Mmom_r(ic) = 0

        ' The Sp arrays also put ic first; FsCen spans 150 positions and spcx/spcz span 500.
        For i = 0 To 149
            RIS_Sp_FsCen(ic, i) = 0
        Next
        RIS_Sp_Ic(ic) = 0
        RIS_Sp_Mc(ic) = 0
        RIS_Sp_spnpt(ic) = 0
        For i = 0 To 499
            RIS_Sp_spcx(ic, i) = 0
            RIS_Sp_spcz(ic, i) = 0
        Next

    End Sub

    ''' <summary>
    ''' Only NormativaUsata.EC goes to the EC builder; every other value of NOR_nor, NTC included,
    ''' uses the NTC builder.
    ''' </summary>
    Sub ImpostaCasiDefault()
        If NOR_nor = NormativaUsata.EC Then
            ImpostaCasiDefaultEC()
        Else
            ImpostaCasiDefaultNTC()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the default case list from scratch. It reads NOR_NTC_appro, the seismic flags
    ''' SSM1_Si, SSm1_kv and SSm1_kv_sg, STB1_Ctr_num, two g_dp.ParGlo(0) flags, the count of
    ''' eccezionale loads and ESG1_tipo. Each ImpostaCaso* call receives a short code and a longer
    ''' description, both given in Italian and English to lin_txt_ with g_dp.CodiceLingua.
    ''' </summary>
    Sub ImpostaCasiDefaultNTC()

        Dim i, j As Integer

        ' Fills 50 rows of coefficients. The ter_nas, ter_pun and str_nas tables have 20 columns
        ' and str_pun has 40. Each non-seismic table gets 1 and its _sism companion gets 0.3; the
        ' str_T and str_2_T tables hold one value per row.
        For i = 0 To 49
            For j = 0 To 19
                CAS1_C_ter_nas(i, j) = 1
                CAS1_C_ter_nas_sism(i, j) = 0.3
            Next
            For j = 0 To 19
                CAS1_C_ter_pun(i, j) = 1
                CAS1_C_ter_pun_sism(i, j) = 0.3
            Next
            For j = 0 To 19
                CAS1_C_str_nas(i, j) = 1
                CAS1_C_str_nas_sism(i, j) = 0.3
            Next
            For j = 0 To 39
                CAS1_C_str_pun(i, j) = 1
                CAS1_C_str_pun_sism(i, j) = 0.3
            Next
            CAS1_C_str_T(i) = 1
            CAS1_C_str_T_sism(i) = 0.3
            CAS1_C_str_2_T(i) = 1
            CAS1_C_str_2_T_sism(i) = 0.3
            CAS1_C_str_2_T(i) = 1
            CAS1_C_str_2_T_sism(i) = 0.3
        Next

        ' Setting CAS1_num to zero discards earlier cases. Each case below increments CAS1_num
        ' first and then passes CAS1_num - 1, so cases fill slots 0, 1, 2 and so on in call order,
        ' and CAS1_num ends equal to the number added.
        CAS1_num = 0

        ' If NOR_NTC_appro matches neither approach, no SLU cases are created, and only the three
        ' SLE cases at the end may be added.
        Select Case NOR_NTC_appro
            Case ApprocciNTC.approccio1
                CAS1_num += 1
                ' Approach 1 always creates the STR, GEO and EQU cases in that order, taking slots
                ' 0, 1 and 2.
                ImpostaCasoSluA1(CAS1_num - 1, "STR", lin_txt_("SLU_Str (appr.1;comb.1)", "ULS_Str (appr.1;comb.1)", g_dp.CodiceLingua), NormativaUsata.NTC)
                CAS1_num += 1
                ImpostaCasoSluA2(CAS1_num - 1, "GEO", lin_txt_("SLU_Geo (appr.1;comb.2)", "ULS_Geo (appr.1;comb.2)", g_dp.CodiceLingua), NormativaUsata.NTC)
                CAS1_num += 1
                ImpostaCasoSluEqu(CAS1_num - 1, "EQU", lin_txt_("SLU_Equ (per equilibrio)", "ULS_Equ (for equilibrium)", g_dp.CodiceLingua), NormativaUsata.NTC)

                ' With seismic input on, the last argument picks the variant. It is 2 when both
                ' SSm1_kv and SSm1_kv_sg are zero, 0 for the _SU set otherwise, and 1 for the _GIU
                ' set when either value is positive. Example: kv = 0.1 and kv_sg = 0 add the _SU
                ' trio and then the _GIU trio, six cases; with both at zero only the plain trio is
                ' added.
                If SSM1_Si Then
                    If SSm1_kv = 0 AndAlso SSm1_kv_sg = 0 Then
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU, lin_txt_("STR_SISMA", "STR_SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma (appr.1;comb.1)", "ULS_Str_Seimsic (appr.1;comb.1)", g_dp.CodiceLingua), 2, NormativaUsata.NTC)
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_GEO, lin_txt_("GEO_SISMA", "GEO_SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Sisma (appr.1;comb.2)", "ULS_Geo_Seismic (appr.1;comb.2)", g_dp.CodiceLingua), 2, NormativaUsata.NTC)
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_EQU, lin_txt_("EQU_SISMA", "EQU_SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma (per equilibrio)", "ULS_Equ_Seismic (for equilibrium)", g_dp.CodiceLingua), 2, NormativaUsata.NTC)
                    Else
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU, lin_txt_("STR_SISMA_SU", "STR_SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma_Su (appr.1;comb.1)", "ULS_Str_Seismic_Up (appr.1;comb.1)", g_dp.CodiceLingua), 0, NormativaUsata.NTC)
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_GEO, lin_txt_("GEO_SISMA_SU", "GEO_SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Sisma_Su (appr.1;comb.2)", "ULS_Geo_Seismic_Up (appr.1;comb.2)", g_dp.CodiceLingua), 0, NormativaUsata.NTC)
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_EQU, lin_txt_("EQU_SISMA_SU", "EQU_SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma_Su (per equilibrio)", "ULS_Equ_Seismic_Up (for equilibrium)", g_dp.CodiceLingua), 0, NormativaUsata.NTC)
                    End If
                    ' This test is not the exact complement of the one above. If one value is
                    ' negative and the other is not positive, the _SU trio is added but no _GIU
                    ' trio.
                    If SSm1_kv > 0 OrElse SSm1_kv_sg > 0 Then
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU, lin_txt_("STR_SISMA_GIU", "STR_SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma_Giu (appr.1;comb.1)", "ULS_Str_Seismic_Down (appr.1;comb.1)", g_dp.CodiceLingua), 1, NormativaUsata.NTC)
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_GEO, lin_txt_("GEO_SISMA_GIU", "GEO_SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Sisma_Giu (appr.1;comb.2)", "ULS_Geo_Seismic_Down (appr.1;comb.2)", g_dp.CodiceLingua), 1, NormativaUsata.NTC)
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_EQU, lin_txt_("EQU_SISMA_GIU", "EQU_SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma_Giu (per equilibrio)", "ULS_Equ_Seismic_Down (for equilibrium)", g_dp.CodiceLingua), 1, NormativaUsata.NTC)
                    End If
                End If

                ' The three accidental cases are added only when at least one load of type
                ' eccezionale exists.
                If NumeroCarichiTipo(Tipo_CarT.eccezionale) > 0 Then
                    CAS1_num += 1
                    ImpostaCasoSluEccezionale(CAS1_num - 1, tipo_cas.SLU, lin_txt_("STR_ECCEZIONALE", "STR_ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Str_Eccezionale (appr.1;comb.1)", "ULS_Str_Accidental (appr.1;comb.1)", g_dp.CodiceLingua), NormativaUsata.NTC)
                    CAS1_num += 1
                    ImpostaCasoSluEccezionale(CAS1_num - 1, tipo_cas.SLU_GEO, lin_txt_("GEO_ECCEZIONALE", "GEO_ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Eccezionale (appr.1;comb.2)", "ULS_Geo_Accidental (appr.1;comb.2)", g_dp.CodiceLingua), NormativaUsata.NTC)
                    CAS1_num += 1
                    ImpostaCasoSluEccezionale(CAS1_num - 1, tipo_cas.SLU_EQU, lin_txt_("EQU_ECCEZIONALE", "EQU_ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Eccezionale (per equilibrio)", "ULS_Equ_Accidental (for equilibrium)", g_dp.CodiceLingua), NormativaUsata.NTC)
                End If

            ' Approach 2 always adds STR and EQU. The static GEO case is added only when
            ' STB1_Ctr_num > 0 or ParBoolean(6) is set, so GEO may be absent and EQU then takes
            ' slot 1 instead of 2.
            Case ApprocciNTC.approccio2
                CAS1_num += 1
                ImpostaCasoSluA1(CAS1_num - 1, "STR", lin_txt_("SLU_Str (appr.2)", "ULS_Str (appr.2)", g_dp.CodiceLingua), NormativaUsata.NTC)
                If STB1_Ctr_num > 0 OrElse g_dp.ParGlo(0).ParBoolean(6) Then
                    CAS1_num += 1
                    ImpostaCasoSluA2(CAS1_num - 1, "GEO", lin_txt_("SLU_Geo (appr.2)", "ULS_Geo (appr.2)", g_dp.CodiceLingua), NormativaUsata.NTC)
                End If
                CAS1_num += 1
                ImpostaCasoSluEqu(CAS1_num - 1, "EQU", lin_txt_("SLU_Equ (per equilibrio)", "ULS_Equ (for equilibrium)", g_dp.CodiceLingua), NormativaUsata.NTC)

                If SSM1_Si Then
                    If SSm1_kv = 0 AndAlso SSm1_kv_sg = 0 Then
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU, lin_txt_("STR_SISMA", "STR_SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma (appr.2)", "ULS_Str_Seismic (appr.2)", g_dp.CodiceLingua), 2, NormativaUsata.NTC)
                        ' The seismic and accidental GEO cases in approach 2 are gated by
                        ' ParBoolean(5), a different flag from the ParBoolean(6) used for the
                        ' static GEO case, so static and seismic GEO can be present independently.
                        If STB1_Ctr_num > 0 OrElse g_dp.ParGlo(0).ParBoolean(5) Then
                            CAS1_num += 1
                            ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_GEO, lin_txt_("GEO_SISMA", "GEO_SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Sisma (appr.2)", "ULS_Geo_Seismic (appr.2)", g_dp.CodiceLingua), 2, NormativaUsata.NTC)
                        End If
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_EQU, lin_txt_("EQU_SISMA", "EQU_SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma (per equilibrio)", "ULS_Equ_Seismic (for equilibrium)", g_dp.CodiceLingua), 2, NormativaUsata.NTC)
                    Else
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU, lin_txt_("STR_SISMA_SU", "STR_SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma_Su (appr.2)", "ULS_Str_Seismic_Up (appr.2)", g_dp.CodiceLingua), 0, NormativaUsata.NTC)
                        If STB1_Ctr_num > 0 OrElse g_dp.ParGlo(0).ParBoolean(5) Then
                            CAS1_num += 1
                            ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_GEO, lin_txt_("GEO_SISMA_SU", "GEO_SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Sisma_Su (appr.2)", "ULS_Geo_Seismic_Up (appr.2)", g_dp.CodiceLingua), 0, NormativaUsata.NTC)
                        End If
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_EQU, lin_txt_("EQU_SISMA_SU", "EQU_SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma_Su (per equilibrio)", "ULS_Equ_Seismic_Up (for equilibrium)", g_dp.CodiceLingua), 0, NormativaUsata.NTC)
                    End If
                    If SSm1_kv > 0 OrElse SSm1_kv_sg > 0 Then
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU, lin_txt_("STR_SISMA_GIU", "STR_SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma_Giu (appr.2)", "ULS_Str_Seismic_Down (appr.2)", g_dp.CodiceLingua), 1, NormativaUsata.NTC)
                        If STB1_Ctr_num > 0 OrElse g_dp.ParGlo(0).ParBoolean(5) Then
                            CAS1_num += 1
                            ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_GEO, lin_txt_("GEO_SISMA_GIU", "GEO_SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Sisma_Giu (appr.2)", "ULS_Geo_Seismic_Down (appr.2)", g_dp.CodiceLingua), 1, NormativaUsata.NTC)
                        End If
                        CAS1_num += 1
                        ImpostaCasoSluSisma(CAS1_num - 1, tipo_cas.SLU_EQU, lin_txt_("EQU_SISMA_GIU", "EQU_SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma_Giu (per equilibrio)", "ULS_Equ_Seismic_Down (for equilibrium)", g_dp.CodiceLingua), 1, NormativaUsata.NTC)
                    End If
                End If

                ' Worked example for approach 2: STB1_Ctr_num = 0 with both flags false, seismic
                ' on with both kv values zero, no accidental load and ESG1_tipo = a_ca. That gives
                ' STR, EQU, STR_SISMA, EQU_SISMA and then the three SLE cases, seven in all in
                ' slots 0 to 6.
                If NumeroCarichiTipo(Tipo_CarT.eccezionale) > 0 Then
                    CAS1_num += 1
                    ImpostaCasoSluEccezionale(CAS1_num - 1, tipo_cas.SLU, lin_txt_("STR_ECCEZIONALE", "STR_ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Str_Eccezionale (appr.2)", "ULS_Str_Accidental (appr.2)", g_dp.CodiceLingua), NormativaUsata.NTC)
                    If STB1_Ctr_num > 0 OrElse g_dp.ParGlo(0).ParBoolean(5) Then
                        CAS1_num += 1
                        ImpostaCasoSluEccezionale(CAS1_num - 1, tipo_cas.SLU_GEO, lin_txt_("GEO_ECCEZIONALE", "GEO_ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Eccezionale (appr.2)", "ULS_Geo_Accidental (appr.2)", g_dp.CodiceLingua), NormativaUsata.NTC)
                    End If
                    CAS1_num += 1
                    ImpostaCasoSluEccezionale(CAS1_num - 1, tipo_cas.SLU_EQU, lin_txt_("EQU_ECCEZIONALE", "EQU_ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Eccezionale (per equilibrio)", "ULS_Equ_Accidental (for equilibrium)", g_dp.CodiceLingua), NormativaUsata.NTC)
                End If
        End Select

        ' The three SLE combinations are added only for ESG1_tipo = Tipo_Muro.a_ca, after all SLU
        ' cases. Worked count for approach 1 with seismic input, kv > 0, an eccezionale load and
        ' a_ca: 3 static + 6 seismic + 3 accidental + 3 SLE = 15 cases, in slots 0 to 14.
        If ESG1_tipo = Tipo_Muro.a_ca Then
            CAS1_num += 1
            ImpostaCasoSleCaratteristica(CAS1_num - 1, lin_txt_("RARA", "SLS_CHAR", g_dp.CodiceLingua), lin_txt_("Combinazione caratteristica (rara) - SLE", "Characteristic combination - SLS", g_dp.CodiceLingua), NormativaUsata.NTC)
            CAS1_num += 1
            ImpostaCasoSleFreq(CAS1_num - 1, lin_txt_("FREQ.", "SLS_FREQ", g_dp.CodiceLingua), lin_txt_("Combinazione frequente - SLE", "Frequent combination - SLS", g_dp.CodiceLingua), NormativaUsata.NTC)
            CAS1_num += 1
            ImpostaCasoSleQuPerm(CAS1_num - 1, lin_txt_("Q.PERM.", "SLS_QPER", g_dp.CodiceLingua), lin_txt_("Combinazione quasi permanente - SLE", "Quasi-permanent combination - SLS", g_dp.CodiceLingua), NormativaUsata.NTC)
        End If

    End Sub

End Module
End Namespace

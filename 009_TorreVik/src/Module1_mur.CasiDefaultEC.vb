' Resets the partial-coefficient arrays and then rebuilds the list of default load cases from
' scratch. CAS1_num is the running counter: before each case is added it is incremented, and
' CAS1_num - 1 is passed as the zero-based slot to the matching Imposta routine. The cases
' produced depend on NOR_EC_appro, SSM1_Si, the vertical seismic coefficients SSm1_kv and
' SSm1_kv_sg, whether any exceptional loads exist, and ESG1_tipo. Each label is an Italian/English
' pair, and lin_txt_ picks one using g_dp.CodiceLingua.
Imports System.Math
Imports MideVan
Namespace TorreVik
Partial Module Module1_mur

    ''' <summary>
    ''' Reads only module-level state and writes its results into the shared CAS1_* arrays and
    ''' CAS1_num, so callers see the new case list directly in those globals.
    ''' </summary>
    Public Sub ImpostaCasiDefaultEC()

        '---------------------------------------------------------------
        'questa subroutine imposta i valori dei coefficienti parziali
        'e i casi di carico di default secondo la normativa EC
        '---------------------------------------------------------------
        '---------nas
        Dim i As Integer
        Dim k As Integer
        ' The outer index covers 50 rows, and the inner ranges differ per array (20 or 40
        ' columns), so each array must be dimensioned at least that large or the loop throws
        ' IndexOutOfRangeException.
        For i = 0 To 49
            For k = 0 To 19
                ' Each coefficient has a plain and a _sism twin: ordinary combinations start at
                ' 1.0 and the seismic counterpart at 0.3, for every row and column touched here.
                CAS1_C_ter_nas(i, k) = 1.0#
                CAS1_C_ter_nas_sism(i, k) = 0.3
            Next
            '---------alfa
            For k = 0 To 19
                CAS1_C_ter_pun(i, k) = 1.0#
                CAS1_C_ter_pun_sism(i, k) = 0.3
            Next
            '---------nas
            For k = 0 To 19
                CAS1_C_str_nas(i, k) = 1.0#
                CAS1_C_str_nas_sism(i, k) = 0.3
            Next
            '---------alfa
            For k = 0 To 39
                ' This pair runs k to 39, so it fills 40 columns per row, twice as many as the
                ' other two-dimensional arrays above.
                CAS1_C_str_pun(i, k) = 1.0#
                CAS1_C_str_pun_sism(i, k) = 0.3
            Next
            '--------delta
            CAS1_C_str_T(i) = 1.0#
            CAS1_C_str_T_sism(i) = 0.3
            '--------delta
            CAS1_C_str_2_T(i) = 1.0#
            CAS1_C_str_2_T_sism(i) = 0.3
            '--------delta
            CAS1_C_str_2_T(i) = 1.0#
            CAS1_C_str_2_T_sism(i) = 0.3
        Next
        ' Resetting the counter means the first case written below lands in slot 0 and earlier
        ' entries are overwritten in order.
        CAS1_num = 0
        ' If NOR_EC_appro matches none of the three approaches, no ultimate-limit-state cases are
        ' added and only the serviceability block at the end can add cases.
        If NOR_EC_appro = ApprocciEC.approccio1 Then
            '------------SLU
            CAS1_num = CAS1_num + 1
            ' Increment-then-subtract gives slots 0, 1 and 2 to the A1, A2 and EQU cases of
            ' approach 1.
            ImpostaCasoSluA1(CAS1_num - 1, "A1", lin_txt_("SLU_Str (appr.1;comb.1)", "ULS_Str (appr.1;comb.1)", g_dp.CodiceLingua), NormativaUsata.EC)
            CAS1_num = CAS1_num + 1
            ImpostaCasoSluA2(CAS1_num - 1, "A2", lin_txt_("SLU_Geo (appr.1;comb.2)", "ULS_Geo (appr.1;comb.2)", g_dp.CodiceLingua), NormativaUsata.EC)
            CAS1_num = CAS1_num + 1
            ImpostaCasoSluEqu(CAS1_num - 1, "EQU", lin_txt_("SLU_Equ (per equilibrio)", "ULS_Equ (for equilibrium)", g_dp.CodiceLingua), NormativaUsata.EC)
            'Caso Stato limite sismico
            If SSM1_Si Then
                ' With both vertical coefficients at exactly zero, one set of seismic cases (mode
                ' 2) is built; otherwise an upward set (mode 0) is built here and, if either
                ' coefficient is positive, a downward set (mode 1) follows below. Example with
                ' approach 1 and SSm1_kv = 0.1: 3 base + 3 up + 3 down = 9 ultimate cases, against
                ' 3 + 3 = 6 when both are zero.
                If SSm1_kv = 0.0# AndAlso SSm1_kv_sg = 0.0# Then
                    CAS1_num = CAS1_num + 1
                    ' The integer argument 2, 0 or 1 goes with the label family SISMA, SISMA_SU or
                    ' SISMA_GIU, and the tipo_cas value selects the structural, geotechnical or
                    ' equilibrium variant.
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("SISMA", "SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma (appr.1;comb.1)", "ULS_Str_Seimsic (appr.1;comb.1)", g_dp.CodiceLingua), 2, NormativaUsata.EC)
                    CAS1_num = CAS1_num + 1
                    'Caso Stato limite sismico
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_GEO, lin_txt_("SISMA", "SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Sisma (appr.1;comb.2)", "ULS_Geo_Seismic (appr.1;comb.2)", g_dp.CodiceLingua), 2, NormativaUsata.EC)
                    CAS1_num = CAS1_num + 1
                    'Caso Stato limite sismico
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("SISMA", "SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma (per equilibrio)", "ULS_Equ_Seismic (for equilibrium)", g_dp.CodiceLingua), 2, NormativaUsata.EC)
                Else
                    CAS1_num = CAS1_num + 1
                    'Caso Stato limite sismico
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("SISMA_SU", "SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma_Su (appr.1;comb.1)", "ULS_Str_Seismic_Up (appr.1;comb.1)", g_dp.CodiceLingua), 0, NormativaUsata.EC)


                    CAS1_num = CAS1_num + 1
                    'Caso Stato limite sismico
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_GEO, lin_txt_("SISMA_SU", "SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Sisma_Su (appr.1;comb.2)", "ULS_Geo_Seismic_Up (appr.1;comb.2)", g_dp.CodiceLingua), 0, NormativaUsata.EC)


                    CAS1_num = CAS1_num + 1
                    'Caso Stato limite sismico
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("SISMA_SU", "SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma_Su (per equilibrio)", "ULS_Equ_Seismic_Up (for equilibrium)", g_dp.CodiceLingua), 0, NormativaUsata.EC)
                End If
                ' This test is separate from the If/Else above. When a coefficient is nonzero but
                ' neither is positive, only the upward set is created and no downward set is
                ' added.
                If SSm1_kv > 0.0# OrElse SSm1_kv_sg > 0.0# Then

                    CAS1_num = CAS1_num + 1
                    'Caso Stato limite sismico
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("SISMA_GIU", "SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma_Giu (appr.1;comb.1)", "ULS_Str_Seismic_Down (appr.1;comb.1)", g_dp.CodiceLingua), 1, NormativaUsata.EC)


                    CAS1_num = CAS1_num + 1
                    'Caso Stato limite sismico
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_GEO, lin_txt_("SISMA_GIU", "SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Sisma_Giu (appr.1;comb.2)", "ULS_Geo_Seismic_Down (appr.1;comb.2)", g_dp.CodiceLingua), 1, NormativaUsata.EC)


                    CAS1_num = CAS1_num + 1
                    'Caso Stato limite sismico
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("SISMA_GIU", "SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma_Giu (per equilibrio)", "ULS_Equ_Seismic_Down (for equilibrium)", g_dp.CodiceLingua), 1, NormativaUsata.EC)
                End If
            End If
            'Caso Stato limite eccezionale
            If NumeroCarichiTipo(Tipo_CarT.eccezionale) > 0 Then
                ' Exceptional cases are created only when at least one load of type eccezionale
                ' exists; with none, the counter is left unchanged.
                CAS1_num = CAS1_num + 1
                ImpostaCasoSluEccezionale(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("ECCEZIONALE", "ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Str_Eccezionale (appr.1;comb.1)", "ULS_Str_Accidental (appr.1;comb.1)", g_dp.CodiceLingua), NormativaUsata.EC)
                CAS1_num = CAS1_num + 1
                ImpostaCasoSluEccezionale(CAS1_num - 1, Module1_mur.tipo_cas.SLU_GEO, lin_txt_("ECCEZIONALE", "ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Geo_Eccezionale (appr.1;comb.2)", "ULS_Geo_Accidental (appr.1;comb.2)", g_dp.CodiceLingua), NormativaUsata.EC)
                CAS1_num = CAS1_num + 1
                ImpostaCasoSluEccezionale(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("ECCEZIONALE", "ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Eccezionale (per equilibrio)", "ULS_Equ_Accidental (for equilibrium)", g_dp.CodiceLingua), NormativaUsata.EC)
            End If
        ElseIf NOR_EC_appro = ApprocciEC.approccio2 Then
            'Caso Stato limite ultimo in combinazione
            CAS1_num = CAS1_num + 1
            ' Approach 2 has no separate A2 geotechnical case, so each group here adds two cases
            ' (structural and equilibrium) instead of three.
            ImpostaCasoSluA1(CAS1_num - 1, "A1", lin_txt_("SLU_Str (appr.2)", "ULS_Str (appr.2)", g_dp.CodiceLingua), NormativaUsata.EC)
            CAS1_num = CAS1_num + 1
            ImpostaCasoSluEqu(CAS1_num - 1, "EQU", lin_txt_("SLU_Equ (per equilibrio)", "ULS_Equ (for equilibrium)", g_dp.CodiceLingua), NormativaUsata.EC)
            'Caso Stato limite sismico
            If SSM1_Si Then
                'Caso Stato limite SLU
                If SSm1_kv = 0.0# AndAlso SSm1_kv_sg = 0.0# Then
                    ' Same branching as approach 1, but each branch adds two seismic cases:
                    ' structural and equilibrium.
                    CAS1_num = CAS1_num + 1
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("SISMA", "SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma (appr.2)", "ULS_Str_Seismic (appr.2", g_dp.CodiceLingua), 2, NormativaUsata.EC)
                    CAS1_num = CAS1_num + 1
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("SISMA", "SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma (per equilibrio)", "ULS_Equ_Seismic (for equilibrium)", g_dp.CodiceLingua), 2, NormativaUsata.EC)
                Else
                    CAS1_num = CAS1_num + 1
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("SISMA_SU", "SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma_Su (appr.2)", "ULS_Str_Seismic_Up (appr.2)", g_dp.CodiceLingua), 0, NormativaUsata.EC)
                    CAS1_num = CAS1_num + 1
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("SISMA_SU", "SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma_Su (per equilibrio)", "ULS_Equ_Seismic_Up (for equilibrium)", g_dp.CodiceLingua), 0, NormativaUsata.EC)
                End If
                ' As in approach 1, this is evaluated independently of the preceding If/Else and
                ' adds the downward pair only for a positive coefficient.
                If SSm1_kv > 0.0# OrElse SSm1_kv_sg > 0.0# Then
                    'Caso Stato limite SLU
                    CAS1_num = CAS1_num + 1
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("SISMA_GIU", "SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma_Giu (appr.2)", "ULS_Str_Seismic_Down (appr.2)", g_dp.CodiceLingua), 1, NormativaUsata.EC)
                    'Caso Stato limite in equilibrio limite sismico
                    CAS1_num = CAS1_num + 1
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("SISMA_GIU", "SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma_Giu (per equilibrio)", "ULS_Equ_Seismic_Down (for equilibrium)", g_dp.CodiceLingua), 1, NormativaUsata.EC)
                End If
            End If
            'Caso Stato limite ultimo eccezionale
            If NumeroCarichiTipo(Module1_mur.Tipo_CarT.eccezionale) > 0 Then
                CAS1_num = CAS1_num + 1
                ' In this approach the English short labels separate STR_ACCIDENTAL from
                ' EQU_ACCIDENTAL, whereas approach 1 uses ACCIDENTAL for all three exceptional
                ' cases.
                ImpostaCasoSluEccezionale(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("ECCEZIONALE", "STR_ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Str_Eccezionale (appr.2)", "ULS_Str_Accidental (appr.2)", g_dp.CodiceLingua), NormativaUsata.EC)
                CAS1_num = CAS1_num + 1
                ImpostaCasoSluEccezionale(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("ECCEZIONALE", "EQU_ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Eccezionale (per equilibrio)", "ULS_Equ_Accidental (for equilibrium)", g_dp.CodiceLingua), NormativaUsata.EC)
            End If
        ElseIf NOR_EC_appro = ApprocciEC.approccio3 Then
            '-------------------------------------------------------------------------------
            'approccio 3
            'Caso Stato limite ultimo 
            CAS1_num = CAS1_num + 1
            ' Approach 3 builds one combined case through ImpostaCasoSluA1A2 with the single key
            ' "A1 A2", followed by the equilibrium case.
            ImpostaCasoSluA1A2(CAS1_num - 1, "A1 A2", lin_txt_("SLU_Str_Geo (appr.3)", "ULS_Str (appr.3)", g_dp.CodiceLingua), NormativaUsata.EC)
            'Caso Stato limite in equilibrio
            CAS1_num = CAS1_num + 1
            ImpostaCasoSluEqu(CAS1_num - 1, "EQU", lin_txt_("SLU_Equ (per equilibrio)", "ULS_Equ (for equilibrium)", g_dp.CodiceLingua), NormativaUsata.EC)
            'Caso Stato limite sismico
            If SSM1_Si Then
                'Caso Stato limite SLU
                If SSm1_kv = 0.0# AndAlso SSm1_kv_sg = 0.0# Then
                    CAS1_num = CAS1_num + 1
                    ' Seismic handling mirrors approach 2: two cases per vertical-direction set,
                    ' structural and equilibrium only.
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("SISMA", "SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma (appr.3)", "ULS_Str_Seismic (appr.3", g_dp.CodiceLingua), 2, NormativaUsata.EC)
                    CAS1_num = CAS1_num + 1
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("SISMA", "SEISM", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma (per equilibrio)", "ULS_Equ_Seismic (for equilibrium)", g_dp.CodiceLingua), 2, NormativaUsata.EC)
                Else
                    CAS1_num = CAS1_num + 1
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("SISMA_SU", "SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma_Su (appr.3)", "ULS_Str_Seismic_Up (appr.3)", g_dp.CodiceLingua), 0, NormativaUsata.EC)
                    CAS1_num = CAS1_num + 1
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("SISMA_SU", "SEISM_UP", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma_Su (per equilibrio)", "ULS_Equ_Seismic_Up (for equilibrium)", g_dp.CodiceLingua), 0, NormativaUsata.EC)
                End If
                ' The downward pair depends only on a positive coefficient, independently of the
                ' branch just taken.
                If SSm1_kv > 0.0# OrElse SSm1_kv_sg > 0.0# Then
                    'Caso Stato limite SLU
                    CAS1_num = CAS1_num + 1
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("SISMA_GIU", "SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Str_Sisma_Giu (appr.3)", "ULS_Str_Seismic_Down (appr.3)", g_dp.CodiceLingua), 1, NormativaUsata.EC)
                    'Caso Stato limite in equilibrio limite sismico
                    CAS1_num = CAS1_num + 1
                    ImpostaCasoSluSisma(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("SISMA_GIU", "SEISM_DOWN", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Sisma_Giu (per equilibrio)", "ULS_Equ_Seismic_Down (for equilibrium)", g_dp.CodiceLingua), 1, NormativaUsata.EC)
                End If
            End If
            'Caso Stato limite ultimo eccezionale
            If NumeroCarichiTipo(Module1_mur.Tipo_CarT.eccezionale) > 0 Then
                CAS1_num = CAS1_num + 1
                ' Exceptional cases for approach 3 repeat the approach 2 pattern, structural then
                ' equilibrium, and only when exceptional loads are present.
                ImpostaCasoSluEccezionale(CAS1_num - 1, Module1_mur.tipo_cas.SLU, lin_txt_("ECCEZIONALE", "STR_ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Str_Eccezionale (appr.3)", "ULS_Str_Accidental (appr.3)", g_dp.CodiceLingua), NormativaUsata.EC)
                CAS1_num = CAS1_num + 1
                ImpostaCasoSluEccezionale(CAS1_num - 1, Module1_mur.tipo_cas.SLU_EQU, lin_txt_("ECCEZIONALE", "EQU_ACCIDENTAL", g_dp.CodiceLingua), lin_txt_("SLU_Equ_Eccezionale (per equilibrio)", "ULS_Equ_Accidental (for equilibrium)", g_dp.CodiceLingua), NormativaUsata.EC)
            End If
        End If
        '------------------------------------------------------------------
        If ESG1_tipo = Tipo_Muro.a_ca Then
            'Caso Stato limite di esercizio
            CAS1_num = CAS1_num + 1
            ' Serviceability cases are added only when ESG1_tipo is Tipo_Muro.a_ca and always
            ' after all ultimate cases, so their slots follow them. Example: approach 2 with no
            ' seismic and no exceptional loads uses slots 0–1 for ultimate cases and 2–4 for these
            ' three, leaving CAS1_num = 5.
            ImpostaCasoSleCaratteristica(CAS1_num - 1, lin_txt_("RARA", "SLS_CHAR", g_dp.CodiceLingua), lin_txt_("Combinazione caratteristica (rara) - SLE", "Characteristic combination - SLS", g_dp.CodiceLingua), NormativaUsata.EC)
            'Caso Stato limite di esercizio
            CAS1_num = CAS1_num + 1
            ' The frequent combination goes in the slot right after the characteristic one, so the
            ' order of these three calls sets their slot positions.
            ImpostaCasoSleFreq(CAS1_num - 1, lin_txt_("FREQ.", "SLS_FREQ", g_dp.CodiceLingua), lin_txt_("Combinazione frequente - SLE", "Frequent combination - SLS", g_dp.CodiceLingua), NormativaUsata.EC)
            'Caso Stato limite di esercizio
            CAS1_num = CAS1_num + 1
            ' This is the last case added, so CAS1_num ends equal to the total number of default
            ' cases built by the routine.
            ImpostaCasoSleQuPerm(CAS1_num - 1, lin_txt_("Q.PERM.", "SLS_QPER", g_dp.CodiceLingua), lin_txt_("Combinazione quasi permanente - SLE", "Quasi-permanent combination - SLS", g_dp.CodiceLingua), NormativaUsata.EC)
        End If

    End Sub

End Module
End Namespace

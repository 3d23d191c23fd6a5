' Builds a text grid of per-layer averages of the SPT-derived soil parameters and passes it to
' MideVan.AppAppunti.CSVCopia2. Each reading is first mapped to its layer and given an Ndp value.
' Then one column after another is filled: readings are summed and counted per layer in two shared
' accumulator arrays, each layer's mean is written, and the accumulators are cleared before the
' next column. From the Dr column on, a reading counts only if its layer's chosen correlation is
' enabled and gives a positive value. With no readings, a one-cell message grid is passed instead.
Partial Public Class Risultati_utente_media
    Inherits Form

    Private Sub CopiaInAppuntiDPMedia()
        Dim stmp(,) As String
        Dim i, nc As Integer
        Dim contaris1(), istr() As Integer
        Dim rismedie(), strato1(), strati_cont1() As Double

        ' ReDim sets the upper bound, so each per-reading array holds gs_numris + 1 elements; the
        ' loops below use only indices 0 to gs_numris - 1.
        ReDim rismedie(gs_numris)
        ReDim strato1(gs_numris)
        ' Per-layer accumulators: strati_cont1 holds a running sum and contaris1 the number of
        ' readings in that sum. Both are reused by every column, so each column must start with
        ' them at zero.
        ReDim strati_cont1(gs_nrostr)
        ReDim contaris1(gs_nrostr)
        ' istr(i) is the layer index of reading i. It is used directly as an index into the
        ' per-layer arrays, so it must lie between 0 and gs_nrostr.
        ReDim istr(gs_numris)


        ' The arrays above are sized before this check, so with zero readings they are still
        ' valid; only the message grid is produced.
        If gs_numris = 0 Then GoTo uscita


        ' Grid rows: row 0 is the title, row 1 the column headers, and rows 2 to gs_nrostr + 1 one
        ' per layer. For example, 3 layers give 5 rows.
        nc = gs_nrostr + 2
        ' Ten columns: the layer label followed by Ndp, Dr, Fi, E, G, Cu, M, Eu and Vs, in that
        ' order, matching the column indices used below.
        Dim ncol As Integer = 10

        ReDim stmp(nc - 1, ncol - 1)

        ' Only the first cell of the title row carries text; the other cells are set to empty
        ' strings so the whole row is filled.
        stmp(0, 0) = "Risultati per la prova D.P."
        For i = 1 To ncol - 1
            stmp(0, i) = ""
        Next

        stmp(1, 0) = "N. strato"
        ' Labels are 1-based for display, so layer index i sits on row i + 2 and reads "Strato
        ' i+1".
        For i = 0 To gs_nrostr - 1
            stmp(i + 2, 0) = "Strato " & i + 1
        Next

        ' The layer lookup and the Ndp value are taken once per reading here. Every column below
        ' relies on istr rather than looking up the layer again.
        For i = 0 To gs_numris - 1
            ' rismedie(i) and strato1(i) are passed to CalcNdpQuota along with the reading's
            ' depth; rismedie is what the next loop sums as the reading's Ndp.
            istr(i) = StratoQuota(gs_risz(i))
            CalcNdpQuota(gs_risz(i), rismedie(i), strato1(i))
        Next

        ' For Ndp every reading counts, whatever its value, unlike the later columns, which skip
        ' non-positive results. For example, readings 10, 14 and 0 in one layer give sum 24 and
        ' count 3.
        For i = 0 To gs_numris - 1
            strati_cont1(istr(i)) = strati_cont1(istr(i)) + rismedie(i)
            contaris1(istr(i)) = contaris1(istr(i)) + 1
        Next

        stmp(1, 1) = "Ndp"
        For i = 0 To gs_nrostr - 1
            ' Sums only grow in the same branch that raises the count, so the division branch
            ' never runs with a zero count. The 24/3 example above gives 8.0 with one decimal. A
            ' layer with no readings gets 0, which the string grid stores as "0".
            If strati_cont1(i) <> 0 Or contaris1(i) <> 0 Then
                stmp(i + 2, 1) = String.Format("{0:N1}", strati_cont1(i) / contaris1(i))
            Else
                stmp(i + 2, 1) = 0
            End If
            ' Clearing here, right after the column is written, lets the Dr loop reuse the same
            ' arrays; without it each later mean would include earlier columns' values.
            strati_cont1(i) = 0
            contaris1(i) = 0
        Next

        stmp(1, 2) = "Dr [%]"
        ' The correlation is chosen per layer (gs_spt_dr indexed by istr), while the results are
        ' per reading (indexed by i). So readings in different layers can use different
        ' correlations within one column.
        For i = 0 To gs_numris - 1
            ' A reading adds to its layer only if the chosen correlation's flag is set and its own
            ' result is above zero. The "nessun" case and the Else branches add nothing and leave
            ' the count unchanged, so such readings do not pull the mean down.
            Select Case gs_spt_dr(istr(i))
                Case DrCorrelSPT.bazara
                    If gs_spt_dr_bazara And gs_risspt_dr_bazara(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_dr_bazara(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                ' The cubish choice never contributes, so a layer that selects it has count 0 and
                ' shows 0 in this column.
                Case DrCorrelSPT.cubish
                    strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                Case DrCorrelSPT.gibhol
                    If gs_spt_dr_gibhol And gs_risspt_dr_gibhol(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_dr_gibhol(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case DrCorrelSPT.meyerh
                    If gs_spt_dr_meyerh And gs_risspt_dr_meyerh(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_dr_meyerh(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case DrCorrelSPT.nessun
                    strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                Case DrCorrelSPT.scmeze
                    If gs_spt_dr_scmeze And gs_risspt_dr_scmeze(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_dr_scmeze(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case DrCorrelSPT.skempt
                    If gs_spt_dr_skempt And gs_risspt_dr_skempt(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_dr_skempt(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
            End Select
        Next

        ' Dr is written with no decimals. For example, contributions 42 and 47 give 44.5, which
        ' the N0 format rounds to a whole number.
        For i = 0 To gs_nrostr - 1
            If strati_cont1(i) <> 0 Or contaris1(i) <> 0 Then
                stmp(i + 2, 2) = String.Format("{0:N0}", strati_cont1(i) / contaris1(i))
            Else
                stmp(i + 2, 2) = 0
            End If
            strati_cont1(i) = 0
            contaris1(i) = 0
        Next

        stmp(1, 3) = "Fi [gradi]"
        ' Same pattern as Dr: the layer's gs_spt_fi choice selects which per-reading result array,
        ' guarded by its enable flag, is averaged.
        For i = 0 To gs_numris - 1
            Select Case gs_spt_fi(istr(i))
                Case FiCorrelSPT.demello
                    If gs_spt_fi_demello And gs_risspt_fi_demello(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_demello(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                ' The enum member is spelled hathuc, while the flag and result arrays use hatuch;
                ' they are matched here by position in this Case.
                Case FiCorrelSPT.hathuc
                    If gs_spt_fi_hatuch And gs_risspt_fi_hatuch(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_hatuch(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case FiCorrelSPT.malcev
                    If gs_spt_fi_malcev And gs_risspt_fi_malcev(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_malcev(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case FiCorrelSPT.meyer1
                    If gs_spt_fi_meyer1 And gs_risspt_fi_meyer1(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_meyer1(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case FiCorrelSPT.meyer2
                    If gs_spt_fi_meyer2 And gs_risspt_fi_meyer2(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_meyer2(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case FiCorrelSPT.mitchell
                    If gs_spt_fi_mitchel And gs_risspt_fi_mitchel(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_mitchel(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case FiCorrelSPT.nessun
                    strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                Case FiCorrelSPT.owasiwas
                    If gs_spt_fi_owaiwa And gs_risspt_fi_owaiwa(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_owaiwa(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case FiCorrelSPT.pechans
                    If gs_spt_fi_peckhan And gs_risspt_fi_peckhan(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_peckhan(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case FiCorrelSPT.schm75
                    If gs_spt_fi_schmer75 And gs_risspt_fi_schmer75(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_schmer75(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case FiCorrelSPT.schm78
                    If gs_spt_fi_schmer78 And gs_risspt_fi_schmer78(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_schmer78(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case FiCorrelSPT.shifukJNR
                    If gs_spt_fi_shifukjnr And gs_risspt_fi_shifukjnr(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_shifukjnr(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case FiCorrelSPT.shifukRBS
                    If gs_spt_fi_shifukrbs And gs_risspt_fi_shifukrbs(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_shifukrbs(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case FiCorrelSPT.sowers
                    If gs_spt_fi_sowers And gs_risspt_fi_sowers(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_fi_sowers(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
            End Select
        Next

        ' Fi means are written as whole degrees by N0; layers with no valid contribution show 0.
        For i = 0 To gs_nrostr - 1
            If strati_cont1(i) <> 0 Or contaris1(i) <> 0 Then
                stmp(i + 2, 3) = String.Format("{0:N0}", strati_cont1(i) / contaris1(i))
            Else
                stmp(i + 2, 3) = 0
            End If
            strati_cont1(i) = 0
            contaris1(i) = 0
        Next

        ' The header for this and the following stress-type columns appends umis_tens_scritta, so
        ' the unit text shown follows that shared value.
        stmp(1, 4) = "E " & umis_tens_scritta
        For i = 0 To gs_numris - 1
            Select Case gs_spt_e(istr(i))
                Case ECorrelSPT.burbur
                    ' Only the minimum is tested against zero, but the reading contributes the
                    ' midpoint of its min and max. For example, min 20 and max 30 add 25 and raise
                    ' the count by one.
                    If gs_spt_e_burbur And gs_risspt_emin_burbur(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + (gs_risspt_emin_burbur(i) + gs_risspt_emax_burbur(i)) / 2
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case ECorrelSPT.dapoll
                    If gs_spt_e_dapoll And gs_risspt_e_dapoll(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_e_dapoll(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case ECorrelSPT.jamiol
                    If gs_spt_e_jamiol And gs_risspt_e_jamiol(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_e_jamiol(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case ECorrelSPT.nessun
                    strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                Case ECorrelSPT.schmen
                    If gs_spt_e_scmenz And gs_risspt_e_scmenz(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_e_scmenz(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case ECorrelSPT.schmer
                    If gs_spt_e_schmer And gs_risspt_e_schmer(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_e_schmer(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case ECorrelSPT.stroud
                    ' Same midpoint rule as burbur: the min is checked, then (min + max) / 2 is
                    ' added.
                    If gs_spt_e_stroud And gs_risspt_emin_stroud(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + (gs_risspt_emin_stroud(i) + gs_risspt_emax_stroud(i)) / 2
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case ECorrelSPT.tornag
                    If gs_spt_e_tornag And gs_risspt_e_tornag(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_e_tornag(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case ECorrelSPT.webb
                    If gs_spt_e_webb And gs_risspt_e_webb(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_e_webb(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
            End Select
        Next

        ' E means use N0; the accumulators are cleared afterwards for the G column.
        For i = 0 To gs_nrostr - 1
            If strati_cont1(i) <> 0 Or contaris1(i) <> 0 Then
                stmp(i + 2, 4) = String.Format("{0:N0}", strati_cont1(i) / contaris1(i))
            Else
                stmp(i + 2, 4) = 0
            End If
            strati_cont1(i) = 0
            contaris1(i) = 0
        Next

        stmp(1, 5) = "G " & umis_tens_scritta
        For i = 0 To gs_numris - 1
            ' G offers three active correlations plus "nessun"; readings whose layer selects
            ' "nessun" are left out of the mean.
            Select Case gs_spt_g(istr(i))
                Case GCorrelSPT.crespvan
                    If gs_spt_g_crespvan And gs_risspt_g_crespvan(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_g_crespvan(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case GCorrelSPT.nessun
                    strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                Case GCorrelSPT.ohsaiwas
                    If gs_spt_g_ohsaiwas And gs_risspt_g_ohsaiwas(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_g_ohsaiwas(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case GCorrelSPT.ohtagoto
                    If gs_spt_g_othagoto And gs_risspt_g_othagoto(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_g_othagoto(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
            End Select
        Next

        ' G is written with no decimals, and the accumulators are reset for the Cu column.
        For i = 0 To gs_nrostr - 1
            If strati_cont1(i) <> 0 Or contaris1(i) <> 0 Then
                stmp(i + 2, 5) = String.Format("{0:N0}", strati_cont1(i) / contaris1(i))
            Else
                stmp(i + 2, 5) = 0
            End If
            strati_cont1(i) = 0
            contaris1(i) = 0
        Next


        stmp(1, 6) = "Cu " & umis_tens_scritta
        For i = 0 To gs_numris - 1
            ' Cu follows the same enabled-and-positive rule, using the layer's gs_spt_cu choice.
            Select Case gs_spt_cu(istr(i))
                Case CuCorrelSPT.dm7
                    If gs_spt_cu_dm7 And gs_risspt_cu_dm7(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_cu_dm7(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case CuCorrelSPT.nessun
                    strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                Case CuCorrelSPT.sanglerat
                    If gs_spt_cu_sanglerat And gs_risspt_cu_sanglerat(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_cu_sanglerat(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case CuCorrelSPT.shiofuk
                    If gs_spt_cu_shioifu And gs_risspt_cu_shioifu(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_cu_shioifu(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case CuCorrelSPT.terzpeck
                    If gs_spt_cu_terpeck And gs_risspt_cu_terpeck(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_cu_terpeck(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
            End Select
        Next

        ' Cu is the only parameter written with two decimals (N2); Ndp uses one, and every other
        ' column uses none.
        For i = 0 To gs_nrostr - 1
            If strati_cont1(i) <> 0 Or contaris1(i) <> 0 Then
                stmp(i + 2, 6) = String.Format("{0:N2}", strati_cont1(i) / contaris1(i))
            Else
                stmp(i + 2, 6) = 0
            End If
            strati_cont1(i) = 0
            contaris1(i) = 0
        Next

        stmp(1, 7) = "M " & umis_tens_scritta
        For i = 0 To gs_numris - 1
            ' M has two active correlations; any other listed choice leaves the layer's count at
            ' zero, so it shows 0.
            Select Case gs_spt_m(istr(i))
                Case MCorrelSPT.farrent
                    If gs_spt_m_farrent And gs_risspt_m_farrent(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_m_farrent(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case MCorrelSPT.menzmal
                    If gs_spt_m_menzmal And gs_risspt_m_menzmal(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_m_menzmal(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case MCorrelSPT.nessun
                    strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
            End Select
        Next

        For i = 0 To gs_nrostr - 1
            If strati_cont1(i) <> 0 Or contaris1(i) <> 0 Then
                stmp(i + 2, 7) = String.Format("{0:N0}", strati_cont1(i) / contaris1(i))
            Else
                stmp(i + 2, 7) = 0
            End If
            strati_cont1(i) = 0
            contaris1(i) = 0
        Next

        stmp(1, 8) = "Eu " & umis_tens_scritta
        ' Eu has a single correlation, which uses the min/max midpoint with only the min tested
        ' against zero.
        For i = 0 To gs_numris - 1
            Select Case gs_spt_eu(istr(i))
                Case EuCorrelSPT.stroud
                    If gs_spt_eu_stroud And gs_risspt_eumin_stroud(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + (gs_risspt_eumin_stroud(i) + gs_risspt_eumax_stroud(i)) / 2
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case EuCorrelSPT.nessun
                    strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
            End Select
        Next

        ' Eu means use N0, and the accumulators are cleared again for the last column.
        For i = 0 To gs_nrostr - 1
            If strati_cont1(i) <> 0 Or contaris1(i) <> 0 Then
                stmp(i + 2, 8) = String.Format("{0:N0}", strati_cont1(i) / contaris1(i))
            Else
                stmp(i + 2, 8) = 0
            End If
            strati_cont1(i) = 0
            contaris1(i) = 0
        Next


        stmp(1, 9) = "Vs [m/s]"
        ' Vs uses the same per-layer choice and filter with two active correlations; its header
        ' carries a fixed unit instead of umis_tens_scritta.
        For i = 0 To gs_numris - 1
            Select Case gs_spt_vs(istr(i))
                Case VsCorrelSPT.ohtgot
                    If gs_spt_vs_ohtgot And gs_risspt_vs_ohtgot(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_vs_ohtgot(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case VsCorrelSPT.yosmot
                    If gs_spt_vs_yosmot And gs_risspt_vs_yosmot(i) > 0 Then
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + gs_risspt_vs_yosmot(i)
                        contaris1(istr(i)) = contaris1(istr(i)) + 1
                    Else
                        strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
                    End If
                Case VsCorrelSPT.nessun
                    strati_cont1(istr(i)) = strati_cont1(istr(i)) + 0
            End Select
        Next

        ' This is the last column; clearing here leaves the accumulators at zero, though nothing
        ' reads them afterwards.
        For i = 0 To gs_nrostr - 1
            If strati_cont1(i) <> 0 Or contaris1(i) <> 0 Then
                stmp(i + 2, 9) = String.Format("{0:N0}", strati_cont1(i) / contaris1(i))
            Else
                stmp(i + 2, 9) = 0
            End If
            strati_cont1(i) = 0
            contaris1(i) = 0
        Next

        ' The fully built grid, with header rows and one row per layer, is passed as a whole; Exit
        ' Sub keeps control from falling into the message branch below.
        MideVan.AppAppunti.CSVCopia2(stmp)
        Exit Sub
uscita:
        ' The grid is redimensioned to a single cell so only the message is passed when there are
        ' no readings.
        ReDim stmp(0, 0)
        stmp(0, 0) = "Calcoli non eseguiti."
        MideVan.AppAppunti.CSVCopia2(stmp)
    End Sub

End Class

' Builds a text grid of per-layer mean values derived from SPT results and passes it to
' AppAppunti.CSVCopia2. Each result is first given a layer index by calling StratoQuota on its
' depth from gs_risz, and that index array drives every later column. For each of ten quantities,
' one loop adds the value of the correlation chosen for each layer into shared per-layer
' accumulators, counting only values that pass a flag-and-positive gate. A second loop then turns
' each sum and count into a formatted mean and clears the accumulators. The columns must be built
' in sequence, because each one reuses the same accumulators.
Imports MideVan
Partial Public Class Risultati_utente_media
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid layout: the first index is the table row and the second is the column. Row 0 holds the
    ''' title, row 1 the headings, and row A+2 layer A. Column 0 holds labels, and columns 1 to 10
    ''' hold the Nspt, Dr, Fi, E, G, Cu, M, Liq, Eu and Vs means.
    ''' </summary>
    Private Sub CopiaInAppuntiSPTMedia()
        Dim A, rigamax, nrostri As Integer
        ' quot holds one Nspt value per result and istr holds the layer index of each result. Both
        ' are declared with upper bound gs_numris, one element more than the loops below use.
        Dim quot(gs_numris) As Double
        ' numvalstrato and tot are shared accumulators: per layer, a result count and a
        ' running sum. Every column reuses them and resets them to zero when it is done.
        Dim numvalstrato(gs_nrostr) As Integer
        Dim istr(gs_numris) As Integer
        ' Indices run from 0 to gs_nrostr, so every layer index stored in istr must fall in that
        ' range, or the accumulation lines throw IndexOutOfRangeException.
        Dim tot(gs_nrostr) As Double
        Dim stmp(,) As String
        ' With no results there is nothing to average, so a one-cell grid carrying the message is
        ' passed on instead and the rest of the method is skipped.
        If gs_numris = 0 Then
            ReDim stmp(0, 0)
            stmp(0, 0) = "Calcoli non eseguiti."
            AppAppunti.CSVCopia2(stmp)

            Exit Sub
        End If
        ' Row count is one title row, one heading row and one row per layer. For 3 layers this
        ' gives 5 rows, indices 0 to 4.
        nrostri = gs_nrostr + 2
        ' Column count is the label column plus the ten quantity columns, indices 0 to 10.
        rigamax = 11
        ReDim stmp(nrostri - 1, rigamax - 1)
        stmp(0, 0) = "Risultati per la prova S.P.T."
        ' Fills the rest of the title row with empty strings, so no cell in it is left as Nothing.
        For A = 1 To rigamax - 1
            stmp(0, A) = ""
        Next
        stmp(1, 0) = "N. strato"
        ' Layer labels are one-based: layer index 0 becomes "Strato 1".
        For A = 0 To gs_nrostr - 1
            stmp(A + 2, 0) = "Strato " & A + 1
        Next
        ' This pass must come first, because every later column looks up the layer of result A in
        ' istr instead of calling StratoQuota again. The value StratoQuota returns is used
        ' directly as an array index.
        For A = 0 To gs_numris - 1
            istr(A) = StratoQuota(gs_risz(A))
            quot(A) = CalcNSptQuota(gs_risz(A))
        Next
        ' Nspt is averaged over every result in the layer, with no flag and no positive-value
        ' gate, so zero values lower the mean. For example, a layer with results 10, 0 and 20
        ' shows 10.0.
        For A = 0 To gs_numris - 1
            tot(istr(A)) = tot(istr(A)) + quot(A)
            numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
        Next
        stmp(1, 1) = "Nspt"
        For A = 0 To gs_nrostr - 1
            ' When a layer has both a zero sum and a zero count it received no usable value, so it
            ' shows 0 instead of dividing. A nonzero sum always comes with a nonzero count,
            ' because every branch that adds a real value also increments the count.
            If tot(A) <> 0 Or numvalstrato(A) <> 0 Then
                ' N1 keeps one decimal and inserts the current culture's group separator. With
                ' en-US settings, a mean of 1234.56 gives "1,234.6".
                stmp(A + 2, 1) = String.Format("{0:N1}", tot(A) / numvalstrato(A))
            Else
                stmp(A + 2, 1) = CStr(0)
            End If
            ' Clears this layer's accumulators before the next column. Without this step, the Dr
            ' mean would also include the Nspt sums and counts.
            tot(A) = 0
            numvalstrato(A) = 0
        Next
        stmp(1, 2) = "Dr [%]"
        ' Each layer's entry in gs_spt_dr decides which correlation's result feeds its mean, so
        ' different layers can be averaged from different correlations. A selection value that
        ' matches no Case adds nothing to that layer.
        For A = 0 To gs_numris - 1
            Select Case gs_spt_dr(istr(A))
                Case DrCorrelSPT.bazara
                    ' A value enters the mean only when the correlation's flag is set and the
                    ' value is positive. Otherwise nothing is added and the result is not counted,
                    ' so excluded results do not drag the mean down. For example, values 20, 0 and
                    ' 40 in one layer give sum 60, count 2 and mean 30. VB's And evaluates both
                    ' operands, so the result array is indexed even when the flag is off.
                    If gs_spt_dr_bazara And gs_risspt_dr_bazara(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_dr_bazara(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        ' Adding zero leaves the sum unchanged, and because the count is
                        ' untouched, the excluded result has no effect on the mean.
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case DrCorrelSPT.cubish
                    If gs_spt_dr_cubish And gs_risspt_dr_cubish(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_dr_cubish(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case DrCorrelSPT.gibhol
                    If gs_spt_dr_gibhol And gs_risspt_dr_gibhol(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_dr_gibhol(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case DrCorrelSPT.meyerh
                    If gs_spt_dr_meyerh And gs_risspt_dr_meyerh(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_dr_meyerh(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                ' A layer set to no correlation collects nothing here, so its Dr cell shows 0.
                Case DrCorrelSPT.nessun
                    tot(istr(A)) = tot(istr(A)) + 0
                Case DrCorrelSPT.scmeze
                    If gs_spt_dr_scmeze And gs_risspt_dr_scmeze(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_dr_scmeze(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case DrCorrelSPT.skempt
                    If gs_spt_dr_skempt And gs_risspt_dr_skempt(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_dr_skempt(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
            End Select
        Next
        ' The Dr mean is rounded to a whole number by N0, so a mean of 42.6 shows as 43.
        For A = 0 To gs_nrostr - 1
            If tot(A) <> 0 Or numvalstrato(A) <> 0 Then
                stmp(A + 2, 2) = String.Format("{0:N0}", (tot(A) / numvalstrato(A)))
            Else
                stmp(A + 2, 2) = CStr(0)
            End If
            tot(A) = 0
            numvalstrato(A) = 0
        Next
        stmp(1, 3) = "Fi [gradi]"
        For A = 0 To gs_numris - 1
            ' Fi follows the same scheme: gs_spt_fi picks one correlation per layer, and each of
            ' its branches applies the flag-and-positive gate to that correlation's result array.
            Select Case gs_spt_fi(istr(A))
                Case FiCorrelSPT.demello
                    If gs_spt_fi_demello And gs_risspt_fi_demello(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_demello(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.hathuc
                    If gs_spt_fi_hatuch And gs_risspt_fi_hatuch(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_hatuch(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.malcev
                    If gs_spt_fi_malcev And gs_risspt_fi_malcev(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_malcev(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.meyer1
                    If gs_spt_fi_meyer1 And gs_risspt_fi_meyer1(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_meyer1(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.meyer2
                    If gs_spt_fi_meyer2 And gs_risspt_fi_meyer2(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_meyer2(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.mitchell
                    If gs_spt_fi_mitchel And gs_risspt_fi_mitchel(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_mitchel(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.nessun
                    tot(istr(A)) = tot(istr(A)) + 0
                Case FiCorrelSPT.owasiwas
                    If gs_spt_fi_owaiwa And gs_risspt_fi_owaiwa(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_owaiwa(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.pechans
                    If gs_spt_fi_peckhan And gs_risspt_fi_peckhan(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_peckhan(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.schm75
                    If gs_spt_fi_schmer75 And gs_risspt_fi_schmer75(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_schmer75(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.schm78
                    If gs_spt_fi_schmer78 And gs_risspt_fi_schmer78(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_schmer78(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.shifukJNR
                    If gs_spt_fi_shifukjnr And gs_risspt_fi_shifukjnr(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_shifukjnr(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.shifukRBS
                    If gs_spt_fi_shifukrbs And gs_risspt_fi_shifukrbs(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_shifukrbs(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case FiCorrelSPT.sowers
                    If gs_spt_fi_sowers And gs_risspt_fi_sowers(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_fi_sowers(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
            End Select
        Next
        For A = 0 To gs_nrostr - 1
            If tot(A) <> 0 Or numvalstrato(A) <> 0 Then
                ' Fi means are written as whole numbers through N0.
                stmp(A + 2, 3) = String.Format("{0:N0}", (tot(A) / numvalstrato(A)))
            Else
                stmp(A + 2, 3) = CStr(0)
            End If
            tot(A) = 0
            numvalstrato(A) = 0
        Next
        ' The unit text in umis_tens_scritta is appended to the E, G, Cu, M and Eu headings. The
        ' values themselves are averaged exactly as stored, with no conversion in this method.
        stmp(1, 4) = "E " & umis_tens_scritta
        For A = 0 To gs_numris - 1
            Select Case gs_spt_e(istr(A))
                Case ECorrelSPT.burbur
                    ' For this correlation the contributed value is the midpoint of its min and
                    ' max results, and the gate tests the min value. With min 10 and max 30, the
                    ' layer receives 20 and one count.
                    If gs_spt_e_burbur And gs_risspt_emin_burbur(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + (gs_risspt_emin_burbur(A) + gs_risspt_emax_burbur(A)) / 2
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case ECorrelSPT.dapoll
                    If gs_spt_e_dapoll And gs_risspt_e_dapoll(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_e_dapoll(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case ECorrelSPT.jamiol
                    If gs_spt_e_jamiol And gs_risspt_e_jamiol(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_e_jamiol(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case ECorrelSPT.nessun
                    tot(istr(A)) = tot(istr(A)) + 0
                Case ECorrelSPT.schmen
                    If gs_spt_e_scmenz And gs_risspt_e_scmenz(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_e_scmenz(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case ECorrelSPT.schmer
                    If gs_spt_e_schmer And gs_risspt_e_schmer(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_e_schmer(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case ECorrelSPT.stroud
                    ' Uses the same midpoint rule, gated on the min result, so min 8 and max 12
                    ' add 10 to the layer.
                    If gs_spt_e_stroud And gs_risspt_emin_stroud(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + (gs_risspt_emin_stroud(A) + gs_risspt_emax_stroud(A)) / 2
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case ECorrelSPT.tornag
                    If gs_spt_e_tornag And gs_risspt_e_tornag(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_e_tornag(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case ECorrelSPT.webb
                    If gs_spt_e_webb And gs_risspt_e_webb(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_e_webb(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
            End Select
        Next
        For A = 0 To gs_nrostr - 1
            If tot(A) <> 0 Or numvalstrato(A) <> 0 Then
                ' E means are rounded to whole numbers with group separators, so 15320.4 shows as
                ' "15,320" under en-US settings.
                stmp(A + 2, 4) = String.Format("{0:N0}", (tot(A) / numvalstrato(A)))
            Else
                stmp(A + 2, 4) = CStr(0)
            End If
            tot(A) = 0
            numvalstrato(A) = 0
        Next
        stmp(1, 5) = "G " & umis_tens_scritta
        For A = 0 To gs_numris - 1
            ' G uses gs_spt_g to choose among its correlations. A layer set to nessun, or to a
            ' value matching no Case, ends with a zero count and shows 0.
            Select Case gs_spt_g(istr(A))
                Case GCorrelSPT.crespvan
                    If gs_spt_g_crespvan And gs_risspt_g_crespvan(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_g_crespvan(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case GCorrelSPT.nessun
                    tot(istr(A)) = tot(istr(A)) + 0
                Case GCorrelSPT.ohsaiwas
                    If gs_spt_g_ohsaiwas And gs_risspt_g_ohsaiwas(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_g_ohsaiwas(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case GCorrelSPT.ohtagoto
                    If gs_spt_g_othagoto And gs_risspt_g_othagoto(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_g_othagoto(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
            End Select
        Next
        For A = 0 To gs_nrostr - 1
            If tot(A) <> 0 Or numvalstrato(A) <> 0 Then
                ' G means are formatted with N0, the same way as E.
                stmp(A + 2, 5) = String.Format("{0:N0}", (tot(A) / numvalstrato(A)))
            Else
                stmp(A + 2, 5) = CStr(0)
            End If
            tot(A) = 0
            numvalstrato(A) = 0
        Next
        stmp(1, 6) = "Cu " & umis_tens_scritta
        For A = 0 To gs_numris - 1
            ' Cu picks its correlation per layer through gs_spt_cu and applies the same gate
            ' before adding a result.
            Select Case gs_spt_cu(istr(A))
                Case CuCorrelSPT.dm7
                    If gs_spt_cu_dm7 And gs_risspt_cu_dm7(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_cu_dm7(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case CuCorrelSPT.nessun
                    tot(istr(A)) = tot(istr(A)) + 0
                Case CuCorrelSPT.sanglerat
                    If gs_spt_cu_sanglerat And gs_risspt_cu_sanglerat(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_cu_sanglerat(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case CuCorrelSPT.shiofuk
                    If gs_spt_cu_shioifu And gs_risspt_cu_shioifu(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_cu_shioifu(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case CuCorrelSPT.terzpeck
                    If gs_spt_cu_terpeck And gs_risspt_cu_terpeck(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_cu_terpeck(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
            End Select
        Next
        For A = 0 To gs_nrostr - 1
            If tot(A) <> 0 Or numvalstrato(A) <> 0 Then
                ' Cu keeps two decimals, unlike the other derived columns. With en-US settings, a
                ' mean of 0.456 shows as "0.46".
                stmp(A + 2, 6) = String.Format("{0:N2}", (tot(A) / numvalstrato(A)))
            Else
                stmp(A + 2, 6) = CStr(0)
            End If
            tot(A) = 0
            numvalstrato(A) = 0
        Next
        stmp(1, 7) = "M " & umis_tens_scritta
        For A = 0 To gs_numris - 1
            ' M offers two correlations besides nessun, and each is gated by its flag and by a
            ' positive value.
            Select Case gs_spt_m(istr(A))
                Case MCorrelSPT.farrent
                    If gs_spt_m_farrent And gs_risspt_m_farrent(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_m_farrent(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case MCorrelSPT.menzmal
                    If gs_spt_m_menzmal And gs_risspt_m_menzmal(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_m_menzmal(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case MCorrelSPT.nessun
                    tot(istr(A)) = tot(istr(A)) + 0
            End Select
        Next
        For A = 0 To gs_nrostr - 1
            If tot(A) <> 0 Or numvalstrato(A) <> 0 Then
                ' M means are written as whole numbers.
                stmp(A + 2, 7) = String.Format("{0:N0}", (tot(A) / numvalstrato(A)))
            Else
                stmp(A + 2, 7) = CStr(0)
            End If
            tot(A) = 0
            numvalstrato(A) = 0
        Next
        stmp(1, 8) = "Liq [-]"
        For A = 0 To gs_numris - 1
            ' Liq reads the gs_liq_fi_* arrays instead of the gs_risspt_* arrays, under the same
            ' flag-and-positive gate.
            Select Case gs_spt_liq(istr(A))
                Case LiqCorrelSPT.iwasaki
                    If gs_spt_liq_iwa And gs_liq_fi_iwa(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_liq_fi_iwa(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case LiqCorrelSPT.seed
                    If gs_spt_liq_see And gs_liq_fi_see(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_liq_fi_see(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case LiqCorrelSPT.nessun
                    tot(istr(A)) = tot(istr(A)) + 0
                Case LiqCorrelSPT.seedidriss
                    If gs_spt_liq_sid And gs_liq_fi_sid(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_liq_fi_sid(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case LiqCorrelSPT.tokiyoshi
                    If gs_spt_liq_tok And gs_liq_fi_tok(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_liq_fi_tok(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
            End Select
        Next
        For A = 0 To gs_nrostr - 1
            If tot(A) <> 0 Or numvalstrato(A) <> 0 Then
                ' N0 rounds the Liq mean to a whole number, so a mean of 0.3 appears as 0, the
                ' same text written for a layer with no values.
                stmp(A + 2, 8) = String.Format("{0:N0}", (tot(A) / numvalstrato(A)))
            Else
                stmp(A + 2, 8) = CStr(0)
            End If
            tot(A) = 0
            numvalstrato(A) = 0
        Next
        stmp(1, 9) = "Eu " & umis_tens_scritta
        For A = 0 To gs_numris - 1
            Select Case gs_spt_eu(istr(A))
                Case EuCorrelSPT.stroud
                    ' Eu uses the midpoint of the min and max results, gated on the min. With min
                    ' 40 and max 60, the layer receives 50.
                    If gs_spt_eu_stroud And gs_risspt_eumin_stroud(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + (gs_risspt_eumin_stroud(A) + gs_risspt_eumax_stroud(A)) / 2
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case EuCorrelSPT.nessun
                    tot(istr(A)) = tot(istr(A)) + 0
            End Select
        Next
        For A = 0 To gs_nrostr - 1
            If tot(A) <> 0 Or numvalstrato(A) <> 0 Then
                ' Eu means are written with N0, like E, G and M.
                stmp(A + 2, 9) = String.Format("{0:N0}", (tot(A) / numvalstrato(A)))
            Else
                stmp(A + 2, 9) = CStr(0)
            End If
            tot(A) = 0
            numvalstrato(A) = 0
        Next
        stmp(1, 10) = "Vs [m/s]"
        For A = 0 To gs_numris - 1
            ' Vs chooses between two correlations per layer. A layer set to nessun gets no count
            ' and shows 0.
            Select Case gs_spt_vs(istr(A))
                Case VsCorrelSPT.ohtgot
                    If gs_spt_vs_ohtgot And gs_risspt_vs_ohtgot(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_vs_ohtgot(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case VsCorrelSPT.yosmot
                    If gs_spt_vs_yosmot And gs_risspt_vs_yosmot(A) > 0 Then
                        tot(istr(A)) = tot(istr(A)) + gs_risspt_vs_yosmot(A)
                        numvalstrato(istr(A)) = numvalstrato(istr(A)) + 1
                    Else
                        tot(istr(A)) = tot(istr(A)) + 0
                    End If
                Case VsCorrelSPT.nessun
                    tot(istr(A)) = tot(istr(A)) + 0
            End Select
        Next
        For A = 0 To gs_nrostr - 1
            If tot(A) <> 0 Or numvalstrato(A) <> 0 Then
                ' Vs means are written as whole numbers, so 187.5 shows as 188.
                stmp(A + 2, 10) = String.Format("{0:N0}", (tot(A) / numvalstrato(A)))
            Else
                stmp(A + 2, 10) = CStr(0)
            End If
            tot(A) = 0
            numvalstrato(A) = 0
        Next
        ' Hands over the grid only after all ten columns are filled. By this point every cell in
        ' every row has been assigned a string.
        AppAppunti.CSVCopia2(stmp)
    End Sub
End Class

' Edits and reads CPT soundings kept in shared module-level arrays. One table holds readings:
' gs_zcpt with gs_qc, gs_fs, gs_u1, gs_u2 and gs_u3, counted by gs_numcpt. A second holds
' gs_zforz_cpt with gs_forza_ass and gs_forza_att, counted by gs_numfor_cpt. The insert and delete
' routines shift rows in place and adjust the count, so every parallel array of a table must move
' together. The lookup routines interpolate qc, fs, u1 and u2 at a level z or average them over a
' stratum, expecting gs_zcpt to run from the highest level at index 0 downwards. TrovaQc pairs
' interpolation with the stratum index from StratoQuota, and the three relative density functions
' build on it with CalcTensEff, stratum lithology and gs_OCR, throwing when a method does not
' apply.
Imports IS_Geotecnica.IS_Geotecnica
Imports IS_MideVan_Base
Imports IS_Risorse

Partial Module ModuleCPT

    ''' <summary>
    ''' Removes row ind from the reading table by shifting every later row up one place, so ind must
    ''' be an existing index. Example: with 5 rows and ind = 2, the count becomes 4 and the loop
    ''' copies row 3 into 2 and row 4 into 3, leaving the old row 4 beyond the count.
    ''' </summary>
    Public Sub EliminaSondaggioCpt(ByVal ind As Integer)
        ' The count is lowered first so the loop bound gs_numcpt - 1 is the last index of the
        ' shortened table; when ind is the last row the loop does not run and only the count
        ' changes.
        gs_numcpt = gs_numcpt - 1
        For i = ind To gs_numcpt - 1
            gs_zcpt(i) = gs_zcpt(i + 1)
            gs_qc(i) = gs_qc(i + 1)
            gs_fs(i) = gs_fs(i + 1)
            gs_u1(i) = gs_u1(i + 1)
            gs_u2(i) = gs_u2(i + 1)
            gs_u3(i) = gs_u3(i + 1)
        Next

    End Sub

    ''' <summary>
    ''' Same shift-up removal as EliminaSondaggioCpt, applied to the three arrays counted by
    ''' gs_numfor_cpt.
    ''' </summary>
    Public Sub EliminaSondaggioCpt_2(ByVal ind As Integer)
        gs_numfor_cpt = gs_numfor_cpt - 1
        For i = ind To gs_numfor_cpt - 1
            gs_zforz_cpt(i) = gs_zforz_cpt(i + 1)
            gs_forza_ass(i) = gs_forza_ass(i + 1)
            gs_forza_att(i) = gs_forza_att(i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Inserts a row at ind by duplicating row ind: rows from ind onward move down one place, then
    ''' only the level of the new row is recomputed, so its qc, fs, u1, u2 and u3 equal those of the
    ''' row it was copied from. The arrays must already have room for the increased count.
    ''' </summary>
    Public Sub AggiungiSondaggioCpt(ByVal ind As Integer)
        gs_numcpt = gs_numcpt + 1
        ' Copying runs from the end backwards so each source row is read before it is overwritten.
        ' Example: with 4 rows and ind = 1, the count becomes 5 and the copies go 3 to 4, 2 to 3,
        ' 1 to 2, leaving rows 1 and 2 identical.
        For i = gs_numcpt - 1 To ind + 1 Step -1
            gs_zcpt(i) = gs_zcpt(i - 1)
            gs_qc(i) = gs_qc(i - 1)
            gs_fs(i) = gs_fs(i - 1)
            gs_u1(i) = gs_u1(i - 1)
            gs_u2(i) = gs_u2(i - 1)
            gs_u3(i) = gs_u3(i - 1)
        Next
        ' At the top of the table there is no row above, so the new level is the old first level
        ' raised by gs_pasprv, which keeps index 0 the highest level when gs_pasprv is positive.
        If ind = 0 Then
            gs_zcpt(ind) = gs_zcpt(ind) + gs_pasprv
        Else
            ' Otherwise the new level is the midpoint between the row above and the copied row,
            ' which keeps the levels ordered. Example: z(ind-1) = -1.0 and z(ind) = -1.2 give
            ' -1.1.
            gs_zcpt(ind) = 0.5 * (gs_zcpt(ind) + gs_zcpt(ind - 1))
        End If
        gs_qc(ind) = gs_qc(ind)
        gs_fs(ind) = gs_fs(ind)
        gs_u1(ind) = gs_u1(ind)
        gs_u2(ind) = gs_u2(ind)
        gs_u3(ind) = gs_u3(ind)
    End Sub

    ''' <summary>
    ''' Same insertion as AggiungiSondaggioCpt for the gs_numfor_cpt table: rows shift down, the new
    ''' row keeps the copied forces, and only gs_zforz_cpt(ind) is recomputed.
    ''' </summary>
    Public Sub AggiungiSondaggioCpt_2(ByVal ind As Integer)
        gs_numfor_cpt = gs_numfor_cpt + 1
        For i = gs_numfor_cpt - 1 To ind + 1 Step -1
            gs_zforz_cpt(i) = gs_zforz_cpt(i - 1)
            gs_forza_ass(i) = gs_forza_ass(i - 1)
            gs_forza_att(i) = gs_forza_att(i - 1)
        Next
        ' The same top-of-table offset by gs_pasprv or midpoint rule as the reading table decides
        ' the new level.
        If ind = 0 Then
            gs_zforz_cpt(ind) = gs_zforz_cpt(ind) + gs_pasprv
        Else
            gs_zforz_cpt(ind) = 0.5 * (gs_zforz_cpt(ind) + gs_zforz_cpt(ind - 1))
        End If
    End Sub

    ' Calcolo Qc a quota z espressa in m
    Public Sub CalcQcQuota(ByVal z As Double, ByRef qc As Double, ByRef fs As Double)
        ' Both outputs start at zero, and zero is what callers get when there are no readings or z
        ' lies outside the range of levels.
        qc = 0.0
        fs = 0.0
        If gs_numcpt <= 0 Then Exit Sub
        ' Readings are expected in decreasing level order, so a z above the first level cannot be
        ' bracketed.
        If gs_zcpt(0) < z Then Exit Sub
        For i = 0 To gs_numcpt - 1
            ' The search looks for the first pair with z(i) >= z >= z(i+1); the i < gs_numcpt - 1
            ' test keeps i + 1 inside the table, so a z below the last level finds no pair and
            ' leaves the outputs at zero.
            If gs_zcpt(i) >= z And i < gs_numcpt - 1 Then
                If gs_zcpt(i + 1) <= z Then
                    ' Linear interpolation between the two bracketing readings. Example: z(i) =
                    ' -2.0 with qc 10, z(i+1) = -2.2 with qc 14 and z = -2.1 give 10 +
                    ' (-0.1)(4)/(-0.2) = 12; fs uses the same fraction.
                    qc = gs_qc(i) + (z - gs_zcpt(i)) * (gs_qc(i + 1) - gs_qc(i)) / (gs_zcpt(i + 1) - gs_zcpt(i))
                    fs = gs_fs(i) + (z - gs_zcpt(i)) * (gs_fs(i + 1) - gs_fs(i)) / (gs_zcpt(i + 1) - gs_zcpt(i))
                    Exit Sub
                End If
            End If
        Next i
    End Sub

    ' Trova Qc e indice strato a quota z espressa in m
    Public Sub TrovaQc(ByVal z As Double, ByRef ps As Integer, ByRef qc As Double, ByRef fs As Double)
        ' The stratum lookup comes first, so a level with no stratum fails before any
        ' interpolation is done.
        ps = StratoQuota(z)
        If (ps < 0) Then Throw New Exception("Nessuno strato alla quota: " & z)
        CalcQcQuota(z, qc, fs)
        ' Only a negative interpolated qc is rejected; the zero that CalcQcQuota returns for an
        ' out-of-range z passes through to the caller.
        If (qc < 0.0) Then Throw New Exception("Nessun qc alla quota: " & z & " m")
    End Sub

    ' Calcolo Qc medio dello strato espresso in kg/cmq 
    ' Occorre prima chiamare la StratigrafiaCPT()!
    Public Sub QcMedioStrato(ByVal ps As Integer, ByRef qcmed As Double, ByRef fsmed As Double)
        ' The averaging window runs from the top of stratum ps down by StratoAltezza(ps, 3.0),
        ' with both ends inclusive.
        Dim zsup As Double = gs_quosup(ps)
        Dim zinf As Double = zsup - StratoAltezza(ps, 3.0)
        Dim tot As Integer = 0
        qcmed = 0.0
        fsmed = 0.0
        For i = 0 To gs_numcpt - 1
            ' Every reading inside the window counts equally, whatever its spacing. Example:
            ' readings with qc 8, 10 and 12 in the window give qcmed 10.
            If (gs_zcpt(i) <= zsup And gs_zcpt(i) >= zinf) Then
                tot += 1
                qcmed += gs_qc(i)
                fsmed += gs_fs(i)
            End If
        Next i
        ' With no readings in the window the averages stay at zero instead of dividing by zero.
        If (tot > 0) Then
            qcmed /= tot
            fsmed /= tot
        End If
    End Sub

    ' Calcolo pressione neutra media u2 dello strato espressa in kg/cmq 
    Public Sub u2MedioStrato(ByVal ps As Integer, ByRef u2med As Double)
        ' Uses the same window and equal-weight averaging as QcMedioStrato, applied to gs_u2 only.
        Dim zsup As Double = gs_quosup(ps)
        Dim zinf As Double = zsup - StratoAltezza(ps, 3.0)
        Dim tot As Integer = 0
        u2med = 0.0
        For i = 0 To gs_numcpt - 1
            If (gs_zcpt(i) <= zsup And gs_zcpt(i) >= zinf) Then
                tot += 1
                u2med += gs_u2(i)
            End If
        Next i
        ' Zero is returned when no reading falls inside the stratum window.
        If (tot > 0) Then u2med /= tot
    End Sub

    ' Calcolo pressione neutra u2 a quota z espressa in m
    Public Sub CalcuQuota(ByVal z As Double, ByRef u1 As Double, ByRef u2 As Double)
        ' Same bracketing search and linear interpolation as CalcQcQuota, applied to u1 and u2;
        ' both stay zero for an empty table or a z outside the levels.
        u1 = 0.0
        u2 = 0.0
        If gs_numcpt <= 0 Then Exit Sub
        If gs_zcpt(0) < z Then Exit Sub
        For i = 0 To gs_numcpt - 1
            If gs_zcpt(i) >= z And i < gs_numcpt - 1 Then
                If gs_zcpt(i + 1) <= z Then
                    u1 = gs_u1(i) + (z - gs_zcpt(i)) * (gs_u1(i + 1) - gs_u1(i)) / (gs_zcpt(i + 1) - gs_zcpt(i))
                    u2 = gs_u2(i) + (z - gs_zcpt(i)) * (gs_u2(i + 1) - gs_u2(i)) / (gs_zcpt(i + 1) - gs_zcpt(i))
                    Exit Sub
                End If
            End If
        Next i
    End Sub

    ' Trova u1 e u2 e indice strato a quota z espressa in m
    Public Sub Trovau(ByVal z As Double, ByRef ps As Integer, ByRef u1 As Double, ByRef u2 As Double)
        ' Throws when z has no stratum; unlike TrovaQc, the interpolated u1 and u2 are not
        ' checked, so zero comes back for levels outside the readings.
        ps = StratoQuota(z)
        If (ps < 0) Then Throw New Exception("Nessuno strato alla quota: " & z)
        CalcuQuota(z, u1, u2)
    End Sub

    ' Funzione restituisce la Dr secondo Baldi (1986) per sabbie 
    ' valori nell'intervallo di Qc tra 10 e 400 kg/cmq 
    ' z è espressa in m, Dr espressa come % 
    ' Se OCR = 1 il terreno è normalconsolidato 
    ' Se valore non individuato sul grafico solleva eccezione 
    Public Function CptDrBaldi(ByVal z As Double) As Integer
        Dim qc As Double
        Dim fs As Double
        Dim ret As Integer
        Dim ps As Integer
        ' TrovaQc supplies the stratum index used below for lithology and OCR, and may throw
        ' before anything else is evaluated.
        TrovaQc(z, ps, qc, fs)
        ' Only the nine lithology classes listed are accepted; any other class throws before the
        ' shared flags are touched.
        Dim litho As Litologia = RetinoClassificazione2(gs_punret(ps))
        If (litho <> Litologia.LimoSabbioso And litho <> Litologia.SabbiaArgillosa And _
            litho <> Litologia.SabbiaConFinePlastico And litho <> Litologia.SabbiaFine And _
            litho <> Litologia.SabbiaLimosa And litho <> Litologia.SabbiaMedia And _
            litho <> Litologia.SabbiaGrossa And litho <> Litologia.SabbiaGhiaia And _
            litho <> Litologia.ArgillaSabbiosa) Then
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie!")
        End If
        ' Marks that the sand check passed; this function only ever sets the flag to True and
        ' never clears it.
        gs_cpt_drbaldi_sisab = True
        ' The effective stress is used as CalcTensEff returns it, without the scale factors
        ' applied in CptDrJamiol and CptDrHarman, so the chart bands below are in that same scale.
        Dim seff As Double = CalcTensEff(z)
        If (seff <= 0.0) Then Throw New Exception("Tensione verticale efficace negativa!")
        ' The normally consolidated chart is chosen only when gs_OCR is exactly 1.0; any other
        ' value, even one very close to 1, uses the overconsolidated chart.
        If (gs_OCR(ps) = 1.0) Then ' normalconsolidate
            ' Each branch is one chart cell: a seff band and a qc band give a Dr value; groups run
            ' from Dr 100 down to 20 and the first matching branch wins. Example: seff 80 with qc
            ' 19 matches the 100 group (seff 60 to 100, qc 18 to 21), while seff 80 with qc 15
            ' misses it and matches the 90 group (qc 14 to 18). Any pair matching no cell,
            ' including every seff above 500, throws.
            If (seff > 330 And seff <= 500 And qc > 42 And qc <= 55) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 220 And seff <= 330 And qc > 33 And qc <= 42) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 150 And seff <= 220 And qc > 27 And qc <= 33) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 100 And seff <= 150 And qc > 21 And qc <= 27) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 60 And seff <= 100 And qc > 18 And qc <= 21) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 40 And seff <= 60 And qc > 14 And qc <= 18) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 20 And seff <= 40 And qc > 9 And qc <= 14) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 10 And seff <= 20 And qc > 7 And qc <= 9) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff <= 10 And qc > 5 And qc <= 7) Then : gs_cpt_drbaldi_sigraf = True : ret = 100

            ElseIf (seff > 320 And seff <= 500 And qc > 33 And qc <= 42) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 220 And seff <= 320 And qc > 27 And qc <= 33) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 150 And seff <= 220 And qc > 21 And qc <= 27) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 100 And seff <= 150 And qc > 18 And qc <= 21) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 60 And seff <= 100 And qc > 14 And qc <= 18) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 50 And seff <= 60 And qc > 10 And qc <= 14) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 40 And seff <= 50 And qc > 8 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 30 And seff <= 40 And qc > 7 And qc <= 8) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 20 And seff <= 30 And qc > 6 And qc <= 7) Then : gs_cpt_drbaldi_sigraf = True : ret = 90

            ElseIf (seff > 350 And seff <= 500 And qc > 27 And qc <= 33) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 210 And seff <= 350 And qc > 20 And qc <= 27) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 140 And seff <= 210 And qc > 17 And qc <= 20) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 90 And seff <= 140 And qc > 12 And qc <= 17) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 60 And seff <= 90 And qc > 10 And qc <= 12) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 40 And seff <= 60 And qc > 8 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 30 And seff <= 40 And qc > 7 And qc <= 8) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 20 And seff <= 30 And qc > 6 And qc <= 7) Then : gs_cpt_drbaldi_sigraf = True : ret = 80

            ElseIf (seff > 340 And seff <= 500 And qc > 20 And qc <= 27) Then : gs_cpt_drbaldi_sigraf = True : ret = 70
            ElseIf (seff > 210 And seff <= 340 And qc > 17 And qc <= 20) Then : gs_cpt_drbaldi_sigraf = True : ret = 70
            ElseIf (seff > 140 And seff <= 210 And qc > 12 And qc <= 17) Then : gs_cpt_drbaldi_sigraf = True : ret = 70
            ElseIf (seff > 90 And seff <= 140 And qc > 10 And qc <= 12) Then : gs_cpt_drbaldi_sigraf = True : ret = 70
            ElseIf (seff > 60 And seff <= 90 And qc > 8 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 70
            ElseIf (seff > 40 And seff <= 60 And qc > 7 And qc <= 8) Then : gs_cpt_drbaldi_sigraf = True : ret = 70
            ElseIf (seff > 30 And seff <= 40 And qc > 5 And qc <= 7) Then : gs_cpt_drbaldi_sigraf = True : ret = 70

            ElseIf (seff > 340 And seff <= 500 And qc > 17 And qc <= 20) Then : gs_cpt_drbaldi_sigraf = True : ret = 60
            ElseIf (seff > 210 And seff <= 340 And qc > 12 And qc <= 17) Then : gs_cpt_drbaldi_sigraf = True : ret = 60
            ElseIf (seff > 140 And seff <= 210 And qc > 10 And qc <= 12) Then : gs_cpt_drbaldi_sigraf = True : ret = 60
            ElseIf (seff > 90 And seff <= 140 And qc > 8 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 60
            ElseIf (seff > 60 And seff <= 90 And qc > 7 And qc <= 8) Then : gs_cpt_drbaldi_sigraf = True : ret = 60
            ElseIf (seff > 40 And seff <= 60 And qc > 6 And qc <= 7) Then : gs_cpt_drbaldi_sigraf = True : ret = 60
            ElseIf (seff > 30 And seff <= 40 And qc > 5 And qc <= 6) Then : gs_cpt_drbaldi_sigraf = True : ret = 60

            ElseIf (seff > 330 And seff <= 500 And qc > 12 And qc <= 17) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 210 And seff <= 330 And qc > 10 And qc <= 12) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 160 And seff <= 210 And qc > 8 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 110 And seff <= 160 And qc > 7 And qc <= 8) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 80 And seff <= 110 And qc > 6 And qc <= 7) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 60 And seff <= 80 And qc > 5 And qc <= 6) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 50 And seff <= 60 And qc > 4 And qc <= 5) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 40 And seff <= 50 And qc > 3 And qc <= 4) Then : gs_cpt_drbaldi_sigraf = True : ret = 50

            ElseIf (seff > 310 And seff <= 500 And qc > 10 And qc <= 12) Then : gs_cpt_drbaldi_sigraf = True : ret = 40
            ElseIf (seff > 200 And seff <= 310 And qc > 8 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 40
            ElseIf (seff > 140 And seff <= 200 And qc > 7 And qc <= 8) Then : gs_cpt_drbaldi_sigraf = True : ret = 40
            ElseIf (seff > 100 And seff <= 140 And qc > 6 And qc <= 7) Then : gs_cpt_drbaldi_sigraf = True : ret = 40
            ElseIf (seff > 80 And seff <= 100 And qc > 5 And qc <= 6) Then : gs_cpt_drbaldi_sigraf = True : ret = 40
            ElseIf (seff > 60 And seff <= 80 And qc > 4 And qc <= 5) Then : gs_cpt_drbaldi_sigraf = True : ret = 40
            ElseIf (seff > 40 And seff <= 60 And qc > 3 And qc <= 4) Then : gs_cpt_drbaldi_sigraf = True : ret = 40

            ElseIf (seff > 300 And seff <= 500 And qc > 8 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 30
            ElseIf (seff > 180 And seff <= 300 And qc > 6 And qc <= 8) Then : gs_cpt_drbaldi_sigraf = True : ret = 30
            ElseIf (seff > 100 And seff <= 180 And qc > 5 And qc <= 6) Then : gs_cpt_drbaldi_sigraf = True : ret = 30
            ElseIf (seff > 70 And seff <= 100 And qc > 3 And qc <= 5) Then : gs_cpt_drbaldi_sigraf = True : ret = 30
            ElseIf (seff > 30 And seff <= 70 And qc > 2 And qc <= 3) Then : gs_cpt_drbaldi_sigraf = True : ret = 30

            ElseIf (seff > 200 And seff <= 500 And qc > 5 And qc <= 7) Then : gs_cpt_drbaldi_sigraf = True : ret = 20
            ElseIf (seff > 50 And seff <= 200 And qc > 2 And qc <= 5) Then : gs_cpt_drbaldi_sigraf = True : ret = 20

            Else : Throw New Exception("Quota: " & z & " m Valore non individuato sul grafico!")
            End If
        Else ' sovraconsolidate
            ' Same cell layout for overconsolidated sand, with higher qc bands for each Dr.
            ' Example: seff 100 with qc 30 falls in the 100 group (seff 80 to 130, qc 28 to 35).
            ' No cell here accepts seff of 30 or less, so such a stress always throws.
            If (seff > 320 And seff <= 500 And qc > 58 And qc <= 70) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 200 And seff <= 320 And qc > 46 And qc <= 58) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 130 And seff <= 200 And qc > 35 And qc <= 46) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 80 And seff <= 130 And qc > 28 And qc <= 35) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 50 And seff <= 80 And qc > 21 And qc <= 28) Then : gs_cpt_drbaldi_sigraf = True : ret = 100
            ElseIf (seff > 40 And seff <= 50 And qc > 19 And qc <= 21) Then : gs_cpt_drbaldi_sigraf = True : ret = 100

            ElseIf (seff > 320 And seff <= 500 And qc > 46 And qc <= 58) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 200 And seff <= 320 And qc > 35 And qc <= 46) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 130 And seff <= 200 And qc > 28 And qc <= 35) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 80 And seff <= 130 And qc > 21 And qc <= 28) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 50 And seff <= 80 And qc > 16 And qc <= 21) Then : gs_cpt_drbaldi_sigraf = True : ret = 90
            ElseIf (seff > 40 And seff <= 50 And qc > 14 And qc <= 16) Then : gs_cpt_drbaldi_sigraf = True : ret = 90

            ElseIf (seff > 320 And seff <= 500 And qc > 35 And qc <= 46) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 200 And seff <= 320 And qc > 28 And qc <= 35) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 130 And seff <= 200 And qc > 21 And qc <= 28) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 80 And seff <= 130 And qc > 16 And qc <= 21) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 50 And seff <= 80 And qc > 14 And qc <= 16) Then : gs_cpt_drbaldi_sigraf = True : ret = 80
            ElseIf (seff > 30 And seff <= 50 And qc > 10 And qc <= 14) Then : gs_cpt_drbaldi_sigraf = True : ret = 80

            ElseIf (seff > 320 And seff <= 500 And qc > 28 And qc <= 35) Then : gs_cpt_drbaldi_sigraf = True : ret = 70
            ElseIf (seff > 200 And seff <= 320 And qc > 21 And qc <= 28) Then : gs_cpt_drbaldi_sigraf = True : ret = 70
            ElseIf (seff > 130 And seff <= 200 And qc > 16 And qc <= 21) Then : gs_cpt_drbaldi_sigraf = True : ret = 70
            ElseIf (seff > 80 And seff <= 130 And qc > 14 And qc <= 16) Then : gs_cpt_drbaldi_sigraf = True : ret = 70
            ElseIf (seff > 50 And seff <= 80 And qc > 10 And qc <= 14) Then : gs_cpt_drbaldi_sigraf = True : ret = 70
            ElseIf (seff > 30 And seff <= 50 And qc > 9 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 70

            ElseIf (seff > 320 And seff <= 500 And qc > 21 And qc <= 28) Then : gs_cpt_drbaldi_sigraf = True : ret = 60
            ElseIf (seff > 200 And seff <= 320 And qc > 16 And qc <= 21) Then : gs_cpt_drbaldi_sigraf = True : ret = 60
            ElseIf (seff > 130 And seff <= 200 And qc > 14 And qc <= 16) Then : gs_cpt_drbaldi_sigraf = True : ret = 60
            ElseIf (seff > 80 And seff <= 130 And qc > 10 And qc <= 14) Then : gs_cpt_drbaldi_sigraf = True : ret = 60
            ElseIf (seff > 50 And seff <= 80 And qc > 9 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 60
            ElseIf (seff > 30 And seff <= 50 And qc > 8 And qc <= 9) Then : gs_cpt_drbaldi_sigraf = True : ret = 60

            ElseIf (seff > 320 And seff <= 500 And qc > 16 And qc <= 21) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 200 And seff <= 320 And qc > 14 And qc <= 16) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 130 And seff <= 200 And qc > 10 And qc <= 14) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 80 And seff <= 130 And qc > 9 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 50 And seff <= 80 And qc > 8 And qc <= 9) Then : gs_cpt_drbaldi_sigraf = True : ret = 50
            ElseIf (seff > 30 And seff <= 50 And qc > 6 And qc <= 8) Then : gs_cpt_drbaldi_sigraf = True : ret = 50

            ElseIf (seff > 320 And seff <= 500 And qc > 14 And qc <= 16) Then : gs_cpt_drbaldi_sigraf = True : ret = 40
            ElseIf (seff > 200 And seff <= 320 And qc > 10 And qc <= 14) Then : gs_cpt_drbaldi_sigraf = True : ret = 40
            ElseIf (seff > 130 And seff <= 200 And qc > 9 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 40
            ElseIf (seff > 80 And seff <= 130 And qc > 8 And qc <= 9) Then : gs_cpt_drbaldi_sigraf = True : ret = 40
            ElseIf (seff > 50 And seff <= 80 And qc > 7 And qc <= 8) Then : gs_cpt_drbaldi_sigraf = True : ret = 40
            ElseIf (seff > 30 And seff <= 50 And qc > 6 And qc <= 7) Then : gs_cpt_drbaldi_sigraf = True : ret = 40

            ElseIf (seff > 320 And seff <= 500 And qc > 10 And qc <= 14) Then : gs_cpt_drbaldi_sigraf = True : ret = 30
            ElseIf (seff > 200 And seff <= 320 And qc > 9 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 30
            ElseIf (seff > 130 And seff <= 200 And qc > 8 And qc <= 9) Then : gs_cpt_drbaldi_sigraf = True : ret = 30
            ElseIf (seff > 90 And seff <= 130 And qc > 6 And qc <= 8) Then : gs_cpt_drbaldi_sigraf = True : ret = 30
            ElseIf (seff > 60 And seff <= 90 And qc > 4 And qc <= 6) Then : gs_cpt_drbaldi_sigraf = True : ret = 30
            ElseIf (seff > 30 And seff <= 60 And qc > 3 And qc <= 4) Then : gs_cpt_drbaldi_sigraf = True : ret = 30

            ElseIf (seff > 200 And seff <= 500 And qc > 7 And qc <= 10) Then : gs_cpt_drbaldi_sigraf = True : ret = 20
            ElseIf (seff > 30 And seff <= 200 And qc > 2 And qc <= 7) Then : gs_cpt_drbaldi_sigraf = True : ret = 20

            Else : Throw New Exception("Quota: " & z & " m Valore non individuato sul grafico!")
            End If
        End If
        ' ret is set in every branch that does not throw, so it always holds one of the chart
        ' values 20 to 100 in steps of 10.
        Return ret
    End Function

    ' Funzione restituisce la Dr secondo Jamiol-Skopek 
    ' z è espressa in m, Dr espressa come % 
    Public Function CptDrJamiol(ByVal z As Double) As Integer
        Dim qc As Double
        Dim fs As Double
        Dim seff As Double
        Dim ret As Integer
        Dim ps As Integer
        ' No lithology or OCR check is made here, so the formula is applied to any soil that has a
        ' stratum at z.
        TrovaQc(z, ps, qc, fs)
        ' The stress is scaled by 0.10197 before both the sign test and the formula.
        seff = CalcTensEff(z) * 0.10197 ' Kg/cmq
        If (seff <= 0.0) Then Throw New Exception("Tensione verticale efficace negativa!")
        ' Dr = -98 + 66 log10(qc * 101.97 / sqrt(seff)), floored at -1 and rounded by CInt.
        ' Example: qc 2 and scaled seff 4 give log10(101.97), about 2.0085, so -98 + 132.56 =
        ' 34.56, rounded to 35.
        ret = CInt(Math.Max(-1.0, -98.0 + 66.0 * Math.Log10(qc * 101.97 / Math.Sqrt(seff))))
        ' Results are clamped to 0 to 100, so the -1 floor ends up as 0. Example: qc 10 and scaled
        ' seff 1 give about 100.56, rounded to 101 and returned as 100.
        If (ret > 100) Then
            Return 100
        ElseIf (ret < 0) Then
            Return 0
        Else : Return ret
        End If
    End Function

    ' Funzione restituisce la Dr secondo Harman per sabbie normalmente consolidate 
    ' z è espressa in m, Dr espressa come % 
    Public Function CptDrHarman(ByVal z As Double) As Integer
        Dim qc As Double
        Dim fs As Double
        Dim seff As Double
        Dim ret As Integer
        Dim ps As Integer
        TrovaQc(z, ps, qc, fs)
        ' qc is scaled by 10.1971 before use; the stress sign test runs on the unscaled value, and
        ' only then is the stress scaled by 0.0101971.
        qc *= 10.1971
        seff = CalcTensEff(z)
        If (seff <= 0.0) Then Throw New Exception("Tensione verticale efficace negativa!")
        seff *= 0.0101971
        ' Accepts the same nine lithology classes as CptDrBaldi.
        Dim litho As Litologia = RetinoClassificazione2(gs_punret(ps))
        If (litho <> Litologia.LimoSabbioso And litho <> Litologia.SabbiaArgillosa And _
            litho <> Litologia.SabbiaConFinePlastico And litho <> Litologia.SabbiaFine And _
            litho <> Litologia.SabbiaLimosa And litho <> Litologia.SabbiaMedia And _
            litho <> Litologia.SabbiaGrossa And litho <> Litologia.SabbiaGhiaia And _
            litho <> Litologia.ArgillaSabbiosa) Then
            Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie normalmente consolidate!")
        End If
        ' Besides sand lithology the stratum must have gs_OCR exactly 1.0, so the flag below is
        ' set only when both checks pass.
        If (gs_OCR(ps) <> 1.0) Then Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie normalmente consolidate!")
        gs_cpt_drharman_sisab = True
        ' Dr = 34.36 ln(qc / (12.3 seff^0.7)) with the scaled values, floored at -1 and rounded by
        ' CInt. Example: scaled qc 123 and scaled seff 1 give 34.36 ln 10, about 79.1, so 79.
        ret = CInt(Math.Max(-1.0, 34.36 * Math.Log(qc / (12.3 * Math.Pow(seff, 0.7)))))
        ' Clamped to 0 to 100 as in CptDrJamiol, so a qc too low for the stress yields 0.
        If (ret > 100) Then
            Return 100
        ElseIf (ret < 0) Then
            Return 0
        Else : Return ret
        End If
    End Function

End Module 'ModuleCPT

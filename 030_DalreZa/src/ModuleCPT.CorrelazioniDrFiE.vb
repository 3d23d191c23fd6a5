' Turns a cone penetration reading at depth z into three kinds of soil parameter: relative density
' as a 0..100 percentage, friction angle and deformation modulus. Every method begins with
' TrovaQc, which fills the tip value qc, the sleeve value fs and an index ps. That index is used
' to read gs_punret, which RetinoClassificazione2 turns into a Litologia, and gs_OCR. Most methods
' also take the effective vertical stress from CalcTensEff and throw when it is not positive.
' Methods that need Dr choose one of five density correlations through their own module-level
' selector (gs_cptdr, gs_cptdr2, gs_cptdr3 or gs_cptdrE). Outside the accepted lithologies or
' chart ranges they throw messages that include the depth.
Imports IS_Esterni.Funzioni
Imports IS_Geotecnica.LetturaParamGeotec
Imports IS_Geotecnica.CalcoliGeotecnici
Imports IS_MideVanBase.ConstantsSpace
Imports IS_MideVanCond03.ConstantsSpaceOmia
Imports IS_MideVanBase
Imports DalreZa.ModuleLito
Imports DalreZa.ModuleParamGeo
Imports DalreZa.ModuleGeo1

Imports DalreZa.ModuleGeoTec
Imports IS_Esterni

Partial Module ModuleCPT

#Region "Correlazioni"

#Region "Densita' relativa"

    'Dr
    Function CptDrSchmertmann(ByVal z As Double) As Integer
        ' Returns relative density as an Integer percentage. Assigning the Double result to the
        ' Integer function name rounds it, and the last two checks then keep it within 0..100.
        Dim fs As Double
        Dim ps As Integer
        Dim qc, tensv As Double
        ' TrovaQc fills ps, qc and fs by reference for depth z. This correlation only needs qc.
        TrovaQc(z, ps, qc, fs)
        ' qc and the stress are scaled by 10.1971 and 0.0101971. These factors differ by exactly
        ' 1000, and the same pair is used by the log-based friction correlations below.
        qc = qc * 10.1971
        tensv = CalcTensEff(z)
        ' The stress goes into a logarithm, so zero or negative values are rejected before any
        ' arithmetic.
        If tensv <= 0 Then Throw New Exception("Tensione verticale efficace negativa!")
        tensv = tensv * 0.0101971
        ' Math.Max keeps the value finite: a qc of 0 gives Log = -Infinity, which Max turns into
        ' -1, and that becomes 0 below. Example with scaled qc = 100 and stress = 1: -97.8 +
        ' 36.6·4.605 - 0 = 70.7, which is stored as 71.
        CptDrSchmertmann = Math.Max(-1.0, -97.8 + 36.6 * Math.Log(qc) - 26.9 * Math.Log(tensv))
        ' These checks run on the already-rounded Integer, so any value above 100 becomes exactly
        ' 100.
        If CptDrSchmertmann > 100 Then Return 100
        If CptDrSchmertmann < 0 Then Return 0
    End Function

    ''' <summary>
    ''' Uses the raw qc and stress with no scaling. Example: qc = 10 and stress = 100 give
    ''' sqrt(10000) = 100, so 10·1000/100 = 100, log10 = 2, and 68·(2 - 1) = 68.
    ''' </summary>
    Function CptDrLancellotta(ByVal z As Double) As Integer
        Dim fs As Double
        Dim ps As Integer
        Dim qc, tensv As Double
        TrovaQc(z, ps, qc, fs)
        tensv = CalcTensEff(z)
        If tensv <= 0 Then Throw New Exception("Tensione verticale efficace negativa!")
        ' The -1 floor from Math.Max has the same role as in the Schmertmann correlation: the
        ' value stays finite when qc is 0.
        CptDrLancellotta = Math.Max(-1.0, 68 * (Math.Log10(qc * 1000 / (Math.Sqrt(100 * tensv))) - 1))
        If CptDrLancellotta > 100 Then Return 100
        If CptDrLancellotta < 0 Then Return 0
    End Function


#End Region

#Region "Angolo attrito"


    'Fi Schmert (Robertson-Campanella) 10.91 11.91

    Function CptFiSchmert(ByVal z As Double) As Integer

        ' Friction angle from relative density, with a separate Dr range for each soil group. The
        ' result is rounded to an Integer when it is returned.
        Dim Dr As Integer
        Dim fi As Double
        Dim litol As Litologia
        Dim ps As Integer
        Dim qc As Double
        Dim fs As Double

        TrovaQc(z, ps, qc, fs)

        ' gs_cptdr selects the density correlation. Any value not listed leaves Dr at 0. Dr is
        ' computed before the lithology check, so an error raised inside a density correlation
        ' appears even for layers this method would reject.
        Select Case gs_cptdr
            Case DrCorrelCPT.baldi
                Dr = CptDrBaldi(z)
            Case DrCorrelCPT.jamiol
                Dr = CptDrJamiol(z)
            Case DrCorrelCPT.harman
                Dr = CptDrHarman(z)
            Case DrCorrelCPT.schmertmann
                Dr = CptDrSchmertmann(z)
            Case DrCorrelCPT.lancellotta
                Dr = CptDrLancellotta(z)
        End Select

        ' ps, which TrovaQc set for this depth, picks the classification entry that decides the
        ' soil group.
        litol = RetinoClassificazione2(gs_punret(ps))

        Select Case litol
            Case Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, Litologia.ArgillaSabbiosa
                ' Dr 0..100 is mapped onto the angle range for the group. For example, fine sand
                ' with Dr 50 gives 30.
                fi = InterpolaLin(Dr, 0, 100, 28, 32)
            Case Litologia.LimoSabbioso, Litologia.SabbiaLimosa, Litologia.SabbiaMedia
                fi = InterpolaLin(Dr, 0, 100, 31.3, 43)
            Case Litologia.SabbiaGrossa
                fi = InterpolaLin(Dr, 0, 100, 34.5, 45)
            Case Litologia.Ghiaia, Litologia.Ghiaietto, Litologia.SabbiaGhiaia
                fi = InterpolaLin(Dr, 0, 100, 38, 46)
            Case Else
                ' Silts, clays and any Litologia not listed above end up here.
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie e alle ghiaie!")
        End Select

        If fi < 0 Then fi = 0
        Return fi

    End Function

    'Fi Kleven (Robertson-Campanella) 11.92 11.93

    Function CptFiKleven(ByVal z As Double) As Integer
        ' Friction angle from a two-way chart: first the stress band fixes the angles at Dr 60 and
        ' Dr 100, then Dr is interpolated between them.
        Dim Dr As Integer
        Dim phi10, phi100, fi, qc, fs, tensv As Double
        Dim ps As Integer

        TrovaQc(z, ps, qc, fs)

        tensv = CalcTensEff(z)
        If tensv <= 0 Then Throw New Exception("Tensione verticale efficace negativa!")

        ' This method has its own selector, gs_cptdr2, so it can use a different density
        ' correlation from CptFiSchmert.
        Select Case gs_cptdr2
            Case DrCorrelCPT.baldi
                Dr = CptDrBaldi(z)
            Case DrCorrelCPT.jamiol
                Dr = CptDrJamiol(z)
            Case DrCorrelCPT.harman
                Dr = CptDrHarman(z)
            Case DrCorrelCPT.schmertmann
                Dr = CptDrSchmertmann(z)
            Case DrCorrelCPT.lancellotta
                Dr = CptDrLancellotta(z)
        End Select

        ' Bands use raw stress with (low, high] limits. Example: stress 150 with Dr 80 falls in
        ' the 100..200 band. The angles become 35.5 and 43.75, and Dr 80 lies halfway between 60
        ' and 100, giving 39.625, which is returned as 40.
        If tensv > 400 And tensv <= 800 Then
            phi10 = InterpolaLin(tensv, 400, 800, 34, 33)
            phi100 = InterpolaLin(tensv, 400, 800, 42, 40)
            fi = InterpolaLin(Dr, 60, 100, phi10, phi100)
            If fi < 0 Then fi = 0
            Return fi
        ElseIf tensv > 200 And tensv <= 400 Then
            phi10 = InterpolaLin(tensv, 200, 400, 35, 34)
            phi100 = InterpolaLin(tensv, 200, 400, 43, 42)
            fi = InterpolaLin(Dr, 60, 100, phi10, phi100)
            If fi < 0 Then fi = 0
            Return fi
        ElseIf tensv > 100 And tensv <= 200 Then
            phi10 = InterpolaLin(tensv, 100, 200, 36, 35)
            phi100 = InterpolaLin(tensv, 100, 200, 44.5, 43)
            fi = InterpolaLin(Dr, 60, 100, phi10, phi100)
            Return fi
        ElseIf tensv > 50 And tensv <= 100 Then
            phi10 = InterpolaLin(tensv, 50, 100, 37, 36)
            phi100 = InterpolaLin(tensv, 50, 100, 45.5, 44.5)
            fi = InterpolaLin(Dr, 60, 100, phi10, phi100)
            If fi < 0 Then fi = 0
            Return fi
        ElseIf tensv > 25 And tensv <= 50 Then
            phi10 = InterpolaLin(tensv, 25, 50, 37.5, 37)
            phi100 = InterpolaLin(tensv, 25, 50, 46.5, 45.5)
            fi = InterpolaLin(Dr, 60, 100, phi10, phi100)
            If fi < 0 Then fi = 0
            Return fi
        ElseIf tensv > 10 And tensv <= 25 Then
            phi10 = InterpolaLin(tensv, 10, 25, 39, 37.5)
            phi100 = InterpolaLin(tensv, 10, 25, 47.5, 46)
            fi = InterpolaLin(Dr, 60, 100, phi10, phi100)
            If fi < 0 Then fi = 0
            Return fi
        ElseIf tensv = 10 Then
            fi = InterpolaLin(Dr, 40, 100, 34, 47.5)
            If fi < 0 Then fi = 0
            Return fi
        Else
            ' Stress below 10 (but positive) or above 800 matches no band.
            Throw New Exception("Quota: " & z & " m Valore non individuato!")
        End If

    End Function

    'Fi RobCam (Robertson-Campanella) 11.94

    Function CptFiRobCam(ByVal z As Double) As Integer
        ' Friction angle looked up from a chart of raw stress against raw qc for sand-type layers
        ' only. The result is a fixed angle between 30 and 48 in steps of 2.
        Dim Dr As Integer
        Dim litol As Litologia
        Dim ps As Integer
        Dim qc As Double
        Dim fs As Double
        Dim tensv As Double

        TrovaQc(z, ps, qc, fs)

        tensv = CalcTensEff(z)
        If tensv <= 0 Then Throw New Exception("Tensione verticale efficace negativa!")

        ' gs_cptdr3 selects the density correlation for this method. Dr does not enter any of the
        ' chart branches below.
        Select Case gs_cptdr3
            Case DrCorrelCPT.baldi
                Dr = CptDrBaldi(z)
            Case DrCorrelCPT.jamiol
                Dr = CptDrJamiol(z)
            Case DrCorrelCPT.harman
                Dr = CptDrHarman(z)
            Case DrCorrelCPT.schmertmann
                Dr = CptDrSchmertmann(z)
            Case DrCorrelCPT.lancellotta
                Dr = CptDrLancellotta(z)
        End Select

        litol = RetinoClassificazione2(gs_punret(ps))

        Select Case litol
            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, Litologia.SabbiaGhiaia, Litologia.ArgillaSabbiosa

                ' This flag is set before the chart lookup, so it stays True even if no chart cell
                ' matches and the method throws. The flags in this file are only ever set to True
                ' here, never cleared.
                gs_cpt_firobcam_sisab = True

                ' Branches are tested in order, so the first match wins. Where regions overlap,
                ' for example stress 85..125 with qc 5..7 in the 38 row against the 36 row, the
                ' higher angle is returned. Reordering changes the results.
                If tensv > 60 And tensv <= 90 And (qc > 30 And qc <= 48) Then
                    ' gs_cpt_firobcam_sigra records that a chart cell was matched. Every matching
                    ' branch sets it before returning.
                    gs_cpt_firobcam_sigra = True
                    Return 48
                ElseIf tensv > 30 And tensv <= 60 And (qc > 18 And qc <= 30) Then
                    gs_cpt_firobcam_sigra = True
                    Return 48
                ElseIf tensv > 20 And tensv <= 30 And (qc > 10 And qc <= 18) Then
                    gs_cpt_firobcam_sigra = True
                    Return 48
                ElseIf tensv > 15 And tensv <= 20 And (qc > 7 And qc <= 10) Then
                    gs_cpt_firobcam_sigra = True
                    Return 48
                ElseIf tensv > 10 And tensv <= 15 And (qc > 4 And qc <= 7) Then
                    gs_cpt_firobcam_sigra = True
                    Return 48

                ElseIf tensv > 100 And tensv <= 155 And (qc > 32 And qc <= 48) Then
                    gs_cpt_firobcam_sigra = True
                    Return 46
                ElseIf tensv > 70 And tensv <= 100 And (qc > 20 And qc <= 32) Then
                    gs_cpt_firobcam_sigra = True
                    Return 46
                ElseIf tensv > 40 And tensv <= 70 And (qc > 12 And qc <= 20) Then
                    ' Example: stress 50 with qc 15 fails every 48 row (30..60 needs qc 18..30)
                    ' and lands here, returning 46.
                    gs_cpt_firobcam_sigra = True
                    Return 46
                ElseIf tensv > 25 And tensv <= 40 And (qc > 8 And qc <= 12) Then
                    gs_cpt_firobcam_sigra = True
                    Return 46
                ElseIf tensv > 20 And tensv <= 25 And (qc > 5 And qc <= 8) Then
                    gs_cpt_firobcam_sigra = True
                    Return 46
                ElseIf tensv > 15 And tensv <= 20 And (qc > 4 And qc <= 5) Then
                    gs_cpt_firobcam_sigra = True
                    Return 46

                ElseIf tensv > 155 And tensv <= 250 And (qc > 32 And qc <= 48) Then
                    gs_cpt_firobcam_sigra = True
                    Return 44
                ElseIf tensv > 100 And tensv <= 155 And (qc > 20 And qc <= 32) Then
                    gs_cpt_firobcam_sigra = True
                    Return 44
                ElseIf tensv > 70 And tensv <= 100 And (qc > 12 And qc <= 20) Then
                    gs_cpt_firobcam_sigra = True
                    Return 44
                ElseIf tensv > 40 And tensv <= 70 And (qc > 8 And qc <= 12) Then
                    gs_cpt_firobcam_sigra = True
                    Return 44
                ElseIf tensv > 25 And tensv <= 40 And (qc > 5 And qc <= 8) Then
                    gs_cpt_firobcam_sigra = True
                    Return 44
                ElseIf tensv > 20 And tensv <= 25 And (qc > 4 And qc <= 5) Then
                    gs_cpt_firobcam_sigra = True
                    Return 44
                ElseIf tensv > 15 And tensv <= 20 And (qc > 3 And qc <= 4) Then
                    gs_cpt_firobcam_sigra = True
                    Return 44

                ElseIf tensv > 250 And tensv <= 390 And (qc > 32 And qc <= 48) Then
                    gs_cpt_firobcam_sigra = True
                    Return 42
                ElseIf tensv > 155 And tensv <= 250 And (qc > 20 And qc <= 32) Then
                    gs_cpt_firobcam_sigra = True
                    Return 42
                ElseIf tensv > 100 And tensv <= 155 And (qc > 12 And qc <= 20) Then
                    gs_cpt_firobcam_sigra = True
                    Return 42
                ElseIf tensv > 70 And tensv <= 100 And (qc > 8 And qc <= 12) Then
                    gs_cpt_firobcam_sigra = True
                    Return 42
                ElseIf tensv > 40 And tensv <= 70 And (qc > 5 And qc <= 8) Then
                    gs_cpt_firobcam_sigra = True
                    Return 42
                ElseIf tensv > 25 And tensv <= 40 And (qc > 4 And qc <= 5) Then
                    gs_cpt_firobcam_sigra = True
                    Return 42
                ElseIf tensv > 20 And tensv <= 25 And (qc > 3 And qc <= 4) Then
                    gs_cpt_firobcam_sigra = True
                    Return 42

                ElseIf tensv > 270 And tensv <= 390 And (qc > 21 And qc <= 32) Then
                    gs_cpt_firobcam_sigra = True
                    Return 40
                ElseIf tensv > 180 And tensv <= 270 And (qc > 14 And qc <= 21) Then
                    gs_cpt_firobcam_sigra = True
                    Return 40
                ElseIf tensv > 130 And tensv <= 180 And (qc > 10 And qc <= 14) Then
                    gs_cpt_firobcam_sigra = True
                    Return 40
                ElseIf tensv > 90 And tensv <= 130 And (qc > 7 And qc <= 10) Then
                    gs_cpt_firobcam_sigra = True
                    Return 40
                ElseIf tensv > 70 And tensv <= 90 And (qc > 5 And qc <= 7) Then
                    gs_cpt_firobcam_sigra = True
                    Return 40
                ElseIf tensv > 40 And tensv <= 70 And (qc > 4 And qc <= 5) Then
                    gs_cpt_firobcam_sigra = True
                    Return 40
                ElseIf tensv > 25 And tensv <= 40 And (qc > 3 And qc <= 4) Then
                    gs_cpt_firobcam_sigra = True
                    Return 40
                ElseIf tensv > 20 And tensv <= 25 And (qc > 2 And qc <= 3) Then
                    gs_cpt_firobcam_sigra = True
                    Return 40

                ElseIf tensv > 270 And tensv <= 390 And (qc > 14 And qc <= 21) Then
                    gs_cpt_firobcam_sigra = True
                    Return 38
                ElseIf tensv > 180 And tensv <= 270 And (qc > 9 And qc <= 14) Then
                    gs_cpt_firobcam_sigra = True
                    Return 38
                ElseIf tensv > 125 And tensv <= 180 And (qc > 7 And qc <= 9) Then
                    gs_cpt_firobcam_sigra = True
                    Return 38
                ElseIf tensv > 85 And tensv <= 125 And (qc > 5 And qc <= 7) Then
                    gs_cpt_firobcam_sigra = True
                    Return 38
                ElseIf tensv > 70 And tensv <= 85 And (qc > 4 And qc <= 5) Then
                    gs_cpt_firobcam_sigra = True
                    Return 38
                ElseIf tensv > 50 And tensv <= 70 And (qc > 3 And qc <= 4) Then
                    gs_cpt_firobcam_sigra = True
                    Return 38
                ElseIf tensv > 25 And tensv <= 50 And (qc > 2 And qc <= 3) Then
                    gs_cpt_firobcam_sigra = True
                    Return 38

                ElseIf tensv > 300 And tensv <= 380 And (qc > 10 And qc <= 13) Then
                    gs_cpt_firobcam_sigra = True
                    Return 36
                ElseIf tensv > 230 And tensv <= 300 And (qc > 8 And qc <= 10) Then
                    gs_cpt_firobcam_sigra = True
                    Return 36
                ElseIf tensv > 175 And tensv <= 230 And (qc > 7 And qc <= 8) Then
                    gs_cpt_firobcam_sigra = True
                    Return 36
                ElseIf tensv > 85 And tensv <= 125 And (qc > 5 And qc <= 7) Then
                    gs_cpt_firobcam_sigra = True
                    Return 36
                ElseIf tensv > 70 And tensv <= 85 And (qc > 4 And qc <= 5) Then
                    gs_cpt_firobcam_sigra = True
                    Return 36
                ElseIf tensv > 50 And tensv <= 70 And (qc > 3 And qc <= 4) Then
                    gs_cpt_firobcam_sigra = True
                    Return 36
                ElseIf tensv > 25 And tensv <= 50 And (qc > 2 And qc <= 3) Then
                    gs_cpt_firobcam_sigra = True
                    Return 36

                ElseIf tensv > 300 And tensv <= 380 And (qc > 8 And qc <= 10) Then
                    gs_cpt_firobcam_sigra = True
                    Return 34
                ElseIf tensv > 230 And tensv <= 300 And (qc > 7 And qc <= 8) Then
                    gs_cpt_firobcam_sigra = True
                    Return 34
                ElseIf tensv > 175 And tensv <= 230 And (qc > 6 And qc <= 7) Then
                    gs_cpt_firobcam_sigra = True
                    Return 34
                ElseIf tensv > 150 And tensv <= 175 And (qc > 5 And qc <= 6) Then
                    gs_cpt_firobcam_sigra = True
                    Return 34
                ElseIf tensv > 120 And tensv <= 150 And (qc > 4 And qc <= 5) Then
                    gs_cpt_firobcam_sigra = True
                    Return 34
                ElseIf tensv > 80 And tensv <= 120 And (qc > 3 And qc <= 4) Then
                    gs_cpt_firobcam_sigra = True
                    Return 34
                ElseIf tensv > 60 And tensv <= 80 And (qc > 2 And qc <= 3) Then
                    gs_cpt_firobcam_sigra = True
                    Return 34

                ElseIf tensv > 280 And tensv <= 380 And (qc > 7 And qc <= 8) Then
                    gs_cpt_firobcam_sigra = True
                    Return 32
                ElseIf tensv > 220 And tensv <= 280 And (qc > 5 And qc <= 7) Then
                    gs_cpt_firobcam_sigra = True
                    Return 32
                ElseIf tensv > 170 And tensv <= 220 And (qc > 4 And qc <= 5) Then
                    gs_cpt_firobcam_sigra = True
                    Return 32
                ElseIf tensv > 130 And tensv <= 170 And (qc > 3 And qc <= 4) Then
                    gs_cpt_firobcam_sigra = True
                    Return 32
                ElseIf tensv > 80 And tensv <= 130 And (qc > 2 And qc <= 3) Then
                    gs_cpt_firobcam_sigra = True
                    Return 32
                ElseIf tensv > 60 And tensv <= 80 And (qc > 1 And qc <= 2) Then
                    gs_cpt_firobcam_sigra = True
                    Return 32

                ElseIf tensv > 60 And tensv <= 380 And (qc > 1 And qc <= 5) Then
                    ' This last wide cell catches low qc over stresses 60..380 that no narrower
                    ' cell above has claimed.
                    gs_cpt_firobcam_sigra = True
                    Return 30

                Else
                    ' A point outside every cell throws rather than returning a guessed angle.
                    Throw New Exception("Quota: " & z & " m Valore non individuato sul grafico!")
                End If

            Case Else
                ' This method accepts no gravel classes; only the sand-type group listed above is
                ' allowed.
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie!")
        End Select

    End Function

    'Fi DurMitc (Dürrenmatt-Mitchell-Robertson) 11.96
    Function CptFiDurMitc(ByVal z As Double) As Integer
        ' Log-based friction angle on scaled qc and stress. Layers whose gs_OCR entry is not
        ' exactly 1 receive 1.5 degrees more.
        Dim litol As Litologia
        Dim ps As Integer
        Dim qc As Double
        Dim fs As Double
        Dim tensv As Double

        TrovaQc(z, ps, qc, fs)
        qc = qc * 10.1971

        tensv = CalcTensEff(z)
        If tensv <= 0 Then Throw New Exception("Tensione verticale efficace negativa!")
        tensv = tensv * 0.0101971

        litol = RetinoClassificazione2(gs_punret(ps))

        Select Case litol
            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, Litologia.SabbiaGhiaia, Litologia.ArgillaSabbiosa
                ' The flag is set for any accepted layer, before the formula runs.
                gs_cpt_fidurmit_sisab = True
                ' Only an exact 1 counts as the base case. Every other value, including values
                ' below 1, takes the +1.5 branch.
                If gs_OCR(ps) = 1 Then
                    ' Example with scaled qc = 200 and stress = 2: 14.4 + 4.8·5.298 - 4.5·0.693 =
                    ' 36.71, giving 37. The other branch gives 38.21, giving 38.
                    CptFiDurMitc = Math.Max(-1.0, 14.4 + 4.8 * Math.Log(qc) - 4.5 * Math.Log(tensv))
                    If CptFiDurMitc < 0 Then CptFiDurMitc = 0
                    Return CptFiDurMitc
                Else
                    CptFiDurMitc = Math.Max(-1.0, 14.4 + 4.8 * Math.Log(qc) - 4.5 * Math.Log(tensv) + 1.5)
                    If CptFiDurMitc < 0 Then CptFiDurMitc = 0
                    Return CptFiDurMitc
                End If
            Case Else
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie.")
        End Select

    End Function

    'Fi Caquot 11.97
    Function CptFiCaquot(ByVal z As Double) As Integer
        ' Friction angle from the log of the qc/stress ratio. Because of the scaling factors, this
        ' ratio is 1000 times the raw ratio.
        Dim litol As Litologia
        Dim ps As Integer
        Dim qc As Double
        Dim fs As Double
        Dim tensv As Double

        TrovaQc(z, ps, qc, fs)
        qc = qc * 10.1971

        tensv = CalcTensEff(z)
        If tensv <= 0 Then Throw New Exception("Tensione verticale efficace negativa!")
        tensv = tensv * 0.0101971

        litol = RetinoClassificazione2(gs_punret(ps))

        Select Case litol
            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, Litologia.SabbiaGhiaia, Litologia.ArgillaSabbiosa
                gs_cpt_ficaquot_sisab = True
                If gs_OCR(ps) = 1 Then
                    ' Example with a scaled ratio of 100: 9.8 + 4.96·4.605 = 32.64, giving 33.
                    ' With the +1.5 branch it is 34.14, giving 34. A qc of 0 gives -Infinity,
                    ' which Max turns into -1 and then 0.
                    CptFiCaquot = Math.Max(-1.0, 9.8 + 4.96 * Math.Log(qc / tensv))
                    If CptFiCaquot < 0 Then CptFiCaquot = 0
                    Return CptFiCaquot
                Else
                    CptFiCaquot = Math.Max(-1.0, 9.8 + 4.96 * Math.Log(qc / tensv) + 1.5)
                    If CptFiCaquot < 0 Then CptFiCaquot = 0
                    Return CptFiCaquot
                End If

            Case Else

                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie.")

        End Select
    End Function


    'Fi Koppejan 11.98
    Function CptFiKoppejan(ByVal z As Double) As Integer
        ' Same structure and ratio as Caquot with different constants. At a scaled ratio of 100 it
        ' gives 5.8 + 5.21·4.605 = 29.79, returned as 30, which is lower than Caquot's 33 for the
        ' same input.
        Dim litol As Litologia
        Dim ps As Integer
        Dim qc As Double
        Dim fs As Double
        Dim tensv As Double

        TrovaQc(z, ps, qc, fs)
        qc = qc * 10.1971

        tensv = CalcTensEff(z)
        If tensv <= 0 Then Throw New Exception("Tensione verticale efficace negativa!")
        tensv = tensv * 0.0101971

        litol = RetinoClassificazione2(gs_punret(ps))

        Select Case litol

            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, Litologia.SabbiaGhiaia, Litologia.ArgillaSabbiosa

                gs_cpt_fikoppej_sisab = True
                If gs_OCR(ps) = 1 Then
                    ' The +1.5 in the other branch is added before the Integer rounding, not after
                    ' it.
                    CptFiKoppejan = Math.Max(-1.0, 5.8 + 5.21 * Math.Log(qc / tensv))
                    If CptFiKoppejan < 0 Then CptFiKoppejan = 0
                    Return CptFiKoppejan
                Else
                    CptFiKoppejan = Math.Max(-1.0, 5.8 + 5.21 * Math.Log(qc / tensv) + 1.5)
                    If CptFiKoppejan < 0 Then CptFiKoppejan = 0
                    Return CptFiKoppejan
                End If

            Case Else

                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie.")

        End Select
    End Function

    'Fi DeBeer 11.99
    Function CptFiDeBeer(ByVal z As Double) As Integer
        ' Same structure again. At a scaled ratio of 100 it gives 5.9 + 4.76·4.605 = 27.82,
        ' returned as 28, the lowest of the three ratio-based correlations.
        Dim litol As Litologia
        Dim ps As Integer
        Dim qc As Double
        Dim fs As Double
        Dim tensv As Double

        TrovaQc(z, ps, qc, fs)
        qc = qc * 10.1971

        tensv = CalcTensEff(z)
        If tensv <= 0 Then Throw New Exception("Tensione verticale efficace negativa!")
        tensv = tensv * 0.0101971

        litol = RetinoClassificazione2(gs_punret(ps))

        Select Case litol
            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, Litologia.SabbiaGhiaia, Litologia.ArgillaSabbiosa
                gs_cpt_fidebeer_sisab = True
                If gs_OCR(ps) = 1 Then
                    CptFiDeBeer = Math.Max(-1.0, 5.9 + 4.76 * Math.Log(qc / tensv))
                    If CptFiDeBeer < 0 Then CptFiDeBeer = 0
                    Return CptFiDeBeer
                Else
                    CptFiDeBeer = Math.Max(-1.0, 5.9 + 4.76 * Math.Log(qc / tensv) + 1.5)
                    If CptFiDeBeer < 0 Then CptFiDeBeer = 0
                    Return CptFiDeBeer
                End If

            Case Else
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie.")
        End Select

    End Function

#End Region

#Region "Moduli di deformazione"

    'E Schmert 12.12
    Function CptESchmert(ByVal z As Double) As Double
        ' Modulus as 2.5 times raw qc converted by umis_tens_moltMPa. There is no lithology or
        ' stress check, so any layer gets a value. For example, qc = 4 gives 10 before the unit
        ' multiplier.
        Dim ps As Integer
        Dim qc As Double
        Dim fs As Double

        TrovaQc(z, ps, qc, fs)
        CptESchmert = 2.5 * qc
        CptESchmert *= umis_tens_moltMPa
    End Function

    'E Jamiol 12.13

    Sub CptEJamiol(ByVal z As Double, ByRef emin As Double, ByRef emax As Double)
        ' Fills a modulus range through the ByRef arguments instead of returning a value. For
        ' layers whose gs_OCR entry is 1 the range is 2.5 to 6 times qc; otherwise it is 6 to 10
        ' times qc.
        Dim ps As Integer
        Dim qc As Double
        Dim fs As Double

        TrovaQc(z, ps, qc, fs)
        ' On a rejected lithology the exception is thrown before emin or emax is written, so the
        ' caller's variables keep their previous values.
        Dim litol As Litologia = RetinoClassificazione2(gs_punret(ps))
        Select Case litol
            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, Litologia.SabbiaGhiaia, Litologia.ArgillaSabbiosa
                gs_cpt_Ejamiol_sisab = True
                If gs_OCR(ps) = 1 Then
                    emin = 2.5 * qc
                    emax = 6 * qc
                    emin *= umis_tens_moltMPa
                    emax *= umis_tens_moltMPa
                Else
                    emin = 6 * qc
                    emax = 10 * qc
                    emin *= umis_tens_moltMPa
                    emax *= umis_tens_moltMPa
                End If

            Case Else
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie!")
        End Select
    End Sub

    'E De Beer 12.14
    Function CptEDeBeer(ByVal z As Double) As Double
        Dim Dr As Integer
        Dim litol As Litologia
        Dim ps As Integer
        Dim qc As Double
        Dim fs As Double

        TrovaQc(z, ps, qc, fs)

        ' gs_cptdrE is the density selector used only by this modulus method.
        Select Case gs_cptdrE
            Case DrCorrelCPT.baldi
                Dr = CptDrBaldi(z)
            Case DrCorrelCPT.jamiol
                Dr = CptDrJamiol(z)
            Case DrCorrelCPT.harman
                Dr = CptDrHarman(z)
            Case DrCorrelCPT.schmertmann
                Dr = CptDrSchmertmann(z)
            Case DrCorrelCPT.lancellotta
                Dr = CptDrLancellotta(z)
        End Select

        litol = RetinoClassificazione2(gs_punret(ps))

        Select Case litol

            ' This group differs from the friction methods: it adds Ghiaia and Ghiaietto and
            ' leaves out ArgillaSabbiosa.
            Case Litologia.Ghiaia, Litologia.Ghiaietto, Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, Litologia.SabbiaGhiaia

                gs_cpt_Edebeer_sisab = True

                ' The branches are tested in order. Silty soils or low Dr always give 1.5·qc, even
                ' at high density. For example, SabbiaLimosa with Dr 90 gives 1.5·qc, and
                ' SabbiaGrossa with Dr 20 also gives 1.5·qc because Dr ≤ 35 is tested first.
                If litol = Litologia.SabbiaLimosa Or litol = Litologia.LimoSabbioso Or Dr <= 35 Then
                    CptEDeBeer = qc * 1.5
                    CptEDeBeer *= umis_tens_moltMPa
                    Return CptEDeBeer
                ElseIf litol = Litologia.SabbiaGrossa Or litol = Litologia.SabbiaGhiaia Or litol = Litologia.Ghiaia Or litol = Litologia.Ghiaietto Or Dr > 85 Then
                    ' Coarse sands and gravels, or any remaining layer with Dr above 85, take the
                    ' highest factor of 5.
                    CptEDeBeer = qc * 5
                    CptEDeBeer *= umis_tens_moltMPa
                    Return CptEDeBeer
                ElseIf Dr > 35 And Dr <= 65 Then
                    ' Only fine and medium sands, or sands with clayey or plastic fines, reach
                    ' here. For example, SabbiaMedia with Dr 50 gives 2·qc.
                    CptEDeBeer = qc * 2
                    CptEDeBeer *= umis_tens_moltMPa
                    Return CptEDeBeer
                ElseIf Dr > 65 And Dr <= 85 Then
                    ' Example: SabbiaMedia with Dr 70 gives 3·qc before the unit multiplier.
                    CptEDeBeer = qc * 3
                    CptEDeBeer *= umis_tens_moltMPa
                    Return CptEDeBeer
                Else
                    Return 0
                End If
            Case Else
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie e alle ghiaie!")
        End Select

    End Function

#End Region

#End Region

End Module

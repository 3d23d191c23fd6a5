' Derives empirical soil parameters at depth z from CPT data: Young's modulus ranges, shear
' modulus, undrained shear strength, constrained modulus, OCR and K0. Most routines start with
' TrovaQc(z, i, qc, aux), which fills the reading index i and cone resistance qc by reference; i
' then indexes gs_punret, gs_OCR and gs_straip and is passed on to Trovau. Lithology-based
' routines classify the layer with RetinoClassificazione2 and pick coefficients per soil group.
' Inside an applicable branch they set a module-level gs_cpt_* flag, and they throw an exception
' quoting z for any other soil. Stress-based results use CalcTensTot, CalcTensEff or
' CalcPressNeutra and are clamped at zero.
Imports System.Math
Imports IS_Esterni.ProvaInSitu
Imports IS_MideVanBase.PuntoSuCurva
Imports IS_Geotecnica.MacroFacie.STR_MacroFacieRetino
Partial Module ModuleCPT

    'determinano le correlazioni empiriche per le CPT
    'utilizzo dei metodi di Mayne et al (2001), Robertson 
    '(1983), Sully and Campanella (1995) and Sully et al. (1999)
    '-------------------------------------------------------

#Region "moduli moduli x CPT con ripristino gs_cpt_siarg e gs_cpt_sisab"
    ''' <summary>
    ''' Gives a modulus range as fixed multiples of qc for the classified lithology. For sands only
    ''' gs_OCR(i) exactly equal to 1 takes the 2–4 range; any other value, including below 1, takes
    ''' 6–30. With qc = 5 that is 10..20 or 30..150 before the unit factor.
    ''' </summary>
    Public Sub CptEBowles(ByVal z As Double, ByRef emin As Double, ByRef emax As Double)
        'Bowles 2008
        Dim aux As Double
        Dim i As Integer, qc As Double
        Dim lit As Litologia
        TrovaQc(z, i, qc, aux)
        lit = RetinoClassificazione2(gs_punret(i))
        'usata macrofacies
        Select Case lit
            Case Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, Litologia.SabbiaGhiaia
                gs_cpt_Ebowles_sisab = True
                'se terreno nn di recente sedimentazione
                If gs_OCR(i) = 1 Then
                    emin = 2 * qc
                    emax = 4 * qc
                Else
                    emin = 6 * qc
                    emax = 30 * qc
                End If
            Case Litologia.SabbiaArgillosa, Litologia.ArgillaSabbiosa
                gs_cpt_Ebowles_sisab = True
                emin = 3 * qc
                emax = 6 * qc
            Case Litologia.LimoSabbioso, Litologia.SabbiaLimosa
                gs_cpt_Ebowles_sisab = True
                emin = 1 * qc
                emax = 2 * qc
            Case Litologia.LimoArgilloso, Litologia.ArgillaBasPl, Litologia.ArgillaLimosa, Litologia.ArgillaMedPl, Litologia.ArgillaAltPl, Litologia.ArgillaMarnosa, Litologia.Argilliti
                gs_cpt_Ebowles_sisab = True
                emin = 3 * qc
                emax = 8 * qc
            Case Else
                ' The throw happens before the unit conversion, so emin and emax keep whatever the
                ' caller passed in and the flag stays unset.
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie ed alle argille!")
        End Select
        ' Both bounds are scaled by umis_tens_moltMPa only after the Select, so every branch is
        ' converted the same way.
        emin = emin * umis_tens_moltMPa
        emax = emax * umis_tens_moltMPa
    End Sub

    ''' <summary>
    ''' The result is computed in Double and converted to the Integer return type, rounding to the
    ''' nearest whole number. With qc = 1, 2.87·10.1971^1.335/10.1971 ≈ 6.25 before the unit factor.
    ''' </summary>
    Public Function CptGMayRix(ByVal z As Double) As Integer
        Dim aux As Double
        Dim ris As Double
        Dim i As Integer, qc As Double
        TrovaQc(z, i, qc, aux)
        'if rispetto a Minimo Mayne
        ris = 2.87 * (qc * 10.1971) ^ 1.335 / (10.1971)
        ' Clamps any negative value to zero before unit conversion.
        If ris < 0 Then ris = 0
        ris = ris * umis_tens_moltMPa
        Return ris
    End Function

    ''' <summary>
    ''' Same scheme as CptGMayRix with exponent 0.611 and coefficient 28. With qc = 1 this gives
    ''' about 11.35 before the unit factor, again rounded to an Integer on return.
    ''' </summary>
    Public Function CptGImaTom(ByVal z As Double) As Integer
        Dim aux As Double
        Dim ris As Double
        Dim i As Integer, qc As Double
        TrovaQc(z, i, qc, aux)
        'if rispetto a tomlinson
        ris = 28 * (qc * 10.197) ^ 0.611 / (10.1971)
        If ris < 0 Then ris = 0
        ris = ris * umis_tens_moltMPa
        Return ris
    End Function

    ''' <summary>
    ''' Net resistance qc·1000 − σv0 is divided by a cone factor picked by gs_OCR(i). With qc = 1
    ''' and σv0 = 100 the net value is 900: OCR ≤ 1 gives 64.3 for both bounds, OCR = 5 gives
    ''' 40.9..52.9, and OCR ≥ 10 (10 itself included) gives 30..90.
    ''' </summary>
    Public Sub CptSuLevBal(ByVal z As Double, ByRef sumin As Double, ByRef sumax As Double)
        'Tom Robertson 1982
        Dim aux As Double
        Dim qc As Double, sv0 As Double
        Dim i As Integer
        Dim lit As Litologia
        TrovaQc(z, i, qc, aux)
        sv0 = CalcTensTot(z)
        ' Total stress is checked before classification, so a non-positive σv0 throws even for
        ' non-clay layers.
        If sv0 <= 0 Then Throw New Exception("Tensione verticale totale negativa o uguale a zero!")
        'usata macrofacies
        lit = RetinoClassificazione2(gs_punret(i))
        Select Case lit
            Case Litologia.LimoArgilloso, Litologia.SabbiaArgillosa, Litologia.ArgillaBasPl, Litologia.ArgillaSabbiosa, Litologia.ArgillaMedPl, Litologia.ArgillaAltPl, Litologia.ArgillaLimosa, Litologia.ArgillaMarnosa, Litologia.Argilliti
                gs_cpt_Sulevbal_siarg = True
                If gs_OCR(i) <= 1 Then
                    sumin = (qc * 1000 - sv0) / 14
                    sumax = sumin
                ElseIf gs_OCR(i) > 1 And gs_OCR(i) < 10 Then
                    sumax = (qc * 1000 - sv0) / 17
                    sumin = (qc * 1000 - sv0) / 22
                Else
                    sumax = (qc * 1000 - sv0) / 10
                    sumin = (qc * 1000 - sv0) / 30
                End If
                ' Negative net resistance, where σv0 exceeds qc·1000, would give negative
                ' strengths, so both bounds are clamped to zero.
                If sumin < 0 Then sumin = 0
                If sumax < 0 Then sumax = 0
            Case Else
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle argille!")
        End Select
        sumin = sumin * umis_tens_moltkPa
        sumax = sumax * umis_tens_moltkPa
    End Sub

    ''' <summary>
    ''' Uses gross qc·1000 with no overburden subtraction, divided by 25 for the minimum and 15 for
    ''' the maximum. Unlike CptSuLevBal it also accepts Limo; qc = 1 gives 40..66.7 before the unit
    ''' factor.
    ''' </summary>
    Public Sub CptSuAGI(ByVal z As Double, ByRef sumin As Double, ByRef sumax As Double)
        'TOMLinson
        Dim aux As Double
        Dim qc As Double
        Dim i As Integer
        Dim lit As Litologia
        TrovaQc(z, i, qc, aux)
        'non uso sv0 nn valida Noi
        'usata macrofacies
        lit = RetinoClassificazione2(gs_punret(i))
        Select Case lit
            Case Litologia.Limo, Litologia.LimoArgilloso, Litologia.SabbiaArgillosa, Litologia.ArgillaBasPl, Litologia.ArgillaSabbiosa, Litologia.ArgillaMedPl, Litologia.ArgillaAltPl, Litologia.ArgillaLimosa, Litologia.ArgillaMarnosa, Litologia.Argilliti
                gs_cpt_suagi77_siarg = True
                sumin = (qc * 1000) / 25
                sumax = (qc * 1000) / 15
                If sumin < 0 Then sumin = 0
                If sumax < 0 Then sumax = 0
            Case Else
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo ai terreni coesivi!")
        End Select
        sumin = sumin * umis_tens_moltkPa
        sumax = sumax * umis_tens_moltkPa
    End Sub

    ''' <summary>
    ''' Both qc (·10.1971) and σ'v0 (·0.0101971 = 10.1971/1000) are rescaled by the same ratio, and
    ''' the result is divided back by 0.0101971. The net effect is Su = (qc·1000 − σ'v0)/(20.7 −
    ''' 0.18·Straip). For qc = 1, σ'v0 = 100 and Straip = 10 this is 900/18.9 ≈ 47.6.
    ''' </summary>
    Public Function CptSuLumneEide(ByVal z As Double) As Double
        'ref norvegesi
        Dim aux As Double
        Dim qc As Double, sigmvef0 As Double
        Dim i As Integer
        Dim lit As Litologia
        Dim Su As Double, Straip As Double
        TrovaQc(z, i, qc, aux)
        qc = qc * 10.1971
        Straip = gs_straip(i)
        sigmvef0 = CalcTensEff(z)
        ' The check also rejects zero, although the message mentions only negative stress.
        If sigmvef0 <= 0 Then Throw New Exception("Tensione verticale efficace negativa!")
        sigmvef0 = sigmvef0 * 0.0101971
        'deriva da correlazione lineare Af e As valori inglesi
        'quindi o li rendo tali o prima di sottrarre li riconduco a inglesi, nella pratica li lascio inglesi e normalizzo
        'i valori di pressione
        lit = RetinoClassificazione2(gs_punret(i))
        'correlazione empirica lineare
        Select Case lit
            Case Litologia.LimoArgilloso, Litologia.SabbiaArgillosa, Litologia.ArgillaBasPl, Litologia.ArgillaSabbiosa, Litologia.ArgillaMedPl, Litologia.ArgillaAltPl, Litologia.ArgillaLimosa, Litologia.ArgillaMarnosa, Litologia.Argilliti
                gs_cpt_sulumeid_siarg = True
                'per argille media sensitivity
                Su = (qc - sigmvef0) / (20.7 - 0.18 * Straip)
                Su = Su / 0.0101971
                ' Here the unit factor is applied before the zero clamp, unlike the other
                ' routines.
                Su = Su * umis_tens_moltkPa
                If Su < 0 Then Su = 0
            Case Else
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle argille!")
        End Select
        Return Su
    End Function

    ''' <summary>
    ''' Constrained modulus is Rap·qc, where the ratio Rap depends on lithology and on which qc band
    ''' the value falls in. Inside a band Rap comes from InterpolaLin with the band limits and the
    ''' two end ratios. Outside every band (qc ≤ 0, or qc above the last band for
    ''' LimoArgilloso/ArgillaLimosa and Terra) Rap is 0, so the result is 0 and the flag is not set.
    ''' </summary>
    Public Function CptMMitGard(ByVal z As Double) As Integer
        Dim Rap As Double, ris As Double
        Dim aux As Double
        Dim lit As Litologia
        Dim Mr As Double
        Dim i As Integer, qc As Double
        TrovaQc(z, i, qc, aux)
        'usata macrofacies
        lit = RetinoClassificazione2(gs_punret(i))
        Select Case lit
            Case Litologia.ArgillaBasPl
                If qc > 0 And qc <= 0.7 Then
                    gs_cpt_Mmitgar_silit = True
                    Rap = InterpolaLin(qc, 0, 0.7, 3, 8)
                ElseIf qc > 0.7 And qc <= 2 Then
                    gs_cpt_Mmitgar_silit = True
                    Rap = InterpolaLin(qc, 0.7, 2, 2, 5)
                ElseIf qc > 2 Then
                    gs_cpt_Mmitgar_silit = True
                    ' Above qc = 2, low-plasticity clay uses a fixed ratio of 1.75 instead of
                    ' interpolating.
                    Rap = 1.75
                Else
                    Rap = 0
                End If
            Case Litologia.Limo, Litologia.LimoSabbioso, Litologia.SabbiaLimosa
                If qc > 0 And qc <= 2 Then
                    gs_cpt_Mmitgar_silit = True
                    Rap = InterpolaLin(qc, 0, 2, 3, 6)
                ElseIf qc > 2 Then
                    gs_cpt_Mmitgar_silit = True
                    Rap = 2
                Else
                    Rap = 0
                End If
            Case Litologia.LimoArgilloso, Litologia.ArgillaLimosa
                If qc > 0 And qc <= 2 Then
                    gs_cpt_Mmitgar_silit = True
                    Rap = InterpolaLin(qc, 0, 2, 2, 6)
                Else
                    Rap = 0
                End If
            Case Litologia.Terra
                If qc > 0 And qc <= 0.7 Then
                    gs_cpt_Mmitgar_silit = True
                    Rap = InterpolaLin(qc, 0, 0.7, 1.5, 4)
                Else
                    Rap = 0
                End If
            ' These non-cohesive groups throw the same exception as Case Else. Listing them
            ' separately changes nothing at run time.
            Case Litologia.SabbiaArgillosa, Litologia.SabbiaFine, Litologia.SabbiaMedia, Litologia.SabbiaGhiaia, Litologia.ArgillaSabbiosa
                'no, la correlazione NON dà valori sensati per i terreni non coesivi
                Throw New Exception("Quota: " & z & " m Metodo non applicabile a questa litologia!")
            Case Else
                Throw New Exception("Quota: " & z & " m Metodo non applicabile a questa litologia!")
        End Select
        ' Mr is the value converted to the Integer return type, so fractional results are rounded.
        Mr = Rap * qc
        If Mr < 0 Then Mr = 0
        'Mpa
        Mr = Mr * umis_tens_moltMPa
        ris = Mr
        Return ris
    End Function

    ''' <summary>
    ''' Piecewise constrained modulus for sands. With gs_OCR(i) = 1 it is 4qc up to 10, 2qc + 20 up
    ''' to 50, then 120. The pieces meet at 40 and 120, so the curve has no jumps. With gs_OCR(i)
    ''' &gt; 1 it is 5qc up to 50, then 250. With qc = 20 this gives 60 or 100 before the unit
    ''' factor.
    ''' </summary>
    Public Function CptMLumnChri(ByVal z As Double) As Integer
        Dim aux As Double
        Dim lit As Litologia
        Dim Mr As Double, ris As Double
        Dim i As Integer, qc As Double
        TrovaQc(z, i, qc, aux)
        ris = 0
        'usata macrofacies
        lit = RetinoClassificazione2(gs_punret(i))
        Select Case lit
            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico, Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa, Litologia.SabbiaGhiaia, Litologia.ArgillaSabbiosa
                gs_cpt_Mlumnch_sisab = True
                'se terreno nn di recente sedimentazione
                If gs_OCR(i) = 1 Then
                    If qc > 0 And qc <= 10 Then
                        Mr = 4 * qc
                        'MPa
                        Mr = Mr * umis_tens_moltMPa
                        ris = Mr
                        Return ris
                    ElseIf qc > 10 And qc <= 50 Then
                        Mr = 2 * qc + 20
                        'MPa
                        Mr = Mr * umis_tens_moltMPa
                        ris = Mr
                        Return ris
                    ElseIf qc > 50 Then
                        Mr = 120
                        'MPa
                        Mr = Mr * umis_tens_moltMPa
                        ris = Mr
                        Return ris
                    End If
                ElseIf gs_OCR(i) > 1 Then
                    If qc >= 0 And qc <= 50 Then
                        Mr = 5 * qc
                        'MPa
                        Mr = Mr * umis_tens_moltMPa
                        ris = Mr
                        Return ris
                    ElseIf qc > 50 Then
                        Mr = 250
                        'MPa
                        Mr = Mr * umis_tens_moltMPa
                        ris = Mr
                        Return ris
                    End If
                End If
            Case Else
                Throw New Exception("Quota: " & z & " m Metodo applicabile solo alle sabbie!")
        End Select
        Return ris
    End Function

    ''' <summary>
    ''' A is the difference between the two Trovau outputs, scaled by 1000 and divided by the
    ''' neutral pressure ua. It then feeds the linear relation 0.66 + 1.43·A. With spu = 0.3, spup =
    ''' 0.2 and ua = 100, A = 1 and the result is 2.09. qc is fetched only to obtain i.
    ''' </summary>
    Public Function CptOCRSully(ByVal z As Double) As Double
        Dim aux As Double
        Dim A As Double, POCR As Double
        Dim i As Integer, qc As Double
        TrovaQc(z, i, qc, aux)
        'utilizzo supercorrezione se disponibile!!!
        Dim spu As Double, spup As Double
        Trovau(z, i, spu, spup)
        Dim ua As Double = CalcPressNeutra(z)
        ' A zero ua would divide by zero, so A falls back to 0 and the result becomes 0.66.
        If ua <> 0 Then
            A = (spu * 1000 - spup * 1000) / ua
        Else
            A = 0
        End If
        POCR = 0.66 + 1.43 * (A)
        'cosi si evita pocr negativo e uguale a 0!!!
        If POCR < 0 Then POCR = 0
        Return POCR
    End Function

    ''' <summary>
    ''' Corrected resistance qt = qc + 0.3·spup enters 0.32·(qt·1000 − σv0)/σ'v0. With qc = 1, spup
    ''' = 0.2, σv0 = 100 and σ'v0 = 60: qt = 1.06, and 0.32·960/60 = 5.12.
    ''' </summary>
    Public Function CptOCRMayHol(ByVal z As Double) As Double
        Dim aux As Double
        Dim qc As Double
        Dim i As Integer
        Dim spup As Double, sigmv0 As Double, sigmv0ef As Double, qt As Double
        Dim Pocr As Double
        TrovaQc(z, i, qc, aux)
        'impiega valori di su desunti da DMT
        'vedi pagina 115 OCR Apra
        Dim su As Double
        ' Only the second Trovau output, spup, is used; the value placed in su is not read
        ' afterwards.
        Trovau(z, i, su, spup)
        'inserita su corretta da DMT (valore reale 
        sigmv0 = CalcTensTot(z)
        If sigmv0 <= 0 Then Throw New Exception("Tensione verticale totale negativa o uguale a zero!")
        sigmv0ef = CalcTensEff(z)
        If sigmv0ef <= 0 Then Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        qt = qc + (spup * 0.3)
        Pocr = 0.32 * (qt * 1000 - sigmv0)
        Pocr = Pocr / (sigmv0ef)
        'cosi si evita pocr negativo e uguale a 0!!!
        If Pocr < 0 Then Pocr = 0
        Return Pocr
    End Function

    ''' <summary>
    ''' Uses qc + 0.2·spup, net of σv0 and normalised by σ'v0, then scaled by 0.1. With qc = 1, spup
    ''' = 0.2, σv0 = 100 and σ'v0 = 60: (1040 − 100)/60·0.1 ≈ 1.57. Both stresses must be positive
    ''' or it throws.
    ''' </summary>
    Public Function Cptk0KulMay(ByVal z As Double) As Double
        Dim ko As Double
        'NB formula valida solo per argille NC
        Dim aux As Double
        Dim qc As Double
        Dim i As Integer
        Dim spu As Double, spup As Double, sigmv02 As Double, sigmv0ef2 As Double, qc3 As Double

        TrovaQc(z, i, qc, aux)
        'impiega valori si su desunti da DMT
        'occorre che sia disponibile la profondita del metodo DMT!!!!
        Trovau(z, i, spu, spup)
        'inserita su corretta da DMT (valore reale 
        sigmv02 = CalcTensTot(z)
        If sigmv02 <= 0 Then Throw New Exception("Tensione verticale totale negativa o uguale a zero!")
        sigmv0ef2 = CalcTensEff(z)
        If sigmv0ef2 <= 0 Then Throw New Exception("Tensione verticale efficace negativa o uguale a zero!")
        qc3 = qc + (spup * 0.2)
        ko = (qc3 * 1000 - sigmv02) / sigmv0ef2
        ko *= 0.1
        'cosi si evita ko negativo
        If ko < 0 Then ko = 0
        Return ko
    End Function
#End Region

End Module

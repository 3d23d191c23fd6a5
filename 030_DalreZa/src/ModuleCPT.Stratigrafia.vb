' Builds a layered soil profile from CPT readings held in shared gs_ arrays. Each reading's qc and
' fs are classified into a lithology by the method chosen in gs_punclass. A new layer is opened
' whenever that lithology differs from the one before. CreaStratigrafiaCpt drives the scan and
' writes each layer's top depth, description, punret code, unit weight and an OCR of 1 into
' parallel arrays indexed by gs_nrostr. CreaStratigrafiaCptLitologia classifies one reading and
' picks the punret and weight for its lithology. gs_zcpt, gs_qc, gs_fs, gs_numcpt, gs_punclass and
' gs_punstru must already be filled.
Imports MideVan

Imports DalreZa.Module1

Partial Module ModuleCPT

    ''' <summary>
    ''' Rebuilds the layer arrays from scratch. gs_nrostr ends as the count of layers written, and
    ''' gs_hultst is set only when the scan reaches the end.
    ''' </summary>
    Public Sub CreaStratigrafiaCpt()
        Dim litocpt As String = String.Empty

        ' With no classification selected, the routine returns before gs_nrostr is reset, so the
        ' previous layer arrays stay untouched.
        If gs_punclass = Module1.CPTclassificazione.nessuno Then Exit Sub

        gs_nrostr = 0
        'Inserimento del primo strato in parallelo al livello metrico del terreno
        If gs_zcpt(0) <> 0 Then
            ' When the first reading is not at depth 0, a layer starting at 0 with default values
            ' is inserted first. For example, with gs_zcpt(0) = 0.4, layer 0 starts at 0 and the
            ' first classified layer becomes layer 1 at 0.4.
            gs_nrostr = 1
            gs_quosup(0) = 0
            gs_litolo(0) = "Litologia non identificata"
            gs_punret(0) = 56
            gs_gamma(0) = 18
            gs_OCR(0) = 1
        End If

        Dim Peso_Terreno As Double
        Dim StatoSottosuolo As CPTlitologia
        'Creazione stratigrafia CPT a seconda della classificazione
        Dim indlit As Integer, indLitoOld As CPTlitologia
        Dim punret As Integer
        ' The first reading always opens a layer, and its lithology becomes the baseline that
        ' later readings are compared against.
        CreaStratigrafiaCptLitologia(0, indLitoOld, litocpt, punret, Peso_Terreno)
        gs_quosup(gs_nrostr) = gs_zcpt(0)
        gs_litolo(gs_nrostr) = litocpt
        gs_punret(gs_nrostr) = punret
        gs_gamma(gs_nrostr) = Peso_Terreno
        gs_OCR(gs_nrostr) = 1
        gs_nrostr += 1
        ' The loop starts at 1 because reading 0 has already produced a layer. With a single
        ' reading there are no iterations.
        For indlit = 1 To gs_numcpt - 1
            CreaStratigrafiaCptLitologia(indlit, StatoSottosuolo, litocpt, punret, Peso_Terreno)
            ' Layers split on the CPTlitologia category, not on the description. Consecutive
            ' readings that map to the same category merge into the first one's layer, and their
            ' own description, punret and weight are discarded.
            If StatoSottosuolo <> indLitoOld Then
                gs_quosup(gs_nrostr) = gs_zcpt(indlit)
                gs_litolo(gs_nrostr) = litocpt
                gs_punret(gs_nrostr) = punret
                gs_gamma(gs_nrostr) = Peso_Terreno
                gs_OCR(gs_nrostr) = 1
                gs_nrostr += 1
                indLitoOld = StatoSottosuolo
                ' The scan stops at 99 layers. This early exit also skips the gs_hultst assignment
                ' below, so it keeps its previous value.
                If gs_nrostr >= 99 Then Exit Sub
            End If
        Next

        ' Layer tops are taken from reading depths at or before the last reading. So when gs_zcpt
        ' increases with index, this difference is zero or negative and gs_hultst falls back to
        ' 0.2. For example, a last top of 3.0 and a last reading at 5.0 give -2.0, so gs_hultst =
        ' 0.2.
        If gs_quosup(gs_nrostr - 1) - gs_zcpt(gs_numcpt - 1) >= 0.2 Then
            gs_hultst = gs_quosup(gs_nrostr - 1) - gs_zcpt(gs_numcpt - 1)
        Else
            gs_hultst = 0.2
        End If

    End Sub

    ''' <summary>
    ''' Crea stratigrafia di una litologia
    ''' </summary>
    ''' <param name="indson">Indice della prova CPT</param>
    Public Sub CreaStratigrafiaCptLitologia(indson As Integer, ByRef lit As CPTlitologia, ByRef desc As String, ByRef ret As Integer, ByRef gamma As Double)
        ' These defaults are returned when the reading matches no band, when the Schmertmann or
        ' Douglas-Olsen check on the penetrometer type fails, or when the classification is
        ' unknown.
        lit = CPTlitologia.NonIdentificato
        desc = "Litologia non identificata"
        Select Case gs_punclass
            Case Module1.CPTclassificazione.begemann
                ' The Begemann test uses the ratio qc/fs, so the units cancel and no conversion is
                ' needed. For example, qc = 4 and fs = 0.1 give 40, which falls in the third band
                ' (LimoSabbioso).
                Select Case gs_qc(indson) / gs_fs(indson)
                    ' Bands include their upper bound: a ratio of exactly 15 is Argilla, while
                    ' 15.01 goes to the next band.
                    Case Is <= 15
                        lit = CPTlitologia.Argilla
                        desc = "Torbe ed argille organiche"
                    Case Is <= 30
                        lit = CPTlitologia.LimiArgillosi
                        desc = "Limi ed argille"
                    Case Is <= 60
                        lit = CPTlitologia.LimoSabbioso
                        desc = "Limi sabbiosi e sabbie limose"
                    Case Is > 60
                        lit = CPTlitologia.SabbieGhiaiose
                        desc = "Sabbie e sabbia con ghiaia"
                End Select

            Case Module1.CPTclassificazione.schmertm
                ' Schmertmann classification is applied only to the mechanical penetrometer. Any
                ' other type keeps the unidentified defaults.
                If gs_punstru <> TipoPenetrometroCPT.meccan Then Exit Select
                Dim litlit As New GeoClaSchmertmann78()
                'C.m.6.7
                Dim qcKgCm2 As Double = UMis.ConvertiPressione(gs_qc(indson), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kgcm2)
                Dim fsKgCm2 As Double = UMis.ConvertiPressione(gs_fs(indson), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kgcm2)
                ' Several Schmertmann classes collapse into one category: five inorganic clay
                ' grades become Argilla and four sand classes become Sabbia. They therefore never
                ' split a layer between themselves. A result not listed keeps the defaults.
                Select Case litlit.Identifica(qcKgCm2, fsKgCm2)
                    Case GeoClaSchmertmann78.Litologia.Argilla_inorganica_non_sensitiva_non_fessurata_compatta
                        lit = CPTlitologia.Argilla
                        desc = "Argilla inorganica non sensitiva non fessurata compatto"
                    Case GeoClaSchmertmann78.Litologia.Argilla_inorganica_non_sensitiva_non_fessurata_media
                        lit = CPTlitologia.Argilla
                        desc = "Argilla inorganica non sensitiva non fessurata medio"
                    Case GeoClaSchmertmann78.Litologia.Argilla_inorganica_non_sensitiva_non_fessurata_molto_compatta
                        lit = CPTlitologia.Argilla
                        desc = "Argilla inorganica non sensitiva non fessurata molto compatto"
                    Case GeoClaSchmertmann78.Litologia.Argilla_inorganica_non_sensitiva_non_fessurata_molto_tenera
                        lit = CPTlitologia.Argilla
                        desc = "Argilla inorganica non sensitiva son fessurata molto tenero"
                    Case GeoClaSchmertmann78.Litologia.Argilla_inorganica_non_sensitiva_non_fessurata_tenera
                        lit = CPTlitologia.Argilla
                        desc = "Argilla inorganica non sensitiva non fessurata tenero"
                    Case GeoClaSchmertmann78.Litologia.Argille_organiche_e_terreni_misti
                        lit = CPTlitologia.Terra
                        desc = "Argille organiche e terreni misti"
                    Case GeoClaSchmertmann78.Litologia.Argille_sabbiose_e_limose
                        lit = CPTlitologia.ArgillaSabbiosa
                        desc = "Argille sabbiose e limose"
                    Case GeoClaSchmertmann78.Litologia.Limi_e_sabbie
                        lit = CPTlitologia.LimoSabbioso
                        desc = "Limi e sabbie"
                    Case GeoClaSchmertmann78.Litologia.Sabbia
                        lit = CPTlitologia.Sabbia
                        desc = "Sabbia"
                    Case GeoClaSchmertmann78.Litologia.Sabbia_densa_o_cementata
                        lit = CPTlitologia.Sabbia
                        desc = "Sabbia densa o cementata"
                    Case GeoClaSchmertmann78.Litologia.Sabbia_sciolta
                        lit = CPTlitologia.Sabbia
                        desc = "Sabbia sciolta"
                    Case GeoClaSchmertmann78.Litologia.Sabbie_argillose_e_limi
                        lit = CPTlitologia.SabbiaArgillosa
                        desc = "Sabbie argillose e limi"
                    Case GeoClaSchmertmann78.Litologia.Sabbie_fossilifere_rocce_carbonatiche
                        lit = CPTlitologia.Sabbia
                        desc = "Sabbie fossilifere rocce carbonatiche"
                End Select

            Case Module1.CPTclassificazione.doubglas
                ' Douglas-Olsen classification is applied only to the electric penetrometer. Any
                ' other type keeps the unidentified defaults.
                If gs_punstru <> TipoPenetrometroCPT.elettr Then Exit Select
                Dim Litolo As New GeoClaDouglasOlsen81()
                'C.m.6.7
                Dim qcKgCm2 As Double = UMis.ConvertiPressione(gs_qc(indson), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kgcm2)
                Dim fsKgCm2 As Double = UMis.ConvertiPressione(gs_fs(indson), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kgcm2)
                ' Here Non_Identificata is mapped explicitly, keeping NonIdentificato but with a
                ' shorter description than the default.
                Select Case Litolo.Identifica(qcKgCm2, fsKgCm2)
                    Case GeoClaDouglasOlsen81.Litologia.ArgilleSensitive
                        lit = CPTlitologia.Argilla
                        desc = "ArgilleSensitive"
                    Case GeoClaDouglasOlsen81.Litologia.CL_e_CH
                        lit = CPTlitologia.Argilla
                        desc = "CL e CH"
                    Case GeoClaDouglasOlsen81.Litologia.CL_e_CH_o_ML
                        lit = CPTlitologia.Argilla
                        desc = "CL e CH o ML"
                    Case GeoClaDouglasOlsen81.Litologia.SM_e_SP_o_ML
                        lit = CPTlitologia.SabbieLimose
                        desc = "SM e SP o ML"
                    Case GeoClaDouglasOlsen81.Litologia.Non_Identificata
                        lit = CPTlitologia.NonIdentificato
                        desc = "Non identificata"
                    Case GeoClaDouglasOlsen81.Litologia.Sabbie_metastabili
                        lit = CPTlitologia.Sabbia
                        desc = "Sabbie metastabili"
                    Case GeoClaDouglasOlsen81.Litologia.SM_e_SP
                        lit = CPTlitologia.Sabbia
                        desc = "SM e SP"
                    Case GeoClaDouglasOlsen81.Litologia.TerreniAGranaFine
                        lit = CPTlitologia.SabbiaFine
                        desc = "TerreniAGranaFine"
                    Case GeoClaDouglasOlsen81.Litologia.TerrAGranaFCoesENo
                        lit = CPTlitologia.LimoSabbioso
                        desc = "TerrAGranaFCoesENo"
                    Case GeoClaDouglasOlsen81.Litologia.TerreniMIsti
                        lit = CPTlitologia.Terra
                        desc = "TerreniMIstiSensit"
                    Case GeoClaDouglasOlsen81.Litologia.TerrNonCoesGranaGr
                        lit = CPTlitologia.SabbieGhiaiose
                        desc = "TerrNonCoesGranaGr"
                End Select

        End Select

        ' The punret code and unit weight depend only on the category. NonIdentificato, and any
        ' category not listed, keeps 56 and 18, the same values as the layer inserted at depth 0.
        ' For example, Sabbia gives 46 and 18, and Argilla gives 5 and 13.
        ret = 56
        gamma = 18
        Select Case lit
            Case CPTlitologia.Argilla
                ret = 5
                gamma = 13
            Case CPTlitologia.ArgillaSabbiosa
                ret = 6
                gamma = 15
            Case CPTlitologia.LimiArgillosi
                ret = 20
                gamma = 16
            Case CPTlitologia.LimoSabbioso
                ret = 18
                gamma = 17
            Case CPTlitologia.Sabbia
                ret = 46
                gamma = 18
            Case CPTlitologia.SabbiaFine
                ret = 39
                gamma = 16
            Case CPTlitologia.SabbiaArgillosa
                ret = 35
                gamma = 15
            Case CPTlitologia.SabbieLimose
                ret = 43
                gamma = 15
            Case CPTlitologia.SabbieGhiaiose
                ret = 36
                gamma = 19
            Case CPTlitologia.Terra
                ret = 48
                gamma = 15
        End Select

    End Sub

End Module

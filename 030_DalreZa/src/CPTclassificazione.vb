' Classifies each reading of a CPT sounding, held in the module-level arrays gs_zcpt, gs_qc and
' gs_fs (gs_numcpt points), into soil types, and shows the result in a six-column grid that the
' Excel button can also export as a text matrix. Load fills the grid through AggiornaTabella and
' then fills the method combo. The combo's third entry depends on gs_punstru: Schmertmann 1978 for
' a mechanical tip, Douglas and Olsen 1981 for an electric one, and no third entry otherwise.
' Choosing an entry writes gs_punclass at once, and OK turns that choice into gs_classif and the
' dialog result. The per-point classification rules appear twice, in AggiornaTabella and in
' CopiaInAppunti, so a rule change has to be made in both.
Imports MideVan

Public Class CPTclassificazione
    ''' <summary>
    ''' True only while Load populates the combo; it is lowered again once the selection has been
    ''' set.
    ''' </summary>
    Private b_eventoff As Boolean

    ''' <summary>
    ''' The grid is filled before the combo. Items are added in a fixed order (0 Nessuna, 1
    ''' Begemann, 2 the method for this tip), and the stored gs_punclass is used directly as the
    ''' index, except for Douglas-Olsen, which is mapped to index 2. Setting SelectedIndex from its
    ''' initial -1 raises SelectedIndexChanged, so the handler below runs during Load and writes
    ''' gs_punclass back.
    ''' </summary>
    Private Sub CPTclassificazione_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        b_eventoff = True
        AggiornaTabella()
        ' BeginUpdate and EndUpdate stop the list from repainting after each added item.
        cb_classificazione.BeginUpdate()
        cb_classificazione.Items.Add("Nessuna")
        cb_classificazione.Items.Add("Begemann 65")
        If gs_punstru = TipoPenetrometroCPT.meccan Then
            cb_classificazione.Items.Add("Schmertmann 78")
            ' A mechanical tip has no Douglas-Olsen entry, so a stored doubglas choice is dropped
            ' to nessuno before it is used as an index.
            If gs_punclass = Module1.CPTclassificazione.doubglas Then
                gs_punclass = Module1.CPTclassificazione.nessuno
            End If
            cb_classificazione.SelectedIndex = gs_punclass
        ElseIf gs_punstru = TipoPenetrometroCPT.elettr Then
            cb_classificazione.Items.Add("DouglasOlsen 81")
            ' Douglas-Olsen sits at index 2 whatever numeric value doubglas has, so it is mapped
            ' explicitly; any other stored value is used as the index unchanged.
            If gs_punclass = Module1.CPTclassificazione.doubglas Then
                cb_classificazione.SelectedIndex = 2
            Else
                cb_classificazione.SelectedIndex = gs_punclass
            End If
        Else
            ' Other tip types get only indexes 0 and 1, so a stored value of 2 or more would be
            ' out of range and is reset to nessuno first.
            If gs_punclass >= 2 Then
                gs_punclass = Module1.CPTclassificazione.nessuno
            End If
            cb_classificazione.SelectedIndex = gs_punclass
        End If
        cb_classificazione.EndUpdate()
        b_eventoff = False

    End Sub

    ''' <summary>
    ''' Lays out the grid columns when needed, then rewrites every row from the gs_ arrays on each
    ''' call. Columns 0 to 2 hold depth, qc and fs. Columns 3 and 4 hold the simple qc split and
    ''' Begemann 1965, which are computed for every tip type. Column 5 holds the tip-specific method
    ''' or an empty string.
    ''' </summary>
    Private Sub AggiornaTabella()

        Dim i As Integer
        ' One instance of each classifier serves every row; only the one that matches gs_punstru
        ' is actually called.
        Dim st As New GeoClaSchmertmann78
        Dim do_ As New GeoClaDouglasOlsen81
        Dim ris As GeoClaSchmertmann78.Litologia
        Dim ris_do_ As GeoClaDouglasOlsen81.Litologia
        Dim qc As Double
        Dim fs As Double

        ' The layout is rebuilt only when the grid's row count differs from gs_numcpt or it lacks
        ' six columns. Otherwise GriImposta and the header setup are skipped, and only the values
        ' below are rewritten.
        If gri_cpt_classificaz.GriNumRig <> gs_numcpt Or gri_cpt_classificaz.GriNumCol <> 6 Then
            gri_cpt_classificaz.GriTitoloRigAlt = 24
            gri_cpt_classificaz.GriTitoloColLar = 38
            gri_cpt_classificaz.GriImposta(gs_numcpt, 6, False)
            gri_cpt_classificaz.GriTitoloColonne(0).Larghezza = 50
            gri_cpt_classificaz.GriTitoloColonne(0).ColSfondo = Color.Azure
            gri_cpt_classificaz.GriTitoloColonne(0).Titolo = "Z"
            gri_cpt_classificaz.GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|" '= zcpt
            ' Columns 0 to 2 are numeric, with a quantity and a unit index taken from
            ' g_dp.UnitaMisura, and are rounded down to 2 or 3 decimals. Columns 3 to 5 are text
            ' labels with no quantity.
            gri_cpt_classificaz.GriTitoloColonne(0).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Numero
            gri_cpt_classificaz.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            gri_cpt_classificaz.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
            gri_cpt_classificaz.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ArrotondaDifetto
            gri_cpt_classificaz.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2
            gri_cpt_classificaz.GriTitoloColonne(1).Larghezza = 70
            gri_cpt_classificaz.GriTitoloColonne(1).ColSfondo = Color.Azure
            gri_cpt_classificaz.GriTitoloColonne(1).Titolo = "qc"
            gri_cpt_classificaz.GriTitoloColonne(1).Descrizione = "|Resistenza alla punta|" ' = qc
            gri_cpt_classificaz.GriTitoloColonne(1).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Numero
            gri_cpt_classificaz.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Pressione
            gri_cpt_classificaz.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.PressionePiccola)
            gri_cpt_classificaz.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ArrotondaDifetto
            gri_cpt_classificaz.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 3
            gri_cpt_classificaz.GriTitoloColonne(2).Larghezza = 70
            gri_cpt_classificaz.GriTitoloColonne(2).ColSfondo = Color.Azure
            gri_cpt_classificaz.GriTitoloColonne(2).Titolo = "fs"
            gri_cpt_classificaz.GriTitoloColonne(2).Descrizione = "|Resistenza laterale|" '= fs
            gri_cpt_classificaz.GriTitoloColonne(2).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Numero
            gri_cpt_classificaz.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Pressione
            gri_cpt_classificaz.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.PressionePiccola)
            gri_cpt_classificaz.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ArrotondaDifetto
            gri_cpt_classificaz.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 3
            gri_cpt_classificaz.GriTitoloColonne(3).Larghezza = 62
            gri_cpt_classificaz.GriTitoloColonne(3).ColSfondo = Color.Azure
            gri_cpt_classificaz.GriTitoloColonne(3).Titolo = "Classific. 1"
            gri_cpt_classificaz.GriTitoloColonne(3).Descrizione = "|Possibile litologia in base alla qc|"
            gri_cpt_classificaz.GriTitoloColonne(3).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Etichetta
            gri_cpt_classificaz.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Nessuna
            gri_cpt_classificaz.GriTitoloColonne(4).Larghezza = 95
            gri_cpt_classificaz.GriTitoloColonne(4).ColSfondo = Color.Azure
            gri_cpt_classificaz.GriTitoloColonne(4).Titolo = "Begemann 1965"
            gri_cpt_classificaz.GriTitoloColonne(4).Descrizione = "|Classificazione di Begemann 1965|"
            gri_cpt_classificaz.GriTitoloColonne(4).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Etichetta
            gri_cpt_classificaz.GriTitoloColonne(4).TipoDatoGrandezza = UMisGrandezza.Nessuna
            ' The title of column 5 follows the tip type. For types other than mechanical or
            ' electric the column still exists, but the loop fills it with empty strings.
            If gs_punstru = TipoPenetrometroCPT.meccan Then
                gri_cpt_classificaz.GriTitoloColonne(5).Larghezza = 110
                gri_cpt_classificaz.GriTitoloColonne(5).ColSfondo = Color.Azure
                gri_cpt_classificaz.GriTitoloColonne(5).Titolo = "Schmertmann 1978"
                gri_cpt_classificaz.GriTitoloColonne(5).Descrizione = "|Classificazione di Schmertmann 1978|"
                gri_cpt_classificaz.GriTitoloColonne(5).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Etichetta
                gri_cpt_classificaz.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Nessuna
            ElseIf gs_punstru = TipoPenetrometroCPT.elettr Then
                gri_cpt_classificaz.GriTitoloColonne(5).Larghezza = 110
                gri_cpt_classificaz.GriTitoloColonne(5).ColSfondo = Color.Azure
                gri_cpt_classificaz.GriTitoloColonne(5).Titolo = "DoulasOlsen 81"
                gri_cpt_classificaz.GriTitoloColonne(5).Descrizione = "|Classificazione di Douglas e Olsen 1981|"
                gri_cpt_classificaz.GriTitoloColonne(5).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Etichetta
                gri_cpt_classificaz.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Nessuna
            Else
                gri_cpt_classificaz.GriTitoloColonne(5).Larghezza = 110
                gri_cpt_classificaz.GriTitoloColonne(5).ColSfondo = Color.Azure
                gri_cpt_classificaz.GriTitoloColonne(5).Titolo = "Presto disponibile"
                gri_cpt_classificaz.GriTitoloColonne(5).Descrizione = ""
                gri_cpt_classificaz.GriTitoloColonne(5).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Etichetta
                gri_cpt_classificaz.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Nessuna
            End If
        End If
        ' With gs_numcpt equal to 0 the loop does not run. Row titles are 1-based, so point index
        ' 0 shows as "1" and "Punto 1".
        For i = 0 To gs_numcpt - 1
            gri_cpt_classificaz.GriTitoloRighe(i).ColSfondo = Color.Azure
            gri_cpt_classificaz.GriTitoloRighe(i).Titolo = CStr(i + 1)
            gri_cpt_classificaz.GriTitoloRighe(i).Descrizione = "Punto " & CStr(i + 1)
            ' Depth is written multiplied by 100, while the clipboard export writes the raw
            ' gs_zcpt under a metre heading.
            gri_cpt_classificaz.GriValoreNumero(i, 0) = gs_zcpt(i) * 100
            ' qc and fs are in MPa; multiplying by 10 gives daN/cm², the unit the export labels
            ' them with, e.g. 1.5 MPa becomes 15.
            gri_cpt_classificaz.GriValoreNumero(i, 1) = gs_qc(i) * 10
            gri_cpt_classificaz.GriValoreNumero(i, 2) = gs_fs(i) * 10
            ' The threshold is 2 MPa (20 daN/cm²), inclusive: a qc of exactly 2 gives Argilla, and
            ' 2.01 gives Sabbia.
            If gs_qc(i) <= 2 Then
                gri_cpt_classificaz.GriValoreStringa(i, 3) = "Argilla"
            Else
                gri_cpt_classificaz.GriValoreStringa(i, 3) = "Sabbia"
            End If
            ' Begemann bands on qc/fs, each upper bound inclusive: up to 15, above 15 to 30, above
            ' 30 to 60, and above 60. For example qc 3 and fs 0.15 give 20, so "Limi ed argille";
            ' a ratio of exactly 30 lands in the same band. If fs is 0 and qc is positive, Double
            ' division yields +Infinity, which is "Sabbie con ghiaia". If both are 0 the result is
            ' NaN, which fails every comparison; that is the only way to reach "Non identificata".
            If gs_qc(i) / gs_fs(i) <= 15 Then
                gri_cpt_classificaz.GriValoreStringa(i, 4) = "Torbe e argil. org."
            ElseIf gs_qc(i) / gs_fs(i) > 15 And gs_qc(i) / gs_fs(i) <= 30 Then
                gri_cpt_classificaz.GriValoreStringa(i, 4) = "Limi ed argille"
            ElseIf gs_qc(i) / gs_fs(i) > 30 And gs_qc(i) / gs_fs(i) <= 60 Then
                gri_cpt_classificaz.GriValoreStringa(i, 4) = "Limi sabbiosi"
            ElseIf gs_qc(i) / gs_fs(i) > 60 Then
                gri_cpt_classificaz.GriValoreStringa(i, 4) = "Sabbie con ghiaia"
            Else : gri_cpt_classificaz.GriValoreStringa(i, 4) = "Non identificata"
            End If
            If gs_punstru = TipoPenetrometroCPT.meccan Then
                ' Identifica is given kg/cm²; gs_qc is in MPa, so gs_qc = 2 becomes 20.4.
                qc = UMis.ConvertiPressione(gs_qc(i), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kg_cmq)
                fs = UMis.ConvertiPressione(gs_fs(i), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kg_cmq)
                ' The returned Litologia is mapped to a short label. A value that matches no
                ' branch leaves the cell as the previous refresh left it.
                ris = st.Identifica(qc, fs)
                If ris = GeoClaSchmertmann78.Litologia.ArgillaInorganicaCompatta Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "ArgInorgCompatto"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaInorganicaMedia Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "ArgInorgMedio"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaInorganicaMoltoCompatta Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "ArgInorgMCompatto"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaInorganicaMoltoTenera Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "ArgInorgMTenero"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaInorganicaTenera Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "ArgInorgTenero"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaOrganicaETerreniOrganici Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "ArgOrgETerreni"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaSabbiosaELimosa Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "ArgSabbELimose"
                ElseIf ris = GeoClaSchmertmann78.Litologia.LimeEdArgille Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "LimiESabbie"
                ElseIf ris = GeoClaSchmertmann78.Litologia.NonIdentificata Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "Non identificata"
                ElseIf ris = GeoClaSchmertmann78.Litologia.Sabbia Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "Sabbia"
                ElseIf ris = GeoClaSchmertmann78.Litologia.SabbiaDensaOCementata Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "SabbDensaOCement"
                ElseIf ris = GeoClaSchmertmann78.Litologia.SabbiaSciolta Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "SabbiaSciolta"
                ElseIf ris = GeoClaSchmertmann78.Litologia.SabbieArgillosaELimosa Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "SabbieArgillELimi"
                ElseIf ris = GeoClaSchmertmann78.Litologia.SabbieFossiliferaERocce Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "SabbieFossilRocce"
                End If
            ElseIf gs_punstru = TipoPenetrometroCPT.elettr Then
                ' The Douglas-Olsen classifier also receives qc and fs converted from MPa to
                ' kg/cm².
                qc = UMis.ConvertiPressione(gs_qc(i), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kg_cmq)
                fs = UMis.ConvertiPressione(gs_fs(i), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kg_cmq)
                ris_do_ = do_.Identifica(qc, fs)
                If ris_do_ = GeoClaDouglasOlsen81.Litologia.ArgillaSensitiva Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "ArgilleSensitive"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.CL_e_CH Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "CL e CH"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.CL_e_CH_o_ML Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "CL e CH o ML"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.CM_e_SP_o_ML Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "SM e SP o ML"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.NonIdentificata Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "Non identificata"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.SabbiaMetastabile Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "Sabbie metastabili"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.SM_e_SP Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "SM e SP"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.TerreniAGranaFine Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "TerreniAGranaFine"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.TerreniAGranaFineCoesiviNormalmenteConsolidati Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "TerrAGranaFCoesENo"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.TerreniMisti_SensitiviAEvoluzione_Consolidati_o_Cementati Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "TerreniMIstiSensit"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.TerreniNonCoesiviAGranaGrossaSecondoSandellerViggiani Then
                    gri_cpt_classificaz.GriValoreStringa(i, 5) = "TerrNonCoesGranaGr"
                End If
            Else
                ' Other tip types have column 5 blanked on every refresh.
                gri_cpt_classificaz.GriValoreStringa(i, 5) = ""
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds a string matrix with the same content as the grid and passes it to
    ''' AppAppunti.CSVCopia2. Row 0 is a title and row 1 holds column headings. Point k goes to row
    ''' k + 2, so rig = gs_numcpt + 2; for example, 3 points give 5 rows with indexes 0 to 4. There
    ''' are six columns for mechanical or electric tips and five otherwise, so column 5 exists only
    ''' when one of those branches writes it.
    ''' </summary>
    Private Sub CopiaInAppunti()

        Dim i As Integer
        Dim st As New GeoClaSchmertmann78
        Dim do_ As New GeoClaDouglasOlsen81
        Dim ris As GeoClaSchmertmann78.Litologia
        Dim ris_do_ As GeoClaDouglasOlsen81.Litologia
        Dim qc As Double
        Dim fs As Double
        Dim rig As Integer
        Dim col As Integer
        Dim testo(,) As String


        rig = gs_numcpt + 2
        If gs_punstru = TipoPenetrometroCPT.meccan Or gs_punstru = TipoPenetrometroCPT.elettr Then
            col = 6
        Else
            col = 5
        End If
        ' ReDim takes upper bounds, not sizes, hence the -1 on both dimensions.
        ReDim testo(rig - 1, col - 1)
        testo(0, 0) = "Classificazione continua prova C.P.T."
        ' Only the first cell of the title row has text; the others are set to empty strings
        ' rather than left as Nothing.
        For i = 1 To col - 1
            testo(0, i) = ""
        Next i
        testo(1, 0) = "Quota [m]"
        For i = 2 To rig - 1
            ' Numbers assigned to String elements are converted implicitly using the current
            ' culture's formatting. Depth is exported as stored, in metres, not scaled as it is in
            ' the grid.
            testo(i, 0) = gs_zcpt(i - 2)
        Next i
        testo(1, 1) = "qc [daN/cmq]"
        For i = 2 To rig - 1
            ' The factor of 10 is the same MPa to daN/cm² scaling the grid uses.
            testo(i, 1) = gs_qc(i - 2) * 10
        Next i
        testo(1, 2) = "fs  [daN/cmq]"
        For i = 2 To rig - 1
            testo(i, 2) = gs_fs(i - 2) * 10
        Next i
        testo(1, 3) = "Classificazione"
        For i = 2 To rig - 1
            ' The same inclusive 2 MPa split as the grid's column 3.
            If gs_qc(i - 2) <= 2 Then
                testo(i, 3) = "Argilla"
            Else
                testo(i, 3) = "Sabbia"
            End If
        Next i
        testo(1, 4) = "Begemann"
        For i = 2 To rig - 1
            ' The same Begemann bands and the same Infinity and NaN behaviour as in
            ' AggiornaTabella; the two copies must stay in step.
            If gs_qc(i - 2) / gs_fs(i - 2) <= 15 Then
                testo(i, 4) = "Torbe e argil. org."
            ElseIf gs_qc(i - 2) / gs_fs(i - 2) > 15 And gs_qc(i - 2) / gs_fs(i - 2) <= 30 Then
                testo(i, 4) = "Limi ed argille"
            ElseIf gs_qc(i - 2) / gs_fs(i - 2) > 30 And gs_qc(i - 2) / gs_fs(i - 2) <= 60 Then
                testo(i, 4) = "Limi sabbiosi"
            ElseIf gs_qc(i - 2) / gs_fs(i - 2) > 60 Then
                testo(i, 4) = "Sabbie con ghiaia"
            Else : testo(i, 4) = "Non identificata"
            End If
        Next i
        ' For tip types other than mechanical or electric, col is 5, and neither branch below
        ' runs, so no index 5 is touched.
        If gs_punstru = TipoPenetrometroCPT.meccan Then
            testo(1, 5) = "Schmertmann"
            For i = 2 To rig - 1
                ' qc and fs are converted from MPa to kg/cm² before Identifica, as in the grid.
                qc = UMis.ConvertiPressione(gs_qc(i - 2), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kg_cmq)
                fs = UMis.ConvertiPressione(gs_fs(i - 2), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kg_cmq)
                ris = st.Identifica(qc, fs)
                If ris = GeoClaSchmertmann78.Litologia.ArgillaInorganicaCompatta Then
                    testo(i, 5) = "ArgInorgCompatto"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaInorganicaMedia Then
                    testo(i, 5) = "ArgInorgMedio"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaInorganicaMoltoCompatta Then
                    testo(i, 5) = "ArgInorgMCompatto"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaInorganicaMoltoTenera Then
                    testo(i, 5) = "ArgInorgMTenero"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaInorganicaTenera Then
                    testo(i, 5) = "ArgInorgTenero"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaOrganicaETerreniOrganici Then
                    testo(i, 5) = "ArgOrgETerreni"
                ElseIf ris = GeoClaSchmertmann78.Litologia.ArgillaSabbiosaELimosa Then
                    testo(i, 5) = "ArgSabbELimose"
                ElseIf ris = GeoClaSchmertmann78.Litologia.LimeEdArgille Then
                    testo(i, 5) = "LimiESabbie"
                ElseIf ris = GeoClaSchmertmann78.Litologia.NonIdentificata Then
                    ' Here an unidentified Schmertmann result exports as an empty cell, while the
                    ' grid shows "Non identificata" for the same point.
                    testo(i, 5) = ""
                ElseIf ris = GeoClaSchmertmann78.Litologia.Sabbia Then
                    testo(i, 5) = "Sabbia"
                ElseIf ris = GeoClaSchmertmann78.Litologia.SabbiaDensaOCementata Then
                    testo(i, 5) = "SabbDensaOCement"
                ElseIf ris = GeoClaSchmertmann78.Litologia.SabbiaSciolta Then
                    testo(i, 5) = "SabbiaSciolta"
                ElseIf ris = GeoClaSchmertmann78.Litologia.SabbieArgillosaELimosa Then
                    testo(i, 5) = "SabbieArgillELimi"
                ElseIf ris = GeoClaSchmertmann78.Litologia.SabbieFossiliferaERocce Then
                    testo(i, 5) = "SabbieFossilRocce"
                End If
            Next i
        ElseIf gs_punstru = TipoPenetrometroCPT.elettr Then
            testo(1, 5) = "Douglas e Olsen"
            For i = 2 To rig - 1
                qc = UMis.ConvertiPressione(gs_qc(i - 2), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kg_cmq)
                fs = UMis.ConvertiPressione(gs_fs(i - 2), UMis.UnitaPressione.MPa, UMis.UnitaPressione.kg_cmq)
                ' Labels match the grid's column 5 for every Douglas-Olsen result, including "Non
                ' identificata".
                ris_do_ = do_.Identifica(qc, fs)
                If ris_do_ = GeoClaDouglasOlsen81.Litologia.ArgillaSensitiva Then
                    testo(i, 5) = "ArgilleSensitive"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.CL_e_CH Then
                    testo(i, 5) = "CL e CH"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.CL_e_CH_o_ML Then
                    testo(i, 5) = "CL e CH o ML"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.CM_e_SP_o_ML Then
                    testo(i, 5) = "SM e SP o ML"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.NonIdentificata Then
                    testo(i, 5) = "Non identificata"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.SabbiaMetastabile Then
                    testo(i, 5) = "Sabbie metastabili"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.SM_e_SP Then
                    testo(i, 5) = "SM e SP"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.TerreniAGranaFine Then
                    testo(i, 5) = "TerreniAGranaFine"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.TerreniAGranaFineCoesiviNormalmenteConsolidati Then
                    testo(i, 5) = "TerrAGranaFCoesENo"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.TerreniMisti_SensitiviAEvoluzione_Consolidati_o_Cementati Then
                    testo(i, 5) = "TerreniMIstiSensit"
                ElseIf ris_do_ = GeoClaDouglasOlsen81.Litologia.TerreniNonCoesiviAGranaGrossaSecondoSandellerViggiani Then
                    testo(i, 5) = "TerrNonCoesGranaGr"
                End If
            Next i
        End If
        ' An element that no branch above wrote, such as a Litologia value with no matching label,
        ' remains Nothing in the matrix passed here.
        AppAppunti.CSVCopia2(testo)


    End Sub

    ''' <summary>
    ''' Export only: it rebuilds the text from the gs_ arrays and does not refresh the grid.
    ''' </summary>
    Private Sub Excel_Click(sender As System.Object, e As System.EventArgs) Handles Excel.Click

        CopiaInAppunti()

    End Sub

    ''' <summary>
    ''' Turns the combo index into gs_punclass as soon as the user picks an entry, and also during
    ''' Load when SelectedIndex is first set. For mechanical and piezocone tips the index is cast
    ''' straight to the enum, so index 2 (Schmertmann on a mechanical tip) becomes enum value 2. For
    ''' other tips, index 2 is the Douglas-Olsen entry and is mapped to doubglas, while indexes 0
    ''' and 1 are cast directly.
    ''' </summary>
    Private Sub cb_classificazione_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cb_classificazione.SelectedIndexChanged

        If gs_punstru = TipoPenetrometroCPT.meccan Or gs_punstru = TipoPenetrometroCPT.piezoc Then
            gs_punclass = CType(cb_classificazione.SelectedIndex, Module1.CPTclassificazione)
        ElseIf cb_classificazione.SelectedIndex = 2 Then
            gs_punclass = Module1.CPTclassificazione.doubglas
        Else
            gs_punclass = CType(cb_classificazione.SelectedIndex, Module1.CPTclassificazione)
        End If
    End Sub

    Private Sub c_ok_Click(sender As System.Object, e As System.EventArgs) Handles c_ok.Click

        ' Choosing Nessuna returns Cancel and leaves gs_classif as it was. Any other choice sets
        ' gs_classif to True and returns OK. This method never sets gs_classif back to False.
        If gs_punclass <> Module1.CPTclassificazione.nessuno Then
            gs_classif = True
            DialogResult = Windows.Forms.DialogResult.OK
        Else : DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        ' The dialog closes with the DialogResult chosen above.
        Me.Close()

    End Sub

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Runs after InitializeComponent, so the form passed in already holds its designer-created
        ' controls; 96 is given as the reference DPI.
        MideVan.WGui.ScalaFontDpi(Me, 96)


    End Sub

End Class

''' <summary>
''' Starts the IS NaviGeo program and supplies default values for its global option sets. Main
''' builds the program descriptor in g_dp, which is handed the three category names and a callback
''' (GeneraParametriGlobaliDefault), and only opens the main window if the startup check succeeds.
''' The callback picks a builder by category name, and each builder returns a new PrmParametri tree
''' of branches, folders and typed parameters with default, minimum and maximum values. The names
''' listed in Main and the Select Case labels must match exactly, or that category gets no defaults.
''' </summary>
Module NaviGeo

    ''' <summary>
    ''' Program-wide descriptor shared by the whole module, assigned once at the start of Main
    ''' before anything else runs.
    ''' </summary>
    Friend g_dp As MideVan.EstDatiProgramma

    Public Sub Main()

        ' The category names in the string array are the keys the callback later receives, so
        ' renaming one here needs the same change in GeneraParametriGlobaliDefault.
        g_dp = New MideVan.EstDatiProgramma("", MideVan.Est.LivelloProtezione.Standard, _
                                            "IS NaviGeo", "pg", "nvg", "13", _
                                            New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.IS_NaviGeo}, _
                                            "0001", _
                                            AddressOf GeneraParametriGlobaliDefault, _
                                            New String() {"IS_NaviGeo", "IS_NaviGeo_Relazione", "IS_NaviGeo_Prinera"}, _
                                            Nothing, Nothing)
        ' When startup reports failure the program ends here, without enabling visual styles or
        ' creating the main window.
        If Not g_dp.AvvioProgramma() Then
            Return
        End If
        ' Visual styles must be enabled before any control is created, so this call has to stay
        ' ahead of New Principale.
        Application.EnableVisualStyles()
        Application.DoEvents()

        Dim principale As New Principale

        ' Blocks running the message loop until the main form closes, after which Main returns and
        ' the program ends.
        Application.Run(principale)
        Return

    End Sub

    ''' <summary>
    ''' Called through the delegate given to the descriptor; matching is by exact, case-sensitive
    ''' string comparison under the default binary compare.
    ''' </summary>
    Private Function GeneraParametriGlobaliDefault(nomcat As String) As MideVan.PrmParametri

        Select Case nomcat
            Case "IS_NaviGeo"
                Return GeneraParametriGlobaliDefaultGenerali()
            Case "IS_NaviGeo_Relazione"
                Return GeneraParametriGlobaliDefaultRelazione()
            Case "IS_NaviGeo_Prinera"
                Return GeneraParametriGlobaliDefaultPrinera()

        End Select

        ' Reached for any name outside the three categories, including Nothing or an empty string,
        ' so callers receive no parameter set.
        Return Nothing

    End Function

    Private Function GeneraParametriGlobaliDefaultGenerali() As MideVan.PrmParametri

        Const nomparam As String = "Opzioni IS NaviGeo"
        Dim prmp As New MideVan.PrmParametri(nomparam)

        Const nomramo As String = "Interfaccia Utente"
        Dim prmr As MideVan.PrmParRamo = prmp.AggiungiRamo(nomramo)

        Const nomcart As String = "Generale"
        Dim prmc As MideVan.PrmParCartella = prmr.AggiungiCartella(nomcart)

        ' Across each builder the integer first argument counts parameters separately per kind,
        ' continuing across folders and branches: here Boolean 0 and Integer 0 are both first of
        ' their kind.
        prmc.AggiungiParBoolean(0, "Permetti calcolo parallelo.", False)

        ' The defaults are 30000 ms with a lower bound of 1000 and no upper bound.
        prmc.AggiungiParIntegerConvalidaMin(0, "Timeout in millisecondi per il calcolo parallelo.", _
                                            MideVan.UMis.Dimensione.Adimensionale, _
                                            30000, 1000)

        Return prmp

    End Function

    Private Function GeneraParametriGlobaliDefaultRelazione() As MideVan.PrmParametri

        Const nomparam As String = "Opzioni IS NaviGeo - Relazione"
        Dim prmp As New MideVan.PrmParametri(nomparam)

        Const nomramo As String = "Compilazione della Relazione"
        Dim prmr As MideVan.PrmParRamo = prmp.AggiungiRamo(nomramo)

        Const nomcart As String = "Immagini"
        Dim prmc As MideVan.PrmParCartella = prmr.AggiungiCartella(nomcart)

        prmc.AggiungiParBoolean(0, "Inserisci immagini in relazione.", True)

        ' Default 800 pixels, accepted range 100 to 1600.
        prmc.AggiungiParIntegerConvalidaMinMax(0, "Massima dimensione in pixel di un'immagine.", _
                                               MideVan.UMis.Dimensione.Adimensionale, _
                                               800, 100, 1600)

        ' Default and maximum are both 11.5 + 5.0 = 16.5 cm, so the width can only be lowered from
        ' its default, down to 5.0.
        prmc.AggiungiParDoubleConvalidaMinMax(0, "Massima larghezza in cm di un'immagine.", _
                                              MideVan.UMis.Dimensione.Adimensionale, _
                                              11.5 + 5.0, _
                                              5.0, 11.5 + 5.0)

        ' Default 5.0 + 5.0 = 10.0 cm within a range of 5.0 to 16.5 + 7.5 = 24.0 cm; its index 1
        ' follows the width, which is Double 0.
        prmc.AggiungiParDoubleConvalidaMinMax(1, "Massima altezza in cm di un'immagine.", _
                                              MideVan.UMis.Dimensione.Adimensionale, _
                                              5.0 + 5.0, _
                                              5.0, 16.5 + 7.5)

        prmc.AggiungiParIntegerConvalidaMinMax(1, "Altezza carattere per le didascalie.", _
                                               MideVan.UMis.Dimensione.Adimensionale, _
                                               8, 6, 24)

        prmc.AggiungiParString(0, "Nome del font da utilizzare per le didascalie.", _
                               "Times New Roman")

        Const nomcart2 As String = "Paragrafi di Testo"
        Dim prmc2 As MideVan.PrmParCartella = prmr.AggiungiCartella(nomcart2)

        ' Integer index 2 continues the numbering from the Images folder, which used 0 and 1, even
        ' though this is a new folder.
        prmc2.AggiungiParIntegerConvalidaMinMax(2, "Altezza carattere per i paragrafi.", _
                                                MideVan.UMis.Dimensione.Adimensionale, _
                                                12, 6, 24)


        prmc2.AggiungiParString(1, "Nome del font da utilizzare per i paragrafi.", _
                                "Times New Roman")

        Const nomcart3 As String = "Tabelle"
        Dim prmc3 As MideVan.PrmParCartella = prmr.AggiungiCartella(nomcart3)

        ' Integer 3 and String 2 below keep extending the per-kind sequence into a third folder.
        prmc3.AggiungiParIntegerConvalidaMinMax(3, "Altezza carattere per le tabelle numeriche.", _
                                                MideVan.UMis.Dimensione.Adimensionale, _
                                                8, 6, 24)

        prmc3.AggiungiParString(2, "Nome del font da utilizzare per le tabelle numeriche.", _
                                "Times New Roman")

        Return prmp

    End Function

    Private Function GeneraParametriGlobaliDefaultPrinera() As MideVan.PrmParametri

        Const nomparam As String = "Opzioni IS NaviGeo - Prinera"
        Dim prmp As New MideVan.PrmParametri(nomparam)

        Const nomramo As String = "IS IperFond"
        Dim prmr As MideVan.PrmParRamo = prmp.AggiungiRamo(nomramo)

        Const nomcart As String = "Aggiorna Sollecitazioni - Analisi"
        Dim prmc As MideVan.PrmParCartella = prmr.AggiungiCartella(nomcart)

        ' indpar is reset or advanced by hand for each kind, so after the reset the Boolean in the
        ' next folder is again 0 while the second string list takes 1.
        Dim indpar As Integer = 0

        Const nompar As String = "Metodo di calcolo,"
        Dim vdef() As String = {"Scegli secondo stratigrafia", "Solo condizioni drenate", "Solo condizioni non drenate", "Condizioni drenate e non drenate"}
        prmc.AggiungiParIndiceStringa(indpar, nompar, vdef, 0)

        Const nomcart2 As String = "Aggiorna Sollecitazioni - Combinazioni delle Azioni"
        Dim prmc2 As MideVan.PrmParCartella = prmr.AggiungiCartella(nomcart2)

        indpar = 0

        prmc2.AggiungiParBoolean(indpar, "Importa azioni da combinazione EQU.", True)

        Const nomramo2 As String = "IS CedoGran"
        Dim prmr2 As MideVan.PrmParRamo = prmp.AggiungiRamo(nomramo2)

        Const nomcart3 As String = "Analisi"
        Dim prmc3 As MideVan.PrmParCartella = prmr2.AggiungiCartella(nomcart3)

        indpar = 1

        Const nompar3 As String = "Aggiorna Sollecitazioni - Metodo di calcolo,"
        ' Assigning a new array literal replaces only the local reference, so the four-item list
        ' already passed keeps its entries.
        vdef = {"Usa prove SPT e CPT", "Usa solo prova SPT", "Usa solo prova CPT"}
        prmc3.AggiungiParIndiceStringa(indpar, nompar3, vdef, 0)

        Const nomcart4 As String = "Aggiorna Sollecitazioni - Combinazioni delle Azioni"
        Dim prmc4 As MideVan.PrmParCartella = prmr2.AggiungiCartella(nomcart4)

        indpar = 1

        ' The Booleans in this branch take 1, 2 and 3 because Boolean 0 was already used under IS
        ' IperFond.
        prmc4.AggiungiParBoolean(indpar, "Importa azioni da combinazione Rara.", True)

        indpar += 1
        prmc4.AggiungiParBoolean(indpar, "Importa azioni da combinazione Frequente.", False)

        indpar += 1
        prmc4.AggiungiParBoolean(indpar, "Importa azioni da combinazione Quasi permanente.", True)

        Return prmp

    End Function

End Module

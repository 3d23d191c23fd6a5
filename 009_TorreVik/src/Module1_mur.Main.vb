' Entry point that creates the shared program data with a default-parameter callback and category
' names, stops if startup fails, and picks the active language from a global parameter. It then
' runs any startup import and opens the main form. The callback maps each category name to its
' default parameters.
Imports MideVanExtra.Formattazione
Imports MideVan.App
Imports MideVan
Imports MideVanBase.Irs.Base
Imports MideVan03

Namespace TorreVik
Partial Module Module1_mur

    <STAThread()>
    Public Sub Main()
        Dim indmod() As MideVan03.Chiave.IndiceModulo = New Chiave.IndiceModulo() {Chiave.IndiceModulo.TorreVik}
        Dim cbcrea As App.GeneraParametriDefault = New App.GeneraParametriDefault(AddressOf CreaParametriDefault)
        ' These names must match the Select Case labels in CreaParametriDefault.
        Dim nomicat() As String = New String() {"Generali", "Relazione"}
        Dim bf As App.GeneraParametriDefault = Nothing
        Dim dgbs() As String = Nothing
        ' inizializzazione dati programma (singleton)
        g_dp = New EstDatiProgramma("", Est.LivelloProtezione.Nessuna, "IS Muri", "mr", "mur", "16", indmod, "0001", cbcrea, nomicat, bf, dgbs)

        ' A False result ends the program before any form is created.
        If Not g_dp.AvvioProgramma() Then
            Exit Sub
        End If

        ' imposta la lingua attiva
        Dim cl As String = g_dp.CodiceLingua
        ' A value of 1 selects "it" and 2 selects "en". Any other value keeps the current code.
        Select Case g_dp.ParGlo(0).ParIndiceStringa(1)
            Case 1
                g_dp.CodiceLingua = "it"
            Case 2
                g_dp.CodiceLingua = "en"
        End Select
        ' The comparison ignores case, so parameters are rebuilt only when the language really
        ' changed, for example from "it" to "en".
        If String.Compare(cl, g_dp.CodiceLingua, True) <> 0 Then
            g_dp.RigeneraParametriGLobali(True, Nothing)
            g_dp.RigeneraParametriLocali(True, Nothing)
        End If


        ' eventuale importazione da file
        FileImportaAvvioProgramma()

        ' avvia programma
        Application.EnableVisualStyles()
        Application.DoEvents()

        g_fp = New Principale
        Application.Run(g_fp)


    End Sub

    Public Function CreaParametriDefault(ByVal nomcat As String) As MideVan.PrmParametri
        Select Case nomcat
            Case "Generali"
                Return CreaParametriDefault_Generali()
            Case "Relazione"
                Return CreaParametriDefault_Relazione()
        End Select
        ' An unknown category name returns Nothing.
        Return Nothing
    End Function

End Module
End Namespace

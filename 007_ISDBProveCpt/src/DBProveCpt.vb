''' <summary>
''' Builds the shared program data in g_dp, runs its startup check, and opens the main window only
''' if that check succeeds.
''' </summary>
Module DBProveCpt

    Friend g_dp As MideVan.EstDatiProgramma

    Public Sub Main()
        g_dp = New MideVan.EstDatiProgramma("", MideVan.Est.LivelloProtezione.Standard, "IS DB Prove CPT", "pg", "db", "16", _
                                            New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.ISProgeo}, "0001")
        ' A false result ends Main before visual styles are enabled or any form is shown.
        If Not g_dp.AvvioProgramma() Then Return
        Application.EnableVisualStyles()
        Application.Run(New Principale)
    End Sub

End Module

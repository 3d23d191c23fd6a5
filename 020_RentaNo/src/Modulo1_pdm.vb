''' <summary>
''' Holds program-wide state and the entry point: Main builds the shared program-data object, then
''' opens Form1 only when its AvvioProgramma check returns True. The dg_ fields come in value/flag
''' pairs, each starting as "-" and True.
''' </summary>
Module Modulo1_pdm

    ''' <summary>
    ''' Set once in Main before any form exists, so forms can rely on it being assigned.
    ''' </summary>
    Friend g_dp As MideVan.EstDatiProgramma

    Public dg_descprg As String = "-"
    Public dg_descprg_ok As Boolean = True
    Public dg_commit As String = "-"
    Public dg_commit_ok As Boolean = True
    Public dg_locsito As String = "-"
    Public dg_locsito_ok As Boolean = True
    Public dg_proget As String = "-"
    Public dg_proget_ok As Boolean = True
    Public dg_dirlav As String = "-"
    Public dg_dirlav_ok As Boolean = True
    Public dg_impresa As String = "-"
    Public dg_impresa_ok As Boolean = True
    Public dg_note As String = "-"
    Public dg_note_ok As Boolean = True

    Public Sub Main()
        g_dp = New MideVan.EstDatiProgramma(
        "",
        MideVan.Est.LivelloProtezione.b,
        "IS Pdm",
        "pm",
        "pdm",
        "15",
        {MideVan03.Chiave.IndiceModulo.base}, "0001",
        Nothing, {"Generali"}, Nothing, Nothing
        )
        If g_dp.AvvioProgramma Then
            ' Start a il motore applicativo
            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.DoEvents()
            Dim frmPrincipale As New Form1
            ' Blocks until frmPrincipale closes, then Main returns and the program ends.
            Application.Run(frmPrincipale)
        Else
            ' A False result from AvvioProgramma ends the program without showing any window.
            Exit Sub
        End If

    End Sub

End Module

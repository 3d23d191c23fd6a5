Imports Xunit
Imports p_gest

Public Class GestioneTests

    <Theory>
    <InlineData("|IDM=_16_|RCO=15|IDT=xxxxxx|")>
    <InlineData("|IDM=_15_17_|RCO=15|IDT=xxxxxx|")>
    <InlineData("|IDM=_16_|RCO=17|IDT=xxxxxx|")>
    <InlineData("|RCO=15|")>
    <InlineData("")>
    Public Sub CodiceDiAvvioErratoOMancante_Rifiutato(ByVal riga As String)
        ' The expected values are 15 and 16. The rows lack 16 in IDM, have RCO 17, lack IDM, or
        ' are empty, and every one returns 0.
        Assert.Equal(0, codTempo.idt_controllo_(15, 16, riga))
    End Sub

    <Fact>
    Public Sub CartelleDalLavoroDellaRigaDiComando()
        Dim radice As String = IO.Path.Combine(IO.Path.GetTempPath(), "gest_" & Guid.NewGuid.ToString("N"))
        Dim r As Integer
        ' Only the work folder is created beforehand, so the Temp check shows that the call
        ' creates it.
        IO.Directory.CreateDirectory(radice & "\Lavori\Telaio")
        Try
            gest.Gestionale.ge3_DefinisciGenerali("VERIFICA ASTE IN LEGNO", "LE", "17")
            gest.Gestionale.ge3_DefinisciCartelleDefault("|diroot=" & radice & "|lavoro=Telaio|IDC=1234|", r)
            Assert.Equal(1, r)
            Assert.Equal(radice & "\Lavori\Telaio", gest.Gestionale.ge2_dir.dirlav)
            Assert.Equal(radice & "\Temp", gest.Gestionale.ge2_dir.dirTem)
            Assert.True(IO.Directory.Exists(radice & "\Temp"))
            Assert.Equal("1234", gest.Gestionale.ge5_idce)
            ' The header is the name, the release and the work folder name in brackets.
            Assert.Equal("VERIFICA ASTE IN LEGNO 17 - [Telaio]", gest.Gestionale.ge3_intestazioneprogramma_(gest.Gestionale.ge2_dir.dirlav, "", False))

            ' A work folder that does not exist under Lavori gives r = 0.
            gest.Gestionale.ge3_DefinisciCartelleDefault("|diroot=" & radice & "|lavoro=Mancante|", r)
            Assert.Equal(0, r)
        Finally
            IO.Directory.Delete(radice, True)
        End Try
    End Sub

End Class

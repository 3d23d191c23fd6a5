Imports Xunit

Public Class EstDatiProgrammaTests

    Private Class Messaggi
        Implements MideVan03.IMessaggi
        Public Testi As New List(Of String)
        Public Sub Messaggio(ByVal testo As String, ByVal titolo As String, ByVal tipo As MideVan03.TipoMessaggio) Implements MideVan03.IMessaggi.Messaggio
            Testi.Add(testo)
        End Sub
    End Class

    ' Il programma parte (o no) secondo il livello che il suo Sub Main passa e la chiave della
    ' riga di comando: senza chiave, o con una chiave sbagliata, un programma Demo resta in
    ' versione dimostrativa, uno Standard non parte, uno senza protezione parte completo.
    <Theory>
    <InlineData(MideVan.Est.LivelloProtezione.Demo, "", True, True)>
    <InlineData(MideVan.Est.LivelloProtezione.Demo, "|IDC=1|RCO=16|IDM=_6_|IDT=000000|", True, True)>
    <InlineData(MideVan.Est.LivelloProtezione.Standard, "", False, False)>
    <InlineData(MideVan.Est.LivelloProtezione.Nessuna, "", True, False)>
    Public Sub AvvioProgramma_SenzaChiaveValidaSecondoIlLivello(ByVal livello As MideVan.Est.LivelloProtezione, ByVal chiave As String, ByVal parte As Boolean, ByVal demo As Boolean)
        Dim radice As String = IO.Path.Combine(IO.Path.GetTempPath(), "MideVanTest_" & Guid.NewGuid.ToString("N"))
        Dim dp As New MideVan.EstDatiProgramma("|diroot=" & radice & chiave, livello, "IS GeoRocce", "gr", "grc", "16", _
                                               New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.CalroRia}, "0001")
        Dim msg As New Messaggi
        Try
            Assert.Equal(parte, dp.AvvioProgramma(msg))
            Assert.Equal(demo, dp.DemoAttiva)
            If livello <> MideVan.Est.LivelloProtezione.Nessuna Then Assert.Contains("Password non trovata.", msg.Testi)
            If parte Then Assert.True(IO.Directory.Exists(dp.DirLavoro))
        Finally
            If IO.Directory.Exists(radice) Then IO.Directory.Delete(radice, True)
        End Try
    End Sub

End Class

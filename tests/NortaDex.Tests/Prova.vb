Imports NortaDex
Imports Xunit

Public Class Prova
    <Fact>
    Public Sub Finestra()
        g_dp = New MideVan.EstDatiProgramma("|diroot=" & IO.Path.Combine(IO.Path.GetTempPath(), "nd_prova") & "|", MideVan.Est.LivelloProtezione.Libero, "IS GeoPendii", "gs", "gst", "16", _
                                            New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.NortaDex}, "0001", AddressOf CreaParametriDefault, New String() {"NortaDex"}, Nothing, Nothing)
        Assert.True(g_dp.AvvioProgramma())
        Using f As New Principale
            f.Show()
            Application.DoEvents()
            Dim t0 As Date = Now
            While (Now - t0).TotalSeconds < CDbl(If(Environment.GetEnvironmentVariable("ND_SEC"), "0"))
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
        End Using
    End Sub
End Class

Imports MideVan
Imports Xunit

''' <summary>
''' Portata di un palo trivellato (D = 0,6 m, L = 10 m) in argilla con Su = 50 kPa e γ = 19 kN/m³.
''' </summary>
Public Class PaloTests

    Private Shared Function DatiPalo() As GeoDatiPalo
        Dim s As New GeoStrPiana2d()
        s.FalSvuota()
        s.HUltimo = 30
        Dim t As GeoTerreno = s(0).Terra
        t.Tipo = Geo.TipoTerreno.Terreno
        t.ClasseTerreno = GeoClasseTerreno.ClasseArgillaMedia
        t.Gd = 19 : t.Gt = 19
        t.SuNumero = 1 : t.Su(0) = 50
        Dim dp As New GeoDatiPalo(New PaloVerticale(0, -10, 0.6), s.SondaggioVerticale(), New List(Of IGeoProvaSPT), New List(Of IGeoProvaCPT))
        Assert.True(dp.Calcola(New GeoPalo.OpzCalcolo()))
        Return dp
    End Function

    ' Base: (9 Su + σv) A = (450 + 190) π 0,3². Fusto: metodo alfa, fs = α Su con α = 0,5 ψ^−0,25
    ' fino a 2,63 m (ψ = Su/σ'v > 1) e 0,5 ψ^−0,5 sotto; l'integrale esatto è 628,9 kN.
    <Fact>
    Public Sub PortataPalo_BaseEFusto()
        Dim dp As GeoDatiPalo = DatiPalo()
        Dim opz As New GeoPalo.OpzCalcolo()
        Dim mb As New GeoPaloInsMetQb()
        mb.AttivaTutti(False)
        mb.Attiva(Geo.MCalPaloQb.Coesivo, True)
        Assert.True(mb.CalcolaQb(dp, opz, Nothing))
        Assert.Equal(640.0 * Math.PI * 0.09, dp.Portate.Qbc, 6)

        Dim ms As New GeoPaloInsMetQs()
        ms.AttivaTutti(False)
        ms.Attiva(Geo.MCalPaloQs.MetodoAlfa, True)
        Assert.True(ms.CalcolaQs(dp, 0, opz, Nothing))
        Dim z1 As Double = 50.0 / 19.0
        Dim integ As Double = 0.5 * Math.Pow(50, 0.75) * Math.Pow(19, 0.25) * Math.Pow(z1, 1.25) / 1.25 +
                              0.5 * Math.Sqrt(19.0 * 50.0) * (2.0 / 3.0) * (Math.Pow(10, 1.5) - Math.Pow(z1, 1.5))
        Dim qs As Double = integ * Math.PI * 0.6
        Assert.InRange(dp.Portate.QscParz(0), 0.985 * qs, qs)
        Assert.Equal(dp.Portate.QscParz(0) * opz.QsCoeffTraz, dp.Portate.QstParz(0), 6)
    End Sub

    ' Coefficiente alfa: rami per ψ ≤ 1 e ψ > 1, limite 1 e valore nullo senza dati.
    <Fact>
    Public Sub Alfa_Rami()
        Assert.Equal(0.5 / Math.Sqrt(0.5), GeoPaloMetQsAlfa.Alfa(50, 100), 12)
        Assert.Equal(0.5 * Math.Pow(4.0, -0.25), GeoPaloMetQsAlfa.Alfa(100, 25), 12)
        Assert.Equal(1.0, GeoPaloMetQsAlfa.Alfa(10, 100))
        Assert.Equal(0.0, GeoPaloMetQsAlfa.Alfa(50, 0))
        Assert.Equal(0.0, GeoPaloMetQsAlfa.Alfa(0, 100))
    End Sub

End Class

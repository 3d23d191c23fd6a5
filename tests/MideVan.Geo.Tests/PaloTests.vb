Imports MideVan
Imports Xunit

''' <summary>
''' Portata di un palo trivellato (D = 0,6 m, L = 10 m) in argilla con Su = 50 kPa e γ = 19 kN/m³.
''' </summary>
Public Class PaloTests

    Private Shared Function DatiPalo(ByVal pa As IGeoPalo, Optional ByVal falda As Boolean = False) As GeoDatiPalo
        Dim s As New GeoStrPiana2d()
        s.FalSvuota()
        s.HUltimo = 30
        ' falda dal piano campagna al letto dello strato (γw = 9,81 kN/m³)
        If falda Then s.FalAggiungi(30)
        Dim t As GeoTerreno = s(0).Terra
        t.Tipo = Geo.TipoTerreno.Terreno
        t.ClasseTerreno = GeoClasseTerreno.ClasseArgillaMedia
        t.Gd = 19 : t.Gt = 19
        t.SuNumero = 1 : t.Su(0) = 50
        Dim dp As New GeoDatiPalo(pa, s.SondaggioVerticale(), New List(Of IGeoProvaSPT), New List(Of IGeoProvaCPT))
        Assert.True(dp.Calcola(New GeoPalo.OpzCalcolo()))
        Return dp
    End Function

    ' Base: (9 Su + σv) A = (450 + 190) π 0,3². Fusto: metodo alfa, fs = α Su con α = 0,5 ψ^−0,25
    ' fino a 2,63 m (ψ = Su/σ'v > 1) e 0,5 ψ^−0,5 sotto; l'integrale esatto è 628,9 kN.
    <Fact>
    Public Sub PortataPalo_BaseEFusto()
        Dim dp As GeoDatiPalo = DatiPalo(New PaloVerticale(0, -10, 0.6))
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

        ' Lo strato come roccia con qu = 50 e 100 kPa: intatta, fs = 0,05 qu per ciascun qu (vale
        ' il minore, 2,5 kPa); completamente fratturata, il solo fs suggerito, con il coefficiente
        ' medio 0,5 tra 0,75 e 1,5: 1,125 kPa.
        Dim t As GeoTerreno = dp.StTerreno(0)
        t.Tipo = Geo.TipoTerreno.Roccia
        t.QuNumero = 2 : t.Qu(0) = 50 : t.Qu(1) = 100
        ms.AttivaTutti(False)
        ms.Attiva(Geo.MCalPaloQs.Roccia, True)
        t.ClasseRoccia = New GeoClasseRoccia(GeoClasseRoccia.CRClasseResistenza.Media, GeoClasseRoccia.CRClasseContinuita.Intatta)
        Assert.True(ms.CalcolaQs(dp, 0, opz, Nothing))
        Assert.Equal(2.5 * Math.PI * 0.6 * 10, dp.Portate.QscParz(0), 6)
        t.ClasseRoccia = New GeoClasseRoccia(GeoClasseRoccia.CRClasseResistenza.Media, GeoClasseRoccia.CRClasseContinuita.CompletamenteFratturata)
        Assert.True(ms.CalcolaQs(dp, 0, opz, Nothing))
        Assert.Equal(1.125 * Math.PI * 0.6 * 10, dp.Portate.QscParz(0), 6)

        ' Con il coefficiente delle azioni γG1 = 1,3 e la falda dal piano campagna, alla base
        ' σv = 1,3 · 190 e u = 1,3 · 98,1: ciascuno moltiplicato una volta.
        opz.UsaFsAzioni = True
        opz.FsAzioni.GammaG1Fav = 1.3
        dp = DatiPalo(New PaloVerticale(0, -10, 0.6), True)
        Assert.True(dp.Calcola(opz))
        Assert.Equal(1.3 * 98.1, dp.QcTensPressNeut(dp.PaQc1), 6)
        Assert.Equal(1.3 * (190.0 - 98.1), dp.QcTensSigma1v(dp.PaQc1), 6)
        Assert.True(mb.CalcolaQb(dp, opz, Nothing))
        Assert.Equal((450.0 + 1.3 * 190.0) * Math.PI * 0.09, dp.Portate.Qbc, 6)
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

    ' Minima e massima con i coefficienti del palo: vince il secondo metodo (AGI, poi
    ' Bustamante-Doix, dopo il metodo alfa) e il suo s/D = 0,01 è diviso per γs = 1,15 e γst = 1,25.
    <Fact>
    Public Sub PortataFusto_MinimaEMassima()
        For Each c As GeoPaloInsMetQs.MetCalPortata In {GeoPaloInsMetQs.MetCalPortata.Minima, GeoPaloInsMetQs.MetCalPortata.Massima}
            Dim dp As GeoDatiPalo = DatiPalo(New PaloVerticale(0, -10, 0.6))
            Dim opz As New GeoPalo.OpzCalcolo()
            opz.UsaFsPalo = True
            Dim ms As New GeoPaloInsMetQs()
            ms.AttivaTutti(False)
            ms.Attiva(Geo.MCalPaloQs.MetodoAlfa, True)
            ms.Attiva(If(c = GeoPaloInsMetQs.MetCalPortata.Minima, Geo.MCalPaloQs.AGI, Geo.MCalPaloQs.BustamanteDoix), True)
            ms.Metodo = c
            Assert.True(ms.CalcolaQs(dp, 0, opz, Nothing))
            Assert.Equal(0.01 / 1.15, dp.Portate.QsSDcParz(0), 12)
            Assert.Equal(0.01 / 1.25, dp.Portate.QsSDtParz(0), 12)
        Next
    End Sub

    ' Parametri dei metodi del fusto: K/K0 di Kulhavy per un micropalo nel campo 0,75-1,25, e il
    ' metodo generale con i valori "migliori" (K e δ derivati da K0 e φ) che passa il controllo.
    <Fact>
    Public Sub MetodiFusto_Parametri()
        Assert.Equal(1.0, GeoPaloMetQsKulhavy.CalcolaK(Geo.ModEsecPalo.Micropalo, GeoPaloMetQsKulhavy.TipoCompattazione.Trascurabile, 0.5), 12)
        Dim g As New GeoPaloMetQsGenerale()
        g.Imposta(Nothing, 0, Util.Scala5Valori.Medio)
        Assert.Equal(0, g.Controlla(New ErrAscoltaEccezione(Nothing, False)))
    End Sub

    ' Allargamento anulare a 1 m sotto il piano campagna in un palo che ne sporge di 2 m: la zona di
    ' influenza sale fuori dal terreno e il calcolo fallisce senza eccezioni.
    <Fact>
    Public Sub Allargamento_ZonaFuoriTerreno()
        Dim dp As GeoDatiPalo = DatiPalo(New PaloAllargato())
        Dim mb As New GeoPaloInsMetQb()
        mb.AttivaTutti(False)
        mb.Attiva(Geo.MCalPaloQb.Coesivo, True)
        Assert.False(mb.CalcolaQaac(dp, 0, New GeoPalo.OpzCalcolo(), Nothing))
    End Sub

    ' Palo da +2 a -10 m con un allargamento di diametro esterno 1 m a 3 m dalla testa.
    Private Class PaloAllargato
        Inherits PaloVerticale
        Implements IGeoPalo

        Public Sub New()
            MyBase.New(2, -10, 0.6)
        End Sub

        Public ReadOnly Property QaacNum As Integer Implements IGeoPalo.QaacNum
            Get
                Return 1
            End Get
        End Property

        Public Function QaacZ(ByVal i As Integer) As Double Implements IGeoPalo.QaacZ
            Return 3.0
        End Function

        Public Function QaacDe(ByVal i As Integer) As Double Implements IGeoPalo.QaacDe
            Return 1.0
        End Function

    End Class

End Class

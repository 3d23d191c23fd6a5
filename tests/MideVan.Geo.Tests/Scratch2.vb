Imports MideVan
Imports Xunit
Imports Xunit.Abstractions

Public Class Scratch2
    Private ReadOnly o As ITestOutputHelper
    Public Sub New(ByVal o As ITestOutputHelper)
        Me.o = o
    End Sub

    <Fact>
    Public Sub EsploraCpt()
        Dim s As New GeoStrPiana2d()
        s.FalSvuota()
        s.HUltimo = 20
        Dim t As GeoTerreno = s(0).Terra
        t.Tipo = Geo.TipoTerreno.Terreno
        t.ClasseTerreno = GeoClasseTerreno.ClasseSabbiaMedia
        t.Gd = 18 : t.Gt = 20
        Dim so = s.SondaggioVerticale()
        Dim z As Double() = {-1, -2, -3, -4, -5}
        Dim qc As Double() = {5000, 5000, 5000, 5000, 5000}
        Dim cpt As New ProvaCpt(z, qc)
        o.WriteLine("sv(-5)={0}", so.TensSigma1v(-5.0))
        Dim dr As New GeoIntCptDr()
        Dim opz As New GeoInterpretazione.OpzCalcolo()
        o.WriteLine("Dr jam pt4 = {0}", dr.CalcolaDr(so, cpt, 4, Geo.CptCorrelazioneDr.Jamiolkowski85, opz.OpzioniCpt))
        Dim r = dr.CalcolaDr(so, 0, cpt, opz)
        o.WriteLine("n={0} jam att={1} mean={2} k05={3} k95={4}", r.Numerosita, r.Jamiolkowski85Attivo, r.Jamiolkowski85IndiciStatistici.IndiciPosizione.MediaAritmetica, r.Jamiolkowski85Caratteristico05, r.Jamiolkowski85Caratteristico95)
        Dim fi As New GeoIntCptFi()
        Dim rf = fi.CalcolaFi(so, 0, cpt, opz)
        o.WriteLine("fi RC att={0} mean={1} k05={2}", rf.RobertsonCampanella83Attivo, rf.RobertsonCampanella83IndiciStatistici.IndiciPosizione.MediaAritmetica, rf.RobertsonCampanella83Caratteristico05)
        o.WriteLine("fi RC pt4={0}", fi.CalcolaFi(so, cpt, 4, Geo.CptCorrelazioneFi.RobertsonCampanella83, opz.OpzioniCpt))
        Assert.True(False)
    End Sub

    <Fact>
    Public Sub EsploraPalo()
        Dim s As New GeoStrPiana2d()
        s.FalSvuota()
        s.HUltimo = 30
        Dim t As GeoTerreno = s(0).Terra
        t.Tipo = Geo.TipoTerreno.Terreno
        t.ClasseTerreno = GeoClasseTerreno.ClasseArgillaMedia
        t.Gd = 19 : t.Gt = 19
        t.SuNumero = 1 : t.Su(0) = 50
        Dim so = s.SondaggioVerticale()
        Dim pa As New PaloVerticale(0, -10, 0.6)
        Dim dp As New GeoDatiPalo(pa, so, New List(Of IGeoProvaSPT), New List(Of IGeoProvaCPT))
        Dim opz As New GeoPalo.OpzCalcolo()
        o.WriteLine("calcola {0}", dp.Calcola(opz))
        Dim mb As New GeoPaloInsMetQb()
        mb.AttivaTutti(False)
        mb.Attiva(Geo.MCalPaloQb.Coesivo, True)
        o.WriteLine("qb ok {0} Qbc={1}", mb.CalcolaQb(dp, opz, Nothing), dp.Portate.Qbc)
        Dim ms As New GeoPaloInsMetQs()
        ms.AttivaTutti(False)
        ms.Attiva(Geo.MCalPaloQs.MetodoAlfa, True)
        o.WriteLine("qs ok {0} Qsc={1} Qst={2}", ms.CalcolaQs(dp, 0, opz, Nothing), dp.Portate.QscParz(0), dp.Portate.QstParz(0))
        For k = dp.Portate.StQc0(0) To dp.Portate.StQc1(0)
            o.WriteLine("  z={0} fs={1}", dp.QcZ(k).Coordinata, dp.Portate.QcFsc(k))
        Next
        Assert.True(False)
    End Sub
End Class

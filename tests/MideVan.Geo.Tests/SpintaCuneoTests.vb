Imports MideVan
Imports Xunit

''' <summary>
''' Spinta delle terre con il cuneo di tentativo (GeoMuroSpintaCuneo), come la chiede 009: muro
''' verticale alto 5 m, terreno orizzontale, φ = 30°, γ = 18 kN/m³ (Ka = 1/3, Kp = 3, K0 = 0,5).
''' </summary>
Public Class SpintaCuneoTests

    Private Shared Function Muro() As GeoMuroSpintaCuneo
        Dim pm As New G2dPolilinea()
        pm.Aggiungi(0, 5) : pm.Aggiungi(0, 0)
        Dim pt As New G2dPolilinea()
        pt.Aggiungi(0, 5) : pt.Aggiungi(20, 5)
        Dim m As New GeoMuroSpintaCuneo(pm, pt)
        m.AggiungiStrato(New GeoMuroSpintaCuneo.DatiStrato(5.0, 30.0, 0.0, 18.0, 20.0))
        Return m
    End Function

    Private Shared Function Spinta(ByVal m As GeoMuroSpintaCuneo, ByVal ts As GeoMuroSpintaCuneo.TipoSpinta) As G2dVettore
        Dim sp As GeoMuroSpintaCuneo.DatiSpinta = m.CalcolaSpinta(0.0, ts, 0)
        Assert.NotNull(sp)
        Return sp.ForzaRisultante()
    End Function

    ' Il cuneo peggiore dà la spinta attiva di Rankine Ka γ H² / 2 = 75 kN/m, orizzontale.
    <Fact>
    Public Sub SpintaAttiva_MuroVerticale_ValoreDiRankine()
        Dim f As G2dVettore = Spinta(Muro(), GeoMuroSpintaCuneo.TipoSpinta.Attiva)
        Assert.Equal(75.0, f.u, 6)
        Assert.Equal(0.0, f.v, 6)
    End Sub

    ' Passiva (minimo tra i cunei ammissibili), a riposo (Jaky, usata da 009) e attiva con
    ' attrito muro-terreno δ = 20° (Coulomb: Ka = 0,2973, spinta inclinata di δ).
    <Fact>
    Public Sub TipiDiSpinta_PassivaARiposoEConAttritoSulMuro()
        Assert.Equal(675.0, Spinta(Muro(), GeoMuroSpintaCuneo.TipoSpinta.Passiva).u, 6)
        Assert.Equal(112.5, Spinta(Muro(), GeoMuroSpintaCuneo.TipoSpinta.A_riposo).u, 6)
        Dim m As GeoMuroSpintaCuneo = Muro()
        m.Strati(0).DeltaMurTer = 20.0
        Dim f As G2dVettore = Spinta(m, GeoMuroSpintaCuneo.TipoSpinta.Attiva)
        Dim ka As Double = 0.75 / (Math.Cos(20 * Math.PI / 180) * (1 + Math.Sqrt(Math.Sin(50 * Math.PI / 180) * 0.5 / Math.Cos(20 * Math.PI / 180))) ^ 2)
        Dim pa As Double = 0.5 * ka * 18 * 25
        Assert.Equal(pa * Math.Cos(20 * Math.PI / 180), f.u, 1)
        Assert.Equal(pa * Math.Sin(20 * Math.PI / 180), f.v, 1)
    End Sub

    ' Falda a 3 m di profondità (γsat = 20, γw = 10): Ka (81 + 108 + 20) + 10·2²/2 = 89,67.
    ' Due strati uguali danno la stessa spinta di uno solo.
    <Fact>
    Public Sub FaldaEStrati_TaglioDelCuneo()
        Dim m As GeoMuroSpintaCuneo = Muro()
        m.Falda = New GeoMuroSpintaCuneo.DatiFalda(2.0, 10.0)
        Assert.Equal(89.6667, Spinta(m, GeoMuroSpintaCuneo.TipoSpinta.Attiva).u, 3)
        Dim m2 As GeoMuroSpintaCuneo = Muro()
        m2.AggiungiStrato(New GeoMuroSpintaCuneo.DatiStrato(2.5, 30.0, 0.0, 18.0, 20.0))
        Assert.Equal(75.0, Spinta(m2, GeoMuroSpintaCuneo.TipoSpinta.Attiva).u, 6)
    End Sub

    ' Sovraccarico uniforme q = 10 kPa: + Ka q H = 16,67; coesione c = 10: − 2 c √Ka H = − 57,74.
    <Fact>
    Public Sub CaricoECoesione_SullaSuperficieESullaBase()
        Dim m As GeoMuroSpintaCuneo = Muro()
        Dim cd As New GeoMuroSpintaCuneo.DatiCaricoDistribuito(New G2dPunto(0, 5), New G2dPunto(20, 5), New G2dVettore(0, -10), New G2dVettore(0, -10))
        cd.NumeroSuddivisioni = 2000
        m.AggiungiCaricoDistribuito(cd)
        Assert.Equal(91.667, Spinta(m, GeoMuroSpintaCuneo.TipoSpinta.Attiva).u, 1)
        Dim mc As GeoMuroSpintaCuneo = Muro()
        mc.Strati(0).Coe = 10.0
        Assert.Equal(75.0 - 20.0 / Math.Sqrt(3.0) * 5.0, Spinta(mc, GeoMuroSpintaCuneo.TipoSpinta.Attiva).u, 3)
    End Sub

    ' Muro a L con mensola di 2 m a 1 m dal piede: la spinta agisce sul piano verticale per
    ' l'estremo della mensola (Rankine, 75) e la mensola porta il terreno sopra di sé (2·4·18).
    <Fact>
    Public Sub Mensola_PianoVerticaleEPesoDelTerreno()
        Dim pm As New G2dPolilinea()
        pm.Aggiungi(0, 5) : pm.Aggiungi(0, 1) : pm.Aggiungi(2, 1) : pm.Aggiungi(2, 0)
        Dim pt As New G2dPolilinea()
        pt.Aggiungi(0, 5) : pt.Aggiungi(20, 5)
        Dim m As New GeoMuroSpintaCuneo(pm, pt)
        Dim ds As New GeoMuroSpintaCuneo.DatiStrato(5.0, 30.0, 0.0, 18.0, 20.0)
        ds.DeltaTerTer = 0.0
        m.AggiungiStrato(ds)
        Dim sp As GeoMuroSpintaCuneo.DatiSpinta = m.CalcolaSpinta(0.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0)
        Assert.Equal(1, sp.Forze.MuroMensole.Numero)
        Assert.Equal(75.0, sp.ForzaRisultante().u, 3)
        Assert.Equal(144.0, sp.ForzaRisultante().v, 3)
    End Sub

    ' Risultanti e pressioni lungo il muro: diagramma triangolare da 0 a Ka γ H = 30 kPa.
    <Fact>
    Public Sub ForzePressioni_DiagrammaTriangolare()
        Dim fp As GeoMuroSpintaCuneo.DatiForzePressioni = Muro().CalcolaForzePressioni(GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0.5)
        Assert.Equal(11, fp.Numero)
        For i As Integer = 0 To fp.Numero - 1
            Dim h As Double = 5.0 - fp(i)
            Assert.Equal(18.0 * h * h / 6.0, fp.ForzaX(i), 6)
            Assert.Equal(6.0 * h, fp.PressioneX(i), 6)
        Next
    End Sub

    ' Dati non validi o quota fuori dal muro: nessun risultato.
    <Fact>
    Public Sub DatiNonValidi_NessunaSpinta()
        Dim m As GeoMuroSpintaCuneo = Muro()
        Assert.Null(m.CalcolaSpinta(-1.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0))
        m.Strati.Clear()
        Assert.True(m.Controlla() > 0)
        Assert.Null(m.CalcolaSpinta(0.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0))
    End Sub

    ' Muro con cappello sporgente verso monte e mensola di base sotto di esso: il raggio dalla
    ' mensola incontra il cappello e il profilo di calcolo risale fino alla testa.
    <Fact>
    Public Sub Mensola_SottoIlCappelloDelMuro()
        Dim pm As New G2dPolilinea()
        pm.Aggiungi(2, 6) : pm.Aggiungi(2, 5) : pm.Aggiungi(0, 5) : pm.Aggiungi(0, 1) : pm.Aggiungi(1.5, 1) : pm.Aggiungi(1.5, 0)
        Dim pt As New G2dPolilinea()
        pt.Aggiungi(2, 6) : pt.Aggiungi(20, 6)
        Dim m As New GeoMuroSpintaCuneo(pm, pt)
        m.AggiungiStrato(New GeoMuroSpintaCuneo.DatiStrato(6.0, 30.0, 0.0, 18.0, 20.0))
        Dim sp As GeoMuroSpintaCuneo.DatiSpinta = m.CalcolaSpinta(0.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0)
        Dim pc As G2dPolilinea = sp.Profili.ProfiloMuroCalcolo
        Assert.Equal(5, pc.NumVertici)
        Assert.Equal(1.5, pc(2).x, 9)
        Assert.Equal(5.0, pc(2).y, 9)
    End Sub

    ' Faccia di 1 m sotto il piano campagna in argilla (φ = 0, c = su = 20 kPa, γ = 18): la
    ' pressione attiva 18 z − 40 è negativa ovunque, la spinta nulla ha un punto definito; su 5 m
    ' agisce sotto i 2,22 m della fessura: 0,5·50·2,78 = 69,44 a un terzo della parte spinta.
    <Fact>
    Public Sub SpintaRettangolo_ArgillaConFessura()
        Dim s As New GeoStrPiana2d()
        s.FalSvuota()
        s.HUltimo = 20
        s.ImpostaGd(18) : s.ImpostaGt(20) : s.ImpostaFi(0) : s.ImpostaC(20) : s.ImpostaSu(20)
        Dim sr As New GeoMuroSpintaKaKp.SpintaRettangolo()
        Assert.True(sr.Calcola(s.SondaggioVerticale(), New G3dPunto(0, 0, -0.5), New G3dVettore(1, 0, 0), New G3dVettore(0, 0, 1), 1.0, 1.0))
        Assert.Equal(0.0, sr.ForzaKaDrenTot.Modulo)
        Assert.False(Double.IsNaN(sr.PuntoKaDrenTot.z))
        Assert.False(Double.IsNaN(sr.PuntoKaNonDrenTot.z))
        Assert.True(sr.Calcola(s.SondaggioVerticale(), New G3dPunto(0, 0, -2.5), New G3dVettore(1, 0, 0), New G3dVettore(0, 0, 1), 1.0, 5.0))
        Assert.Equal(625.0 / 9.0, sr.ForzaKaDrenTot.Modulo, 6)
        Assert.Equal(-5.0 + 25.0 / 27.0, sr.PuntoKaDrenTot.z, 6)
    End Sub

End Class

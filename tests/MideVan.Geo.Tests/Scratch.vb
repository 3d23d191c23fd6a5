Imports MideVan
Imports Xunit
Imports Xunit.Abstractions

Public Class Scratch
    Private ReadOnly o As ITestOutputHelper
    Public Sub New(ByVal o As ITestOutputHelper)
        Me.o = o
    End Sub

    Private Shared Function Muro(ByVal fi As Double) As GeoMuroSpintaCuneo
        Dim pm As New G2dPolilinea()
        pm.Aggiungi(0, 5) : pm.Aggiungi(0, 0)
        Dim pt As New G2dPolilinea()
        pt.Aggiungi(0, 5) : pt.Aggiungi(20, 5)
        Dim m As New GeoMuroSpintaCuneo(pm, pt)
        m.AggiungiStrato(New GeoMuroSpintaCuneo.DatiStrato(5.0, fi, 0.0, 18.0, 20.0))
        Return m
    End Function

    <Fact>
    Public Sub Esplora()
        Dim m = Muro(30)
        For Each ts In {GeoMuroSpintaCuneo.TipoSpinta.Attiva, GeoMuroSpintaCuneo.TipoSpinta.Passiva, GeoMuroSpintaCuneo.TipoSpinta.A_riposo}
            Dim sp = m.CalcolaSpinta(0.0, ts, 0)
            o.WriteLine("{0}: {1} {2}", ts, sp.ForzaRisultante().u, sp.ForzaRisultante().v)
            Dim c = m.CalcolaSpintaCuneo(0.0, ts, 0)
            o.WriteLine("  cuneo0: {0}", c.ForzaRisultante().u)
        Next
        m.Falda = New GeoMuroSpintaCuneo.DatiFalda(2.0, 10.0)
        Dim s2 = m.CalcolaSpinta(0.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0)
        o.WriteLine("falda: {0}", s2.ForzaRisultante().u)
        Dim m3 = Muro(30)
        m3.AggiungiStrato(New GeoMuroSpintaCuneo.DatiStrato(2.5, 30, 0.0, 18.0, 20.0))
        o.WriteLine("2 strati: {0}", m3.CalcolaSpinta(0.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0).ForzaRisultante().u)
        Dim m4 = Muro(30)
        Dim cd As New GeoMuroSpintaCuneo.DatiCaricoDistribuito(New G2dPunto(0, 5), New G2dPunto(20, 5), New G2dVettore(0, -10), New G2dVettore(0, -10))
        cd.NumeroSuddivisioni = 2000
        m4.AggiungiCaricoDistribuito(cd)
        o.WriteLine("carico: {0}", m4.CalcolaSpinta(0.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0).ForzaRisultante().u)
        Dim m5 = Muro(30)
        m5.Strati(0).DeltaMurTer = 20
        o.WriteLine("delta20: {0} {1}", m5.CalcolaSpinta(0.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0).ForzaRisultante().u, m5.CalcolaSpinta(0.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0).ForzaRisultante().v)
        Dim fp = Muro(30).CalcolaForzePressioni(GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0.5)
        For i = 0 To fp.Numero - 1
            o.WriteLine("  y={0} F={1} p={2}", fp(i), fp.ForzaX(i), fp.PressioneX(i))
        Next
        Dim m6 = Muro(30)
        m6.Strati(0).Coe = 10
        o.WriteLine("coe10: {0}", m6.CalcolaSpinta(0.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0).ForzaRisultante().u)
        Dim pm As New G2dPolilinea()
        pm.Aggiungi(0, 5) : pm.Aggiungi(0, 1) : pm.Aggiungi(2, 1) : pm.Aggiungi(2, 0)
        Dim pt As New G2dPolilinea()
        pt.Aggiungi(0, 5) : pt.Aggiungi(20, 5)
        Dim ml As New GeoMuroSpintaCuneo(pm, pt)
        ml.AggiungiStrato(New GeoMuroSpintaCuneo.DatiStrato(5.0, 30, 0.0, 18.0, 20.0))
        Dim sl = ml.CalcolaSpinta(0.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0)
        o.WriteLine("L: {0} {1} mensole {2}", sl.ForzaRisultante().u, sl.ForzaRisultante().v, sl.Forze.MuroMensole.Numero)
        Dim sl2 = ml.CalcolaSpinta(3.0, GeoMuroSpintaCuneo.TipoSpinta.Attiva, 0)
        o.WriteLine("L y3: {0} {1}", sl2.ForzaRisultante().u, sl2.ForzaRisultante().v)
        Dim mp = Muro(30)
        o.WriteLine("passiva: {0}", mp.CalcolaSpinta(0.0, GeoMuroSpintaCuneo.TipoSpinta.Passiva, 0).ForzaRisultante().u)
        Assert.True(False)
    End Sub
End Class

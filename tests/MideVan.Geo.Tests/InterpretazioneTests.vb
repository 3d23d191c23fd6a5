Imports MideVan
Imports Xunit

''' <summary>
''' Interpretazione delle prove CPT: densità relativa e angolo d'attrito da qc, statistiche e
''' valori caratteristici.
''' </summary>
Public Class InterpretazioneTests

    ' Sabbia asciutta con γ = 18 kN/m³ (σ'v = 18 z kPa) e una CPT con qc = 5 MPa da 1 a 5 m.
    Private Shared Function Sondaggio() As GeoSondStrPiana2d
        Dim s As New GeoStrPiana2d()
        s.FalSvuota()
        s.HUltimo = 20
        Dim t As GeoTerreno = s(0).Terra
        t.Tipo = Geo.TipoTerreno.Terreno
        t.ClasseTerreno = GeoClasseTerreno.ClasseSabbiaMedia
        t.Gd = 18 : t.Gt = 20
        Return s.SondaggioVerticale()
    End Function

    Private Shared Function Prova() As ProvaCpt
        Return New ProvaCpt(New Double() {-1, -2, -3, -4, -5}, New Double() {5000, 5000, 5000, 5000, 5000})
    End Function

    ' A 5 m (σ'v = 90 kPa): Jamiolkowski Dr = 68 (log(qc / √(pa σ'v)) − 1) = 48,89 %,
    ' Robertson e Campanella φ = atan(0,1 + 0,38 log(qc / σ'v)) = 37,34°; nello strato la media di
    ' Dr sulle cinque letture e i valori caratteristici al 5 e al 95 %.
    <Fact>
    Public Sub ProvaCpt_DensitaRelativaEAngoloDAttrito()
        Dim so As GeoSondStrPiana2d = Sondaggio()
        Dim cpt As ProvaCpt = Prova()
        Dim opz As New GeoInterpretazione.OpzCalcolo()
        Dim dr As New GeoIntCptDr()
        Assert.Equal(48.8914, dr.CalcolaDr(so, cpt, 4, Geo.CptCorrelazioneDr.Jamiolkowski85, opz.OpzioniCpt), 3)
        Dim fi As New GeoIntCptFi()
        Assert.Equal(37.3435, fi.CalcolaFi(so, cpt, 4, Geo.CptCorrelazioneFi.RobertsonCampanella83, opz.OpzioniCpt), 3)

        Dim r As GeoIntCptDr.Risultati = dr.CalcolaDr(so, 0, cpt, opz)
        Assert.Equal(5, r.Numerosita)
        Dim atteso As Double = 0
        For z As Integer = 1 To 5
            atteso += 68.0 * (Math.Log10(5000.0 / Math.Sqrt(101.325 * 18.0 * z)) - 1.0) / 5.0
        Next
        Assert.Equal(atteso, r.Jamiolkowski85IndiciStatistici.IndiciPosizione.MediaAritmetica, 6)
        Assert.True(r.Jamiolkowski85Caratteristico05 < atteso AndAlso atteso < r.Jamiolkowski85Caratteristico95)
    End Sub

    ' Valori caratteristici: m ∓ kn s con t di Student per campioni scarsi, normale per quelli
    ' numerosi, kn = t/√n (volume grande) o t √(1 + 1/n) (volume piccolo); senza analisi la media.
    <Fact>
    Public Sub ValoriCaratteristici_RamiDelMetodo()
        Dim v As Double() = {30, 32, 34, 36}
        Dim si As New StatIndici()
        si.Calcola(Function(i) v(i), 0, 3)
        Dim s As Double = si.IndiciVariabilita.ScartoQuadraticoMedioN1
        Dim ct As GeoClasseTerreno = GeoClasseTerreno.ClasseSabbiaMedia
        Dim k05, k95 As Double

        Dim opz As New GeoInterpretazione.OpzStatistica()
        GeoInterpretazione.CalcolaValoriCaratteristici(si, opz, ct, Geo.Parametro.Fi, k05, k95)
        Assert.Equal(33.0 - 2.353 * s / 2.0, k05, 9)
        Assert.Equal(33.0 + 2.353 * s / 2.0, k95, 9)

        opz.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Numeroso
        GeoInterpretazione.CalcolaValoriCaratteristici(si, opz, ct, Geo.Parametro.Fi, k05, k95)
        Assert.Equal(33.0 - 1.645 * s / 2.0, k05, 9)

        opz.ApproccioStatisticoSituazione = GeoInterpretazione.MetodoStatisticoSituazione.VolumeSignificativoPiccolo
        GeoInterpretazione.CalcolaValoriCaratteristici(si, opz, ct, Geo.Parametro.Fi, k05, k95)
        Assert.Equal(33.0 - 1.645 * s * Math.Sqrt(1.25), k05, 9)

        opz.ApproccioStatisticoSituazione = GeoInterpretazione.MetodoStatisticoSituazione.Indefinito
        GeoInterpretazione.CalcolaValoriCaratteristici(si, opz, ct, Geo.Parametro.Fi, k05, k95)
        Assert.Equal(33.0, k05)
        Assert.Equal(33.0, k95)
    End Sub

    ' Le correlazioni di Dr restano tra 0 e 100 % e valgono 0 senza dati.
    <Fact>
    Public Sub DensitaRelativa_Limiti()
        Assert.Equal(100.0, GeoInterpretazione.CptDrJamiolkowski85(1.0E+8, 10.0))
        Assert.Equal(0.0, GeoInterpretazione.CptDrJamiolkowski85(100.0, 1000.0))
        Assert.Equal(0.0, GeoInterpretazione.CptDrSchmertmann78(5000.0, 0.0))
    End Sub

End Class

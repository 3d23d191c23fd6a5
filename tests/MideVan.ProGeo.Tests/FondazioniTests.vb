Imports System.IO
Imports MideVan
Imports MideVan.ProGeo
Imports Xunit

Public Class FondazioniTests

    <Fact>
    Public Sub SuperFond_CapacitaPortanteDrenata_ValoreAMano()
        ' Striscia B = 200, L = 1000, alta 50 con la sommità al piano campagna (D = 50), sabbia
        ' fi = 30°, gamma 0.0018, carico centrato: qlim = 0.5 g B Ng sg + q Nq sq dq con Nq =
        ' 18.4011 (Prandtl), Ng = 22.4025 (Vesic), sq = sg = 1 + 0.1 Kp B/L = 1.06, dq = 1.07217
        ' (Brinch Hansen), q = 0.09: 4.27439 + 1.88216 = 6.15655.
        Dim sf As New ModSuperFond
        ' ValoriLimite is chosen so that the allowable pressure checked below equals the unreduced
        ' limit pressure.
        sf.Dati.Metodo = ModSuperFond.ModMetodo.ValoriLimite
        sf.Dati.Fondazione.Base = 200
        sf.Dati.Fondazione.Lunghezza = 1000
        sf.Dati.Fondazione.Altezza = 50
        sf.Dati.Terreno.Fi = 30
        sf.Dati.Terreno.Gd = 0.0018
        ' A single condition with only a vertical load of 10000 and no moment, so the load is
        ' centred.
        sf.Dati.CndAggiungi("C1", 10000, 0, 0)

        Assert.True(sf.Calcola(MideVan.Err.PattumieraErroriEsteso))

        Dim r As ModSuperFond.RisVerifiche = sf.Risultati(0)
        ' With no eccentricity, the reduced base stays the full width of 200.
        Assert.Equal(200.0, r.RdqBrid, 6)
        ' The three terms of the limit pressure add up to the hand value in the comment above.
        Assert.Equal(6.15655, r.RdqQLimg + r.RdqQLimc + r.RdqQLimq, 4)
        Assert.Equal(6.15655, r.RdqQamm, 4)
        ' The expected pressure adds a foundation weight of 0.0025 × 200 × 50 × 1000 = 25000 to N
        ' = 10000, over the area 200 × 1000: 35000 / 200000 = 0.175.
        Assert.Equal((10000 + 0.0025 * 200 * 50 * 1000) / (200 * 1000), r.RdqQapp, 9)
        Assert.True(r.RdqOk)
    End Sub

    <Fact>
    Public Sub SuperFond_CaricoEccentrico_RiduceLaBaseENonVerifica()
        ' M = N e con e = B/3: base ridotta B - 2e = B/3 e pressione tre volte maggiore.
        Dim sf As New ModSuperFond
        sf.Dati.Metodo = ModSuperFond.ModMetodo.NTC08
        sf.Dati.Fondazione.Base = 300
        sf.Dati.Fondazione.Altezza = 0
        sf.Dati.Fondazione.PesoDiVolume = 0
        sf.Dati.Terreno.Fi = 25
        ' The moment 300000 × 100 gives e = 100 = B/3. The reduced base is then 300 − 2 × 100 =
        ' 100.
        sf.Dati.CndAggiungi("C1", 300000, 0, 300000 * 100)

        Assert.True(sf.Calcola(MideVan.Err.PattumieraErroriEsteso))

        Dim r As ModSuperFond.RisVerifiche = sf.Risultati(0)
        Assert.Equal(100.0, r.RdqBrid, 6)
        Assert.Equal(0.0, r.RdqS0, 9)
        Assert.True(r.RdqS1 < 0)
        Assert.False(r.RdqOk)
        ' There is only one condition, so the worst one is index 0.
        Assert.Equal(0, sf.Risultati.CondizionePeggiore)

        Dim dis As New CadDisegno
        ' Drawing must still produce content when the check fails.
        sf.Disegna(dis, New ModSuperFondIndicazioniDisegno)
        Assert.False(dis.Vuoto)
    End Sub

    <Fact>
    Public Sub IperFond_FileSalvatoERiaperto()
        Dim dir As String = CartellaTemp()
        Dim dp As EstDatiProgramma = DatiProgramma(dir)
        Dim db As DBIperFond = IperFondSabbia()
        Dim nf As String = Path.Combine(dir, "plinto.ipf")

        db.SalvaFile(nf, dp)
        Assert.Equal(Est.TipoFileSalvataggio.ISIperFond, Est.FSlDeterminaTipoFile(nf))

        Dim db2 As New DBIperFond
        db2.ApriFile(nf, dp)

        Assert.True(db2.Equals(db))
        Assert.Equal("Plinto di prova", db2.Modello.Descrizione)
        Assert.Equal(300.0, db2.Modello.Dati.FonRetLatoY)
        Assert.Equal(-60000.0, db2.Modello.Dati.CasSolNorZ(0, 0))
        Assert.Equal(DatiEsterniProGeo.OrigineDati.NodoPrinera, db2.Dati.Origine)
        ' The description is expected to come from OriDWNodoNome = 12, set in IperFondSabbia.
        Assert.Equal("nodo12", db2.Dati.OriDwDescFile)
        Assert.True(db2.TuttoVerificato.Value)
    End Sub

    <Fact>
    Public Sub IperFond_FileDiUnAltroProgramma_NonSiApre()
        Dim dir As String = CartellaTemp()
        Dim dp As EstDatiProgramma = DatiProgramma(dir)
        Dim nf As String = Path.Combine(dir, "cedimenti.cdg")
        Dim cg As New DBCedoGran
        cg.SalvaFile(nf, dp)

        Assert.Equal(Est.TipoFileSalvataggio.ISCedoGran, Est.FSlDeterminaTipoFile(nf))
        ' Opening a CedoGran file as an IperFond file must throw.
        Assert.ThrowsAny(Of Exception)(Sub() Call New DBIperFond().ApriFile(nf, dp))
    End Sub

    <Fact>
    Public Sub IperFond_CapacitaPortanteDrenata_AreaRidottaEFattori()
        ' Piano di posa a -110 (D = 110), lati 200 x 300, N = 60000 centrato. Approccio 2: fi non
        ' ridotto e coefficiente R3 = 2.3 sul carico limite.
        Dim db As DBIperFond = IperFondSabbia()
        Dim m As ModIperFond = db.Modello
        Assert.True(m.Calcola())

        ' D = 110 is the founding depth. It matches the top at -50 plus the height of 60 given by
        ' IperFondSabbia.
        Dim fi As Double = 32.0, b As Double = 200, l As Double = 300, d As Double = 110
        Dim nq As Double = Geo.NqPrandtl(fi), nc As Double = Geo.NcReissner(fi), ng As Double = Geo.NgVesic(fi)
        Dim sq, sc, sg, dq, dc, dg As Double
        Geo.SDeBeer(fi, b, l, nq, nc, sq, sc, sg)
        Geo.DBrinchHansen(fi, b, d, nc, dq, dc, dg)
        ' Overburden at the founding level: 0.0018 × 110 = 0.198. The cohesion term is absent
        ' because no cohesion is set.
        Dim q As Double = 0.0018 * d
        Dim qlim As Double = q * nq * sq * dq + 0.5 * 0.0018 * b * ng * sg * dg

        ' The applied pressure is 60000 / (200 × 300) = 1, because both self-weights are excluded
        ' in IperFondSabbia.
        Assert.Equal(60000.0 / (b * l), m.Risultati.PresQapp(0, 0, False), 9)
        Assert.Equal(qlim / 2.3, m.Risultati.PresQlim(0, 0, False), 9)
        Assert.Equal(qlim / 2.3 / (60000.0 / (b * l)), m.Risultati.VerCapPorFs(0, 0, False).Value, 9)
        ' With the flag set to True, no safety factor is produced for this case.
        Assert.Null(m.Risultati.VerCapPorFs(0, 0, True))
        Assert.True(m.Risultati.VerCapPorTutteSuperate)
    End Sub

End Class

Imports System.IO
Imports MideVan
Imports MideVan.ProGeo
Imports Xunit

Public Class ImportaTests

    ''' <summary>
    ''' Modello di PrineraWin nella cartella di lavoro: due pilastri e una trave, il nodo 1 alla
    ''' base di un pilastro vincolato da un plinto 200 x 300 alto 60, un caso SLU (approccio 2)
    ''' con la reazione del nodo 1.
    ''' </summary>
    Private Shared Sub ScriviModello(ByVal dir As String)
        File.WriteAllLines(Path.Combine(dir, "struttur.str"), New String() {
               "4.01 release",
               "4 coordinate", "0 0 0", "0 0 300", "500 0 300", "500 0 0",
               "4 nodi",
               "0 0 1", "1 1 0", "1 0 1", "2 0 0", "2 0 1", "3 0 0", "3 0 1", "4 2 0",
               "3 aste",
               "0 1 0 1", "1 0 0 0 0 0 0",
               "1 2 0 2", "2 1 0 1 0 0 1",
               "3 2 0 1", "3 0 0 0 0 0 0",
               "0 gusci",
               "2 sezioni", "R 1 40 30", "R 2 50 30",
               "0", "0",
               "1 condizioni", "Permanenti", "1.0 0 G",
               "0", "0", "0", "0", "0",
               "-", "-", "-", "-", "-", "-", "0",
               "0",
               "0 solai",
               "0", "0",
               "0 campiture",
               "0 [pilastri]"})
        File.WriteAllLines(Path.Combine(dir, "vincoli.str"), New String() {"3", "L", "P 0 0 200 300 60 10 -5", "I"})
        File.WriteAllLines(Path.Combine(dir, "casi.str"), New String() {"1 2",
               "1 1", "Fondazione", "|TIPOVER=SLU|contenuto=(G1)(Q1)|"})
        File.WriteAllLines(Path.Combine(dir, "reazioni.001"), New String() {"2 1",
               "1 1 10 0 5000 0 0 0",
               "4 1 -10 0 3000 0 0 0"})
    End Sub

    <Fact>
    Public Sub IperFond_ImportaDaNodoDelModello()
        Dim dp As EstDatiProgramma = DatiProgramma(CartellaTemp())
        ScriviModello(dp.DirLavoro)
        Dim db As New DBIperFond
        Dim eer As MideVan.IErrAscoltatoreEsteso = MideVan.Err.PattumieraErroriEsteso

        Assert.True(db.ImportaDaPrineraNodo(1, False, dp, New DBIperFond.OpzioniPrinera, eer))

        Dim d As ModIperFondDati = db.Modello.Dati
        Assert.Equal(200.0, d.FonRetLatoX)
        Assert.Equal(300.0, d.FonRetLatoY)
        Assert.Equal(60.0, d.FonAltezza)
        Assert.Equal(1, d.CasNumero)
        Assert.Equal("Fondazione (SLU Appr.2)", d.CasNome(0))
        Assert.Equal(1, d.CasSolNumero(0))
        Assert.Equal(-5000.0, d.CasSolNorZ(0, 0))
        Assert.Equal(-10.0, d.CasSolNorX(0, 0))
        Assert.Equal(Geo.Comportamento.GeoDrenato, d.CasTipoVerificaGeo(0))
        Assert.Equal("nodo1", db.Dati.OriDwDescFile)
        Assert.True(db.Modello.Calcola())
    End Sub

    ''' <summary>
    ''' Travata 7 (la trave 2, sezione alta 50 e larga 30) ruotata di 100 gradi: come a 90 gradi
    ''' larghezza e altezza della sezione si scambiano, la fondazione e' larga 50 e alta 30.
    ''' </summary>
    <Fact>
    Public Sub IperFond_ImportaDaTravataRuotata()
        Dim dp As EstDatiProgramma = DatiProgramma(CartellaTemp())
        ScriviModello(dp.DirLavoro)
        Dim str As New List(Of String)(File.ReadAllLines(Path.Combine(dp.DirLavoro, "struttur.str")))
        str.InsertRange(str.Count - 1, New String() {"1 [travi]", "7 T1 0", "1", "2", "-", "-", "-", "-", "-"})
        File.WriteAllLines(Path.Combine(dp.DirLavoro, "struttur.str"), str)
        File.WriteAllLines(Path.Combine(dp.DirLavoro, "orientam.str"), New String() {"2", "0", "100"})
        Dim db As New DBIperFond

        ' La geometria e' importata per prima; il modello non ha sollecitazioni per la travata.
        db.ImportaDaPrineraTravata(7, False, dp, New DBIperFond.OpzioniPrinera, MideVan.Err.PattumieraErroriEsteso)

        Assert.Equal(50.0, db.Modello.Dati.FonRetLatoX)
        Assert.Equal(30.0, db.Modello.Dati.FonAltezza)
    End Sub

End Class

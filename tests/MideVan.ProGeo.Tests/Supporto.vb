Imports System.IO
Imports MideVan

''' <summary>Cartelle temporanee e dati del programma per le prove.</summary>
Friend Module Supporto

    Friend Function CartellaTemp() As String
        ' A GUID in "N" format gives a folder name that differs on each call.
        Dim d As String = Path.Combine(Path.GetTempPath(), "progeo_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>Programma avviato senza protezione con la radice delle cartelle in root.</summary>
    Friend Function DatiProgramma(ByVal root As String) As EstDatiProgramma
        ' The root folder is passed in the option string, and protection is off.
        Dim dp As New EstDatiProgramma("|diroot=" & root & "|", Est.LivelloProtezione.Nessuna, "IS Prova", "pg", "tst", "16", _
                                       New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.Nessuno}, "0001")
        ' Throws so that no test runs on a program that failed to start.
        If Not dp.AvvioProgramma() Then Throw New InvalidOperationException("Avvio non riuscito")
        Return dp
    End Function

    ''' <summary>Fondazione 200 x 300 alta 60, su sabbia (fi 32°) fino a -1000, con un caso e un carico verticale di 60000.</summary>
    Friend Function IperFondSabbia() As ProGeo.DBIperFond
        Dim db As New ProGeo.DBIperFond
        Dim d As ProGeo.ModIperFondDati = db.Modello.Dati
        ' FondazioniTests takes the founding depth as 110, which is 50 below this point plus the
        ' height of 60.
        d.FonCentro = New G3dPunto(0, 0, -50)
        d.FonRetLatoX = 200
        d.FonRetLatoY = 300
        d.FonAltezza = 60
        ' The list is emptied first, so exactly one layer exists from 0 to -1000.
        d.StrSvuota()
        d.StrAggiungi()
        d.StrZ0(0) = 0
        d.StrZ1(0) = -1000
        d.StrFi(0) = 32
        d.StrGd(0) = 0.0018
        d.StrGt(0) = 0.002
        d.CasNumero = 1
        d.CasImpostaNTC08Approccio2(0, False, False)
        ' Both self-weights are excluded, so the only load is N: 60000 over 200 × 300 gives a
        ' pressure of 1.
        d.CasAggiungiPesoProprioFondazione(0) = False
        d.CasAggiungiPesoProprioSottofondo(0) = False
        d.CasTipoVerificaGeo(0) = Geo.Comportamento.GeoDrenato
        d.CasSolNumero(0) = 1
        d.CasSolNome(0, 0) = "N"
        ' The vertical force is negative here; the import test turns a reaction of 5000 into
        ' -5000.
        d.CasSolNorZ(0, 0) = -60000
        db.Modello.Descrizione = "Plinto di prova"
        db.Dati.Origine = ProGeo.DatiEsterniProGeo.OrigineDati.NodoPrinera
        ' The round-trip test expects this node number to appear as "nodo12" in OriDwDescFile.
        db.Dati.OriDWNodoNome = 12
        Return db
    End Function

End Module

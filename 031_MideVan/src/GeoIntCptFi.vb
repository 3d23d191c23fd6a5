' Holds which of two qc-based friction-angle correlations (DM75 and RC83) are switched on, and
' uses those two flags to compute, tabulate and report the angle of shear resistance from a CPT
' sounding. The CalcolaFi overloads turn each reading into a tip resistance through CalcolaQc and
' then into an angle, either one reading at a time or as per-layer statistics stored in the nested
' Risultati class. The Tabella and Relazione methods write report tables from the same flags, so
' their column counts must match the list from ElencoMetodiAttivi. Both classes can also be
' cloned, compared by value and written to or read from XML.
Imports System.Drawing
Imports MideVan.Geo
Imports MideVan.GeoInterpretazione
''' <summary>Classe di memorizzazione delle interpretazioni di prova CPT</summary>
<Serializable>
Public NotInheritable Class GeoIntCptFi
    Implements ICloneable
    Implements IXmlConvertibile

    '++++ CODICE CONDIVISO fra GeoIntCptOcr e GeoIntCptFi ++++
    '++++ SE VARIATO SU GeoIntCptOcr, variare su GeoIntCptFi ++++
    '++++         e VICEVERSA !!!!                            ++++
    '==========================================================
    '==========================================================

    '=== Membri

#Region "Metodo attivo"
    '--- Metodo attivo
    Private m_dm75_a As Boolean 'DM75
    ''' <summary>
    ''' These two flags are the only state of the outer class. Every method that computes, lists or
    ''' reports reads them, and Equals, Clone and the XML routines handle exactly these two.
    ''' </summary>
    Private m_rc83_a As Boolean 'RC83

    '--- Codice di gestione
    Public Sub New()

        'Impostazione predefinita (valori iniziali)
        ImpostaPredefinito()
    End Sub

    '--- Proprietà di gestione

    ''' <summary>C'è il metodo (Durgunoglu e Mitchell 1975)?</summary>
    Public Property DurgunogluMitchell75Attivo As Boolean
        Get
            DurgunogluMitchell75Attivo = m_dm75_a
        End Get
        Set(ByVal val As Boolean)
            ' The setter only stores the flag. Attiva does the same job when the method arrives as
            ' a CptCorrelazioneFi value.
            m_dm75_a = val
        End Set
    End Property
    ''' <summary>C'è il metodo (Robertson e Campanella 1983)?</summary>
    Public Property RobertsonCampanella83Attivo As Boolean
        Get
            RobertsonCampanella83Attivo = m_rc83_a
        End Get
        Set(ByVal val As Boolean)
            m_rc83_a = val
        End Set
    End Property
#End Region '/Metodo attivo

    '^^^^^^^^

    '--- Impostazione predefinita (valori iniziali)
    Public Sub ImpostaPredefinito()
        ' The parameterless default turns both correlations on. The New constructor and the
        ' soil-class overload for ordinary soils both end up here.
        m_dm75_a = True
        m_rc83_a = True
    End Sub
    ''' <summary>Impostazione predefinita (valori iniziali) con considerazione della classe del terreno</summary>
    Public Sub ImpostaPredefinito(ByVal cter As GeoClasseTerreno)
        ' An undefined soil category and highly organic soil both clear every flag, so reports for
        ' those layers list no correlation. Any other category falls back to the default with both
        ' flags on.
        If cter.Categoria = GeoClasseTerreno.SUCategoria.Indefinito OrElse cter.Categoria = GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica Then
            'Situazione indefinita, Terreno altamente organico: Nessun metodo è predefinito
            AttivaTutti(False)
        Else
            'Altri terreni: Tutti i metodi sono predefiniti
            ImpostaPredefinito()
        End If
    End Sub

    '--- Attiva/disattiva tutti
    Public Sub AttivaTutti(ByVal at As Boolean)
        ' Sets both flags to the same value. ImpostaPredefinito calls it with False to clear them.
        m_dm75_a = at
        m_rc83_a = at
    End Sub

    '--- C'è questo metodo?
    Public Function Attivo(ByVal m As CptCorrelazioneFi) As Boolean
        ' Maps the enum onto the matching flag. Any value other than the two handled here returns
        ' False.
        Select Case m
            Case CptCorrelazioneFi.DurgunogluMitchell75 : Return m_dm75_a
            Case CptCorrelazioneFi.RobertsonCampanella83 : Return m_rc83_a
        End Select
        Return False
    End Function

    '--- Attiva questo metodo?
    Public Sub Attiva(ByVal m As CptCorrelazioneFi, ByVal at As Boolean)
        ' A correlation value that is not handled here leaves both flags untouched.
        Select Case m
            Case CptCorrelazioneFi.DurgunogluMitchell75 : m_dm75_a = at
            Case CptCorrelazioneFi.RobertsonCampanella83 : m_rc83_a = at
        End Select
    End Sub

    '--- Numero dei metodi attivi
    Public Function NumeroMetodiAttivi() As Integer
        ' Counts the flags that are set, from 0 to 2. For example, with DM75 on and RC83 off it
        ' returns 1.
        Dim sott As Integer = 0

        If m_dm75_a Then sott += 1
        If m_rc83_a Then sott += 1
        Return sott
    End Function

    '--- Elenco dei metodi attivi
    ''' <summary>Array con i metodi attivi</summary>
    Public Function ElencoMetodiAttivi() As CptCorrelazioneFi()
        ' The order is always DM75 first and then RC83. The report tables build their columns and
        ' rows from this list, so headers and values line up only because the same order is used
        ' each time.
        Dim lst As New List(Of CptCorrelazioneFi)

        If m_dm75_a Then lst.Add(CptCorrelazioneFi.DurgunogluMitchell75)
        If m_rc83_a Then lst.Add(CptCorrelazioneFi.RobertsonCampanella83)

        Return lst.ToArray
    End Function

    '^^^^^^^^

    '--- Calcolo dell'angolo di resistenza al taglio (gradi)
    'Attenzione: Si suppone che i dati xx_cpt siano completi ed ordinati!!
    Public Function CalcolaFi(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, ByVal icpt As Integer, ByVal met As CptCorrelazioneFi, ByVal opz As OpzCalcoloCpt) As Double
        ' Gets qc for reading icpt and passes it, together with str.TensSigma1v at the depth
        ' cpt(icpt), to the chosen correlation.
        Dim qc As Double

        'Lettura dei dati (strumento)
        qc = CalcolaQc(str, cpt, icpt, opz)

        'Calcolo dell'angolo di resistenza al taglio
        Select Case met
            Case CptCorrelazioneFi.DurgunogluMitchell75
                ' Both branches use the same qc and the same stress value and differ only in the
                ' correlation function they call.
                Return CptFiDurgunogluMitchell75(qc, str.TensSigma1v(cpt(icpt)))
            Case CptCorrelazioneFi.RobertsonCampanella83
                Return CptFiRobertsonCampanella83(qc, str.TensSigma1v(cpt(icpt)))
        End Select
        ' A correlation value that is not handled here yields 0 rather than an error.
        Return 0.0#
    End Function
    ''' <summary>
    ''' Range version: evaluates each reading from i0_cpt to i1_cpt inclusive through the
    ''' single-reading overload.
    ''' </summary>
    Public Function CalcolaFi(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, ByVal i0_cpt As Integer, ByVal i1_cpt As Integer, ByVal met As CptCorrelazioneFi, ByVal opz As OpzCalcoloCpt) As Double()
        Dim fi() As Double

        ' A reversed range returns an empty array instead of failing.
        If i1_cpt < i0_cpt Then Return New Double() {}
        ' The array size is i1_cpt - i0_cpt + 1. For example, i0_cpt = 3 and i1_cpt = 5 gives
        ' three slots, and reading 3 lands in slot 0. The indices are not checked against the
        ' number of readings.
        ReDim fi(0 To i1_cpt - i0_cpt)
        For i As Integer = i0_cpt To i1_cpt
            ' The slot is shifted by i0_cpt so that the result always starts at index 0.
            fi(i - i0_cpt) = CalcolaFi(str, cpt, i, met, opz)
        Next
        Return fi
    End Function

    '^^^^^^^^

#Region "Risultati"
    '--- Calcola Fi
    ''' <param name="str">Sondaggio</param>
    ''' <param name="ist">Indice dello strato considerato</param>
    ''' <param name="cpt">Prova CPT</param>
    ''' <param name="opz">Opzioni di calcolo</param>
    ''' <remarks>
    ''' I dati di tensione litostatica e pressione interstiziale di equilibrio si considerano 
    ''' in campo drenato e in condizioni di "pre-consolidazione": 
    ''' s'vo=s'v0 e u0=0
    ''' </remarks>
    Public Function CalcolaFi(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal cpt As IGeoProvaCPT, ByVal opz As OpzCalcolo) As Risultati
        ' Builds a Risultati for layer ist. It finds the readings inside the layer's elevations,
        ' then, for each active correlation, stores the mean qc, the statistics of fi over those
        ' readings and the 5% and 95% characteristic values.
        Dim z0, z1 As Double
        Dim i0, i1 As Integer
        Dim rc As Risultati

        'Quote dello strato
        str.ZStratoInd(ist, z0, z1)

        'Calcolo
        rc = New Risultati

        '- Dati eseguiti (i borderline sono ammessi)
        i0 = -1 : i1 = -1
        ' IndiciDatiQuote fills i0 and i1 with the first and last reading inside z0..z1. They
        ' start at -1 so that a layer with no readings can be detected.
        IndiciDatiQuote(cpt, z0, z1, i0, i1)
        ' If the layer has no readings, or the indices are inverted, an empty Risultati is
        ' returned with Numerosita 0 and both Attivo flags False.
        If i0 < 0 OrElse i1 < 0 OrElse i1 < i0 Then Return rc
        ' The sample size counts both ends. For example, i0 = 10 and i1 = 14 gives 5 readings.
        rc.Numerosita = i1 - i0 + 1

        '- DM75
        rc.DurgunogluMitchell75Attivo = m_dm75_a
        ' Each correlation's Attivo flag is copied into the result even when it is off. An
        ' inactive method keeps the constructor defaults: zeros and an empty StatIndici.
        If m_dm75_a Then
            Dim qc As Double
            Dim isc As StatIndici
            Dim k05, k95 As Double

            'Indici statistici di "qc" e memorizzazione della media
            qc = CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf CalcolaQc, i0, i1).IndiciPosizione.MediaAritmetica
            ' The mean qc comes from the statistics of CalcolaQc over i0..i1. The RC83 block
            ' recomputes the same mean, so the two stored qc values match.
            rc.DurgunogluMitchell75Qc = qc

            'Indici statistici di "fi"
            isc = CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf FunzQcDM75, i0, i1)
            ' FunzQcDM75 has the same signature as CalcolaQc, so the same statistics routine can
            ' take either delegate. Here it gathers fi per reading instead of qc.
            rc.DurgunogluMitchell75IndiciStatistici = isc

            'Calcola i valori caratteristici di "fi"
            k05 = 0.0# : k95 = 0.0#
            ' k05 and k95 are zeroed just before the call, so they start from known values. The
            ' layer's soil class and Geo.Parametro.Fi go in with the fi statistics and the
            ' statistical options.
            CalcolaValoriCaratteristici(rc.DurgunogluMitchell75IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Fi, k05, k95)
            rc.DurgunogluMitchell75Caratteristico05 = k05
            rc.DurgunogluMitchell75Caratteristico95 = k95
        End If

        '- RC83
        rc.RobertsonCampanella83Attivo = m_rc83_a
        ' Mirrors the DM75 block step by step. Only the delegate FunzQcRC83 and the RC83 fields of
        ' the result differ.
        If m_rc83_a Then
            Dim qc As Double
            Dim isc As StatIndici
            Dim k05, k95 As Double

            'Indici statistici di "qc" e memorizzazione della media
            qc = CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf CalcolaQc, i0, i1).IndiciPosizione.MediaAritmetica
            rc.RobertsonCampanella83Qc = qc

            'Indici statistici di "fi"
            isc = CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf FunzQcRC83, i0, i1)
            rc.RobertsonCampanella83IndiciStatistici = isc

            'Calcola i valori caratteristici di "fi"
            k05 = 0.0# : k95 = 0.0#
            CalcolaValoriCaratteristici(rc.RobertsonCampanella83IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Fi, k05, k95)
            rc.RobertsonCampanella83Caratteristico05 = k05
            rc.RobertsonCampanella83Caratteristico95 = k95
        End If

        ' The result holds only what was computed for this layer. The report methods read it later
        ' through the per-correlation accessors.
        Return rc
    End Function
#End Region '/Risultati

#Region "Relazione"
    '--- Tabella "Fi" (dato il sondaggio e lo strato)
    Public Sub TabellaFi(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal cpt As IGeoProvaCPT, ByVal opz As OpzCalcoloCpt, ByVal orel As OpzRelazione)
        ' Public entry for the per-reading table of one layer. It resolves the layer's elevations
        ' into reading indices and passes them to the private overload.
        Dim z0, z1 As Double
        Dim i0, i1 As Integer

        'Quote dello strato
        str.ZStratoInd(ist, z0, z1)
        'Estremi di lettura
        i0 = -1 : i1 = -1
        ' The indices start at -1 so that a layer with no readings can be caught below.
        IndiciDatiQuote(cpt, z0, z1, i0, i1)
        ' Each of these checks ends the method without writing anything, so an empty or inverted
        ' range adds no table to the report.
        If i0 < 0 Then Exit Sub
        If i1 < 0 Then Exit Sub
        If i1 < i0 Then Exit Sub
        'Tabella
        TabellaFi(str, cpt, i0, i1, opz, orel)
    End Sub

    '--- Relazione: Correlazioni usate (parte generica)
    Public Sub RelazioneMetodiFi(ByVal opz As OpzCalcolo, ByVal orel As OpzRelazione)
        ' Writes one paragraph per active correlation, in ElencoMetodiAttivi order, with the
        ' correlation's name, a line break and then its description. With both flags off it writes
        ' nothing.
        Dim lst() As CptCorrelazioneFi
        Dim rp As RelEParagrafo

        'Lista delle correlazioni
        lst = ElencoMetodiAttivi()

        'Scrive ...
        For i As Integer = 0 To lst.Length - 1

            ' A new paragraph is created for each correlation, so each description starts on its
            ' own.
            rp = New RelEParagrafo(orel.Relazione)

            'Nome della correlazione

            rp.Inserisci(CptFiNome(lst(i)), New RelStileTes(True, False))
            ' The line break separates the name from the description that CptFiDescrizione appends
            ' to the same paragraph.
            rp.ACapo()

            'Descrizione della correlazione

            CptFiDescrizione(lst(i), rp)
        Next
    End Sub

    '--- Relazione: Calcolo "fi" (parte generica)
    Public Sub RelazioneCalcoloFi(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal cpt As IGeoProvaCPT, ByVal opz As OpzCalcolo, ByVal r As Risultati, ByVal orel As OpzRelazione)
        ' Writes the summary table for one layer from a Risultati computed earlier. It has a title
        ' row, one header row, one row per active correlation and, with two or more correlations,
        ' rows for their mean and for the most cautious value.
        Dim uo_simb As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rtab As RelETabella
        Dim rtr As RelTabRiga
        Dim rtc As RelTabCella

        'Tabella
        rtab = New RelETabella(orel.Relazione)

        'Prima riga
        rtr = New RelTabRiga(rtab)

        'Prima cella
        rtc = New RelTabCella(rtr)

        'Cella di titolo
        rtc.StileCrea()
        ' The title cell gets a grey background like every other header cell in these tables.
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("Prova CPT (Cone Penetration Test) - ")
        rtc.Inserisci("Correlazioni q")
        rtc.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        rtc.Inserisci(" - ")
        rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci(" ")
        rtc.Inserisci(UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniSimbolo)
        ' The sample-size line and the two characteristic-value columns appear only when a
        ' statistical approach is selected. The span below follows the same rule.
        If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> MetodoStatisticoSituazione.Indefinito Then
            rtc.ACapo()
            rtc.Inserisci(String.Format("Numerosità campionaria = {0} ", r.Numerosita))
            ' The sample counts as large if the setting forces it, or if the setting is undefined
            ' and Numerosita is strictly above the threshold. For example, with a threshold of 30,
            ' n = 31 is large and n = 30 is small.
            If opz.OpzioniStatistica.ApproccioStatisticoNumerosita = MetodoStatisticoNumerosita.Numeroso OrElse _
               (opz.OpzioniStatistica.ApproccioStatisticoNumerosita = MetodoStatisticoNumerosita.Indefinito AndAlso _
                r.Numerosita > opz.OpzioniStatistica.ApproccioStatisticoNumerositaDiscriminante) Then
                rtc.Inserisci("(analisi statistica con campione numeroso)")
            Else
                rtc.Inserisci("(analisi statistica con campione scarso)")
            End If
            ' Seven columns: reference, mean qc, fi min, fi max, fi mean, k05 and k95. This must
            ' match the cells written by the two helpers below.
            rtc.IntervalloColonne = 7
        Else
            ' Without statistics the two characteristic columns are dropped, which leaves five.
            rtc.IntervalloColonne = 5
        End If

        'Scrittura delle intestazioni
        RelazioneCalcoloFiRigaTitoli(rtab, cpt.DatiStrumento.TipoPunta, opz, orel)

        'Scrittura dei valori
        RelazioneCalcoloFiRigheValori(rtab, opz, r, orel)
    End Sub
#End Region '/Relazione

    '^^^^^^^^

    '--- Tabella "Fi" (dato il sondaggio, l'intervallo di indici)
    Private Sub TabellaFi(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, ByVal i0_cpt As Integer, ByVal i1_cpt As Integer, ByVal opz As OpzCalcoloCpt, ByVal orel As OpzRelazione)
        ' Builds the per-reading table. It has a title row, a symbol row, a unit row, one row per
        ' reading from i0_cpt to i1_cpt, and a footer that explains the correlation symbols.
        Dim uo_simb As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim lst() As CptCorrelazioneFi
        Dim rtab As RelETabella
        Dim rtr As RelTabRiga
        Dim rtc As RelTabCella

        'Estrazione
        lst = ElencoMetodiAttivi()

        'Tabella
        rtab = New RelETabella(orel.Relazione)

        'Prima riga: Titolo
        rtr = New RelTabRiga(rtab)

        'Prima riga: Prima cella
        rtc = New RelTabCella(rtr)

        'Prima riga: Prima cella di titolo
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        ' Corrected tip resistance qt gets its own column only for a piezocone with a correction
        ' selected. This same test appears four times in the method and must stay identical, or
        ' the columns shift. With both correlations and a piezocone the span is 4 + 2 = 6.
        If cpt.DatiStrumento.TipoPunta = CptTipoPunta.Piezocono AndAlso opz.MetCorrezioneQc <> CptuCorrezioneQc.Nessuno Then
            '- Piezocono
            rtc.IntervalloColonne = 4 + lst.Length
        Else
            '- Punta meccanica o Punta non specificata o Nessuna correzione
            rtc.IntervalloColonne = 3 + lst.Length
        End If
        rtc.Inserisci("Prova CPT (Cone Penetration Test) - ")
        rtc.Inserisci("Correlazioni q")
        rtc.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        rtc.Inserisci(" - ")
        rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci(" ")
        ' The title ends with the unit symbol of a plane angle in the report's unit system.
        rtc.Inserisci(UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniSimbolo)

        'Seconda riga: Intestazione
        rtr = New RelTabRiga(rtab)

        'Seconda riga: Prof
        rtc = New RelTabCella(rtr)
        ' The fixed headers are depth, stress and qc. The optional qt header and one header per
        ' correlation follow.
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("z")

        'Seconda riga: Litostatica
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci("'")
        rtc.Inserisci("v0", RelStileTes.RelPosTesto.Pedice)

        'Seconda riga: Cono
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("q")
        rtc.Inserisci("c", RelStileTes.RelPosTesto.Pedice)

        'Seconda riga: ConoCorretto
        If cpt.DatiStrumento.TipoPunta = CptTipoPunta.Piezocono AndAlso opz.MetCorrezioneQc <> CptuCorrezioneQc.Nessuno Then
            '- Piezocono e correzione richiesta
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci("q")
            rtc.Inserisci("t", RelStileTes.RelPosTesto.Pedice)
        End If

        'Seconda riga: Metodi
        For i As Integer = 0 To lst.Length - 1
            ' One header per active correlation, in list order, with its symbol from CptFiSimbolo.
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci(CptFiSimbolo(lst(i)))
        Next

        'Terza riga: UMis
        rtr = New RelTabRiga(rtab)

        'Terza riga: UMis di Prof
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        ' The unit row mirrors the header row cell for cell: depth unit first, then stress units.
        rtc.Inserisci(UMisConvenzioni.Tipologia.Quota, orel.UMConvenzioni, uo_simb.OpzioniSimbolo)

        'Terza riga: UMis di tensione
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        ' Unit of the stress column.
        rtc.Inserisci(UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, uo_simb.OpzioniSimbolo)

        'Terza riga: UMis di tensione
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        ' Unit of the qc column, which uses the same stress unit type.
        rtc.Inserisci(UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, uo_simb.OpzioniSimbolo)

        'Terza riga: UMis di tensione (ConoCorretto)
        If cpt.DatiStrumento.TipoPunta = CptTipoPunta.Piezocono AndAlso opz.MetCorrezioneQc <> CptuCorrezioneQc.Nessuno Then
            '- Piezocono e correzione richiesta
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci(UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, uo_simb.OpzioniSimbolo)
        End If

        'Terza riga: UMis di fi
        For i As Integer = 0 To lst.Length - 1
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci(UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniSimbolo)
        Next

        'Valori ...
        For i As Integer = i0_cpt To i1_cpt

            '--- Riga dei valori
            rtr = New RelTabRiga(rtab)

            '- Profondità
            rtc = New RelTabCella(rtr)
            ' cpt(i) is written as an elevation, so indexing the test gives the depth of reading
            ' i.
            rtc.Inserisci(cpt(i), UMisConvenzioni.Tipologia.Quota, orel.UMConvenzioni, uo_simb.OpzioniNumero)

            '- Tensione litostatica efficace
            rtc = New RelTabCella(rtr)
            ' The same stress value feeds the fi correlations below, so the printed value is the
            ' one each angle was computed from.
            rtc.Inserisci(str.TensSigma1v(cpt(i)), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, uo_simb.OpzioniNumero)

            '- Cono
            Dim qc_val As Double
            ' qc_val is computed once per reading and used both for the printed value and for
            ' every correlation in the row.
            qc_val = CalcolaQc(str, cpt, i, opz)

            '- Cono/ConoCorretto
            If cpt.DatiStrumento.TipoPunta = CptTipoPunta.Piezocono AndAlso opz.MetCorrezioneQc <> CptuCorrezioneQc.Nessuno Then
                '- Piezocono e correzione richiesta
                rtc = New RelTabCella(rtr)
                ' In the piezocone case, the qc column shows the raw Geo.QcInd value and the next
                ' column shows CalcolaQc's result.
                rtc.Inserisci(Geo.QcInd(cpt, i), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, uo_simb.OpzioniNumero)

                '- ConoCorretto
                rtc = New RelTabCella(rtr)
                ' The qt column and the fi values both use qc_val, so each row shows the input to
                ' its angles.
                rtc.Inserisci(qc_val, UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, uo_simb.OpzioniNumero)
            Else
                '- Punta meccanica o Punta non specificata o Nessuna correzione
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(qc_val, UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, uo_simb.OpzioniNumero)
            End If

            '- Metodi di fi
            For j As Integer = 0 To lst.Length - 1

                '+ Angolo di resistenza al taglio
                Dim fi_val As Double = 0.0#

                '+ Valore di fi
                Select Case lst(j)
                    Case CptCorrelazioneFi.DurgunogluMitchell75
                        ' Applies the same formulas as CalcolaFi, so the table agrees with the
                        ' computed results for the same options. A correlation not handled here
                        ' would print 0.
                        fi_val = CptFiDurgunogluMitchell75(qc_val, str.TensSigma1v(cpt(i)))
                    Case CptCorrelazioneFi.RobertsonCampanella83
                        fi_val = CptFiRobertsonCampanella83(qc_val, str.TensSigma1v(cpt(i)))
                End Select

                '+ Stampa

                rtc = New RelTabCella(rtr)
                ' One angle cell per active correlation, in the same order as the headers.
                rtc.Inserisci(fi_val, UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero)
            Next
        Next

        'Simboli
        rtr = New RelTabRiga(rtab)
        ' The footer cell spans the whole width, using the same 3 or 4 plus n rule as the title
        ' row.
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        ' This must repeat the title row's test exactly, or the footer would not span the full
        ' table.
        If cpt.DatiStrumento.TipoPunta = CptTipoPunta.Piezocono AndAlso opz.MetCorrezioneQc <> CptuCorrezioneQc.Nessuno Then
            '- Piezocono
            rtc.IntervalloColonne = 4 + lst.Length
        Else
            '- Punta meccanica o Punta non specificata o Nessuna correzione
            rtc.IntervalloColonne = 3 + lst.Length
        End If
        For i As Integer = 0 To lst.Length - 1
            ' Entries are separated by "; ", but only from the second one on. With both
            ' correlations on, this gives "symbol = name; symbol = name".
            If i > 0 Then rtc.Inserisci("; ")
            rtc.Inserisci(CptFiSimbolo(lst(i)))
            rtc.Inserisci(" = ")
            rtc.Inserisci(CptFiNome(lst(i)))
        Next
    End Sub
    '--- Relazione: Calcolo "fi" (parte generica)
    Private Sub RelazioneCalcoloFiRigaTitoli(ByVal rtab As RelETabella, ByVal tp As CptTipoPunta, ByVal opz As OpzCalcolo, ByVal orel As OpzRelazione)
        ' Writes the header row of the summary table. Its cells must match the seven or five
        ' columns that RelazioneCalcoloFi sets in the title span.
        Dim uo_simb As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rtr As RelTabRiga
        Dim rtc As RelTabCella

        'Prima riga: Titolo
        rtr = New RelTabRiga(rtab)

        'Riferimento
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        ' The first column holds the correlation name in value rows and the label in the extra
        ' rows.
        rtc.Inserisci("Riferimento")
        'Resistenza alla punta (media)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("q")
        ' The subscript reads qt for a corrected piezocone and qc otherwise. The test here reads
        ' the CPT options through opz.OpzioniCpt.
        If tp = CptTipoPunta.Piezocono AndAlso opz.OpzioniCpt.MetCorrezioneQc <> CptuCorrezioneQc.Nessuno Then
            '- Piezocono e correzione richiesta
            rtc.Inserisci("t,med", RelStileTes.RelPosTesto.Pedice)
        Else
            '- Punta meccanica o Punta non specificata o Nessuna correzione
            rtc.Inserisci("c,med", RelStileTes.RelPosTesto.Pedice)
        End If
        rtc.Inserisci(" ")
        rtc.Inserisci(UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, uo_simb.OpzioniSimbolo)
        'Angolo di resistenza al taglio fi-min
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci("min", RelStileTes.RelPosTesto.Pedice)
        'Angolo di resistenza al taglio fi-max
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci("max", RelStileTes.RelPosTesto.Pedice)
        'Angolo di resistenza al taglio fi-med
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci("med", RelStileTes.RelPosTesto.Pedice)
        ' The k05 and k95 headers follow the same statistics switch as the title span and the
        ' value rows.
        If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> MetodoStatisticoSituazione.Indefinito Then
            'Angolo di resistenza al taglio fi-k05
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
            rtc.Inserisci("k,05", RelStileTes.RelPosTesto.Pedice)
            'Angolo di resistenza al taglio fi-k95
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
            rtc.Inserisci("k,95", RelStileTes.RelPosTesto.Pedice)
        End If
    End Sub
    ''' <summary>
    ''' Writes one value row per active correlation from the stored Risultati. With two or more
    ''' correlations it adds a mean row and a most-cautious row.
    ''' </summary>
    Private Sub RelazioneCalcoloFiRigheValori(ByVal rtab As RelETabella, ByVal opz As OpzCalcolo, ByVal r As Risultati, ByVal orel As OpzRelazione)
        Dim uo_simb As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim lst() As CptCorrelazioneFi
        Dim rtr As RelTabRiga
        Dim rtc As RelTabCella

        'Estrazione
        lst = ElencoMetodiAttivi()

        'Righe dei metodi
        For i As Integer = 0 To lst.Length - 1

            '- Prima riga: Titolo
            rtr = New RelTabRiga(rtab)

            '- Prima riga: Nome della correlazione
            rtc = New RelTabCella(rtr)
            ' The correlation name goes in the reference column.
            rtc.Inserisci(CptFiNome(lst(i)))

            'Resistenza alla punta (Media)
            rtc = New RelTabCella(rtr)
            ' Mean qc stored for this correlation; both correlations hold the same mean for a
            ' given layer.
            rtc.Inserisci(r.Qc(lst(i)), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, uo_simb.OpzioniNumero)
            'Angolo di resistenza al taglio fi-Min
            rtc = New RelTabCella(rtr)
            ' Min, max and mean come from the fi statistics stored by CalcolaFi. A correlation
            ' that is active here but was off when the result was built would show the empty
            ' StatIndici from the constructor.
            rtc.Inserisci(r.IndiciStatistici(lst(i)).IndiciPosizione.Minimo, UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero)
            'Angolo di resistenza al taglio fi-Max
            rtc = New RelTabCella(rtr)
            rtc.Inserisci(r.IndiciStatistici(lst(i)).IndiciPosizione.Massimo, UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero)
            'Angolo di resistenza al taglio fi-Media
            rtc = New RelTabCella(rtr)
            rtc.Inserisci(r.IndiciStatistici(lst(i)).IndiciPosizione.MediaAritmetica, UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero)

            ' These two cells appear only under the same statistics switch as their headers.
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> MetodoStatisticoSituazione.Indefinito Then
                'Angolo di resistenza al taglio fi-k05
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico05(lst(i)), UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero)
                'Angolo di resistenza al taglio fi-k95
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico95(lst(i)), UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero)
            End If
        Next

        'Riga supplementare 1: valore medio (tra le correlazioni)
        If lst.Length > 1 Then

            '- Prima riga: Titolo
            rtr = New RelTabRiga(rtab)

            '- Prima riga: Nome della correlazione
            rtc = New RelTabCella(rtr)
            ' The label cell of an extra row spans the columns that stay empty for a combined
            ' value.
            rtc.Inserisci("Valore medio (tra le correlazioni)")
            ' With statistics the label spans five columns (reference, qc, min, max, mean), so k05
            ' and k95 fall under their own headers for a total of seven. Without statistics it
            ' spans four, which puts the single value under the mean column.
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> MetodoStatisticoSituazione.Indefinito Then
                rtc.IntervalloColonne = 5
            Else
                rtc.IntervalloColonne = 4
            End If

            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> MetodoStatisticoSituazione.Indefinito Then
                'Valori caratteristici fi k05 ... fi k95
                rtc = New RelTabCella(rtr)
                ' Averages the characteristic values of the active correlations. For example, k05
                ' values of 30 and 34 give 32.
                rtc.Inserisci(r.Caratteristico05(MetodoSceltaValore.Medio), UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero, New RelStileTes(False, True))
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico95(MetodoSceltaValore.Medio), UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero, New RelStileTes(False, True))
            Else
                rtc = New RelTabCella(rtr)
                ' Without statistics this row shows the average of the correlations' fi means.
                rtc.Inserisci(r.MediaAritmetica(MetodoSceltaValore.Medio), UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero, New RelStileTes(False, True))
            End If
        End If

        'Riga supplementare 2: valore più cautelativo (tra le correlazioni)
        If lst.Length > 1 Then

            '- Prima riga: Titolo
            rtr = New RelTabRiga(rtab)

            '- Prima riga: Nome della correlazione
            rtc = New RelTabCella(rtr)
            ' The most-cautious row uses the same column layout as the mean row.
            rtc.Inserisci("Valore più cautelativo (tra le correlazioni)")
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> MetodoStatisticoSituazione.Indefinito Then
                rtc.IntervalloColonne = 5
            Else
                rtc.IntervalloColonne = 4
            End If

            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> MetodoStatisticoSituazione.Indefinito Then
                'Valori caratteristici fi k05 ... fi k95
                rtc = New RelTabCella(rtr)
                ' The most cautious value is the lowest k05 and the highest k95 among the
                ' correlations. For example, k05 values of 30 and 34 give 30.
                rtc.Inserisci(r.Caratteristico05(MetodoSceltaValore.PiuSevero), UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero, New RelStileTes(False, True))
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico95(MetodoSceltaValore.PiuSevero), UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero, New RelStileTes(False, True))
            Else
                rtc = New RelTabCella(rtr)
                ' Without statistics this is the lowest of the fi means.
                rtc.Inserisci(r.MediaAritmetica(MetodoSceltaValore.PiuSevero), UMisGrandezza.AngoloPiano, orel.UMSistema, uo_simb.OpzioniNumero, New RelStileTes(False, True))
            End If
        End If
    End Sub

#Region "Conversione in/da Xml"
    '++++ Interfaccia ICloneable ++++

    'Clone
    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
        ' The interface method forwards to the typed Clone.
        Return Clone()
    End Function
    Public Overloads Function Clone() As GeoIntCptFi
        ' A shallow copy is enough here because the only fields are two Booleans.
        Return DirectCast(MemberwiseClone(), GeoIntCptFi)
    End Function

    '++++ Confronti ++++

    'Equals
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Equality depends only on the two flags. Objects of any other type, and Nothing, are not
        ' equal.
        Dim o As GeoIntCptFi
        If obj Is Nothing Then Return False
        If Not (TypeOf obj Is GeoIntCptFi) Then Return False
        o = DirectCast(obj, GeoIntCptFi)

        ' With identical flags, two instances give identical lists, tables and XML.
        If Me.m_dm75_a <> o.m_dm75_a Then Return False
        If Me.m_rc83_a <> o.m_rc83_a Then Return False
        Return True
    End Function
    'Operatore ==
    Public Overloads Shared Operator =(ByVal a As GeoIntCptFi, ByVal b As GeoIntCptFi) As Boolean
        ' Two Nothing values are equal, and Nothing on the left is equal only to Nothing.
        ' Otherwise the test goes to Equals, which also handles Nothing on the right.
        If a Is Nothing Then Return b Is Nothing
        Return (a.Equals(b))
    End Operator
    'Operatore <>
    Public Overloads Shared Operator <>(ByVal a As GeoIntCptFi, ByVal b As GeoIntCptFi) As Boolean
        ' Defined as the negation of =, so the two operators always agree.
        Return Not (a = b)
    End Operator

    ''++++ Interfaccia IXmlConvertibile ++++

    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        ' The element has no children, only attributes, so it opens and closes in one step.
        wrt.WriteStartElement("GeoIntCptFi", ns_uri)
        ' The version is written first because ConvertiDaXml requires it as the first attribute.
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        wrt.WriteAttributeString("dm75_a", ns_uri, Xml.XmlConvert.ToString(m_dm75_a))
        wrt.WriteAttributeString("rc83_a", ns_uri, Xml.XmlConvert.ToString(m_rc83_a))
        wrt.WriteEndElement()
    End Sub
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        ' The reader must be on the start tag of this element, or an exception is thrown.
        If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntCptFi" Then
            Throw New ErrXmlConvNomeElementoException("GeoIntCptFi", rdr.LocalName)
        End If

        ' A missing version, or a version that is not the first attribute, is rejected before any
        ' flag is read.
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then
            Throw New ErrXmlConvAttributoMancanteException("GeoIntCptFi", "versione")
        End If
        If rdr.Value <> "1.0" Then
            Throw New ErrXmlConvVersioneException("GeoIntCptFi", rdr.Value)
        End If
        ' Attributes with other names are ignored. A missing flag keeps its current value instead
        ' of being reset to a default.
        Do While rdr.MoveToNextAttribute
            Select Case rdr.LocalName
                Case "dm75_a" : m_dm75_a = Xml.XmlConvert.ToBoolean(rdr.Value)
                Case "rc83_a" : m_rc83_a = Xml.XmlConvert.ToBoolean(rdr.Value)
            End Select
        Loop
        ' Skip moves the reader past this element so the caller can go on with the next node.
        rdr.Skip()
    End Sub
    ''' <summary>
    ''' Builds the element name as written, adding the prefix and a colon only when a prefix is
    ''' given.
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoIntCptFi"
        Else
            Return ns_prefix & ":" & "GeoIntCptFi"
        End If
    End Function
#End Region '/Conversione in/da Xml
    '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
    '/++++ CODICE CONDIVISO fra GeoIntCptOcr e GeoIntCptFi ++++

    '++++ Funzioni private per gli indici statistici ++++

#Region "Funzioni private per gli indici statistici"
    ''' <summary>
    ''' Has the same signature as CalcolaQc, so CalcolaFi can pass it to the statistics routine as a
    ''' per-reading function. It applies DM75 to the reading's qc and stress.
    ''' </summary>
    Private Shared Function FunzQcDM75(ByVal fnc_str As IGeoSondaggioVerticale, ByVal fnc_cpt As IGeoProvaCPT, ByVal fnc_i As Integer, ByVal fnc_opz As OpzCalcoloCpt) As Double
        Dim qc As Double

        qc = CalcolaQc(fnc_str, fnc_cpt, fnc_i, fnc_opz)
        Return CptFiDurgunogluMitchell75(qc, fnc_str.TensSigma1v(fnc_cpt(fnc_i)))
    End Function
    ''' <summary>
    ''' The RC83 counterpart of FunzQcDM75, built the same way.
    ''' </summary>
    Private Shared Function FunzQcRC83(ByVal fnc_str As IGeoSondaggioVerticale, ByVal fnc_cpt As IGeoProvaCPT, ByVal fnc_i As Integer, ByVal fnc_opz As OpzCalcoloCpt) As Double
        Dim qc As Double

        qc = CalcolaQc(fnc_str, fnc_cpt, fnc_i, fnc_opz)
        Return CptFiRobertsonCampanella83(qc, fnc_str.TensSigma1v(fnc_cpt(fnc_i)))
    End Function
#End Region '/Funzioni private per gli indici statistici

#Region "Classe per i risultati"
    ''' <summary>Classe per i risultati.</summary>
    <Serializable>
    Public NotInheritable Class Risultati
        Implements ICloneable
        Implements IXmlConvertibile

        '=== Membri ===
        Private m_n As Integer 'Numerosità campionaria
        ''' <summary>
        ''' The DM75 and RC83 groups mirror each other field for field. CalcolaFi fills a group only
        ''' when its correlation is on; otherwise the group keeps the defaults set in New.
        ''' </summary>
        Private m_dm75_a As Boolean 'C'è DM75?
        Private m_dm75_qc As Double 'Resistenza alla punta media
        Private m_dm75_ind As StatIndici 'Indici statistici
        Private m_dm75_k05 As Double 'Valore caratteristico (frattile 5%)
        Private m_dm75_k95 As Double 'Valore caratteristico (frattile 95%)
        Private m_rc83_a As Boolean 'C'è RC83?
        Private m_rc83_qc As Double 'Resistenza alla punta media
        Private m_rc83_ind As StatIndici 'Indici statistici
        Private m_rc83_k05 As Double 'Valore caratteristico (frattile 5%)
        Private m_rc83_k95 As Double 'Valore caratteristico (frattile 95%)

        '=== Codice ===
        Public Sub New()
            ' Starting values: no readings, both correlations off, zero values and empty
            ' statistics.
            m_n = 0
            m_dm75_a = False
            m_dm75_qc = 0.0#
            m_dm75_ind = New StatIndici
            m_dm75_k05 = 0.0#
            m_dm75_k95 = 0.0#
            m_rc83_a = False
            m_rc83_qc = 0.0#
            m_rc83_ind = New StatIndici
            m_rc83_k05 = 0.0#
            m_rc83_k95 = 0.0#
        End Sub
        ''' <summary>
        ''' Copy constructor: value fields are copied directly. o must not be Nothing.
        ''' </summary>
        Public Sub New(ByVal o As Risultati)
            m_n = o.m_n
            m_dm75_a = o.m_dm75_a
            m_dm75_qc = o.m_dm75_qc
            ' The statistics objects are rebuilt through their copy constructor, so the new result
            ' does not share them with o.
            m_dm75_ind = New StatIndici(o.m_dm75_ind)
            m_dm75_k05 = o.m_dm75_k05
            m_dm75_k95 = o.m_dm75_k95
            m_rc83_a = o.m_rc83_a
            m_rc83_qc = o.m_rc83_qc
            m_rc83_ind = New StatIndici(o.m_rc83_ind)
            m_rc83_k05 = o.m_rc83_k05
            m_rc83_k95 = o.m_rc83_k95
        End Sub

        '^^^ Proprietà

        ''' <summary>Numerosità campionaria</summary>
        Public Property Numerosita As Integer
            Get
                Numerosita = m_n
            End Get
            Set(ByVal val As Integer)
                m_n = val
            End Set
        End Property

        '--- DM75
        ''' <summary>C'è il metodo (Durgunoglu e Mitchell 1975)?</summary>
        Public Property DurgunogluMitchell75Attivo As Boolean
            Get
                DurgunogluMitchell75Attivo = m_dm75_a
            End Get
            Set(ByVal val As Boolean)
                m_dm75_a = val
            End Set
        End Property
        ''' <summary>Resistenza alla punta media</summary>
        Public Property DurgunogluMitchell75Qc As Double
            Get
                DurgunogluMitchell75Qc = m_dm75_qc
            End Get
            Set(ByVal val As Double)
                m_dm75_qc = val
            End Set
        End Property
        ''' <summary>Indici statistici</summary>
        Public Property DurgunogluMitchell75IndiciStatistici As StatIndici
            Get
                DurgunogluMitchell75IndiciStatistici = m_dm75_ind
            End Get
            Set(ByVal val As StatIndici)
                ' The setter stores the given instance itself rather than a copy, so later changes
                ' to that object show here. Clone and the copy constructor do copy it.
                m_dm75_ind = val
            End Set
        End Property
        ''' <summary>Valore caratteristico (frattile 5%)</summary>
        Public Property DurgunogluMitchell75Caratteristico05 As Double
            Get
                DurgunogluMitchell75Caratteristico05 = m_dm75_k05
            End Get
            Set(ByVal val As Double)
                m_dm75_k05 = val
            End Set
        End Property
        ''' <summary>Valore caratteristico (frattile 95%)</summary>
        Public Property DurgunogluMitchell75Caratteristico95 As Double
            Get
                DurgunogluMitchell75Caratteristico95 = m_dm75_k95
            End Get
            Set(ByVal val As Double)
                m_dm75_k95 = val
            End Set
        End Property

        '--- RC83
        ''' <summary>C'è il metodo (Robertson e Campanella 1983)?</summary>
        Public Property RobertsonCampanella83Attivo As Boolean
            Get
                RobertsonCampanella83Attivo = m_rc83_a
            End Get
            Set(ByVal val As Boolean)
                m_rc83_a = val
            End Set
        End Property
        ''' <summary>Resistenza alla punta media</summary>
        Public Property RobertsonCampanella83Qc As Double
            Get
                RobertsonCampanella83Qc = m_rc83_qc
            End Get
            Set(ByVal val As Double)
                m_rc83_qc = val
            End Set
        End Property
        ''' <summary>Indici statistici</summary>
        Public Property RobertsonCampanella83IndiciStatistici As StatIndici
            Get
                RobertsonCampanella83IndiciStatistici = m_rc83_ind
            End Get
            Set(ByVal val As StatIndici)
                ' Like the DM75 setter, this keeps the reference it is given.
                m_rc83_ind = val
            End Set
        End Property
        ''' <summary>Valore caratteristico (frattile 5%)</summary>
        Public Property RobertsonCampanella83Caratteristico05 As Double
            Get
                RobertsonCampanella83Caratteristico05 = m_rc83_k05
            End Get
            Set(ByVal val As Double)
                m_rc83_k05 = val
            End Set
        End Property
        ''' <summary>Valore caratteristico (frattile 95%)</summary>
        Public Property RobertsonCampanella83Caratteristico95 As Double
            Get
                RobertsonCampanella83Caratteristico95 = m_rc83_k95
            End Get
            Set(ByVal val As Double)
                m_rc83_k95 = val
            End Set
        End Property

        '^^^ Funzioni pubbliche

        '--- Metodo attivo
        ''' <summary>C'è questo metodo?</summary>
        ''' <param name="m">Correlazione</param>
        Public Function Attivo(ByVal m As CptCorrelazioneFi) As Boolean
            ' Same mapping as the outer class's Attivo, but on the flags saved in this result.
            Select Case m
                Case CptCorrelazioneFi.DurgunogluMitchell75 : Return m_dm75_a
                Case CptCorrelazioneFi.RobertsonCampanella83 : Return m_rc83_a
            End Select
            Return False
        End Function

        '--- Elenco metodi attivi
        ''' <summary>Array con i metodi attivi</summary>
        Public Function ElencoMetodiAttivi() As CptCorrelazioneFi()
            ' Keeps the order DM75 then RC83, which the report rows and the choice functions below
            ' rely on.
            Dim lst As New List(Of CptCorrelazioneFi)
            If m_dm75_a Then lst.Add(CptCorrelazioneFi.DurgunogluMitchell75)
            If m_rc83_a Then lst.Add(CptCorrelazioneFi.RobertsonCampanella83)
            Return lst.ToArray
        End Function

        '--- Resistenza alla punta media
        ''' <summary>Resistenza alla punta media</summary>
        ''' <param name="m">Correlazione</param>
        Public Function Qc(ByVal m As CptCorrelazioneFi) As Double
            ' Correlation values that are not handled here give 0.
            Select Case m
                Case CptCorrelazioneFi.DurgunogluMitchell75 : Return m_dm75_qc
                Case CptCorrelazioneFi.RobertsonCampanella83 : Return m_rc83_qc
            End Select
            Return 0.0#
        End Function

        '--- Indici statistici
        ''' <summary>Indici statistici</summary>
        ''' <param name="m">Correlazione</param>
        Public Function IndiciStatistici(ByVal m As CptCorrelazioneFi) As StatIndici
            Select Case m
                Case CptCorrelazioneFi.DurgunogluMitchell75 : Return m_dm75_ind
                Case CptCorrelazioneFi.RobertsonCampanella83 : Return m_rc83_ind
            End Select
            ' Unlike the numeric accessors, an unhandled correlation returns Nothing here.
            Return Nothing
        End Function

        '--- Valore caratteristico
        ''' <summary>Valore caratteristico (frattile 5%)</summary>
        ''' <param name="m">Correlazione</param>
        Public Function Caratteristico05(ByVal m As CptCorrelazioneFi) As Double
            Select Case m
                Case CptCorrelazioneFi.DurgunogluMitchell75 : Return m_dm75_k05
                Case CptCorrelazioneFi.RobertsonCampanella83 : Return m_rc83_k05
            End Select
            Return 0.0#
        End Function
        ''' <summary>Valore caratteristico (frattile 95%)</summary>
        ''' <param name="m">Correlazione</param>
        Public Function Caratteristico95(ByVal m As CptCorrelazioneFi) As Double
            Select Case m
                Case CptCorrelazioneFi.DurgunogluMitchell75 : Return m_dm75_k95
                Case CptCorrelazioneFi.RobertsonCampanella83 : Return m_rc83_k95
            End Select
            Return 0.0#
        End Function

        '--- Scelta del valore
        ''' <summary>Scelta di un valore caratteristico tra i metodi attivi, ottenuto tramite il criterio indicato: Valore caratteristico (frattile 5%)</summary>
        ''' <param name="msv">Tipo di criterio di scelta del valore caratteristico tra i metodi attivi</param>
        Public Function Caratteristico05(ByVal msv As MetodoSceltaValore) As Double
            ' This overload takes a choice rule, not a correlation. PiuSevero picks the lowest k05
            ' and Medio picks the mean. Any other rule gives 0.
            Select Case msv
                Case MetodoSceltaValore.PiuSevero : Return Caratteristico05Min()
                Case MetodoSceltaValore.Medio : Return Caratteristico05Med()
            End Select
            Return 0.0#
        End Function
        ''' <summary>Scelta di un valore caratteristico tra i metodi attivi, ottenuto tramite il criterio indicato: Valore caratteristico (frattile 95%)</summary>
        ''' <param name="msv">Tipo di criterio di scelta del valore caratteristico tra i metodi attivi</param>
        Public Function Caratteristico95(ByVal msv As MetodoSceltaValore) As Double
            ' For the 95% value, the most severe choice is the highest k95.
            Select Case msv
                Case MetodoSceltaValore.PiuSevero : Return Caratteristico95Max()
                Case MetodoSceltaValore.Medio : Return Caratteristico95Med()
            End Select
            Return 0.0#
        End Function
        ''' <summary>Scelta di un valore tra i metodi attivi, ottenuto tramite il criterio indicato: Media aritmetica</summary>
        ''' <param name="msv">Tipo di criterio di scelta del valore tra i metodi attivi</param>
        Public Function MediaAritmetica(ByVal msv As MetodoSceltaValore) As Double
            ' Chooses among the fi means: PiuSevero takes the lowest mean and Medio takes their
            ' average.
            Select Case msv
                Case MetodoSceltaValore.PiuSevero : Return MediaAritmeticaMin()
                Case MetodoSceltaValore.Medio : Return MediaAritmeticaMed()
            End Select
            Return 0.0#
        End Function

        '^^^ Funzioni private

        ''' <summary>Scelta via via dei metodi secondo il criterio: min(Minimo)</summary>
        Private Function Caratteristico05Min() As Double
            ' Starts with no value, so the first active correlation sets the minimum and 0 is not
            ' compared by mistake.
            Dim tp() As CptCorrelazioneFi
            Dim lmin As Double?

            lmin = Nothing
            tp = ElencoMetodiAttivi()
            For i As Integer = 0 To tp.Length - 1
                ' The list holds only active correlations, so this check always passes.
                If Not Attivo(tp(i)) Then Continue For
                If Not lmin.HasValue Then
                    lmin = Caratteristico05(tp(i))
                Else
                    ' Example: k05 values of 31 and 29 give 29.
                    lmin = Math.Min(lmin.Value, Caratteristico05(tp(i)))
                End If
            Next
            ' With no active correlation the result is 0.
            If Not lmin.HasValue Then Return 0.0#
            Return lmin.Value
        End Function
        ''' <summary>Scelta via via dei metodi secondo il criterio: Media</summary>
        Private Function Caratteristico05Med() As Double
            ' Sums the k05 values of the listed correlations and divides by how many there are.
            Dim tp() As CptCorrelazioneFi
            Dim sval As Double = 0.0#

            tp = ElencoMetodiAttivi()
            For i As Integer = 0 To tp.Length - 1
                If Not Attivo(tp(i)) Then Continue For
                sval += Caratteristico05(tp(i))
            Next
            ' The division uses the list length. This matches the number of values added only
            ' because every listed correlation is active.
            If tp.Length > 0 Then
                Return sval / tp.Length
            Else
                Return 0.0#
            End If
        End Function
        ''' <summary>Scelta via via dei metodi secondo il criterio: max(Massimo)</summary>
        Private Function Caratteristico95Max() As Double
            ' Same pattern as Caratteristico05Min, but it keeps the largest k95.
            Dim tp() As CptCorrelazioneFi
            Dim lmax As Double?

            lmax = Nothing
            tp = ElencoMetodiAttivi()
            For i As Integer = 0 To tp.Length - 1
                If Not Attivo(tp(i)) Then Continue For
                If Not lmax.HasValue Then
                    lmax = Caratteristico95(tp(i))
                Else
                    ' Example: k95 values of 36 and 38 give 38.
                    lmax = Math.Max(lmax.Value, Caratteristico95(tp(i)))
                End If
            Next
            If Not lmax.HasValue Then Return 0.0#
            Return lmax.Value
        End Function
        ''' <summary>Scelta via via dei metodi secondo il criterio: Media</summary>
        Private Function Caratteristico95Med() As Double
            ' Average of the k95 values of the active correlations, with 0 when there are none.
            Dim tp() As CptCorrelazioneFi
            Dim sval As Double = 0.0#

            tp = ElencoMetodiAttivi()
            For i As Integer = 0 To tp.Length - 1
                If Not Attivo(tp(i)) Then Continue For
                sval += Caratteristico95(tp(i))
            Next
            If tp.Length > 0 Then
                Return sval / tp.Length
            Else
                Return 0.0#
            End If
        End Function
        ''' <summary>Scelta via via dei metodi secondo il criterio: min(Media)</summary>
        Private Function MediaAritmeticaMin() As Double
            ' Lowest of the fi means of the active correlations. It relies on IndiciStatistici
            ' returning an object for each listed correlation.
            Dim tp() As CptCorrelazioneFi
            Dim lmin As Double?

            lmin = Nothing
            tp = ElencoMetodiAttivi()
            For i As Integer = 0 To tp.Length - 1
                If Not Attivo(tp(i)) Then Continue For
                If Not lmin.HasValue Then
                    lmin = IndiciStatistici(tp(i)).IndiciPosizione.MediaAritmetica
                Else
                    lmin = Math.Min(lmin.Value, IndiciStatistici(tp(i)).IndiciPosizione.MediaAritmetica)
                End If
            Next
            If Not lmin.HasValue Then Return 0.0#
            Return lmin.Value
        End Function
        ''' <summary>Scelta via via dei metodi secondo il criterio: Media(Media)</summary>
        Private Function MediaAritmeticaMed() As Double
            ' Average of the fi means. For example, means of 32 and 34 give 33. With no active
            ' correlation it returns 0.
            Dim tp() As CptCorrelazioneFi
            Dim sval As Double = 0.0#

            tp = ElencoMetodiAttivi()
            For i As Integer = 0 To tp.Length - 1
                If Not Attivo(tp(i)) Then Continue For
                sval += IndiciStatistici(tp(i)).IndiciPosizione.MediaAritmetica
            Next
            If tp.Length > 0 Then
                Return sval / tp.Length
            Else
                Return 0.0#
            End If
        End Function

        ''++++ Interfaccia ICloneable ++++

        'Clone
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            ' The interface method forwards to the typed Clone.
            Return Clone()
        End Function
        Public Overloads Function Clone() As Risultati
            ' MemberwiseClone copies every value field at once. The two StatIndici references are
            ' then replaced below.
            Clone = DirectCast(MemberwiseClone(), Risultati)
            'Copia in profondità
            Clone.m_dm75_ind = New StatIndici(Me.m_dm75_ind)
            ' Without these copies, the clone and the original would share their statistics
            ' objects.
            Clone.m_rc83_ind = New StatIndici(Me.m_rc83_ind)
        End Function

        '++++ Confronti ++++

        'Equals
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim o As Risultati
            If obj Is Nothing Then Return False
            If Not (TypeOf obj Is Risultati) Then Return False
            o = DirectCast(obj, Risultati)

            ' Compares every field. Doubles are compared exactly, so a tiny rounding difference
            ' makes two results unequal.
            If Me.m_n <> o.m_n Then Return False
            If Me.m_dm75_a <> o.m_dm75_a Then Return False
            If Me.m_dm75_qc <> o.m_dm75_qc Then Return False
            ' Object.Equals treats two Nothing values as equal and otherwise uses StatIndici's own
            ' Equals.
            If Not Object.Equals(Me.m_dm75_ind, o.m_dm75_ind) Then Return False
            If Me.m_dm75_k05 <> o.m_dm75_k05 Then Return False
            If Me.m_dm75_k95 <> o.m_dm75_k95 Then Return False
            If Me.m_rc83_a <> o.m_rc83_a Then Return False
            If Me.m_rc83_qc <> o.m_rc83_qc Then Return False
            If Not Object.Equals(Me.m_rc83_ind, o.m_rc83_ind) Then Return False
            If Me.m_rc83_k05 <> o.m_rc83_k05 Then Return False
            If Me.m_rc83_k95 <> o.m_rc83_k95 Then Return False
            Return True
        End Function
        'Operatore ==
        Public Overloads Shared Operator =(ByVal a As Risultati, ByVal b As Risultati) As Boolean
            ' Two Nothing values are equal. Otherwise the test goes to Equals.
            If a Is Nothing Then Return b Is Nothing
            Return (a.Equals(b))
        End Operator
        'Operatore <>
        Public Overloads Shared Operator <>(ByVal a As Risultati, ByVal b As Risultati) As Boolean
            Return Not (a = b)
        End Operator

        ''++++ Interfaccia IXmlConvertibile ++++

        Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            ' The scalar fields go out as attributes with the version first. Both statistics
            ' objects follow as child elements, even when their correlation is off.
            wrt.WriteStartElement("GeoIntCptFi.Risultati", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            wrt.WriteAttributeString("n", ns_uri, Xml.XmlConvert.ToString(m_n))
            wrt.WriteAttributeString("dm75_a", ns_uri, Xml.XmlConvert.ToString(m_dm75_a))
            wrt.WriteAttributeString("dm75_qc", ns_uri, Xml.XmlConvert.ToString(m_dm75_qc))
            wrt.WriteAttributeString("dm75_k05", ns_uri, Xml.XmlConvert.ToString(m_dm75_k05))
            wrt.WriteAttributeString("dm75_k95", ns_uri, Xml.XmlConvert.ToString(m_dm75_k95))
            wrt.WriteAttributeString("rc83_a", ns_uri, Xml.XmlConvert.ToString(m_rc83_a))
            wrt.WriteAttributeString("rc83_qc", ns_uri, Xml.XmlConvert.ToString(m_rc83_qc))
            wrt.WriteAttributeString("rc83_k05", ns_uri, Xml.XmlConvert.ToString(m_rc83_k05))
            wrt.WriteAttributeString("rc83_k95", ns_uri, Xml.XmlConvert.ToString(m_rc83_k95))
            ' The DM75 statistics are written before the RC83 ones. ConvertiDaXml reads them back
            ' by position in this same order, so the order must not change.
            m_dm75_ind.ConvertiInXml(wrt, ns_uri)
            m_rc83_ind.ConvertiInXml(wrt, ns_uri)
            wrt.WriteEndElement()
        End Sub
        Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            Dim oldDepth As Integer

            ' The reader must be on the start tag of this element.
            If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntCptFi.Risultati" Then
                Throw New ErrXmlConvNomeElementoException("GeoIntCptFi.Risultati", rdr.LocalName)
            End If

            ' As in the outer class, the version must be the first attribute.
            If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then
                Throw New ErrXmlConvAttributoMancanteException("GeoIntCptFi.Risultati", "versione")
            End If
            If rdr.Value <> "1.0" Then
                Throw New ErrXmlConvVersioneException("GeoIntCptFi.Risultati", rdr.Value)
            End If
            ' Unknown attributes are ignored and missing ones keep their current values. The
            ' StatIndici objects are not attributes and are read afterwards.
            Do While rdr.MoveToNextAttribute
                Select Case rdr.LocalName
                    Case "n" : m_n = Xml.XmlConvert.ToInt32(rdr.Value)
                    Case "dm75_a" : m_dm75_a = Xml.XmlConvert.ToBoolean(rdr.Value)
                    Case "dm75_qc" : m_dm75_qc = Xml.XmlConvert.ToDouble(rdr.Value)
                    Case "dm75_k05" : m_dm75_k05 = Xml.XmlConvert.ToDouble(rdr.Value)
                    Case "dm75_k95" : m_dm75_k95 = Xml.XmlConvert.ToDouble(rdr.Value)
                    Case "rc83_a" : m_rc83_a = Xml.XmlConvert.ToBoolean(rdr.Value)
                    Case "rc83_qc" : m_rc83_qc = Xml.XmlConvert.ToDouble(rdr.Value)
                    Case "rc83_k05" : m_rc83_k05 = Xml.XmlConvert.ToDouble(rdr.Value)
                    Case "rc83_k95" : m_rc83_k95 = Xml.XmlConvert.ToDouble(rdr.Value)
                End Select
            Loop
            ' Returns from the attributes to the element and records its depth, so the loops below
            ' can tell when the reader has left the element.
            rdr.MoveToElement()
            oldDepth = rdr.Depth
            ' If the first read does not go deeper, the element has no children and both
            ' StatIndici keep their current contents.
            rdr.Read()
            If rdr.Depth <= oldDepth Then Exit Sub
            ' Skips non-element nodes, such as whitespace, until the first child element.
            Do While rdr.NodeType <> Xml.XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= oldDepth Then Exit Sub
            Loop
            ' The first child is taken as the DM75 statistics, matching the order used when
            ' writing.
            m_dm75_ind.ConvertiDaXml(rdr, ns_uri)
            ' Skips non-element nodes again before the second child. Reaching the end of the
            ' element first leaves the RC83 statistics unchanged.
            Do While rdr.NodeType <> Xml.XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= oldDepth Then Exit Sub
            Loop
            ' The second child element goes to RC83.
            m_rc83_ind.ConvertiDaXml(rdr, ns_uri)
            ' Passes the recorded depth to XmlConv.XmlEsciDaElemento to finish reading this
            ' element.
            XmlConv.XmlEsciDaElemento(rdr, oldDepth)
        End Sub
        ''' <summary>
        ''' Same naming rule as the outer class, with the nested element name.
        ''' </summary>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            If String.IsNullOrEmpty(ns_prefix) Then
                Return "GeoIntCptFi.Risultati"
            Else
                Return ns_prefix & ":" & "GeoIntCptFi.Risultati"
            End If
        End Function
    End Class
#End Region '/Classe per i risultati

End Class

' Stores which of three SPT correlations for undrained shear strength su are enabled, plus one
' numeric coefficient used by the 1967 Terzaghi–Peck correlation, and turns SPT records into su
' values, report tables and XML. For a layer, CalcolaSu finds the test indices that fall inside
' the layer's depth range. For each enabled correlation it then builds statistics of N and of su
' through GeoInterpretazione and stores them, with 5% and 95% characteristic values, in a nested
' Risultati object. The report methods pick their rows and columns from this instance's enabled
' flags through ElencoMetodiAttivi, so a Risultati passed to them should come from CalcolaSu on
' the same settings. Risultati can also merge the enabled correlations into an average or a most
' cautious value, and it serialises itself with three StatIndici child elements in a fixed order.
Imports System.Drawing
Imports System.Xml
Imports Ambiente.Convenzioni
Imports Ambiente.UnitaMisura
Imports SistemaRelazione
Imports RDBUtili

''' <summary>
''' Opzioni di utilizzo e risultati del calcolo della resistenza al taglio non drenato dalle prove SPT
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoIntSptSu
    Implements ICloneable
    Implements IXmlConvertibile
    ' Variabili membro
    '
    Private m_tp48_a As Boolean
    ''' <summary>
    ''' Enable flag for the 1967 Terzaghi–Peck correlation; it works together with m_tp67_cmm, the
    ''' only numeric option of this class.
    ''' </summary>
    Private m_tp67_a As Boolean
    ''' <summary>
    ''' Coefficient passed unchanged as the second argument of
    ''' GeoInterpretazione.SptSuTerzaghiPeck67, both in single-test calculations and inside the
    ''' layer lambda. AttivaTutti leaves it alone, so it keeps its value when all methods are
    ''' switched off.
    ''' </summary>
    Private m_tp67_cmm As Double
    '
    Private m_st74_a As Boolean

    ' Creatore
    '
    Public Sub New()
        ' A new instance starts from the parameterless defaults: all three correlations on and the
        ' coefficient at 0.5.
        ImpostaPredefinito()
    End Sub

    '
    ' Definizione delle proprietà
    ''' <summary>
    ''' indica se utilizzare la correlazione proposta da Terzaghi e Peck (1948)
    ''' </summary>
    Public Property TerzaghiPeck48Attivo As Boolean
        Get
            Return m_tp48_a
        End Get
        Set(value As Boolean)
            m_tp48_a = value
        End Set
    End Property
    ''' <summary>
    ''' indica se utilizzare la correlazione proposta da Terzaghi e Peck (1967)
    ''' </summary>
    Public Property TerzaghiPeck67Attivo As Boolean
        Get
            Return m_tp67_a
        End Get
        Set(value As Boolean)
            m_tp67_a = value
        End Set
    End Property
    ''' <summary>
    ''' Coefficient handed to the 1967 Terzaghi–Peck calculation; changing it affects later
    ''' CalcolaSu calls and report tables, not Risultati objects already computed.
    ''' </summary>
    Public Property TerzaghiPeck67CoeMinMax As Double
        Get
            Return m_tp67_cmm
        End Get
        Set(value As Double)
            m_tp67_cmm = value
        End Set
    End Property
    ''' <summary>
    ''' indica se utilizzare la correlazione proposta da Stroud (1974)
    ''' </summary>
    Public Property Stroud74Attivo As Boolean
        Get
            Return m_st74_a
        End Get
        Set(value As Boolean)
            m_st74_a = value
        End Set
    End Property

    '
    ' Definizione dei metodi
    '
    Public Sub ImpostaPredefinito()
        ' The defaults turn on all three correlations, so NumeroMetodiAttivi returns 3 and
        ' ElencoMetodiAttivi returns every method right after construction.
        m_tp48_a = True
        m_tp67_a = True
        ' Default value of the coefficient; it is restored only here, never by AttivaTutti or
        ' Attiva.
        m_tp67_cmm = 0.5
        '
        m_st74_a = True
    End Sub
    ''' <summary>
    ''' Impostazione delle opzioni di default
    ''' </summary>
    ''' <param name="cter">Opzioni di calcolo</param>
    ''' <remarks></remarks>
    Public Sub ImpostaPredefinito(ByVal cter As GeoClasseTerreno)
        ' Soil-class based defaults: only the fine-grained category gets the standard set of
        ' correlations; any other category gets none of them, so the reports for that layer have
        ' no correlation columns or rows.
        If cter.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine Then
            ImpostaPredefinito()
        Else
            ' Only the three flags are cleared; m_tp67_cmm keeps whatever value it had before this
            ' call.
            AttivaTutti(False)
        End If
    End Sub

    ''' <summary>
    ''' Sets all three enable flags to the same value; the coefficient m_tp67_cmm is not touched, so
    ''' AttivaTutti(True) does not fully restore the defaults.
    ''' </summary>
    Public Sub AttivaTutti(ByVal at As Boolean)
        m_tp48_a = at
        m_tp67_a = at
        m_st74_a = at
    End Sub

    ''' <summary>
    ''' Looks up the flag of one correlation; an enumeration value outside the three handled cases
    ''' falls through to False.
    ''' </summary>
    Public Function Attivo(ByVal m As Geo.SptCorrelazioneSu) As Boolean
        Select Case m
            Case Geo.SptCorrelazioneSu.TerzaghiPeck48
                Return m_tp48_a
            Case Geo.SptCorrelazioneSu.TerzaghiPeck67
                Return m_tp67_a
            Case Geo.SptCorrelazioneSu.Stroud74
                Return m_st74_a
        End Select
        ' Reached only for a value not handled by the Select, so an unknown method counts as
        ' disabled.
        Return False
    End Function
    ''' <summary>
    ''' Counterpart of Attivo for writing; an unknown enumeration value is ignored and no flag
    ''' changes.
    ''' </summary>
    Public Sub Attiva(ByVal m As Geo.SptCorrelazioneSu, ByVal at As Boolean)
        Select Case m
            Case Geo.SptCorrelazioneSu.TerzaghiPeck48
                m_tp48_a = at
            Case Geo.SptCorrelazioneSu.TerzaghiPeck67
                m_tp67_a = at
            Case Geo.SptCorrelazioneSu.Stroud74
                m_st74_a = at
        End Select
    End Sub
    ''' <summary>
    ''' Calcola il numero dei metodi attivi
    ''' </summary>
    ''' <returns>Numero di metodi attivi</returns>
    ''' <remarks></remarks>
    Public Function NumeroMetodiAttivi() As Integer
        ' Counts the enabled flags, so the result is always between 0 and 3; for example, with
        ' only Stroud74 on it returns 1.
        Dim n As Integer = 0
        If m_tp48_a Then n += 1
        If m_tp67_a Then n += 1
        If m_st74_a Then n += 1
        Return n
    End Function
    ''' <summary>
    ''' Restituisce l'elenco dei metodi di calcolo attivi
    ''' </summary>
    ''' <returns>Elenco dei metodi di calcolo attivi</returns>
    ''' <remarks></remarks>
    Public Function ElencoMetodiAttivi() As Geo.SptCorrelazioneSu()
        ' The list order is fixed (TP48, TP67, Stroud74) whatever order the flags were set in. The
        ' report column and row layouts rely on this order matching between header and value rows.
        Dim lst As New List(Of Geo.SptCorrelazioneSu)
        If m_tp48_a Then lst.Add(Geo.SptCorrelazioneSu.TerzaghiPeck48)
        If m_tp67_a Then lst.Add(Geo.SptCorrelazioneSu.TerzaghiPeck67)
        If m_st74_a Then lst.Add(Geo.SptCorrelazioneSu.Stroud74)
        Return lst.ToArray
    End Function

    ''' <summary>
    ''' Calcolo della resistenza al taglio non drenato di un asingola prova SPT
    ''' </summary>
    ''' <param name="str">Strato</param>
    ''' <param name="spt">Provino</param>
    ''' <param name="ispt">Indice della prova</param>
    ''' <param name="met">Metodo da utilizzare per il calcolo</param>
    ''' <param name="opz">Opzioni puntuali</param>
    ''' <returns>Resistenza al taglio non drenato calcolata</returns>
    ''' <remarks></remarks>
    Public Function CalcolaSu(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal ispt As Integer, ByVal met As Geo.SptCorrelazioneSu, ByVal opz As GeoInterpretazione.OpzCalcoloSpt) As Double
        ' Nspt for the test at index ispt is computed first and shared by every branch; the Select
        ' then picks the correlation that turns it into su.
        Dim spt_nspt As Double = GeoInterpretazione.CalcolaNspt(str, spt, ispt, opz)

        Select Case met
            Case Geo.SptCorrelazioneSu.TerzaghiPeck48
                Return GeoInterpretazione.SptSuTerzaghiPeck48(spt_nspt)

            Case Geo.SptCorrelazioneSu.TerzaghiPeck67
                Return GeoInterpretazione.SptSuTerzaghiPeck67(spt_nspt, m_tp67_cmm)

            Case Geo.SptCorrelazioneSu.Stroud74
                ' Stays at zero when no soil is found at the test depth, and the Stroud74
                ' correlation is then evaluated with that zero.
                Dim Ip As Double = 0.0
                ' Stroud74 needs the soil at the test's own depth: spt.Elemento(ispt) gives the
                ' depth and Geo.StratoQuota finds the soil record of the borehole there.
                Dim spt_ter As GeoTerreno = Geo.StratoQuota(str, spt.Elemento(ispt))
                ' The value from Geo.IndPlAtterberg is built from that soil's Wl and Wp and is
                ' passed as the second argument of the Stroud74 correlation.
                If spt_ter IsNot Nothing Then Ip = Geo.IndPlAtterberg(spt_ter.Wl, spt_ter.Wp)
                Return GeoInterpretazione.SptSuStroud74(spt_nspt, Ip)
        End Select
        ' An unhandled correlation value yields su = 0 rather than an exception.
        Return 0.0
    End Function
    ''' <summary>
    ''' Calcolo della resistenza al taglio non drenato di un set di prove SPT
    ''' </summary>
    ''' <param name="str">Strato</param>
    ''' <param name="spt">Provino</param>
    ''' <param name="i0_spt">Indice iniziale delle prove</param>
    ''' <param name="i1_spt">Indice finale delle prove</param>
    ''' <param name="met">Metodo da utilizzare per il calcolo</param>
    ''' <param name="opz">Opzioni puntuali</param>
    ''' <returns>Resistenza al taglio non drenato computato</returns>
    ''' <remarks></remarks>
    Public Function CalcolaSu(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal i0_spt As Integer, ByVal i1_spt As Integer, ByVal met As Geo.SptCorrelazioneSu, ByVal opz As GeoInterpretazione.OpzCalcoloSpt) As Double()
        ' An inverted range returns an empty array instead of failing on a negative array bound.
        If i1_spt < i0_spt Then Return New Double() {}
        ' VB array bounds are inclusive, so this allocates i1_spt - i0_spt + 1 slots; for example,
        ' i0 = 3 and i1 = 5 gives 3 values.
        Dim res(i1_spt - i0_spt) As Double
        For i_spt As Integer = i0_spt To i1_spt
            ' Results are shifted to start at zero: test 3 goes to res(0), test 4 to res(1), and
            ' so on, each computed with the single-test overload.
            res(i_spt - i0_spt) = CalcolaSu(str, spt, i_spt, met, opz)
        Next
        Return res
    End Function
    ''' <summary>
    ''' Calcola la resistenza al taglio non drenato per un determinato strato di cui è nota lo stratigrafico e l'elenco delle prove SPT collegate
    ''' </summary>
    ''' <param name="str">Sondaggio</param>
    ''' <param name="ist">Indice dello strato</param>
    ''' <param name="spt">Elenco delle prove SPT</param>
    ''' <param name="opz">Opzioni generali e opzioni puntuali per il calcolo</param>
    ''' <returns>Risultati del calcolo</returns>
    ''' <remarks></remarks>
    Public Function CalcolaSu(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal spt As IGeoProvaSPT, ByVal opz As GeoInterpretazione.OpzCalcolo) As GeoIntSptSu.Risultati
        ' isptp and isptb are the first and last test indices inside the layer; spt_z0 and spt_z1
        ' are the layer's depth limits returned by ZStratoInd.
        Dim isptp As Integer, isptb As Integer
        Dim spt_z0 As Double, spt_z1 As Double
        Dim res As GeoIntSptSu.Risultati

        ' Acquisizione delle informazioni di base
        str.ZStratoInd(ist, spt_z0, spt_z1)

        ' Si costruisce un record di risultato corretto ma vuoto per il caso siano comunque
        ' presenti incongruenze nella richiesta.
        res = New GeoIntSptSu.Risultati

        ' Scansione dei valori della prova
        ' Individuazione degli indici iniziale e finale dei valori della prova
        ' che ricadono nella profondità in cui è interpretato lo strato.
        isptp = -1
        ' Both indices start at -1 so that, if IndiciDatiQuote leaves them unset, the check below
        ' treats the layer as having no tests.
        isptb = -1
        ' Fills isptp and isptb with the first and last test indices whose depths fall between
        ' spt_z0 and spt_z1.
        Geo.IndiciDatiQuote(spt, spt_z0, spt_z1, isptp, isptb)

        ' Verifica
        ' Non ci sono dati da analizzare o i parametri non sono conformi e non ci sono 
        ' informazioni da computare --> esce dalla richiesta.
        If isptp < 0 OrElse isptb < 0 OrElse isptb < isptp Then Return res

        ' Assegnazione dei risultati numerici del calcolo effettivo
        res.Numerosita = isptb - isptp + 1
        ' 
        ' METODO DI TERZAGHI E PECK, 1948 
        res.TerzaghiPeck48Attivo = Me.m_tp48_a
        ' Each correlation block follows the same order: statistics of N first, then statistics of
        ' su through a lambda, then characteristic values. A disabled method leaves the defaults
        ' of a new Risultati (zeros and fresh StatIndici) in its fields.
        If Me.m_tp48_a Then
            Dim fnc As Func(Of IGeoSondaggioVerticale, IGeoProvaSPT, Integer, GeoInterpretazione.OpzCalcoloSpt, Double)
            Dim ind As StatIndici
            Dim vc0, vc1 As Double

            ' calcolo degli indici statistici
            ind = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, AddressOf GeoInterpretazione.CalcolaNspt, isptp, isptb)
            ' Mean N over the tests in the layer, from the statistics computed with plain
            ' CalcolaNspt just above; the report shows it as N med.
            res.TerzaghiPeck48N = ind.IndiciPosizione.MediaAritmetica
            ' The lambda has the signature CalcolaIndiciStatistici expects, so the same statistics
            ' routine now works on su values instead of N values for each test in the range.
            fnc = Function(fnc_str As IGeoSondaggioVerticale, fnc_spt As IGeoProvaSPT, fnc_i As Integer, fnc_opz As GeoInterpretazione.OpzCalcoloSpt) As Double
                      Dim nspt As Double = GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                      Return GeoInterpretazione.SptSuTerzaghiPeck48(nspt)
                  End Function
            ' Recomputes the statistics over the same index range isptp..isptb, this time on su,
            ' and overwrites ind; the N statistics are kept only through the mean already stored.
            ind = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, fnc, isptp, isptb)
            res.TerzaghiPeck48IndiciStatistici = ind
            ' calcolo dei valori caratteristici
            vc0 = 0.0 : vc1 = 0.0
            ' vc0 and vc1, zeroed just above, are read back after the call and stored as the 5%
            ' and 95% characteristic values. The call takes the layer's soil class and the
            ' parameter kind Su together with the statistical options.
            GeoInterpretazione.CalcolaValoriCaratteristici(res.TerzaghiPeck48IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Su, vc0, vc1)
            res.TerzaghiPeck48Caratteristico05 = vc0
            res.TerzaghiPeck48Caratteristico95 = vc1
        End If
        ' 
        ' METODO DI TERZAGHI E PECK, 1967 
        res.TerzaghiPeck67Attivo = Me.m_tp67_a
        ' Same sequence as the 1948 block, with the coefficient m_tp67_cmm added to the
        ' correlation.
        If Me.m_tp67_a Then
            Dim fnc As Func(Of IGeoSondaggioVerticale, IGeoProvaSPT, Integer, GeoInterpretazione.OpzCalcoloSpt, Double)
            Dim ind As StatIndici
            Dim vc0, vc1 As Double

            ' calcolo degli indici statistici
            ind = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, AddressOf GeoInterpretazione.CalcolaNspt, isptp, isptb)
            ' Mean N is computed again with the same inputs as in the 1948 block, so both methods
            ' report the same N when both are enabled.
            res.TerzaghiPeck67N = ind.IndiciPosizione.MediaAritmetica
            ' The lambda reads m_tp67_cmm through the instance when it runs, so the coefficient in
            ' effect during this CalcolaSu call is the one used.
            fnc = Function(fnc_str As IGeoSondaggioVerticale, fnc_spt As IGeoProvaSPT, fnc_i As Integer, fnc_opz As GeoInterpretazione.OpzCalcoloSpt) As Double
                      Dim nspt As Double = GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                      ' Same correlation call as the single-test CalcolaSu for TerzaghiPeck67;
                      ' change both together to keep tables and statistics consistent.
                      Return GeoInterpretazione.SptSuTerzaghiPeck67(nspt, m_tp67_cmm)
                  End Function
            ' su statistics for the 1967 correlation over isptp..isptb replace the N statistics
            ' held in ind.
            ind = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, fnc, isptp, isptb)
            res.TerzaghiPeck67IndiciStatistici = ind
            ' calcolo dei valori caratteristici
            vc0 = 0.0 : vc1 = 0.0
            ' Characteristic values for the 1967 su statistics, computed with the same soil class
            ' and options as the other methods.
            GeoInterpretazione.CalcolaValoriCaratteristici(res.TerzaghiPeck67IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Su, vc0, vc1)
            res.TerzaghiPeck67Caratteristico05 = vc0
            res.TerzaghiPeck67Caratteristico95 = vc1
        End If

        ' 
        ' METODO DI STROUD [1974]
        res.Stroud74Attivo = m_st74_a
        ' Stroud74 block. Unlike the single-test overload, it takes the plasticity data from layer
        ' ist as a whole rather than from the soil found at each test depth.
        If m_st74_a Then
            Dim fnc As Func(Of IGeoSondaggioVerticale, IGeoProvaSPT, Integer, GeoInterpretazione.OpzCalcoloSpt, Double)
            Dim ind As StatIndici
            Dim vc0, vc1 As Double

            ' calcolo degli indici statistici
            ind = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, AddressOf GeoInterpretazione.CalcolaNspt, isptp, isptb)
            ' Mean N for the Stroud74 row; same computation as in the two Terzaghi–Peck blocks.
            res.Stroud74N = ind.IndiciPosizione.MediaAritmetica
            ' Computed once from layer ist's Wl and Wp and captured by the lambda, so every test
            ' in the layer uses the same value as the Stroud74 second argument.
            Dim cu As Double = Geo.IndPlAtterberg(str.StratoInd(ist).Wl, str.StratoInd(ist).Wp)
            ' This lambda matches the single-test Stroud74 branch except for where the second
            ' argument comes from.
            fnc = Function(fnc_str As IGeoSondaggioVerticale, fnc_spt As IGeoProvaSPT, fnc_i As Integer, fnc_opz As GeoInterpretazione.OpzCalcoloSpt) As Double
                      Dim nspt As Double = GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                      Return GeoInterpretazione.SptSuStroud74(nspt, cu)
                  End Function
            ' su statistics for Stroud74 over the layer's tests replace the N statistics held in
            ' ind.
            ind = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, fnc, isptp, isptb)
            res.Stroud74IndiciStatistici = ind
            ' calcolo dei valori caratteristici
            vc0 = 0.0 : vc1 = 0.0
            ' Characteristic values for Stroud74, computed from the su statistics just stored.
            GeoInterpretazione.CalcolaValoriCaratteristici(res.Stroud74IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Su, vc0, vc1)
            res.Stroud74Caratteristico05 = vc0
            res.Stroud74Caratteristico95 = vc1
        End If

        ' The returned record always has Numerosita and the three Attivo flags set; a disabled
        ' method's numeric fields stay at their initial zeros.
        Return res
    End Function


    ''' <summary>
    ''' Inserimento della sezione che descrive il trattamento della prova
    ''' </summary>
    ''' <param name="str">Stratigrafia</param>
    ''' <param name="spt">Prova</param>
    ''' <param name="i0_spt">Indice iniziale della prova</param>
    ''' <param name="i1_spt">Indice finale della prova</param>
    ''' <param name="opz">Opzioni per il trattamento SPT</param>
    ''' <param name="orel">Opzioni di relazione</param>
    ''' <remarks></remarks>
    Private Sub TabellaSu(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal i0_spt As Integer, ByVal i1_spt As Integer, ByVal opz As GeoInterpretazione.OpzCalcoloSpt, ByVal orel As GeoInterpretazione.OpzRelazione)
        ' Builds a per-test table. Width is 4 fixed columns plus one per enabled correlation, so
        ' with all three enabled every full-width cell spans 7 columns. The rows are, in order:
        ' title, column headers, units, one row per test index from i0_spt to i1_spt, and a legend
        ' row.
        Dim os As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        ' The method list is read once, so the header, unit, value and legend rows all use the
        ' same column order.
        Dim mets() As Geo.SptCorrelazioneSu = ElencoMetodiAttivi()
        ' Each row is created against rtab and each cell against its row; the constructors attach
        ' them, so the order of New calls is the column order.
        Dim rtab As New RelETabella(orel.Relazione)
        Dim rtr As RelTabRiga, rtc As RelTabCella

        ' Intestazione della tabella
        '
        rtr = New RelTabRiga(rtab)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        ' The title cell spans the whole table width; for example, with two enabled correlations
        ' it spans 4 + 2 = 6 columns.
        rtc.IntervalloColonne = 4 + mets.Length
        rtc.Inserisci("Prova SPT (Standard Penetration Test) - ")
        rtc.Inserisci("Correlazioni N - s")
        rtc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
        rtc.Inserisci(" ")
        rtc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniSimbolo)
        '
        ' Intestazione della tabella
        '
        rtr = New RelTabRiga(rtab)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("z")
        '
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci("'")
        rtc.Inserisci("v0", RelStileTes.RelPosTesto.Pedice)
        '
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("N")
        rtc.Inserisci("spt", RelStileTes.RelPosTesto.Pedice)
        '
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("(N")
        rtc.Inserisci("1", RelStileTes.RelPosTesto.Pedice)
        rtc.Inserisci(")")
        rtc.Inserisci("60", RelStileTes.RelPosTesto.Pedice)
        '
        For k_mets As Integer = 0 To mets.Length - 1
            ' One header cell per enabled correlation, labelled with its symbol, in the same order
            ' as the su values written for each test.
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci(GeoInterpretazione.SptSuSimbolo(mets(k_mets)))
        Next
        '
        ' Intestazione delle unità di misura
        rtr = New RelTabRiga(rtab)
        ' Units row. Depth uses the length unit, effective stress and every su column use the
        ' pressure unit, and the two N columns are dimensionless ("-").
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, os.OpzioniSimbolo)
        '
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniSimbolo)
        '
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("-")
        '
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("-")
        '
        For k_mets As Integer = 0 To mets.Length - 1
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniSimbolo)
        Next
        '
        ' Inserimento dei valori
        Dim CN, CE, CR, CB, CS As Double
        ' n_N is the Nspt used for the su correlations; n_160 fills the (N1)60 column.
        Dim n_N, n_160 As Double
        ' One table row per test index, inclusive of both ends; the caller guarantees i0_spt <=
        ' i1_spt.
        For i_spt As Integer = i0_spt To i1_spt
            rtr = New RelTabRiga(rtab)
            rtc = New RelTabCella(rtr)
            ' First column: the test depth from spt.Elemento, written in the report's length unit.
            rtc.Inserisci(spt.Elemento(i_spt), UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, os.OpzioniNumero)
            '
            rtc = New RelTabCella(rtr)
            ' Second column: the value of str.TensSigma1v at the test depth, shown under the σ'v0
            ' header.
            rtc.Inserisci(str.TensSigma1v(spt.Elemento(i_spt)), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero)
            '
            n_N = GeoInterpretazione.CalcolaNspt(str, spt, i_spt, opz)
            ' Computed per test with the same options opz used for the su values below.
            n_160 = GeoInterpretazione.CalcolaN160(str, spt, i_spt, opz)
            '
            rtc = New RelTabCella(rtr)
            ' The correction factors are returned through the five variables and depend on the
            ' instrument data and the test depth.
            GeoInterpretazione.CalcolaCoefficientiCorrezione(str, spt.DatiStrumento, spt.Elemento(i_spt), opz, CN, CE, CR, CB, CS)
            ' The Nspt column is built here from Geo.NInd times CN, CE and CR, formatted to one
            ' decimal. It is not the n_N used by the correlations, so the displayed N and the su
            ' columns come from separate calculations.
            rtc.Inserisci(String.Format("{0:N1}", Geo.NInd(spt, i_spt) * CN * CE * CR))
            '
            rtc = New RelTabCella(rtr)
            ' (N1)60 printed with one decimal using the current culture's "N1" format.
            rtc.Inserisci(String.Format("{0:N1}", n_160))
            '
            For k_met As Integer = 0 To mets.Length - 1
                ' su is reset for each method so that an unhandled enumeration value prints 0
                ' instead of the previous method's result.
                Dim su As Double = 0.0
                ' These branches repeat the single-test CalcolaSu logic, including the per-depth
                ' soil lookup for Stroud74; keep them in step with it.
                Select Case mets(k_met)
                    Case Geo.SptCorrelazioneSu.TerzaghiPeck48
                        su = GeoInterpretazione.SptSuTerzaghiPeck48(n_N)

                    Case Geo.SptCorrelazioneSu.TerzaghiPeck67
                        su = GeoInterpretazione.SptSuTerzaghiPeck67(n_N, m_tp67_cmm)

                    Case Geo.SptCorrelazioneSu.Stroud74
                        Dim spt_ter As GeoTerreno = Geo.StratoQuota(str, spt.Elemento(i_spt))
                        Dim spt_cu As Double = 0.0
                        ' With no soil record at the test depth, the Stroud74 second argument
                        ' stays 0.
                        If spt_ter IsNot Nothing Then spt_cu = Geo.IndPlAtterberg(spt_ter.Wl, spt_ter.Wp)
                        su = GeoInterpretazione.SptSuStroud74(n_N, spt_cu)
                End Select
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(su, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero)
            Next
        Next
        '
        rtr = New RelTabRiga(rtab)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        ' The legend cell spans the full width, the same 4 + number-of-methods as the title.
        rtc.IntervalloColonne = 4 + mets.Length
        For k_met = 0 To mets.Length - 1
            ' The separator "; " is written only before the second and later entries, giving for
            ' example "A = name1; B = name2".
            If k_met > 0 Then
                rtc.Inserisci("; ")
            End If
            rtc.Inserisci(GeoInterpretazione.SptSuSimbolo(mets(k_met)))
            rtc.Inserisci(" = ")
            rtc.Inserisci(GeoInterpretazione.SptSuNome(mets(k_met)))
        Next
    End Sub
    ''' <summary>
    ''' Costruist l'elenco dei metodi attivi per il calcolo della resistenza al taglio non drenato
    ''' </summary>
    ''' <param name="orel">Opzioni tecniche della relazione</param>
    ''' <remarks></remarks>
    Public Sub RelazioneMetodiSu(ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal orel As GeoInterpretazione.OpzRelazione)
        ' Writes one paragraph per enabled correlation in the fixed list order: its name, a line
        ' break, then the description text that GeoInterpretazione.SptSuDescrizione adds to the
        ' same paragraph.
        Dim mets() As Geo.SptCorrelazioneSu = ElencoMetodiAttivi()
        '
        For im As Integer = 0 To mets.Length - 1
            ' A new paragraph is created for each method, so the descriptions do not run together.
            Dim rp As New RelEParagrafo(orel.Relazione)
            rp.Inserisci(GeoInterpretazione.SptSuNome(mets(im)), New RelStileTes(True, False))
            rp.ACapo()
            '
            GeoInterpretazione.SptSuDescrizione(mets(im), rp)
        Next
    End Sub
    ''' <summary>
    ''' Relazione di calcolo per una prova SPT
    ''' </summary>
    ''' <param name="str">Sondaggio</param>
    ''' <param name="ist">Strato</param>
    ''' <param name="spt">Prova SPT</param>
    ''' <param name="opz">Opzioni di calcolo</param>
    ''' <param name="orel">Opzioni di relazione</param>
    ''' <remarks></remarks>
    Public Sub RelazioneCalcoloSu(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal spt As IGeoProvaSPT, ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal r As GeoIntSptSu.Risultati, ByVal orel As GeoInterpretazione.OpzRelazione)
        ' Layer summary table: a title, then a header row and one row per enabled correlation
        ' (plus two merge rows when several are enabled), all filled from the Risultati r.
        Dim os As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rtab As New RelETabella(orel.Relazione)
        Dim rtr As RelTabRiga, rtc As RelTabCella

        rtr = New RelTabRiga(rtab)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("Prova SPT (Standard Penetration Test) - ")
        rtc.Inserisci("Correlazioni N - s")
        rtc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
        rtc.Inserisci(" ")
        rtc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniSimbolo)
        '
        If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
            ' When a statistical approach is set, the title also reports the sample size
            ' r.Numerosita and whether it was treated as large or small.
            rtc.ACapo()
            rtc.Inserisci(String.Format("Numerosità campionaria = {0} ", r.Numerosita))
            ' A sample is "numeroso" when that is chosen explicitly, or when the choice is left
            ' undefined and the count is strictly above the threshold. For example, with a
            ' threshold of 10, 11 tests count as large and 10 as small. Any other explicit choice
            ' counts as small.
            If opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Numeroso OrElse
               (opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Indefinito AndAlso _
                r.Numerosita > opz.OpzioniStatistica.ApproccioStatisticoNumerositaDiscriminante) Then
                rtc.Inserisci("(analisi statistica con campione numeroso)")
            Else
                rtc.Inserisci("(analisi statistica con campione scarso)")
            End If
            '
            rtc.IntervalloColonne = 7
        Else
            ' Without statistics the table has 5 columns (reference, N med, su min, su max, su
            ' med); the statistical case adds the two characteristic columns, giving 7.
            rtc.IntervalloColonne = 5
        End If
        '
        RelazioneCalcoloSuRigaTitoli(rtab, opz, orel)
        ' Headers and values are added after the title, to the same table; both helpers must add
        ' the optional columns under the same condition as the span chosen above.
        RelazioneCalcoloSuRigheValori(rtab, opz, r, orel)
    End Sub
    ''' <summary>
    ''' Relazione di calcolo sulla resistenza al taglio non drenato per un elenco si prove SPT
    ''' </summary>
    ''' <param name="str">Stratigrafia</param>
    ''' <param name="ist">Indice dello strato</param>
    ''' <param name="spt">Elenco delle prove SPT</param>
    ''' <param name="opz">Opzioni per il calcolo</param>
    ''' <param name="orel">Opzioni della relazione</param>
    ''' <remarks></remarks>
    Public Sub TabellaSu(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal spt As IGeoProvaSPT, ByVal opz As GeoInterpretazione.OpzCalcoloSpt, ByVal orel As GeoInterpretazione.OpzRelazione)
        ' Public entry for the per-test table of one layer: finds the layer's depth range, then
        ' the test indices inside it, then delegates to the private overload.
        Dim zp, zb As Double
        Dim i_spt0, i_spt1 As Integer

        ' Acquisizione delle informazioni di base
        str.ZStratoInd(ist, zp, zb)

        ' Indici dell'insieme delle prove con quota congruente con la condizione
        i_spt0 = -1
        ' Both indices start at -1 so that values left unset by IndiciDatiQuote are caught by the
        ' guards below.
        i_spt1 = -1
        ' Sets i_spt0 and i_spt1 to the first and last tests whose depths fall between zp and zb.
        Geo.IndiciDatiQuote(spt, zp, zb, i_spt0, i_spt1)
        '
        If i_spt0 < 0 Then Return
        ' No tests in the layer, or an inverted range, means no table at all; nothing is written
        ' to the report in these cases.
        If i_spt1 < 0 Then Return
        If i_spt1 < i_spt0 Then Return

        ' From here on i_spt0 <= i_spt1, which the private TabellaSu relies on for its row loop.
        TabellaSu(str, spt, i_spt0, i_spt1, opz, orel)
    End Sub

    ''' <summary>
    ''' Header row of the layer summary: five fixed columns, plus k,05 and k,95 when a statistical
    ''' approach is defined, matching the span set in RelazioneCalcoloSu.
    ''' </summary>
    Private Sub RelazioneCalcoloSuRigaTitoli(ByVal rtab As RelETabella, ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal orel As GeoInterpretazione.OpzRelazione)
        Dim os As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rtr As RelTabRiga, rtc As RelTabCella

        rtr = New RelTabRiga(rtab)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("Riferimento")

        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("N")
        rtc.Inserisci("med", RelStileTes.RelPosTesto.Pedice)

        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("s")
        rtc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
        rtc.Inserisci(",min", RelStileTes.RelPosTesto.Pedice)

        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("s")
        rtc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
        rtc.Inserisci(",max", RelStileTes.RelPosTesto.Pedice)

        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("s")
        rtc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
        rtc.Inserisci(",med", RelStileTes.RelPosTesto.Pedice)

        ' Same condition as the title span and the value rows; if only one of them changes, the
        ' columns no longer line up.
        If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci("s")
            rtc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
            rtc.Inserisci(",k,05", RelStileTes.RelPosTesto.Pedice)

            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci("s")
            rtc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
            rtc.Inserisci(",k,95", RelStileTes.RelPosTesto.Pedice)
        End If
    End Sub
    ''' <summary>
    ''' Value rows of the layer summary. One row per correlation enabled on this instance, then,
    ''' when more than one is enabled, an average row and a most cautious row.
    ''' </summary>
    Private Sub RelazioneCalcoloSuRigheValori(ByVal rtab As RelETabella, ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal r As GeoIntSptSu.Risultati, ByVal orel As GeoInterpretazione.OpzRelazione)
        Dim os As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        ' Rows follow this instance's flags, not r's. A method enabled here but not in r would
        ' print r's default zeros.
        Dim mets() As Geo.SptCorrelazioneSu = ElencoMetodiAttivi()
        Dim rtr As RelTabRiga, rtc As RelTabCella

        ' Each row gives the method name, mean N, and the minimum, maximum and mean su from that
        ' method's statistics, plus the characteristic values when statistics are on.
        For im As Integer = 0 To mets.Length - 1
            rtr = New RelTabRiga(rtab)
            rtc = New RelTabCella(rtr)
            rtc.Inserisci(GeoInterpretazione.SptSuNome(mets(im)))

            rtc = New RelTabCella(rtr)
            ' Mean N is written through GeoInterpretazione.TestoNspt, which receives the SPT
            ' options and the cell, instead of being inserted as a plain number.
            GeoInterpretazione.TestoNspt(r.N(mets(im)), opz.OpzioniSpt, rtc, orel.UMConvenzioni)

            rtc = New RelTabCella(rtr)
            ' Minimum su among the tests of the layer, from the su statistics stored by CalcolaSu.
            rtc.Inserisci(r.IndiciStatistici(mets(im)).IndiciPosizione.Minimo, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero)

            rtc = New RelTabCella(rtr)
            rtc.Inserisci(r.IndiciStatistici(mets(im)).IndiciPosizione.Massimo, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero)

            rtc = New RelTabCella(rtr)
            rtc.Inserisci(r.IndiciStatistici(mets(im)).IndiciPosizione.MediaAritmetica, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero)

            ' The two characteristic cells are added only under the same condition used by the
            ' header row.
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico05(mets(im)), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero)

                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico95(mets(im)), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero)
            End If
        Next

        ' The merged rows are skipped with a single correlation, where they would repeat that
        ' method's row.
        If mets.Length > 1 Then
            rtr = New RelTabRiga(rtab)
            rtc = New RelTabCella(rtr)
            rtc.Inserisci("Valore medio (tra le correlazioni)")
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                ' The label cell spans the columns before the merged values. With statistics it
                ' spans 5 and is followed by two characteristic cells, totalling 7; without, it
                ' spans 4 and is followed by one mean cell, totalling 5.
                rtc.IntervalloColonne = 5
            Else
                rtc.IntervalloColonne = 4
            End If
            '
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtc = New RelTabCella(rtr)
                ' Average over the enabled methods of their k,05 values, and in the next cell of
                ' their k,95 values, shown with a distinct text style.
                rtc.Inserisci(r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.Medio), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero, New RelStileTes(False, True))

                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.Medio), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero, New RelStileTes(False, True))
            Else
                rtc = New RelTabCella(rtr)
                ' Without statistics the average row shows the mean of the methods' su means.
                rtc.Inserisci(r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.Medio), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero, New RelStileTes(False, True))
            End If
            '
            rtr = New RelTabRiga(rtab)
            rtc = New RelTabCella(rtr)
            ' The most cautious row uses the minimum of k,05, the maximum of k,95 or, without
            ' statistics, the minimum of the su means across methods.
            rtc.Inserisci("Valore più cautelativo (tra le correlazioni)")
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtc.IntervalloColonne = 5
            Else
                rtc.IntervalloColonne = 4
            End If
            '
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero, New RelStileTes(False, True))

                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero, New RelStileTes(False, True))
            Else
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, os.OpzioniNumero, New RelStileTes(False, True))
            End If
        End If
    End Sub

    '
    ' Gestione delle interfacce
    '
    ' - ICloneable
    '
    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
        Return Me.Clone
    End Function
    Public Function Clone() As GeoIntSptSu
        ' A member-wise copy is a full copy here, because every field of this class is a Boolean
        ' or a Double.
        Return DirectCast(Me.MemberwiseClone, GeoIntSptSu)
    End Function
    ''' <summary>
    ''' Two instances are equal when the three flags and the coefficient match exactly; the
    ''' comparison of the Double coefficient uses exact equality.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If Not TypeOf (obj) Is GeoIntSptSu Then Return False
        '
        Dim sec As GeoIntSptSu = DirectCast(obj, GeoIntSptSu)
        If m_tp48_a <> sec.m_tp48_a Then Return False
        If m_tp67_a <> sec.m_tp67_a Then Return False
        If m_tp67_cmm <> sec.m_tp67_cmm Then Return False
        '
        If m_st74_a <> sec.m_st74_a Then Return False
        '
        Return True
    End Function
    ''' <summary>
    ''' A Nothing left operand equals only a Nothing right operand.
    ''' </summary>
    Public Shared Operator =(ByVal a As GeoIntSptSu, ByVal b As GeoIntSptSu) As Boolean
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator
    ''' <summary>
    ''' Defined through the = operator, so a Nothing operand follows the same rule there.
    ''' </summary>
    Public Shared Operator <>(ByVal a As GeoIntSptSu, ByVal b As GeoIntSptSu) As Boolean
        Return Not (a = b)
    End Operator
    '
    ' - IXMLConvertibile()
    '
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        ' Writes a single empty element holding the version and the four settings as attributes;
        ' there are no child nodes.
        wrt.WriteStartElement("GeoIntSptSu", ns_uri)
        ' "versione" is written first, and ConvertiDaXml requires it to be the first attribute
        ' read.
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        wrt.WriteAttributeString("tp48_a", ns_uri, XmlConvert.ToString(m_tp48_a))
        wrt.WriteAttributeString("tp67_a", ns_uri, XmlConvert.ToString(m_tp67_a))
        wrt.WriteAttributeString("tp67_cmm", ns_uri, XmlConvert.ToString(m_tp67_cmm))
        wrt.WriteAttributeString("st74_a", ns_uri, XmlConvert.ToString(m_st74_a))
        wrt.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Expects the reader on a GeoIntSptSu element. Fields whose attribute is absent keep their
    ''' current values, and unknown attributes are ignored.
    ''' </summary>
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        ' Any other node or element name raises a naming exception before any field changes.
        If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntSptSu" Then Throw New ErrXmlConvNomeElementoException("GeoIntSptSu", rdr.LocalName)
        ' A missing or misplaced "versione" attribute is rejected; the check relies on it being
        ' the first attribute.
        If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoIntSptSu", "versione")
        If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoIntSptSu", rdr.Value)
        ' The loop starts on the "versione" attribute, which no Case matches, and then walks the
        ' remaining attributes.
        Do
            Select Case rdr.LocalName
                Case "tp48_a"
                    m_tp48_a = XmlConvert.ToBoolean(rdr.Value)
                Case "tp67_a"
                    m_tp67_a = XmlConvert.ToBoolean(rdr.Value)
                Case "tp67_cmm"
                    m_tp67_cmm = XmlConvert.ToDouble(rdr.Value)
                Case "st74_a"
                    m_st74_a = XmlConvert.ToBoolean(rdr.Value)
            End Select
        Loop While rdr.MoveToNextAttribute()
        ' The writer emits no child nodes, so no content inside the element is read before Skip.
        rdr.Skip()
    End Sub
    ''' <summary>
    ''' Builds the qualified element name; for example, prefix "g" gives "g:GeoIntSptSu", and an
    ''' empty or Nothing prefix gives the bare name.
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoIntSptSu"
        Else
            Return ns_prefix & ":" & "GeoIntSptSu"
        End If
    End Function

    ''' <summary>
    ''' Risultati della procedure di calcolo
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public NotInheritable Class Risultati
        Implements ICloneable
        Implements IXmlConvertibile
        ' Variabili membro
        '
        Private m_n As Integer = 0
        '
        Private m_tp48_a As Boolean = False
        ''' <summary>
        ''' Mean N over the layer's tests for the 1948 method; the 1948 group also holds su
        ''' statistics and the 5% and 95% characteristic su values.
        ''' </summary>
        Private m_tp48_n As Double = 0
        Private m_tp48_ind As New StatIndici
        Private m_tp48_k05 As Double = 0.0
        Private m_tp48_k95 As Double = 0.0
        '
        Private m_tp67_a As Boolean = False
        ''' <summary>
        ''' Same group of values for the 1967 method, filled only when that method was enabled in
        ''' CalcolaSu.
        ''' </summary>
        Private m_tp67_n As Double = 0
        Private m_tp67_ind As New StatIndici
        Private m_tp67_k05 As Double = 0.0
        Private m_tp67_k95 As Double = 0.0
        '
        Private m_st74_a As Boolean = False
        ''' <summary>
        ''' Same group of values for Stroud74; like the others, it stays at zero and a fresh
        ''' StatIndici when the method was disabled.
        ''' </summary>
        Private m_st74_n As Double = 0
        Private m_st74_ind As New StatIndici
        Private m_st74_k05 As Double = 0.0
        Private m_st74_k95 As Double = 0.0

        '
        ' Costrtore
        '
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Copy constructor: numbers and flags are copied, and each StatIndici field gets a new
        ''' instance built from the source's, so the two objects do not share them.
        ''' </summary>
        Public Sub New(ByVal o As Risultati)
            m_n = o.m_n
            '
            m_tp48_a = o.m_tp48_a
            m_tp48_n = o.m_tp48_n
            m_tp48_ind = New StatIndici(o.m_tp48_ind)
            m_tp48_k05 = o.m_tp48_k05
            m_tp48_k95 = o.m_tp48_k95
            '
            m_tp67_a = o.m_tp67_a
            m_tp67_n = o.m_tp67_n
            m_tp67_ind = New StatIndici(o.m_tp67_ind)
            m_tp67_k05 = o.m_tp67_k05
            m_tp67_k95 = o.m_tp67_k95
            '
            m_st74_a = o.m_st74_a
            m_st74_n = o.m_st74_n
            m_st74_ind = New StatIndici(o.m_st74_ind)
            m_st74_k05 = o.m_st74_k05
            m_st74_k95 = o.m_st74_k95
        End Sub

        '
        ' Proprietà
        '
        ''' <summary>
        ''' Numerosità del campione
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Numerosita As Integer
            Get
                Return m_n
            End Get
            Set(ByVal value As Integer)
                m_n = value
            End Set
        End Property
        '
        Public Property TerzaghiPeck48Attivo As Boolean
            Get
                Return m_tp48_a
            End Get
            Set(ByVal value As Boolean)
                m_tp48_a = value
            End Set
        End Property
        ''' <summary>
        ''' Mean N of the layer for the 1948 method, shown as N med in the summary table.
        ''' </summary>
        Public Property TerzaghiPeck48N As Double
            Get
                Return m_tp48_n
            End Get
            Set(ByVal value As Double)
                m_tp48_n = value
            End Set
        End Property
        ''' <summary>
        ''' su statistics whose Minimo, Massimo and MediaAritmetica fill the summary row; the setter
        ''' stores the given reference.
        ''' </summary>
        Public Property TerzaghiPeck48IndiciStatistici As StatIndici
            Get
                Return m_tp48_ind
            End Get
            Set(ByVal value As StatIndici)
                m_tp48_ind = value
            End Set
        End Property
        Public Property TerzaghiPeck48Caratteristico05 As Double
            Get
                Return m_tp48_k05
            End Get
            Set(ByVal value As Double)
                m_tp48_k05 = value
            End Set
        End Property
        Public Property TerzaghiPeck48Caratteristico95 As Double
            Get
                Return m_tp48_k95
            End Get
            Set(ByVal value As Double)
                m_tp48_k95 = value
            End Set
        End Property
        '
        Public Property TerzaghiPeck67Attivo As Boolean
            Get
                Return m_tp67_a
            End Get
            Set(ByVal value As Boolean)
                m_tp67_a = value
            End Set
        End Property
        Public Property TerzaghiPeck67N As Double
            Get
                Return m_tp67_n
            End Get
            Set(ByVal value As Double)
                m_tp67_n = value
            End Set
        End Property
        Public Property TerzaghiPeck67IndiciStatistici As StatIndici
            Get
                Return m_tp67_ind
            End Get
            Set(ByVal value As StatIndici)
                m_tp67_ind = value
            End Set
        End Property
        Public Property TerzaghiPeck67Caratteristico05 As Double
            Get
                Return m_tp67_k05
            End Get
            Set(ByVal value As Double)
                m_tp67_k05 = value
            End Set
        End Property
        Public Property TerzaghiPeck67Caratteristico95 As Double
            Get
                Return m_tp67_k95
            End Get
            Set(ByVal value As Double)
                m_tp67_k95 = value
            End Set
        End Property
        '
        Public Property Stroud74Attivo As Boolean
            Get
                Return m_st74_a
            End Get
            Set(ByVal value As Boolean)
                m_st74_a = value
            End Set
        End Property
        Public Property Stroud74N As Double
            Get
                Return m_st74_n
            End Get
            Set(ByVal value As Double)
                m_st74_n = value
            End Set
        End Property
        Public Property Stroud74IndiciStatistici As StatIndici
            Get
                Return m_st74_ind
            End Get
            Set(ByVal value As StatIndici)
                m_st74_ind = value
            End Set
        End Property
        Public Property Stroud74Caratteristico05 As Double
            Get
                Return m_st74_k05
            End Get
            Set(ByVal value As Double)
                m_st74_k05 = value
            End Set
        End Property
        Public Property Stroud74Caratteristico95 As Double
            Get
                Return m_st74_k95
            End Get
            Set(ByVal value As Double)
                m_st74_k95 = value
            End Set
        End Property

        '
        ' Metodi
        '
        Public Function Attivo(ByVal m As Geo.SptCorrelazioneSu) As Boolean
            ' Same lookup as the outer class's Attivo, but on the flags copied into this result.
            Select Case m
                Case Geo.SptCorrelazioneSu.TerzaghiPeck48
                    Return m_tp48_a
                Case Geo.SptCorrelazioneSu.TerzaghiPeck67
                    Return m_tp67_a
                Case Geo.SptCorrelazioneSu.Stroud74
                    Return m_st74_a
            End Select
            Return False
        End Function
        ''' <summary>
        ''' Restituisce l'elenco dei metodi di calcolo attivi
        ''' </summary>
        ''' <returns>Elenco dei metodi di calcolo attivi</returns>
        ''' <remarks></remarks>
        Public Function ElencoMetodiAttivi() As Geo.SptCorrelazioneSu()
            Dim lst As New List(Of Geo.SptCorrelazioneSu)
            If m_tp48_a Then lst.Add(Geo.SptCorrelazioneSu.TerzaghiPeck48)
            If m_tp67_a Then lst.Add(Geo.SptCorrelazioneSu.TerzaghiPeck67)
            If m_st74_a Then lst.Add(Geo.SptCorrelazioneSu.Stroud74)
            Return lst.ToArray
        End Function

        ''' <summary>
        ''' Mean N for the given correlation; an unhandled value returns 0.
        ''' </summary>
        Public Function N(ByVal m As Geo.SptCorrelazioneSu) As Double
            Select Case m
                Case Geo.SptCorrelazioneSu.TerzaghiPeck48
                    Return m_tp48_n
                Case Geo.SptCorrelazioneSu.TerzaghiPeck67
                    Return m_tp67_n
                Case Geo.SptCorrelazioneSu.Stroud74
                    Return m_st74_n
            End Select
            Return 0.0
        End Function
        ''' <summary>
        ''' Unlike the numeric getters, an unhandled value returns Nothing, so the caller must pass
        ''' one of the three correlations.
        ''' </summary>
        Public Function IndiciStatistici(ByVal m As Geo.SptCorrelazioneSu) As StatIndici
            Select Case m
                Case Geo.SptCorrelazioneSu.TerzaghiPeck48
                    Return m_tp48_ind
                Case Geo.SptCorrelazioneSu.TerzaghiPeck67
                    Return m_tp67_ind
                Case Geo.SptCorrelazioneSu.Stroud74
                    Return m_st74_ind
            End Select
            ' Callers such as RelazioneCalcoloSuRigheValori dereference the result directly and
            ' would fail on Nothing.
            Return Nothing
        End Function
        Public Function Caratteristico05(ByVal m As Geo.SptCorrelazioneSu) As Double
            Select Case m
                Case Geo.SptCorrelazioneSu.TerzaghiPeck48
                    Return m_tp48_k05
                Case Geo.SptCorrelazioneSu.TerzaghiPeck67
                    Return m_tp67_k05
                Case Geo.SptCorrelazioneSu.Stroud74
                    Return m_st74_k05
            End Select
            Return 0.0
        End Function
        Public Function Caratteristico95(ByVal m As Geo.SptCorrelazioneSu) As Double
            Select Case m
                Case Geo.SptCorrelazioneSu.TerzaghiPeck48
                    Return m_tp48_k95
                Case Geo.SptCorrelazioneSu.TerzaghiPeck67
                    Return m_tp67_k95
                Case Geo.SptCorrelazioneSu.Stroud74
                    Return m_st74_k95
            End Select
            Return 0.0
        End Function

        ''' <summary>
        ''' This overload is chosen by argument type (MetodoSceltaValore instead of
        ''' SptCorrelazioneSu) and merges the methods enabled in this result. PiuSevero takes the
        ''' smallest k,05, Medio the average; any other choice returns 0.
        ''' </summary>
        Public Function Caratteristico05(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            Select Case msv
                Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                    Return Caratteristico05Min()
                Case GeoInterpretazione.MetodoSceltaValore.Medio
                    Return Caratteristico05Med()
            End Select
            Return 0.0
        End Function
        ''' <summary>
        ''' For the upper value, the cautious choice is the largest k,95 rather than the smallest.
        ''' </summary>
        Public Function Caratteristico95(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            Select Case msv
                Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                    Return Caratteristico95Max()
                Case GeoInterpretazione.MetodoSceltaValore.Medio
                    Return Caratteristico95Med()
            End Select
            Return 0.0
        End Function
        ''' <summary>
        ''' Merges the su means of the enabled methods: PiuSevero takes the smallest, Medio the
        ''' average.
        ''' </summary>
        Public Function MediaAritmetica(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            Select Case msv
                Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                    Return MediaAritmeticaMin()
                Case GeoInterpretazione.MetodoSceltaValore.Medio
                    Return MediaAritmeticaMed()
            End Select
            Return 0.0
        End Function

        ''' <summary>
        ''' The result is Nothing until the first method is read, so the first value seeds the
        ''' minimum; with no enabled method it returns 0.
        ''' </summary>
        Private Function Caratteristico05Min() As Double
            Dim msp As Nullable(Of Double) = Nothing
            Dim mets() As Geo.SptCorrelazioneSu = ElencoMetodiAttivi()
            '
            For im As Integer = 0 To mets.Length - 1
                ' The list comes from ElencoMetodiAttivi, so every entry already passes this test.
                If Not Attivo(mets(im)) Then Continue For
                '
                If Not msp.HasValue Then
                    ' Taking the Min of a value with itself just returns that value, which starts
                    ' the running minimum.
                    msp = Math.Min(Caratteristico05(mets(im)), Caratteristico05(mets(im)))
                Else
                    msp = Math.Min(msp.Value, Caratteristico05(mets(im)))
                End If
            Next
            '
            If Not msp.HasValue Then Return 0
            ' Example: k,05 values of 40, 55 and 35 give 35.
            Return msp.Value
        End Function
        ''' <summary>
        ''' Average of k,05 over the enabled methods; with none enabled it returns 0 instead of
        ''' dividing by zero.
        ''' </summary>
        Private Function Caratteristico05Med() As Double
            Dim msp As Double = 0.0
            Dim mets() As Geo.SptCorrelazioneSu = ElencoMetodiAttivi()
            '
            For im As Integer = 0 To mets.Length - 1
                If Not Attivo(mets(im)) Then Continue For
                '
                msp += Caratteristico05(mets(im))
            Next
            '
            If mets.Length <= 0 Then Return 0
            ' The divisor is the number of enabled methods; for example, 40 + 55 + 35 = 130
            ' divided by 3 gives about 43.3.
            Return msp / mets.Length
        End Function
        ''' <summary>
        ''' Running maximum of k,95 over the enabled methods, seeded by the first one; with no
        ''' enabled method it returns 0.
        ''' </summary>
        Private Function Caratteristico95Max() As Double
            Dim msp As Nullable(Of Double) = Nothing
            Dim mets() As Geo.SptCorrelazioneSu = ElencoMetodiAttivi()
            '
            For im As Integer = 0 To mets.Length - 1
                If Not Attivo(mets(im)) Then Continue For
                '
                If Not msp.HasValue Then
                    msp = Math.Max(Caratteristico95(mets(im)), Caratteristico95(mets(im)))
                Else
                    msp = Math.Max(msp.Value, Caratteristico95(mets(im)))
                End If
            Next
            '
            If Not msp.HasValue Then Return 0
            Return msp.Value
        End Function
        ''' <summary>
        ''' Average of k,95 over the enabled methods, returning 0 when none is enabled.
        ''' </summary>
        Private Function Caratteristico95Med() As Double
            Dim msp As Double = 0.0
            Dim mets() As Geo.SptCorrelazioneSu = ElencoMetodiAttivi()
            '
            For im As Integer = 0 To mets.Length - 1
                If Not Attivo(mets(im)) Then Continue For
                '
                msp += Caratteristico95(mets(im))
            Next
            '
            If mets.Length <= 0 Then Return 0
            ' Example: k,95 values of 80 and 100 from two enabled methods give 90.
            Return msp / mets.Length
        End Function
        ''' <summary>
        ''' Smallest su mean among the enabled methods, taken from each method's StatIndici; with
        ''' none enabled it returns 0.
        ''' </summary>
        Private Function MediaAritmeticaMin() As Double
            Dim msp As Nullable(Of Double) = Nothing
            Dim mets() As Geo.SptCorrelazioneSu = ElencoMetodiAttivi()
            '
            For im As Integer = 0 To mets.Length - 1
                If Not Attivo(mets(im)) Then Continue For
                '
                If Not msp.HasValue Then
                    msp = Math.Min(IndiciStatistici(mets(im)).IndiciPosizione.MediaAritmetica, IndiciStatistici(mets(im)).IndiciPosizione.MediaAritmetica)
                Else
                    msp = Math.Min(msp.Value, IndiciStatistici(mets(im)).IndiciPosizione.MediaAritmetica)
                End If
            Next
            '
            If Not msp.HasValue Then Return 0
            Return msp.Value
        End Function
        ''' <summary>
        ''' Average of the enabled methods' su means, read from their StatIndici; it returns 0 when
        ''' none is enabled.
        ''' </summary>
        Private Function MediaAritmeticaMed() As Double
            Dim msp As Double = 0.0
            Dim mets() As Geo.SptCorrelazioneSu = ElencoMetodiAttivi()
            '
            For im As Integer = 0 To mets.Length - 1
                If Not Attivo(mets(im)) Then Continue For
                '
                msp += IndiciStatistici(mets(im)).IndiciPosizione.MediaAritmetica
            Next
            '
            If mets.Length <= 0 Then Return 0
            Return msp / mets.Length
        End Function

        '
        ' Gestione delle interfacce
        '
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Me.Clone
        End Function
        ''' <summary>
        ''' The member-wise copy would share the three StatIndici objects, so each is replaced with
        ''' a new instance built from the original's.
        ''' </summary>
        Public Function Clone() As Risultati
            Dim ris As Risultati = DirectCast(Me.MemberwiseClone, Risultati)
            ris.m_tp48_ind = New StatIndici(m_tp48_ind)
            ris.m_tp67_ind = New StatIndici(m_tp67_ind)
            ris.m_st74_ind = New StatIndici(m_st74_ind)
            Return ris
        End Function
        ''' <summary>
        ''' Compares every scalar field exactly and the three StatIndici through Object.Equals,
        ''' which handles Nothing on either side.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If Not TypeOf (obj) Is Risultati Then Return False
            '
            Dim sec As Risultati = DirectCast(obj, Risultati)
            If m_n <> sec.m_n Then Return False
            '
            If m_tp48_a <> sec.m_tp48_a Then Return False
            If m_tp48_n <> sec.m_tp48_n Then Return False
            ' The two-argument Equals here is the shared Object.Equals, not this override, so a
            ' Nothing on both sides counts as equal.
            If Not Equals(m_tp48_ind, sec.m_tp48_ind) Then Return False
            If m_tp48_k05 <> sec.m_tp48_k05 Then Return False
            If m_tp48_k95 <> sec.m_tp48_k95 Then Return False
            '
            If m_tp67_a <> sec.m_tp67_a Then Return False
            If m_tp67_n <> sec.m_tp67_n Then Return False
            If Not Equals(m_tp67_ind, sec.m_tp67_ind) Then Return False
            If m_tp67_k05 <> sec.m_tp67_k05 Then Return False
            If m_tp67_k95 <> sec.m_tp67_k95 Then Return False
            '
            If m_st74_a <> sec.m_st74_a Then Return False
            If m_st74_n <> sec.m_st74_n Then Return False
            If Not Equals(m_st74_ind, sec.m_st74_ind) Then Return False
            If m_st74_k05 <> sec.m_st74_k05 Then Return False
            If m_st74_k95 <> sec.m_st74_k95 Then Return False
            '
            Return True
        End Function
        ''' <summary>
        ''' A Nothing left operand equals only a Nothing right operand.
        ''' </summary>
        Public Shared Operator =(ByVal a As Risultati, ByVal b As Risultati) As Boolean
            If a Is Nothing Then Return b Is Nothing
            Return a.Equals(b)
        End Operator
        Public Shared Operator <>(ByVal a As Risultati, ByVal b As Risultati) As Boolean
            Return Not (a = b)
        End Operator
        '
        ' - IXMLConvertibile()
        '
        Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            ' Attributes carry the count, flags, mean N and characteristic values. The three
            ' StatIndici follow as child elements in the order tp48, tp67, st74, which
            ' ConvertiDaXml reads back positionally.
            wrt.WriteStartElement("GeoIntSptSu.Risultati", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(m_n))
            wrt.WriteAttributeString("tp48_a", ns_uri, XmlConvert.ToString(m_tp48_a))
            wrt.WriteAttributeString("tp48_n", ns_uri, XmlConvert.ToString(m_tp48_n))
            wrt.WriteAttributeString("tp48_k05", ns_uri, XmlConvert.ToString(m_tp48_k05))
            wrt.WriteAttributeString("tp48_k95", ns_uri, XmlConvert.ToString(m_tp48_k95))
            wrt.WriteAttributeString("tp67_a", ns_uri, XmlConvert.ToString(m_tp67_a))
            wrt.WriteAttributeString("tp67_n", ns_uri, XmlConvert.ToString(m_tp67_n))
            wrt.WriteAttributeString("tp67_k05", ns_uri, XmlConvert.ToString(m_tp67_k05))
            wrt.WriteAttributeString("tp67_k95", ns_uri, XmlConvert.ToString(m_tp67_k95))
            wrt.WriteAttributeString("st74_a", ns_uri, XmlConvert.ToString(m_st74_a))
            wrt.WriteAttributeString("st74_n", ns_uri, XmlConvert.ToString(m_st74_n))
            wrt.WriteAttributeString("st74_k05", ns_uri, XmlConvert.ToString(m_st74_k05))
            wrt.WriteAttributeString("st74_k95", ns_uri, XmlConvert.ToString(m_st74_k95))
            ' The children carry no method tag, so changing this order would load the statistics
            ' into the wrong method.
            m_tp48_ind.ConvertiInXml(wrt, ns_uri)
            m_tp67_ind.ConvertiInXml(wrt, ns_uri)
            m_st74_ind.ConvertiInXml(wrt, ns_uri)
            wrt.WriteEndElement()
        End Sub
        ''' <summary>
        ''' Reads attributes like the outer class (version first, absent ones left unchanged), then
        ''' reads up to three StatIndici children in the order they were written.
        ''' </summary>
        Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntSptSu.Risultati" Then Throw New ErrXmlConvNomeElementoException("GeoIntSptSu.Risultati", rdr.LocalName)
            If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoIntSptSu.Risultati", "versione")
            If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoIntSptSu.Risultati", rdr.Value)
            ' The "versione" attribute is the first one visited and matches no Case; every other
            ' known attribute overwrites its field.
            Do
                Select Case rdr.LocalName
                    Case "n"
                        m_n = XmlConvert.ToInt32(rdr.Value)
                    Case "tp48_a"
                        m_tp48_a = XmlConvert.ToBoolean(rdr.Value)
                    Case "tp48_n"
                        m_tp48_n = XmlConvert.ToDouble(rdr.Value)
                    Case "tp48_k05"
                        m_tp48_k05 = XmlConvert.ToDouble(rdr.Value)
                    Case "tp48_k95"
                        m_tp48_k95 = XmlConvert.ToDouble(rdr.Value)
                    Case "tp67_a"
                        m_tp67_a = XmlConvert.ToBoolean(rdr.Value)
                    Case "tp67_n"
                        m_tp67_n = XmlConvert.ToDouble(rdr.Value)
                    Case "tp67_k05"
                        m_tp67_k05 = XmlConvert.ToDouble(rdr.Value)
                    Case "tp67_k95"
                        m_tp67_k95 = XmlConvert.ToDouble(rdr.Value)
                    Case "st74_a"
                        m_st74_a = XmlConvert.ToBoolean(rdr.Value)
                    Case "st74_n"
                        m_st74_n = XmlConvert.ToDouble(rdr.Value)
                    Case "st74_k05"
                        m_st74_k05 = XmlConvert.ToDouble(rdr.Value)
                    Case "st74_k95"
                        m_st74_k95 = XmlConvert.ToDouble(rdr.Value)
                End Select
            Loop While rdr.MoveToNextAttribute()
            ' Returns from the attributes to the element node, so that Depth below is the
            ' element's own depth.
            rdr.MoveToElement()
            ' root_depth marks the element's level; reaching it again or going shallower means the
            ' element has ended.
            Dim root_depth As Integer = rdr.Depth
            ' Moves inside the element. For an empty element or a direct end tag, the next node is
            ' at the root depth or shallower.
            rdr.Read()
            '
            If rdr.Depth <= root_depth Then
                ' vuoto
                Exit Sub
            End If
            ' Skips whitespace and other non-element nodes before the first child. If the element
            ' ends first, the remaining statistics keep their current contents.
            While rdr.NodeType <> Xml.XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= root_depth Then Exit Sub
            End While
            ' The first child element is always given to the 1948 statistics, whatever its
            ' content.
            m_tp48_ind.ConvertiDaXml(rdr, ns_uri)
            '
            While rdr.NodeType <> Xml.XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= root_depth Then Exit Sub
            End While
            ' Second child element, found the same way, goes to the 1967 statistics.
            m_tp67_ind.ConvertiDaXml(rdr, ns_uri)
            '
            While rdr.NodeType <> Xml.XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= root_depth Then Exit Sub
            End While
            ' The third child element goes to the Stroud74 statistics; extra children after it are
            ' not read here.
            m_st74_ind.ConvertiDaXml(rdr, ns_uri)
            ' Handed to the XmlConv helper with the depth of this element once all three children
            ' have been read.
            XmlConv.XmlEsciDaElemento(rdr, root_depth)
        End Sub
        ''' <summary>
        ''' Same naming rule as the outer class; for example, prefix "g" gives
        ''' "g:GeoIntSptSu.Risultati".
        ''' </summary>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            If String.IsNullOrEmpty(ns_prefix) Then
                Return "GeoIntSptSu.Risultati"
            Else
                Return ns_prefix & ":" & "GeoIntSptSu.Risultati"
            End If
        End Function
    End Class

End Class

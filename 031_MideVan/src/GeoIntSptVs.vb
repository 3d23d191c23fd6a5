' Holds the settings for two SPT blow-count to Vs correlations, one on/off flag for each plus an
' integer deposit age used only by OthaGoto78, and turns the SPT tests of a vertical sounding into
' Vs values and report tables. Callers get Vs for one test or a range of tests, or ask the
' stratum-level CalcolaVs to fill a nested Risultati with each active method's mean blow count, Vs
' statistics and 5%/95% characteristic values. RelazioneCalcoloVs then writes that Risultati as a
' summary table, and TabellaVs writes one row per test. Every list of methods comes from
' ElencoMetodiAttivi, so OthaGoto78 always comes before YoshidaMotonori88 in columns and rows.
' Both classes save to and load from versioned XML elements, and Clone and Equals cover their
' stored fields.
Imports System.Drawing
Imports System.Xml

' ********************************************************************************
'   Classe GeoIntSptVs
'     implementa i metodi di interpretazione SPT N - Vs
' ********************************************************************************
<Serializable()> _
Public NotInheritable Class GeoIntSptVs
    Implements ICloneable, IXmlConvertibile

    ' *********************************************************************************
    ' ***                                                                           ***
    ' ***                   DEFINIZIONE DELLE VARIABILI LOCALI                      ***
    ' ***                                                                           ***
    ' *********************************************************************************

    Public Sub New()
        ' Starts from the defaults, so a new instance has both correlations on and a deposit age
        ' of zero.
        ImpostaPredefinito()
    End Sub
    ' ********************************************************************************
    ' ********************************************************************************
    '   Otha Goto 1978
    ' ********************************************************************************
    ' attivo/disattivo il calcolo indipendentemente
    Private m_og78_a As Boolean

    ' eta' del deposito
    Private m_og78_ed As Integer

    ' ********************************************************************************
    '   Yoshida Motonori 1988
    ' ********************************************************************************
    ' attivo/disattivo il calcolo indipendentemente
    Private m_ym88_a As Boolean

    ' ********************************************************************************
    ' ********************************************************************************
    '   Proprieta'
    ' ********************************************************************************
    Public Property OthaGoto78Attivo() As Boolean
        Get
            Return m_og78_a
        End Get
        Set(ByVal value As Boolean)
            m_og78_a = value
        End Set
    End Property
    ''' <summary>
    ''' A change here affects only Vs values computed afterwards. A Risultati that was already
    ''' filled keeps the values it was computed with.
    ''' </summary>
    Public Property OthaGoto78EtaDeposito() As Integer
        Get
            Return m_og78_ed
        End Get
        Set(ByVal value As Integer)
            m_og78_ed = value
        End Set
    End Property

    Public Property YoshidaMotonori88Attivo() As Boolean
        Get
            Return m_ym88_a
        End Get
        Set(ByVal value As Boolean)
            m_ym88_a = value
        End Set
    End Property

    ' ********************************************************************************
    '   Metodi di base
    ' ********************************************************************************
    Public Sub ImpostaPredefinito()
        ' Defaults are both methods active and deposit age zero. Both the constructor and the
        ' soil-class overload call this.
        m_og78_a = True
        m_og78_ed = 0
        m_ym88_a = True
    End Sub
    ''' <summary>
    ''' For soil whose category is Indefinito or TerraAltamenteOrganica, both correlations are
    ''' switched off and the current deposit age is kept. Any other category restores the full
    ''' defaults, which also resets the deposit age to zero.
    ''' </summary>
    Public Sub ImpostaPredefinito(ByVal cter As GeoClasseTerreno)
        If cter.Categoria = GeoClasseTerreno.SUCategoria.Indefinito OrElse _
                    cter.Categoria = GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica Then
            AttivaTutti(False)
        Else
            ImpostaPredefinito()
        End If
    End Sub

    ''' <summary>
    ''' Sets both flags to the same value. The deposit age is left as it is.
    ''' </summary>
    Public Sub AttivaTutti(ByVal at As Boolean)
        m_og78_a = at
        m_ym88_a = at
    End Sub
    ''' <summary>
    ''' Maps a correlation enum value to its flag. Any value other than the two handled ones reads
    ''' as inactive.
    ''' </summary>
    Public Function Attivo(ByVal m As Geo.SptCorrelazioneVs) As Boolean
        Select Case m
        Case Geo.SptCorrelazioneVs.OthaGoto78
            Return m_og78_a
        Case Geo.SptCorrelazioneVs.YoshidaMotonori88
            Return m_ym88_a
        Case Else
            Return False
        End Select
    End Function
    ''' <summary>
    ''' Enum values other than the two handled ones are ignored and change nothing.
    ''' </summary>
    Public Sub Attiva(ByVal m As Geo.SptCorrelazioneVs, ByVal at As Boolean)
        Select Case m
        Case Geo.SptCorrelazioneVs.OthaGoto78
            m_og78_a = at
        Case Geo.SptCorrelazioneVs.YoshidaMotonori88
            m_ym88_a = at
        End Select
    End Sub
    ''' <summary>
    ''' Gives 0, 1 or 2, always equal to the length of the array ElencoMetodiAttivi returns for the
    ''' same flags.
    ''' </summary>
    Public Function NumeroMetodiAttivi() As Integer
        Dim n As Integer = 0
        If m_og78_a Then
            n += 1
        End If
        If m_ym88_a Then
            n += 1
        End If
        Return n
    End Function
    ''' <summary>
    ''' Builds the list in the fixed order OthaGoto78 then YoshidaMotonori88 and leaves out inactive
    ''' methods, so it is empty when both are off. Table columns, legend entries and summary rows
    ''' all follow this order.
    ''' </summary>
    Public Function ElencoMetodiAttivi() As Geo.SptCorrelazioneVs()
        Dim elenco As List(Of Geo.SptCorrelazioneVs) = New List(Of Geo.SptCorrelazioneVs)

        If m_og78_a Then
            elenco.Add(Geo.SptCorrelazioneVs.OthaGoto78)
        End If

        If m_ym88_a Then
            elenco.Add(Geo.SptCorrelazioneVs.YoshidaMotonori88)
        End If

        Return elenco.ToArray()

    End Function

    ''' <summary>
    ''' Vs for the single test at index ispt. Both corrected counts are computed first, although
    ''' each method uses only one. OthaGoto78 takes N60, the depth below ground level, the deposit
    ''' age and a coefficient from the soil subgroup. YoshidaMotonori88 takes Nspt, the vertical
    ''' effective stress at the test elevation and its own subgroup coefficient. The enable flags
    ''' are not read here, so a disabled method can still be evaluated. Any other enum value returns
    ''' 0.
    ''' </summary>
    Public Function CalcolaVs(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal ispt As Integer, ByVal met As Geo.SptCorrelazioneVs, ByVal opz As GeoInterpretazione.OpzCalcoloSpt) As Double

        Dim nspt As Double, n60 As Double
        nspt = GeoInterpretazione.CalcolaNspt(str, spt, ispt, opz)
        n60 = GeoInterpretazione.CalcolaN60(str, spt, ispt, opz)

        Select Case met

        Case Geo.SptCorrelazioneVs.OthaGoto78

            Dim ter As GeoTerreno, cg As Integer

            ' The stratum found at the test's own elevation supplies the subgroup. If no stratum
            ' is found there, the coefficient stays 0 and is still passed to the formula.
            ter = Geo.StratoQuota(str, spt(ispt))
            cg = 0
            If ter IsNot Nothing Then
                cg = GeoInterpretazione.SptVsOthaGoto78Cg(ter.ClasseTerreno.Sottogruppo)
            End If
            ' Depth is ZCampagna minus the test elevation, clamped at zero. For example, ground
            ' level 100.0 and a test at 96.5 give 3.5, while a test recorded at 101.0, above
            ' ground, gives 0 instead of -1.0.
            Return GeoInterpretazione.SptVsOthaGoto78(n60, Math.Max(str.ZCampagna() - spt(ispt), 0.0#), Me.m_og78_ed, cg)

        Case Geo.SptCorrelazioneVs.YoshidaMotonori88

            Dim ter As GeoTerreno, ts As Integer

            ter = Geo.StratoQuota(str, spt(ispt))
            ts = 0
            If ter IsNot Nothing Then
                ts = GeoInterpretazione.SptVsYoshidaMotonori88Ts(ter.ClasseTerreno.Sottogruppo)
            End If
            ' The stress comes from TensSigma1v of the sounding, evaluated at the test elevation.
            Return GeoInterpretazione.SptVsYoshidaMotonori88(nspt, str.TensSigma1v(spt(ispt)), ts)

        Case Else
            Return 0.0#
        End Select

    End Function

    ''' <summary>
    ''' Ranged overload that gives one value per test from i0_spt to i1_spt inclusive, with result
    ''' index 0 holding i0_spt. For example, bounds 3 and 6 give four values and equal bounds give
    ''' one. A reversed range returns an empty array instead of throwing.
    ''' </summary>
    Public Function CalcolaVs(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal i0_spt As Integer, ByVal i1_spt As Integer, ByVal met As Geo.SptCorrelazioneVs, ByVal opz As GeoInterpretazione.OpzCalcoloSpt) As Double()

        If i1_spt < i0_spt Then
            Return New Double() {}
        End If

        ' In VB the number in the array declaration is the upper bound, so i1_spt - i0_spt creates
        ' i1_spt - i0_spt + 1 slots.
        Dim res As Double() = New Double(i1_spt - i0_spt) {}

        For i As Integer = i0_spt To i1_spt
            res(i - i0_spt) = CalcolaVs(str, spt, i, met, opz)
        Next i

        Return res

    End Function
    ''' <summary>
    ''' Stratum-level aggregation for the stratum with index ist. It finds the SPT tests whose
    ''' elevations fall in the stratum's elevation range. Then, for each active method, it stores
    ''' the mean corrected count, the statistical indices of the per-test Vs values and the two
    ''' characteristic values. A method that is off keeps zeros and empty indices in the result.
    ''' </summary>
    Public Function CalcolaVs(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal spt As IGeoProvaSPT, ByVal opz As GeoInterpretazione.OpzCalcolo) As GeoIntSptVs.Risultati

        Dim res As GeoIntSptVs.Risultati

        Dim z0_str As Double, z1_str As Double
        ' ZStratoInd fills the stratum's two bounding elevations through ByRef arguments.
        str.ZStratoInd(ist, z0_str, z1_str)

        res = New GeoIntSptVs.Risultati()

        ' recupera gli indici per la colonna di prove SPT
        Dim i0_spt As Integer = -1, i1_spt As Integer = -1

        ' IndiciDatiQuote returns, through ByRef arguments, the first and last test indices inside
        ' the elevation range. Both start at -1, so an index left unset is seen as not found.
        Geo.IndiciDatiQuote(spt, z0_str, z1_str, _
                           i0_spt, i1_spt)

        ' A missing bound or a reversed pair means no test lies in the stratum. The early return
        ' leaves Numerosita at 0 and both Attivo flags false, even when the methods are enabled,
        ' because the flags are copied only further down.
        If i0_spt < 0 OrElse _
           i1_spt < 0 OrElse _
           i1_spt < i0_spt Then

            Return res

        End If

        ' Sample size is the inclusive count. For example, indices 4 to 9 give 6. The report
        ' heading shows this number and compares it with the numerosity threshold.
        res.Numerosita = (i1_spt - i0_spt) + 1

        ' *****************************************************************************************************
        ' **                                      Otha & Goto 1978 [ 3 ]                                     **
        ' *****************************************************************************************************
        res.OthaGoto78Attivo = Me.m_og78_a
        ' The flag was copied into the result just above, so a disabled method is recorded as off
        ' and its numeric fields stay at zero.
        If Me.m_og78_a Then
            ' calcola il valore medio di N60
            Dim og78_cg As Integer
            ' Statistics of N60 over the range are needed only for their mean, which becomes the N
            ' reported for this method.
            Dim h As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, AddressOf GeoInterpretazione.CalcolaN60, i0_spt, i1_spt)

            res.OthaGoto78N = h.IndiciPosizione.MediaAritmetica

            ' determina il valore medio (anche se in realta' si tratta di un valore 'caratteristico' definito
            ' dalle linee guida) di Vs calcolato singolarmente sulle varie prove SPT
            og78_cg = GeoInterpretazione.SptVsOthaGoto78Cg(str.StratoInd(ist).ClasseTerreno.Sottogruppo)

            ' Recomputes each test's Vs as the single-test CalcolaVs does, except that the
            ' subgroup coefficient is taken once from stratum ist and not from the stratum found
            ' at each test's elevation. The lambda captures og78_cg and the deposit-age field, and
            ' CalcolaIndiciStatistici calls it for each index from i0_spt to i1_spt.
            Dim fnc As Func(Of IGeoSondaggioVerticale, IGeoProvaSPT, Integer, GeoInterpretazione.OpzCalcoloSpt, Double) = Function(fnc_str, fnc_spt, fnc_i, fnc_opz) GeoInterpretazione.SptVsOthaGoto78(GeoInterpretazione.CalcolaN60(fnc_str, fnc_spt, fnc_i, fnc_opz), Math.Max(fnc_str.ZCampagna() - fnc_spt(fnc_i), 0.0#), Me.m_og78_ed, og78_cg)
            ' These Vs indices supply the minimum, maximum and mean shown in the summary table.
            Dim indici As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, fnc, i0_spt, i1_spt)
            res.OthaGoto78IndiciStatistici = indici
            ' valori caratteristici (a due livelli di percentile 5% e 95%)
            Dim og78_k05 As Double = 0.0#, og78_k95 As Double = 0.0#
            ' The 5% and 95% characteristic values are derived from the Vs indices, the
            ' statistical options and the stratum's soil class. They come back through the two
            ' ByRef locals.
            GeoInterpretazione.CalcolaValoriCaratteristici(res.OthaGoto78IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Vs, og78_k05, og78_k95)
            res.OthaGoto78Caratteristico05 = og78_k05
            res.OthaGoto78Caratteristico95 = og78_k95

        End If

        ' *****************************************************************************************************
        ' **                                    Yoshida & Motonori 1988 [ 4 ]                                **
        ' *****************************************************************************************************
        res.YoshidaMotonori88Attivo = Me.m_ym88_a
        ' Follows the same steps as the OthaGoto78 block but works on Nspt and the vertical
        ' effective stress, and the results go straight into the Risultati properties.
        If Me.m_ym88_a Then
            Dim ym88_ts As Integer

            ' Only the mean Nspt over the range is kept, as this method's reported N.
            Dim h As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, AddressOf GeoInterpretazione.CalcolaNspt, i0_spt, i1_spt)
            res.YoshidaMotonori88N = h.IndiciPosizione.MediaAritmetica
            ' valori della prova SPT  valori Vs ricavato dalla correlazione
            ym88_ts = GeoInterpretazione.SptVsYoshidaMotonori88Ts(str.StratoInd(ist).ClasseTerreno.Sottogruppo)
            ' indici statistici
            Dim fnc As Func(Of IGeoSondaggioVerticale, IGeoProvaSPT, Integer, GeoInterpretazione.OpzCalcoloSpt, Double) = Function(fnc_str, fnc_spt, fnc_i, fnc_opz) GeoInterpretazione.SptVsYoshidaMotonori88(GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz), fnc_str.TensSigma1v(fnc_spt(fnc_i)), ym88_ts)
            ' For each test, the lambda passes its Nspt and its TensSigma1v stress to the
            ' correlation, with one subgroup coefficient fixed for the whole stratum.
            res.YoshidaMotonori88IndiciStatistici = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, fnc, i0_spt, i1_spt)
            ' valore caratteristico 05
            Dim ym88_k05 As Double = 0.0#, ym88_k95 As Double = 0.0#
            ' Characteristic values are computed as for the first method, with the same
            ' statistical options and soil class.
            GeoInterpretazione.CalcolaValoriCaratteristici(res.YoshidaMotonori88IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Vs, ym88_k05, ym88_k95)
            res.YoshidaMotonori88Caratteristico05 = ym88_k05
            res.YoshidaMotonori88Caratteristico95 = ym88_k95
        End If

        Return res

    End Function

    ''' <summary>
    ''' Public entry for the per-test table of one stratum. It turns the stratum's elevation range
    ''' into SPT indices the same way the aggregating CalcolaVs does, and writes no table at all
    ''' when no test lies inside the range.
    ''' </summary>
    Public Sub TabellaVs(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal spt As IGeoProvaSPT, ByVal opz As GeoInterpretazione.OpzCalcoloSpt, ByVal orel As GeoInterpretazione.OpzRelazione)

        Dim z0_str As Double, z1_str As Double

        str.ZStratoInd(ist, z0_str, z1_str)

        Dim i0_str As Integer = -1, i1_str As Integer = -1
        Geo.IndiciDatiQuote(spt, z0_str, z1_str, _
                            i0_str, i1_str)

        If i0_str < 0 Then Exit Sub
        If i1_str < 0 Then Exit Sub
        If i1_str < i0_str Then Exit Sub

        ' The private overload builds the whole table in orel.Relazione.
        TabellaVs(str, spt, i0_str, i1_str, opz, orel)

    End Sub

    ''' <summary>
    ''' For each active method in list order, writes a paragraph with the method's name in
    ''' RelStileTes(True, False), a line break, and then its description. Nothing is written when
    ''' both methods are off.
    ''' </summary>
    Public Sub RelazioneMetodiVs(ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal orel As GeoInterpretazione.OpzRelazione)

        Dim elenco() As Geo.SptCorrelazioneVs
        Dim par As RelEParagrafo

        elenco = ElencoMetodiAttivi()

        For i As Integer = 0 To elenco.Length - 1
            ' Each method gets its own new paragraph, created on orel.Relazione.
            par = New RelEParagrafo(orel.Relazione)
            par.Inserisci(GeoInterpretazione.SptVsNome(elenco(i)), New RelStileTes(True, False))
            par.ACapo()
            GeoInterpretazione.SptVsDescrizione(elenco(i), par)
        Next i

    End Sub

    ''' <summary>
    ''' Builds the summary table for one stratum from an already computed Risultati. It writes a
    ''' grey heading cell, then a title row, one value row per active method, and two rows across
    ''' methods when more than one method is active. The value rows follow this object's current
    ''' flags, but the cross-method rows use the flags stored in r. The two agree only if the flags
    ''' have not changed since r was computed.
    ''' </summary>
    Public Sub RelazioneCalcoloVs(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal spt As IGeoProvaSPT, ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal r As GeoIntSptVs.Risultati, ByVal orel As GeoInterpretazione.OpzRelazione)

        Dim otes As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rcella As RelTabCella, rriga As RelTabRiga
        Dim rtab As RelETabella = New RelETabella(orel.Relazione)

        rriga = New RelTabRiga(rtab)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        rcella.Inserisci("Prova SPT (Standard Penetration Test) - ")
        rcella.Inserisci("Correlazioni N - V")
        ' The subscript is inserted separately so that the heading prints V with s as a subscript.
        rcella.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        rcella.Inserisci(" ")
        rcella.Inserisci(UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniSimbolo)

        ' When a statistical approach is set, the table has seven columns: name, N, three Vs
        ' statistics and two characteristic values. Otherwise it has five, and the heading cell
        ' spans the same number.
        If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
            rcella.ACapo()
            rcella.Inserisci(String.Format("Numerosità campionaria = {0} ", r.Numerosita))
            ' The sample counts as large when the approach is forced to Numeroso, or when the
            ' approach is Indefinito and the count is strictly above the threshold. With a
            ' threshold of 10, 10 tests are reported as scarce and 11 as large.
            If opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Numeroso OrElse _
                (opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Indefinito AndAlso r.Numerosita > opz.OpzioniStatistica.ApproccioStatisticoNumerositaDiscriminante) Then
                rcella.Inserisci("(analisi statistica con campione numeroso)")
            Else
                rcella.Inserisci("(analisi statistica con campione scarso)")
            End If
            rcella.IntervalloColonne = 7
        Else
            rcella.IntervalloColonne = 5
        End If

        ' The title row is created before the value rows, which keeps the column headings above
        ' the values.
        RelazioneCalcoloVsRigaTitoli(rtab, opz, orel)
        RelazioneCalcoloVsRigheValori(rtab, opz, r, orel)

    End Sub

    ' ********************************************************************************
    '    Tabella dei valori calcolati
    ' ********************************************************************************
    Private Sub TabellaVs(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal i0_spt As Integer, ByVal i1_spt As Integer, ByVal opz As GeoInterpretazione.OpzCalcoloSpt, ByVal orel As GeoInterpretazione.OpzRelazione)

        ' Per-test table with three grey heading rows (title, symbols and units). Each test then
        ' gets a row with its elevation, vertical effective stress, a partly corrected blow count,
        ' (N1)60 and one Vs column per active method. A grey legend row at the end pairs each
        ' symbol with its method name.
        Dim otes As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim elenco() As Geo.SptCorrelazioneVs = ElencoMetodiAttivi()
        Dim rtab As RelETabella = New RelETabella(orel.Relazione)
        Dim rriga As RelTabRiga = New RelTabRiga(rtab)
        Dim rcella As RelTabCella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        ' The title spans the four fixed columns plus one per active method, so 6 columns when
        ' both methods are active.
        rcella.IntervalloColonne = 4 + elenco.Length
        rcella.Inserisci("Prova SPT (Standard Penetration Test) - ")
        rcella.Inserisci("Correlazioni N - V")
        rcella.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        rcella.Inserisci(" ")
        rcella.Inserisci(UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniSimbolo)

        rriga = New RelTabRiga(rtab)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        rcella.Inserisci("z")
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        ' The stress heading is a Greek s, a prime and the subscript v0.
        rcella.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        rcella.Inserisci("'")
        rcella.Inserisci("v0", RelStileTes.RelPosTesto.Pedice)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        rcella.Inserisci("N")
        rcella.Inserisci("spt", RelStileTes.RelPosTesto.Pedice)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        ' The heading reads (N1)60, and the column below it shows the value from CalcolaN160.
        rcella.Inserisci("(N")
        rcella.Inserisci("1", RelStileTes.RelPosTesto.Pedice)
        rcella.Inserisci(")")
        rcella.Inserisci("60", RelStileTes.RelPosTesto.Pedice)
        For i As Integer = 0 To elenco.Length - 1
            rcella = New RelTabCella(rriga)
            rcella.StileCrea()
            rcella.Stile.SfoColore = Color.LightGray
            rcella.Inserisci(GeoInterpretazione.SptVsSimbolo(elenco(i)))
        Next i

        rriga = New RelTabRiga(rtab)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        ' The unit row mirrors the symbol row: length and effective-stress units from the
        ' conventions, a dash under each of the two counts, then a velocity unit per method.
        rcella.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, otes.OpzioniSimbolo)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        rcella.Inserisci(UMisConvenzioni.Tipologia.TensioneEffInPressione, orel.UMConvenzioni, otes.OpzioniSimbolo)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        rcella.Inserisci("-")
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        rcella.Inserisci("-")
        For i As Integer = 0 To elenco.Length - 1
            rcella = New RelTabCella(rriga)
            rcella.StileCrea()
            rcella.Stile.SfoColore = Color.LightGray
            rcella.Inserisci(UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniSimbolo)
        Next i

        ' Scratch variables reused on every row. The five om values are filled through ByRef
        ' arguments of CalcolaCoefficientiCorrezione.
        Dim nspt As Double, n160 As Double, n60 As Double
        Dim omRs As Double, omHB As Double, omSA As Double, omN1 As Double, omCe As Double
        Dim vs As Double

        For i As Integer = i0_spt To i1_spt

            rriga = New RelTabRiga(rtab)
            rcella = New RelTabCella(rriga)
            ' The first column shows the test's own elevation, formatted as a length.
            rcella.Inserisci(spt(i), UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, otes.OpzioniNumero)
            rcella = New RelTabCella(rriga)
            rcella.Inserisci(str.TensSigma1v(spt(i)), UMisConvenzioni.Tipologia.TensioneEffInPressione, orel.UMConvenzioni, otes.OpzioniNumero)
            nspt = GeoInterpretazione.CalcolaNspt(str, spt, i, opz)
            n160 = GeoInterpretazione.CalcolaN160(str, spt, i, opz)
            n60 = GeoInterpretazione.CalcolaN60(str, spt, i, opz)
            rcella = New RelTabCella(rriga)
            ' Correction factors for this test elevation, based on the instrument data stored with
            ' the SPT column.
            GeoInterpretazione.CalcolaCoefficientiCorrezione(str, spt.DatiStrumento, spt(i), opz, omRs, omHB, omSA, omN1, omCe)
            ' This column multiplies the raw count from Geo.NInd by only omRs, omHB and omSA and
            ' shows one decimal. For example, raw 20 with factors 1.0, 0.95 and 1.1 prints 20.9.
            rcella.Inserisci(String.Format("{0:N1}", Geo.NInd(spt, i) * omRs * omHB * omSA))
            rcella = New RelTabCella(rriga)
            rcella.Inserisci(String.Format("{0:N1}", n160))
            ' Each method's Vs is computed as in the single-test CalcolaVs, with the coefficient
            ' from the stratum at this test's elevation. Because vs is reset to 0 first, an
            ' unhandled enum value prints as zero.
            For j As Integer = 0 To elenco.Length - 1
                vs = 0.0#
                Select Case elenco(j)
                Case Geo.SptCorrelazioneVs.OthaGoto78
                    Dim ter As GeoTerreno
                    Dim cg2 As Integer
                    ter = Geo.StratoQuota(str, spt(i))
                    cg2 = 0
                    If ter IsNot Nothing Then
                        cg2 = GeoInterpretazione.SptVsOthaGoto78Cg(ter.ClasseTerreno.Sottogruppo)
                    End If
                    vs = GeoInterpretazione.SptVsOthaGoto78(n60, Math.Max(str.ZCampagna() - spt(i), 0.0#), Me.m_og78_ed, cg2)

                Case Geo.SptCorrelazioneVs.YoshidaMotonori88
                    Dim ter As GeoTerreno
                    Dim ts2 As Integer
                    ter = Geo.StratoQuota(str, spt(i))
                    ts2 = 0
                    If ter IsNot Nothing Then
                        ts2 = GeoInterpretazione.SptVsYoshidaMotonori88Ts(ter.ClasseTerreno.Sottogruppo)
                    End If
                    vs = GeoInterpretazione.SptVsYoshidaMotonori88(nspt, str.TensSigma1v(spt(i)), ts2)

                End Select
                rcella = New RelTabCella(rriga)
                rcella.Inserisci(vs, UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero)
            Next j
        Next i

        rriga = New RelTabRiga(rtab)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        ' The legend spans the same width as the title row.
        rcella.IntervalloColonne = 4 + elenco.Length
        For j As Integer = 0 To elenco.Length - 1
            ' A separator is added only between entries, so two methods give "symbol = name;
            ' symbol = name".
            If j > 0 Then
                rcella.Inserisci("; ")
            End If
            rcella.Inserisci(GeoInterpretazione.SptVsSimbolo(elenco(j)))
            rcella.Inserisci(" = ")
            rcella.Inserisci(GeoInterpretazione.SptVsNome(elenco(j)))
        Next j

    End Sub

    ' *********************************************************************************
    ' ***                                                                           ***
    ' ***                   RELAZIONE                                               ***
    ' ***                                                                           ***
    ' *********************************************************************************
    Private Sub RelazioneCalcoloVsRigaTitoli(ByVal rtab As RelETabella, ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal orel As GeoInterpretazione.OpzRelazione)

        ' Title row of the summary table: the reference name, mean N, and the Vs minimum, maximum
        ' and mean. The two characteristic columns are added only when a statistical approach is
        ' set. The value rows test the same condition, which keeps the columns aligned.
        Dim otes As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rcella As RelTabCella, rriga As RelTabRiga

        rriga = New RelTabRiga(rtab)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        rcella.Inserisci("Riferimento")
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        rcella.Inserisci("N")
        rcella.Inserisci("med", RelStileTes.RelPosTesto.Pedice)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        rcella.Inserisci("V")
        rcella.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        rcella.Inserisci(",min", RelStileTes.RelPosTesto.Pedice)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        rcella.Inserisci("V")
        rcella.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        rcella.Inserisci(",max", RelStileTes.RelPosTesto.Pedice)
        rcella = New RelTabCella(rriga)
        rcella.StileCrea()
        rcella.Stile.SfoColore = Color.LightGray
        rcella.Inserisci("V")
        rcella.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        rcella.Inserisci(",med", RelStileTes.RelPosTesto.Pedice)

        If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then

            rcella = New RelTabCella(rriga)
            rcella.StileCrea()
            rcella.Stile.SfoColore = Color.LightGray
            rcella.Inserisci("V")
            rcella.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
            rcella.Inserisci(",k,05", RelStileTes.RelPosTesto.Pedice)

            rcella = New RelTabCella(rriga)
            rcella.StileCrea()
            rcella.Stile.SfoColore = Color.LightGray
            rcella.Inserisci("V")
            rcella.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
            rcella.Inserisci(",k,95", RelStileTes.RelPosTesto.Pedice)

        End If

    End Sub

    Private Sub RelazioneCalcoloVsRigheValori(ByVal rtab As RelETabella, ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal r As GeoIntSptVs.Risultati, ByVal orel As GeoInterpretazione.OpzRelazione)

        ' One row per active method in list order. When two or more methods are active, a row
        ' averaged across methods and a row with the most cautious values follow.
        Dim otes As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rcella As RelTabCella, rriga As RelTabRiga

        Dim elenco() As Geo.SptCorrelazioneVs = ElencoMetodiAttivi()

        For i As Integer = 0 To elenco.Length - 1

            rriga = New RelTabRiga(rtab)
            rcella = New RelTabCella(rriga)
            rcella.Inserisci(GeoInterpretazione.SptVsNome(elenco(i)))
            rcella = New RelTabCella(rriga)
            ' OthaGoto78 stores a mean N60 and the other method a mean Nspt, so each is written
            ' with its own text routine.
            If elenco(i) = Geo.SptCorrelazioneVs.OthaGoto78 Then
                GeoInterpretazione.TestoN60(r.N(elenco(i)), opz.OpzioniSpt, rcella, orel.UMConvenzioni)
            Else
                GeoInterpretazione.TestoNspt(r.N(elenco(i)), opz.OpzioniSpt, rcella, orel.UMConvenzioni)
            End If
            rcella = New RelTabCella(rriga)
            ' The minimum, maximum and mean come from the per-test Vs indices stored in r.
            rcella.Inserisci(r.IndiciStatistici(elenco(i)).IndiciPosizione.Minimo, UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero)
            rcella = New RelTabCella(rriga)
            rcella.Inserisci(r.IndiciStatistici(elenco(i)).IndiciPosizione.Massimo, UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero)
            rcella = New RelTabCella(rriga)
            rcella.Inserisci(r.IndiciStatistici(elenco(i)).IndiciPosizione.MediaAritmetica, UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero)
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rcella = New RelTabCella(rriga)
                rcella.Inserisci(r.Caratteristico05(elenco(i)), UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero)
                rcella = New RelTabCella(rriga)
                rcella.Inserisci(r.Caratteristico95(elenco(i)), UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero)
            End If

        Next i

        ' A summary across methods is added only when more than one method is active.
        If elenco.Length > 1 Then

            rriga = New RelTabRiga(rtab)
            rcella = New RelTabCella(rriga)
            rcella.Inserisci("Valore medio (tra le correlazioni)")
            ' The label cell spans every column except the value columns at the end: 5 plus two
            ' values gives 7 with statistics, and 4 plus one value gives 5 without, matching the
            ' heading span.
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rcella.IntervalloColonne = 5
            Else
                rcella.IntervalloColonne = 4
            End If

            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rcella = New RelTabCella(rriga)
                ' Medio averages the methods' characteristic values. For example, 5% values of 180
                ' and 220 give 200.
                rcella.Inserisci(r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.Medio), UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero, New RelStileTes(False, True))
                rcella = New RelTabCella(rriga)
                rcella.Inserisci(r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.Medio), UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero, New RelStileTes(False, True))
            Else
                rcella = New RelTabCella(rriga)
                rcella.Inserisci(r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.Medio), UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero, New RelStileTes(False, True))
            End If

            rriga = New RelTabRiga(rtab)
            rcella = New RelTabCella(rriga)
            ' In this row, PiuSevero takes the lowest 5% value and the highest 95% value among the
            ' methods. Without statistics, it takes the lowest mean.
            rcella.Inserisci("Valore più cautelativo (tra le correlazioni)")
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rcella.IntervalloColonne = 5
            Else
                rcella.IntervalloColonne = 4
            End If

            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rcella = New RelTabCella(rriga)
                rcella.Inserisci(r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero, New RelStileTes(False, True))
                rcella = New RelTabCella(rriga)
                rcella.Inserisci(r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero, New RelStileTes(False, True))
            Else
                rcella = New RelTabCella(rriga)
                rcella.Inserisci(r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisGrandezza.Velocita, orel.UMSistema, otes.OpzioniNumero, New RelStileTes(False, True))
            End If
        End If

    End Sub

    ' *********************************************************************************
    '   ICloneable
    ' *********************************************************************************
    Private Function CloneObj() As Object Implements ICloneable.Clone
        ' The interface method forwards to the typed Clone.
        Return Clone()
    End Function
    Public Function Clone() As GeoIntSptVs
        ' A shallow copy reproduces the two flags and the deposit age.
        Return DirectCast(Me.MemberwiseClone(), GeoIntSptVs)
    End Function

    ' *********************************************************************************
    '   Override
    ' *********************************************************************************
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Compares only the two flags and the deposit age, which are all the stored fields.
        If obj Is Nothing Then Return False
        If Not (TypeOf obj Is GeoIntSptVs) Then Return False

        Dim m As GeoIntSptVs = DirectCast(obj, GeoIntSptVs)

        If Me.m_og78_a <> m.m_og78_a Then Return False
        If Me.m_og78_ed <> m.m_og78_ed Then Return False
        If Me.m_ym88_a <> m.m_ym88_a Then Return False

        Return True

    End Function
    Public Overloads Shared Operator =(ByVal a As GeoIntSptVs, ByVal b As GeoIntSptVs) As Boolean
        ' Two Nothing operands compare equal. A Nothing left operand with a non-Nothing right one
        ' gives False, and a Nothing right operand is handled by Equals.
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator
    Public Overloads Shared Operator <>(ByVal a As GeoIntSptVs, ByVal b As GeoIntSptVs) As Boolean
        Return Not (a = b)
    End Operator

    ' *********************************************************************************
    ' *********************************************************************************
    '   IXmlConvertibile
    ' *********************************************************************************
    Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        ' Writes an empty element carrying the version and the three fields as attributes in
        ' namespace ns_uri. The version is written first because ConvertiDaXml requires it as the
        ' first attribute.
        wrt.WriteStartElement("GeoIntSptVs", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        wrt.WriteAttributeString("og78_a", ns_uri, XmlConvert.ToString(Me.m_og78_a))
        wrt.WriteAttributeString("og78_ed", ns_uri, XmlConvert.ToString(Me.m_og78_ed))
        wrt.WriteAttributeString("ym88_a", ns_uri, XmlConvert.ToString(Me.m_ym88_a))
        wrt.WriteEndElement()

    End Sub

    Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml

        ' The reader must be on the GeoIntSptVs start element. Otherwise an exception naming the
        ' element actually found is thrown.
        If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntSptVs" Then
            Throw New ErrXmlConvNomeElementoException("GeoIntSptVs", rdr.LocalName)
        End If

        ' The version must be the first attribute and must equal 1.0. Any other position or value
        ' throws before any field changes.
        If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then
            Throw New ErrXmlConvAttributoMancanteException("GeoIntSptVs", "versione")
        End If
        If rdr.Value <> "1.0" Then
            Throw New ErrXmlConvVersioneException("GeoIntSptVs", rdr.Value)
        End If
        ' The remaining attributes are matched by local name in any order. Unknown names are
        ' ignored, versione included, and a missing attribute leaves its field unchanged.
        Do
            Select Case rdr.LocalName
            Case "og78_a"
                Me.m_og78_a = XmlConvert.ToBoolean(rdr.Value)
            Case "og78_ed"
                Me.m_og78_ed = XmlConvert.ToInt32(rdr.Value)
            Case "ym88_a"
                Me.m_ym88_a = XmlConvert.ToBoolean(rdr.Value)
            End Select
        Loop While rdr.MoveToNextAttribute()
        rdr.Skip()
    End Sub

    ''' <summary>
    ''' Builds the qualified element name, adding the prefix and a colon only when a prefix is
    ''' given. For example, prefix g gives g:GeoIntSptVs.
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        If String.IsNullOrEmpty(ns_prefix) Then Return "GeoIntSptVs"
        Return ns_prefix & ":GeoIntSptVs"
    End Function

    ' *********************************************************************************
    ' *********************************************************************************
    '   CLASSE Risultati
    ' *********************************************************************************
    ' *********************************************************************************
    <Serializable()> _
    Public NotInheritable Class Risultati
        Implements ICloneable, IXmlConvertibile

        ''' <summary>
        ''' Number of SPT tests that fell inside the stratum, set by the stratum-level CalcolaVs. It
        ''' stays 0 when no test did.
        ''' </summary>
        Private m_n As Integer
        ''' <summary>
        ''' One block per method: flag, mean corrected count (N60 or Nspt), Vs indices, and the 5%
        ''' and 95% characteristic values.
        ''' </summary>
        Private m_og78_a As Boolean
        Private m_og78_n As Double
        Private m_og78_ind As StatIndici
        Private m_og78_k05 As Double
        Private m_og78_k95 As Double
        Private m_ym88_a As Boolean
        Private m_ym88_n As Double
        Private m_ym88_ind As StatIndici
        Private m_ym88_k05 As Double
        Private m_ym88_k95 As Double

        Public Sub New()

            m_n = 0

            m_og78_a = False
            m_og78_n = 0.0#
            ' The indices start as new empty objects, never Nothing, so serialization and the
            ' cross-method helpers can read them even on a result with no tests.
            m_og78_ind = New StatIndici()
            m_og78_k05 = 0.0#
            m_og78_k95 = 0.0#

            m_ym88_a = False
            m_ym88_n = 0.0#
            m_ym88_ind = New StatIndici()
            m_ym88_k05 = 0.0#
            m_ym88_k95 = 0.0#

        End Sub
        ''' <summary>
        ''' Copy constructor. It copies the scalars and builds new StatIndici from the source's
        ''' indices. Passing Nothing throws when o.m_n is read.
        ''' </summary>
        Public Sub New(ByVal o As Risultati)

            Me.m_n = o.m_n

            Me.m_og78_a = o.m_og78_a
            Me.m_og78_n = o.m_og78_n
            Me.m_og78_ind = New StatIndici(o.m_og78_ind)
            Me.m_og78_k05 = o.m_og78_k05
            Me.m_og78_k95 = o.m_og78_k95

            Me.m_ym88_a = o.m_ym88_a
            Me.m_ym88_n = o.m_ym88_n
            Me.m_ym88_ind = New StatIndici(o.m_ym88_ind)
            Me.m_ym88_k05 = o.m_ym88_k05
            Me.m_ym88_k95 = o.m_ym88_k95

        End Sub

        Public Property Numerosita() As Integer
            Get
                Return m_n
            End Get
            Set(ByVal value As Integer)
                m_n = value
            End Set
        End Property

        Public Property OthaGoto78Attivo() As Boolean
            Get
                Return m_og78_a
            End Get
            Set(ByVal value As Boolean)
                m_og78_a = value
            End Set
        End Property
        Public Property OthaGoto78N() As Double
            Get
                Return m_og78_n
            End Get
            Set(ByVal value As Double)
                m_og78_n = value
            End Set
        End Property
        Public Property OthaGoto78IndiciStatistici() As StatIndici
            Get
                Return m_og78_ind
            End Get
            Set(ByVal value As StatIndici)
                m_og78_ind = value
            End Set
        End Property
        Public Property OthaGoto78Caratteristico05() As Double
            Get
                Return m_og78_k05
            End Get
            Set(ByVal value As Double)
                m_og78_k05 = value
            End Set
        End Property
        Public Property OthaGoto78Caratteristico95() As Double
            Get
                Return m_og78_k95
            End Get
            Set(ByVal value As Double)
                m_og78_k95 = value
            End Set
        End Property

        Public Property YoshidaMotonori88Attivo() As Boolean
            Get
                Return m_ym88_a
            End Get
            Set(ByVal value As Boolean)
                m_ym88_a = value
            End Set
        End Property
        Public Property YoshidaMotonori88N() As Double
            Get
                Return m_ym88_n
            End Get
            Set(ByVal value As Double)
                m_ym88_n = value
            End Set
        End Property
        Public Property YoshidaMotonori88IndiciStatistici() As StatIndici
            Get
                Return m_ym88_ind
            End Get
            Set(ByVal value As StatIndici)
                m_ym88_ind = value
            End Set
        End Property
        Public Property YoshidaMotonori88Caratteristico05() As Double
            Get
                Return m_ym88_k05
            End Get
            Set(ByVal value As Double)
                m_ym88_k05 = value
            End Set
        End Property
        Public Property YoshidaMotonori88Caratteristico95() As Double
            Get
                Return m_ym88_k95
            End Get
            Set(ByVal value As Double)
                m_ym88_k95 = value
            End Set
        End Property

        ''' <summary>
        ''' Reads this result's own flags, which the stratum calculation copied from the settings at
        ''' calculation time.
        ''' </summary>
        Public Function Attivo(ByVal m As Geo.SptCorrelazioneVs) As Boolean
            Select Case m
            Case Geo.SptCorrelazioneVs.OthaGoto78
                Return m_og78_a
            Case Geo.SptCorrelazioneVs.YoshidaMotonori88
                Return m_ym88_a
            Case Else
                Return False
            End Select
        End Function
        Public Function ElencoMetodiAttivi() As Geo.SptCorrelazioneVs()
            Dim elenco As List(Of Geo.SptCorrelazioneVs) = New List(Of Geo.SptCorrelazioneVs)

            If m_og78_a Then
                elenco.Add(Geo.SptCorrelazioneVs.OthaGoto78)
            End If

            If m_ym88_a Then
                elenco.Add(Geo.SptCorrelazioneVs.YoshidaMotonori88)
            End If

            Return elenco.ToArray()

        End Function

        ''' <summary>
        ''' Mean count stored per method: N60 for OthaGoto78 and Nspt for YoshidaMotonori88. Any
        ''' other value gives 0.
        ''' </summary>
        Public Function N(ByVal m As Geo.SptCorrelazioneVs) As Double
            Select Case m
            Case Geo.SptCorrelazioneVs.OthaGoto78
                Return m_og78_n
            Case Geo.SptCorrelazioneVs.YoshidaMotonori88
                Return m_ym88_n
            Case Else
                Return 0
            End Select
        End Function
        ''' <summary>
        ''' Returns Nothing for an unhandled value, whereas the numeric accessors return 0.
        ''' </summary>
        Public Function IndiciStatistici(ByVal m As Geo.SptCorrelazioneVs) As StatIndici
            Select Case m
            Case Geo.SptCorrelazioneVs.OthaGoto78
                Return m_og78_ind
            Case Geo.SptCorrelazioneVs.YoshidaMotonori88
                Return m_ym88_ind
            Case Else
                Return Nothing
            End Select
        End Function
        Public Function Caratteristico05(ByVal m As Geo.SptCorrelazioneVs) As Double
            Select Case m
            Case Geo.SptCorrelazioneVs.OthaGoto78
                Return m_og78_k05
            Case Geo.SptCorrelazioneVs.YoshidaMotonori88
                Return m_ym88_k05
            Case Else
                Return 0
            End Select
        End Function
        Public Function Caratteristico95(ByVal m As Geo.SptCorrelazioneVs) As Double
            Select Case m
            Case Geo.SptCorrelazioneVs.OthaGoto78
                Return m_og78_k95
            Case Geo.SptCorrelazioneVs.YoshidaMotonori88
                Return m_ym88_k95
            Case Else
                Return 0
            End Select
        End Function
        ''' <summary>
        ''' Choice across methods for the 5% value: PiuSevero gives the minimum and Medio the
        ''' average. Any other choice returns 0.
        ''' </summary>
        Public Function Caratteristico05(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            Select Case msv
            Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                Return Caratteristico05Min()
            Case GeoInterpretazione.MetodoSceltaValore.Medio
                Return Caratteristico05Med()
            Case Else
                Return 0.0#
            End Select
        End Function
        ''' <summary>
        ''' For the 95% value, PiuSevero gives the maximum instead of the minimum.
        ''' </summary>
        Public Function Caratteristico95(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            Select Case msv
            Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                Return Caratteristico95Max()
            Case GeoInterpretazione.MetodoSceltaValore.Medio
                Return Caratteristico95Med()
            Case Else
                Return 0.0#
            End Select
        End Function
        ''' <summary>
        ''' Applies the same choice to each method's mean Vs, with PiuSevero taking the lowest mean.
        ''' </summary>
        Public Function MediaAritmetica(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            Select Case msv
            Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                Return MediaAritmeticaMin()
            Case GeoInterpretazione.MetodoSceltaValore.Medio
                Return MediaAritmeticaMed()
            Case Else
                Return 0.0#
            End Select
        End Function

        ''' <summary>
        ''' Minimum of the 5% values over active methods. The nullable starts empty, so the first
        ''' value is taken without a sentinel, and the result is 0 when no method is active. The
        ''' Attivo check always passes because the list already holds only active methods. For
        ''' example, 150 and 170 give 150.
        ''' </summary>
        Private Function Caratteristico05Min() As Double
            Dim elenco() As Geo.SptCorrelazioneVs, min As Double? = Nothing
            elenco = ElencoMetodiAttivi()
            For i As Integer = 0 To elenco.Length - 1
                If Not Attivo(elenco(i)) Then Continue For
                If min Is Nothing Then
                    min = Caratteristico05(elenco(i))
                Else
                    min = Math.Min(min.Value, Caratteristico05(elenco(i)))
                End If
            Next i
            If min Is Nothing Then Return 0.0#
            Return min.Value
        End Function
        ''' <summary>
        ''' Sum divided by the number of active methods. For example, 150 and 170 give 160. An empty
        ''' list returns 0 before any division.
        ''' </summary>
        Private Function Caratteristico05Med() As Double
            Dim sum As Double = 0.0#, elenco() As Geo.SptCorrelazioneVs
            elenco = ElencoMetodiAttivi()
            For i As Integer = 0 To elenco.Length - 1
                If Not Attivo(elenco(i)) Then Continue For
                sum += Caratteristico05(elenco(i))
            Next i
            If elenco.Length <= 0 Then Return 0.0#
            Return sum / elenco.Length
        End Function
        ''' <summary>
        ''' Maximum of the 95% values. For example, 260 and 240 give 260, and no active method gives
        ''' 0.
        ''' </summary>
        Private Function Caratteristico95Max() As Double
            Dim elenco() As Geo.SptCorrelazioneVs, max As Double? = Nothing
            elenco = ElencoMetodiAttivi()
            For i As Integer = 0 To elenco.Length - 1
                If Not Attivo(elenco(i)) Then Continue For
                If max Is Nothing Then
                    max = Caratteristico95(elenco(i))
                Else
                    max = Math.Max(max.Value, Caratteristico95(elenco(i)))
                End If
            Next i
            If max Is Nothing Then Return 0.0#
            Return max.Value
        End Function
        ''' <summary>
        ''' Average of the 95% values, computed like the 5% average.
        ''' </summary>
        Private Function Caratteristico95Med() As Double
            Dim sum As Double = 0.0#, elenco() As Geo.SptCorrelazioneVs
            elenco = ElencoMetodiAttivi()
            For i As Integer = 0 To elenco.Length - 1
                If Not Attivo(elenco(i)) Then Continue For
                sum += Caratteristico95(elenco(i))
            Next i
            If elenco.Length <= 0 Then Return 0.0#
            Return sum / elenco.Length
        End Function
        ''' <summary>
        ''' Lowest of the per-method mean Vs values. It reads the indices of each active method, and
        ''' those are never Nothing for the two handled values.
        ''' </summary>
        Private Function MediaAritmeticaMin() As Double
            Dim elenco() As Geo.SptCorrelazioneVs
            Dim min As Double? = Nothing
            elenco = ElencoMetodiAttivi()
            For i As Integer = 0 To elenco.Length - 1
                If Not Attivo(elenco(i)) Then Continue For
                If min Is Nothing Then
                    min = IndiciStatistici(elenco(i)).IndiciPosizione.MediaAritmetica
                Else
                    min = Math.Min(min.Value, IndiciStatistici(elenco(i)).IndiciPosizione.MediaAritmetica)
                End If
            Next i
            If min Is Nothing Then Return 0.0#
            Return min.Value
        End Function
        ''' <summary>
        ''' Average of the per-method mean Vs values. For example, 200 and 240 give 220, and with no
        ''' active method it returns 0.
        ''' </summary>
        Private Function MediaAritmeticaMed() As Double
            Dim sum As Double = 0.0#, elenco() As Geo.SptCorrelazioneVs
            elenco = ElencoMetodiAttivi()
            For i As Integer = 0 To elenco.Length - 1
                If Not Attivo(elenco(i)) Then Continue For
                sum += IndiciStatistici(elenco(i)).IndiciPosizione.MediaAritmetica
            Next i
            If elenco.Length <= 0 Then Return 0.0#
            Return sum / elenco.Length
        End Function

        ' *********************************************************************************
        ' *********************************************************************************
        '   ICloneable
        ' *********************************************************************************
        Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
            Return Clone()
        End Function
        ''' <summary>
        ''' MemberwiseClone copies the scalar fields. Both StatIndici are then replaced with new
        ''' instances built from the originals, so the clone holds its own index objects.
        ''' </summary>
        Public Function Clone() As Risultati
            Dim r As Risultati

            r = DirectCast(Me.MemberwiseClone(), Risultati)
            r.m_og78_ind = New StatIndici(m_og78_ind)
            r.m_ym88_ind = New StatIndici(m_ym88_ind)

            Return r

        End Function
        ' *********************************************************************************
        '   Override
        ' *********************************************************************************
        Public Overrides Function Equals(ByVal obj As System.Object) As Boolean
            ' Compares every field. The indices go through Object.Equals, which handles Nothing on
            ' either side. Doubles are compared exactly, so values that differ only in the last
            ' bits are unequal.
            If obj Is Nothing Then Return False
            If Not (TypeOf obj Is Risultati) Then Return False

            Dim m As Risultati
            m = DirectCast(obj, Risultati)
            If Me.m_n <> m.m_n Then Return False

            If Me.m_og78_a <> m.m_og78_a Then Return False
            If Me.m_og78_n <> m.m_og78_n Then Return False
            If Not Object.Equals(m_og78_ind, m.m_og78_ind) Then Return False
            If Me.m_og78_k05 <> m.m_og78_k05 Then Return False
            If Me.m_og78_k95 <> m.m_og78_k95 Then Return False

            If Me.m_ym88_a <> m.m_ym88_a Then Return False
            If Me.m_ym88_n <> m.m_ym88_n Then Return False
            If Not Object.Equals(m_ym88_ind, m.m_ym88_ind) Then Return False
            If Me.m_ym88_k05 <> m.m_ym88_k05 Then Return False
            If Me.m_ym88_k95 <> m.m_ym88_k95 Then Return False

            Return True

        End Function

        Public Overloads Shared Operator =(ByVal a As Risultati, ByVal b As Risultati) As Boolean
            ' A Nothing left operand equals only Nothing. Otherwise Equals decides.
            If a Is Nothing Then Return b Is Nothing
            Return a.Equals(b)
        End Operator
        Public Overloads Shared Operator <>(ByVal a As Risultati, ByVal b As Risultati) As Boolean
            Return Not (a = b)
        End Operator

        ' *********************************************************************************
        ' ***                                                                           ***
        ' ***                       IXmlConvertibile                                    ***
        ' ***                                                                           ***
        ' *********************************************************************************
        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml

            ' Scalars are written as attributes with the version first. The two StatIndici follow
            ' as child elements, OthaGoto78 first, and ConvertiDaXml assigns them by this
            ' position, not by name.
            wrt.WriteStartElement("GeoIntSptVs.Risultati", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")

            wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(m_n))

            wrt.WriteAttributeString("og78_a", ns_uri, XmlConvert.ToString(m_og78_a))
            wrt.WriteAttributeString("og78_n", ns_uri, XmlConvert.ToString(m_og78_n))
            wrt.WriteAttributeString("og78_k05", ns_uri, XmlConvert.ToString(m_og78_k05))
            wrt.WriteAttributeString("og78_k95", ns_uri, XmlConvert.ToString(m_og78_k95))

            wrt.WriteAttributeString("ym88_a", ns_uri, XmlConvert.ToString(m_ym88_a))
            wrt.WriteAttributeString("ym88_n", ns_uri, XmlConvert.ToString(m_ym88_n))
            wrt.WriteAttributeString("ym88_k05", ns_uri, XmlConvert.ToString(m_ym88_k05))
            wrt.WriteAttributeString("ym88_k95", ns_uri, XmlConvert.ToString(m_ym88_k95))

            m_og78_ind.ConvertiInXml(wrt, ns_uri)
            m_ym88_ind.ConvertiInXml(wrt, ns_uri)

            wrt.WriteEndElement()

        End Sub

        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml

            Dim rdr_level As Integer

            ' The same element-name and version checks as the settings class, with this element's
            ' name.
            If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntSptVs.Risultati" Then
                Throw New ErrXmlConvNomeElementoException("GeoIntSptVs.Risultati", rdr.LocalName)
            End If

            If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then
                Throw New ErrXmlConvAttributoMancanteException("GeoIntSptVs.Risultati", "versione")
            End If
            If rdr.Value <> "1.0" Then
                Throw New ErrXmlConvVersioneException("GeoIntSptVs.Risultati", rdr.Value)
            End If
            ' Attributes are matched by name. Unknown ones are ignored and missing ones keep their
            ' current values.
            Do
                Select Case rdr.LocalName
                Case "n"
                    m_n = XmlConvert.ToInt32(rdr.Value)

                Case "og78_a"
                    m_og78_a = XmlConvert.ToBoolean(rdr.Value)
                Case "og78_n"
                    m_og78_n = XmlConvert.ToDouble(rdr.Value)
                Case "og78_k05"
                    m_og78_k05 = XmlConvert.ToDouble(rdr.Value)
                Case "og78_k95"
                    m_og78_k95 = XmlConvert.ToDouble(rdr.Value)

                Case "ym88_a"
                    m_ym88_a = XmlConvert.ToBoolean(rdr.Value)
                Case "ym88_n"
                    m_ym88_n = XmlConvert.ToDouble(rdr.Value)
                Case "ym88_k05"
                    m_ym88_k05 = XmlConvert.ToDouble(rdr.Value)
                Case "ym88_k95"
                    m_ym88_k95 = XmlConvert.ToDouble(rdr.Value)

                End Select
            Loop While rdr.MoveToNextAttribute()
            ' Goes back from the attributes to the element itself, so its depth can serve as the
            ' reference for finding the end of its content.
            rdr.MoveToElement()
            rdr_level = rdr.Depth

            ' Moves past the start tag. If the depth is not greater than the element's own, the
            ' element has no children and both indices keep their current values.
            rdr.Read()
            If rdr.Depth <= rdr_level Then Return

            ' Skips text, whitespace and other non-element nodes until the first child element,
            ' which is read into the OthaGoto78 indices. Reaching the element's end first makes
            ' the method return early.
            Do
                If rdr.NodeType = XmlNodeType.Element Then
                    m_og78_ind.ConvertiDaXml(rdr, ns_uri)
                    Exit Do
                End If
                rdr.Read()
                If rdr.Depth <= rdr_level Then Return
            Loop
            ' The next child element is read into the YoshidaMotonori88 indices, with the same
            ' early return when the element ends first.
            Do
                If rdr.NodeType = XmlNodeType.Element Then
                    m_ym88_ind.ConvertiDaXml(rdr, ns_uri)
                    Exit Do
                End If
                rdr.Read()
                If rdr.Depth <= rdr_level Then Return
            Loop
            ' The depth saved earlier goes to XmlConv.XmlEsciDaElemento once both children have
            ' been handled.
            XmlConv.XmlEsciDaElemento(rdr, rdr_level)

        End Sub

        ''' <summary>
        ''' Same rule as the outer class: the prefix and a colon are added only when a prefix is
        ''' given, for example g:GeoIntSptVs.Risultati.
        ''' </summary>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            If String.IsNullOrEmpty(ns_prefix) Then Return "GeoIntSptVs.Risultati"
            Return ns_prefix & ":GeoIntSptVs.Risultati"
        End Function

    End Class

End Class

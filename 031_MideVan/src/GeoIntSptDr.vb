' Holds five on/off switches, one per SPT correlation for relative density (Gibbs-Holtz 1957,
' Meyerhof 1957, Bazaraa 1967, Skempton 1986, Cubrinowski-Ishiara 1998), and applies the active
' ones to a single test, a range of tests or the tests that fall inside one stratum. The stratum
' calculation finds the test indices between the stratum's top and bottom depths. For each active
' correlation it gathers statistics of the N values and of relative density through
' GeoInterpretazione, then derives characteristic 5% and 95% values and stores everything in the
' nested Risultati class. The report methods write this object's active correlations into a
' RelETabella, always in the fixed order that ElencoMetodiAttivi returns. Both classes write their
' state as XML attributes with a "versione" of "1.0", and the readers require that attribute
' first.
Imports System.Drawing
Imports System.Xml

''' <summary>
''' Opzioni per interpretazione della densità relativa tramite prove SPT.
''' </summary>
<Serializable> _
Public NotInheritable Class GeoIntSptDr
    Implements ICloneable
    Implements IXmlConvertibile

    '
    ' Campi privati
    '
    Private m_gh57_a As Boolean
    ''' <summary>
    ''' These five flags, starting with the Gibbs-Holtz one above, are the whole state of the class.
    ''' Equals, Clone, the XML methods and every count or list method read exactly these five
    ''' fields, so a new correlation needs a field here and a matching branch in each of those
    ''' methods.
    ''' </summary>
    Private m_my57_a As Boolean
    Private m_bz67_a As Boolean
    Private m_sk86_a As Boolean
    Private m_ci98_a As Boolean

    '
    ' Costruttori
    '

    ''' <summary>
    ''' Crea opzioni per interpretazione della densità relativa tramite prove SPT.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' A new instance starts with the default selection, so NumeroMetodiAttivi returns 4
        ' straight after construction, with Bazaraa the only correlation switched off.
        ImpostaPredefinito()
    End Sub

    '
    ' Proprieta'
    '

    ''' <summary>
    ''' Attiva/disattiva la correlazione A. Gibbs e W. G. Holtz (1957).
    ''' </summary>
    Public Property GibbsHoltz57Attivo() As Boolean
        Get
            ' The getter returns the field by assigning to the property name. Changing a flag only
            ' affects later calculations and reports. A Risultati already produced keeps the flags
            ' it copied when it was computed.
            GibbsHoltz57Attivo = m_gh57_a
        End Get
        Set(ByVal value As Boolean)
            m_gh57_a = value
        End Set
    End Property

    ''' <summary>
    ''' Attiva/disattiva la correlazione G. G. Meyerhof (1957).
    ''' </summary>
    Public Property Meyerhof57Attivo() As Boolean
        Get
            Meyerhof57Attivo = m_my57_a
        End Get
        Set(ByVal value As Boolean)
            m_my57_a = value
        End Set
    End Property

    ''' <summary>
    ''' Attiva/disattiva la correlazione S. Bazaraa (1967).
    ''' </summary>
    Public Property Bazaraa67Attivo() As Boolean
        Get
            Bazaraa67Attivo = m_bz67_a
        End Get
        Set(ByVal value As Boolean)
            m_bz67_a = value
        End Set
    End Property

    ''' <summary>
    ''' Attiva/disattiva la correlazione A. W. Skempton (1986).
    ''' </summary>
    Public Property Skempton86Attivo() As Boolean
        Get
            Skempton86Attivo = m_sk86_a
        End Get
        Set(ByVal value As Boolean)
            m_sk86_a = value
        End Set
    End Property

    ''' <summary>
    ''' Attiva/disattiva la correlazione T. Cubrinovsky e H. Ishiara (1998).
    ''' </summary>
    Public Property CubrinowskiIshiara98Attivo() As Boolean
        Get
            CubrinowskiIshiara98Attivo = m_ci98_a
        End Get
        Set(ByVal value As Boolean)
            m_ci98_a = value
        End Set
    End Property

    '
    ' Funzioni pubbliche
    '

    ''' <summary>
    ''' Imposta le opzioni di default.
    ''' </summary>
    Public Sub ImpostaPredefinito()
        ' Default selection: four correlations on and Bazaraa 1967 off. The parameterless
        ' constructor and the coarse-grained branch of the overload below both land here.
        m_gh57_a = True
        m_my57_a = True
        m_bz67_a = False
        m_sk86_a = True
        m_ci98_a = True
    End Sub

    ''' <summary>
    ''' Imposta le opzioni di default, correggendole eventualmente in base alla categoria di terreno.
    ''' </summary>
    Public Sub ImpostaPredefinito(ByVal cter As GeoClasseTerreno)
        ' Only coarse-grained soil keeps the defaults. Any other category switches every
        ' correlation off, so for such a stratum CalcolaDr stores no statistics and the report
        ' methods write no correlation rows or columns. cter is dereferenced without a Nothing
        ' check.
        If cter.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
            ImpostaPredefinito()
        Else
            AttivaTutti(False)
        End If
    End Sub

    ''' <summary>
    ''' Attiva o disattiva tutte le correlazioni.
    ''' </summary>
    Public Sub AttivaTutti(ByVal at As Boolean)
        ' Sets all five flags to the same value, e.g. AttivaTutti(True) makes NumeroMetodiAttivi
        ' return 5 and ElencoMetodiAttivi return all five correlations in their fixed order.
        m_gh57_a = at
        m_my57_a = at
        m_bz67_a = at
        m_sk86_a = at
        m_ci98_a = at
    End Sub

    ''' <summary>
    ''' Indica se una correlazione è attiva.
    ''' </summary>
    Public Function Attivo(ByVal m As Geo.SptCorrelazioneDr) As Boolean
        ' Maps a correlation to its flag. Any enum value outside the five handled here reads as
        ' inactive instead of raising an error.
        Select Case m
            Case Geo.SptCorrelazioneDr.GibbsHoltz57
                Return m_gh57_a
            Case Geo.SptCorrelazioneDr.Meyerhof57
                Return m_my57_a
            Case Geo.SptCorrelazioneDr.Bazaraa67
                Return m_bz67_a
            Case Geo.SptCorrelazioneDr.Skempton86
                Return m_sk86_a
            Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98
                Return m_ci98_a
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Attiva o disattiva una correlazione.
    ''' </summary>
    Public Sub Attiva(ByVal m As Geo.SptCorrelazioneDr, ByVal at As Boolean)
        ' A value outside the five correlations matches no case and leaves every flag unchanged,
        ' with no error raised.
        Select Case m
            Case Geo.SptCorrelazioneDr.GibbsHoltz57
                m_gh57_a = at
            Case Geo.SptCorrelazioneDr.Meyerhof57
                m_my57_a = at
            Case Geo.SptCorrelazioneDr.Bazaraa67
                m_bz67_a = at
            Case Geo.SptCorrelazioneDr.Skempton86
                m_sk86_a = at
            Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98
                m_ci98_a = at
        End Select
    End Sub

    ''' <summary>
    ''' Restutisce il numero delle correlazioni attive.
    ''' </summary>
    Public Function NumeroMetodiAttivi() As Integer
        ' Counts the set flags. The result always equals ElencoMetodiAttivi().Length because both
        ' check the same five fields.
        Dim n As Integer = 0
        If m_gh57_a Then n += 1
        If m_my57_a Then n += 1
        If m_bz67_a Then n += 1
        If m_sk86_a Then n += 1
        If m_ci98_a Then n += 1
        Return n
    End Function

    ''' <summary>
    ''' Restutisce l'elenco delle correlazioni attive.
    ''' </summary>
    Public Function ElencoMetodiAttivi() As Geo.SptCorrelazioneDr()
        ' The order is fixed by the code, not by the order in which correlations were switched on.
        ' With only Skempton and Meyerhof active the result is {Meyerhof57, Skempton86}. Table
        ' columns, captions, method descriptions and summary rows all follow this order.
        Dim mtl As New List(Of Geo.SptCorrelazioneDr)
        If m_gh57_a Then mtl.Add(Geo.SptCorrelazioneDr.GibbsHoltz57)
        If m_my57_a Then mtl.Add(Geo.SptCorrelazioneDr.Meyerhof57)
        If m_bz67_a Then mtl.Add(Geo.SptCorrelazioneDr.Bazaraa67)
        If m_sk86_a Then mtl.Add(Geo.SptCorrelazioneDr.Skempton86)
        If m_ci98_a Then mtl.Add(Geo.SptCorrelazioneDr.CubrinowskiIshiara98)
        Return mtl.ToArray()
    End Function

    ''' <summary>
    ''' Calcola la densità relativa per una prova SPT.
    ''' </summary>
    ''' <param name="str">
    ''' Dati stratigrafici.
    ''' </param>
    ''' <param name="spt">
    ''' La prova SPT da elaborare.
    ''' </param>
    ''' <param name="ispt">
    ''' Indice della prova nell'ambito della serie.
    ''' </param>
    ''' <param name="met">
    ''' La correlazione da applicare.
    ''' </param>
    ''' <param name="opz">
    ''' Opzioni di interpretazione.
    ''' </param>
    Public Function CalcolaDr(ByVal str As IGeoSondaggioVerticale,
                              ByVal spt As IGeoProvaSPT,
                              ByVal ispt As Integer,
                              ByVal met As Geo.SptCorrelazioneDr,
                              ByVal opz As GeoInterpretazione.OpzCalcoloSpt) As Double

        ' All three N variants are computed for every call, although each correlation reads only
        ' one of them. Gibbs-Holtz, Meyerhof and Bazaraa take Nspt, Skempton takes (N1)60 and
        ' Cubrinowski-Ishiara takes N78. This single-test overload does not check the activation
        ' flags, so it computes whichever correlation met names.
        Dim nspt, n60, n78 As Double
        Dim t As GeoTerreno

        ' Prepara
        nspt = GeoInterpretazione.CalcolaNspt(str, spt, ispt, opz)
        n60 = GeoInterpretazione.CalcolaN160(str, spt, ispt, opz)
        n78 = GeoInterpretazione.CalcolaN78(str, spt, ispt, opz)

        ' Calcola
        Select Case met
            Case Geo.SptCorrelazioneDr.GibbsHoltz57
                ' The three Nspt-based correlations also take the stress str.TensSigma1v at the
                ' test depth spt(ispt). The detailed table prints the same value in its σ'v0
                ' column.
                CalcolaDr = GeoInterpretazione.SptDrGibbsHoltz57(nspt, str.TensSigma1v(spt(ispt)))

            Case Geo.SptCorrelazioneDr.Meyerhof57
                CalcolaDr = GeoInterpretazione.SptDrMeyerhof57(nspt, str.TensSigma1v(spt(ispt)))

            Case Geo.SptCorrelazioneDr.Bazaraa67
                CalcolaDr = GeoInterpretazione.SptDrBazaraa67(nspt, str.TensSigma1v(spt(ispt)))

            Case Geo.SptCorrelazioneDr.Skempton86
                ' Skempton depends only on (N1)60 and receives no stress value.
                CalcolaDr = GeoInterpretazione.SptDrSkempton86(n60)

            Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98
                ' The layer is looked up at the test's own depth. If Geo.StratoQuota finds no
                ' layer there, D50 stays 0 and the correlation is still evaluated with that value.
                t = Geo.StratoQuota(str, spt(ispt))
                Dim d50 As Double = 0.0R
                If t IsNot Nothing Then
                    d50 = t.D50
                End If
                CalcolaDr = GeoInterpretazione.SptDrCubrinowskiIshiara98(n78, str.TensSigma1v(spt(ispt)), d50)

            Case Else
                ' An unrecognised correlation gives a relative density of 0, not an exception.
                CalcolaDr = 0R
        End Select
    End Function

    ''' <summary>
    ''' Calcola la densità relativa per una serie di prove SPT.
    ''' </summary>
    ''' <param name="str">
    ''' Dati stratigrafici.
    ''' </param>
    ''' <param name="spt">
    ''' Dati della serie SPT.
    ''' </param>
    ''' <param name="i0_spt">
    ''' Indice della prima prova SPT da elaborare.
    ''' </param>
    ''' <param name="i1_spt">
    ''' Indice dell'ultima prova SPT da elaborare.
    ''' </param>
    ''' <param name="met">
    ''' La correlazione da applicare.
    ''' </param>
    ''' <param name="opz">
    ''' Opzioni di interpretazione.
    ''' </param>
    Public Function CalcolaDr(ByVal str As IGeoSondaggioVerticale,
                              ByVal spt As IGeoProvaSPT, ByVal i0_spt As Integer, ByVal i1_spt As Integer,
                              ByVal met As Geo.SptCorrelazioneDr,
                              ByVal opz As GeoInterpretazione.OpzCalcoloSpt) As Double()

        Dim dr() As Double

        ' The range is inclusive at both ends, so an inverted range gives an empty array. The
        ' indices are not checked against the number of tests in spt.
        If i1_spt < i0_spt Then Return New Double() {}

        ' VB ReDim takes the upper bound, so the array holds i1_spt - i0_spt + 1 items. For i0_spt
        ' = 3 and i1_spt = 5, dr(0), dr(1) and dr(2) receive tests 3, 4 and 5.
        ReDim dr(i1_spt - i0_spt)

        For i As Integer = i0_spt To i1_spt
            dr(i - i0_spt) = CalcolaDr(str, spt, i, met, opz)
        Next

        Return dr
    End Function

    ''' <summary>
    ''' Calcola la densità relativa per un elemento stratigrafico.
    ''' </summary>
    ''' <param name="str">
    ''' Dati stratigrafici.
    ''' </param>
    ''' <param name="ist">
    ''' Indice dello strato nell'ambito dei dati stratigrafici.
    ''' </param>
    ''' <param name="spt">
    ''' La prova SPT da correlare con lo strato.
    ''' </param>
    ''' <param name="opz">
    ''' Opzioni di calcolo.
    ''' </param>
    Public Function CalcolaDr(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer,
                              ByVal spt As IGeoProvaSPT,
                              ByVal opz As GeoInterpretazione.OpzCalcolo) As GeoIntSptDr.Risultati
        ' Stratum-level calculation. It reads the stratum depths, finds the tests inside them,
        ' then fills one Risultati block per active correlation from this object's flags.
        Dim z0, z1 As Double
        Dim i0_spt, i1_spt As Integer
        Dim r As Risultati

        ' Preleva le quote del tratto interessato
        str.ZStratoInd(ist, z0, z1)

        ' Calcola
        r = New Risultati
        ' Both indices start at -1 so that the check below can tell when Geo.IndiciDatiQuote found
        ' no test inside the stratum depths.
        i0_spt = -1
        i1_spt = -1
        Geo.IndiciDatiQuote(spt, z0, z1, i0_spt, i1_spt)
        ' With no tests in range the result is a fresh Risultati: Numerosita 0, every correlation
        ' flag False and empty statistics. Report code then gets zeros from its aggregate
        ' functions.
        If i0_spt < 0 OrElse i1_spt < 0 OrElse i1_spt < i0_spt Then Return r
        ' Sample size is the inclusive index count, e.g. tests 2 to 6 give Numerosita = 5.
        r.Numerosita = i1_spt - i0_spt + 1

        ' GibbsHoltz57

        r.GibbsHoltz57Attivo = m_gh57_a
        ' Each correlation block follows the same three steps. First it takes statistics of the
        ' input N over the range and keeps only their mean as the block's N. Then it takes
        ' statistics of relative density computed test by test through a lambda. Finally it
        ' derives the 5% and 95% characteristic values for parameter Dr from those statistics, the
        ' statistics options and the stratum's soil class.
        If m_gh57_a Then
            Dim ngh57 As StatIndici
            Dim igh57 As StatIndici
            ' CalcolaNspt is passed as a delegate, and CalcolaIndiciStatistici evaluates it for
            ' each index from i0_spt to i1_spt. Of the resulting statistics only the arithmetic
            ' mean is kept.
            ngh57 = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt,
                                                               AddressOf GeoInterpretazione.CalcolaNspt,
                                                               i0_spt, i1_spt)
            r.GibbsHoltz57N = ngh57.IndiciPosizione.MediaAritmetica
            ' The lambda has the same shape as CalcolaNspt's parameters, so it fits the same
            ' statistics routine. For each test it turns Nspt and the stress at that test's depth
            ' into a Gibbs-Holtz relative density.
            igh57 = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt,
                                                               Function(fnc_str, fnc_spt, fnc_i, fnc_opz) GeoInterpretazione.SptDrGibbsHoltz57(GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz), fnc_str.TensSigma1v(fnc_spt(fnc_i))),
                                                               i0_spt, i1_spt)
            r.GibbsHoltz57IndiciStatistici = igh57
            ' The characteristic values start at 0 and are filled as output arguments. Whatever
            ' CalcolaValoriCaratteristici leaves in them is what gets stored.
            Dim c05gh57 As Double = 0.0R
            Dim c95gh57 As Double = 0.0R
            GeoInterpretazione.CalcolaValoriCaratteristici(r.GibbsHoltz57IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Dr, c05gh57, c95gh57)
            r.GibbsHoltz57Caratteristico05 = c05gh57
            r.GibbsHoltz57Caratteristico95 = c95gh57
        End If

        ' Meyerhof57

        r.Meyerhof57Attivo = m_my57_a
        ' Same steps as the Gibbs-Holtz block, with the Meyerhof correlation applied inside the
        ' lambda. The Nspt statistics are computed again here rather than shared with the block
        ' above.
        If m_my57_a Then
            Dim nmy57 As StatIndici
            Dim imy57 As StatIndici
            nmy57 = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt,
                                                               AddressOf GeoInterpretazione.CalcolaNspt,
                                                               i0_spt, i1_spt)
            r.Meyerhof57N = nmy57.IndiciPosizione.MediaAritmetica
            imy57 = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt,
                                                               Function(fnc_str, fnc_spt, fnc_i, fnc_opz) GeoInterpretazione.SptDrMeyerhof57(GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz), fnc_str.TensSigma1v(fnc_spt(fnc_i))),
                                                               i0_spt, i1_spt)
            r.Meyerhof57IndiciStatistici = imy57
            Dim c05my57 As Double = 0.0R
            Dim c95my57 As Double = 0.0R
            GeoInterpretazione.CalcolaValoriCaratteristici(r.Meyerhof57IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Dr, c05my57, c95my57)
            r.Meyerhof57Caratteristico05 = c05my57
            r.Meyerhof57Caratteristico95 = c95my57
        End If

        ' Bazaraa67

        r.Bazaraa67Attivo = m_bz67_a
        ' Same steps again for Bazaraa. With the default selection this flag is off, so the block
        ' runs only after the flag is switched on explicitly.
        If m_bz67_a Then
            Dim nbz67 As StatIndici
            Dim ibz67 As StatIndici
            nbz67 = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt,
                                                               AddressOf GeoInterpretazione.CalcolaNspt,
                                                               i0_spt, i1_spt)
            r.Bazaraa67N = nbz67.IndiciPosizione.MediaAritmetica
            ibz67 = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt,
                                                               Function(fnc_str, fnc_spt, fnc_i, fnc_opz) GeoInterpretazione.SptDrBazaraa67(GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz), fnc_str.TensSigma1v(fnc_spt(fnc_i))),
                                                               i0_spt, i1_spt)
            r.Bazaraa67IndiciStatistici = ibz67
            Dim c05bz67 As Double = 0.0R
            Dim c95bz67 As Double = 0.0R
            GeoInterpretazione.CalcolaValoriCaratteristici(r.Bazaraa67IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Dr, c05bz67, c95bz67)
            r.Bazaraa67Caratteristico05 = c05bz67
            r.Bazaraa67Caratteristico95 = c95bz67
        End If

        ' Skempton86

        r.Skempton86Attivo = m_sk86_a
        If m_sk86_a Then
            Dim nsk86 As StatIndici
            Dim isk86 As StatIndici
            ' Skempton works from (N1)60, so the N kept for this block is the mean of CalcolaN160,
            ' not of Nspt.
            nsk86 = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt,
                                                               AddressOf GeoInterpretazione.CalcolaN160,
                                                               i0_spt, i1_spt)
            r.Skempton86N = nsk86.IndiciPosizione.MediaAritmetica
            ' The relative density lambda uses only (N1)60. No stress value enters this
            ' correlation.
            isk86 = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt,
                                                               Function(fnc_str, fnc_spt, fnc_i, fnc_opz) GeoInterpretazione.SptDrSkempton86(GeoInterpretazione.CalcolaN160(fnc_str, fnc_spt, fnc_i, fnc_opz)),
                                                               i0_spt, i1_spt)
            r.Skempton86IndiciStatistici = isk86
            Dim c05sk86 As Double = 0.0R
            Dim c95sk86 As Double = 0.0R
            GeoInterpretazione.CalcolaValoriCaratteristici(r.Skempton86IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Dr, c05sk86, c95sk86)
            r.Skempton86Caratteristico05 = c05sk86
            r.Skempton86Caratteristico95 = c95sk86
        End If

        ' CubrinowskiIshiara98

        r.CubrinowskiIshiara98Attivo = m_ci98_a
        ' Cubrinowski-Ishiara works from N78, so the N kept for this block is the mean of
        ' CalcolaN78.
        If m_ci98_a Then
            Dim nci98 As StatIndici
            Dim ici98 As StatIndici
            nci98 = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt,
                                                               AddressOf GeoInterpretazione.CalcolaN78,
                                                               i0_spt, i1_spt)
            r.CubrinowskiIshiara98N = nci98.IndiciPosizione.MediaAritmetica
            ' D50 is read once from stratum ist and applied to every test in the range. The
            ' single-test overload and the detailed table instead look up the layer at each test's
            ' depth.
            Dim d50 As Double = str.StratoInd(ist).D50
            ici98 = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt,
                                                               Function(fnc_str, fnc_spt, fnc_i, fnc_opz) GeoInterpretazione.SptDrCubrinowskiIshiara98(GeoInterpretazione.CalcolaN78(fnc_str, fnc_spt, fnc_i, fnc_opz), fnc_str.TensSigma1v(fnc_spt(fnc_i)), d50),
                                                               i0_spt, i1_spt)
            r.CubrinowskiIshiara98IndiciStatistici = ici98
            Dim c05ci98 As Double = 0.0R
            Dim c95ci98 As Double = 0.0R
            GeoInterpretazione.CalcolaValoriCaratteristici(r.CubrinowskiIshiara98IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Dr, c05ci98, c95ci98)
            r.CubrinowskiIshiara98Caratteristico05 = c05ci98
            r.CubrinowskiIshiara98Caratteristico95 = c95ci98
        End If

        ' Blocks whose flag is off keep the constructor's zeros and empty statistics, with their
        ' flag False.
        Return r

    End Function

    ''' <summary>
    ''' Crea la tabella di calcolo delle prove SPT per un singolo strato.
    ''' </summary>
    ''' <param name="str">
    ''' Dati stratigrafici.
    ''' </param>
    ''' <param name="ist">
    ''' Indice dello strato nell'ambito dei dati stratigrafici.
    ''' </param>
    ''' <param name="spt">
    ''' Prova da elaborare.
    ''' </param>
    ''' <param name="opz">
    ''' Opzioni di calcolo.
    ''' </param>
    ''' <param name="orel">
    ''' Opzioni per la relazione.
    ''' </param>
    Public Sub TabellaDr(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer,
                         ByVal spt As IGeoProvaSPT,
                         ByVal opz As GeoInterpretazione.OpzCalcoloSpt,
                         ByVal orel As GeoInterpretazione.OpzRelazione)
        ' Public entry for the detailed per-test table of one stratum. It resolves the stratum's
        ' test range the same way CalcolaDr does.
        Dim z0, z1 As Double
        Dim i0_spt, i1_spt As Integer

        ' Preleva le quote del tratto interessato
        str.ZStratoInd(ist, z0, z1)

        ' Calcola
        i0_spt = -1
        i1_spt = -1
        Geo.IndiciDatiQuote(spt, z0, z1, i0_spt, i1_spt)
        ' When no test lies inside the stratum, nothing at all is written to the report, not even
        ' the table title.
        If i0_spt < 0 OrElse i1_spt < 0 OrElse i1_spt < i0_spt Then Exit Sub
        ' Delegates to the private overload, which works on explicit indices.
        TabellaDr(str, spt, i0_spt, i1_spt, opz, orel)

    End Sub

    ''' <summary>
    ''' Crea nella relazione una descrizione dei metodi di calcolo.
    ''' </summary>
    ''' <param name="opz">
    ''' Opzioni di calcolo.
    ''' </param>
    ''' <param name="orel">
    ''' Opzioni per la relazione.
    ''' </param>
    Public Sub RelazioneMetodiDr(ByVal opz As GeoInterpretazione.OpzCalcolo,
                                 ByVal orel As GeoInterpretazione.OpzRelazione)
        Dim mll() As Geo.SptCorrelazioneDr
        Dim rpar As RelEParagrafo

        ' One paragraph per active correlation, in the fixed list order. The name is written in
        ' the RelStileTes(True, False) style and followed by a line break. SptDrDescrizione then
        ' adds its text to the same paragraph. With no correlation active nothing is written.
        mll = ElencoMetodiAttivi()
        For f As Integer = 0 To mll.Length - 1
            rpar = New RelEParagrafo(orel.Relazione)
            rpar.Inserisci(GeoInterpretazione.SptDrNome(mll(f)), New RelStileTes(True, False))
            rpar.ACapo()
            GeoInterpretazione.SptDrDescrizione(mll(f), rpar)
        Next
    End Sub

    ''' <summary>
    ''' Crea nella relazione una tabella riportante il calcolo della densità relativa.
    ''' </summary>
    ''' <param name="str">
    ''' Dati stratigrafici.
    ''' </param>
    ''' <param name="spt">
    ''' Prova da elaborare.
    ''' </param>
    ''' <param name="opz">
    ''' Opzioni per il calcolo.
    ''' </param>
    ''' <param name="orel">
    ''' Opzioni per la relazione.
    ''' </param>
    Public Sub RelazioneCalcoloDr(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer,
                                  ByVal spt As IGeoProvaSPT,
                                  ByVal opz As GeoInterpretazione.OpzCalcolo,
                                  ByVal r As Risultati,
                                  ByVal orel As GeoInterpretazione.OpzRelazione)

        ' Builds the stratum summary table from an already computed Risultati. A title cell comes
        ' first, then the column titles, then one row per active correlation.
        Dim uopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim rtab As New RelETabella(orel.Relazione)
        Dim rtb_rg As RelTabRiga
        Dim rtb_cl As RelTabCella

        ' Inserisce il riquadro principale
        rtb_rg = New RelTabRiga(rtab)
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray
        rtb_cl.Inserisci("Prova SPT (Standard Penetration Test) - ")
        rtb_cl.Inserisci("Correlazioni N - D")
        rtb_cl.Inserisci("R", RelStileTes.RelPosTesto.Pedice)
        rtb_cl.Inserisci(" [%]")
        ' The statistics situation controls the layout. When it is defined, the title gets a
        ' sample-size line and the table gains two characteristic columns.
        If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
            rtb_cl.ACapo()
            rtb_cl.Inserisci(String.Format("Numerosità campionaria = {0} ", r.Numerosita))
            ' The sample counts as large when the approach is set to Numeroso, or when it is
            ' Indefinito and Numerosita is strictly above the threshold. With a threshold of 10,
            ' 11 tests are large and 10 are small. Any other approach gives small.
            If opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Numeroso OrElse
               (opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Indefinito AndAlso
                r.Numerosita > opz.OpzioniStatistica.ApproccioStatisticoNumerositaDiscriminante) Then
                rtb_cl.Inserisci("(analisi statistica con campione numeroso)")
            Else
                rtb_cl.Inserisci("(analisi statistica con campione scarso)")
            End If
            ' The title spans every column. With statistics that is 7 columns: reference, Nmed, DR
            ' min, max and mean, plus k05 and k95. Without statistics it is 5, matching
            ' RelazioneCalcoloDrRigaTitoli.
            rtb_cl.IntervalloColonne = 7
        Else
            rtb_cl.IntervalloColonne = 5
        End If

        ' Inserisce tabella riassuntiva
        RelazioneCalcoloDrRigaTitoli(rtab, opz, orel)
        ' The title row has to be created before the value rows so that the column headings sit
        ' above the rows they describe.
        RelazioneCalcoloDrRigheValori(rtab, opz, r, orel)

    End Sub

    '
    ' Funzioni private
    '

    Private Sub TabellaDr(ByVal str As IGeoSondaggioVerticale, ByVal spt As IGeoProvaSPT, ByVal i0_spt As Integer, ByVal i1_spt As Integer, ByVal opz As GeoInterpretazione.OpzCalcoloSpt, ByVal orel As GeoInterpretazione.OpzRelazione)
        ' Detailed table, one row per test from i0_spt to i1_spt inclusive. It has four fixed
        ' columns (z, σ'v0, Nspt, (N1)60) and one column per active correlation. With the default
        ' selection that makes 4 + 4 = 8 columns.
        Dim uopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim mll() As Geo.SptCorrelazioneDr

        ' Riempie elenco metodi
        mll = ElencoMetodiAttivi()

        ' Inserisce tabella
        Dim rtab As New RelETabella(orel.Relazione)
        Dim rtb_rg As RelTabRiga
        Dim rtb_cl As RelTabCella

        ' Inserisce il riquadro principale
        rtb_rg = New RelTabRiga(rtab)
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray
        ' The title spans the whole table, so its width has to grow with the number of active
        ' correlations.
        rtb_cl.IntervalloColonne = 4 + mll.Length
        rtb_cl.Inserisci("Prova SPT (Standard Penetration Test) - ")
        rtb_cl.Inserisci("Correlazioni N - D")
        rtb_cl.Inserisci("R", RelStileTes.RelPosTesto.Pedice)
        rtb_cl.Inserisci(" [%]")

        ' Inserisce intestazioni colonne
        rtb_rg = New RelTabRiga(rtab)
        ' Header row. The four fixed headings come first, then one symbol per correlation in the
        ' same order used for the values below.
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray
        rtb_cl.Inserisci("z")
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray
        ' σ'v0 is built from "s" in Greek character type, an apostrophe and the subscript "v0".
        rtb_cl.Inserisci("s", RelStileTes.RelCarTipo.Greco) : rtb_cl.Inserisci("'") : rtb_cl.Inserisci("v0", RelStileTes.RelPosTesto.Pedice)
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray
        rtb_cl.Inserisci("N") : rtb_cl.Inserisci("spt", RelStileTes.RelPosTesto.Pedice)
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray
        rtb_cl.Inserisci("(N") : rtb_cl.Inserisci("1", RelStileTes.RelPosTesto.Pedice) : rtb_cl.Inserisci(")") : rtb_cl.Inserisci("60", RelStileTes.RelPosTesto.Pedice)
        For f As Integer = 0 To mll.Length - 1
            rtb_cl = New RelTabCella(rtb_rg)
            rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray
            rtb_cl.Inserisci(GeoInterpretazione.SptDrSimbolo(mll(f)))
        Next

        ' Inserisce unità di misura
        rtb_rg = New RelTabRiga(rtab)
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, uopz.OpzioniSimbolo)
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci(UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, uopz.OpzioniSimbolo)
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci("-")
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci("-")
        For f As Integer = 0 To mll.Length - 1
            rtb_cl = New RelTabCella(rtb_rg)
            rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci("[%]")
        Next

        ' Inserisce valori
        Dim fSptEff As Double
        Dim fNspt, fN160, fN78, fDr As Double
        ' Each test produces one row with exactly as many cells as the header: two depth/stress
        ' cells, two N cells and one cell per active correlation.
        For f0_spt = i0_spt To i1_spt
            ' Riga generale
            rtb_rg = New RelTabRiga(rtab)
            rtb_cl = New RelTabCella(rtb_rg)
            ' The first cell is the test depth spt(f0_spt), formatted as a length under the
            ' report's unit conventions.
            rtb_cl.Inserisci(spt(f0_spt), UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, uopz.OpzioniNumero)
            rtb_cl = New RelTabCella(rtb_rg)
            rtb_cl.Inserisci(str.TensSigma1v(spt(f0_spt)), UMisConvenzioni.Tipologia.Tensione, orel.UMConvenzioni, uopz.OpzioniNumero)
            ' Ottiene i valori di Nspt, (N1)60 e N78
            fNspt = GeoInterpretazione.CalcolaNspt(str, spt, f0_spt, opz)
            fN160 = GeoInterpretazione.CalcolaN160(str, spt, f0_spt, opz)
            fN78 = GeoInterpretazione.CalcolaN78(str, spt, f0_spt, opz)
            ' Inserisce valore Nspt effettivo
            rtb_cl = New RelTabCella(rtb_rg)
            Dim fKr, fKd, fKs, fK60, fK78 As Double
            GeoInterpretazione.CalcolaCoefficientiCorrezione(str, spt.DatiStrumento, spt(f0_spt), opz, fK60, fKd, fKs, fK78, fKr)
            ' The displayed Nspt is computed here as the raw count from Geo.NInd times K60, Kd and
            ' Ks, not taken from CalcolaNspt. For example, a raw count of 20 with K60 = 0.9 and Kd
            ' = Ks = 1 shows as 18.0.
            fSptEff = Geo.NInd(spt, f0_spt) * fK60 * fKd * fKs
            rtb_cl.Inserisci(String.Format("{0:N1}", fSptEff))
            ' Inserisce valore N60
            rtb_cl = New RelTabCella(rtb_rg)
            ' The (N1)60 column shows the same value that feeds the Skempton correlation.
            rtb_cl.Inserisci(String.Format("{0:N1}", fN160))
            ' Inserisce valori di Dr
            For fi = 0 To mll.Length - 1
                ' Ottiene il valore di Dr
                fDr = 0.0R
                ' The same branching as the single-test CalcolaDr, including the per-depth D50
                ' lookup. The two must be changed together or the table will disagree with
                ' computed values.
                Select Case mll(fi)
                    Case Geo.SptCorrelazioneDr.GibbsHoltz57
                        fDr = GeoInterpretazione.SptDrGibbsHoltz57(fNspt, str.TensSigma1v(spt(f0_spt)))
                    Case Geo.SptCorrelazioneDr.Meyerhof57
                        fDr = GeoInterpretazione.SptDrMeyerhof57(fNspt, str.TensSigma1v(spt(f0_spt)))
                    Case Geo.SptCorrelazioneDr.Bazaraa67
                        fDr = GeoInterpretazione.SptDrBazaraa67(fNspt, str.TensSigma1v(spt(f0_spt)))
                    Case Geo.SptCorrelazioneDr.Skempton86
                        fDr = GeoInterpretazione.SptDrSkempton86(fN160)
                    Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98
                        Dim t As GeoTerreno = Geo.StratoQuota(str, spt(f0_spt))
                        Dim d50 As Double = 0.0R
                        If t IsNot Nothing Then
                            d50 = t.D50
                        End If
                        fDr = GeoInterpretazione.SptDrCubrinowskiIshiara98(fN78, str.TensSigma1v(spt(f0_spt)), d50)
                End Select
                ' Inserisce in tabella
                rtb_cl = New RelTabCella(rtb_rg)
                ' All values use "{0:N1}", one decimal place under the current culture's number
                ' format.
                rtb_cl.Inserisci(String.Format("{0:N1}", fDr))
            Next
        Next

        ' Inserisce didascalia
        rtb_rg = New RelTabRiga(rtab)
        rtb_cl = New RelTabCella(rtb_rg)
        ' Caption row. It spans the full table width and pairs each correlation symbol with its
        ' name.
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.IntervalloColonne = 4 + mll.Length
        For fi = 0 To mll.Length - 1
            ' The separator goes only between entries. For example, two active correlations give
            ' "sym1 = name1; sym2 = name2".
            If fi > 0 Then rtb_cl.Inserisci("; ")
            rtb_cl.Inserisci(GeoInterpretazione.SptDrSimbolo(mll(fi)))
            rtb_cl.Inserisci(" = ")
            rtb_cl.Inserisci(GeoInterpretazione.SptDrNome(mll(fi)))
        Next

    End Sub

    ''' <summary>
    ''' Column titles for the summary table. There are five fixed columns, and two characteristic
    ''' columns are added only when the statistics situation is defined. This condition must stay
    ''' the same one used by RelazioneCalcoloDr and the value rows.
    ''' </summary>
    Private Sub RelazioneCalcoloDrRigaTitoli(ByVal rtab As RelETabella, ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal orel As GeoInterpretazione.OpzRelazione)
        Dim rtb_rg As RelTabRiga
        Dim rtb_cl As RelTabCella

        ' Inserisci intestazioni colonne
        rtb_rg = New RelTabRiga(rtab)
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci("Riferimento")

        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci("N") : rtb_cl.Inserisci("med", RelStileTes.RelPosTesto.Pedice)

        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci("D") : rtb_cl.Inserisci("R,min", RelStileTes.RelPosTesto.Pedice)
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci("D") : rtb_cl.Inserisci("R,max", RelStileTes.RelPosTesto.Pedice)
        rtb_cl = New RelTabCella(rtb_rg)
        rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci("D") : rtb_cl.Inserisci("R,med", RelStileTes.RelPosTesto.Pedice)
        If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
            rtb_cl = New RelTabCella(rtb_rg)
            rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci("D") : rtb_cl.Inserisci("R,k,05", RelStileTes.RelPosTesto.Pedice)
            rtb_cl = New RelTabCella(rtb_rg)
            rtb_cl.StileCrea() : rtb_cl.Stile.SfoColore = Color.LightGray : rtb_cl.Inserisci("D") : rtb_cl.Inserisci("R,k,95", RelStileTes.RelPosTesto.Pedice)
        End If
    End Sub

    Private Sub RelazioneCalcoloDrRigheValori(ByVal rtab As RelETabella, ByVal opz As GeoInterpretazione.OpzCalcolo,
                                              ByVal r As Risultati,
                                              ByVal orel As GeoInterpretazione.OpzRelazione)
        Dim mll() As Geo.SptCorrelazioneDr


        Dim rtb_rg As RelTabRiga
        Dim rtb_cl As RelTabCella

        ' Rows follow this object's current flags, while the aggregates below use the flags stored
        ' in r. The two agree when r came from CalcolaDr on this object and the flags have not
        ' changed since.
        mll = ElencoMetodiAttivi()
        For fm = 0 To mll.Length - 1
            ' Inserisce riga generale
            rtb_rg = New RelTabRiga(rtab)
            rtb_cl = New RelTabCella(rtb_rg)
            rtb_cl.Inserisci(GeoInterpretazione.SptDrNome(mll(fm)))
            rtb_cl = New RelTabCella(rtb_rg)
            ' The N cell shows r.N, the mean of whatever N the correlation used: (N1)60 for
            ' Skempton, N78 for Cubrinowski-Ishiara and Nspt for the other three. Each kind is
            ' formatted by its own text routine.
            If mll(fm) = Geo.SptCorrelazioneDr.Skempton86 Then
                GeoInterpretazione.TestoN160(r.N(mll(fm)), opz.OpzioniSpt, rtb_cl, orel.UMConvenzioni)
            ElseIf mll(fm) = Geo.SptCorrelazioneDr.CubrinowskiIshiara98 Then
                GeoInterpretazione.TestoN78(r.N(mll(fm)), opz.OpzioniSpt, rtb_cl, orel.UMConvenzioni)
            Else
                GeoInterpretazione.TestoNspt(r.N(mll(fm)), opz.OpzioniSpt, rtb_cl, orel.UMConvenzioni)
            End If
            ' Inserisce indici minimo, massimo e medio
            rtb_cl = New RelTabCella(rtb_rg)
            ' Minimum, maximum and mean come from the relative density statistics stored for this
            ' correlation. A correlation outside the five would make IndiciStatistici return
            ' Nothing here.
            rtb_cl.Inserisci(String.Format("{0:N1}", r.IndiciStatistici(mll(fm)).IndiciPosizione.Minimo))
            rtb_cl = New RelTabCella(rtb_rg)
            rtb_cl.Inserisci(String.Format("{0:N1}", r.IndiciStatistici(mll(fm)).IndiciPosizione.Massimo))
            rtb_cl = New RelTabCella(rtb_rg)
            rtb_cl.Inserisci(String.Format("{0:N1}", r.IndiciStatistici(mll(fm)).IndiciPosizione.MediaAritmetica))
            ' Inserisce eventuali indici frattili
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtb_cl = New RelTabCella(rtb_rg)
                rtb_cl.Inserisci(String.Format("{0:N1}", r.Caratteristico05(mll(fm))))
                rtb_cl = New RelTabCella(rtb_rg)
                rtb_cl.Inserisci(String.Format("{0:N1}", r.Caratteristico95(mll(fm))))
            End If
        Next

        ' The summary rows across correlations appear only when at least two correlations are
        ' active. With one there is nothing to combine.
        If mll.Length > 1 Then
            ' Inserisce valori medi
            rtb_rg = New RelTabRiga(rtab)
            rtb_cl = New RelTabCella(rtb_rg)
            rtb_cl.Inserisci("Valore medio (tra le correlazioni)")
            ' With statistics, the label spans 5 columns (reference, Nmed, min, max, mean) and the
            ' k05 and k95 cells follow. Without statistics it spans 4, and the single value falls
            ' in the DR mean column.
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtb_cl.IntervalloColonne = 5
            Else
                rtb_cl.IntervalloColonne = 4
            End If
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtb_cl = New RelTabCella(rtb_rg)
                ' The mean row averages r's k05 values across r's active correlations, and
                ' likewise its k95 values.
                rtb_cl.Inserisci(String.Format("{0:N1}", r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.Medio)), New RelStileTes(False, True))
                rtb_cl = New RelTabCella(rtb_rg)
                rtb_cl.Inserisci(String.Format("{0:N1}", r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.Medio)), New RelStileTes(False, True))
            Else
                rtb_cl = New RelTabCella(rtb_rg)
                ' Without statistics, the mean row shows the average of the correlations' mean
                ' relative densities.
                rtb_cl.Inserisci(String.Format("{0:N1}", r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.Medio)), New RelStileTes(False, True))
            End If
            ' Inserisce valori più cautelativi
            rtb_rg = New RelTabRiga(rtab)
            rtb_cl = New RelTabCella(rtb_rg)
            rtb_cl.Inserisci("Valore più cautelativo (tra le correlazioni)")
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtb_cl.IntervalloColonne = 5
            Else
                rtb_cl.IntervalloColonne = 4
            End If
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtb_cl = New RelTabCella(rtb_rg)
                ' The most cautious row takes the lowest k05 and the highest k95 across r's active
                ' correlations. Without statistics it takes the lowest of the mean values.
                rtb_cl.Inserisci(String.Format("{0:N1}", r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.PiuSevero)), New RelStileTes(False, True))
                rtb_cl = New RelTabCella(rtb_rg)
                rtb_cl.Inserisci(String.Format("{0:N1}", r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.PiuSevero)), New RelStileTes(False, True))
            Else
                rtb_cl = New RelTabCella(rtb_rg)
                rtb_cl.Inserisci(String.Format("{0:N1}", r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.PiuSevero)), New RelStileTes(False, True))
            End If
        End If

    End Sub

    '
    ' Clonabile
    '

    Private Function Clona() As Object Implements ICloneable.Clone
        ' The ICloneable implementation is private and forwards to the typed public Clone.
        Return Me.Clone()
    End Function

    Public Function Clone() As GeoIntSptDr
        Dim cl As GeoIntSptDr
        ' MemberwiseClone copies all five Boolean flags, which are the whole state.
        cl = MemberwiseClone()
        Return cl
    End Function

    '
    ' Eguagliabile
    '

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        ' Only another GeoIntSptDr can be equal. The class is NotInheritable, so TypeOf matches
        ' this exact type, and the five flags are then compared one by one.
        If Not (TypeOf (obj) Is GeoIntSptDr) Then Return False
        Dim a As GeoIntSptDr = obj
        If Me.m_gh57_a <> a.m_gh57_a Then Return False
        If Me.m_my57_a <> a.m_my57_a Then Return False
        If Me.m_bz67_a <> a.m_bz67_a Then Return False
        If Me.m_sk86_a <> a.m_sk86_a Then Return False
        If Me.m_ci98_a <> a.m_ci98_a Then Return False
        Return True
    End Function

    ''' <summary>
    ''' A Nothing left operand equals only a Nothing right operand.
    ''' </summary>
    Public Shared Operator =(ByVal a As GeoIntSptDr, ByVal b As GeoIntSptDr) As Boolean
        If a Is Nothing Then Return b Is Nothing
        ' When a exists and b is Nothing, Equals returns False at its first check.
        Return a.Equals(b)
    End Operator

    Public Shared Operator <>(ByVal a As GeoIntSptDr, ByVal b As GeoIntSptDr) As Boolean
        ' Defined through = so the two operators cannot disagree.
        Return Not (a = b)
    End Operator

    '
    ' Conversione in Xml
    '

    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        ' The version attribute is written first on purpose, because ConvertiDaXml rejects an
        ' element whose first attribute is not "versione". The attributes carry the same namespace
        ' as the element.
        wrt.WriteStartElement("GeoIntSptDr", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        wrt.WriteAttributeString("gh57_a", ns_uri, XmlConvert.ToString(m_gh57_a))
        wrt.WriteAttributeString("my57_a", ns_uri, XmlConvert.ToString(m_my57_a))
        wrt.WriteAttributeString("bz67_a", ns_uri, XmlConvert.ToString(m_bz67_a))
        wrt.WriteAttributeString("sk86_a", ns_uri, XmlConvert.ToString(m_sk86_a))
        wrt.WriteAttributeString("ci98_a", ns_uri, XmlConvert.ToString(m_ci98_a))
        wrt.WriteEndElement()
    End Sub

    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        ' The reader must be positioned on the GeoIntSptDr element. The first attribute must be
        ' "versione" with the value "1.0", or an exception names the problem.
        If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntSptDr" Then Throw New ErrXmlConvNomeElementoException("GeoIntSptDr", rdr.LocalName)
        If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoIntSptDr", "versione")
        If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoIntSptDr", rdr.Value)
        ' The remaining attributes are matched by local name in any order, and unknown names are
        ' ignored. A flag missing from the XML keeps its current value instead of being reset.
        Do While rdr.MoveToNextAttribute()
            Select Case rdr.LocalName
                Case "gh57_a" : m_gh57_a = XmlConvert.ToBoolean(rdr.Value)
                Case "my57_a" : m_my57_a = XmlConvert.ToBoolean(rdr.Value)
                Case "bz67_a" : m_bz67_a = XmlConvert.ToBoolean(rdr.Value)
                Case "sk86_a" : m_sk86_a = XmlConvert.ToBoolean(rdr.Value)
                Case "ci98_a" : m_ci98_a = XmlConvert.ToBoolean(rdr.Value)
            End Select
        Loop
        ' Skip is called to move the reader on from this element once the attributes have been
        ' read.
        rdr.Skip()
    End Sub

    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        ' With a prefix the name is qualified, e.g. "g" gives "g:GeoIntSptDr". With Nothing or an
        ' empty string it is the bare name that ConvertiInXml writes.
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoIntSptDr"
        Else
            Return ns_prefix & ":" & "GeoIntSptDr"
        End If
    End Function

    '
    ' Tipi di supporto
    '

    ''' <summary>
    ''' Definisce i risultati dell'interpretazione
    ''' della densita relativa in base a prove SPT.
    ''' </summary>
    <Serializable> _
    Public NotInheritable Class Risultati
        Implements ICloneable
        Implements IXmlConvertibile

        ''' <summary>
        ''' Number of tests in the stratum range that produced these results. It is 0 when no test
        ''' was found.
        ''' </summary>
        Private m_n As Integer

        ''' <summary>
        ''' Each correlation has five fields: its active flag, the mean input N, the relative
        ''' density statistics, and the 5% and 95% characteristic values. The same pattern repeats
        ''' for the other four correlations.
        ''' </summary>
        Private m_gh57_a As Boolean
        Private m_gh57_n As Double
        Private m_gh57_ind As StatIndici
        Private m_gh57_k05 As Double
        Private m_gh57_k95 As Double

        Private m_my57_a As Boolean
        Private m_my57_n As Double
        Private m_my57_ind As StatIndici
        Private m_my57_k05 As Double
        Private m_my57_k95 As Double

        Private m_bz67_a As Boolean
        Private m_bz67_n As Double
        Private m_bz67_ind As StatIndici
        Private m_bz67_k05 As Double
        Private m_bz67_k95 As Double

        Private m_sk86_a As Boolean
        Private m_sk86_n As Double
        Private m_sk86_ind As StatIndici
        Private m_sk86_k05 As Double
        Private m_sk86_k95 As Double

        Private m_ci98_a As Boolean
        Private m_ci98_n As Double
        Private m_ci98_ind As StatIndici
        Private m_ci98_k05 As Double
        Private m_ci98_k95 As Double

        ''' <summary>
        ''' Crea un contenitore dei risultati.
        ''' </summary>
        Public Sub New()
            ' Every statistics field gets its own new StatIndici, so IndiciStatistici never
            ' returns Nothing for one of the five correlations on a fresh object.
            MyBase.New()

            m_n = 0

            m_gh57_a = False
            m_gh57_n = 0.0R
            m_gh57_ind = New StatIndici
            m_gh57_k05 = 0.0R
            m_gh57_k95 = 0.0R

            m_my57_a = False
            m_my57_n = 0.0R
            m_my57_ind = New StatIndici
            m_my57_k05 = 0.0R
            m_my57_k95 = 0.0R

            m_bz67_a = False
            m_bz67_n = 0.0R
            m_bz67_ind = New StatIndici
            m_bz67_k05 = 0.0R
            m_bz67_k95 = 0.0R

            m_sk86_a = False
            m_sk86_n = 0.0R
            m_sk86_ind = New StatIndici
            m_sk86_k05 = 0.0R
            m_sk86_k95 = 0.0R

            m_ci98_a = False
            m_ci98_n = 0.0R
            m_ci98_ind = New StatIndici
            m_ci98_k05 = 0.0R
            m_ci98_k95 = 0.0R
        End Sub

        ''' <summary>
        ''' Legge un contenitore dei risultati.
        ''' </summary>
        Public Sub New(ByVal o As Risultati)
            MyBase.New()

            ' Copies scalar fields directly and builds new StatIndici objects from the source's,
            ' as Clone does. o must not be Nothing.
            m_n = o.m_n

            m_gh57_a = o.m_gh57_a
            m_gh57_n = o.m_gh57_n
            m_gh57_ind = New StatIndici(o.m_gh57_ind)
            m_gh57_k05 = o.m_gh57_k05
            m_gh57_k95 = o.m_gh57_k95

            m_my57_a = o.m_my57_a
            m_my57_n = o.m_my57_n
            m_my57_ind = New StatIndici(o.m_my57_ind)
            m_my57_k05 = o.m_my57_k05
            m_my57_k95 = o.m_my57_k95

            m_bz67_a = o.m_bz67_a
            m_bz67_n = o.m_bz67_n
            m_bz67_ind = New StatIndici(o.m_bz67_ind)
            m_bz67_k05 = o.m_bz67_k05
            m_bz67_k95 = o.m_bz67_k95

            m_sk86_a = o.m_sk86_a
            m_sk86_n = o.m_sk86_n
            m_sk86_ind = New StatIndici(o.m_sk86_ind)
            m_sk86_k05 = o.m_sk86_k05
            m_sk86_k95 = o.m_sk86_k95

            m_ci98_a = o.m_ci98_a
            m_ci98_n = o.m_ci98_n
            m_ci98_ind = New StatIndici(o.m_ci98_ind)
            m_ci98_k05 = o.m_ci98_k05
            m_ci98_k95 = o.m_ci98_k95
        End Sub

        '
        ' Proprietà
        '

        Public Property Numerosita() As Integer
            Get
                ' Set by CalcolaDr to the inclusive test count. The report prints it and compares
                ' it with the sample-size threshold.
                Return m_n
            End Get
            Set(ByVal value As Integer)
                m_n = value
            End Set
        End Property

        ''' <summary>
        ''' Indica se il metodo di A. Gibbs e W. G. Holtz (1957) è attivo.
        ''' </summary>
        Public Property GibbsHoltz57Attivo() As Boolean
            Get
                ' Copied from the options object at calculation time. The aggregate functions use
                ' it to decide which correlations to combine.
                Return m_gh57_a
            End Get
            Set(ByVal value As Boolean)
                m_gh57_a = value
            End Set
        End Property

        ''' <summary>
        ''' Valore equivalente di Nspt corretto (Gibbs e Holtz, 1957).
        ''' </summary>
        Public Property GibbsHoltz57N() As Double
            Get
                ' Holds the mean Nspt over the stratum's tests, not a relative density.
                Return m_gh57_n
            End Get
            Set(ByVal value As Double)
                m_gh57_n = value
            End Set
        End Property

        ''' <summary>
        ''' Indici statistici del valore di densita' relativa (Gibbs e Holtz, 1957).
        ''' </summary>
        Public Property GibbsHoltz57IndiciStatistici() As StatIndici
            Get
                ' Relative density statistics for this correlation. The report reads their
                ' minimum, maximum and arithmetic mean.
                Return m_gh57_ind
            End Get
            Set(ByVal value As StatIndici)
                m_gh57_ind = value
            End Set
        End Property

        ''' <summary>
        ''' Valore caratteristico frattile 05% del valore di densita' relativa (Gibbs e Holtz, 1957).
        ''' </summary>
        Public Property GibbsHoltz57Caratteristico05() As Double
            Get
                ' Lower characteristic value. PiuSevero selection takes the smallest of these
                ' across active correlations.
                Return m_gh57_k05
            End Get
            Set(ByVal value As Double)
                m_gh57_k05 = value
            End Set
        End Property

        ''' <summary>
        ''' Valore caratteristico frattile 95% del valore di densita' relativa (Gibbs e Holtz, 1957).
        ''' </summary>
        Public Property GibbsHoltz57Caratteristico95() As Double
            Get
                ' Upper characteristic value. PiuSevero selection takes the largest of these
                ' across active correlations.
                Return m_gh57_k95
            End Get
            Set(ByVal value As Double)
                m_gh57_k95 = value
            End Set
        End Property

        ''' <summary>
        ''' Indica se il metodo di G. G. Meyerhof (1957) è attivo.
        ''' </summary>
        Public Property Meyerhof57Attivo() As Boolean
            Get
                Return m_my57_a
            End Get
            Set(ByVal value As Boolean)
                m_my57_a = value
            End Set
        End Property

        ''' <summary>
        ''' Valore equivalente di Nspt corretto (Meyerhof, 1957).
        ''' </summary>
        Public Property Meyerhof57N() As Double
            Get
                Return m_my57_n
            End Get
            Set(ByVal value As Double)
                m_my57_n = value
            End Set
        End Property

        ''' <summary>
        ''' Indici statistici del valore di densita' relativa (Meyerhof, 1957).
        ''' </summary>
        Public Property Meyerhof57IndiciStatistici() As StatIndici
            Get
                Return m_my57_ind
            End Get

            Set(ByVal value As StatIndici)
                m_my57_ind = value
            End Set
        End Property

        ''' <summary>
        ''' Valore caratteristico frattile 05% del valore di densita' relativa (Meyerhof, 1957).
        ''' </summary>
        Public Property Meyerhof57Caratteristico05() As Double
            Get
                Return m_my57_k05
            End Get

            Set(ByVal value As Double)
                m_my57_k05 = value
            End Set
        End Property

        ''' <summary>
        ''' Valore caratteristico frattile 95% del valore di densita' relativa (Meyerhof, 1957).
        ''' </summary>
        Public Property Meyerhof57Caratteristico95() As Double
            Get
                Return m_my57_k95
            End Get
            Set(ByVal value As Double)
                m_my57_k95 = value
            End Set
        End Property

        ''' <summary>
        ''' Indica se il metodo di B. Bazaraa (1967) è attivo.
        ''' </summary>
        Public Property Bazaraa67Attivo() As Boolean
            Get
                Return m_bz67_a
            End Get
            Set(ByVal value As Boolean)
                m_bz67_a = value
            End Set
        End Property

        ''' <summary>
        ''' Valore equivalente di Nspt corretto (Bazaraa, 1967).
        ''' </summary>
        Public Property Bazaraa67N() As Double
            Get
                Return m_bz67_n
            End Get
            Set(ByVal value As Double)
                m_bz67_n = value
            End Set
        End Property

        ''' <summary>
        ''' Indici statistici del valore di densita' relativa (Bazaraa, 1967).
        ''' </summary>
        Public Property Bazaraa67IndiciStatistici() As StatIndici
            Get
                Return m_bz67_ind
            End Get
            Set(ByVal value As StatIndici)
                m_bz67_ind = value
            End Set
        End Property

        ''' <summary>
        ''' Valore caratteristico frattile 05% del valore di densita' relativa (Bazaraa, 1967).
        ''' </summary>
        Public Property Bazaraa67Caratteristico05() As Double
            Get
                Return m_bz67_k05
            End Get
            Set(ByVal value As Double)
                m_bz67_k05 = value
            End Set
        End Property

        ''' <summary>
        ''' Valore caratteristico frattile 95% del valore di densita' relativa (Bazaraa, 1967).
        ''' </summary>
        Public Property Bazaraa67Caratteristico95() As Double
            Get
                Return m_bz67_k95
            End Get
            Set(ByVal value As Double)
                m_bz67_k95 = value
            End Set
        End Property

        ''' <summary>
        ''' Indica se il metodo di A. W. Skempton (1986) è attivo.
        ''' </summary>
        Public Property Skempton86Attivo() As Boolean
            Get
                Return m_sk86_a
            End Get
            Set(ByVal value As Boolean)
                m_sk86_a = value
            End Set
        End Property

        ''' <summary>
        ''' Valore equivalente di Nspt corretto (Skempton, 1986).
        ''' </summary>
        Public Property Skempton86N() As Double
            Get
                ' For Skempton this N is the mean (N1)60, which is why the report formats it with
                ' the (N1)60 text.
                Return m_sk86_n
            End Get
            Set(ByVal value As Double)
                m_sk86_n = value
            End Set
        End Property

        ''' <summary>
        ''' Indici statistici del valore di densita' relativa (Skempton, 1986).
        ''' </summary>
        Public Property Skempton86IndiciStatistici() As StatIndici
            Get
                Return m_sk86_ind
            End Get
            Set(ByVal value As StatIndici)
                m_sk86_ind = value
            End Set
        End Property

        ''' <summary>
        ''' Valore caratteristico frattile 05% del valore di densita' relativa (Skempton, 1986).
        ''' </summary>
        Public Property Skempton86Caratteristico05() As Double
            Get
                Return m_sk86_k05
            End Get
            Set(ByVal value As Double)
                m_sk86_k05 = value
            End Set
        End Property

        ''' <summary>
        ''' Valore caratteristico frattile 95% del valore di densita' relativa (Skempton, 1986).
        ''' </summary>
        Public Property Skempton86Caratteristico95() As Double
            Get
                Return m_sk86_k95
            End Get
            Set(ByVal value As Double)
                m_sk86_k95 = value
            End Set
        End Property

        ''' <summary>
        ''' Indica se il metodo di T. Cubrinovsky e H. Ishiara (1998) è attivo.
        ''' </summary>
        Public Property CubrinowskiIshiara98Attivo() As Boolean
            Get
                Return m_ci98_a
            End Get
            Set(ByVal value As Boolean)
                m_ci98_a = value
            End Set
        End Property

        ''' <summary>
        ''' Valore equivalente di Nspt corretto (Cubrinovsky e Ishiara, 1998).
        ''' </summary>
        Public Property CubrinowskiIshiara98N() As Double
            Get
                ' For Cubrinowski-Ishiara this N is the mean N78, and the report formats it with
                ' the N78 text.
                Return m_ci98_n
            End Get
            Set(ByVal value As Double)
                m_ci98_n = value
            End Set
        End Property

        ''' <summary>
        ''' Indici statistici del valore di densita' relativa (Cubrinovsky e Ishiara, 1998).
        ''' </summary>
        Public Property CubrinowskiIshiara98IndiciStatistici() As StatIndici
            Get
                Return m_ci98_ind
            End Get
            Set(ByVal value As StatIndici)
                m_ci98_ind = value
            End Set
        End Property

        ''' <summary>
        ''' Valore caratteristico frattile 05% del valore di densita' relativa (Cubrinovsky e Ishiara, 1998).
        ''' </summary>
        Public Property CubrinowskiIshiara98Caratteristico05() As Double
            Get
                Return m_ci98_k05
            End Get
            Set(ByVal value As Double)
                m_ci98_k05 = value
            End Set
        End Property

        ''' <summary>
        ''' Valore caratteristico frattile 95% del valore di densita' relativa (Cubrinovsky e Ishiara, 1998).
        ''' </summary>
        Public Property CubrinowskiIshiara98Caratteristico95() As Double
            Get
                Return m_ci98_k95
            End Get
            Set(ByVal value As Double)
                m_ci98_k95 = value
            End Set
        End Property

        '
        ' Funzioni generiche
        '

        ''' <summary>
        ''' Indica se una correlazione e' attiva o meno.
        ''' </summary>
        Public Function Attivo(ByVal m As Geo.SptCorrelazioneDr) As Boolean
            ' Reads the flags stored in this result, which can differ from the current flags of
            ' the options object.
            Select Case m
                Case Geo.SptCorrelazioneDr.GibbsHoltz57
                    Return m_gh57_a
                Case Geo.SptCorrelazioneDr.Meyerhof57
                    Return m_my57_a
                Case Geo.SptCorrelazioneDr.Bazaraa67
                    Return m_bz67_a
                Case Geo.SptCorrelazioneDr.Skempton86
                    Return m_sk86_a
                Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98
                    Return m_ci98_a
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Restutisce l'elenco delle correlazioni attive.
        ''' </summary>
        Public Function ElencoMetodiAttivi() As Geo.SptCorrelazioneDr()
            ' Same fixed order as the options class, so aggregates visit correlations in the same
            ' order as the report rows.
            Dim mtl As New List(Of Geo.SptCorrelazioneDr)
            If m_gh57_a Then mtl.Add(Geo.SptCorrelazioneDr.GibbsHoltz57)
            If m_my57_a Then mtl.Add(Geo.SptCorrelazioneDr.Meyerhof57)
            If m_bz67_a Then mtl.Add(Geo.SptCorrelazioneDr.Bazaraa67)
            If m_sk86_a Then mtl.Add(Geo.SptCorrelazioneDr.Skempton86)
            If m_ci98_a Then mtl.Add(Geo.SptCorrelazioneDr.CubrinowskiIshiara98)
            Return mtl.ToArray()
        End Function

        ''' <summary>
        ''' Valore equivalente di Nspt per ogni metodo.
        ''' </summary>
        Public Function N(ByVal m As Geo.SptCorrelazioneDr) As Double
            ' An unknown correlation gives 0.
            Select Case m
                Case Geo.SptCorrelazioneDr.GibbsHoltz57
                    Return m_gh57_n
                Case Geo.SptCorrelazioneDr.Meyerhof57
                    Return m_my57_n
                Case Geo.SptCorrelazioneDr.Bazaraa67
                    Return m_bz67_n
                Case Geo.SptCorrelazioneDr.Skempton86
                    Return m_sk86_n
                Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98
                    Return m_ci98_n
                Case Else
                    Return 0.0R
            End Select
        End Function

        ''' <summary>
        ''' Indici statistici del valore di densita' relativa per ogni metodo.
        ''' </summary>
        Public Function IndiciStatistici(ByVal m As Geo.SptCorrelazioneDr) As StatIndici
            ' An unknown correlation gives Nothing. Callers that go straight on to IndiciPosizione
            ' need one of the five values.
            Select Case m
                Case Geo.SptCorrelazioneDr.GibbsHoltz57
                    Return m_gh57_ind
                Case Geo.SptCorrelazioneDr.Meyerhof57
                    Return m_my57_ind
                Case Geo.SptCorrelazioneDr.Bazaraa67
                    Return m_bz67_ind
                Case Geo.SptCorrelazioneDr.Skempton86
                    Return m_sk86_ind
                Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98
                    Return m_ci98_ind
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Valore caratteristico frattile 05% del valore di densita' relativa per ogni metodo.
        ''' </summary>
        Public Function Caratteristico05(ByVal m As Geo.SptCorrelazioneDr) As Double
            ' An unknown correlation gives 0, the same as a correlation that was never computed.
            Select Case m
                Case Geo.SptCorrelazioneDr.GibbsHoltz57
                    Return m_gh57_k05
                Case Geo.SptCorrelazioneDr.Meyerhof57
                    Return m_my57_k05
                Case Geo.SptCorrelazioneDr.Bazaraa67
                    Return m_bz67_k05
                Case Geo.SptCorrelazioneDr.Skempton86
                    Return m_sk86_k05
                Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98
                    Return m_ci98_k05
                Case Else
                    Return 0.0R
            End Select
        End Function

        ''' <summary>
        ''' Valore caratteristico frattile 95% del valore di densita' relativa per ogni metodo.
        ''' </summary>
        Public Function Caratteristico95(ByVal m As Geo.SptCorrelazioneDr) As Double
            ' An unknown correlation gives 0, the same as a correlation that was never computed.
            Select Case m
                Case Geo.SptCorrelazioneDr.GibbsHoltz57
                    Return m_gh57_k95
                Case Geo.SptCorrelazioneDr.Meyerhof57
                    Return m_my57_k95
                Case Geo.SptCorrelazioneDr.Bazaraa67
                    Return m_bz67_k95
                Case Geo.SptCorrelazioneDr.Skempton86
                    Return m_sk86_k95
                Case Geo.SptCorrelazioneDr.CubrinowskiIshiara98
                    Return m_ci98_k95
                Case Else
                    Return 0.0R
            End Select
        End Function

        ''' <summary>
        ''' Valore caratteristico frattile 05% del valore di densita' relativa per metodo intermedio o più severo.
        ''' </summary>
        Public Function Caratteristico05(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            ' PiuSevero takes the minimum 5% value and Medio the average. Any other choice returns
            ' 0.
            Select Case msv
                Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                    Return Caratteristico05Min()
                Case GeoInterpretazione.MetodoSceltaValore.Medio
                    Return Caratteristico05Med()
                Case Else
                    Return 0.0R
            End Select
        End Function

        ''' <summary>
        ''' Valore caratteristico frattile 95% del valore di densita' relativa per metodo intermedio o più severo.
        ''' </summary>
        Public Function Caratteristico95(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            ' For the 95% value PiuSevero takes the maximum instead of the minimum. Medio still
            ' averages, and any other choice returns 0.
            Select Case msv
                Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                    Return Caratteristico95Max()
                Case GeoInterpretazione.MetodoSceltaValore.Medio
                    Return Caratteristico95Med()
                Case Else
                    Return 0.0R
            End Select
        End Function

        ''' <summary>
        ''' Media aritmtica del valore di densita' relativa per metodo interemdeio o più severo.
        ''' </summary>
        Public Function MediaAritmetica(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            ' PiuSevero takes the smallest mean relative density and Medio averages the means. Any
            ' other choice returns 0.
            Select Case msv
                Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                    Return MediaAritmeticaMin()
                Case GeoInterpretazione.MetodoSceltaValore.Medio
                    Return MediaAritmeticaMed()
                Case Else
                    Return 0.0R
            End Select
        End Function

        Private Function Caratteristico05Min() As Double
            ' The Nullable starts empty so that the first active value seeds the minimum and an
            ' unset 0 cannot win. For k05 values 40, 35 and 52 the result is 35. With no active
            ' correlation it returns 0.
            Dim c As Nullable(Of Double) = Nothing
            Dim mtl() As Geo.SptCorrelazioneDr = ElencoMetodiAttivi()
            For fm = 0 To mtl.Length - 1
                If Not Attivo(mtl(fm)) Then Continue For
                If c Is Nothing Then
                    c = Caratteristico05(mtl(fm))
                Else
                    c = Math.Min(CType(c, Double), Caratteristico05(mtl(fm)))
                End If
            Next
            If c Is Nothing Then Return 0.0R
            Return CType(c, Double)
        End Function

        Private Function Caratteristico05Med() As Double
            ' Sums the active k05 values and divides by their count. For 40, 35 and 52 the result
            ' is 127 / 3 ≈ 42.3. The length check returns 0 for an empty list and avoids dividing
            ' by zero.
            Dim c As Double = 0.0R
            Dim mtl() As Geo.SptCorrelazioneDr = ElencoMetodiAttivi()
            For fm = 0 To mtl.Length - 1
                If Not Attivo(mtl(fm)) Then Continue For
                c += Caratteristico05(mtl(fm))
            Next
            If mtl.Length <= 0 Then Return 0.0R
            Return c / mtl.Length
        End Function

        Private Function Caratteristico95Max() As Double
            ' Same seeding as the minimum but with Math.Max. For k95 values 60, 71 and 66 the
            ' result is 71, and it is 0 with nothing active.
            Dim c As Nullable(Of Double) = Nothing
            Dim mtl() As Geo.SptCorrelazioneDr = ElencoMetodiAttivi()
            For fm = 0 To mtl.Length - 1
                If Not Attivo(mtl(fm)) Then Continue For
                If c Is Nothing Then
                    c = Caratteristico95(mtl(fm))
                Else
                    c = Math.Max(CType(c, Double), Caratteristico95(mtl(fm)))
                End If
            Next
            If c Is Nothing Then Return 0.0R
            Return CType(c, Double)
        End Function

        Private Function Caratteristico95Med() As Double
            ' Average of the active k95 values, e.g. 60, 71 and 66 give 197 / 3 ≈ 65.7. It is 0
            ' when nothing is active.
            Dim c As Double = 0.0R
            Dim mtl() As Geo.SptCorrelazioneDr = ElencoMetodiAttivi()
            For fm = 0 To mtl.Length - 1
                If Not Attivo(mtl(fm)) Then Continue For
                c += Caratteristico95(mtl(fm))
            Next
            If mtl.Length <= 0 Then Return 0.0R
            Return c / mtl.Length
        End Function

        Private Function MediaAritmeticaMin() As Double
            ' The lowest arithmetic mean of relative density across active correlations, or 0 when
            ' none is active.
            Dim c As Nullable(Of Double) = Nothing
            Dim mtl() As Geo.SptCorrelazioneDr = ElencoMetodiAttivi()
            For fm = 0 To mtl.Length - 1
                If Not Attivo(mtl(fm)) Then Continue For
                If c Is Nothing Then
                    c = IndiciStatistici(mtl(fm)).IndiciPosizione.MediaAritmetica
                Else
                    c = Math.Min(CType(c, Double), IndiciStatistici(mtl(fm)).IndiciPosizione.MediaAritmetica)
                End If
            Next
            If c Is Nothing Then Return 0.0R
            Return CType(c, Double)
        End Function

        Private Function MediaAritmeticaMed() As Double
            ' Average of the correlations' arithmetic means, e.g. means 45 and 55 give 50. It is 0
            ' when none is active.
            Dim c As Double = 0.0R
            Dim mtl() As Geo.SptCorrelazioneDr = ElencoMetodiAttivi()
            For fm = 0 To mtl.Length - 1
                If Not Attivo(mtl(fm)) Then Continue For
                c += IndiciStatistici(mtl(fm)).IndiciPosizione.MediaAritmetica
            Next
            If mtl.Length <= 0 Then Return 0.0R
            Return c / mtl.Length
        End Function

        '
        ' Clonabile
        '

        Private Function Clona() As Object Implements ICloneable.Clone
            ' The private ICloneable implementation forwards to the typed Clone.
            Return Me.Clone()
        End Function

        Public Function Clone() As GeoIntSptDr.Risultati
            Dim cl As Risultati
            ' MemberwiseClone copies the scalar fields. Each statistics field is then replaced
            ' with a new StatIndici built from the original, matching what the copy constructor
            ' does.
            cl = MemberwiseClone()
            cl.m_gh57_ind = New StatIndici(m_gh57_ind)
            cl.m_my57_ind = New StatIndici(m_my57_ind)
            cl.m_bz67_ind = New StatIndici(m_bz67_ind)
            cl.m_sk86_ind = New StatIndici(m_sk86_ind)
            cl.m_ci98_ind = New StatIndici(m_ci98_ind)
            Return cl
        End Function

        '
        ' Eguagliabile
        '

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' Compares all 26 fields: the sample size plus five per correlation. Doubles must
            ' match exactly, and statistics are compared through Object.Equals, so their equality
            ' depends on StatIndici.Equals.
            If obj Is Nothing Then Return False
            If Not (TypeOf (obj) Is Risultati) Then Return False
            Dim a As Risultati = obj
            If m_n <> a.m_n Then Return False
            If m_gh57_a <> a.m_gh57_a Then Return False
            If m_gh57_n <> a.m_gh57_n Then Return False
            If Not Object.Equals(m_gh57_ind, a.m_gh57_ind) Then Return False
            If m_gh57_k05 <> a.m_gh57_k05 Then Return False
            If m_gh57_k95 <> a.m_gh57_k95 Then Return False
            If m_my57_a <> a.m_my57_a Then Return False
            If m_my57_n <> a.m_my57_n Then Return False
            If Not Object.Equals(m_my57_ind, a.m_my57_ind) Then Return False
            If m_my57_k05 <> a.m_my57_k05 Then Return False
            If m_my57_k95 <> a.m_my57_k95 Then Return False
            If m_bz67_a <> a.m_bz67_a Then Return False
            If m_bz67_n <> a.m_bz67_n Then Return False
            If Not Object.Equals(m_bz67_ind, a.m_bz67_ind) Then Return False
            If m_bz67_k05 <> a.m_bz67_k05 Then Return False
            If m_bz67_k95 <> a.m_bz67_k95 Then Return False
            If m_sk86_a <> a.m_sk86_a Then Return False
            If m_sk86_n <> a.m_sk86_n Then Return False
            If Not Object.Equals(m_sk86_ind, a.m_sk86_ind) Then Return False
            If m_sk86_k05 <> a.m_sk86_k05 Then Return False
            If m_sk86_k95 <> a.m_sk86_k95 Then Return False
            If m_ci98_a <> a.m_ci98_a Then Return False
            If m_ci98_n <> a.m_ci98_n Then Return False
            If Not Object.Equals(m_ci98_ind, a.m_ci98_ind) Then Return False
            If m_ci98_k05 <> a.m_ci98_k05 Then Return False
            If m_ci98_k95 <> a.m_ci98_k95 Then Return False
            Return True
        End Function

        Public Shared Operator =(ByVal a As Risultati, ByVal b As Risultati) As Boolean
            ' A Nothing left operand equals only a Nothing right operand.
            If a Is Nothing Then Return b Is Nothing
            ' When a exists and b is Nothing, Equals returns False at its first check.
            Return a.Equals(b)
        End Operator

        Public Shared Operator <>(ByVal a As Risultati, ByVal b As Risultati) As Boolean
            ' Defined through = so the two operators stay consistent.
            Return Not (a = b)
        End Operator

        '
        ' Conversione in Xml
        '

        Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            ' Scalar fields are written as attributes with "versione" first. The five statistics
            ' are then written as child elements in the fixed order gh57, my57, bz67, sk86, ci98,
            ' and the reader assigns them by that position.
            wrt.WriteStartElement("GeoIntSptDr.Risultati", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(m_n))
            wrt.WriteAttributeString("gh57_a", ns_uri, XmlConvert.ToString(m_gh57_a))
            wrt.WriteAttributeString("gh57_n", ns_uri, XmlConvert.ToString(m_gh57_n))
            wrt.WriteAttributeString("gh57_k05", ns_uri, XmlConvert.ToString(m_gh57_k05))
            wrt.WriteAttributeString("gh57_k95", ns_uri, XmlConvert.ToString(m_gh57_k95))
            wrt.WriteAttributeString("my57_a", ns_uri, XmlConvert.ToString(m_my57_a))
            wrt.WriteAttributeString("my57_n", ns_uri, XmlConvert.ToString(m_my57_n))
            wrt.WriteAttributeString("my57_k05", ns_uri, XmlConvert.ToString(m_my57_k05))
            wrt.WriteAttributeString("my57_k95", ns_uri, XmlConvert.ToString(m_my57_k95))
            wrt.WriteAttributeString("bz67_a", ns_uri, XmlConvert.ToString(m_bz67_a))
            wrt.WriteAttributeString("bz67_n", ns_uri, XmlConvert.ToString(m_bz67_n))
            wrt.WriteAttributeString("bz67_k05", ns_uri, XmlConvert.ToString(m_bz67_k05))
            wrt.WriteAttributeString("bz67_k95", ns_uri, XmlConvert.ToString(m_bz67_k95))
            wrt.WriteAttributeString("sk86_a", ns_uri, XmlConvert.ToString(m_sk86_a))
            wrt.WriteAttributeString("sk86_n", ns_uri, XmlConvert.ToString(m_sk86_n))
            wrt.WriteAttributeString("sk86_k05", ns_uri, XmlConvert.ToString(m_sk86_k05))
            wrt.WriteAttributeString("sk86_k95", ns_uri, XmlConvert.ToString(m_sk86_k95))
            wrt.WriteAttributeString("ci98_a", ns_uri, XmlConvert.ToString(m_ci98_a))
            wrt.WriteAttributeString("ci98_n", ns_uri, XmlConvert.ToString(m_ci98_n))
            wrt.WriteAttributeString("ci98_k05", ns_uri, XmlConvert.ToString(m_ci98_k05))
            wrt.WriteAttributeString("ci98_k95", ns_uri, XmlConvert.ToString(m_ci98_k95))
            m_gh57_ind.ConvertiInXml(wrt, ns_uri)
            m_my57_ind.ConvertiInXml(wrt, ns_uri)
            m_bz67_ind.ConvertiInXml(wrt, ns_uri)
            m_sk86_ind.ConvertiInXml(wrt, ns_uri)
            m_ci98_ind.ConvertiInXml(wrt, ns_uri)
            wrt.WriteEndElement()
        End Sub

        Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            ' Same checks as the options class: the element name, then "versione" as the first
            ' attribute, then the value "1.0". The other attributes are matched by name, and
            ' missing ones keep their current values.
            If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntSptDr.Risultati" Then Throw New ErrXmlConvNomeElementoException("GeoIntSptDr.Risultati", rdr.LocalName)
            If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoIntSptDr.Risultati", "versione")
            If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoIntSptDr.Risultati", rdr.Value)
            Do While rdr.MoveToNextAttribute()
                Select Case rdr.LocalName
                    Case "n" : m_n = XmlConvert.ToInt32(rdr.Value)
                    Case "gh57_a" : m_gh57_a = XmlConvert.ToBoolean(rdr.Value)
                    Case "gh57_n" : m_gh57_n = XmlConvert.ToDouble(rdr.Value)
                    Case "gh57_k05" : m_gh57_k05 = XmlConvert.ToDouble(rdr.Value)
                    Case "gh57_k95" : m_gh57_k95 = XmlConvert.ToDouble(rdr.Value)
                    Case "my57_a" : m_my57_a = XmlConvert.ToBoolean(rdr.Value)
                    Case "my57_n" : m_my57_n = XmlConvert.ToDouble(rdr.Value)
                    Case "my57_k05" : m_my57_k05 = XmlConvert.ToDouble(rdr.Value)
                    Case "my57_k95" : m_my57_k95 = XmlConvert.ToDouble(rdr.Value)
                    Case "bz67_a" : m_bz67_a = XmlConvert.ToBoolean(rdr.Value)
                    Case "bz67_n" : m_bz67_n = XmlConvert.ToDouble(rdr.Value)
                    Case "bz67_k05" : m_bz67_k05 = XmlConvert.ToDouble(rdr.Value)
                    Case "bz67_k95" : m_bz67_k95 = XmlConvert.ToDouble(rdr.Value)
                    Case "sk86_a" : m_sk86_a = XmlConvert.ToBoolean(rdr.Value)
                    Case "sk86_n" : m_sk86_n = XmlConvert.ToDouble(rdr.Value)
                    Case "sk86_k05" : m_sk86_k05 = XmlConvert.ToDouble(rdr.Value)
                    Case "sk86_k95" : m_sk86_k95 = XmlConvert.ToDouble(rdr.Value)
                    Case "ci98_a" : m_ci98_a = XmlConvert.ToBoolean(rdr.Value)
                    Case "ci98_n" : m_ci98_n = XmlConvert.ToDouble(rdr.Value)
                    Case "ci98_k05" : m_ci98_k05 = XmlConvert.ToDouble(rdr.Value)
                    Case "ci98_k95" : m_ci98_k95 = XmlConvert.ToDouble(rdr.Value)
                End Select
            Loop
            ' Returns from the attributes to the element and records its depth. Once a Read lands
            ' at this depth or shallower, the element has ended.
            rdr.MoveToElement()
            Dim dp As Integer = rdr.Depth
            rdr.Read()
            ' An element with no content ends reading here, and every statistics field keeps its
            ' current value.
            If rdr.Depth <= dp Then Exit Sub
            ' Non-element nodes such as whitespace or comments are skipped until the next child
            ' element. Reaching the element's end first stops reading, and the remaining
            ' statistics keep their values.
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp Then Exit Sub
            Loop
            ' Children are assigned by position, not by name, so the first child element always
            ' goes to Gibbs-Holtz and the fifth to Cubrinowski-Ishiara.
            m_gh57_ind.ConvertiDaXml(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp Then Exit Sub
            Loop
            m_my57_ind.ConvertiDaXml(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp Then Exit Sub
            Loop
            m_bz67_ind.ConvertiDaXml(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp Then Exit Sub
            Loop
            m_sk86_ind.ConvertiDaXml(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp Then Exit Sub
            Loop
            m_ci98_ind.ConvertiDaXml(rdr, ns_uri)
            ' The depth recorded above is passed to XmlConv.XmlEsciDaElemento to finish with this
            ' element.
            XmlConv.XmlEsciDaElemento(rdr, dp)
        End Sub

        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            ' With a prefix the name is qualified, e.g. "g" gives "g:GeoIntSptDr.Risultati". With
            ' Nothing or an empty string it is the bare element name.
            If String.IsNullOrEmpty(ns_prefix) Then
                Return "GeoIntSptDr.Risultati"
            Else
                Return ns_prefix & ":" & "GeoIntSptDr.Risultati"
            End If
        End Function

    End Class

End Class

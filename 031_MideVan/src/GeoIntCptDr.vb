Imports System.Drawing

''' <summary>
''' Opzioni di interpretazione di <see cref="IGeoProvaCPT">prove CPT</see> - Calcolo della densità relativa Dr.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoIntCptDr
  Implements ICloneable
  Implements IXmlConvertibile

#Region "Membri privati"

  ''' <summary>
  ''' One flag per correlation. These four flags are the whole state of the class: XML, Equals and
  ''' Clone cover exactly these fields, and a new field must be added to all three.
  ''' </summary>
  Dim m_sc78_a As Boolean
  Dim m_la83_a As Boolean
  Dim m_ja85_a As Boolean
  Dim m_ba86_a As Boolean

#End Region 'Membri privati

#Region "Costruttori"

  '
  ' Costruttori
  '
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''  Costruttore.
  '''  <para>Genera un nuovo oggetto <see cref="GeoIntCptDr"></see> con
  '''  tutte le opzioni di default.</para>
  ''' </summary>
  '''
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Sub New()
    ' Starts from the general defaults. An XML load into a new instance falls back to these values
    ' for any flag attribute it does not find.
    ImpostaPredefinito()

  End Sub

#End Region 'Costruttori

#Region "Metodi pubblici"

  '
  ' Metodi pubblici
  '

#Region "Schmertmann78Attivo"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Metodo Schmertmann (1976, 1978, 1986).
  ''' </summary>
  ''' 
  ''' <value>Vero/Falso</value>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Property Schmertmann78Attivo As Boolean
    Get
      Return m_sc78_a
    End Get
    Set(value As Boolean)
      m_sc78_a = value
    End Set
  End Property

#End Region 'Schmertmann78Attivo

#Region "Lancellotta83Attivo"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Metodo Lancellotta (1983).
  ''' </summary>
  ''' 
  ''' <value>Vero/Falso</value>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Property Lancellotta83Attivo As Boolean
    Get
      Return m_la83_a
    End Get
    Set(value As Boolean)
      m_la83_a = value
    End Set
  End Property

#End Region 'Lancellotta83Attivo

#Region "Jamiolkowski85Attivo"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Metodo Jamiolkowski (1985).
  ''' </summary>
  ''' 
  ''' <value>Vero/Falso</value>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Property Jamiolkowski85Attivo As Boolean
    Get
      Return m_ja85_a
    End Get
    Set(value As Boolean)
      m_ja85_a = value
    End Set
  End Property

#End Region 'Jamiolkowski85Attivo

#Region "Baldi86Attivo"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Metodo Baldi e altri (1986).
  ''' </summary>
  ''' 
  ''' <value>Vero/Falso</value>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Property Baldi86Attivo As Boolean
    Get
      Return m_ba86_a
    End Get
    Set(value As Boolean)
      m_ba86_a = value
    End Set
  End Property

#End Region 'Baldi86Attivo

#Region "ImpostaPredefinito"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Ripristina tutte le opzioni ai valori di default, indipendentemente dal
  '''   tipo di terreno.
  ''' </summary>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Sub ImpostaPredefinito()
    'Opzioni predefinite generiche (terreni coesivi o incoerenti)
    m_sc78_a = True
    m_la83_a = True
    m_ja85_a = True
    ' Baldi is the only correlation off by default.
    m_ba86_a = False

  End Sub

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Ripristina le opzioni predefinite in base al tipo e caratteristiche
  '''   del terreno fornito.
  ''' </summary>
  '''
  ''' <param name="cter"><see cref="GeoClasseTerreno">Classificazione di terreno</see></param>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Sub ImpostaPredefinito(ByVal cter As GeoClasseTerreno)
    ' Only coarse-grained soils get the general defaults. Every other category switches all
    ' correlations off, so NumeroMetodiAttivi returns 0 and the report tables get no method
    ' columns.
    If cter.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
      ImpostaPredefinito() 'Opzioni predefinite generiche (terreni coesivi o incoerenti)
    Else
      AttivaTutti(False)
    End If

  End Sub

#End Region 'ImpostaPredefinito

#Region "AttivaTutti"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Attiva/disattiva tutte le correlazioni.
  ''' </summary>
  '''
  ''' <param name="at">Attiva (Vero) o disattiva tutte le spunte.</param>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Sub AttivaTutti(ByVal at As Boolean)
    m_sc78_a = at
    m_la83_a = at
    m_ja85_a = at
    m_ba86_a = at

  End Sub

#End Region 'AttivaTutti

#Region "Attivo"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Verifica se l'opzione è attiva.
  ''' </summary>
  '''
  ''' <param name="m">Metodo di interpretazione</param>
  ''' 
  ''' <returns>"Vero"/"Falso"</returns> 
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Function Attivo(ByVal m As Geo.CptCorrelazioneDr) As Boolean

    Select Case m
      Case Geo.CptCorrelazioneDr.Schmertmann78
        Return m_sc78_a
      Case Geo.CptCorrelazioneDr.Lancellotta83
        Return m_la83_a
      Case Geo.CptCorrelazioneDr.Jamiolkowski85
        Return m_ja85_a
      Case Geo.CptCorrelazioneDr.Baldi86
        Return m_ba86_a
      Case Else
        ' Unknown codes count as inactive.
        Return False
    End Select

  End Function

#End Region 'Attivo

#Region "Attiva"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Attiva/disattiva l'elaborazione corrispondente al metodo di interpretazione
  '''   fornito.
  ''' </summary>
  '''
  ''' <param name="m">Metodo di interpretazione</param>
  ''' <param name="at">"Vero"/"Falso"</param>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Sub Attiva(ByVal m As Geo.CptCorrelazioneDr, ByVal at As Boolean)

    ' An unknown code is ignored: no flag changes and no error is raised.
    Select Case m
      Case Geo.CptCorrelazioneDr.Schmertmann78
        m_sc78_a = at
      Case Geo.CptCorrelazioneDr.Lancellotta83
        m_la83_a = at
      Case Geo.CptCorrelazioneDr.Jamiolkowski85
        m_ja85_a = at
      Case Geo.CptCorrelazioneDr.Baldi86
        m_ba86_a = at
    End Select

  End Sub

#End Region 'Attiva

#Region "NumeroMetodiAttivi"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Restituisce il numero di correlazioni attive.
  ''' </summary>
  '''
  ''' <returns>Numero di correlazioni</returns> 
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Function NumeroMetodiAttivi() As Integer
    ' Always equals the length of ElencoMetodiAttivi.
    Dim mtx As Integer = 0
    If m_sc78_a Then mtx += 1
    If m_la83_a Then mtx += 1
    If m_ja85_a Then mtx += 1
    If m_ba86_a Then mtx += 1
    Return mtx

  End Function

#End Region 'NumeroMetodiAttivi

#Region "ElencoMetodiAttivi"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Restituisce l'elenco delle correlazioni attive.
  ''' </summary>
  '''
  ''' <returns>Codici di correlazione</returns> 
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Function ElencoMetodiAttivi() As Geo.CptCorrelazioneDr()
    ' The order is fixed as Schmertmann, Lancellotta, Jamiolkowski, Baldi, whatever order the
    ' flags were set in. Table columns, summary rows and the legend all follow this order. With no
    ' active method the array is empty.
    Dim mtx As New Generic.List(Of Geo.CptCorrelazioneDr)
    If m_sc78_a Then mtx.Add(Geo.CptCorrelazioneDr.Schmertmann78)
    If m_la83_a Then mtx.Add(Geo.CptCorrelazioneDr.Lancellotta83)
    If m_ja85_a Then mtx.Add(Geo.CptCorrelazioneDr.Jamiolkowski85)
    If m_ba86_a Then mtx.Add(Geo.CptCorrelazioneDr.Baldi86)
    Return mtx.ToArray

  End Function

#End Region 'ElencoMetodiAttivi

#Region "CalcolaDr"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Calcola il valore della densità relativa Dr [%] a partire
  '''   da un punto della prova "cpt".
  ''' </summary>
  '''
  ''' <param name="str">Sondaggio</param>
  ''' <param name="cpt">Prova CPT</param>
  ''' <param name="icpt">Indice del punto nella prova CPT</param>
  ''' <param name="met">Codice di correlazione</param>
  ''' <param name="opz">Opzioni di analisi/calcolo</param>
  ''' 
  ''' <returns>Densità relativa Dr [%].</returns> 
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Function CalcolaDr(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, _
                            ByVal icpt As Integer, _
                            ByVal met As Geo.CptCorrelazioneDr, _
                            ByVal opz As GeoInterpretazione.OpzCalcoloCpt) As Double
    'Calcola resistenza in punta qc
    Dim qc As Double = GeoInterpretazione.CalcolaQc(str, cpt, icpt, opz)
    ' qc is computed before the switch, so it is evaluated even for an unknown code, which then
    ' returns 0.
    Select Case met
      Case Geo.CptCorrelazioneDr.Schmertmann78
        Return GeoInterpretazione.CptDrSchmertmann78(qc, str.TensSigma1v(cpt(icpt)))
      Case Geo.CptCorrelazioneDr.Lancellotta83
        Return GeoInterpretazione.CptDrLancellotta83(qc, str.TensSigma1v(cpt(icpt)))
      Case Geo.CptCorrelazioneDr.Jamiolkowski85
        Return GeoInterpretazione.CptDrJamiolkowski85(qc, str.TensSigma1v(cpt(icpt)))
      Case Geo.CptCorrelazioneDr.Baldi86
        'Determina il tipo di terreno
        Dim o_cter As GeoTerreno = Geo.StratoQuota(str, cpt(icpt))
        Dim tpsp As Integer = 0
        ' The layer is looked up at this point's depth. When no layer is found, or its OCR is not
        ' strictly above 1.0, the Baldi variant 0 is used. An OCR of exactly 1.0 gives 0.
        If o_cter IsNot Nothing AndAlso o_cter.OCR > 1.0# Then tpsp = 1
        Return GeoInterpretazione.CptDrBaldi86(qc, str.TensSigma1v(cpt(icpt)), tpsp)
      Case Else
        Return 0.0#
    End Select

  End Function

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Calcola i valori della densità relativa Dr [%] per ciascun punto
  '''   tra 'i0_cpt' e 'i1_cpt' della prova CPT 'cpt'.
  ''' </summary>
  '''
  ''' <param name="str">Sondaggio</param>
  ''' <param name="cpt">Prova CPT</param>
  ''' <param name="i0_cpt">Indice del primo punto nella prova CPT</param>
  ''' <param name="i1_cpt">Indice dell'ultimo punto nella prova CPT</param>
  ''' <param name="met">Codice di correlazione</param>
  ''' <param name="opz">Opzioni di analisi/calcolo</param>
  ''' 
  ''' <returns>Densità relativa Dr [%].</returns> 
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Function CalcolaDr(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, _
                            ByVal i0_cpt As Integer, ByVal i1_cpt As Integer, _
                            ByVal met As Geo.CptCorrelazioneDr, _
                            ByVal opz As GeoInterpretazione.OpzCalcoloCpt) As Double()
    ' A reversed range gives an empty array, and no per-point call is made.
    If i1_cpt < i0_cpt Then Return New Double() {}
    ' A VB array bound is the upper index, so the length is i1 - i0 + 1. Example: i0 = 3 and i1 =
    ' 7 give 5 values, with mtrx(0) holding point 3.
    Dim mtrx(i1_cpt - i0_cpt) As Double

    For i As Integer = i0_cpt To i1_cpt
      mtrx(i - i0_cpt) = CalcolaDr(str, cpt, i, met, opz)
    Next

    Return mtrx

  End Function

#End Region 'CalcolaDr

#Region "CalcolaDr+"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Calcola il valore della densità relativa Dr [%].
  '''   La funzione opera tra le quote determinate dalla profondità e dalla
  '''   profondità + spessore dello strato iesimo.
  ''' </summary>
  '''
  ''' <param name="str"><see cref="IGeoSondaggioVerticale">Sondaggio</see></param>
  ''' <param name="ist">Indice dello strato</param>
  ''' <param name="cpt"><see cref="IGeoProvaCPT">Prova CPT</see></param>
  ''' <param name="opz"><see cref="GeoInterpretazione.OpzCalcolo">Opzioni di analisi/calcolo comuni</see></param>
  ''' 
  ''' <returns>Oggetto che contiene i risultati</returns> 
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  Public Function CalcolaDr(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, _
                            ByVal cpt As IGeoProvaCPT, _
                            ByVal opz As GeoInterpretazione.OpzCalcolo) As GeoIntCptDr.Risultati
    Dim z0_str, z1_str As Double
    ' z0_str and z1_str are the top and bottom depths of layer ist. CPT points are selected by
    ' their depth within this range.
    str.ZStratoInd(ist, z0_str, z1_str)

    'Crea l'oggetto dei risultati
    Dim r As New GeoIntCptDr.Risultati

    'Determina gli indici del campione all'interno dello strato considerato
    Dim i0_cpt As Integer = -1 'Punto iniziale
    Dim i1_cpt As Integer = -1 'Punto finale
    ' Both indices start at -1. A negative index after the call means no usable point, and the
    ' check below then returns.
    Geo.IndiciDatiQuote(cpt, z0_str, z1_str, i0_cpt, i1_cpt)
    ' When the layer has no CPT points, the result comes back as constructed: Numerosita 0 and
    ' every flag False. Every aggregate then returns 0, and no method counts as computed.
    If i0_cpt < 0 OrElse i1_cpt < 0 OrElse i1_cpt < i0_cpt Then Return r 'Non sono presenti prove in questo intervallo

    'Numerosita` campionaria
    r.Numerosita = (i1_cpt - i0_cpt) + 1
    'Metodo STR78
    r.Schmertmann78Attivo = m_sc78_a
    ' Each result flag mirrors the option flag at the moment of the call, so later aggregation and
    ' the saved XML show which methods were actually computed. The sample size counts points
    ' inclusively: i0 = 10 and i1 = 24 give 15.
    If m_sc78_a Then
      'determina il valore medio della resistenza alla punta [kPa]
      r.Schmertmann78Qc = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf GeoInterpretazione.CalcolaQc, i0_cpt, i1_cpt).IndiciPosizione.MediaAritmetica
      'valutazione dei valori di Dr con correlazione di Schmertmann (1976/1978)
      Dim func_Dr As New Func(Of IGeoSondaggioVerticale, IGeoProvaCPT, Integer, GeoInterpretazione.OpzCalcoloCpt, Double) _
                      (Function(fnc_str As IGeoSondaggioVerticale, fnc_cpt As IGeoProvaCPT, fnc_i As Integer, fnc_opz As GeoInterpretazione.OpzCalcoloCpt)
                         Dim f_qc As Double = GeoInterpretazione.CalcolaQc(fnc_str, fnc_cpt, fnc_i, fnc_opz)
                         Return GeoInterpretazione.CptDrSchmertmann78(f_qc, fnc_str.TensSigma1v(fnc_cpt(fnc_i)))
                       End Function)
      ' Dr is evaluated at every point from i0 to i1, using that point's own qc and σ'v0. The
      ' statistics are taken over those per-point Dr values, not over a Dr computed from the mean
      ' qc. The mean qc stored just above is only for the report and does not feed Dr.
      Dim stat_Dr As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, func_Dr, i0_cpt, i1_cpt)
      r.Schmertmann78IndiciStatistici = stat_Dr
      'Valori caratteristici
      Dim k05 As Double = 0.0#
      Dim k95 As Double = 0.0#
      ' The characteristic values are derived from the Dr statistics, using the soil class of
      ' layer ist and the parameter code Dr. k05 and k95 start at 0 before the call.
      GeoInterpretazione.CalcolaValoriCaratteristici(r.Schmertmann78IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Dr, k05, k95)
      r.Schmertmann78Caratteristico05 = k05
      r.Schmertmann78Caratteristico95 = k95
    End If
    'Metodo LAN83
    r.Lancellotta83Attivo = m_la83_a
    ' These are the same steps as the Schmertmann block, with the Lancellotta correlation. The
    ' four blocks are independent of each other and differ only in the correlation and the fields
    ' they fill.
    If m_la83_a Then
      'determina il valore medio della resistenza alla punta [kPa]
      r.Lancellotta83Qc = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf GeoInterpretazione.CalcolaQc, i0_cpt, i1_cpt).IndiciPosizione.MediaAritmetica
      'valutazione dei valori di Dr con correlazione di Lancellotta (1983)
      Dim func_Dr As New Func(Of IGeoSondaggioVerticale, IGeoProvaCPT, Integer, GeoInterpretazione.OpzCalcoloCpt, Double) _
                      (Function(fnc_str As IGeoSondaggioVerticale, fnc_cpt As IGeoProvaCPT, fnc_i As Integer, fnc_opz As GeoInterpretazione.OpzCalcoloCpt)
                         Dim f_qc As Double = GeoInterpretazione.CalcolaQc(fnc_str, fnc_cpt, fnc_i, fnc_opz)
                         Return GeoInterpretazione.CptDrLancellotta83(f_qc, fnc_str.TensSigma1v(fnc_cpt(fnc_i)))
                       End Function)
      Dim stat_Dr As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, func_Dr, i0_cpt, i1_cpt)
      r.Lancellotta83IndiciStatistici = stat_Dr
      'Valori caratteristici
      Dim k05 As Double = 0.0#
      Dim k95 As Double = 0.0#
      GeoInterpretazione.CalcolaValoriCaratteristici(r.Lancellotta83IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Dr, k05, k95)
      r.Lancellotta83Caratteristico05 = k05
      r.Lancellotta83Caratteristico95 = k95
    End If
    'Metodo JAM85
    r.Jamiolkowski85Attivo = m_ja85_a
    ' These are the same steps as the Schmertmann block, with the Jamiolkowski correlation.
    If m_ja85_a Then
      'determina il valore medio della resistenza alla punta [kPa]
      r.Jamiolkowski85Qc = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf GeoInterpretazione.CalcolaQc, i0_cpt, i1_cpt).IndiciPosizione.MediaAritmetica
      'valutazione dei valori di Dr con correlazione di Jamiolkowski (1985)
      Dim func_Dr As New Func(Of IGeoSondaggioVerticale, IGeoProvaCPT, Integer, GeoInterpretazione.OpzCalcoloCpt, Double) _
                      (Function(fnc_str As IGeoSondaggioVerticale, fnc_cpt As IGeoProvaCPT, fnc_i As Integer, fnc_opz As GeoInterpretazione.OpzCalcoloCpt)
                         Dim f_qc As Double = GeoInterpretazione.CalcolaQc(fnc_str, fnc_cpt, fnc_i, fnc_opz)
                         Return GeoInterpretazione.CptDrJamiolkowski85(f_qc, fnc_str.TensSigma1v(fnc_cpt(fnc_i)))
                       End Function)
      Dim stat_Dr As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, func_Dr, i0_cpt, i1_cpt)
      r.Jamiolkowski85IndiciStatistici = stat_Dr
      'Valori caratteristici
      Dim k05 As Double = 0.0#
      Dim k95 As Double = 0.0#
      GeoInterpretazione.CalcolaValoriCaratteristici(r.Jamiolkowski85IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Dr, k05, k95)
      r.Jamiolkowski85Caratteristico05 = k05
      r.Jamiolkowski85Caratteristico95 = k95
    End If
    'Metodo BAL86
    r.Baldi86Attivo = m_ba86_a
    If m_ba86_a Then
      'determina il valore medio della resistenza alla punta [kPa]
      r.Baldi86Qc = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf GeoInterpretazione.CalcolaQc, i0_cpt, i1_cpt).IndiciPosizione.MediaAritmetica
      'valutazione dei valori di Dr con correlazione di Baldi e altri (1986)
      'determina il tipo di terreno
      Dim tpsp As Integer = 0
      ' The layer's OCR selects the Baldi variant for every point in the layer. Above 1.0 it gives
      ' 1; exactly 1.0 or less gives 0. The lambda captures tpsp, so these per-point values can
      ' differ from the single-point CalcolaDr, which looks up the layer at each point's depth
      ' instead.
      If str.StratoInd(ist).OCR > 1.0# Then tpsp = 1
      Dim func_Dr As New Func(Of IGeoSondaggioVerticale, IGeoProvaCPT, Integer, GeoInterpretazione.OpzCalcoloCpt, Double) _
                      (Function(fnc_str As IGeoSondaggioVerticale, fnc_cpt As IGeoProvaCPT, fnc_i As Integer, fnc_opz As GeoInterpretazione.OpzCalcoloCpt)
                         Dim f_qc As Double = GeoInterpretazione.CalcolaQc(fnc_str, fnc_cpt, fnc_i, fnc_opz)
                         Return GeoInterpretazione.CptDrBaldi86(f_qc, fnc_str.TensSigma1v(fnc_cpt(fnc_i)), tpsp)
                       End Function)
      Dim stat_Dr As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, func_Dr, i0_cpt, i1_cpt)
      r.Baldi86IndiciStatistici = stat_Dr
      'Valori caratteristici
      Dim k05 As Double = 0.0#
      Dim k95 As Double = 0.0#
      GeoInterpretazione.CalcolaValoriCaratteristici(r.Baldi86IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Dr, k05, k95)
      r.Baldi86Caratteristico05 = k05
      r.Baldi86Caratteristico95 = k95
    End If

    Return r

  End Function

#End Region 'CalcolaDr+

#Region "TabellaDr+"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Crea la tabella dei risultati della densità relativa Dr [%]
  '''   del sondaggio 'str' in corrispondenza delle quote determinate dalla
  '''   profondità e dalla profondità + spessore dello strato di indice ist.
  ''' </summary>
  '''
  ''' <param name="str"><see cref="IGeoSondaggioVerticale">Sondaggio</see></param>
  ''' <param name="ist">Indice dello strato</param>
  ''' <param name="cpt"><see cref="IGeoProvaCPT">Prova CPT</see></param>
  ''' <param name="opz"><see cref="GeoInterpretazione.OpzCalcoloCpt">Opzioni di analisi/calcolo CPT</see></param>
  ''' <param name="orel"><see cref="GeoInterpretazione.OpzRelazione">Opzioni per la stampa della relazione geotecnica</see></param>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Sub TabellaDr(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, _
                       ByVal cpt As IGeoProvaCPT, _
                       ByVal opz As GeoInterpretazione.OpzCalcoloCpt, _
                       ByVal orel As GeoInterpretazione.OpzRelazione)
    Dim z0_str, z1_str As Double
    str.ZStratoInd(ist, z0_str, z1_str)

    'Determina gli indici del campione all'interno dello strato considerato
    Dim i0_cpt As Integer = -1 'Punto iniziale
    Dim i1_cpt As Integer = -1 'Punto finale
    Geo.IndiciDatiQuote(cpt, z0_str, z1_str, i0_cpt, i1_cpt)
    ' These three checks match the single combined test in the layer CalcolaDr. When the layer has
    ' no usable points, no table is written at all.
    If i0_cpt < 0 Then Return 'Non sono presenti prove in questo strato
    If i1_cpt < 0 Then Return 'Errore col campione
    If i1_cpt < i0_cpt Then Return 'Non ci sono dati

    'Crea la tabella
    TabellaDr(str, cpt, i0_cpt, i1_cpt, opz, orel)

  End Sub

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Inserisce nella relazione un paragrafo descrittivo per ciascun metodo di
  '''   interpretazione della densità relativa Dr [%] di una prova CPT.
  ''' </summary>
  '''
  ''' <param name="opz"><see cref="GeoInterpretazione.OpzCalcolo">Opzioni di analisi/calcolo generali</see></param>
  ''' <param name="orel"><see cref="GeoInterpretazione.OpzRelazione">Opzioni per la stampa della relazione geotecnica</see></param>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Sub RelazioneMetodiDr(ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal orel As GeoInterpretazione.OpzRelazione)
    'Numero delle correlazioni
    Dim ncorr() As Geo.CptCorrelazioneDr = Me.ElencoMetodiAttivi
    'Descrive le singole correlazioni attive
    For i As Integer = 0 To ncorr.Length - 1
      ' Writes one paragraph per active method: the method name, a line break, then its
      ' description. Nothing is written when no method is active.
      Dim rtpr As RelEParagrafo = New RelEParagrafo(orel.Relazione)
      rtpr.Inserisci(GeoInterpretazione.CptDrNome(ncorr(i)), New RelStileTes(True, False))
      rtpr.ACapo()
      GeoInterpretazione.CptDrDescrizione(ncorr(i), rtpr)
    Next

  End Sub

#End Region 'TabellaDr+

#Region "RelazioneCalcoloDr+"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Inserisce nella relazione geotecnica un paragrafo con i risultati
  '''   della densità relativa Dr [%] con ciascuno dei metodi di interpretazione
  '''   proposti.
  ''' </summary>
  '''
  ''' <param name="str"><see cref="IGeoSondaggioVerticale">Sondaggio</see></param>
  ''' <param name="ist">Indice dello strato</param>
  ''' <param name="cpt"><see cref="IGeoProvaCPT">Prova CPT</see></param>
  ''' <param name="opz"><see cref="GeoInterpretazione.OpzCalcolo">Opzioni di analisi/calcolo generali</see></param>
  ''' <param name="r"><see cref="GeoIntCptDr.Risultati">Risultati</see></param>
  ''' <param name="orel"><see cref="GeoInterpretazione.OpzRelazione">Opzioni per la stampa della relazione geotecnica</see></param>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Sub RelazioneCalcoloDr(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, _
                                ByVal cpt As IGeoProvaCPT, _
                                ByVal opz As GeoInterpretazione.OpzCalcolo, _
                                ByVal r As Risultati, _
                                ByVal orel As GeoInterpretazione.OpzRelazione)
    'Opzioni generali
    Dim o As UMis.OpzTesto = UMis.OpzTesto.Predefinito

    'Tabella
    Dim rtab As New RelETabella(orel.Relazione)

    'Intestazione tabella
    Dim rtrg As New RelTabRiga(rtab)
    Dim rtcl As New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    rtcl.Inserisci("Prova CPT (Cone Penetration Test) - ")
    rtcl.Inserisci("Correlazioni q")
    rtcl.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
    rtcl.Inserisci(" - D")
    rtcl.Inserisci("R", RelStileTes.RelPosTesto.Pedice)
    rtcl.Inserisci(" [%]")
    ' Indefinito means no statistical approach is set. In that case the sample-size line and the
    ' k05/k95 columns are left out. The header then spans 5 columns (reference, qc, Dr min, max,
    ' mean) instead of 7.
    If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
      rtcl.ACapo()
      rtcl.Inserisci(String.Format("Numerosità campionaria = {0} ", r.Numerosita))
      ' Numeroso always counts as a large sample. Indefinito decides by count, using a strict
      ' comparison: with a threshold of 30, n = 30 is a small sample and n = 31 a large one. Any
      ' other setting counts as a small sample.
      If opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Numeroso OrElse _
         (opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Indefinito AndAlso r.Numerosita > opz.OpzioniStatistica.ApproccioStatisticoNumerositaDiscriminante) Then
        rtcl.Inserisci("(analisi statistica con campione numeroso)")
      Else
        rtcl.Inserisci("(analisi statistica con campione scarso)")
      End If
      'Opzioni di unione celle
      rtcl.IntervalloColonne = 7
    Else
      'Opzioni di unione celle
      rtcl.IntervalloColonne = 5
    End If

    'Riga dei titoli
    RelazioneCalcoloDrRigaTitoli(rtab, cpt.DatiStrumento.TipoPunta, opz, orel)

    'Righe dei dati
    RelazioneCalcoloDrRigheValori(rtab, opz, r, orel)

  End Sub

  ''' <summary>
  ''' Writes one data row per point from i0_cpt to i1_cpt inclusive. The caller guarantees 0 &lt;=
  ''' i0_cpt &lt;= i1_cpt.
  ''' </summary>
  Private Sub TabellaDr(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, _
                        ByVal i0_cpt As Integer, ByVal i1_cpt As Integer, _
                        ByVal opz As GeoInterpretazione.OpzCalcoloCpt, _
                        ByVal orel As GeoInterpretazione.OpzRelazione)
    'Numero delle correlazioni
    Dim ncorr() As Geo.CptCorrelazioneDr = Me.ElencoMetodiAttivi

    'Opzioni generali
    Dim o As UMis.OpzTesto = UMis.OpzTesto.Predefinito

    'Tabella
    Dim rtab As New RelETabella(orel.Relazione)

    'Intestazione tabella: Unisce ...
    Dim rtrg As New RelTabRiga(rtab)
    Dim rtcl As New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    ' The header spans every column: z, σ'v0, qc, the optional qt, and one column per method.
    ' Example: a piezocone with correction and three methods gives 4 + 3 = 7. The same piezocone
    ' test appears in the header, name, unit, data and legend rows, and it must stay identical in
    ' all of them or the rows will have different widths.
    If (cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono) AndAlso (opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno) Then
      'le 2 colonne iniziali, le 2 centrali e quelle varibili, 
      'in corrispondenza del tipo di terreno predominante
      rtcl.IntervalloColonne = 4 + ncorr.Length   'qc, qt, metodi
    Else
      'le 2 colonne iniziali, quella centrale e quelle varibili, 
      'in corrispondenza del tipo di terreno predominante
      rtcl.IntervalloColonne = 3 + ncorr.Length  'qc, metodi
    End If
    rtcl.Inserisci("Prova CPT (Cone Penetration Test) - ")
    rtcl.Inserisci("Correlazioni q")
    rtcl.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
    rtcl.Inserisci(" - D")
    rtcl.Inserisci("R", RelStileTes.RelPosTesto.Pedice)
    rtcl.Inserisci(" [%]")

    'Riga con nomi
    rtrg = New RelTabRiga(rtab)
    'z [m]
    rtcl = New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    rtcl.Inserisci("z")
    'sigma v0 [kPa]
    rtcl = New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    rtcl.Inserisci("s", RelStileTes.RelCarTipo.Greco)
    rtcl.Inserisci("'")
    rtcl.Inserisci("v0", RelStileTes.RelPosTesto.Pedice)
    'qc [kPa]
    rtcl = New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    rtcl.Inserisci("q")
    rtcl.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
    ' The qt column exists only for a piezocone whose qc correction is not Nessuno.
    If (cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono) AndAlso (opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno) Then
      rtcl = New RelTabCella(rtrg)
      rtcl.StileCrea()
      rtcl.Stile.SfoColore = Color.LightGray
      'qt [kPa]
      rtcl.Inserisci("q")
      rtcl.Inserisci("t", RelStileTes.RelPosTesto.Pedice)
    End If
    'correlazioni
    For i As Integer = 0 To ncorr.Length - 1
      rtcl = New RelTabCella(rtrg)
      rtcl.StileCrea()
      rtcl.Stile.SfoColore = Color.LightGray
      rtcl.Inserisci(GeoInterpretazione.CptDrSimbolo(ncorr(i)))
    Next

    'Riga con unita` di misura
    rtrg = New RelTabRiga(rtab)
    'z [m]
    rtcl = New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    rtcl.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, o.OpzioniSimbolo)
    'sigma v0 [kPa]
    rtcl = New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    rtcl.Inserisci(UMisConvenzioni.Tipologia.Pression, orel.UMConvenzioni, o.OpzioniSimbolo)
    'qc [kPa]
    rtcl = New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    rtcl.Inserisci(UMisConvenzioni.Tipologia.Pression, orel.UMConvenzioni, o.OpzioniSimbolo)
    If (cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono) AndAlso (opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno) Then
      'qt [kPa]
      rtcl = New RelTabCella(rtrg)
      rtcl.StileCrea()
      rtcl.Stile.SfoColore = Color.LightGray
      rtcl.Inserisci(UMisConvenzioni.Tipologia.Pression, orel.UMConvenzioni, o.OpzioniSimbolo)
    End If
    'correlazioni in [%]
    For i As Integer = 0 To ncorr.Length - 1
      rtcl = New RelTabCella(rtrg)
      rtcl.StileCrea()
      rtcl.Stile.SfoColore = Color.LightGray
      rtcl.Inserisci("[%]")
    Next

    'Valori
    Dim val_qc As Double
    Dim val_rit As Double
    Dim i_cor As Integer
    Dim i_tpsp As Integer
    Dim o_cter As GeoTerreno
    For i_cpt = i0_cpt To i1_cpt
      rtrg = New RelTabRiga(rtab)
      'z [m]
      rtcl = New RelTabCella(rtrg)
      rtcl.Inserisci(cpt(i_cpt), UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, o.OpzioniNumero)
      'sigma v0 [kPa]
      rtcl = New RelTabCella(rtrg)
      rtcl.Inserisci(str.TensSigma1v(cpt(i_cpt)), UMisConvenzioni.Tipologia.Pression, orel.UMConvenzioni, o.OpzioniNumero)
      'qc [kPa]
      val_qc = GeoInterpretazione.CalcolaQc(str, cpt, i_cpt, opz)
      ' With correction, the raw reading from Geo.QcInd goes under qc and the value from CalcolaQc
      ' goes under qt. Otherwise the CalcolaQc value goes under qc alone. The correlations always
      ' use the CalcolaQc value.
      If (cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono) AndAlso (opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno) Then
        rtcl = New RelTabCella(rtrg)
        rtcl.Inserisci(Geo.QcInd(cpt, i_cpt), UMisConvenzioni.Tipologia.Pression, orel.UMConvenzioni, o.OpzioniNumero)
        rtcl = New RelTabCella(rtrg)
        rtcl.Inserisci(val_qc, UMisConvenzioni.Tipologia.Pression, orel.UMConvenzioni, o.OpzioniNumero)
      Else
        rtcl = New RelTabCella(rtrg)
        rtcl.Inserisci(val_qc, UMisConvenzioni.Tipologia.Pression, orel.UMConvenzioni, o.OpzioniNumero)
      End If

      'valutazione dei valori con diverse correlazioni
      For i_cor = 0 To ncorr.Length - 1
        ' Reset for each method, so a code not handled below writes 0 rather than the previous
        ' method's value.
        val_rit = 0.0#
        ' The cases are listed in a different order from ElencoMetodiAttivi, but each cell follows
        ' ncorr, so the column order is the list order.
        Select Case ncorr(i_cor)
          Case Geo.CptCorrelazioneDr.Baldi86
            'Determina il tipo di terreno
            o_cter = Geo.StratoQuota(str, cpt(i_cpt))
            i_tpsp = 0
            ' Same OCR rule as the single-point CalcolaDr: the layer at this depth with OCR
            ' strictly above 1.0 gives 1; otherwise, or with no layer, 0.
            If o_cter IsNot Nothing AndAlso o_cter.OCR > 1.0# Then i_tpsp = 1

            'Applica la correlazione
            val_rit = GeoInterpretazione.CptDrBaldi86(val_qc, str.TensSigma1v(cpt(i_cpt)), i_tpsp)
          Case Geo.CptCorrelazioneDr.Lancellotta83
            'Applica la correlazione
            val_rit = GeoInterpretazione.CptDrLancellotta83(val_qc, str.TensSigma1v(cpt(i_cpt)))
          Case Geo.CptCorrelazioneDr.Jamiolkowski85
            'Applica la correlazione
            val_rit = GeoInterpretazione.CptDrJamiolkowski85(val_qc, str.TensSigma1v(cpt(i_cpt)))
          Case Geo.CptCorrelazioneDr.Schmertmann78
            'Applica la correlazione
            val_rit = GeoInterpretazione.CptDrSchmertmann78(val_qc, str.TensSigma1v(cpt(i_cpt)))
        End Select
        rtcl = New RelTabCella(rtrg)
        ' N1 gives one decimal in the current culture's format. Example: 67.46 is written as 67.5,
        ' with the culture's decimal separator.
        rtcl.Inserisci(String.Format("{0:N1}", val_rit))
      Next
    Next

    'Riferimenti
    rtrg = New RelTabRiga(rtab)
    rtcl = New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    ' The legend spans the full width and must match the header span computed above.
    If (cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono) AndAlso (opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno) Then
      'le 2 colonne iniziali, le 2 centrali e quelle varibili, 
      'in corrispondenza del tipo di terreno predominante
      rtcl.IntervalloColonne = 4 + ncorr.Length   'qc, qt, metodi
    Else
      'le 2 colonne iniziali, quella centrale e quelle varibili, 
      'in corrispondenza del tipo di terreno predominante
      rtcl.IntervalloColonne = 3 + ncorr.Length  'qc, metodi
    End If
    For i_knr = 0 To ncorr.Length - 1
      ' Legend entries are joined by "; ", with no separator before the first entry.
      If i_knr > 0 Then rtcl.Inserisci("; ")
      rtcl.Inserisci(GeoInterpretazione.CptDrSimbolo(ncorr(i_knr)))
      rtcl.Inserisci(" = ")
      rtcl.Inserisci(GeoInterpretazione.CptDrNome(ncorr(i_knr)))
    Next

  End Sub

  ''' <summary>
  ''' Title row of the per-method summary table. Its cell count must match the header span: 5 cells,
  ''' or 7 when a statistical approach is set.
  ''' </summary>
  Private Sub RelazioneCalcoloDrRigaTitoli(ByVal rtab As RelETabella, _
                                           ByVal tp As Geo.CptTipoPunta, _
                                           ByVal opz As GeoInterpretazione.OpzCalcolo, _
                                           ByVal orel As GeoInterpretazione.OpzRelazione)
    'Opzioni generali
    Dim o As UMis.OpzTesto = UMis.OpzTesto.Predefinito

    Dim rtrg As New RelTabRiga(rtab)
    Dim rtcl As New RelTabCella(rtrg)

    'Riferimento
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    rtcl.Inserisci("Riferimento")

    rtcl = New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    'simbolo
    rtcl.Inserisci("q")
    ' The label reads qt,med for a corrected piezocone, because the stored mean comes from
    ' CalcolaQc. In that case it is the value TabellaDr places under qt.
    If (tp = Geo.CptTipoPunta.Piezocono) AndAlso _
       (opz.OpzioniCpt.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno) Then
      rtcl.Inserisci("t,med", RelStileTes.RelPosTesto.Pedice)
    Else
      rtcl.Inserisci("c,med", RelStileTes.RelPosTesto.Pedice)
    End If
    'unita` di misura
    rtcl.Inserisci(" ")
    rtcl.Inserisci(UMisConvenzioni.Tipologia.Pression, orel.UMConvenzioni, o.OpzioniSimbolo)

    rtcl = New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    'simbolo
    rtcl.Inserisci("D")
    rtcl.Inserisci("R,min", RelStileTes.RelPosTesto.Pedice)
    'unita` di misura
    'Poiche` attualmente il sistema tratta solo valori decimali, la
    'densita` relativa e` espressa in termini di percentuale [%] e
    'non in "t.q.". Tuttavia attualmente non è possibile visualizzare
    'il simbolo "%" in modo corretto (ANSI o UNICODE) e allora si usa
    'il simbolo Times New Roman.

    rtcl = New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    rtcl.Inserisci("D")
    rtcl.Inserisci("R,max", RelStileTes.RelPosTesto.Pedice)

    rtcl = New RelTabCella(rtrg)
    rtcl.StileCrea()
    rtcl.Stile.SfoColore = Color.LightGray
    rtcl.Inserisci("D")
    rtcl.Inserisci("R,med", RelStileTes.RelPosTesto.Pedice)

    ' The two characteristic-value columns appear only when a statistical approach is set. This
    ' gives 7 title cells, matching the header span.
    If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
      rtcl = New RelTabCella(rtrg)
      rtcl.StileCrea()
      rtcl.Stile.SfoColore = Color.LightGray
      rtcl.Inserisci("D")
      rtcl.Inserisci("R,k,05", RelStileTes.RelPosTesto.Pedice)

      rtcl = New RelTabCella(rtrg)
      rtcl.StileCrea()
      rtcl.Stile.SfoColore = Color.LightGray
      rtcl.Inserisci("D")
      rtcl.Inserisci("R,k,95", RelStileTes.RelPosTesto.Pedice)
    End If

  End Sub

  ''' <summary>
  ''' Writes one row per active method in list order. Two summary rows follow when more than one
  ''' method is active.
  ''' </summary>
  Private Sub RelazioneCalcoloDrRigheValori(ByVal rtab As RelETabella, _
                                            ByVal opz As GeoInterpretazione.OpzCalcolo, _
                                            ByVal r As Risultati, _
                                            ByVal orel As GeoInterpretazione.OpzRelazione)
    'Numero delle correlazioni
    Dim ncorr() As Geo.CptCorrelazioneDr = Me.ElencoMetodiAttivi

    'Opzioni generali
    Dim o As UMis.OpzTesto = UMis.OpzTesto.Predefinito

    'Determina i valori distintivi
    For i As Integer = 0 To ncorr.Length - 1
      'Aggiunge una nuova riga
      Dim rtrg As New RelTabRiga(rtab)
      Dim rtcl As RelTabCella

      'Nome della correlazione
      rtcl = New RelTabCella(rtrg)
      rtcl.Inserisci(GeoInterpretazione.CptDrNome(ncorr(i)))

      'qc [kPa]
      rtcl = New RelTabCella(rtrg)
      ' r is read through the options' current active list, not through r's own flags. r must
      ' therefore come from CalcolaDr with the same option state. A method active here but not in
      ' r shows 0 and the values of an empty index set.
      rtcl.Inserisci(r.Qc(ncorr(i)), UMisConvenzioni.Tipologia.Pression, orel.UMConvenzioni, o.OpzioniNumero)

      'Valori relativi agli indici di posizione
      'Valore minimo
      'Poiche` attualmente il sistema tratta solo valori decimali, la
      'densita` relativa e` espressa in termini di percentuale [%] e
      'non in "t.q.". Tuttavia attualmente non è possibile visualizzare
      'il simbolo "%" in modo corretto (ANSI o UNICODE) e allora si usa
      'il simbolo Times New Roman.

      rtcl = New RelTabCella(rtrg)
      ' Minimum, maximum and mean are taken over the per-point Dr values of the layer, each
      ' written with one decimal.
      rtcl.Inserisci(String.Format("{0:N1}", r.IndiciStatistici(ncorr(i)).IndiciPosizione.Minimo))
      'Valore massimo
      rtcl = New RelTabCella(rtrg)
      rtcl.Inserisci(String.Format("{0:N1}", r.IndiciStatistici(ncorr(i)).IndiciPosizione.Massimo))
      'Valore medio
      rtcl = New RelTabCella(rtrg)
      rtcl.Inserisci(String.Format("{0:N1}", r.IndiciStatistici(ncorr(i)).IndiciPosizione.MediaAritmetica))

      'Valore caratteristico 5% inferiore
      'Valore caratteristico 95% superiore
      If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
        rtcl = New RelTabCella(rtrg)
        rtcl.Inserisci(String.Format("{0:N1}", r.Caratteristico05(ncorr(i))))
        rtcl = New RelTabCella(rtrg)
        rtcl.Inserisci(String.Format("{0:N1}", r.Caratteristico95(ncorr(i))))
      End If
    Next

    'Media dei valori
    If ncorr.Length > 1 Then
      'Valore medio
      Dim rtrg As RelTabRiga = New RelTabRiga(rtab)
      ' The summary rows exist only with two or more methods. The label spans 5 columns followed
      ' by two value cells, or 4 columns followed by one value cell, giving 7 or 5 in total to
      ' match the header.
      Dim rtcl As RelTabCella = New RelTabCella(rtrg)
      rtcl.Inserisci("Valore medio (tra le correlazioni)")
      If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
        rtcl.IntervalloColonne = 5
      Else
        rtcl.IntervalloColonne = 4  '(indici di posizione)
      End If

      If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
        'Valore caratteristico 5% inferiore
        rtcl = New RelTabCella(rtrg)
        ' Medio: the mean across the active methods of their 5% values, and below of their 95%
        ' values.
        rtcl.Inserisci(String.Format("{0:N1}", r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.Medio)), New RelStileTes(False, True))

        'Valore caratteristico 95% superiore
        rtcl = New RelTabCella(rtrg)
        rtcl.Inserisci(String.Format("{0:N1}", r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.Medio)), New RelStileTes(False, True))
      Else
        'Valore medio
        rtcl = New RelTabCella(rtrg)
        rtcl.Inserisci(String.Format("{0:N1}", r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.Medio)), New RelStileTes(False, True))
      End If


      'Piu' cautelativo
      rtrg = New RelTabRiga(rtab)
      rtcl = New RelTabCella(rtrg)
      rtcl.Inserisci("Valore più cautelativo (tra le correlazioni)")
      If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
        rtcl.IntervalloColonne = 5
      Else
        rtcl.IntervalloColonne = 4
      End If

      If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
        'Valore caratteristico 5% inferiore
        rtcl = New RelTabCella(rtrg)
        ' PiuSevero: the smallest 5% value and the largest 95% value. Without a statistical
        ' approach, the smallest per-method mean is shown instead.
        rtcl.Inserisci(String.Format("{0:N1}", r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.PiuSevero)), New RelStileTes(False, True))

        'Valore caratteristico 95% superiore
        rtcl = New RelTabCella(rtrg)
        rtcl.Inserisci(String.Format("{0:N1}", r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.PiuSevero)), New RelStileTes(False, True))
      Else
        'Valore medio
        rtcl = New RelTabCella(rtrg)
        rtcl.Inserisci(String.Format("{0:N1}", r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.PiuSevero)), New RelStileTes(False, True))
      End If
    End If

  End Sub

#End Region 'RelazioneCalcoloDr+

#End Region 'Metodi pubblici

#Region "Gestione campioni interni"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Interfaccia ICloneable.
  ''' </summary>
  '''
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Private Function CloneObj() As Object Implements ICloneable.Clone
    Return Clone()
  End Function

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Clona l'oggetto corrente.
  ''' </summary>
  '''
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Function Clone() As GeoIntCptDr
    ' Every field is a Boolean, so a shallow MemberwiseClone already gives a fully independent
    ' copy.
    Return CType(MemberwiseClone(), GeoIntCptDr)
  End Function

#End Region 'Gestione campioni interni

#Region "Uguaglianza"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Restituisce se l'oggetto fornito è uguale a questo.
  ''' </summary>
  ''' 
  ''' <param name="obj">Oggetto da confrontare</param>
  ''' 
  ''' <returns>Vero/Falso</returns>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' Only the four flags are compared, so an object and its Clone always compare equal.
    If obj Is Nothing Then Return False 'Parametro non valido
    If Not TypeOf obj Is GeoIntCptDr Then Return False 'Tipo non valido
    Dim o As GeoIntCptDr = DirectCast(obj, GeoIntCptDr)
    If Me.m_sc78_a <> o.m_sc78_a Then Return False
    If Me.m_la83_a <> o.m_la83_a Then Return False
    If Me.m_ja85_a <> o.m_ja85_a Then Return False
    If Me.m_ba86_a <> o.m_ba86_a Then Return False

    Return True

  End Function

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Restituisce se i due oggetti forniti risultano uguali.
  ''' </summary>
  ''' 
  ''' <param name="a">Primo oggetto da confrontare</param>
  ''' <param name="b">Secondo oggetto da confrontare</param>
  ''' 
  ''' <returns>Vero/Falso</returns>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Overloads Shared Operator =(ByVal a As GeoIntCptDr, ByVal b As GeoIntCptDr) As Boolean
    ' A Nothing left operand equals only a Nothing right operand.
    If CObj(a) Is Nothing Then Return CObj(b) Is Nothing
    Return a.Equals(b)
  End Operator

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Restituisce se i due oggetti forniti risultano diversi.
  ''' </summary>
  ''' 
  ''' <param name="a">Primo oggetto da confrontare</param>
  ''' <param name="b">Secondo oggetto da confrontare</param>
  ''' 
  ''' <returns>Vero/Falso</returns>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Overloads Shared Operator <>(ByVal a As GeoIntCptDr, ByVal b As GeoIntCptDr) As Boolean
    ' Defined as the negation of =, including the Nothing behaviour described there.
    Return Not a = b
  End Operator

#End Region ' Uguaglianza

#Region "Conversione in / da Xml"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Converte l'oggetto in rappresentazione xml compatibile con lo schema "Xsd".
  ''' </summary>
  ''' 
  ''' <param name="wrt">Oggetto <see cref="Xml.XmlWriter"></see>da utilizzare per la scrittura.</param>
  ''' <param name="ns_uri">Uri del namespace (vuoto se nessuno).</param>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml

    'Elemento di partenza
    wrt.WriteStartElement("GeoIntCptDr", ns_uri)

    '[attributo] Numero di versione 
    wrt.WriteAttributeString("versione", ns_uri, "1.0")

    '[attributo] spunta "STR78"
    wrt.WriteAttributeString("sc78_a", ns_uri, Xml.XmlConvert.ToString(m_sc78_a))
    '[attributo] spunta "LAN83"
    wrt.WriteAttributeString("la83_a", ns_uri, Xml.XmlConvert.ToString(m_la83_a))
    '[attributo] spunta "JAM85"
    wrt.WriteAttributeString("ja85_a", ns_uri, Xml.XmlConvert.ToString(m_ja85_a))
    '[attributo] spunta "BAL86"
    wrt.WriteAttributeString("ba86_a", ns_uri, Xml.XmlConvert.ToString(m_ba86_a))

    'Chiude elemento
    wrt.WriteEndElement()

  End Sub

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Crea un oggetto da una rappresentazione xml compatibile con lo schema "Xsd".
  ''' </summary>
  ''' 
  ''' <param name="rdr"><see cref="Xml.XmlReader">Reader</see> da utilizzare per la codifica.</param>
  ''' <param name="ns_uri">Uri del namespace (vuoto se nessuno).</param>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml

    'Legge gli attributi come proprieta`
    If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntCptDr" Then Throw New ErrXmlConvNomeElementoException("GeoIntCptDr", rdr.LocalName)

    ' Loading requires "versione" to be the very first attribute of the element, which is why
    ' ConvertiInXml writes it before the four flags. A document with the right attributes in
    ' another order fails here even when the version is correct. Only the exact text "1.0" is
    ' accepted; any other version throws before any flag is read.
    If rdr.MoveToFirstAttribute = False OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoIntCptDr", "versione")
    If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoIntCptDr", rdr.Value)

    ' After the version, the flag attributes may come in any order, and unknown attribute names
    ' are ignored without error. A flag missing from the element keeps the value this object
    ' already holds. Loading into a freshly constructed instance therefore leaves the constructor
    ' defaults (Schmertmann, Lancellotta and Jamiolkowski on, Baldi off) for any absent flag.
    Do While rdr.MoveToNextAttribute
      Select Case rdr.LocalName
        Case "sc78_a" : m_sc78_a = Xml.XmlConvert.ToBoolean(rdr.Value)
        Case "la83_a" : m_la83_a = Xml.XmlConvert.ToBoolean(rdr.Value)
        Case "ja85_a" : m_ja85_a = Xml.XmlConvert.ToBoolean(rdr.Value)
        Case "ba86_a" : m_ba86_a = Xml.XmlConvert.ToBoolean(rdr.Value)
      End Select
    Loop

    ' The reader is still on an attribute here. Skip moves past the whole element that owns it,
    ' children included, so the caller continues at the next sibling node.
    rdr.Skip()

  End Sub

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Nome dell'elemento Xml in cui viene convertito l'oggetto.
  ''' </summary>
  ''' 
  ''' <param name="ns_prefix">Prefisso del namespace</param>
  ''' 
  ''' <returns>Stringa</returns>
  ''' 
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
    ' A Nothing or empty prefix gives the bare element name; otherwise the result has the form
    ' "prefix:GeoIntCptDr".
    If String.IsNullOrEmpty(ns_prefix) Then
      Return "GeoIntCptDr"
    Else
      Return ns_prefix & ":" & "GeoIntCptDr"
    End If

  End Function

#End Region 'Conversione in / da Xml

#Region "Funzioni"

  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Risultati dell'interpretazione della densità relativa Dr [%]
  '''   di una prova CPT con determinazione della resistenza alla punta qc [kPa]
  '''   globalmente su tutta la lunghezza della prova.
  ''' </summary>
  '''
  ''' <remarks></remarks>
  ''' -------------------------------------------------------------------------------
  '''
  <Serializable()> _
  Public NotInheritable Class Risultati
    Implements ICloneable
    Implements IXmlConvertibile

#Region "Membri privati"

    ''' <summary>
    ''' Per method the object holds an active flag, the mean qc, the Dr statistics and the 5%/95%
    ''' characteristic values. m_n is the shared sample size. Clone, Equals, the copy constructor
    ''' and both XML methods must all cover every one of these fields.
    ''' </summary>
    Dim m_n As Integer
    Dim m_sc78_a As Boolean, m_sc78_qc As Double, m_sc78_ind As StatIndici, m_sc78_k05 As Double, m_sc78_k95 As Double
    Dim m_la83_a As Boolean, m_la83_qc As Double, m_la83_ind As StatIndici, m_la83_k05 As Double, m_la83_k95 As Double
    Dim m_ja85_a As Boolean, m_ja85_qc As Double, m_ja85_ind As StatIndici, m_ja85_k05 As Double, m_ja85_k95 As Double
    Dim m_ba86_a As Boolean, m_ba86_qc As Double, m_ba86_ind As StatIndici, m_ba86_k05 As Double, m_ba86_k95 As Double

#End Region 'Membri privati

#Region "Costruttori"

    '
    ' Costruttori
    '
    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''  Costruttore.
    '''  <para>Genera un nuovo oggetto <see cref="GeoIntCptDr.Risultati"></see>
    '''  azzerato.</para>
    ''' </summary>
    '''
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Sub New()
      ' Each StatIndici starts as a new empty object rather than Nothing. Aggregates, tables and
      ' XML writing can then read or write indices even for methods that were never computed.
      m_n = 0
      m_sc78_a = False
      m_sc78_qc = 0.0#
      m_sc78_ind = New StatIndici
      m_sc78_k05 = 0.0#
      m_sc78_k95 = 0.0#
      m_la83_a = False
      m_la83_qc = 0.0#
      m_la83_ind = New StatIndici
      m_la83_k05 = 0.0#
      m_la83_k95 = 0.0#
      m_ja85_a = False
      m_ja85_qc = 0.0#
      m_ja85_ind = New StatIndici
      m_ja85_k05 = 0.0#
      m_ja85_k95 = 0.0#
      m_ba86_a = False
      m_ba86_qc = 0.0#
      m_ba86_ind = New StatIndici
      m_ba86_k05 = 0.0#
      m_ba86_k95 = 0.0#
    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''  Costruttore.
    '''  <para>Genera un nuovo oggetto <see cref="GeoIntCptDr.Risultati"></see>
    '''  a partire da un esistente.</para>
    ''' </summary>
    '''
    ''' <param name="o">Oggetto da cui copiare i valori.</param>
    '''
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Sub New(ByVal o As GeoIntCptDr.Risultati)
      m_n = o.m_n
      ' Same deep copy as Clone: the scalar fields are copied and each StatIndici is rebuilt from
      ' the source's, so the two objects share no index instance.
      m_sc78_a = o.m_sc78_a : m_sc78_qc = o.m_sc78_qc : m_sc78_ind = New StatIndici(o.m_sc78_ind) : m_sc78_k05 = o.m_sc78_k05 : m_sc78_k95 = o.m_sc78_k95
      m_la83_a = o.m_la83_a : m_la83_qc = o.m_la83_qc : m_la83_ind = New StatIndici(o.m_la83_ind) : m_la83_k05 = o.m_la83_k05 : m_la83_k95 = o.m_la83_k95
      m_ja85_a = o.m_ja85_a : m_ja85_qc = o.m_ja85_qc : m_ja85_ind = New StatIndici(o.m_ja85_ind) : m_ja85_k05 = o.m_ja85_k05 : m_ja85_k95 = o.m_ja85_k95
      m_ba86_a = o.m_ba86_a : m_ba86_qc = o.m_ba86_qc : m_ba86_ind = New StatIndici(o.m_ba86_ind) : m_ba86_k05 = o.m_ba86_k05 : m_ba86_k95 = o.m_ba86_k95

    End Sub

#End Region 'Costruttori

#Region "Metodi pubblici"

    '
    ' Proprieta` generiche
    '
#Region "Numerosita"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Proprietà generica.
    '''   Numerosità campionaria.
    ''' </summary>
    ''' 
    ''' <value>Numero del campione.</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Numerosita As Integer
      Get
        Return m_n
      End Get
      Set(value As Integer)
        m_n = value
      End Set
    End Property

#End Region 'Numerosita

    '
    ' Proprieta` specifiche
    '
#Region "SchmertmannAttivo"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Seleziona se il risultato va calcolato ("Vero") o meno ("Falso").
    ''' </summary>
    ''' 
    ''' <value>Vero/Falso</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Schmertmann78Attivo As Boolean
      Get
        Return m_sc78_a
      End Get
      Set(value As Boolean)
        m_sc78_a = value
      End Set
    End Property

#End Region 'SchmertmannAttivo

#Region "SchmertmannQc"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Resistenza alla punta Qc [kPa] della prova CPT interpretata
    '''   globalmente con la correlazione di Schmertmann (1976/1978).
    ''' </summary>
    ''' 
    ''' <value>Qc [kPa].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Schmertmann78Qc As Double
      Get
        Return m_sc78_qc
      End Get
      Set(value As Double)
        m_sc78_qc = value
      End Set
    End Property

#End Region 'SchmertmannQc

#Region "SchmertmannIndiciStatistici"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Indici statistici calcolati con la correlazione di Schmertmann (1976/1978).
    ''' </summary>
    ''' 
    ''' <value><see cref="StatIndici">Indici statistici</see></value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Schmertmann78IndiciStatistici As StatIndici
      Get
        Return m_sc78_ind
      End Get
      Set(value As StatIndici)
        m_sc78_ind = value
      End Set
    End Property

#End Region 'SchmertmannIndiciStatistici

#Region "SchmertmannCaratteristico05"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 5% inferiore della densita` relativa Dr [%] 
    '''   della prova CPT interpretata con la correlazione di Schmertmann (1976/1978).
    ''' </summary>
    ''' 
    ''' <value>Dr [%].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Schmertmann78Caratteristico05 As Double
      Get
        Return m_sc78_k05
      End Get
      Set(value As Double)
        m_sc78_k05 = value
      End Set
    End Property

#End Region 'SchmertmannCaratteristico05

#Region "SchmertmannCaratteristico95"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 95% superiore della densita` relativa Dr [%] 
    '''   della prova CPT interpretata con la correlazione di Schmertmann (1976/1978).
    ''' </summary>
    ''' 
    ''' <value>Dr [%].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Schmertmann78Caratteristico95 As Double
      Get
        Return m_sc78_k95
      End Get
      Set(value As Double)
        m_sc78_k95 = value
      End Set
    End Property

#End Region 'SchmertmannCaratteristico95

#Region "LancellottaAttivo"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Seleziona se il risultato va calcolato ("Vero") o meno ("Falso").
    ''' </summary>
    ''' 
    ''' <value>Vero/Falso</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Lancellotta83Attivo As Boolean
      Get
        Return m_la83_a
      End Get
      Set(value As Boolean)
        m_la83_a = value
      End Set
    End Property

#End Region 'LancellottaAttivo

#Region "LancellottaQc"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Resistenza alla punta Qc [kPa] della prova CPT interpretata
    '''   globalmente con la correlazione di Lancellotta (1983).
    ''' </summary>
    ''' 
    ''' <value>Qc [kPa].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Lancellotta83Qc As Double
      Get
        Return m_la83_qc
      End Get
      Set(value As Double)
        m_la83_qc = value
      End Set
    End Property

#End Region 'LancellottaQc

#Region "LancellottaIndiciStatistici"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Indici statistici calcolati con la correlazione di Lancellotta (1983).
    ''' </summary>
    ''' 
    ''' <value><see cref="StatIndici">Indici statistici</see></value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Lancellotta83IndiciStatistici As StatIndici
      Get
        Return m_la83_ind
      End Get
      Set(value As StatIndici)
        m_la83_ind = value
      End Set
    End Property

#End Region 'LancellottaIndiciStatistici

#Region "LANCcaratteristico05"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 5% inferiore della densita` relativa Dr [%] 
    '''   della prova CPT interpretata con la correlazione di Lancellotta (1983).
    ''' </summary>
    ''' 
    ''' <value>Dr [%].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Lancellotta83Caratteristico05 As Double
      Get
        Return m_la83_k05
      End Get
      Set(value As Double)
        m_la83_k05 = value
      End Set
    End Property

#End Region 'LANCcaratteristico05

#Region "LANCcaratteristico95"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 95% superiore della densita` relativa Dr [%] 
    '''   della prova CPT interpretata con la correlazione di Lancellotta (1983).
    ''' </summary>
    ''' 
    ''' <value>Dr [%].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Lancellotta83Caratteristico95 As Double
      Get
        Return m_la83_k95
      End Get
      Set(value As Double)
        m_la83_k95 = value
      End Set
    End Property

#End Region 'LANCcaratteristico95

#Region "JamiolkowskiAttivo"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Seleziona se il risultato va calcolato ("Vero") o meno ("Falso").
    ''' </summary>
    ''' 
    ''' <value>Vero/Falso</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Jamiolkowski85Attivo As Boolean
      Get
        Return m_ja85_a
      End Get
      Set(value As Boolean)
        m_ja85_a = value
      End Set
    End Property

#End Region 'JamiolkowskiAttivo

#Region "JamiolkowskiQc"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Resistenza alla punta Qc [kPa] della prova CPT interpretata
    '''   globalmente con la correlazione di Jamiolkowski (1985).
    ''' </summary>
    ''' 
    ''' <value>Qc [kPa].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Jamiolkowski85Qc As Double
      Get
        Return m_ja85_qc
      End Get
      Set(value As Double)
        m_ja85_qc = value
      End Set
    End Property

#End Region 'JamiolkowskiQc

#Region "JamiolkowskiIndiciStatistici"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Indici statistici calcolati con la correlazione di Jamiolkowski (1985).
    ''' </summary>
    ''' 
    ''' <value><see cref="StatIndici">Indici statistici</see></value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Jamiolkowski85IndiciStatistici As StatIndici
      Get
        Return m_ja85_ind
      End Get
      Set(value As StatIndici)
        m_ja85_ind = value
      End Set
    End Property

#End Region 'JamiolkowskiIndiciStatistici

#Region "JAMcaratteristico05"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 5% inferiore della densita` relativa Dr [%] 
    '''   della prova CPT interpretata con la correlazione di Jamiolkowski (1985).
    ''' </summary>
    ''' 
    ''' <value>Dr [%].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Jamiolkowski85Caratteristico05 As Double
      Get
        Return m_ja85_k05
      End Get
      Set(value As Double)
        m_ja85_k05 = value
      End Set
    End Property

#End Region 'JAMcaratteristico05

#Region "JAMcaratteristico95"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 95% superiore della densita` relativa Dr [%] 
    '''   della prova CPT interpretata con la correlazione di Jamiolkowski (1985).
    ''' </summary>
    ''' 
    ''' <value>Dr [%].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Jamiolkowski85Caratteristico95 As Double
      Get
        Return m_ja85_k95
      End Get
      Set(value As Double)
        m_ja85_k95 = value
      End Set
    End Property

#End Region 'JAMcaratteristico95

#Region "BaldiAttivo"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Seleziona se il risultato va calcolato ("Vero") o meno ("Falso").
    ''' </summary>
    ''' 
    ''' <value>Vero/Falso</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Baldi86Attivo As Boolean
      Get
        Return m_ba86_a
      End Get
      Set(value As Boolean)
        m_ba86_a = value
      End Set
    End Property

#End Region 'BaldiAttivo

#Region "BaldiQc"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Resistenza alla punta Qc [kPa] della prova CPT interpretata
    '''   globalmente con la correlazione di Baldi e altri (1986).
    ''' </summary>
    ''' 
    ''' <value>Qc [kPa].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Baldi86Qc As Double
      Get
        Return m_ba86_qc
      End Get
      Set(value As Double)
        m_ba86_qc = value
      End Set
    End Property

#End Region 'BaldiQc

#Region "BaldiIndiciStatistici"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Indici statistici calcolati con la correlazione Baldi e altri (1986).
    ''' </summary>
    ''' 
    ''' <value><see cref="StatIndici">Indici statistici</see></value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Baldi86IndiciStatistici As StatIndici
      Get
        Return m_ba86_ind
      End Get
      Set(value As StatIndici)
        m_ba86_ind = value
      End Set
    End Property

#End Region 'BaldiIndiciStatistici

#Region "BALcaratteristico05"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 5% inferiore della densita` relativa Dr [%] 
    '''   della prova CPT interpretata con la correlazione di Baldi e altri (1986).
    ''' </summary>
    ''' 
    ''' <value>Dr [%].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Baldi86Caratteristico05 As Double
      Get
        Return m_ba86_k05
      End Get
      Set(value As Double)
        m_ba86_k05 = value
      End Set
    End Property

#End Region 'BALcaratteristico05

#Region "BALcaratteristico95"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 95% superiore della densita` relativa Dr [%] 
    '''   della prova CPT interpretata con la correlazione di Baldi e altri (1986).
    ''' </summary>
    ''' 
    ''' <value>Dr [%].</value>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Property Baldi86Caratteristico95 As Double
      Get
        Return m_ba86_k95
      End Get
      Set(value As Double)
        m_ba86_k95 = value
      End Set
    End Property

#End Region 'BALcaratteristico95

#Region "Attivo"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Verifica se l'opzione è attiva ("Vero") o meno ("Falso").
    ''' </summary>
    '''
    ''' <param name="m">Metodo di interpretazione.</param>
    ''' 
    ''' <returns>"Vero"/"Falso"</returns> 
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Function Attivo(ByVal m As Geo.CptCorrelazioneDr) As Boolean

      Select Case m
        Case Geo.CptCorrelazioneDr.Schmertmann78
          Return m_sc78_a
        Case Geo.CptCorrelazioneDr.Lancellotta83
          Return m_la83_a
        Case Geo.CptCorrelazioneDr.Jamiolkowski85
          Return m_ja85_a
        Case Geo.CptCorrelazioneDr.Baldi86
          Return m_ba86_a
        Case Else
          Return False
      End Select

    End Function

#End Region 'Attivo

#Region "ElencoMetodiAttivi"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Restituisce l'elenco delle correlazioni attive.
    ''' </summary>
    '''
    ''' <returns>Codici di correlazione</returns> 
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Function ElencoMetodiAttivi() As Geo.CptCorrelazioneDr()
      Dim mtx As New Generic.List(Of Geo.CptCorrelazioneDr)
      If m_sc78_a Then mtx.Add(Geo.CptCorrelazioneDr.Schmertmann78)
      If m_la83_a Then mtx.Add(Geo.CptCorrelazioneDr.Lancellotta83)
      If m_ja85_a Then mtx.Add(Geo.CptCorrelazioneDr.Jamiolkowski85)
      If m_ba86_a Then mtx.Add(Geo.CptCorrelazioneDr.Baldi86)
      Return mtx.ToArray

    End Function

#End Region 'ElencoMetodiAttivi

#Region "Qc"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Resistenza alla punta Qc [kPa] della prova CPT interpretata
    '''   globalmente con il metodo di correlazione indicato.
    ''' </summary>
    '''
    ''' <param name="m">Metodo di interpretazione.</param>
    ''' 
    ''' <returns>Qc [kPa].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Function Qc(ByVal m As Geo.CptCorrelazioneDr) As Double
      Select Case m
        Case Geo.CptCorrelazioneDr.Schmertmann78
          Return m_sc78_qc
        Case Geo.CptCorrelazioneDr.Lancellotta83
          Return m_la83_qc
        Case Geo.CptCorrelazioneDr.Jamiolkowski85
          Return m_ja85_qc
        Case Geo.CptCorrelazioneDr.Baldi86
          Return m_ba86_qc
        Case Else
          Return 0.0#
      End Select

    End Function

#End Region 'Qc

#Region "IndiciStatistici"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Indici statistici calcolati con la correlazione indicata.
    ''' </summary>
    '''
    ''' <param name="m">Metodo di interpretazione.</param>
    ''' 
    ''' <returns><see cref="StatIndici">Indici statistici</see></returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Function IndiciStatistici(ByVal m As Geo.CptCorrelazioneDr) As StatIndici

      Select Case m
        Case Geo.CptCorrelazioneDr.Schmertmann78
          Return m_sc78_ind
        Case Geo.CptCorrelazioneDr.Lancellotta83
          Return m_la83_ind
        Case Geo.CptCorrelazioneDr.Jamiolkowski85
          Return m_ja85_ind
        Case Geo.CptCorrelazioneDr.Baldi86
          Return m_ba86_ind
        Case Else
          ' Only the four known codes give an object. For any other code the result is Nothing,
          ' and reading IndiciPosizione from it throws a NullReferenceException.
          Return Nothing
      End Select

    End Function

#End Region 'IndiciStatistici

#Region "Caratteristico05"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 5% inferiore della densita` relativa Dr [%] 
    '''   della prova CPT interpretata con la correlazione indicata.
    ''' </summary>
    '''
    ''' <param name="m">Metodo di interpretazione.</param>
    ''' 
    ''' <returns>Dr [%].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Function Caratteristico05(ByVal m As Geo.CptCorrelazioneDr) As Double
      Select Case m
        Case Geo.CptCorrelazioneDr.Schmertmann78
          Return m_sc78_k05
        Case Geo.CptCorrelazioneDr.Lancellotta83
          Return m_la83_k05
        Case Geo.CptCorrelazioneDr.Jamiolkowski85
          Return m_ja85_k05
        Case Geo.CptCorrelazioneDr.Baldi86
          Return m_ba86_k05
        Case Else
          Return 0.0#
      End Select

    End Function

#End Region 'Caratteristico05

#Region "Caratteristico95"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 95% superiore della densita` relativa Dr [%] 
    '''   della prova CPT interpretata con la correlazione indicata.
    ''' </summary>
    '''
    ''' <param name="m">Metodo di interpretazione.</param>
    ''' 
    ''' <returns>Dr [%].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Function Caratteristico95(ByVal m As Geo.CptCorrelazioneDr) As Double
      Select Case m
        Case Geo.CptCorrelazioneDr.Schmertmann78
          Return m_sc78_k95
        Case Geo.CptCorrelazioneDr.Lancellotta83
          Return m_la83_k95
        Case Geo.CptCorrelazioneDr.Jamiolkowski85
          Return m_ja85_k95
        Case Geo.CptCorrelazioneDr.Baldi86
          Return m_ba86_k95
        Case Else
          Return 0.0#
      End Select

    End Function

#End Region 'Caratteristico95

#Region "Caratteristico05"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 5% inferiore della densita` relativa Dr [%]
    '''   secondo "msv".
    ''' </summary>
    ''' 
    ''' <param name="msv">Metodo di valutazione.</param>
    '''
    ''' <returns>Dr [%].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Function Caratteristico05(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
      ' PiuSevero takes the smallest 5% value and Medio takes the mean across the active methods.
      ' Any other choice returns 0.
      Select Case msv
        Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
          Return Caratteristico05Min()
        Case GeoInterpretazione.MetodoSceltaValore.Medio
          Return Caratteristico05Med()
        Case Else
          Return 0.0#
      End Select

    End Function

#End Region 'Caratteristico05

#Region "Caratteristico95"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 95% superiore della densita` relativa Dr [%]
    '''   secondo "msv".
    ''' </summary>
    ''' 
    ''' <param name="msv">Metodo di valutazione.</param>
    '''
    ''' <returns>Dr [%].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Function Caratteristico95(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
      ' PiuSevero takes the largest 95% value, the opposite direction from the 5% value, and Medio
      ' takes the mean. Any other choice returns 0.
      Select Case msv
        Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
          Return Caratteristico95Max()
        Case GeoInterpretazione.MetodoSceltaValore.Medio
          Return Caratteristico95Med()
        Case Else
          Return 0.0#
      End Select

    End Function

#End Region 'Caratteristico95

#Region "MediaAritmetica"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Media aritmetica della densita` relativa Dr [%] secondo "msv".
    ''' </summary>
    ''' 
    ''' <param name="msv">Metodo di valutazione.</param>
    '''
    ''' <returns>Dr [%].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Function MediaAritmetica(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
      ' PiuSevero takes the smallest per-method mean and Medio takes the mean of the means. Any
      ' other choice returns 0.
      Select Case msv
        Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
          Return MediaAritmeticaMin()
        Case GeoInterpretazione.MetodoSceltaValore.Medio
          Return MediaAritmeticaMed()
        Case Else
          Return 0.0#
      End Select

    End Function

#End Region 'MediaAritmetica

#End Region 'Metodi pubblici

#Region "Metodi privati"

    '
    ' Metodi privati
    '
#Region "CaratteristicoMin"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 5% inferiore minimo della densita` relativa Dr [%].
    ''' </summary>
    ''' 
    ''' <returns>Dr [%].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Private Function Caratteristico05Min() As Double
      'Determina il minimo tra i valori disponibili
      Dim min As Double? = Nothing
      ' The list holds only methods whose own flag is set, so the Attivo test inside the loop
      ' always passes. min stays Nothing only when no method is active, and then 0 is returned
      ' instead of a real minimum. Example: k05 values 42.0, 55.0 and 48.0 give 42.0.
      Dim ncap() As Geo.CptCorrelazioneDr = ElencoMetodiAttivi()
      For i As Integer = 0 To ncap.Length - 1
        If Not Attivo(ncap(i)) Then Continue For
        If min Is Nothing Then
          min = Caratteristico05(ncap(i))
        Else
          min = Math.Min(min.Value, Caratteristico05(ncap(i)))
        End If
      Next

      If min Is Nothing Then
        Return 0.0#
      Else
        Return min.Value
      End If

    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 5% inferiore medio della densita` relativa Dr [%].
    ''' </summary>
    ''' 
    ''' <returns>Dr [%].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Private Function Caratteristico05Med() As Double
      'Determina la media tra i valori disponibili
      Dim med As Double = 0.0#
      ' Mean of the 5% values over the active methods. The divisor is the list length, which
      ' equals the number of active methods. Example: 42.0, 55.0 and 48.0 give 145 / 3 = 48.3.
      ' With no active method the result is 0.
      Dim ncap() As Geo.CptCorrelazioneDr = ElencoMetodiAttivi()
      For i As Integer = 0 To ncap.Length - 1
        If Not Attivo(ncap(i)) Then Continue For
        med += Caratteristico05(ncap(i))
      Next
      ' An empty list would otherwise divide 0 by 0 and give NaN; returning 0 keeps the report
      ' cell numeric.
      If ncap.Length <= 0 Then
        Return 0.0#
      Else
        Return med / ncap.Length
      End If

    End Function

#End Region 'CaratteristicoMin

#Region "CaratteristicoMax"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 95% superiore massimo della densita` relativa Dr [%].
    ''' </summary>
    ''' 
    ''' <returns>Dr [%].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Private Function Caratteristico95Max() As Double
      'Determina il massimo tra i valori disponibili
      Dim max As Double? = Nothing
      ' For the upper 95% value, the more cautious choice is the largest one across the active
      ' methods. Example: 61.0, 70.0 and 66.0 give 70.0. With no active method the result is 0.
      Dim ncap() As Geo.CptCorrelazioneDr = ElencoMetodiAttivi()
      For i As Integer = 0 To ncap.Length - 1
        If Not Attivo(ncap(i)) Then Continue For
        If max Is Nothing Then
          max = Caratteristico95(ncap(i))
        Else
          max = Math.Max(max.Value, Caratteristico95(ncap(i)))
        End If
      Next

      If max Is Nothing Then
        Return 0.0#
      Else
        Return max.Value
      End If

    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Valore caratteristico 95% superiore medio della densita` relativa Dr [%].
    ''' </summary>
    ''' 
    ''' <returns>Dr [%].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Private Function Caratteristico95Med() As Double
      'Determina la media tra i valori disponibili
      Dim med As Double = 0.0#
      ' Mean of the 95% values over the active methods. Example: 61.0, 70.0 and 66.0 give 197 / 3
      ' = 65.7. With no active method the result is 0.
      Dim ncap() As Geo.CptCorrelazioneDr = ElencoMetodiAttivi()
      For i As Integer = 0 To ncap.Length - 1
        If Not Attivo(ncap(i)) Then Continue For
        med += Caratteristico95(ncap(i))
      Next
      If ncap.Length <= 0 Then
        Return 0.0#
      Else
        Return med / ncap.Length
      End If

    End Function

#End Region 'CaratteristicoMax

#Region "MediaAritmeticaMin"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Media aritmetica minima della densita` relativa Dr [%].
    ''' </summary>
    ''' 
    ''' <returns>Dr [%].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Private Function MediaAritmeticaMin() As Double
      'Determina il minimo tra i valori disponibili
      Dim min As Double? = Nothing
      ' Smallest of the per-method arithmetic means of Dr. Each of the four codes maps to a
      ' non-Nothing StatIndici, from the constructor or from CalcolaDr, so IndiciPosizione can be
      ' read here. With no active method the result is 0.
      Dim ncap() As Geo.CptCorrelazioneDr = ElencoMetodiAttivi()
      For i As Integer = 0 To ncap.Length - 1
        If Not Attivo(ncap(i)) Then Continue For
        If min Is Nothing Then
          min = IndiciStatistici(ncap(i)).IndiciPosizione.MediaAritmetica
        Else
          min = Math.Min(min.Value, IndiciStatistici(ncap(i)).IndiciPosizione.MediaAritmetica)
        End If
      Next

      If min Is Nothing Then
        Return 0.0#
      Else
        Return min.Value
      End If

    End Function

#End Region 'MediaAritmeticaMin

#Region "MediaAritmeticaMed"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Media aritmetica della densita` relativa Dr [%].
    ''' </summary>
    ''' 
    ''' <returns>Dr [%].</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Private Function MediaAritmeticaMed() As Double
      'Determina la media tra i valori disponibili
      Dim med As Double = 0.0#
      ' Mean of the per-method arithmetic means. Example: means of 50.0 and 58.0 give 54.0. With
      ' no active method the result is 0.
      Dim ncap() As Geo.CptCorrelazioneDr = ElencoMetodiAttivi()
      For i As Integer = 0 To ncap.Length - 1
        If Not Attivo(ncap(i)) Then Continue For
        med += IndiciStatistici(ncap(i)).IndiciPosizione.MediaAritmetica
      Next
      If ncap.Length <= 0 Then
        Return 0.0#
      Else
        Return med / ncap.Length
      End If

    End Function

#End Region 'MediaAritmeticaMed

#End Region 'Metodi privati

#Region "Gestione campioni interni"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Interfaccia ICloneable.
    ''' </summary>
    '''
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Private Function CloneObj() As Object Implements ICloneable.Clone
      Return Clone()
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Clona l'oggetto corrente.
    ''' </summary>
    '''
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Function Clone() As GeoIntCptDr.Risultati
      ' MemberwiseClone copies the value fields directly. The four StatIndici references are then
      ' replaced with new copies, so the clone and the original never share an index object.
      Dim o As GeoIntCptDr.Risultati = DirectCast(MemberwiseClone(), GeoIntCptDr.Risultati)
      o.m_sc78_ind = New StatIndici(m_sc78_ind)
      o.m_la83_ind = New StatIndici(m_la83_ind)
      o.m_ja85_ind = New StatIndici(m_ja85_ind)
      o.m_ba86_ind = New StatIndici(m_ba86_ind)
      Return o
    End Function

#End Region 'Gestione campioni interni

#Region "Uguaglianza"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Restituisce se l'oggetto fornito è uguale a questo.
    ''' </summary>
    ''' 
    ''' <param name="obj">Oggetto da confrontare</param>
    ''' 
    ''' <returns>Vero/Falso</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      If obj Is Nothing Then Return False 'Parametro non valido
      If Not TypeOf obj Is GeoIntCptDr.Risultati Then Return False 'Tipo non valido
      Dim o As GeoIntCptDr.Risultati = DirectCast(obj, GeoIntCptDr.Risultati)
      ' Every field takes part, and doubles are compared for exact equality. Values that differ
      ' only in the last bit therefore make two results unequal. Object.Equals gives True when
      ' both index sets are Nothing and False when only one is.
      If Me.m_n <> o.m_n Then Return False
      If Me.m_sc78_a <> o.m_sc78_a Then Return False
      If Me.m_sc78_qc <> o.m_sc78_qc Then Return False
      If Not Object.Equals(Me.m_sc78_ind, o.m_sc78_ind) Then Return False
      If Me.m_sc78_k05 <> o.m_sc78_k05 Then Return False
      If Me.m_sc78_k95 <> o.m_sc78_k95 Then Return False
      If Me.m_la83_a <> o.m_la83_a Then Return False
      If Me.m_la83_qc <> o.m_la83_qc Then Return False
      If Not Object.Equals(Me.m_la83_ind, o.m_la83_ind) Then Return False
      If Me.m_la83_k05 <> o.m_la83_k05 Then Return False
      If Me.m_la83_k95 <> o.m_la83_k95 Then Return False
      If Me.m_ja85_a <> o.m_ja85_a Then Return False
      If Me.m_ja85_qc <> o.m_ja85_qc Then Return False
      If Not Object.Equals(Me.m_ja85_ind, o.m_ja85_ind) Then Return False
      If Me.m_ja85_k05 <> o.m_ja85_k05 Then Return False
      If Me.m_ja85_k95 <> o.m_ja85_k95 Then Return False
      If Me.m_ba86_a <> o.m_ba86_a Then Return False
      If Me.m_ba86_qc <> o.m_ba86_qc Then Return False
      If Not Object.Equals(Me.m_ba86_ind, o.m_ba86_ind) Then Return False
      If Me.m_ba86_k05 <> o.m_ba86_k05 Then Return False
      If Me.m_ba86_k95 <> o.m_ba86_k95 Then Return False

      Return True

    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Restituisce se i due oggetti forniti risultano uguali.
    ''' </summary>
    ''' 
    ''' <param name="a">Primo oggetto da confrontare</param>
    ''' <param name="b">Secondo oggetto da confrontare</param>
    ''' 
    ''' <returns>Vero/Falso</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Overloads Shared Operator =(ByVal a As GeoIntCptDr.Risultati, ByVal b As GeoIntCptDr.Risultati) As Boolean
      ' A Nothing left operand equals only a Nothing right operand.
      If CObj(a) Is Nothing Then Return CObj(b) Is Nothing
      Return a.Equals(b)
    End Operator

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Restituisce se i due oggetti forniti risultano diversi.
    ''' </summary>
    ''' 
    ''' <param name="a">Primo oggetto da confrontare</param>
    ''' <param name="b">Secondo oggetto da confrontare</param>
    ''' 
    ''' <returns>Vero/Falso</returns>
    ''' 
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Overloads Shared Operator <>(ByVal a As GeoIntCptDr.Risultati, ByVal b As GeoIntCptDr.Risultati) As Boolean
      ' Defined as the negation of =.
      Return Not a = b
    End Operator

#End Region ' Uguaglianza

#Region "Conversione in / da Xml"

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Converte l'oggetto in rappresentazione xml compatibile con lo schema "Xsd".
    ''' </summary>
    '''
    ''' <param name="wrt">Oggetto <see cref="Xml.XmlWriter"></see>da utilizzare per la scrittura.</param>
    ''' <param name="ns_uri">Uri del namespace (vuoto se nessuno).</param>
    '''
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml

      'Elemento di partenza
      wrt.WriteStartElement("GeoIntCptDr.Risultati", ns_uri)

      '[attributo] Numero di versione 
      wrt.WriteAttributeString("versione", ns_uri, "1.0")

      '[attributo] Numerosita' del campione
      wrt.WriteAttributeString("n", ns_uri, Xml.XmlConvert.ToString(m_n))
      '[attributo] spunta Schmertmann
      wrt.WriteAttributeString("sc78_a", ns_uri, Xml.XmlConvert.ToString(m_sc78_a))
      '[attributo] Resistenza in punta con Schmertmann
      wrt.WriteAttributeString("sc78_qc", ns_uri, Xml.XmlConvert.ToString(m_sc78_qc))
      '[attributo] Valore caratteristico 5% con Schmertmann
      wrt.WriteAttributeString("sc78_k05", ns_uri, Xml.XmlConvert.ToString(m_sc78_k05))
      '[attributo] Valore caratteristico 95% con Schmertmann
      wrt.WriteAttributeString("sc78_k95", ns_uri, Xml.XmlConvert.ToString(m_sc78_k95))
      '[attributo] spunta Lancellotta
      wrt.WriteAttributeString("la83_a", ns_uri, Xml.XmlConvert.ToString(m_la83_a))
      '[attributo] Resistenza in punta con Lancellotta
      wrt.WriteAttributeString("la83_qc", ns_uri, Xml.XmlConvert.ToString(m_la83_qc))
      '[attributo] Valore caratteristico 5% con Lancellotta
      wrt.WriteAttributeString("la83_k05", ns_uri, Xml.XmlConvert.ToString(m_la83_k05))
      '[attributo] Valore caratteristico 95% con Lancellotta
      wrt.WriteAttributeString("la83_k95", ns_uri, Xml.XmlConvert.ToString(m_la83_k95))
      '[attributo] spunta Jamiolkowski
      wrt.WriteAttributeString("ja85_a", ns_uri, Xml.XmlConvert.ToString(m_ja85_a))
      '[attributo] Resistenza in punta con Jamiolkowski
      wrt.WriteAttributeString("ja85_qc", ns_uri, Xml.XmlConvert.ToString(m_ja85_qc))
      '[attributo] Valore caratteristico 5% con Jamiolkowski
      wrt.WriteAttributeString("ja85_k05", ns_uri, Xml.XmlConvert.ToString(m_ja85_k05))
      '[attributo] Valore caratteristico 95% con Jamiolkowski
      wrt.WriteAttributeString("ja85_k95", ns_uri, Xml.XmlConvert.ToString(m_ja85_k95))
      '[attributo] spunta Baldi
      wrt.WriteAttributeString("ba86_a", ns_uri, Xml.XmlConvert.ToString(m_ba86_a))
      '[attributo] Resistenza in punta con Baldi
      wrt.WriteAttributeString("ba86_qc", ns_uri, Xml.XmlConvert.ToString(m_ba86_qc))
      '[attributo] Valore caratteristico 5% con Baldi
      wrt.WriteAttributeString("ba86_k05", ns_uri, Xml.XmlConvert.ToString(m_ba86_k05))
      '[attributo] Valore caratteristico 95% con Baldi
      wrt.WriteAttributeString("ba86_k95", ns_uri, Xml.XmlConvert.ToString(m_ba86_k95))

      'Indici statistici
      m_sc78_ind.ConvertiInXml(wrt, ns_uri)
      ' All four index sets are written whether or not their method is active, in a fixed order
      ' that ConvertiDaXml reads back by position. Keep the write sequence and the read sequence
      ' identical.
      m_la83_ind.ConvertiInXml(wrt, ns_uri)
      m_ja85_ind.ConvertiInXml(wrt, ns_uri)
      m_ba86_ind.ConvertiInXml(wrt, ns_uri)

      'Chiude l'elemento 
      wrt.WriteEndElement()

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Crea un oggetto da una rappresentazione xml compatibile con lo schema "Xsd".
    ''' </summary>
    '''
    ''' <param name="rdr"><see cref="Xml.XmlReader">Reader</see> da utilizzare per la codifica.</param>
    ''' <param name="ns_uri">Uri del namespace (vuoto se nessuno).</param>
    '''
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml

      'Legge gli attributi come proprieta`
      If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntCptDr.Risultati" Then Throw New ErrXmlConvNomeElementoException("GeoIntCptDr.Risultati", rdr.LocalName)

      ' The same rule applies as for the options class. "versione" must be the first attribute and
      ' must equal "1.0"; anything else throws before any value is read.
      If rdr.MoveToFirstAttribute = False OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoIntCptDr.Risultati", "versione")
      If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoIntCptDr.Risultati", rdr.Value)

      ' Attributes may come in any order and unknown names are ignored. A missing attribute keeps
      ' the current field value, which for a freshly constructed object is 0 or False. XmlConvert
      ' parsing is culture-invariant and throws on malformed numbers or booleans.
      Do While rdr.MoveToNextAttribute
        Select Case rdr.LocalName
          Case "n" : m_n = Xml.XmlConvert.ToInt32(rdr.Value)
            '
          Case "sc78_a" : m_sc78_a = Xml.XmlConvert.ToBoolean(rdr.Value)
          Case "sc78_qc" : m_sc78_qc = Xml.XmlConvert.ToDouble(rdr.Value)
          Case "sc78_k05" : m_sc78_k05 = Xml.XmlConvert.ToDouble(rdr.Value)
          Case "sc78_k95" : m_sc78_k95 = Xml.XmlConvert.ToDouble(rdr.Value)
            '
          Case "la83_a" : m_la83_a = Xml.XmlConvert.ToBoolean(rdr.Value)
          Case "la83_qc" : m_la83_qc = Xml.XmlConvert.ToDouble(rdr.Value)
          Case "la83_k05" : m_la83_k05 = Xml.XmlConvert.ToDouble(rdr.Value)
          Case "la83_k95" : m_la83_k95 = Xml.XmlConvert.ToDouble(rdr.Value)
            '
          Case "ja85_a" : m_ja85_a = Xml.XmlConvert.ToBoolean(rdr.Value)
          Case "ja85_qc" : m_ja85_qc = Xml.XmlConvert.ToDouble(rdr.Value)
          Case "ja85_k05" : m_ja85_k05 = Xml.XmlConvert.ToDouble(rdr.Value)
          Case "ja85_k95" : m_ja85_k95 = Xml.XmlConvert.ToDouble(rdr.Value)
            '
          Case "ba86_a" : m_ba86_a = Xml.XmlConvert.ToBoolean(rdr.Value)
          Case "ba86_qc" : m_ba86_qc = Xml.XmlConvert.ToDouble(rdr.Value)
          Case "ba86_k05" : m_ba86_k05 = Xml.XmlConvert.ToDouble(rdr.Value)
          Case "ba86_k95" : m_ba86_k95 = Xml.XmlConvert.ToDouble(rdr.Value)
        End Select
      Loop

      'Si posiziona sull'elemento e determina la profondita`
      Dim dpt As Integer
      ' Returns from the last attribute to the element itself, so that Depth is the element's own
      ' depth. That depth is the stop level for every child read below.
      rdr.MoveToElement()
      dpt = rdr.Depth
      rdr.Read()
      ' After Read, a depth not greater than the element's means there are no child nodes, as with
      ' an empty element. In that case the four statistical index sets keep their current content.
      If rdr.Depth <= dpt Then Exit Sub

      'Legge gli elementi figli nell'ordine di scrittura
      Do While rdr.NodeType <> Xml.XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= dpt Then Exit Sub
      Loop
      m_sc78_ind.ConvertiDaXml(rdr, ns_uri)

      Do While rdr.NodeType <> Xml.XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= dpt Then Exit Sub
      Loop
      m_la83_ind.ConvertiDaXml(rdr, ns_uri)

      Do While rdr.NodeType <> Xml.XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= dpt Then Exit Sub
      Loop
      m_ja85_ind.ConvertiDaXml(rdr, ns_uri)

      Do While rdr.NodeType <> Xml.XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= dpt Then Exit Sub
      Loop
      m_ba86_ind.ConvertiDaXml(rdr, ns_uri)

      'Esce posizionandosi alla fine elemento
      XmlConv.XmlEsciDaElemento(rdr, dpt)

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Nome dell'elemento Xml in cui viene convertito l'oggetto.
    ''' </summary>
    '''
    ''' <param name="ns_prefix">Prefisso del namespace</param>
    '''
    ''' <returns>Stringa</returns>
    '''
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
      ' A Nothing or empty prefix gives the bare name. The dot in "GeoIntCptDr.Risultati" is valid
      ' in an XML name.
      If String.IsNullOrEmpty(ns_prefix) Then
        Return "GeoIntCptDr.Risultati"
      Else
        Return ns_prefix & ":" & "GeoIntCptDr.Risultati"
      End If

    End Function

#End Region 'Conversione in / da Xml

  End Class


#End Region 'Funzioni

End Class

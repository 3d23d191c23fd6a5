''' <summary>Analisi correlazione qc-Vs di una o più prove CPT/CPTU per una determinata compagna geognostica.</summary>
<Serializable()> _
Public NotInheritable Class GeoIntCptVs
  Implements System.ICloneable
  Implements MideVan.IXmlConvertibile

  ''' <summary>Metodi attivi</summary>
  Private m_rs92_a As Boolean

#Region " Costruttori "

  ''' <summary>Nuova descrizione di analisi di una o più prove CPT/CPTU</summary>
  ''' <remarks>La creazione comporta l'inizializzazione ad un valore predefinito</remarks>
  Public Sub New()
    ' A new instance starts with every correlation switched on, through the parameterless
    ' ImpostaPredefinito.
    ImpostaPredefinito()
  End Sub

#End Region

#Region " Proprietà "

  ''' <summary>La correlazione è attiva nei calcoli?</summary>
  Public Property RixStokoe92Attivo() As Boolean
    Get
      Return m_rs92_a
    End Get
    Set(value As Boolean)
      m_rs92_a = value
    End Set
  End Property

#End Region

#Region " Metodi "

  ''' <summary>Imposta valori predefiniti</summary>
  ''' <remarks>I valori predefiniti sono di solito validi per tutti i tipi di terreno</remarks>
  Public Sub ImpostaPredefinito()
    m_rs92_a = True
  End Sub

  ''' <summary>Imposta valori predefiniti in funzione del tipo di terreno</summary>
  Public Sub ImpostaPredefinito(ByVal cter As GeoClasseTerreno)
    ' Only the undefined and highly organic soil categories switch every correlation off; any
    ' other category gets the general defaults.
    If cter.Categoria <> GeoClasseTerreno.SUCategoria.Indefinito AndAlso _
        cter.Categoria <> GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica Then
      ImpostaPredefinito()
    Else
      AttivaTutti(False)
    End If
  End Sub

  ''' <summary>Attiva o disattiva tutti i metodi</summary>
  Public Sub AttivaTutti(ByVal at As Boolean)
    m_rs92_a = at
  End Sub

  ''' <summary>La correlazione Vs è attivati?</summary>
  Public Function Attivo(ByVal m As Geo.CptCorrelazioneVs) As Boolean
    ' For a method with no case here, Nothing converts to False, so that method always reads as
    ' inactive.
    Select Case m
      Case Geo.CptCorrelazioneVs.RixStokoe92
        Return m_rs92_a
      Case Else
        Return Nothing
    End Select
  End Function

  ''' <summary>Attiva o disattiva la correlazione Vs</summary>
  Public Sub Attiva(ByVal m As Geo.CptCorrelazioneVs, ByVal at As Boolean)
    ' A method with no case here is ignored and no flag changes.
    Select Case m
      Case Geo.CptCorrelazioneVs.RixStokoe92
        m_rs92_a = at
    End Select
  End Sub

  ''' <summary>Numero di metodi attivi</summary>
  Public Function NumeroMetodiAttivi() As Integer
    ' There is one flag per correlation, so this count must stay in step with ElencoMetodiAttivi
    ' and Attivo when a correlation is added.
    Dim m As Integer
    m = 0
    If m_rs92_a Then m += 1
    Return m
  End Function

  ''' <summary>Elenco di tutti i metodi di calcolo attivi</summary>
  Public Function ElencoMetodiAttivi() As Geo.CptCorrelazioneVs()
    ' The order of this array sets the order of the method columns and rows in every report
    ' table built from it.
    Dim l As New List(Of Geo.CptCorrelazioneVs)
    If m_rs92_a Then l.Add(Geo.CptCorrelazioneVs.RixStokoe92)
    Return l.ToArray
  End Function

  ''' <summary>Opzioni di calcolo di Vs per una data quota</summary>
  ''' <param name="str">Sondaggio (stratigrafia e falda)</param>
  ''' <param name="cpt">Prova penetrometrica</param>
  ''' <param name="icpt">Indice della misura della prova da prendere in esame per il calcolo (0 .. n-1)</param>
  ''' <param name="met">Metodo di calcolo di Vs da applicare</param>
  ''' <param name="opz">Opzioni di calcolo Qc-Vs</param>
  Public Function CalcolaVs(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, ByVal icpt As Integer, _
                            ByVal met As Geo.CptCorrelazioneVs, ByVal opz As GeoInterpretazione.OpzCalcoloCpt) As Double
    Dim qc As Double ' resistenza alla punta (corretta)
    Dim qt As Double ' resistenza alla punta (corretta)
    Dim gt As Double ' peso specifico del terreno
    Dim x As GeoTerreno

    qc = GeoInterpretazione.CalcolaQc(str, cpt, icpt, opz)
    qt = GeoInterpretazione.CalcolaQt(str, cpt, icpt, opz)

    Select Case met

      Case Geo.CptCorrelazioneVs.RixStokoe92
        ' The unit weight comes from the layer found at this measurement's depth; when no layer
        ' covers that depth, gt stays 0.
        x = Geo.StratoQuota(str, cpt(icpt))
        gt = 0
        If x IsNot Nothing Then gt = x.Gt
        ' The vertical stress is taken at the same depth as qc, cpt(icpt).
        Return GeoInterpretazione.CptVsRixStokoe92(qc, gt, str.TensSigma1v(cpt(icpt)))

      Case Else
        ' A method with no case here gives 0 rather than an error.
        Return 0.0R

    End Select
  End Function

  ''' <summary>Opzioni di calcolo di Vs per un intervallo di misure CPT</summary>
  ''' <param name="str">Sondaggio (stratigrafia e falda)</param>
  ''' <param name="cpt">Prova penetrometrica</param>
  ''' <param name="i0_cpt">Indice iniziale della misura della prova da prendere in esame (0 .. n-1)</param>
  ''' <param name="i1_cpt">Indice finale della misura della prova da prendere in esame (0 .. n-1)</param>
  ''' <param name="met">Metodo di calcolo di Vs da applicare</param>
  ''' <param name="opz">Opzioni di calcolo Qc-Vs</param>
  Public Function CalcolaVs(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, _
                            ByVal i0_cpt As Integer, ByVal i1_cpt As Integer, _
                            ByVal met As Geo.CptCorrelazioneVs, ByVal opz As GeoInterpretazione.OpzCalcoloCpt) As Double()

    Dim vs() As Double
    Dim i As Integer

    ' A reversed range gives an empty array instead of throwing.
    If i1_cpt < i0_cpt Then Return New Double() {}

    ' Results are stored relative to i0_cpt, e.g. i0_cpt = 10 and i1_cpt = 14 fill vs(0)..vs(4)
    ' with 5 values.
    ReDim vs(i1_cpt - i0_cpt)
    For i = i0_cpt To i1_cpt
      vs(i - i0_cpt) = CalcolaVs(str, cpt, i, met, opz)
    Next

    Return vs
  End Function

  ''' <summary>Calcolo di Vs per uno strato del sondaggio</summary>
  ''' <param name="str">Sondaggio (stratigrafia e falda)</param>
  ''' <param name="ist">Indice dello strato</param>
  ''' <param name="cpt">Prova penetrometrica</param>
  ''' <param name="opz">Opzioni di calcolo</param>
  Public Function CalcolaVs(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal cpt As IGeoProvaCPT, _
                            ByVal opz As GeoInterpretazione.OpzCalcolo) As GeoIntCptVs.Risultati

    Dim i0_cpt, i1_cpt As Integer
    Dim r As GeoIntCptVs.Risultati
    Dim z0, z1 As Double

    ' The layer's depth bounds are mapped to measurement indices; the -1 markers stay when no
    ' measurement falls inside the layer.
    str.ZStratoInd(ist, z0, z1)
    r = New GeoIntCptVs.Risultati
    i0_cpt = -1 : i1_cpt = -1
    Geo.IndiciDatiQuote(cpt, z0, z1, i0_cpt, i1_cpt)
    ' A layer with no measurements returns default results: Numerosita 0, correlation inactive,
    ' all values 0.
    If i0_cpt < 0 OrElse i1_cpt < 0 OrElse i1_cpt < i0_cpt Then Return r

    ' The count includes both ends, e.g. indices 10..14 give 5.
    r.Numerosita = i1_cpt - i0_cpt + 1
    r.RixStokoe92Attivo = m_rs92_a

    If m_rs92_a Then
      Dim gt As Double
      Dim fnc As Func(Of IGeoSondaggioVerticale, IGeoProvaCPT, Integer, GeoInterpretazione.OpzCalcoloCpt, Double)

      ' Resistenza alla punta
      Dim iqc As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf GeoInterpretazione.CalcolaQc, i0_cpt, i1_cpt)
      ' The reported qc is the arithmetic mean over the same index range used for Vs.
      r.RixStokoe92Qc = iqc.IndiciPosizione.MediaAritmetica

      ' Vs
      gt = str.StratoInd(ist).Gt
      ' Unlike the per-depth CalcolaVs, this uses the unit weight of layer ist for every
      ' measurement; gt is captured by the lambda.
      fnc = Function(ByVal fnc_str As IGeoSondaggioVerticale, ByVal fnc_cpt As IGeoProvaCPT, ByVal fnc_i As Integer, ByVal fnc_opz As GeoInterpretazione.OpzCalcoloCpt) As Double
              Dim qc As Double = GeoInterpretazione.CalcolaQc(fnc_str, fnc_cpt, fnc_i, fnc_opz)
              Return GeoInterpretazione.CptVsRixStokoe92(qc, gt, fnc_str.TensSigma1v(fnc_cpt(fnc_i)))
            End Function
      Dim ivs As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, fnc, i0_cpt, i1_cpt)
      r.RixStokoe92IndiciStatistici = ivs

      ' Valori caratteristici
      Dim k05 As Double = 0
      Dim k95 As Double = 0
      ' The characteristic values are computed from the Vs statistics and depend on the soil
      ' class of this layer.
      GeoInterpretazione.CalcolaValoriCaratteristici(r.RixStokoe92IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Vs, k05, k95)
      r.RixStokoe92Caratteristico05 = k05
      r.RixStokoe92Caratteristico95 = k95
    End If

    Return r
  End Function

  ''' <summary>Duplicazione</summary>
  Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
    Return Clone()
  End Function

  ''' <summary>Duplicazione</summary>
  Public Function Clone() As GeoIntCptVs
    ' A shallow copy is a full copy here, because the only field is a Boolean.
    Return CType(MemberwiseClone(), GeoIntCptVs)
  End Function

  ''' <summary>Confronto</summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' Equality depends only on the active flag.
    If obj Is Nothing Then Return False
    If Not TypeOf obj Is GeoIntCptVs Then Return False
    Dim o As GeoIntCptVs = CType(obj, GeoIntCptVs)
    If m_rs92_a <> o.m_rs92_a Then Return False
    Return True
  End Function

  ''' <summary>Uguaglianza</summary>
  Public Shared Operator =(ByVal a As GeoIntCptVs, ByVal b As GeoIntCptVs) As Boolean
    ' A Nothing left operand equals only a Nothing right operand.
    If a Is Nothing Then Return b Is Nothing
    Return a.Equals(b)
  End Operator

  ''' <summary>Disuguaglianza</summary>
  Public Shared Operator <>(ByVal a As GeoIntCptVs, ByVal b As GeoIntCptVs) As Boolean
    Return Not (a = b)
  End Operator

#End Region

End Class

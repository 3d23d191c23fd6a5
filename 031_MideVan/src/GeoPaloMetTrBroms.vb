''' <summary>
''' Resistenza trasversale secondo Broms (1964): 3 Kp s'v nei terreni non coesivi, 9 Su sotto
''' 1.5 diametri nei terreni coesivi; il terreno si sceglie dalla classificazione o è imposto.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetTrBroms
  Inherits GeoPaloMetTr

  Public Overloads Shared Function Nome() As String
    Return "Broms"
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetTrBroms)
    MyBase.New(m)
    ' Copies the soil choice on top of the base state; Clone relies on this.
    m_mpl = m.m_mpl
  End Sub

  ''' <summary>Terreno secondo cui si calcola la resistenza.</summary>
  <Serializable()> Public Enum MetodoPl
    ''' <summary>
    ''' ConvertiDaXml turns the stored text into a number and casts it to this enum. The order of
    ''' the members therefore fixes what stored values mean.
    ''' </summary>
    DaClassificazione
    TerrenoNonCoesivo
    TerrenoCoesivo
  End Enum

  Private m_mpl As MetodoPl = MetodoPl.DaClassificazione

  Public Property MetPl As MetodoPl
    Get
      Return m_mpl
    End Get
    Set(ByVal value As MetodoPl)
      m_mpl = value
    End Set
  End Property

  Private Function NonCoesivo(ByVal t As GeoTerreno) As Boolean
    ' The two forced choices override the soil. By classification, rock and coarse-grained soil
    ' count as non-cohesive, everything else is cohesive, and a missing soil counts as cohesive.
    Select Case m_mpl
      Case MetodoPl.TerrenoNonCoesivo : Return True
      Case MetodoPl.TerrenoCoesivo : Return False
      Case Else : Return t IsNot Nothing AndAlso (t.Tipo = Geo.TipoTerreno.Roccia OrElse t.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa)
    End Select
  End Function


  ''' <summary>Resistenza trasversale limite per unità di superficie della curva k alla quota iqc.</summary>
  Private Function Plim(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal k As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Double
    ' The depth below PaTerZ0 is clamped at zero. The diameter floor keeps the comparison below
    ' meaningful for a zero diameter.
    Dim z As Double = Math.Max(dp.PaTerZ0 - dp.QcZ(iqc).Coordinata, 0.0)
    Dim dd As Double = Math.Max(dp.QcDiamPaloTr(iqc), 0.000001)
    Dim t As GeoTerreno = dp.QcStrato(iqc)
    If NonCoesivo(t) Then
      Dim fi As Double = t.Fi(k)
      If fsic.UsaFsTerreno Then fi = fsic.FsTerreno.FiCorretto(fi)
      ' Worked example: fi equal to 30 gives tan²(60°), which is 3, so the limit is 9 times the
      ' vertical stress.
      Dim kp As Double = Math.Pow(Math.Tan((45.0 + fi / 2.0) * Math.PI / 180.0), 2)
      Return 3.0 * kp * dp.QcTensSigma1v(iqc)
    End If
    Dim su As Double = t.Su(k)
    If fsic.UsaFsTerreno Then su = fsic.FsTerreno.SuCorretto(su)
    ' Near the surface the cohesive resistance is zero. With a diameter of 0.6, depth 0.8 is below
    ' 0.9 and gives 0, while depth 1.0 gives 9 su.
    If z < 1.5 * dd Then Return 0.0
    Return 9.0 * su
  End Function

  ''' <summary>Origine delle curve di calcolo per il terreno dello strato ist.</summary>
  Private Function Mnc(ByVal t As GeoTerreno) As Integer
    ' Uses the same test as Plim, so the data check and the summing step match the formula
    ' actually applied.
    If NonCoesivo(t) Then Return 1
    Return 2
  End Function

  Protected Overrides Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ist As Integer = dp.QcStratoInd(iqc)
    If ist < 0 Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota indicata", orel, eer)
      Return False
    End If
    Dim d As GeoDatiPaloPortate.DatiTr = dp.Portate.TrDati(ist, ida)
    For k As Integer = 0 To d.CuNumero - 1
      d.QcPlc(k, iqc) = 0
    Next
    ' The check runs after clearing, so a rejected depth keeps zero resistance.
    If Not ControllaDatiPerTr(dp, ida, iqc, Mnc(dp.QcStrato(iqc)), orel, eer) Then Return False
    If Not dp.QcLiqOk(iqc) Then
      If orel IsNot Nothing Then
        Dim pl As New RelEParagrafo(orel.Relazione)
        pl.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
      End If
      Return True
    End If
    For k As Integer = 0 To d.CuNumero - 1
      d.QcPlc(k, iqc) = Plim(dp, iqc, k, fsic)
    Next
    If orel IsNot Nothing Then
      Dim p As New RelEParagrafo(orel.Relazione)
      p.Inserisci("La resistenza trasversale limite per unità di superficie vale ")
      For k As Integer = 0 To d.CuNumero - 1
        If k > 0 Then p.Inserisci(", ")
        p.Inserisci(d.QcPlc(k, iqc), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, UMis.OpzTesto.Predefinito)
      Next
      p.Inserisci(".")
    End If
    Return True
  End Function

  Public Overrides Function CalcolaTr(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' The curve origin comes from the layer's soil and the current forced choice. Changing MetPl
    ' therefore changes which data is checked.
    Dim ida As Integer = CalcolaTrConSommaPl1(dp, ist, Geo.MCalPaloTr.Broms, Mnc(dp.StTerreno(ist)), fsic, orel, eer)
    If ida < 0 Then Return False
    If Not CalcolaTrConSommaPl2(dp, ist, ida, fsic, orel, eer) Then Return False
    Return CalcolaTrConSommaPl3(dp, ist, ida, fsic, orel, eer)
  End Function

  ''' <summary>
  ''' A Terreno soil gets Indicato and other types get Cautela. No data is checked, so cdd is not
  ''' used.
  ''' </summary>
  Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
    GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)
    Dim t As GeoTerreno = dp.StTerreno(ist)
    If t Is Nothing Then
      GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    Dim ind As Geo.MCalIndicazione = Geo.MCalIndicazione.Indicato
    If t.Tipo <> Geo.TipoTerreno.Terreno Then ind = Geo.MCalIndicazione.Cautela
    GeoPalo.AggiungiTestoRelIdoneita(ind, rl)
    Return ind
  End Function

  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    ' Any level resets the choice to classification, discarding a forced soil type.
    m_mpl = MetodoPl.DaClassificazione
  End Sub

  Public Overrides Function Nome(ByVal ns As Boolean) As String
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function

  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    Dim d As String = "Resistenza trasversale secondo Broms (1964)."
    If ino Then Return "Metodo " & Nome() & ". " & d
    Return d
  End Function

  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    ' There are no parameters to check, so nothing is added and the result is zero.
    Dim n0 As Integer = aee.NumeroErrori

    Return aee.NumeroErrori - n0
  End Function

  Public Overrides Function Clone() As GeoPaloMetTr
    Return New GeoPaloMetTrBroms(Me)
  End Function

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' Needs base equality and the same type. The soil choices are then compared.
    If Not MyBase.Equals(obj) OrElse Not (TypeOf obj Is GeoPaloMetTrBroms) Then Return False
    Dim o As GeoPaloMetTrBroms = CType(obj, GeoPaloMetTrBroms)
    Return m_mpl = o.m_mpl
  End Function

  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    GeoPaloMetXml.ScriviInizio(wrt, ns_uri, "GeoPaloMetTrBroms")
    ' The attribute name "mpl" must match the one read in ConvertiDaXml.
    GeoPaloMetXml.ScriviAttributo(wrt, ns_uri, "mpl", m_mpl)
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    GeoPaloMetXml.Leggi(rdr, "GeoPaloMetTrBroms", _
      Sub(n As String, v As String)
        Select Case n
          ' The text is parsed as a number, rounded by CInt and cast to MetodoPl. Other attribute
          ' names are ignored.
          Case "mpl" : m_mpl = CType(CInt(XmlConvert.ToDouble(v)), MetodoPl)
        End Select
      End Sub, _
      Sub(r As XmlReader) MyBase.ConvertiDaXml(r, ns_uri))
  End Sub

End Class

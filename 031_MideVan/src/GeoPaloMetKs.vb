''' <summary>
''' Metodo di calcolo del modulo di reazione orizzontale del terreno lungo il fusto del palo,
''' strato per strato: i valori alle quote di calcolo e il valore medio nello strato.
''' </summary>
<Serializable()> _
Public MustInherit Class GeoPaloMetKs
  Implements ICloneable, IErrAutoDiagnosi, IXmlConvertibile

  Public Sub New()
  End Sub

  Public Sub New(ByVal m As GeoPaloMetKs)
  End Sub

  ''' <summary>Modulo di reazione alla quota iqc, con le opzioni di calcolo date.</summary>
  Protected MustOverride Function Ks(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo) As Double

  ''' <summary>
  ''' Each subclass sets its own parameters here from the pile data, the layer index and a
  ''' five-level scale. GeoPaloMetKsLineare turns the level into m_liv. GeoPaloMetKsAssegnato does
  ''' nothing with it.
  ''' </summary>
  Public MustOverride Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
  Public MustOverride Function Nome(ByVal ns As Boolean) As String
  Public MustOverride Function Descrizione(ByVal ino As Boolean) As String
  Public MustOverride Function Clone() As GeoPaloMetKs
  Protected MustOverride ReadOnly Property Metodo As Geo.MCalPaloKs
  Public MustOverride Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla

  ''' <summary>
  ''' Overload without a listener: it passes the check to the abstract overload with an
  ''' ErrAscoltaEccezione built from Nothing and False.
  ''' </summary>
  Public Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
    Return Controlla(New ErrAscoltaEccezione(Nothing, False))
  End Function

  ''' <summary>
  ''' Explicit ICloneable implementation that hands back the typed Clone of the subclass.
  ''' </summary>
  Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
    Return Clone()
  End Function

  ''' <summary>
  ''' Calcola il modulo di reazione orizzontale alle quote del fusto nello strato ist e il suo
  ''' valore medio, pesato sulle lunghezze dei tratti; False se lo strato non è attraversato.
  ''' </summary>
  Public Function CalcolaKsMed(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' The method name is written to the report first, so it shows up even when one of the checks
    ' below ends the calculation.
    If orel IsNot Nothing Then
      Dim p As New RelEParagrafo(orel.Relazione)
      p.Inserisci("Metodo ")
      GeoPalo.AggiungiTestoMetodo(Nome(True), p, True)
      p.Inserisci(" per il calcolo del modulo di reazione orizzontale.")
    End If
    ' A layer with no soil is reported as an error and gives False before any slot is reserved in
    ' dp.Portate.
    If dp.StTerreno(ist) Is Nothing Then
      GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente in questo strato", orel, eer)
      Return False
    End If
    ' KsAggiungi gives the index of the data slot for this layer and method. A negative index
    ' means the pile does not cross the layer, so nothing is computed.
    Dim ida As Integer = dp.Portate.KsAggiungi(ist, Metodo, False)
    If ida < 0 Then
      If orel IsNot Nothing Then
        Dim p As New RelEParagrafo(orel.Relazione)
        p.Inserisci("Questo strato di terreno non è attraversato dal palo.")
      End If
      Return False
    End If
    Dim d As GeoDatiPaloPortate.DatiKs = dp.Portate.KsDati(ist, ida)
    Dim sk, sz As Double
    ' Ks is stored at every calculation point from QcIndice0 to QcIndice1, and the mean is built
    ' with the trapezoidal rule over the segments between them. Example: Ks 10 at coordinate 5 and
    ' 20 at coordinate 3 give dz = 2, sk = 0.5·30·2 = 30 and sz = 2, so the mean is 15.
    For iq As Integer = d.QcIndice0 To d.QcIndice1
      d.QcKso(iq) = Ks(dp, iq, fsic)
      If iq > d.QcIndice0 Then
        ' Coordinates fall with depth, so the previous point minus the current one is the segment
        ' length. Segments of zero or negative length add nothing to either sum.
        Dim dz As Double = dp.QcZ(iq - 1).Coordinata - dp.QcZ(iq).Coordinata
        If dz > 0 Then
          sk += 0.5 * (d.QcKso(iq - 1) + d.QcKso(iq)) * dz
          sz += dz
        End If
      End If
    Next
    ' With no segment of positive length (one point only, or coincident points), the mean falls
    ' back to the value at the first point.
    If sz > 0 Then
      d.KsoMed = sk / sz
    Else
      d.KsoMed = d.QcKso(d.QcIndice0)
    End If
    If orel IsNot Nothing Then
      Dim p As New RelEParagrafo(orel.Relazione)
      p.Inserisci("Il modulo di reazione orizzontale medio nello strato vale ")
      p.Inserisci(d.KsoMed, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, UMis.OpzTesto.Predefinito)
      p.Inserisci(".")
    End If
    Return True
  End Function

  ''' <summary>
  ''' Overload that writes nothing to a report.
  ''' </summary>
  Public Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean) As Geo.MCalIndicazione
    Return Indicato(dp, ist, cdd, Nothing)
  End Function

  ''' <summary>Indicazione del metodo per lo strato ist; nella classe base il metodo è sempre indicato se c'è un terreno.</summary>
  Public Overridable Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
    GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)
    If dp.StTerreno(ist) Is Nothing Then
      GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If
    GeoPalo.AggiungiTestoRelIdoneita(Geo.MCalIndicazione.Indicato, rl)
    Return Geo.MCalIndicazione.Indicato
  End Function

  ''' <summary>
  ''' In the base class any two GeoPaloMetKs objects are equal. Subclasses add the type check and
  ''' compare their own fields.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    Return obj IsNot Nothing AndAlso TypeOf obj Is GeoPaloMetKs
  End Function

  ''' <summary>
  ''' A constant hash stays consistent with every subclass Equals, because equal objects always
  ''' share it.
  ''' </summary>
  Public Overrides Function GetHashCode() As Integer
    Return 0
  End Function

  ''' <summary>
  ''' Writes an empty element carrying only the version. Subclasses call it between their own start
  ''' and end, so it ends up nested in their element.
  ''' </summary>
  Public Overridable Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    wrt.WriteStartElement("GeoPaloMetKs", ns_uri)
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    wrt.WriteEndElement()
  End Sub

  ''' <summary>
  ''' After the name and version checks, Skip moves the reader past the whole element, end tag
  ''' included, so the caller continues after it.
  ''' </summary>
  Public Overridable Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
    If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetKs" Then Throw New ErrXmlConvNomeElementoException("GeoPaloMetKs", rdr.LocalName)
    If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetKs", "versione")
    If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloMetKs", rdr.Value)
    rdr.MoveToElement()
    rdr.Skip()
  End Sub

End Class

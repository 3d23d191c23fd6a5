Imports System.Xml


''' <summary>
''' Disattiva il calcolo della portata laterale.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQsDisattivo
  Inherits GeoPaloMetQs


#Region "Descrizione del metodo"

  ''' <summary>
  ''' Nome breve dell'algoritmo.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overloads Shared Function Nome() As String
    ' The bare name, also used by Nome(Boolean) and in the report.
    Return "Disattivo"
  End Function


  ''' <summary>
  ''' Descrizione dell'algoritmo.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overloads Shared Function Descrizione() As String
    Return "Portata laterale disattivata."
  End Function


  ''' <summary>
  ''' Inserisce nella relazione la descrizione dell'algoritmo.
  ''' </summary>
  ''' <param name="rl">Relazione.</param>
  ''' <remarks></remarks>
  Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)
    With New RelEParagrafo(rl)
      .Inserisci("Portata laterale disattivata.")
    End With
  End Sub


  ''' <summary>
  ''' Verifica se l'algoritmo è indicato per il calcolo dipendentemente dal terreno nella configurazione data.
  ''' </summary>
  ''' <param name="ms">Modalità di lavoro.</param>
  ''' <param name="ct">Classe di terreno.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseTerreno) As Geo.MCalIndicazione
    ' Soil classes accept the disabled method.
    Return Geo.MCalIndicazione.Indicato
  End Function


  ''' <summary>
  ''' Verifica se l'algoritmo è indicato per il calcolo dipendentemente dal terreno nella configurazione data.
  ''' </summary>
  ''' <param name="ms">Modalità di lavoro.</param>
  ''' <param name="ct">Classe di terreno.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseRoccia) As Geo.MCalIndicazione
    ' Rock classes do not accept the disabled method.
    Return Geo.MCalIndicazione.NonIndicato
  End Function

#End Region


  Public Sub New()
  End Sub


  Public Sub New(ByVal m As GeoPaloMetQsDisattivo)
    MyBase.New(m)
  End Sub


  ''' <summary>
  ''' Calcola i valori di Fsc e Fst con riferimento a terreni incoerenti (se c'è sia coesione che attrito) o coerenti (attrito assente, solo coesione) ovvero non liquefacibili (e presente sia coesione che attrito).
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ida">Indice della portata da calcolare.</param>
  ''' <param name="iqc">Indice del terreno di riferimento lungo Qc.</param>
  ''' <param name="fsic">Fattori di sicurezza in uso.</param>
  ''' <param name="rel">Opzioni di relazione.</param>
  ''' <param name="eer">Ascoltatore aggiunto agli errori.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Overrides Function CalcolaFs(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' iq is the layer index at this depth. When it is negative, no entry exists and nothing is
    ' written.
    Dim iq As Integer = dp.QcStratoInd(iqc)
    If iq >= 0 Then
      ' Only curve 0 is zeroed, because CalcolaQs requests mnc 0, which gives a single curve and
      ' no averaged one.
      dp.Portate.QsDati(iq, ida).QcFsc(0, iqc) = 0.0R
      dp.Portate.QsDati(iq, ida).QcFst(0, iqc) = 0.0R
    End If

    ' Liquefiable or not, the friction is zero. Only the report text differs, and the result is
    ' always True.
    If Not dp.QcLiqOk(iqc) Then
      If rel IsNot Nothing Then
        With New RelEParagrafo(rel.Relazione)
          .Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
        End With
      End If
      Return True
    End If

    If rel IsNot Nothing Then
      With New RelEParagrafo(rel.Relazione)
        .Inserisci("L'attrito laterale fra palo e terreno è nullo.")
      End With
    End If
    Return True
  End Function


  ''' <summary>
  ''' Calcola la portata laterale.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato di terreno in cui calcolare.</param>
  ''' <param name="fsic">Fattori di sicurezza in uso.</param>
  ''' <param name="orel">Opzioni di relazione.</param>
  ''' <param name="eer">Ascoltatore aggiunto agli errori.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' mnc 0 means one curve. Steps 2 and 3 then integrate zero friction, so the capacities are
    ' 0.
    Dim ida As Integer = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.Disattiva, 0, fsic, orel, eer)
    If ida < 0 Then Return False

    If Not CalcolaQsConSommaFs2(dp, ist, ida, fsic, orel, eer) Then Return False
    Return CalcolaQsConSommaFs3(dp, ist, ida, fsic, orel, eer)
  End Function


  ''' <summary>
  ''' Verifica se l'algoritmo è indicato per il calcolo dipendentemente dal terreno nella configurazione data.
  ''' </summary>
  ''' <param name="dp">Dati palo.</param>
  ''' <param name="ist">Indice dello strato di terreno in cui calcolare.</param>
  ''' <param name="cdd">True se il palo è circondato, False per un singolo palo.</param>
  ''' <param name="rl">Relazione in cui inserire le indicazioni, in aggiunta se Nothing.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
    GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)

    Dim t As GeoTerreno = dp.StTerreno(ist)
    If t Is Nothing Then
      ' The layer number is shown counting from 1.
      GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
      Return Geo.MCalIndicazione.NonIndicato
    End If

    ' The overload is chosen by the declared type of ClasseTerreno: a soil class gives Indicato,
    ' a rock class gives NonIndicato.
    Dim i As Geo.MCalIndicazione = Indicato(dp.Palo.Tipo, t.ClasseTerreno)
    GeoPalo.AggiungiTestoRelIdoneita(i, rl)
    Return i
  End Function


  ''' <summary>
  ''' There are no coefficients to set for this method.
  ''' </summary>
  Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)

  End Sub


#Region "Descrizione del metodo"

  ''' <summary>
  ''' Nome breve dell'algoritmo.
  ''' </summary>
  ''' <param name="ns">False per formato "Metodo <cite>XXX</cite>", <cite>XXX</cite> altrimenti.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Function Nome(ByVal ns As Boolean) As String
    ' True returns the bare name. False returns it quoted in a "Metodo ..." sentence.
    If ns Then Return Nome()
    Return String.Format("Metodo ""{0}"".", Nome())
  End Function


  ''' <summary>
  ''' Descrizione dell'algoritmo.
  ''' </summary>
  ''' <param name="ino">False per formato "...", "Metodo <cite>XXX</cite>. ..." altrimenti.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Function Descrizione(ByVal ino As Boolean) As String
    If ino Then Return Nome(False) & " " & Descrizione()
    Return Descrizione()
  End Function

#End Region


#Region "Validità, precondizioni e postcondizioni"

  ''' <summary>
  ''' Controlla la validità dell'oggetto.
  ''' </summary>
  ''' <param name="aee">Dove inserire gli errori.</param>
  ''' <returns>Il numero di errori.</returns>
  Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
    ' There are no settings, so there is nothing to report.
    Return 0
  End Function

#End Region


#Region "ICloneable"

  ''' <summary>
  ''' There are no fields to copy. The copy constructor only gives a new instance of the same
  ''' type.
  ''' </summary>
  Public Overrides Function Clone() As GeoPaloMetQs
    Return New GeoPaloMetQsDisattivo(Me)
  End Function

#End Region


#Region "Equals"

  ''' <summary>
  ''' MyBase.Equals already rejects Nothing and other hierarchies. The type check then requires
  ''' the same subclass.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) Then Return False
    If obj Is Nothing Then Return False
    If Not (TypeOf obj Is GeoPaloMetQsDisattivo) Then Return False
    Return True
  End Function


  ''' <summary>
  ''' A Nothing left operand equals only a Nothing right operand.
  ''' </summary>
  Public Overloads Shared Operator =(ByVal a As GeoPaloMetQsDisattivo, ByVal b As GeoPaloMetQsDisattivo) As Boolean
    If a Is Nothing Then Return b Is Nothing
    Return a.Equals(b)
  End Operator


  Public Overloads Shared Operator <>(ByVal a As GeoPaloMetQsDisattivo, ByVal b As GeoPaloMetQsDisattivo) As Boolean
    Return Not (a = b)
  End Operator

#End Region


#Region "Metodi di conversione in XML"

  ''' <summary>
  ''' Conversione in XML.
  ''' </summary>
  ''' <param name="wrt">Writer da utilizzare per la conversione.</param>
  ''' <param name="ns_uri">URI del namespace da non dichiarare.</param>
  ''' <remarks></remarks>
  Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
    ' The base element is written nested as a child. ConvertiDaXml expects it as the first child
    ' element.
    wrt.WriteStartElement("GeoPaloMetQsDisattivo", ns_uri)
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    MyBase.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub


  ''' <summary>
  ''' Conversione da XML.
  ''' </summary>
  ''' <param name="rdr">Reader da utilizzare per la conversione.</param>
  ''' <param name="ns_uri">URI del namespace da presupporre.</param>
  ''' <remarks></remarks>
  Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
    If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQsDisattivo" Then Throw New ErrXmlConvNomeElementoException("GeoPaloMetQsDisattivo", rdr.LocalName)

    If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQsDisattivo", "versione")
    If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloMetQsDisattivo", rdr.Value)

    ' Returns from the attribute to the element, so that Depth refers to the element.
    rdr.MoveToElement()
    Dim d As Integer = rdr.Depth
    rdr.Read()
    ' An empty element has no nested base element, so nothing more is read.
    If rdr.Depth <= d Then Exit Sub
    Do
      If rdr.NodeType = XmlNodeType.Element Then
        ' Only the first child element is read as the base part. XmlEsciDaElemento then moves
        ' past the rest.
        MyBase.ConvertiDaXml(rdr, ns_uri)
        XmlConv.XmlEsciDaElemento(rdr, d)
        Exit Sub
      End If

      rdr.Read()
    Loop While rdr.Depth > d
  End Sub


  ''' <summary>
  ''' Nome dell'elemento che rappresenta questa classe in XML.
  ''' </summary>
  ''' <param name="ns_prefix">Prefisso al namespace.</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Shadows Function NomeElementoXml(ByVal ns_prefix As String) As String
    If String.IsNullOrEmpty(ns_prefix) Then
      Return "GeoPaloMetQsDisattivo"
    Else
      Return ns_prefix & ":GeoPaloMetQsDisattivo"
    End If
  End Function

#End Region


End Class

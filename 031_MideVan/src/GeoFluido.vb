''' <summary>
''' Fluido di una falda: nome e peso di volume, ciascuno con l'indicazione se è definito.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoFluido
  Implements ICloneable, IXmlConvertibile

  ''' <summary>
  ''' The name starts empty and is not marked as defined. Only the Nome setter marks it defined;
  ''' ConvertiDaXml writes the value and the flag separately.
  ''' </summary>
  Private m_nome As String = String.Empty
  Private m_nome_def As Boolean
  ''' <summary>
  ''' The weight starts at 9.81 with m_gw_def false, so CopiaDatiInCtl does not pass this default to
  ''' the control until Gw is assigned or read from XML with gw_def true.
  ''' </summary>
  Private m_gw As Double = 9.81
  Private m_gw_def As Boolean

  Public Property Nome As String
    Get
      Return m_nome
    End Get
    Set(ByVal value As String)
      m_nome = value
      ' Any assignment marks the name as defined, even one with the same or an empty value.
      ' NomeDef can clear the flag afterwards without touching the value.
      m_nome_def = True
    End Set
  End Property

  Public Property NomeDef As Boolean
    Get
      Return m_nome_def
    End Get
    Set(ByVal value As Boolean)
      m_nome_def = value
    End Set
  End Property

  ''' <summary>Peso di volume del fluido (9.81 alla creazione).</summary>
  Public Property Gw As Double
    Get
      Return m_gw
    End Get
    Set(ByVal value As Double)
      m_gw = value
      m_gw_def = True
    End Set
  End Property

  Public Property GwDef As Boolean
    Get
      Return m_gw_def
    End Get
    Set(ByVal value As Boolean)
      m_gw_def = value
    End Set
  End Property

  ''' <summary>Prende dalla falda del controllo il peso di volume, se vi è definito.</summary>
  Public Sub CopiaDatiDaCtl(ByVal f As CtlFalda)
    ' If the control's weight is undefined, both the value and m_gw_def stay as they were.
    ' Otherwise, assigning through Gw also sets m_gw_def.
    If f.GwDef Then Gw = f.Gw
  End Sub

  ''' <summary>Scrive nella falda del controllo il peso di volume, se è definito.</summary>
  Public Sub CopiaDatiInCtl(ByVal f As CtlFalda)
    ' The control's flag is cleared first, so when m_gw_def is false the control is left with its
    ' weight undefined.
    f.GwDef = False
    If m_gw_def Then f.Gw = m_gw
  End Sub

  Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
    Return Clone()
  End Function

  Public Function Clone() As GeoFluido
    Return CType(MemberwiseClone(), GeoFluido)
  End Function

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    Dim o As GeoFluido = TryCast(obj, GeoFluido)
    If o Is Nothing Then Return False
    Return m_nome = o.m_nome AndAlso m_nome_def = o.m_nome_def AndAlso m_gw = o.m_gw AndAlso m_gw_def = o.m_gw_def
  End Function

  Public Overrides Function GetHashCode() As Integer
    ' Hashing only m_gw stays consistent with Equals, because equal instances always have the same
    ' m_gw.
    Return m_gw.GetHashCode()
  End Function

  Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    wrt.WriteStartElement("GeoFluido", ns_uri)
    ' This attribute is written first because ConvertiDaXml requires "versione" to be the first
    ' attribute.
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    wrt.WriteAttributeString("nome", ns_uri, m_nome)
    wrt.WriteAttributeString("nome_def", ns_uri, XmlConvert.ToString(m_nome_def))
    wrt.WriteAttributeString("gw", ns_uri, XmlConvert.ToString(m_gw))
    wrt.WriteAttributeString("gw_def", ns_uri, XmlConvert.ToString(m_gw_def))
    wrt.WriteEndElement()
  End Sub

  Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
    If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoFluido" Then Throw New ErrXmlConvNomeElementoException("GeoFluido", rdr.LocalName)
    If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoFluido", "versione")
    If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoFluido", rdr.Value)
    ' The other attributes may come in any order, and unknown names are ignored. A missing
    ' attribute leaves its field unchanged, and a malformed boolean or number makes XmlConvert
    ' throw.
    Do While rdr.MoveToNextAttribute()
      Select Case rdr.LocalName
        Case "nome" : m_nome = rdr.Value
        Case "nome_def" : m_nome_def = XmlConvert.ToBoolean(rdr.Value)
        Case "gw" : m_gw = XmlConvert.ToDouble(rdr.Value)
        Case "gw_def" : m_gw_def = XmlConvert.ToBoolean(rdr.Value)
      End Select
    Loop
    ' Skip moves past the whole element and leaves the reader on the next node for the caller.
    rdr.MoveToElement()
    rdr.Skip()
  End Sub

End Class

''' <summary>
''' Curva di trasferimento del carico di un palo: frazione della resistenza limite mobilitata
''' (da 0 a 1) in funzione dello spostamento rapportato al diametro (s/D). Le curve predefinite
''' dipendono dalla modalità esecutiva e dal terreno (non coesivo, coesivo, roccia) e hanno la
''' stessa forma, scalata sullo spostamento di piena mobilitazione.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloCurvaTrasf
  Implements IXmlConvertibile

  ' Forma comune delle curve predefinite: frazioni dello spostamento di piena mobilitazione e
  ' frazioni di resistenza mobilitata.
  Private Shared ReadOnly m_fs() As Double = {0.0, 0.1, 0.25, 0.5, 1.0}
  Private Shared ReadOnly m_fr() As Double = {0.0, 0.3, 0.55, 0.8, 1.0}

  Private m_sd() As Double = {0.0, 1.0}
  Private m_r() As Double = {0.0, 1.0}

  Public Sub New()
  End Sub

  Public Sub New(ByVal c As GeoPaloCurvaTrasf)
    m_sd = CType(c.m_sd.Clone(), Double())
    m_r = CType(c.m_r.Clone(), Double())
  End Sub

  Private Sub Imposta(ByVal sdmob As Double)
    ReDim m_sd(m_fs.Length - 1), m_r(m_fr.Length - 1)
    For i As Integer = 0 To m_fs.Length - 1
      m_sd(i) = m_fs(i) * sdmob
      m_r(i) = m_fr(i)
    Next
  End Sub

  ' Spostamenti di piena mobilitazione per Infisso, Trivellato, ElicaContinua, Micropalo, Avvitato.
  Private Shared Function Valore(ByVal v() As Double, ByVal tp As Geo.ModEsecPalo) As Double
    Return v(CInt(tp))
  End Function

  ''' <summary>Curva predefinita della portata di base nei terreni non coesivi.</summary>
  Public Sub ImpostaQbNon(ByVal tp As Geo.ModEsecPalo)
    Imposta(Valore(New Double() {0.1, 0.25, 0.2, 0.1, 0.1}, tp))
  End Sub

  ''' <summary>Curva predefinita della portata di base nei terreni coesivi.</summary>
  Public Sub ImpostaQbCoe(ByVal tp As Geo.ModEsecPalo)
    Imposta(Valore(New Double() {0.05, 0.1, 0.08, 0.05, 0.05}, tp))
  End Sub

  ''' <summary>Curva predefinita della portata di base in roccia.</summary>
  Public Sub ImpostaQbRoc(ByVal tp As Geo.ModEsecPalo)
    Imposta(Valore(New Double() {0.02, 0.03, 0.03, 0.02, 0.02}, tp))
  End Sub

  ''' <summary>Curva predefinita della portata laterale nei terreni non coesivi.</summary>
  Public Sub ImpostaQsNon(ByVal tp As Geo.ModEsecPalo)
    Imposta(Valore(New Double() {0.01, 0.015, 0.015, 0.01, 0.01}, tp))
  End Sub

  ''' <summary>Curva predefinita della portata laterale nei terreni coesivi.</summary>
  Public Sub ImpostaQsCoe(ByVal tp As Geo.ModEsecPalo)
    Imposta(Valore(New Double() {0.008, 0.01, 0.01, 0.008, 0.008}, tp))
  End Sub

  ''' <summary>Curva predefinita della portata laterale in roccia.</summary>
  Public Sub ImpostaQsRoc(ByVal tp As Geo.ModEsecPalo)
    Imposta(Valore(New Double() {0.005, 0.005, 0.005, 0.005, 0.005}, tp))
  End Sub

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    Dim o As GeoPaloCurvaTrasf = TryCast(obj, GeoPaloCurvaTrasf)
    If o Is Nothing OrElse o.m_sd.Length <> m_sd.Length Then Return False
    For i As Integer = 0 To m_sd.Length - 1
      If m_sd(i) <> o.m_sd(i) OrElse m_r(i) <> o.m_r(i) Then Return False
    Next
    Return True
  End Function

  Public Overrides Function GetHashCode() As Integer
    Return m_sd.Length
  End Function

  Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    wrt.WriteStartElement("GeoPaloCurvaTrasf", ns_uri)
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_sd)
    XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_r)
    wrt.WriteEndElement()
  End Sub

  Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
    If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloCurvaTrasf" Then Throw New ErrXmlConvNomeElementoException("GeoPaloCurvaTrasf", rdr.LocalName)
    If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoPaloCurvaTrasf", "versione")
    If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloCurvaTrasf", rdr.Value)
    rdr.MoveToElement()
    Dim d As Integer = rdr.Depth
    If rdr.IsEmptyElement Then
      rdr.Read()
      Return
    End If
    rdr.Read()
    Do Until rdr.NodeType = XmlNodeType.Element
      rdr.Read()
    Loop
    m_sd = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
    Do Until rdr.NodeType = XmlNodeType.Element
      rdr.Read()
    Loop
    m_r = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
    XmlConv.XmlEsciDaElemento(rdr, d)
  End Sub

End Class

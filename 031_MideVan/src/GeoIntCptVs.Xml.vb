' Serialises the qc–Vs settings and their per-stratum results to XML and reads them back. The
' settings become an empty GeoIntCptVs element carrying a version and the active flag. The results
' become a GeoIntCptVs.Risultati element whose attributes hold the count, flag, mean qc and both
' characteristic values, with the StatIndici written as a nested child. The readers require the
' version as the first attribute and equal to 1.0, ignore attributes they do not know, and leave
' fields unchanged when their attributes are absent.
Imports System.Xml


Partial Public NotInheritable Class GeoIntCptVs

  ''' <summary>Conversione in stringhe XML</summary>
  Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml

    wrt.WriteStartElement("GeoIntCptVs", ns_uri)
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    wrt.WriteAttributeString("rs92_a", ns_uri, XmlConvert.ToString(m_rs92_a))
    wrt.WriteEndElement()

  End Sub

  ''' <summary>Conversione da stringhe XML</summary>
  Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml

    ' The reader must be on the element's start tag; MoveToFirstAttribute then steps onto the
    ' attributes, which is why the version is checked as the first one.
    If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntCptVs" Then Throw New ErrXmlConvNomeElementoException("GeoIntCptVs", rdr.LocalName)
    If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoIntCptVs", "versione")
    If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoIntCptVs", rdr.Value)
    Do While rdr.MoveToNextAttribute
      Select Case rdr.LocalName
        Case "rs92_a" : m_rs92_a = XmlConvert.ToBoolean(rdr.Value)
      End Select
    Loop

    rdr.Skip()

  End Sub

  ''' <summary>Nome dell'elemento XML</summary>
  Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String

    If String.IsNullOrEmpty(ns_prefix) Then
      Return "GeoIntCptVs"
    Else
      Return ns_prefix & ":GeoIntCptVs"
    End If

  End Function

  Partial Public NotInheritable Class Risultati

    ''' <summary>Conversione in stringhe XML</summary>
    Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml

      wrt.WriteStartElement("GeoIntCptVs.Risultati", ns_uri)
      wrt.WriteAttributeString("versione", ns_uri, "1.0")
      wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(m_n))
      wrt.WriteAttributeString("rs92_a", ns_uri, XmlConvert.ToString(m_rs92_a))
      wrt.WriteAttributeString("rs92_qc", ns_uri, XmlConvert.ToString(m_rs92_qc))
      wrt.WriteAttributeString("rs92_k05", ns_uri, XmlConvert.ToString(m_rs92_k05))
      wrt.WriteAttributeString("rs92_k95", ns_uri, XmlConvert.ToString(m_rs92_k95))
      ' Child content must follow all attributes, so StatIndici is written last.
      m_rs92_ind.ConvertiInXml(wrt, ns_uri)
      wrt.WriteEndElement()

    End Sub

    ''' <summary>Conversione da stringhe XML</summary>
    Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml

      Dim dep As Integer

      If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntCptVs.Risultati" Then Throw New ErrXmlConvNomeElementoException("GeoIntCptVs.Risultati", rdr.LocalName)
      If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoIntCptVs.Risultati", "versione")
      If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoIntCptVs.Risultati", rdr.Value)
      Do While rdr.MoveToNextAttribute
        Select Case rdr.LocalName
          Case "n" : m_n = XmlConvert.ToInt32(rdr.Value)
          Case "rs92_a" : m_rs92_a = XmlConvert.ToBoolean(rdr.Value)
          Case "rs92_qc" : m_rs92_qc = XmlConvert.ToDouble(rdr.Value)
          Case "rs92_k05" : m_rs92_k05 = XmlConvert.ToDouble(rdr.Value)
          Case "rs92_k95" : m_rs92_k95 = XmlConvert.ToDouble(rdr.Value)
        End Select
      Loop

      ' Returning from the attributes to the element makes Depth the element's own depth, the
      ' bound used below to detect leaving it.
      rdr.MoveToElement()
      dep = rdr.Depth
      rdr.Read() ' si posiziona sul nodo successivo
      ' An element with no content ends here and keeps the current StatIndici.
      If rdr.Depth <= dep Then Exit Sub

      Do
        ' Non-element nodes such as whitespace are passed over; the first child element is read as
        ' the StatIndici.
        If rdr.NodeType = XmlNodeType.Element Then

          ' StatIndici
          m_rs92_ind.ConvertiDaXml(rdr, ns_uri)
          XmlConv.XmlEsciDaElemento(rdr, dep)
          Exit Sub

        End If

        rdr.Read()
        If rdr.Depth <= dep Then Exit Sub
      Loop While True

    End Sub

    ''' <summary>Nome dell'elemento XML</summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String

      If String.IsNullOrEmpty(ns_prefix) Then
        Return "GeoIntCptVs.Risultati"
      Else
        Return ns_prefix & ":GeoIntCptVs.Risultati"
      End If

    End Function

  End Class

End Class

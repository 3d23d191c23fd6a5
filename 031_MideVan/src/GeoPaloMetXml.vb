''' <summary>
''' Lettura e scrittura in XML dei metodi di calcolo dei pali: elemento con l'attributo della
''' versione 1.0 e i dati del metodo come attributi, seguito dall'elemento della classe base.
''' </summary>
Friend Module GeoPaloMetXml

  ''' <summary>Apre l'elemento nome e scrive la versione.</summary>
  Friend Sub ScriviInizio(ByVal wrt As XmlWriter, ByVal ns_uri As String, ByVal nome As String)
    wrt.WriteStartElement(nome, ns_uri)
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
  End Sub

  ''' <summary>Scrive un attributo numerico.</summary>
  Friend Sub ScriviAttributo(ByVal wrt As XmlWriter, ByVal ns_uri As String, ByVal nome As String, ByVal v As Double)
    wrt.WriteAttributeString(nome, ns_uri, XmlConvert.ToString(v))
  End Sub

  ''' <summary>
  ''' Controlla il nome e la versione dell'elemento, passa gli altri attributi a leggi, poi legge
  ''' con base il primo elemento figlio e porta il lettore oltre la fine dell'elemento.
  ''' </summary>
  Friend Sub Leggi(ByVal rdr As XmlReader, ByVal nome As String, ByVal leggi As Action(Of String, String), ByVal base As Action(Of XmlReader))
    If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> nome Then Throw New ErrXmlConvNomeElementoException(nome, rdr.LocalName)
    If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException(nome, "versione")
    If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException(nome, rdr.Value)
    Do While rdr.MoveToNextAttribute()
      leggi(rdr.LocalName, rdr.Value)
    Loop
    rdr.MoveToElement()
    Dim depth As Integer = rdr.Depth
    If rdr.IsEmptyElement Then
      rdr.Read()
      Return
    End If
    rdr.Read()
    Do While rdr.Depth > depth
      If rdr.NodeType = XmlNodeType.Element Then
        base(rdr)
        Exit Do
      End If
      rdr.Read()
    Loop
    XmlConv.XmlEsciDaElemento(rdr, depth)
  End Sub

End Module

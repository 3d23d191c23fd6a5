Imports System.Xml
Imports MideVan.ProGeo

Namespace Global.MideVan

    ''' <summary>
    ''' Salvataggio e apertura dei file dei modelli ProGeo. Il file è un file di dati di
    ''' AppSalvaFile (intestazione con le informazioni per l'esplorazione del progetto, elemento
    ''' radice MideVanDati col nome e la versione del programma) che contiene il modello e i dati
    ''' aggiuntivi del programma che lo gestisce.
    ''' </summary>
    Public Module AppMod

        ''' <summary>
        ''' Salva il modello m e i dati aggiuntivi du (se non Nothing) nel file fn, a nome del
        ''' programma nome di versione rel; iep (se non Nothing) va nell'intestazione.
        ''' </summary>
        Public Sub ModelSalvaXML(ByVal m As ModModello, ByVal fn As String, ByVal nome As String, ByVal rel As String, _
                                 ByVal iep As AppSalvaFile.InfoEsploraProgetto, ByVal du As IXmlConvertibile)
            Using wrt As New XmlTextWriter(fn, Text.Encoding.UTF8)
                wrt.Formatting = Formatting.Indented
                wrt.Indentation = 2
                wrt.Namespaces = True
                Dim ds As DateTime = DateTime.Now
                wrt.WriteStartDocument(True)
                AppSalvaFile.SalvaInfo(iep, rel, ds, wrt)
                wrt.WriteStartElement(App.XmlNsPrefixOmnia, "MideVanDati", App.XmlNsURIOmnia)
                wrt.WriteAttributeString("nome_programma", App.XmlNsURIOmnia, nome)
                wrt.WriteAttributeString("versione_programma", App.XmlNsURIOmnia, rel)
                wrt.WriteAttributeString("data", App.XmlNsURIOmnia, XmlConvert.ToString(ds, XmlDateTimeSerializationMode.Utc))
                m.ConvertiInXml(wrt, App.XmlNsURIOmnia)
                If du IsNot Nothing Then du.ConvertiInXml(wrt, App.XmlNsURIOmnia)
                wrt.WriteEndElement()
                wrt.WriteEndDocument()
            End Using
        End Sub

        ''' <summary>
        ''' Apre nel modello m e nei dati aggiuntivi du il file fn salvato da ModelSalvaXML. Un file
        ''' che non è del programma nome, o di una release successiva a rel (se data), solleva
        ''' un'eccezione. Falso se il file non contiene i dati aggiuntivi (il modello è letto).
        ''' </summary>
        Public Function ModelApriXML(ByVal m As ModModello, ByVal fn As String, ByVal nome As String, ByVal rel As String, _
                                     ByVal du As IXmlConvertibile) As Boolean
            Dim imp As New XmlReaderSettings
            imp.IgnoreComments = True
            imp.IgnoreWhitespace = True
            Using rdr As XmlReader = XmlReader.Create(fn, imp)
                rdr.MoveToContent()
                If rdr.LocalName <> "MideVanDati" OrElse rdr.NamespaceURI <> App.XmlNsURIOmnia Then
                    Throw New XmlException("Il file " & fn & " non è un file di dati.")
                End If
                If rdr.GetAttribute("nome_programma", App.XmlNsURIOmnia) <> nome Then
                    Throw New XmlException("Il file " & fn & " non contiene dati di " & nome & ".")
                End If
                Dim vf As String = rdr.GetAttribute("versione_programma", App.XmlNsURIOmnia)
                If Not String.IsNullOrEmpty(rel) AndAlso Val(vf) > Val(rel) Then
                    Throw New XmlException("Il file " & fn & " è stato salvato da una release successiva (" & vf & ").")
                End If
                Dim dpt As Integer = rdr.Depth
                rdr.Read()
                If Not ModModello.XmlProssimoElemento(rdr, dpt) Then Throw New XmlException("Il file " & fn & " non contiene il modello.")
                m.ConvertiDaXml(rdr, App.XmlNsURIOmnia)
                If du Is Nothing OrElse Not ModModello.XmlProssimoElemento(rdr, dpt) Then Return False
                du.ConvertiDaXml(rdr, App.XmlNsURIOmnia)
                Return True
            End Using
        End Function

    End Module

End Namespace

Imports System.IO
Imports System.Net
Imports System.Text

Namespace Global.IS_MideVanBase

    ''' <summary>
    ''' Scrittore di relazioni a flusso in un file HTML (UTF-8).
    ''' </summary>
    Public Class RelazioneHTML
        Implements IScrittore

        ''' <summary>
        ''' Full path of the report, fixed by the constructor. RelazioneApri opens this file,
        ''' NomeFile derives names from it, and InserisciImmagine compares image folders against its
        ''' folder.
        ''' </summary>
        Private m_nf As String
        ''' <summary>
        ''' Set only between RelazioneApri and RelazioneChiudi. Every writing method below writes
        ''' through it, so RelazioneApri must come first.
        ''' </summary>
        Private m_wrt As StreamWriter
        ''' <summary>
        ''' Heading level kept from TitoloApri so TitoloChiudi writes the matching tag, e.g.
        ''' Livello2 gives &lt;h2&gt;…&lt;/h2&gt;. Only one level is kept, so headings are not
        ''' nested.
        ''' </summary>
        Private m_tit As Integer

        ''' <summary>
        ''' Prepara la relazione nel file dato; con un nome vuoto sceglie un nuovo file nella
        ''' cartella temporanea e lo restituisce in nomefile.
        ''' </summary>
        Public Sub New(ByRef nomefile As String)
            ' With no name given, the random file name loses its own extension and gets ".html",
            ' inside the temporary folder.
            If String.IsNullOrEmpty(nomefile) Then
                nomefile = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(Path.GetRandomFileName()) & ".html")
            End If
            ' Relative names become absolute against the current directory. The caller receives
            ' this same path through the ByRef argument.
            m_nf = Path.GetFullPath(nomefile)
            nomefile = m_nf
        End Sub

        Public Sub RelazioneApri(ByVal titolo As String) Implements IScrittore.RelazioneApri
            ' False overwrites any existing file. UTF8Encoding(False) writes no byte order mark,
            ' so the bytes match the charset declared in the meta tag.
            m_wrt = New StreamWriter(m_nf, False, New UTF8Encoding(False))
            m_wrt.WriteLine("<!DOCTYPE html>")
            m_wrt.WriteLine("<html>")
            m_wrt.WriteLine("<head>")
            m_wrt.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""/>")
            m_wrt.WriteLine("<title>" & Html(titolo) & "</title>")
            m_wrt.WriteLine("<style type=""text/css"">")
            m_wrt.WriteLine("body { font-family: 'Times New Roman', serif; font-size: 11pt; }")
            m_wrt.WriteLine("table { border-collapse: collapse; }")
            m_wrt.WriteLine("img { max-width: 100%; }")
            m_wrt.WriteLine("</style>")
            m_wrt.WriteLine("</head>")
            m_wrt.WriteLine("<body>")
        End Sub

        Public Sub RelazioneChiudi() Implements IScrittore.RelazioneChiudi
            ' Ends the current line, because opening tags and cells are written without a line
            ' break.
            m_wrt.WriteLine()
            m_wrt.WriteLine("</body>")
            m_wrt.WriteLine("</html>")
            ' Close flushes the buffered text and releases the file.
            m_wrt.Close()
            m_wrt = Nothing
        End Sub

        Public Function NomeFile(Optional ByVal estensione As Boolean = False) As String Implements IScrittore.NomeFile
            If estensione Then Return m_nf
            ' Example: "C:\tmp\rel.html" gives "C:\tmp\rel", a prefix for image files placed
            ' beside the report.
            Return Path.Combine(Path.GetDirectoryName(m_nf), Path.GetFileNameWithoutExtension(m_nf))
        End Function

        Public Sub ParagrafoApri(Optional ByVal al As IScrittore.Allineamento = IScrittore.Allineamento.Giustificato) Implements IScrittore.ParagrafoApri
            ' Written without a line break so the text follows on the same line. ParagrafoChiudi
            ' ends the line.
            m_wrt.Write("<p style=""margin: 0.2em 0; text-align: " & CssAllineamento(al) & ";"">")
        End Sub

        Public Sub ParagrafoChiudi() Implements IScrittore.ParagrafoChiudi
            m_wrt.WriteLine("</p>")
        End Sub

        Public Sub TitoloApri(ByVal liv As IScrittore.LivelloTitolo) Implements IScrittore.TitoloApri
            m_tit = CInt(liv)
            m_wrt.Write("<h" & m_tit & ">")
        End Sub

        Public Sub TitoloChiudi() Implements IScrittore.TitoloChiudi
            m_wrt.WriteLine("</h" & m_tit & ">")
        End Sub

        Public Sub InserisciTesto(ByVal testo As String, Optional ByVal tipo As IScrittore.TipoTesto = Nothing) Implements IScrittore.InserisciTesto
            ' Without a type the text keeps the appearance of the surrounding element, so no span
            ' is written.
            If tipo Is Nothing Then
                m_wrt.Write(Html(testo))
                Return
            End If
            Dim css As New StringBuilder()
            ' Il carattere Symbol scrive le lettere latine come greche
            If String.Compare(tipo.NomeFont, "Symbol", True) = 0 Then
                testo = MideVan.Rel.TestoGreco(testo)
            ElseIf Not String.IsNullOrEmpty(tipo.NomeFont) Then
                ' Single quotes are removed so the name cannot close the quoted CSS value early.
                css.Append("font-family: '" & tipo.NomeFont.Replace("'", "") & "'; ")
            End If
            If Not tipo.Colore.IsEmpty Then
                ' Only red, green and blue are used, and alpha is dropped. Example: R=255, G=0,
                ' B=128 gives "#FF0080".
                css.Append(String.Format("color: #{0:X2}{1:X2}{2:X2}; ", tipo.Colore.R, tipo.Colore.G, tipo.Colore.B))
            End If
            ' Tests the Grassetto bit rather than comparing the whole value.
            If (tipo.Stile And IScrittore.StileTesto.Grassetto) <> 0 Then css.Append("font-weight: bold; ")
            ' A type with all defaults writes plain text with no span, the same as passing
            ' Nothing.
            If css.Length = 0 Then
                m_wrt.Write(Html(testo))
            Else
                m_wrt.Write("<span style=""" & css.ToString() & """>" & Html(testo) & "</span>")
            End If
        End Sub

        Public Sub InserisciTesto(ByVal testo As String, ByVal nomefont As String) Implements IScrittore.InserisciTesto
            Dim tipo As New IScrittore.TipoTesto
            tipo.NomeFont = nomefont
            ' An empty font name therefore produces plain text.
            InserisciTesto(testo, tipo)
        End Sub

        Public Sub InserisciImmagine(ByVal nomefile As String) Implements IScrittore.InserisciImmagine
            Dim nf As String = Path.GetFullPath(nomefile)
            Dim src As String
            ' Le immagini accanto alla relazione hanno un indirizzo relativo
            If String.Compare(Path.GetDirectoryName(nf), Path.GetDirectoryName(m_nf), True) = 0 Then
                src = Uri.EscapeDataString(Path.GetFileName(nf))
            Else
                src = New Uri(nf).AbsoluteUri
            End If
            ' Encoding turns "&" inside the URI into "&amp;" so the attribute stays valid. The alt
            ' text is empty.
            m_wrt.Write("<img src=""" & Html(src) & """ alt=""""/>")
        End Sub

        Public Sub TabellaApri(ByVal bordo As Integer, ByVal larghezza As Integer, ByVal al As IScrittore.Allineamento) Implements IScrittore.TabellaApri
            ' Example: bordo 1, larghezza 80, Centrato gives border="1", width 80% and margin
            ' "auto", which centres the table. Any other alignment gives margin 0, which keeps the
            ' table at the left.
            m_wrt.WriteLine("<table border=""" & bordo & """ style=""width: " & larghezza & "%; margin: 0.5em " & If(al = IScrittore.Allineamento.Centrato, "auto", "0") & ";"">")
        End Sub

        Public Sub TabellaChiudi() Implements IScrittore.TabellaChiudi
            m_wrt.WriteLine("</table>")
        End Sub

        Public Sub TabellaApriRiga() Implements IScrittore.TabellaApriRiga
            m_wrt.Write("<tr>")
        End Sub

        Public Sub TabellaChiudiRiga() Implements IScrittore.TabellaChiudiRiga
            m_wrt.WriteLine("</tr>")
        End Sub

        Public Sub TabellaApriCella(Optional ByVal al As IScrittore.Allineamento = IScrittore.Allineamento.Centrato) Implements IScrittore.TabellaApriCella
            TabellaApriCella(1, al)
        End Sub

        Public Sub TabellaApriCella(ByVal colonne As Integer, ByVal al As IScrittore.Allineamento) Implements IScrittore.TabellaApriCella
            ' colspan is written only above 1, so 0 or negative counts give an ordinary single
            ' cell.
            m_wrt.Write("<td" & If(colonne > 1, " colspan=""" & colonne & """", "") & " style=""padding: 0.1em 0.4em; text-align: " & CssAllineamento(al) & ";"">")
        End Sub

        Public Sub TabellaChiudiCella() Implements IScrittore.TabellaChiudiCella
            ' No line break here, so a whole row stays on one line until TabellaChiudiRiga.
            m_wrt.Write("</td>")
        End Sub

        Public Sub ElencoPuntatoApri() Implements IScrittore.ElencoPuntatoApri
            m_wrt.WriteLine("<ul>")
        End Sub

        Public Sub ElencoPuntatoChiudi() Implements IScrittore.ElencoPuntatoChiudi
            m_wrt.WriteLine("</ul>")
        End Sub

        Public Sub ElencoPuntatoApriElemento() Implements IScrittore.ElencoPuntatoApriElemento
            m_wrt.Write("<li>")
        End Sub

        Public Sub ElencoPuntatoChiudiElemento() Implements IScrittore.ElencoPuntatoChiudiElemento
            m_wrt.WriteLine("</li>")
        End Sub

        Private Shared Function CssAllineamento(ByVal al As IScrittore.Allineamento) As String
            ' Anything other than Centrato maps to "justify".
            If al = IScrittore.Allineamento.Centrato Then Return "center"
            Return "justify"
        End Function

        Private Shared Function Html(ByVal s As String) As String
            ' Encoding comes first so the inserted <br/> tags are not escaped. CRLF is replaced
            ' before LF, so "a" CRLF "b" gives a single <br/> with no stray carriage return.
            Return WebUtility.HtmlEncode(s).Replace(vbCrLf, "<br/>").Replace(vbLf, "<br/>")
        End Function

    End Class

End Namespace

' Writes a program's data to an XML file through one module-level XmlTextWriter that every save
' method shares. Callers must follow three steps in order. IniziaSalvataggio creates the file,
' writes the declaration and optional human-readable summaries as XML comments, and opens the root
' element. Any number of SalvaValore calls then each append one Dato element holding a name, a
' text value and zero to six integer indices. TerminaSalvataggio closes the root and the file.
' InfoEsploraProgetto and InfoRecordDati only gather text in memory, which the two SalvaInfo
' overloads lay out as 40-column lines before the root element opens.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Text
Imports System.Xml

Namespace MideVan

    Public Module AppSalvaFile

        ''' <summary>
        ''' Shared writer for the save in progress. IniziaSalvataggio sets it, and
        ''' TerminaSalvataggio or a failed start clears it to Nothing, so a SalvaValore call outside
        ''' that window throws NullReferenceException. Being a single field, it allows only one save
        ''' in progress at a time.
        ''' </summary>
        Private m_wrt As XmlTextWriter

#Region "Info InfoEsploraProgetto"

        ''' <summary>
        ''' Project summary gathered by the caller and written by SalvaInfo as one XML comment:
        ''' working folder, two file names, a verification flag and free lines of text. Vuoto
        ''' decides whether anything is written at all.
        ''' </summary>
        Public Class InfoEsploraProgetto
            Private m_dirlav As String = String.Empty
            Private m_nome_relazione As String = String.Empty
            Private m_nome_disegno As String = String.Empty
            Private m_verificato As Boolean = False
            ''' <summary>
            ''' Free lines kept in insertion order; SalvaInfo writes them one per line after the
            ''' fixed header lines.
            ''' </summary>
            Private m_str As New List(Of String)

            Property DirLavoro() As String
                Get
                    Return m_dirlav
                End Get
                Set(ByVal v As String)
                    m_dirlav = v
                End Set
            End Property

            Property NomeFileRelazione() As String
                Get
                    Return m_nome_relazione
                End Get
                Set(ByVal v As String)
                    m_nome_relazione = v
                End Set
            End Property

            Property NomeFileDisegno() As String
                Get
                    Return m_nome_disegno
                End Get
                Set(ByVal v As String)
                    m_nome_disegno = v
                End Set
            End Property

            Property Verificato() As Boolean
                Get
                    Return m_verificato
                End Get
                Set(ByVal v As Boolean)
                    m_verificato = v
                End Set
            End Property

            ReadOnly Property NumeroDatiStringa() As Integer
                Get
                    Return m_str.Count
                End Get
            End Property

            ''' <summary>
            ''' Default indexer over the free lines. ind must lie between 0 and NumeroDatiStringa -
            ''' 1, otherwise the List raises ArgumentOutOfRangeException.
            ''' </summary>
            Default Property DatoStringa(ByVal ind As Integer) As String
                Get
                    Return m_str(ind)
                End Get
                Set(ByVal value As String)
                    m_str(ind) = value
                End Set
            End Property

            ''' <summary>
            ''' Stores the text exactly as given. Every other overload formats its arguments into
            ''' one line and ends here.
            ''' </summary>
            Sub AggiungiDatoStringa(ByVal txt As String)
                m_str.Add(txt)
            End Sub

            ''' <summary>
            ''' Builds a 'value then [name]' line with the value in a 40-column field, where n =
            ''' Max(length + 1, 40). A 4-character value gets 36 spaces, so the bracket starts at
            ''' column 41. A 45-character value gets n = 46 and one space, so at least one space
            ''' always separates the two parts. Both arguments are trimmed first, so Nothing for
            ''' either throws NullReferenceException.
            ''' </summary>
            Sub AggiungiDatoStringa(ByVal nome As String, _
                                    ByVal valore As String)
                nome = nome.Trim()
                valore = valore.Trim()

                Dim sb As New StringBuilder
                sb.Append(valore)
                Dim n As Integer = Math.Max(valore.Length + 1, 40)
                sb.Append(" "c, n - valore.Length)
                sb.Append("[")
                sb.Append(nome)
                sb.Append("]")

                AggiungiDatoStringa(sb.ToString())
            End Sub

            ''' <summary>
            ''' Same 40-column layout with the index inside the brackets after a space: nome 'A',
            ''' valore 'x', ind 3 gives 'x', 39 spaces, then '[A 3]'.
            ''' </summary>
            Sub AggiungiDatoStringa(ByVal nome As String, _
                                    ByVal valore As String, _
                                    ByVal ind As Integer)
                nome = nome.Trim()
                valore = valore.Trim()

                Dim sb As New StringBuilder
                sb.Append(valore)
                Dim n As Integer = Math.Max(valore.Length + 1, 40)
                sb.Append(" "c, n - valore.Length)
                sb.Append("[")
                sb.Append(nome)
                sb.Append(" ")
                sb.AppendFormat("{0}", ind)
                sb.Append("]")

                AggiungiDatoStringa(sb.ToString())
            End Sub

            ''' <summary>
            ''' Two-index form; indices are separated by single spaces, for example '[A 2 5]'.
            ''' </summary>
            Sub AggiungiDatoStringa(ByVal nome As String, _
                                    ByVal valore As String, _
                                    ByVal ind0 As Integer, _
                                    ByVal ind1 As Integer)
                nome = nome.Trim()
                valore = valore.Trim()

                Dim sb As New StringBuilder
                sb.Append(valore)
                Dim n As Integer = Math.Max(valore.Length + 1, 40)
                sb.Append(" "c, n - valore.Length)
                sb.Append("[")
                sb.Append(nome)
                sb.Append(" ")
                sb.AppendFormat("{0} {1}", ind0, ind1)
                sb.Append("]")

                AggiungiDatoStringa(sb.ToString())
            End Sub

            ''' <summary>
            ''' Three-index form of the same line, for example '[A 2 5 0]'.
            ''' </summary>
            Sub AggiungiDatoStringa(ByVal nome As String, _
                                    ByVal valore As String, _
                                    ByVal ind0 As Integer, _
                                    ByVal ind1 As Integer, _
                                    ByVal ind2 As Integer)
                nome = nome.Trim()
                valore = valore.Trim()

                Dim sb As New StringBuilder
                sb.Append(valore)
                Dim n As Integer = Math.Max(valore.Length + 1, 40)
                sb.Append(" "c, n - valore.Length)
                sb.Append("[")
                sb.Append(nome)
                sb.Append(" ")
                sb.AppendFormat("{0} {1} {2}", ind0, ind1, ind2)
                sb.Append("]")

                AggiungiDatoStringa(sb.ToString())
            End Sub

            ''' <summary>
            ''' Four-index form. For more indices, the caller has to build the line and pass it to
            ''' the single-argument overload.
            ''' </summary>
            Sub AggiungiDatoStringa(ByVal nome As String, _
                                    ByVal valore As String, _
                                    ByVal ind0 As Integer, _
                                    ByVal ind1 As Integer, _
                                    ByVal ind2 As Integer, _
                                    ByVal ind3 As Integer)
                nome = nome.Trim()
                valore = valore.Trim()

                Dim sb As New StringBuilder
                sb.Append(valore)
                Dim n As Integer = Math.Max(valore.Length + 1, 40)
                sb.Append(" "c, n - valore.Length)
                sb.Append("[")
                sb.Append(nome)
                sb.Append(" ")
                sb.AppendFormat("{0} {1} {2} {3}", ind0, ind1, ind2, ind3)
                sb.Append("]")

                AggiungiDatoStringa(sb.ToString())
            End Sub

            '=================================================
            '= Vuoto
            '=================================================
            Friend Function Vuoto() As Boolean
                ' Empty means no report name, no drawing name and no non-empty free line. The
                ' working folder and Verificato are not consulted, so an object holding only
                ' Verificato = True counts as empty and SalvaInfo writes nothing for it.
                If Not String.IsNullOrEmpty(m_nome_relazione) Then
                    Return False
                End If

                If Not String.IsNullOrEmpty(m_nome_disegno) Then
                    Return False
                End If

                ' Lines that are Nothing or empty are skipped here. If another field makes the
                ' object non-empty, SalvaInfo still writes them as blank lines.
                For i As Integer = 0 To m_str.Count - 1
                    If Not String.IsNullOrEmpty(m_str(i)) Then
                        Return False
                    End If
                Next

                Return True
            End Function

            '=================================================
            '= File Relazione (relativo a DirLavoro se e possibile
            '= File Disegno (relativo a DirLavoro se e possibile
            '=================================================
            Friend Function FileRelazione() As String
                ' With no working folder, the stored name is returned as given. Otherwise the path
                ' is computed by Util.PercorsoRelativo with the folder as base.
                If String.IsNullOrEmpty(m_dirlav) Then
                    Return m_nome_relazione
                End If
                Return Util.PercorsoRelativo(m_dirlav, m_nome_relazione)
            End Function

            ''' <summary>
            ''' Same rule as FileRelazione, applied to the drawing name.
            ''' </summary>
            Friend Function FileDisegno() As String
                If String.IsNullOrEmpty(m_dirlav) Then
                    Return m_nome_disegno
                End If
                Return Util.PercorsoRelativo(m_dirlav, m_nome_disegno)
            End Function
        End Class

#End Region


#Region "Info InfoRecordDati"

        ''' <summary>
        ''' List of value/description records that the second SalvaInfo overload writes as one XML
        ''' comment, one formatted line per record.
        ''' </summary>
        Public Class InfoRecordDati

            ''' <summary>
            ''' One record: the value text, the description that labels it, and optional integer
            ''' indices printed after the description.
            ''' </summary>
            Public Class RecordDati
                Property Dato() As String = String.Empty
                Property Descrizione() As String = String.Empty
                ''' <summary>
                ''' Defaults to an empty array. The three-argument constructor can replace it with
                ''' Nothing, which FormattaDato tolerates.
                ''' </summary>
                Property Indici() As Integer() = New Integer() {}

                ''' <summary>
                ''' Stores the arguments as given; a Nothing value is allowed because FormattaDato
                ''' pads it with blanks.
                ''' </summary>
                Public Sub New(ByVal da As String, _
                               ByVal de As String)
                    Me.Dato = da
                    Me.Descrizione = de
                End Sub

                Public Sub New(ByVal da As String, _
                               ByVal de As String, _
                               ByVal ind As Integer())
                    Me.Dato = da
                    Me.Descrizione = de
                    Me.Indici = ind
                End Sub
            End Class

            ''' <summary>
            ''' Records in insertion order; NumeroDati and FormattaDato index into it by position.
            ''' </summary>
            Private m_rd As New List(Of RecordDati)

            ReadOnly Property NumeroDati() As Integer
                Get
                    Return m_rd.Count
                End Get
            End Property

            Sub AggiungiRecord(ByVal da As String, _
                               ByVal de As String)
                m_rd.Add(New RecordDati(da, de))
            End Sub

            ''' <summary>
            ''' The array reference is stored, not copied, so changes the caller makes to it before
            ''' saving show up in the saved line.
            ''' </summary>
            Sub AggiungiRecord(ByVal da As String, _
                               ByVal de As String, _
                               ByVal ind As Integer())
                m_rd.Add(New RecordDati(da, de, ind))
            End Sub

            ''' <summary>
            ''' Removes all records so the same instance can be refilled for another save.
            ''' </summary>
            Sub Svuota()
                m_rd.Clear()
            End Sub

            ''' <summary>
            ''' Appends record i to sb as the value padded to 40 columns, followed by '[description
            ''' i0 i1 ...]', with no line break; the caller adds it. i must be a valid record index.
            ''' </summary>
            Friend Sub FormattaDato(ByVal i As Integer, _
                                    ByVal sb As StringBuilder)
                ' A record without a description contributes nothing here, yet SalvaInfo still
                ' adds its line break, so it shows up as an empty line in the comment.
                If String.IsNullOrWhiteSpace(m_rd(i).Descrizione) Then
                    Return
                End If

                ' A missing value still reserves the 40-column field, so the descriptions stay
                ' aligned.
                If m_rd(i).Dato Is Nothing Then
                    sb.Append(" "c, 40)
                Else
                    Dim s_da As String = m_rd(i).Dato.Trim()
                    ' PadRight adds spaces only up to 40 characters, unlike the Math.Max rule in
                    ' InfoEsploraProgetto. A 3-character value gets 37 spaces, while a
                    ' 45-character value gets none, so '[' follows it directly.
                    s_da = s_da.PadRight(40)
                    sb.Append(s_da)
                End If

                Dim s_de As String = m_rd(i).Descrizione.Trim()
                sb.Append("[")
                sb.Append(s_de)
                ' Each index is preceded by one space, so description D with Indici {1, 4} becomes
                ' '[D 1 4]'.
                If m_rd(i).Indici IsNot Nothing AndAlso _
                   m_rd(i).Indici.Length > 0 Then
                    For k As Integer = 0 To m_rd(i).Indici.Length - 1
                        sb.AppendFormat(" {0}", m_rd(i).Indici(k))
                    Next
                End If
                sb.Append("]")
            End Sub

        End Class

#End Region


        ''' <summary>
        ''' Starts a save with neither project summary nor record list; both comments are skipped
        ''' because SalvaInfo returns on Nothing.
        ''' </summary>
        Sub IniziaSalvataggio(ByVal nome_file As String, _
                              ByVal nome_prog As String, _
                              ByVal versione_prog As String)
            IniziaSalvataggio(nome_file, nome_prog, versione_prog, Nothing)
        End Sub

        '            "[ReleasePrinera=1.3.4.5]"
        '2013_02_23_15_41[dataSalvataggio]
        '            "[Nome_Relazione]"
        '            "[Nome_Esecutivo]"  
        '"0"         "[Risultato_Verifica]"  (0:non verificato; 1: verificato)
        '            "[Stringa_1]"
        '            "[Stringa_2]"

        Sub IniziaSalvataggio(ByVal nome_file As String, _
                              ByVal nome_prog As String, _
                              ByVal versione_prog As String, _
                              ByVal iep As InfoEsploraProgetto)
            ' Starts a save with a project summary but no record list.
            IniziaSalvataggio(nome_file, nome_prog, versione_prog, iep, Nothing)
        End Sub


        ''' <summary>
        ''' Full start of a save. The file is created, or truncated if it exists, with UTF-8
        ''' encoding. The root element is left open, so later SalvaValore calls become its children
        ''' until TerminaSalvataggio closes it.
        ''' </summary>
        Sub IniziaSalvataggio(ByVal nome_file As String, _
                              ByVal nome_prog As String, _
                              ByVal versione_prog As String, _
                              ByVal iep As InfoEsploraProgetto, _
                              ByVal ird As InfoRecordDati)
            'Apri creazione
            m_wrt = New XmlTextWriter(nome_file, Encoding.UTF8)
            ' If anything fails after the file is created, the writer is closed to release the
            ' file and cleared, and the original exception is rethrown to the caller.
            Try
            ' Sets indented output with two spaces per level and double-quoted attributes.
            ' Namespace support stays on, as the prefixed element and namespace-qualified
            ' attributes below require.
            m_wrt.Formatting = Formatting.Indented
            m_wrt.Indentation = 2
            m_wrt.QuoteChar = """"c
            m_wrt.Namespaces = True

            'DataSalvataggio
            Dim ds As DateTime = DateTime.Now

            ' Scrivi intestazione
            m_wrt.WriteStartDocument(True)

            'Informazione
            SalvaInfo(iep, versione_prog, ds, m_wrt)
            ' Both summaries are written as comments after the declaration but before the root
            ' element starts, so they sit in the document prolog, with the project summary first;
            ' either is omitted when Nothing or empty. The same timestamp ds feeds the summary and
            ' the data attribute below.
            SalvaInfo(ird, m_wrt)

            ' Scrivi prologo
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, _
                                    "MideVanDati", _
                                    App.XmlNsURIOmnia)
            ' Attributes must follow the start tag directly, before any child element, so program
            ' name, version and timestamp are written here. Each is qualified by the same
            ' namespace URI as the root.
            m_wrt.WriteAttributeString("nome_programma", _
                                       App.XmlNsURIOmnia, _
                                       nome_prog)
            m_wrt.WriteAttributeString("versione_programma", _
                                       App.XmlNsURIOmnia, _
                                       versione_prog)
            ' ds comes from DateTime.Now, so it has local kind and this mode converts it to UTC,
            ' while the summary comment prints the same instant as local time.
            m_wrt.WriteAttributeString("data", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ds, XmlDateTimeSerializationMode.Utc))
            Catch
                ' Closing here releases the file handle, and setting Nothing ensures no later call
                ' reuses the closed writer.
                m_wrt.Close()
                m_wrt = Nothing
                Throw
            End Try

        End Sub

#Region "Salva info InfoEsploraProgetto"

        ''' <summary>
        ''' Writes the project summary as one XML comment. A release line comes first, then lines
        ''' that each hold a value padded to a 40-column field followed by a bracketed label.
        ''' Returns without writing when iep is Nothing or Vuoto.
        ''' </summary>
        Sub SalvaInfo(ByVal iep As InfoEsploraProgetto, _
                      ByVal versione_prog As String, _
                      ByVal ds As DateTime, _
                      ByVal wrt As XmlTextWriter)

            'Verifica
            If iep Is Nothing Then
                Return
            End If

            'Se è vuoto non salvare
            If iep.Vuoto() Then
                Return
            End If

            'ReleasePrinera
            Dim sb As New System.Text.StringBuilder

            ' Salva [ReleasePrinera=3.5.6.12345]
            sb.AppendFormat("[ReleasePrinera={0}]", versione_prog)
            ' After this break, each later field adds its own line break before its text, so the
            ' block has no trailing break until the final AppendLine.
            sb.AppendLine()

            ' Data e ora di salvataggio
            Dim dstr As String = String.Format("{0:yyyy_MM_dd_HH_mm}", ds)
            ' The pattern always yields 16 characters, so n = Max(17, 40) = 40, the date gets 24
            ' spaces, and '[dataSalvataggio]' starts at column 41.
            sb.Append(dstr)

            Dim n As Integer = Math.Max(dstr.Length + 1, 40)
            sb.Append(" "c, n - dstr.Length)
            sb.Append("[dataSalvataggio]")

            ' Salva nome relazione
            Dim nome_rel As String = "Non_Presente"
            ' A missing name is written as the 12-character placeholder 'Non_Presente' followed by
            ' 28 spaces. A present name goes through FileRelazione, and so through
            ' Util.PercorsoRelativo when DirLavoro is set.
            If Not String.IsNullOrEmpty(iep.NomeFileRelazione) Then
                nome_rel = iep.FileRelazione()
            End If

            sb.AppendLine()
            sb.Append(nome_rel)

            n = Math.Max(nome_rel.Length + 1, 40)
            sb.Append(" "c, n - nome_rel.Length)
            sb.Append("[Nome_Relazione]")

            ' Salva nome disegno
            Dim nome_dis As String = "Non_Presente"
            ' Same placeholder rule for the drawing name, through FileDisegno.
            If Not String.IsNullOrEmpty(iep.NomeFileDisegno) Then
                nome_dis = iep.FileDisegno()
            End If

            sb.AppendLine()
            sb.Append(nome_dis)

            n = Math.Max(nome_dis.Length + 1, 40)
            sb.Append(" "c, n - nome_dis.Length)
            sb.Append("[Nome_Esecutivo]")

            ' Verificato
            Dim verificato As String = "0"
            ' The flag is written as '0' or '1', followed by 39 spaces.
            If iep.Verificato Then
                verificato = "1"
            End If

            sb.AppendLine()
            sb.Append(verificato)

            n = Math.Max(verificato.Length + 1, 40)
            sb.Append(" "c, n - verificato.Length)
            sb.Append("[Risultato_Verifica]")

            'Dato stringa
            For i As Integer = 0 To iep.NumeroDatiStringa - 1
                ' Free lines are copied verbatim, whether AggiungiDatoStringa formatted them or
                ' the caller supplied them as is.
                sb.AppendLine()
                sb.Append(iep(i))
            Next


            sb.AppendLine()

            ' XmlTextWriter.WriteComment rejects text that contains '--' or ends in '-'. The final
            ' line break keeps the text from ending in a hyphen, but a name or free line holding
            ' '--' makes this call throw and, inside IniziaSalvataggio, aborts the save.
            wrt.WriteComment(sb.ToString())

        End Sub

#End Region

#Region "Salva info InfoRecordDati"

        ''' <summary>
        ''' Writes the record list as one XML comment, one line per record. The text starts with a
        ''' line break so the first record begins on its own line after the comment opener.
        ''' </summary>
        Sub SalvaInfo(ByVal ird As InfoRecordDati, _
                      ByVal wrt As XmlTextWriter)

            'Verifica
            If ird Is Nothing Then
                Return
            End If

            ' A list with no records writes nothing, not even an empty comment.
            If ird.NumeroDati <= 0 Then
                Return
            End If

            ' 80 characters per record is only the initial capacity; longer lines make the builder
            ' grow.
            Dim sb As New StringBuilder(80 * ird.NumeroDati)
            sb.AppendLine()

            ' The line break is added even when FormattaDato skipped a record for a blank
            ' description.
            For i As Integer = 0 To ird.NumeroDati - 1
                ird.FormattaDato(i, sb)
                sb.AppendLine()
            Next

            ' Subject to the same WriteComment rule as the project summary: record text containing
            ' '--' makes this throw.
            wrt.WriteComment(sb.ToString())
        End Sub

#End Region

#Region "Singolo valore"

        ''' <summary>
        ''' Base form of every unindexed save: writes Dato with name n, text value v and ni = 0, so
        ''' a reader can tell from ni how many i attributes follow. It needs an open save, that is,
        ''' a prior IniziaSalvataggio.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As String)
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, _
                                    "Dato", _
                                    App.XmlNsURIOmnia)
            m_wrt.WriteAttributeString("n", _
                                       App.XmlNsURIOmnia, _
                                       nome)
            m_wrt.WriteAttributeString("v", _
                                       App.XmlNsURIOmnia, _
                                       valore)
            ' ni is the count of index attributes; here it is 0 and no i attribute follows.
            m_wrt.WriteAttributeString("ni", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(0))
            m_wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' XmlConvert formats the Double independently of culture, so the decimal separator is
        ''' always '.'. The string overload then stores the text.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Double)
            SalvaValore(nome, XmlConvert.ToString(valore))
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore))
        End Sub

        ''' <summary>
        ''' Booleans are stored as XmlConvert text, 'true' or 'false'.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Boolean)
            SalvaValore(nome, XmlConvert.ToString(valore))
        End Sub

        ''' <summary>
        ''' Dates are stored as UTC text by XmlConvert, like the root's data attribute; a local-kind
        ''' value is shifted to UTC first.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Date)
            SalvaValore(nome, XmlConvert.ToString(valore, _
                                                  XmlDateTimeSerializationMode.Utc))
        End Sub

#End Region

#Region "Valore con 1 indice"

        ''' <summary>
        ''' One-index form: ni = 1 and the index goes in i0. Each later region repeats this pattern,
        ''' with ni equal to the number of indices and attributes numbered from i0 upward in
        ''' argument order.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As String, _
                        ByVal indice As Integer)
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, _
                                    "Dato", _
                                    App.XmlNsURIOmnia)
            m_wrt.WriteAttributeString("n", _
                                       App.XmlNsURIOmnia, _
                                       nome)
            m_wrt.WriteAttributeString("v", _
                                       App.XmlNsURIOmnia, _
                                       valore)
            m_wrt.WriteAttributeString("ni", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(1))
            m_wrt.WriteAttributeString("i0", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(indice))
            m_wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' The typed one-index overloads convert the value as the unindexed ones do, then forward
        ''' to the string form.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Double, _
                        ByVal indice As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), indice)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Integer, _
                        ByVal indice As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), indice)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Boolean, _
                        ByVal indice As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), indice)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Date, _
                        ByVal indice As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore, _
                                                  XmlDateTimeSerializationMode.Utc), _
                        indice)
        End Sub

#End Region

#Region "Valore con 2 indici"

        ''' <summary>
        ''' Two indices go in i0 and i1 with ni = 2. For example, ('K', 1.5, 3, 4) writes n='K',
        ''' v='1.5', ni='2', i0='3', i1='4'.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As String, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer)
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, _
                                    "Dato", _
                                    App.XmlNsURIOmnia)
            m_wrt.WriteAttributeString("n", _
                                       App.XmlNsURIOmnia, _
                                       nome)
            m_wrt.WriteAttributeString("v", _
                                       App.XmlNsURIOmnia, _
                                       valore)
            m_wrt.WriteAttributeString("ni", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(2))
            m_wrt.WriteAttributeString("i0", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind0))
            m_wrt.WriteAttributeString("i1", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind1))
            m_wrt.WriteEndElement()
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Double, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Integer, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Boolean, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Date, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore, _
                                                  XmlDateTimeSerializationMode.Utc), _
                        ind0, ind1)
        End Sub

#End Region

#Region "Valore con 3 indici"

        ''' <summary>
        ''' Three indices go in i0, i1 and i2 with ni = 3.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As String, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer)
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, _
                                    "Dato", _
                                    App.XmlNsURIOmnia)
            m_wrt.WriteAttributeString("n", _
                                       App.XmlNsURIOmnia, _
                                       nome)
            m_wrt.WriteAttributeString("v", _
                                       App.XmlNsURIOmnia, _
                                       valore)
            m_wrt.WriteAttributeString("ni", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(3))
            m_wrt.WriteAttributeString("i0", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind0))
            m_wrt.WriteAttributeString("i1", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind1))
            m_wrt.WriteAttributeString("i2", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind2))
            m_wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' The typed three-index overloads convert the value as the unindexed ones do, then forward
        ''' here.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Double, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Integer, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Boolean, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Date, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore, XmlDateTimeSerializationMode.Utc), ind0, ind1, ind2)
        End Sub

#End Region

#Region "Valore con 4 indici"

        ''' <summary>
        ''' Four indices: ni = 4 and attributes i0 to i3.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As String, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer)
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, _
                                    "Dato", _
                                    App.XmlNsURIOmnia)
            m_wrt.WriteAttributeString("n", _
                                       App.XmlNsURIOmnia, _
                                       nome)
            m_wrt.WriteAttributeString("v", _
                                       App.XmlNsURIOmnia, _
                                       valore)
            m_wrt.WriteAttributeString("ni", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(4))
            m_wrt.WriteAttributeString("i0", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind0))
            m_wrt.WriteAttributeString("i1", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind1))
            m_wrt.WriteAttributeString("i2", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind2))
            m_wrt.WriteAttributeString("i3", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind3))
            m_wrt.WriteEndElement()
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Double, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Integer, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Boolean, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Date, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore, XmlDateTimeSerializationMode.Utc), ind0, ind1, ind2, ind3)
        End Sub

#End Region

#Region "Valore con 5 indici"

        ''' <summary>
        ''' Five indices: ni = 5 and attributes i0 to i4.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As String, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer, _
                        ByVal ind4 As Integer)
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, _
                                    "Dato", _
                                    App.XmlNsURIOmnia)
            m_wrt.WriteAttributeString("n", _
                                       App.XmlNsURIOmnia, _
                                       nome)
            m_wrt.WriteAttributeString("v", _
                                       App.XmlNsURIOmnia, _
                                       valore)
            m_wrt.WriteAttributeString("ni", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(5))
            m_wrt.WriteAttributeString("i0", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind0))
            m_wrt.WriteAttributeString("i1", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind1))
            m_wrt.WriteAttributeString("i2", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind2))
            m_wrt.WriteAttributeString("i3", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind3))
            m_wrt.WriteAttributeString("i4", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind4))
            m_wrt.WriteEndElement()
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Double, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer, _
                        ByVal ind4 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Integer, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer, _
                        ByVal ind4 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Boolean, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer, _
                        ByVal ind4 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Date, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer, _
                        ByVal ind4 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore, XmlDateTimeSerializationMode.Utc), ind0, ind1, ind2, ind3, ind4)
        End Sub

#End Region

#Region "Valore con 6 indici"

        ''' <summary>
        ''' Six indices, the most any overload accepts: ni = 6 and attributes i0 to i5.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As String, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer, _
                        ByVal ind4 As Integer, _
                        ByVal ind5 As Integer)
            m_wrt.WriteStartElement(App.XmlNsPrefixOmnia, _
                                    "Dato", _
                                    App.XmlNsURIOmnia)
            m_wrt.WriteAttributeString("n", _
                                       App.XmlNsURIOmnia, _
                                       nome)
            m_wrt.WriteAttributeString("v", _
                                       App.XmlNsURIOmnia, _
                                       valore)
            m_wrt.WriteAttributeString("ni", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(6))
            m_wrt.WriteAttributeString("i0", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind0))
            m_wrt.WriteAttributeString("i1", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind1))
            m_wrt.WriteAttributeString("i2", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind2))
            m_wrt.WriteAttributeString("i3", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind3))
            m_wrt.WriteAttributeString("i4", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind4))
            m_wrt.WriteAttributeString("i5", _
                                       App.XmlNsURIOmnia, _
                                       XmlConvert.ToString(ind5))
            m_wrt.WriteEndElement()
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Double, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer, _
                        ByVal ind4 As Integer, _
                        ByVal ind5 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4, ind5)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Integer, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer, _
                        ByVal ind4 As Integer, _
                        ByVal ind5 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4, ind5)
        End Sub

        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Boolean, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer, _
                        ByVal ind4 As Integer, _
                        ByVal ind5 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore), ind0, ind1, ind2, ind3, ind4, ind5)
        End Sub

        ''' <summary>
        ''' Date values with six indices are stored as UTC text, as in the other Date overloads.
        ''' </summary>
        Sub SalvaValore(ByVal nome As String, _
                        ByVal valore As Date, _
                        ByVal ind0 As Integer, _
                        ByVal ind1 As Integer, _
                        ByVal ind2 As Integer, _
                        ByVal ind3 As Integer, _
                        ByVal ind4 As Integer, _
                        ByVal ind5 As Integer)
            SalvaValore(nome, XmlConvert.ToString(valore, XmlDateTimeSerializationMode.Utc), ind0, ind1, ind2, ind3, ind4, ind5)
        End Sub

#End Region

        ''' <summary>
        ''' Must follow IniziaSalvataggio and all SalvaValore calls. It closes the root opened
        ''' there, ends the document and closes the file. With no save in progress, it throws
        ''' NullReferenceException.
        ''' </summary>
        Sub TerminaSalvataggio()
            'Chiudi epilogo
            m_wrt.WriteEndElement()

            'Chiudi file
            m_wrt.WriteEndDocument()
            ' WriteEndDocument has already closed any element still open; Close flushes buffered
            ' output to the file and releases it.
            m_wrt.Close()
            ' Clearing the writer marks that no save is in progress, so SalvaValore cannot write
            ' into a finished file.
            m_wrt = Nothing
        End Sub

    End Module

End Namespace

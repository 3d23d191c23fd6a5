Imports System.Xml

''' <summary>
''' Legge un file di dati scritto da AppSalvaFile: IniziaLettura apre il file e ne dà le
''' informazioni sul programma, LeggiValore dà un dato alla volta (nome, valore, indici) finché
''' ce ne sono, TerminaLettura chiude il file. Si legge un file alla volta.
''' </summary>
Public Module AppApriFile

    Private m_rdr As XmlReader

    ''' <summary>Programma che ha scritto il file, con la sua versione e la data del salvataggio.</summary>
    Public Class InfoProgramma
        Public NomeProgramma As String = String.Empty
        Public VersioneProgramma As String = String.Empty
        Public DataSalvataggio As DateTime
    End Class

    ''' <summary>Un dato del file: nome, valore e indici, come li ha scritti SalvaValore.</summary>
    Public Class InfoDato
        Private m_nome As String = String.Empty
        Private m_valore As String = String.Empty
        Private m_ind() As Integer = New Integer() {}

        Friend Sub Imposta(ByVal nome As String, ByVal valore As String, ByVal ind() As Integer)
            m_nome = nome
            m_valore = valore
            m_ind = ind
        End Sub

        Public ReadOnly Property Nome() As String
            Get
                Return m_nome
            End Get
        End Property

        Public ReadOnly Property Valore() As String
            Get
                Return m_valore
            End Get
        End Property

        Public ReadOnly Property ValoreDouble() As Double
            Get
                Return XmlConvert.ToDouble(m_valore)
            End Get
        End Property

        ''' <summary>Il valore come intero (anche se salvato come numero con decimali).</summary>
        Public ReadOnly Property ValoreInteger() As Integer
            Get
                Return CInt(XmlConvert.ToDouble(m_valore))
            End Get
        End Property

        Public ReadOnly Property ValoreBoolean() As Boolean
            Get
                Return XmlConvert.ToBoolean(m_valore)
            End Get
        End Property

        ''' <summary>La data, salvata in tempo universale, nell'ora locale.</summary>
        Public ReadOnly Property ValoreDate() As DateTime
            Get
                Return XmlConvert.ToDateTime(m_valore, XmlDateTimeSerializationMode.Local)
            End Get
        End Property

        ''' <summary>L'indice i del dato (0 il primo).</summary>
        Public ReadOnly Property Indice(ByVal i As Integer) As Integer
            Get
                Return m_ind(i)
            End Get
        End Property

        ''' <summary>Il primo indice del dato.</summary>
        Public ReadOnly Property Indice() As Integer
            Get
                Return m_ind(0)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Apre il file e ne legge le informazioni sul programma; un file che non è un file di dati
    ''' solleva un'eccezione.
    ''' </summary>
    Public Sub IniziaLettura(ByVal nomefile As String, ByVal ip As InfoProgramma)
        TerminaLettura()
        Dim imp As New XmlReaderSettings
        imp.IgnoreComments = True
        imp.IgnoreWhitespace = True
        m_rdr = XmlReader.Create(nomefile, imp)
        m_rdr.MoveToContent()
        If m_rdr.LocalName <> "MideVanDati" OrElse m_rdr.NamespaceURI <> App.XmlNsURIOmnia Then
            TerminaLettura()
            Throw New XmlException("Il file " & nomefile & " non è un file di dati.")
        End If
        If ip IsNot Nothing Then
            ip.NomeProgramma = m_rdr.GetAttribute("nome_programma", App.XmlNsURIOmnia)
            ip.VersioneProgramma = m_rdr.GetAttribute("versione_programma", App.XmlNsURIOmnia)
            Dim d As String = m_rdr.GetAttribute("data", App.XmlNsURIOmnia)
            If Not String.IsNullOrEmpty(d) Then ip.DataSalvataggio = XmlConvert.ToDateTime(d, XmlDateTimeSerializationMode.Local)
        End If
    End Sub

    ''' <summary>Legge il dato successivo in dato; falso quando i dati sono finiti.</summary>
    Public Function LeggiValore(ByVal dato As InfoDato) As Boolean
        If m_rdr Is Nothing Then Return False
        While m_rdr.Read()
            If m_rdr.NodeType = XmlNodeType.Element AndAlso m_rdr.LocalName = "Dato" AndAlso m_rdr.NamespaceURI = App.XmlNsURIOmnia Then
                Dim ni As Integer = XmlConvert.ToInt32(m_rdr.GetAttribute("ni", App.XmlNsURIOmnia))
                Dim ind(ni - 1) As Integer
                For i As Integer = 0 To ni - 1
                    ind(i) = XmlConvert.ToInt32(m_rdr.GetAttribute("i" & i.ToString, App.XmlNsURIOmnia))
                Next
                dato.Imposta(m_rdr.GetAttribute("n", App.XmlNsURIOmnia), m_rdr.GetAttribute("v", App.XmlNsURIOmnia), ind)
                Return True
            End If
        End While
        Return False
    End Function

    ''' <summary>Chiude il file in lettura.</summary>
    Public Sub TerminaLettura()
        If m_rdr IsNot Nothing Then
            m_rdr.Close()
            m_rdr = Nothing
        End If
    End Sub

End Module

' Holds the input data of pile foundation footings as four serializable classes and converts each
' one to and from XML through IXmlConvertibile. Each ConvertiInXml writes one element. Its first
' attribute is "versione" with the value "1.0", and the values follow as attributes formatted with
' XmlConvert. Each ConvertiDaXml expects the reader on that element and checks its name. It then
' requires "versione" to be the first attribute with the value "1.0", and assigns the attributes
' it recognises. EstPlintiDatiPlintoQuadrato also nests its pile list, an SDaTBuffer of
' EstPlintiDatiPaloPlinto, as child content written and read through XmlConv. Option Strict Off
' lets the Integer results of XmlConvert.ToInt32 be assigned directly to the enum fields.
Option Strict Off
Option Explicit On

Imports System.Xml

Namespace Plinti
    ''' <summary>
    ''' Dati di un palo di fondazione per un plinto eccentrico
    ''' </summary>
    <Serializable()> _
    Public NotInheritable Class EstPlintiDatiPaloPlinto
        Implements IXmlConvertibile

        ''' <summary>
        ''' Integer value stored in m_puntat_palo and written as the "puntat_palo" attribute; the
        ''' code shown gives it no range.
        ''' </summary>
        Public Property PuntatPalo() As Integer
            Get
                Return m_puntat_palo
            End Get
            Set(ByVal value As Integer)
                m_puntat_palo = value
            End Set
        End Property
        ''' <summary>
        ''' Public field behind PuntatPalo. Setting the field or the property changes the same
        ''' value, and the XML methods read and assign the field directly.
        ''' </summary>
        Public m_puntat_palo As Integer

        ''' <summary>
        ''' Double stored in m_x_palo and written as the "x_palo" attribute; no unit or range is
        ''' enforced here.
        ''' </summary>
        Public Property PaloX() As Double
            Get
                Return m_x_palo
            End Get
            Set(ByVal value As Double)
                m_x_palo = value
            End Set
        End Property
        Public m_x_palo As Double

        Public Property PaloY() As Double
            Get
                Return m_y_palo
            End Get
            Set(ByVal value As Double)
                m_y_palo = value
            End Set
        End Property
        Public m_y_palo As Double


        ''' <summary>
        ''' PaloBeta and PaloTeta are plain doubles with no conversion or normalisation; what is set
        ''' is what gets written.
        ''' </summary>
        Public Property PaloBeta() As Double
            Get
                Return m_beta_palo
            End Get
            Set(ByVal value As Double)
                m_beta_palo = value
            End Set
        End Property
        Public m_beta_palo As Double

        Public Property PaloTeta() As Double
            Get
                Return m_teta_palo
            End Get
            Set(ByVal value As Double)
                m_teta_palo = value
            End Set
        End Property
        Public m_teta_palo As Double

        ''' <summary>
        ''' Boolean kept in m_cern. XmlConvert writes it as "true" or "false", and
        ''' XmlConvert.ToBoolean also accepts "1" and "0" when reading.
        ''' </summary>
        Public Property Incernierato() As Boolean
            Get
                Return m_cern
            End Get
            Set(ByVal value As Boolean)
                m_cern = value
            End Set
        End Property
        Public m_cern As Boolean

        ''' <summary>
        ''' Converte l'oggetto in XML
        ''' </summary>
        ''' <param name="wrt">Il writer da usare per la conversione</param>
        ''' <param name="ns_uri">Il pefisso del namespace dell'elemento</param>
        ''' <remarks></remarks>
        Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            ' ConvertiDaXml and NomeElementoXml repeat this element name as a literal, so renaming
            ' it means changing all three places together.
            wrt.WriteStartElement("EstPlintiDatiPaloPlinto", ns_uri)
            ' Must stay the first attribute written, because ConvertiDaXml moves to the first
            ' attribute and throws unless it is "versione".
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            wrt.WriteAttributeString("puntat_palo", ns_uri, XmlConvert.ToString(m_puntat_palo))
            wrt.WriteAttributeString("x_palo", ns_uri, XmlConvert.ToString(m_x_palo))
            wrt.WriteAttributeString("y_palo", ns_uri, XmlConvert.ToString(m_y_palo))
            wrt.WriteAttributeString("beta_palo", ns_uri, XmlConvert.ToString(m_beta_palo))
            wrt.WriteAttributeString("teta_palo", ns_uri, XmlConvert.ToString(m_teta_palo))
            wrt.WriteAttributeString("cern", ns_uri, XmlConvert.ToString(m_cern))
            wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' Inizializza l'oggetto da XML
        ''' </summary>
        ''' <param name="rdr">Il reader da usare per l'inizializzazione</param>
        ''' <param name="ns_uri">Il pefisso del namespace dell'elemento</param>
        ''' <remarks></remarks>
        Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            ' Precondition: the reader must sit on this element's start tag. Any other node or
            ' name raises ErrXmlConvNomeElementoException with the expected and found names.
            If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "EstPlintiDatiPaloPlinto" Then Throw New ErrXmlConvNomeElementoException("EstPlintiDatiPaloPlinto", rdr.LocalName)
            ' MoveToFirstAttribute returns False for an element with no attributes; OrElse then
            ' throws without reading LocalName.
            If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("EstPlintiDatiPaloPlinto", "versione")
            ' Exact string comparison, so "1.00" or "1" is rejected as an unknown version.
            If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("EstPlintiDatiPaloPlinto", rdr.Value)
            ' Do...Loop While processes the current attribute first. That attribute is "versione",
            ' which matches no Case and is ignored. Unknown attributes are ignored too. A missing
            ' attribute leaves the field as it was, which is 0 or False on a new object. A badly
            ' formatted value makes XmlConvert throw, and fields assigned before it keep their new
            ' values.
            Do
                Select Case rdr.LocalName
                    Case "puntat_palo" : m_puntat_palo = XmlConvert.ToInt32(rdr.Value)
                    Case "x_palo" : m_x_palo = XmlConvert.ToDouble(rdr.Value)
                    Case "y_palo" : m_y_palo = XmlConvert.ToDouble(rdr.Value)
                    Case "beta_palo" : m_beta_palo = XmlConvert.ToDouble(rdr.Value)
                    Case "teta_palo" : m_teta_palo = XmlConvert.ToDouble(rdr.Value)
                    Case "cern" : m_cern = XmlConvert.ToBoolean(rdr.Value)
                End Select
            Loop While rdr.MoveToNextAttribute
            ' Moves the reader past the whole element, so the caller continues with the next
            ' sibling node.
            rdr.Skip()
        End Sub

        ''' <summary>
        ''' Restituisce il nome dell'elemento XML corrispondente
        ''' </summary>
        ''' <param name="ns_prefix">Il prefisso del namespace</param>
        ''' <remarks></remarks>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            ' Both Nothing and "" give the bare name; a prefix "p" gives
            ' "p:EstPlintiDatiPaloPlinto". The prefix itself is not validated.
            If String.IsNullOrEmpty(ns_prefix) Then Return "EstPlintiDatiPaloPlinto"
            Return ns_prefix & ":EstPlintiDatiPaloPlinto"
        End Function
    End Class


    ''' <summary>
    ''' Dati di un plinto eccentrico   - caso simile "rigido"
    ''' </summary>
    <Serializable()> _
    Public NotInheritable Class EstPlintiDatiPlintoQuadrato
        Implements IXmlConvertibile

        ''' <summary>
        ''' Dimensioni plinto
        ''' </summary>
        Public Property QuadA() As Double
            Get
                Return m_quad_A
            End Get
            Set(ByVal value As Double)
                m_quad_A = value
            End Set
        End Property
        ''' <summary>
        ''' The eight dimensions QuadA to QuadI, with no QuadG, are private and reach XML only
        ''' through the attribute names below. Those names mix case ("quad_A", "quad_B", "quad_H"
        ''' upper case; the others lower case), and the reader matches them case-sensitively.
        ''' </summary>
        Private m_quad_A As Double

        ''' <summary>
        ''' Double stored in m_quad_B with no validation; negative or zero values are written and
        ''' read back unchanged.
        ''' </summary>
        Public Property QuadB() As Double
            Get
                Return m_quad_B
            End Get
            Set(ByVal value As Double)
                m_quad_B = value
            End Set
        End Property
        Private m_quad_B As Double

        Public Property QuadC() As Double
            Get
                Return m_quad_c
            End Get
            Set(ByVal value As Double)
                m_quad_c = value
            End Set
        End Property
        Private m_quad_c As Double

        Public Property QuadD() As Double
            Get
                Return m_quad_d
            End Get
            Set(ByVal value As Double)
                m_quad_d = value
            End Set
        End Property
        Private m_quad_d As Double


        Public Property QuadE() As Double
            Get
                Return m_quad_e
            End Get
            Set(ByVal value As Double)
                m_quad_e = value
            End Set
        End Property
        Private m_quad_e As Double

        Public Property QuadF() As Double
            Get
                Return m_quad_f
            End Get
            Set(ByVal value As Double)
                m_quad_f = value
            End Set
        End Property
        Private m_quad_f As Double

        Public Property QuadH() As Double
            Get
                Return m_quad_H
            End Get
            Set(ByVal value As Double)
                m_quad_H = value
            End Set
        End Property
        Private m_quad_H As Double

        Public Property QuadI() As Double
            Get
                Return m_quad_i
            End Get
            Set(ByVal value As Double)
                m_quad_i = value
            End Set
        End Property
        Private m_quad_i As Double

        ''' <summary>
        ''' numero di pali presenti nel plinto
        ''' </summary>
        Public ReadOnly Property NumeroPali() As Integer
            Get
                ' Read-only: the pile count changes only through Imposta, the constructor that
                ' takes a count, or what ConvertiDaXml loads into the buffer.
                Return m_dpp.Numero
            End Get
        End Property

        ''' <summary>
        ''' Dati del palo - plinto eccentrico
        ''' </summary>
        Default Public Property DatiPalo(ByVal ipp As Integer) As EstPlintiDatiPaloPlinto
            Get
                ' Default property, so footing(i) is shorthand for footing.DatiPalo(i). Imposta
                ' fills indices 0 to Numero - 1, so the code here uses zero-based indices.
                Return m_dpp.Item(ipp)
            End Get
            Set(ByVal value As EstPlintiDatiPaloPlinto)
                ' Puts the given object in slot ipp, replacing the pile that Imposta created
                ' there.
                m_dpp.Item(ipp) = value
            End Set
        End Property

        ''' <summary>
        ''' Buffer of pile data owned by this instance. Both constructors create it, and every other
        ''' member assumes it is not Nothing.
        ''' </summary>
        Private m_dpp As SDaTBuffer(Of EstPlintiDatiPaloPlinto)

        Public Sub New()
            MyBase.New()
            ' Creates the buffer without putting any EstPlintiDatiPaloPlinto objects in it; piles
            ' come later from Imposta or ConvertiDaXml.
            m_dpp = New SDaTBuffer(Of EstPlintiDatiPaloPlinto)()
        End Sub

        ''' <summary>
        ''' Nuova classe, indico il numero di pali del plinto
        ''' </summary>
        ''' <param name="npp">Numero di pali</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal npp As Integer)
            ' The count goes to the buffer constructor, and Imposta then sets Numero and fills
            ' every slot. MyBase.New is called implicitly here.
            m_dpp = New SDaTBuffer(Of EstPlintiDatiPaloPlinto)(npp)
            Imposta(npp)
        End Sub

        ''' <summary>
        ''' Imposta il numero di pali predisponendo i buffers
        ''' </summary>
        ''' <param name="npp">Numero di pali</param>
        ''' <remarks></remarks>
        Public Sub Imposta(ByVal npp As Integer)
            ' Sets the count first so that the loop bound below reads the new size.
            m_dpp.Numero = npp
            ' Every slot, including ones that held piles before, gets a new
            ' EstPlintiDatiPaloPlinto with zero values and False, so earlier pile data is dropped.
            ' With npp = 3 slots 0, 1 and 2 are refilled; with npp = 0 the loop runs 0 To -1 and
            ' does nothing.
            For i As Integer = 0 To m_dpp.Numero - 1
                m_dpp.Item(i) = New EstPlintiDatiPaloPlinto
            Next
        End Sub

        ''' <summary>
        ''' Converte l'oggetto in XML
        ''' </summary>
        ''' <param name="wrt">Il writer da usare per la conversione</param>
        ''' <param name="ns_uri">Il pefisso del namespace dell'elemento</param>
        ''' <remarks></remarks>
        Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            ' All attributes are written before the pile collection, because XmlWriter does not
            ' accept attributes once child content has started.
            wrt.WriteStartElement("EstPlintiDatiPlintoQuadrato", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            ' Dati del plinto rigido
            wrt.WriteAttributeString("quad_A", ns_uri, XmlConvert.ToString(m_quad_A))
            ' Attribute names here must match the Case labels in ConvertiDaXml exactly, including
            ' letter case.
            wrt.WriteAttributeString("quad_B", ns_uri, XmlConvert.ToString(m_quad_B))
            wrt.WriteAttributeString("quad_c", ns_uri, XmlConvert.ToString(m_quad_c))
            wrt.WriteAttributeString("quad_d", ns_uri, XmlConvert.ToString(m_quad_d))
            wrt.WriteAttributeString("quad_e", ns_uri, XmlConvert.ToString(m_quad_e))
            wrt.WriteAttributeString("quad_f", ns_uri, XmlConvert.ToString(m_quad_f))
            wrt.WriteAttributeString("quad_H", ns_uri, XmlConvert.ToString(m_quad_H))
            wrt.WriteAttributeString("quad_i", ns_uri, XmlConvert.ToString(m_quad_i))
            ' Dati dei pali
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, m_dpp)
            wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' Inizializza l'oggetto da XML
        ''' </summary>
        ''' <param name="rdr">Il reader da usare per l'inizializzazione</param>
        ''' <param name="ns_uri">Il pefisso del namespace dell'elemento</param>
        ''' <remarks></remarks>
        Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            ' Same checks as in EstPlintiDatiPaloPlinto: right element name, "versione" as first
            ' attribute, value exactly "1.0".
            If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "EstPlintiDatiPlintoQuadrato" Then Throw New ErrXmlConvNomeElementoException("EstPlintiDatiPlintoQuadrato", rdr.LocalName)
            If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("EstPlintiDatiPlintoQuadrato", "versione")
            If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("EstPlintiDatiPlintoQuadrato", rdr.Value)
            ' Attributes can appear in any order after "versione"; unknown ones are ignored and
            ' missing ones keep their current values.
            Do
                Select Case rdr.LocalName
                    Case "quad_A" : m_quad_A = XmlConvert.ToDouble(rdr.Value)
                    Case "quad_B" : m_quad_B = XmlConvert.ToDouble(rdr.Value)
                    Case "quad_c" : m_quad_c = XmlConvert.ToDouble(rdr.Value)
                    Case "quad_d" : m_quad_d = XmlConvert.ToDouble(rdr.Value)
                    Case "quad_e" : m_quad_e = XmlConvert.ToDouble(rdr.Value)
                    Case "quad_f" : m_quad_f = XmlConvert.ToDouble(rdr.Value)
                    Case "quad_H" : m_quad_H = XmlConvert.ToDouble(rdr.Value)
                    Case "quad_i" : m_quad_i = XmlConvert.ToDouble(rdr.Value)
                End Select
            Loop While rdr.MoveToNextAttribute
            ' Dati dei pali
            Dim depth As Integer = 0
            ' After the attribute loop the reader sits on the last attribute. MoveToElement brings
            ' it back to the element so that Depth and Read refer to the element itself.
            rdr.MoveToElement()
            ' The element's depth marks the boundary. Any node deeper than this is inside the
            ' element, so the loop below stops once the reader climbs back to this level.
            depth = rdr.Depth
            ' Read moves to the first child node. For an empty element such as
            ' <EstPlintiDatiPlintoQuadrato ... /> it moves to the node after the element instead.
            rdr.Read()
            ' With no child content the method returns here. The reader is already past the
            ' element and m_dpp keeps whatever it held before.
            If rdr.Depth <= depth Then Return
            ' Skips non-element nodes such as whitespace or comments until the first child element
            ' appears.
            While rdr.Depth > depth
                ' Only the first child element is handed to the collection reader; the loop exits
                ' right after it.
                If rdr.NodeType = XmlNodeType.Element Then
                    ' Svuota is called on the buffer right before XmlTCollectionLeggi fills it
                    ' from the reader.
                    m_dpp.Svuota()
                    XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_dpp)
                    ' Receives the depth saved above, which is the level of this element, so the
                    ' reader can be brought back out of it.
                    XmlConv.XmlEsciDaElemento(rdr, depth)
                    Exit While
                Else
                    rdr.Read()
                End If
            End While
        End Sub

        ''' <summary>
        ''' Restituisce il nome dell'elemento XML corrispondente
        ''' </summary>
        ''' <param name="ns_prefix">Il prefisso del namespace</param>
        ''' <remarks></remarks>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            ' Nothing or "" gives the bare element name; otherwise the prefix and a colon are put
            ' in front.
            If String.IsNullOrEmpty(ns_prefix) Then Return "EstPlintiDatiPlintoQuadrato"
            Return ns_prefix & ":EstPlintiDatiPlintoQuadrato"
        End Function

    End Class


    ''' <summary>
    ''' Dati del calcolo  NTC 2008
    ''' </summary>
    <Serializable()> _
    Public NotInheritable Class EstPlintiDatiNormaNTC08
        Implements IXmlConvertibile

#Region "Membri da serializzare"
        '--- Approccio NTC08
        <Serializable()> _
        Public Enum ApproccioNTC08
            ''' <summary>
            ''' Stored in XML as its integer value (Approccio1 = 0, Approccio2 = 1). Reordering or
            ''' inserting members would change how saved files are read.
            ''' </summary>
            Approccio1
            Approccio2
        End Enum
        Public Property Approccio() As ApproccioNTC08
            Get
                Return m_NTC_appro
            End Get
            Set(ByVal value As ApproccioNTC08)
                m_NTC_appro = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to Approccio1, the zero value, on a new object.
        ''' </summary>
        Private m_NTC_appro As ApproccioNTC08
        '--- Dati sisma 14/01/2008
        Public Property SismaAttivo() As Boolean
            Get
                Return m_Sisma_NTC_OK
            End Get
            Set(ByVal value As Boolean)
                m_Sisma_NTC_OK = value
            End Set
        End Property
        ''' <summary>
        ''' Boolean flag written as "Sisma_NTC_OK"; nothing in this class uses it to enable or
        ''' disable the other seismic fields.
        ''' </summary>
        Private m_Sisma_NTC_OK As Boolean

        ''' <summary>
        ''' Mappa della pericolosità sismica
        ''' </summary>
        <Serializable()> _
        Public Enum SismaZonaNTC08
            ''' <summary>
            ''' Integer values start at 0, so Zona1 is saved as "0" and Zona4 as "3", not 1 to 4.
            ''' </summary>
            Zona1
            Zona2
            Zona3
            Zona4
        End Enum

        Public Property SismaZona() As SismaZonaNTC08
            Get
                Return m_Sisma_NTC_Zona
            End Get
            Set(ByVal value As SismaZonaNTC08)
                m_Sisma_NTC_Zona = value
            End Set
        End Property
        Private m_Sisma_NTC_Zona As SismaZonaNTC08

        ''' <summary>
        ''' Categorie di sottosuolo
        ''' </summary>
        <Serializable()> _
        Public Enum SismaCatSuoloNTC08
            ''' <summary>
            ''' NonDefinito = 0 is the default of a new object; A to D are saved as 1 to 4.
            ''' </summary>
            NonDefinito
            A
            B
            C
            D
        End Enum

        Public Property SismaCategoriaSottosuolo() As SismaCatSuoloNTC08
            Get
                Return m_Sisma_NTC_Ttipo
            End Get
            Set(ByVal value As SismaCatSuoloNTC08)
                m_Sisma_NTC_Ttipo = value
            End Set
        End Property
        Private m_Sisma_NTC_Ttipo As SismaCatSuoloNTC08

        ''' <summary>
        ''' Categorie topografiche
        ''' </summary>
        <Serializable()> _
        Public Enum SismaCatTopoNTC08
            ''' <summary>
            ''' NonDefinito = 0 is the default of a new object; T1 to T4 are saved as 1 to 4.
            ''' </summary>
            NonDefinito
            T1
            T2
            T3
            T4
        End Enum

        Public Property SismaCategoriaTopografica() As SismaCatTopoNTC08
            Get
                Return m_Sisma_NTC_Ctop
            End Get
            Set(ByVal value As SismaCatTopoNTC08)
                m_Sisma_NTC_Ctop = value
            End Set
        End Property
        Private m_Sisma_NTC_Ctop As SismaCatTopoNTC08

        ''' <summary>
        ''' Double written as "Sisma_NTC_Fo" with no range check.
        ''' </summary>
        Public Property SismaF0() As Double
            Get
                Return m_Sisma_NTC_Fo
            End Get
            Set(ByVal value As Double)
                m_Sisma_NTC_Fo = value
            End Set
        End Property
        Private m_Sisma_NTC_Fo As Double

        ''' <summary>
        ''' Double written as "Sisma_NTC_Ag" with no range check.
        ''' </summary>
        Public Property SismaAg() As Double
            Get
                Return m_Sisma_NTC_Ag
            End Get
            Set(ByVal value As Double)
                m_Sisma_NTC_Ag = value
            End Set
        End Property
        Private m_Sisma_NTC_Ag As Double

#End Region


        ''' <summary>
        ''' Converte l'oggetto in XML
        ''' </summary>
        ''' <param name="wrt">Il writer da usare per la conversione</param>
        ''' <param name="ns_uri">Il pefisso del namespace dell'elemento</param>
        ''' <remarks></remarks>
        Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("EstPlintiDatiNormaNTC08", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            ' CInt turns the enum into its integer value, e.g. Approccio2 is written as "1".
            wrt.WriteAttributeString("NTC_appro", ns_uri, XmlConvert.ToString(CInt(m_NTC_appro)))
            wrt.WriteAttributeString("Sisma_NTC_OK", ns_uri, XmlConvert.ToString(m_Sisma_NTC_OK))
            wrt.WriteAttributeString("Sisma_NTC_Zona", ns_uri, XmlConvert.ToString(CInt(m_Sisma_NTC_Zona)))
            wrt.WriteAttributeString("Sisma_NTC_Ttipo", ns_uri, XmlConvert.ToString(CInt(m_Sisma_NTC_Ttipo)))
            wrt.WriteAttributeString("Sisma_NTC_Ctop", ns_uri, XmlConvert.ToString(CInt(m_Sisma_NTC_Ctop)))
            wrt.WriteAttributeString("Sisma_NTC_Fo", ns_uri, XmlConvert.ToString(m_Sisma_NTC_Fo))
            wrt.WriteAttributeString("Sisma_NTC_Ag", ns_uri, XmlConvert.ToString(m_Sisma_NTC_Ag))
            wrt.WriteEndElement()
        End Sub


        ''' <summary>
        ''' Inizializza l'oggetto da XML
        ''' </summary>
        ''' <param name="rdr">Il reader da usare per l'inizializzazione</param>
        ''' <param name="ns_uri">Il pefisso del namespace dell'elemento</param>
        ''' <remarks></remarks>
        Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "EstPlintiDatiNormaNTC08" Then Throw New ErrXmlConvNomeElementoException("EstPlintiDatiNormaNTC08", rdr.LocalName)
            If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("EstPlintiDatiNormaNTC08", "versione")
            ' Same element, first-attribute and version checks as the other classes in this file.
            If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("EstPlintiDatiNormaNTC08", rdr.Value)
            Do
                Select Case rdr.LocalName
                    ' With Option Strict Off the Integer is converted to the enum implicitly. No
                    ' range check is done, so a value such as "7" is stored as an undefined
                    ' ApproccioNTC08.
                    Case "NTC_appro" : m_NTC_appro = XmlConvert.ToInt32(rdr.Value)
                    Case "Sisma_NTC_OK" : m_Sisma_NTC_OK = XmlConvert.ToBoolean(rdr.Value)
                    ' "0" becomes Zona1 and "3" becomes Zona4, following the declaration order of
                    ' SismaZonaNTC08.
                    Case "Sisma_NTC_Zona" : m_Sisma_NTC_Zona = XmlConvert.ToInt32(rdr.Value)
                    Case "Sisma_NTC_Ttipo" : m_Sisma_NTC_Ttipo = XmlConvert.ToInt32(rdr.Value)
                    Case "Sisma_NTC_Ctop" : m_Sisma_NTC_Ctop = XmlConvert.ToInt32(rdr.Value)
                    Case "Sisma_NTC_Fo" : m_Sisma_NTC_Fo = XmlConvert.ToDouble(rdr.Value)
                    Case "Sisma_NTC_Ag" : m_Sisma_NTC_Ag = XmlConvert.ToDouble(rdr.Value)
                End Select
            Loop While rdr.MoveToNextAttribute
            ' Moves the reader past the whole element; this class writes no child content.
            rdr.Skip()
        End Sub

        ''' <summary>
        ''' Restituisce il nome dell'elemento XML corrispondente
        ''' </summary>
        ''' <param name="ns_prefix">Il prefisso del namespace</param>
        ''' <remarks></remarks>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            ' Nothing or "" gives "EstPlintiDatiNormaNTC08"; a prefix "p" gives
            ' "p:EstPlintiDatiNormaNTC08".
            If String.IsNullOrEmpty(ns_prefix) Then Return "EstPlintiDatiNormaNTC08"
            Return ns_prefix & ":EstPlintiDatiNormaNTC08"
        End Function
    End Class

    ''' <summary>
    ''' Dati del tipo di  palo 
    ''' </summary>
    <Serializable()> _
    Public NotInheritable Class EstPlintiDatiTipoPalo
        Implements IXmlConvertibile

#Region "Membri da serializzare"
        ''' <summary>
        ''' Saved as integers: Infisso = 0, Trivellato = 1, ElicaContinua = 2, Micropalo = 3. A new
        ''' object defaults to Infisso.
        ''' </summary>
        <Serializable()> _
        Public Enum TipoPalo
            Infisso
            Trivellato
            ElicaContinua
            Micropalo
        End Enum
        Public Property Tipo() As TipoPalo
            Get
                Return m_cls_tipo
            End Get
            Set(ByVal value As TipoPalo)
                m_cls_tipo = value
            End Set
        End Property
        ''' <summary>
        ''' Public field behind Tipo; the XML methods assign it directly.
        ''' </summary>
        Public m_cls_tipo As TipoPalo

        ''' <summary>
        ''' Dimensioni palo
        ''' </summary>
        Public Property ClsDiam() As Double
            Get
                Return m_cls_diam
            End Get
            Set(ByVal value As Double)
                m_cls_diam = value
            End Set
        End Property
        Public m_cls_diam As Double

        Public Property ClsLung() As Double
            Get
                Return m_cls_lung
            End Get
            Set(ByVal value As Double)
                m_cls_lung = value
            End Set
        End Property
        Public m_cls_lung As Double

        ''' <summary>
        ''' Dati forniti dall'utente
        ''' </summary>
        Public Property AccLongFi() As Double
            Get
                Return m_acc_L_fi
            End Get
            Set(ByVal value As Double)
                m_acc_L_fi = value
            End Set
        End Property
        Public m_acc_L_fi As Double

        ''' <summary>
        ''' The only Integer among the reinforcement values, so it is written and read with the
        ''' Int32 overloads of XmlConvert.
        ''' </summary>
        Public Property AccLongNum() As Integer
            Get
                Return m_acc_Lnum
            End Get
            Set(ByVal value As Integer)
                m_acc_Lnum = value
            End Set
        End Property
        ''' <summary>
        ''' Public field behind AccLongNum, read and assigned directly by the XML methods.
        ''' </summary>
        Public m_acc_Lnum As Integer

        Public Property AccLongAnp() As Double
            Get
                Return m_acc_LanP
            End Get
            Set(ByVal value As Double)
                m_acc_LanP = value
            End Set
        End Property
        Public m_acc_LanP As Double

        Public Property AccCopriFerro() As Double
            Get
                Return m_acc_copr
            End Get
            Set(ByVal value As Double)
                m_acc_copr = value
            End Set
        End Property
        Public m_acc_copr As Double

        Public Property AccStaffeFi() As Double
            Get
                Return m_acc_S_fi
            End Get
            Set(ByVal value As Double)
                m_acc_S_fi = value
            End Set
        End Property
        Public m_acc_S_fi As Double


        Public Property AccStaffePasso() As Double
            Get
                Return m_acc_Spas
            End Get
            Set(ByVal value As Double)
                m_acc_Spas = value
            End Set
        End Property
        Public m_acc_Spas As Double
#End Region

        ''' <summary>
        ''' Converte l'oggetto in XML
        ''' </summary>
        ''' <param name="wrt">Il writer da usare per la conversione</param>
        ''' <param name="ns_uri">Il pefisso del namespace dell'elemento</param>
        ''' <remarks></remarks>
        Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("EstPlintiDatiTipoPalo", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            ' The attributes are written in a different order from the property declarations,
            ' which is harmless because the reader matches them by name, except "versione", which
            ' must come first.
            wrt.WriteAttributeString("cls_diam", ns_uri, XmlConvert.ToString(m_cls_diam))
            wrt.WriteAttributeString("cls_lung", ns_uri, XmlConvert.ToString(m_cls_lung))
            ' The enum is written as its integer value, e.g. Micropalo becomes "3".
            wrt.WriteAttributeString("cls_tipo", ns_uri, XmlConvert.ToString(CInt(m_cls_tipo)))
            wrt.WriteAttributeString("acc_L_fi", ns_uri, XmlConvert.ToString(m_acc_L_fi))
            wrt.WriteAttributeString("acc_Lnum", ns_uri, XmlConvert.ToString(m_acc_Lnum))
            wrt.WriteAttributeString("acc_LanP", ns_uri, XmlConvert.ToString(m_acc_LanP))
            wrt.WriteAttributeString("acc_copr", ns_uri, XmlConvert.ToString(m_acc_copr))
            wrt.WriteAttributeString("acc_S_fi", ns_uri, XmlConvert.ToString(m_acc_S_fi))
            wrt.WriteAttributeString("acc_Spas", ns_uri, XmlConvert.ToString(m_acc_Spas))
            wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' Inizializza l'oggetto da XML
        ''' </summary>
        ''' <param name="rdr">Il reader da usare per l'inizializzazione</param>
        ''' <param name="ns_uri">Il pefisso del namespace dell'elemento</param>
        ''' <remarks></remarks>
        Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            ' Same element, first-attribute and version checks as the other classes in this file.
            If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "EstPlintiDatiTipoPalo" Then Throw New ErrXmlConvNomeElementoException("EstPlintiDatiTipoPalo", rdr.LocalName)
            If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("EstPlintiDatiTipoPalo", "versione")
            If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("EstPlintiDatiTipoPalo", rdr.Value)
            Do
                Select Case rdr.LocalName
                    Case "cls_diam" : m_cls_diam = XmlConvert.ToDouble(rdr.Value)
                    Case "cls_lung" : m_cls_lung = XmlConvert.ToDouble(rdr.Value)
                    ' Implicit Integer-to-enum conversion allowed by Option Strict Off; values
                    ' outside 0 to 3 are stored without complaint.
                    Case "cls_tipo" : m_cls_tipo = XmlConvert.ToInt32(rdr.Value)
                    Case "acc_L_fi" : m_acc_L_fi = XmlConvert.ToDouble(rdr.Value)
                    Case "acc_Lnum" : m_acc_Lnum = XmlConvert.ToInt32(rdr.Value)
                    Case "acc_LanP" : m_acc_LanP = XmlConvert.ToDouble(rdr.Value)
                    Case "acc_copr" : m_acc_copr = XmlConvert.ToDouble(rdr.Value)
                    Case "acc_S_fi" : m_acc_S_fi = XmlConvert.ToDouble(rdr.Value)
                    Case "acc_Spas" : m_acc_Spas = XmlConvert.ToDouble(rdr.Value)
                End Select
            Loop While rdr.MoveToNextAttribute
            ' Moves the reader past the whole element so the caller continues with the next
            ' sibling.
            rdr.Skip()
        End Sub

        ''' <summary>
        ''' Restituisce il nome dell'elemento XML corrispondente
        ''' </summary>
        ''' <param name="ns_prefix">Il prefisso del namespace</param>
        ''' <remarks></remarks>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            ' Nothing or "" gives "EstPlintiDatiTipoPalo"; otherwise the prefix and a colon are
            ' put in front.
            If String.IsNullOrEmpty(ns_prefix) Then Return "EstPlintiDatiTipoPalo"
            Return ns_prefix & ":EstPlintiDatiTipoPalo"
        End Function
    End Class

End Namespace

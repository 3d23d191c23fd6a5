' Holds the parameter sets of three test instruments (SPT, CPT and DP) as mutable classes that can
' be built from defaults or explicit values, then copied, compared and round-tripped through XML.
' Each class follows the same pattern. Private fields sit behind plain get/set properties, and
' every other constructor and Clone delegate to one full constructor. CopiaDa copies in place,
' Equals compares field by field and the = and <> operators are built on it. Two XML methods write
' and read one element whose attributes mirror the fields. Reading requires the first attribute to
' be a version tag equal to "1.0" and then takes the other attributes in any order, so writer and
' reader must stay in step by attribute name.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Math
Imports System.Xml
Imports MideVan.Formato
Imports MideVan.Geo


''' <summary> Dati relativi alle caratteristiche geometriche e fisiche di uno strumento di prova SPT. </summary>
<Serializable()> _
Public NotInheritable Class GeoDatiStrumentoSpt
    Implements ICloneable, IXmlConvertibile

#Region "Dati membro (private)"

    ''' <summary>
    ''' Each field backs one property: m_ns Nome, m_tp TipoPunta, m_dp DiametroPunta, m_mm
    ''' MassaMaglio, m_hc CadutaMaglio, m_pp Penetrazione, m_df DiametroForo, m_er Rendimento. A
    ''' field added here must also be added to the full constructor, the copy constructor, CopiaDa,
    ''' Clone, Equals, ConvertiInXml and ConvertiDaXml, or copies, comparisons and XML round trips
    ''' silently drop it.
    ''' </summary>
    Private m_ns As String
    Private m_tp As SptTipoPunta
    Private m_dp As Double
    Private m_mm As Double
    Private m_hc As Double
    Private m_pp As Double
    Private m_df As Double
    Private m_er As Double

#End Region

#Region "Costruttori"

    ''' <summary>
    ''' Defaults go through the full constructor. The expression 51 / 10 uses VB floating division,
    ''' so DiametroPunta starts at 5.1 and not at the truncated 5.
    ''' </summary>
    Public Sub New()
        Me.New("Standard SPT", SptTipoPunta.Campionatore, 51 / 10, 63.5, 76, 30, 15, 60)
    End Sub

    ''' <summary>
    ''' Same as the full constructor, with the name fixed to "Standard SPT".
    ''' </summary>
    Public Sub New(ByVal tp As SptTipoPunta, ByVal dp As Double, _
                   ByVal mm As Double, ByVal hc As Double, ByVal pp As Double, _
                   ByVal df As Double, ByVal er As Double)
        Me.New("Standard SPT", tp, dp, mm, hc, pp, df, er)
    End Sub

    ''' <summary>
    ''' Stores every argument as given, with no range check, so zero, negative or NaN values and a
    ''' Nothing name are all accepted. Later code that divides by or compares these values sees them
    ''' unchanged.
    ''' </summary>
    Public Sub New(ByVal ns As String, ByVal tp As SptTipoPunta, ByVal dp As Double, _
                   ByVal mm As Double, ByVal hc As Double, ByVal pp As Double, _
                   ByVal df As Double, ByVal er As Double)
        m_ns = ns
        m_tp = tp
        m_dp = dp
        m_mm = mm
        m_hc = hc
        m_pp = pp
        m_df = df
        m_er = er
    End Sub

    ''' <summary>
    ''' Reads the private fields of o directly, which VB allows within the same class. A Nothing
    ''' argument raises NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal o As GeoDatiStrumentoSpt)
        Me.New(o.m_ns, o.m_tp, o.m_dp, o.m_mm, o.m_hc, o.m_pp, o.m_df, o.m_er)
    End Sub

#End Region

#Region "Proprieta`"

    ''' <summary>
    ''' All properties are plain pass-throughs with no validation and no change notification, so any
    ''' value set here reaches Equals and the XML output exactly as written.
    ''' </summary>
    Public Property Nome() As String
        Get
            Return m_ns
        End Get
        Set(value As String)
            m_ns = value
        End Set
    End Property

    Public Property TipoPunta() As SptTipoPunta
        Get
            Return m_tp
        End Get
        Set(value As SptTipoPunta)
            m_tp = value
        End Set
    End Property

    Public Property DiametroPunta() As Double
        Get
            Return m_dp
        End Get
        Set(value As Double)
            m_dp = value
        End Set
    End Property

    Public Property MassaMaglio() As Double
        Get
            Return m_mm
        End Get
        Set(value As Double)
            m_mm = value
        End Set
    End Property

    Public Property CadutaMaglio() As Double
        Get
            Return m_hc
        End Get
        Set(value As Double)
            m_hc = value
        End Set
    End Property

    Public Property Penetrazione() As Double
        Get
            Return m_pp
        End Get
        Set(value As Double)
            m_pp = value
        End Set
    End Property

    Public Property DiametroForo() As Double
        Get
            Return m_df
        End Get
        Set(value As Double)
            m_df = value
        End Set
    End Property

    Public Property Rendimento() As Double
        Get
            Return m_er
        End Get
        Set(value As Double)
            m_er = value
        End Set
    End Property

#End Region

#Region "Interface ICloneable"

    ''' <summary>
    ''' Overwrites this instance field by field instead of creating a new one, so code that already
    ''' holds a reference to this object sees the new values. A Nothing argument raises
    ''' NullReferenceException before any field changes.
    ''' </summary>
    Public Sub CopiaDa(ByVal ds As GeoDatiStrumentoSpt)
        m_ns = ds.m_ns
        m_tp = ds.m_tp
        m_dp = ds.m_dp
        m_mm = ds.m_mm
        m_hc = ds.m_hc
        m_pp = ds.m_pp
        m_df = ds.m_df
        m_er = ds.m_er
    End Sub

    ''' <summary>
    ''' Private explicit ICloneable implementation: a caller going through the interface gets the
    ''' same copy as the typed Clone, only boxed as Object.
    ''' </summary>
    Private Function ICloneable_Clone() As Object _
        Implements ICloneable.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' Builds the copy through the full constructor, so every field is duplicated. The name string
    ''' is shared, but strings cannot be modified in place.
    ''' </summary>
    Public Overloads Function Clone() As GeoDatiStrumentoSpt

#If Debug Then

        ' Compiled only when the Debug constant is defined. It checks that the runtime type is
        ' exactly this class before copying.
        Debug.Assert(GetType(GeoDatiStrumentoSpt) Is Me.GetType,
                     "La classe " & Me.GetType.ToString &
                     " non supporta la clonazione")

#End If

        Return New GeoDatiStrumentoSpt(m_ns, m_tp, m_dp, _
                                       m_mm, m_hc, m_pp, m_df, m_er)
    End Function

#End Region

#Region "Uguaglianza"

    ''' <summary>
    ''' Returns False for Nothing or for any other type. It then compares fields in declaration
    ''' order and stops at the first difference. Doubles are compared exactly, so 0.1 + 0.2 and 0.3
    ''' count as different values.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

        If obj Is Nothing Then
            Return False
        End If

        If Not TypeOf obj Is GeoDatiStrumentoSpt Then
            Return False
        End If

        Dim o As GeoDatiStrumentoSpt = DirectCast(obj, GeoDatiStrumentoSpt)

        ' The VB string <> operator treats Nothing like "", so an instance named Nothing equals
        ' one named with an empty string.
        If m_ns <> o.m_ns Then Return False
        If m_tp <> o.m_tp Then Return False
        If m_dp <> o.m_dp Then Return False
        If m_mm <> o.m_mm Then Return False
        If m_hc <> o.m_hc Then Return False
        If m_pp <> o.m_pp Then Return False
        If m_df <> o.m_df Then Return False
        If m_er <> o.m_er Then Return False

        Return True

    End Function

    ''' <summary>
    ''' A Nothing on the left is handled here: Nothing = Nothing gives True and Nothing = x gives
    ''' False. A Nothing on the right reaches Equals, which returns False.
    ''' </summary>
    Public Overloads Shared Operator =(ByVal a As GeoDatiStrumentoSpt, ByVal b As GeoDatiStrumentoSpt) As Boolean
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator

    Public Overloads Shared Operator <>(ByVal a As GeoDatiStrumentoSpt, ByVal b As GeoDatiStrumentoSpt) As Boolean
        Return Not (a = b)
    End Operator

#End Region

#Region "Interface IXmlConvertibile"

    ''' <summary>
    ''' Writes one element with no children. Each attribute carries ns_uri as its namespace, and the
    ''' enum is written as its integer value. XmlConvert formats doubles independently of the
    ''' current culture and in a form that parses back to the same value, so 5.1 is always written
    ''' as "5.1".
    ''' </summary>
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) _
        Implements IXmlConvertibile.ConvertiInXml

        wrt.WriteStartElement("GeoDatiStrumentoSpt", ns_uri)
        ' Must stay the first attribute, because ConvertiDaXml rejects an element whose first
        ' attribute is not "versione".
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        wrt.WriteAttributeString("ns", ns_uri, m_ns)
        wrt.WriteAttributeString("tp", ns_uri, XmlConvert.ToString(CInt(m_tp)))
        wrt.WriteAttributeString("dp", ns_uri, XmlConvert.ToString(m_dp))
        wrt.WriteAttributeString("mm", ns_uri, XmlConvert.ToString(m_mm))
        wrt.WriteAttributeString("hc", ns_uri, XmlConvert.ToString(m_hc))
        wrt.WriteAttributeString("pp", ns_uri, XmlConvert.ToString(m_pp))
        wrt.WriteAttributeString("df", ns_uri, XmlConvert.ToString(m_df))
        wrt.WriteAttributeString("er", ns_uri, XmlConvert.ToString(m_er))
        wrt.WriteEndElement()

    End Sub

    ''' <summary>
    ''' Precondition: the reader must be positioned on the start of an element with this local name,
    ''' otherwise ErrXmlConvNomeElementoException is thrown. Only local names are compared, so the
    ''' namespace prefix and ns_uri play no part in matching.
    ''' </summary>
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) _
        Implements IXmlConvertibile.ConvertiDaXml

        Const NOME_ELEMENTO As String = "GeoDatiStrumentoSpt"
        Const VERSIONE_GEODATISTRUMENTOSPT As String = "1.0"

        If rdr.NodeType <> XmlNodeType.Element OrElse Not rdr.LocalName = NOME_ELEMENTO Then
            Throw New ErrXmlConvNomeElementoException(NOME_ELEMENTO, rdr.LocalName)
        End If

        ' Primo attributo: deve essere "versione"
        If Not rdr.MoveToFirstAttribute OrElse Not rdr.LocalName = "versione" Then
            Throw New ErrXmlConvAttributoMancanteException(NOME_ELEMENTO, "versione")
        End If
        ' The version is compared as text, so "1.0" passes while "1.00" or "1" throws
        ' ErrXmlConvVersioneException.
        If rdr.Value <> VERSIONE_GEODATISTRUMENTOSPT Then
            Throw New ErrXmlConvVersioneException(NOME_ELEMENTO, rdr.Value)
        End If

        ' Attributi successivi
        Do While rdr.MoveToNextAttribute()
            ' Attribute order after the version does not matter, and unknown names are ignored. A
            ' missing attribute leaves its field at the current value, so reading into a
            ' default-constructed object keeps the defaults for absent data. Malformed numbers
            ' make XmlConvert throw, and fields already assigned keep their new values.
            Select Case rdr.LocalName
                Case "ns"
                    m_ns = rdr.Value
                Case "tp"
                    ' The integer is cast to the enum without checking that it names a defined
                    ' member, so any Int32 value is accepted.
                    m_tp = DirectCast(XmlConvert.ToInt32(rdr.Value), SptTipoPunta)
                Case "dp"
                    m_dp = XmlConvert.ToDouble(rdr.Value)
                Case "mm"
                    m_mm = XmlConvert.ToDouble(rdr.Value)
                Case "hc"
                    m_hc = XmlConvert.ToDouble(rdr.Value)
                Case "pp"
                    m_pp = XmlConvert.ToDouble(rdr.Value)
                Case "df"
                    m_df = XmlConvert.ToDouble(rdr.Value)
                Case "er"
                    m_er = XmlConvert.ToDouble(rdr.Value)
            End Select
        Loop

        ' Called once the attributes are consumed, so the caller resumes after this element; any
        ' child content is passed over unread.
        rdr.Skip()

    End Sub

    ''' <summary>
    ''' Builds the qualified name a caller can look for. A Nothing or empty prefix gives the bare
    ''' name, while "geo" gives "geo:GeoDatiStrumentoSpt".
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoDatiStrumentoSpt"
        Else
            Return ns_prefix & ":GeoDatiStrumentoSpt"
        End If
    End Function

#End Region

End Class

''' <summary> Dati relativi alle caratteristiche geometriche e fisiche di uno strumento di prova Cpt. </summary>
<Serializable()> _
Public NotInheritable Class GeoDatiStrumentoCpt
    Implements ICloneable, IXmlConvertibile

#Region "Parametri standard-like"

    ''' <summary>
    ''' Backing fields for Nome, TipoPunta, AreaPunta, AreaPuntaNetta, AreaManicotto,
    ''' AreaManicottoInf and AreaManicottoSup. The same rule applies as in the SPT class: every
    ''' member that copies, compares or serializes must list each field. RapportoAreePunta is
    ''' computed from these fields and is not stored.
    ''' </summary>
    Private m_ns As String
    Private m_tp As CptTipoPunta
    Private m_ac As Double
    Private m_an As Double
    Private m_as As Double
    Private m_asb As Double
    Private m_ast As Double

#End Region

#Region "Costruttori"

    Public Sub New()
        ' Traced values: 1000 / 100 = 10 for AreaPunta, 660.0 / 100 = 6.6 for AreaPuntaNetta, 150
        ' for AreaManicotto, 331.0 / 100 = 3.31 and 222.0 / 100 = 2.22 for the last two areas.
        Me.New("Standard CPT", CptTipoPunta.PuntaMeccanica, 1000 / 100, 660.0 / 100, 150, 331.0 / 100, 222.0 / 100)
    End Sub

    Public Sub New(ByVal tp As CptTipoPunta, ByVal ac As Double, _
                   ByVal an As Double, ByVal asl As Double, _
                   ByVal asb As Double, ByVal ast As Double)
        Me.New("Standard CPT", tp, ac, an, asl, asb, ast)
    End Sub

    ''' <summary>
    ''' The asl parameter is stored in m_as, which is read by AreaManicotto and written as the "as"
    ''' attribute.
    ''' </summary>
    Public Sub New(ByVal ns As String, ByVal tp As CptTipoPunta, ByVal ac As Double, _
                   ByVal an As Double, ByVal asl As Double, _
                   ByVal asb As Double, ByVal ast As Double)
        m_ns = ns
        m_tp = tp
        m_ac = ac
        m_an = an
        m_as = asl
        m_asb = asb
        m_ast = ast
    End Sub

    Public Sub New(ByVal o As GeoDatiStrumentoCpt)
        Me.New(o.m_ns, o.m_tp, o.m_ac, o.m_an, o.m_as, o.m_asb, o.m_ast)
    End Sub

#End Region

#Region "proprieta`"

    Public Property Nome() As String
        Get
            Return m_ns
        End Get
        Set(value As String)
            m_ns = value
        End Set
    End Property

    Public Property TipoPunta() As CptTipoPunta
        Get
            Return m_tp
        End Get
        Set(value As CptTipoPunta)
            m_tp = value
        End Set
    End Property

    Public Property AreaPunta() As Double
        Get
            Return m_ac
        End Get
        Set(value As Double)
            m_ac = value
        End Set
    End Property

    Public Property AreaPuntaNetta() As Double
        Get
            Return m_an
        End Get
        Set(value As Double)
            m_an = value
        End Set
    End Property

    Public Property AreaManicotto() As Double
        Get
            Return m_as
        End Get
        Set(value As Double)
            m_as = value
        End Set
    End Property

    Public Property AreaManicottoInf() As Double
        Get
            Return m_asb
        End Get
        Set(value As Double)
            m_asb = value
        End Set
    End Property

    Public Property AreaManicottoSup() As Double
        Get
            Return m_ast
        End Get
        Set(value As Double)
            m_ast = value
        End Set
    End Property

    ''' <summary>
    ''' Computed on every read as m_an / m_ac, so with the defaults it gives 6.6 / 10 = 0.66.
    ''' Because these are Doubles, an AreaPunta of zero yields Infinity, or NaN when both are zero,
    ''' instead of an exception. The ratio takes no part in Equals or XML, since only its two inputs
    ''' are stored.
    ''' </summary>
    Public ReadOnly Property RapportoAreePunta() As Double
        Get
            Return m_an / m_ac
        End Get
    End Property

#End Region

#Region "Interface ICloneable"

    ''' <summary>
    ''' Copies all seven fields in place, keeping the object's identity, as CopiaDa does for the SPT
    ''' class.
    ''' </summary>
    Public Sub CopiaDa(ByVal ds As GeoDatiStrumentoCpt)
        m_ns = ds.m_ns
        m_tp = ds.m_tp
        m_ac = ds.m_ac
        m_an = ds.m_an
        m_as = ds.m_as
        m_asb = ds.m_asb
        m_ast = ds.m_ast
    End Sub

    Private Function ICloneable_Clone() As Object _
        Implements ICloneable.Clone
        Return Clone()
    End Function

    Public Overloads Function Clone() As GeoDatiStrumentoCpt

#If Debug Then

        Debug.Assert(GetType(GeoDatiStrumentoCpt) Is Me.GetType,
                     "La classe " & Me.GetType.ToString &
                     " non supporta la clonazione")

#End If

        ' Goes through the full constructor, so Clone and the copy constructor produce identical
        ' results.
        Return New GeoDatiStrumentoCpt(m_ns, m_tp, m_ac, m_an, m_as, m_asb, m_ast)
    End Function

#End Region

#Region "Uguaglianza"

    ''' <summary>
    ''' Compares the seven stored fields exactly, as the SPT version does. Two instances whose
    ''' ratios agree but whose areas differ are not equal.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

        If obj Is Nothing Then
            Return False
        End If

        If Not TypeOf obj Is GeoDatiStrumentoCpt Then
            Return False
        End If

        Dim o As GeoDatiStrumentoCpt = DirectCast(obj, GeoDatiStrumentoCpt)
        If m_ns <> o.m_ns Then Return False
        If m_tp <> o.m_tp Then Return False
        If m_ac <> o.m_ac Then Return False
        If m_an <> o.m_an Then Return False
        If m_as <> o.m_as Then Return False
        If m_asb <> o.m_asb Then Return False
        If m_ast <> o.m_ast Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Nothing is handled on the left here and on the right by Equals, so Nothing = Nothing is
    ''' True.
    ''' </summary>
    Public Overloads Shared Operator =(ByVal a As GeoDatiStrumentoCpt, ByVal b As GeoDatiStrumentoCpt) As Boolean
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator

    Public Overloads Shared Operator <>(ByVal a As GeoDatiStrumentoCpt, ByVal b As GeoDatiStrumentoCpt) As Boolean
        Return Not (a = b)
    End Operator

#End Region

#Region "Interface IXmlConvertibile"

    ''' <summary>
    ''' The attribute names written here ("ac", "an", "as", "asb", "ast") are the exact cases
    ''' matched in ConvertiDaXml. Renaming one on only one side makes that value silently stay at
    ''' its previous value when read back.
    ''' </summary>
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) _
        Implements IXmlConvertibile.ConvertiInXml

        wrt.WriteStartElement("GeoDatiStrumentoCpt", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        wrt.WriteAttributeString("ns", ns_uri, m_ns)
        wrt.WriteAttributeString("tp", ns_uri, XmlConvert.ToString(CInt(m_tp)))
        wrt.WriteAttributeString("ac", ns_uri, XmlConvert.ToString(m_ac))
        wrt.WriteAttributeString("an", ns_uri, XmlConvert.ToString(m_an))
        wrt.WriteAttributeString("as", ns_uri, XmlConvert.ToString(m_as))
        wrt.WriteAttributeString("asb", ns_uri, XmlConvert.ToString(m_asb))
        wrt.WriteAttributeString("ast", ns_uri, XmlConvert.ToString(m_ast))
        wrt.WriteEndElement()

    End Sub

    ''' <summary>
    ''' Same contract as the SPT reader: the element name, then "versione" = "1.0" as the first
    ''' attribute, then any order. Absent attributes leave fields unchanged.
    ''' </summary>
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) _
        Implements IXmlConvertibile.ConvertiDaXml

        Const NOME_ELEMENTO As String = "GeoDatiStrumentoCpt"
        Const VERSIONE_GEODATISTRUMENTOCPT As String = "1.0"

        If rdr.NodeType <> XmlNodeType.Element OrElse Not rdr.LocalName = NOME_ELEMENTO Then
            Throw New ErrXmlConvNomeElementoException(NOME_ELEMENTO, rdr.LocalName)
        End If

        ' Primo attributo: deve essere "versione"
        If Not rdr.MoveToFirstAttribute OrElse Not rdr.LocalName = "versione" Then
            Throw New ErrXmlConvAttributoMancanteException(NOME_ELEMENTO, "versione")
        End If
        If rdr.Value <> VERSIONE_GEODATISTRUMENTOCPT Then
            Throw New ErrXmlConvVersioneException(NOME_ELEMENTO, rdr.Value)
        End If

        ' Attributi successivi
        Do While rdr.MoveToNextAttribute()
            Select Case rdr.LocalName
                Case "ns"
                    m_ns = rdr.Value
                Case "tp"
                    ' No check that the integer is a defined CptTipoPunta member.
                    m_tp = DirectCast(XmlConvert.ToInt32(rdr.Value), CptTipoPunta)
                Case "ac"
                    m_ac = XmlConvert.ToDouble(rdr.Value)
                Case "an"
                    m_an = XmlConvert.ToDouble(rdr.Value)
                Case "as"
                    m_as = XmlConvert.ToDouble(rdr.Value)
                Case "asb"
                    m_asb = XmlConvert.ToDouble(rdr.Value)
                Case "ast"
                    m_ast = XmlConvert.ToDouble(rdr.Value)
            End Select
        Loop

        ' Leaves the reader past this element so the caller can continue with the next sibling.
        rdr.Skip()

    End Sub

    ''' <summary>
    ''' For example, the prefix "x" gives "x:GeoDatiStrumentoCpt".
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoDatiStrumentoCpt"
        Else
            Return ns_prefix & ":GeoDatiStrumentoCpt"
        End If
    End Function

#End Region

End Class


''' <summary> Dati relativi alle caratteristiche geometriche e fisiche di uno strumento di prova Dp. </summary>
<Serializable()>
Public NotInheritable Class GeoDatiStrumentoDp
    Implements ICloneable, IXmlConvertibile

#Region "Parametri standard-like"

    ''' <summary>
    ''' Backing fields for TipoStrumento, Nome, MassaMaglio, CadutaMaglio, MassaTesta,
    ''' DiametroPunta, AreaPunta, MassaAste, DiametroAste, Penetrazione and Rendimento. All eleven
    ''' are listed in the same order in the constructors, CopiaDa, Clone, Equals and the writer.
    ''' </summary>
    Private m_ts As DpTipoStrumento
    Private m_ns As String
    Private m_mm As Double
    Private m_hc As Double
    Private m_mt As Double
    Private m_dp As Double
    Private m_ap As Double
    Private m_ma As Double
    Private m_da As Double
    Private m_pp As Double
    Private m_er As Double

#End Region

#Region "Costruttori"

    Public Sub New()
        ' The expression 750 / 10 evaluates to 75 and becomes CadutaMaglio. The other numbers are
        ' passed as literals in the parameter order of the full constructor.
        Me.New(DpTipoStrumento.EN_ISO_22476_2_2003_DPSH_B, "DPSH",
               63.5, 750 / 10, 30.0, 5.05, 20.0, 8.0, 3.5, 20.0, 60.0)
    End Sub

    ''' <summary>
    ''' Parameters without ByVal are still passed by value in VB. The values are stored unchecked,
    ''' so the instrument type and the numbers need not agree with each other.
    ''' </summary>
    Public Sub New(ts As DpTipoStrumento, ns As String,
                   mm As Double, hc As Double, mt As Double, dp As Double, ap As Double,
                   ma As Double, da As Double, pp As Double, er As Double)
        m_ts = ts
        m_ns = ns
        m_mm = mm
        m_hc = hc
        m_mt = mt
        m_dp = dp
        m_ap = ap
        m_ma = ma
        m_da = da
        m_pp = pp
        m_er = er
    End Sub

    ''' <summary>
    ''' Duplicates all eleven fields of o. A Nothing argument raises NullReferenceException.
    ''' </summary>
    Public Sub New(o As GeoDatiStrumentoDp)
        Me.New(o.m_ts, o.m_ns, o.m_mm, o.m_hc,
               o.m_mt, o.m_dp, o.m_ap, o.m_ma, o.m_da, o.m_pp, o.m_er)
    End Sub

#End Region

#Region "Proprieta`"

    Public Property TipoStrumento() As DpTipoStrumento
        Get
            Return m_ts
        End Get
        Set(value As DpTipoStrumento)
            m_ts = value
        End Set
    End Property

    Public Property Nome() As String
        Get
            Return m_ns
        End Get
        Set(value As String)
            m_ns = value
        End Set
    End Property

    ''' <summary> Massa del maglio </summary>
    Public Property MassaMaglio() As Double
        Get
            Return m_mm
        End Get
        Set(value As Double)
            m_mm = value
        End Set
    End Property

    ''' <summary> Altezza di caduta del maglio </summary>
    Public Property CadutaMaglio() As Double
        Get
            Return m_hc
        End Get
        Set(value As Double)
            m_hc = value
        End Set
    End Property

    ''' <summary> Massa della testa </summary>
    Public Property MassaTesta() As Double
        Get
            Return m_mt
        End Get
        Set(value As Double)
            m_mt = value
        End Set
    End Property

    ''' <summary> Diametro della punta </summary>
    Public Property DiametroPunta() As Double
        Get
            Return m_dp
        End Get
        Set(value As Double)
            m_dp = value
        End Set
    End Property

    ''' <summary> Area della punta </summary>
    Public Property AreaPunta() As Double
        Get
            Return m_ap
        End Get
        Set(value As Double)
            m_ap = value
        End Set
    End Property

    ''' <summary> Massa delle aste </summary>
    Public Property MassaAste() As Double
        Get
            Return m_ma
        End Get
        Set(value As Double)
            m_ma = value
        End Set
    End Property

    ''' <summary> Diametro delle aste </summary>
    Public Property DiametroAste() As Double
        Get
            Return m_da
        End Get
        Set(value As Double)
            m_da = value
        End Set
    End Property

    ''' <summary> Penetrazione </summary>
    Public Property Penetrazione() As Double
        Get
            Return m_pp
        End Get
        Set(value As Double)
            m_pp = value
        End Set
    End Property

    Public Property Rendimento() As Double
        Get
            Return m_er
        End Get
        Set(value As Double)
            m_er = value
        End Set
    End Property

#End Region

#Region "Interface ICloneable"

    ''' <summary>
    ''' Copies in place, including the instrument type, so a caller's reference picks up every value
    ''' of ds.
    ''' </summary>
    Public Sub CopiaDa(ds As GeoDatiStrumentoDp)
        m_ts = ds.m_ts
        m_ns = ds.m_ns
        m_mm = ds.m_mm
        m_hc = ds.m_hc
        m_mt = ds.m_mt
        m_dp = ds.m_dp
        m_ap = ds.m_ap
        m_ma = ds.m_ma
        m_da = ds.m_da
        m_pp = ds.m_pp
        m_er = ds.m_er
    End Sub

    Private Function ICloneable_Clone() As Object _
        Implements ICloneable.Clone
        Return Clone()
    End Function

    Public Overloads Function Clone() As GeoDatiStrumentoDp

#If Debug Then

        Debug.Assert(GetType(GeoDatiStrumentoDp) Is Me.GetType,
                     "La classe " & Me.GetType.ToString &
                     " non supporta la clonazione")

#End If

        ' Reuses the full constructor so the clone carries all eleven fields, the instrument type
        ' first.
        Return New GeoDatiStrumentoDp(m_ts, m_ns, m_mm, m_hc, m_mt, m_dp, m_ap, m_ma, m_da, m_pp, m_er)
    End Function

#End Region

#Region "Uguaglianza"

    ''' <summary>
    ''' The instrument type is checked first and the name second. Then the nine Doubles are compared
    ''' exactly, stopping at the first mismatch.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

        If obj Is Nothing Then
            Return False
        End If

        If Not TypeOf obj Is GeoDatiStrumentoDp Then
            Return False
        End If

        Dim o As GeoDatiStrumentoDp = DirectCast(obj, GeoDatiStrumentoDp)
        If m_ts <> o.m_ts Then Return False
        If m_ns <> o.m_ns Then Return False
        If m_mm <> o.m_mm Then Return False
        If m_hc <> o.m_hc Then Return False
        If m_mt <> o.m_mt Then Return False
        If m_dp <> o.m_dp Then Return False
        If m_ap <> o.m_ap Then Return False
        If m_ma <> o.m_ma Then Return False
        If m_da <> o.m_da Then Return False
        If m_pp <> o.m_pp Then Return False
        If m_er <> o.m_er Then Return False

        Return True

    End Function

    Public Overloads Shared Operator =(ByVal a As GeoDatiStrumentoDp, ByVal b As GeoDatiStrumentoDp) As Boolean
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator

    Public Overloads Shared Operator <>(ByVal a As GeoDatiStrumentoDp, ByVal b As GeoDatiStrumentoDp) As Boolean
        Return Not (a = b)
    End Operator

#End Region

#Region "Interface IXmlConvertibile"

    ''' <summary>
    ''' The instrument type goes out as "ts", an integer, right after the version. Each numeric
    ''' field is written with culture-independent formatting so the reader parses it back to the
    ''' same value.
    ''' </summary>
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) _
        Implements IXmlConvertibile.ConvertiInXml

        wrt.WriteStartElement("GeoDatiStrumentoDp", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        wrt.WriteAttributeString("ts", ns_uri, XmlConvert.ToString(CInt(m_ts)))
        wrt.WriteAttributeString("ns", ns_uri, m_ns)
        wrt.WriteAttributeString("mm", ns_uri, XmlConvert.ToString(m_mm))
        wrt.WriteAttributeString("hc", ns_uri, XmlConvert.ToString(m_hc))
        wrt.WriteAttributeString("mt", ns_uri, XmlConvert.ToString(m_mt))
        wrt.WriteAttributeString("dp", ns_uri, XmlConvert.ToString(m_dp))
        wrt.WriteAttributeString("ap", ns_uri, XmlConvert.ToString(m_ap))
        wrt.WriteAttributeString("ma", ns_uri, XmlConvert.ToString(m_ma))
        wrt.WriteAttributeString("da", ns_uri, XmlConvert.ToString(m_da))
        wrt.WriteAttributeString("pp", ns_uri, XmlConvert.ToString(m_pp))
        wrt.WriteAttributeString("er", ns_uri, XmlConvert.ToString(m_er))
        wrt.WriteEndElement()

    End Sub

    ''' <summary>
    ''' Follows the same sequence as the other two readers. Any attribute not listed below,
    ''' including a "tp" copied from another instrument, is ignored.
    ''' </summary>
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) _
        Implements IXmlConvertibile.ConvertiDaXml

        Const NOME_ELEMENTO As String = "GeoDatiStrumentoDp"
        Const VERSIONE_GEODATISTRUMENTODP As String = "1.0"

        If rdr.NodeType <> XmlNodeType.Element OrElse Not rdr.LocalName = NOME_ELEMENTO Then
            Throw New ErrXmlConvNomeElementoException(NOME_ELEMENTO, rdr.LocalName)
        End If

        ' Primo attributo: deve essere "versione"
        If Not rdr.MoveToFirstAttribute OrElse Not rdr.LocalName = "versione" Then
            Throw New ErrXmlConvAttributoMancanteException(NOME_ELEMENTO, "versione")
        End If
        If rdr.Value <> VERSIONE_GEODATISTRUMENTODP Then
            Throw New ErrXmlConvVersioneException(NOME_ELEMENTO, rdr.Value)
        End If

        ' Attributi successivi
        Do While rdr.MoveToNextAttribute()
            Select Case rdr.LocalName
                Case "ts"
                    ' The integer read is cast to DpTipoStrumento without range validation.
                    m_ts = DirectCast(XmlConvert.ToInt32(rdr.Value), DpTipoStrumento)
                Case "ns"
                    m_ns = rdr.Value
                Case "mm"
                    m_mm = XmlConvert.ToDouble(rdr.Value)
                Case "hc"
                    m_hc = XmlConvert.ToDouble(rdr.Value)
                Case "mt"
                    m_mt = XmlConvert.ToDouble(rdr.Value)
                Case "dp"
                    m_dp = XmlConvert.ToDouble(rdr.Value)
                Case "ap"
                    m_ap = XmlConvert.ToDouble(rdr.Value)
                Case "ma"
                    m_ma = XmlConvert.ToDouble(rdr.Value)
                Case "da"
                    m_da = XmlConvert.ToDouble(rdr.Value)
                Case "pp"
                    m_pp = XmlConvert.ToDouble(rdr.Value)
                Case "er"
                    m_er = XmlConvert.ToDouble(rdr.Value)
            End Select
        Loop

        ' Moves the reader past the whole element so reading can continue after it.
        rdr.Skip()

    End Sub

    ''' <summary>
    ''' For example, a Nothing prefix gives "GeoDatiStrumentoDp" and "g" gives
    ''' "g:GeoDatiStrumentoDp".
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoDatiStrumentoDp"
        Else
            Return ns_prefix & ":GeoDatiStrumentoDp"
        End If
    End Function

#End Region

End Class

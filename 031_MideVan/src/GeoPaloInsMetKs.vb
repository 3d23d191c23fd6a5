' Holds the settings for computing a pile's horizontal reaction modulus (ks) and runs that
' computation for one layer index. It lets up to three methods (assigned, linear, Palmer-Thompson)
' be on at once and combines their results by average, weighted average, minimum or maximum.
' MetAttivi holds the on/off flags and MetCoefficienti the weights. The outer class owns one data
' object per method and forwards the flag and weight calls to them. CalcolaKs picks a path from
' the number of active methods. The multi-method paths run every active method through
' CalcolaKsElenco, then combine the results stored in dp.Portate and write the report text. XML
' writing and reading must follow the same child order.
Imports System.Xml

''' <summary>
''' Serializable, so the nested flag, weight and method objects are serialized with it; Clone and
''' the copy constructor build new nested instances rather than sharing them.
''' </summary>
<System.Serializable()> _
Public NotInheritable Class GeoPaloInsMetKs
    Implements System.ICloneable, IErrAutoDiagnosi, IXmlConvertibile

    ''' <summary>
    ''' Metodi attivi per il calcolo del Modulo di reazione
    ''' </summary>
    <System.Serializable()> _
    Public NotInheritable Class MetAttivi
        Implements System.ICloneable, IXmlConvertibile
        ''' <summary>
        ''' One flag per method; all start False, so a new instance has no active method and
        ''' CalcolaKs takes the zero path.
        ''' </summary>
        Private m_ks_asseg_at As Boolean = False
        Private m_ks_linea_at As Boolean = False
        Private m_ks_palto_at As Boolean = False

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies the three flags from m; reading another instance's private fields is allowed
        ''' within the same class. A Nothing argument raises NullReferenceException.
        ''' </summary>
        Public Sub New(ByVal m As MetAttivi)
            m_ks_asseg_at = m.m_ks_asseg_at
            m_ks_linea_at = m.m_ks_linea_at
            m_ks_palto_at = m.m_ks_palto_at
        End Sub

        Public Property MetAssegnatoAttivo() As Boolean
            Get
                Return m_ks_asseg_at
            End Get
            Set(ByVal Value As Boolean)
                m_ks_asseg_at = Value
            End Set
        End Property

        Public Property MetLineareAttivo() As Boolean
            Get
                Return m_ks_linea_at
            End Get
            Set(ByVal Value As Boolean)
                m_ks_linea_at = Value
            End Set
        End Property

        Public Property MetPalmerThompsonAttivo() As Boolean
            Get
                Return m_ks_palto_at
            End Get
            Set(ByVal Value As Boolean)
                m_ks_palto_at = Value
            End Set
        End Property

        ''' <summary>
        ''' Maps an enum value to its flag; any value without its own case, such as Disattiva, reads
        ''' as inactive.
        ''' </summary>
        Public Function Attivo(ByVal m As MCalPaloKs) As Boolean
            Select Case m
                Case MCalPaloKs.Assegnato : Return m_ks_asseg_at
                Case MCalPaloKs.Lineare : Return m_ks_linea_at
                Case MCalPaloKs.PalmerThompson : Return m_ks_palto_at
                Case Else : Return False
            End Select
        End Function

        ''' <summary>
        ''' Values without their own case are ignored, so calling this with Disattiva changes
        ''' nothing.
        ''' </summary>
        Public Sub Attiva(ByVal m As MCalPaloKs, ByVal at As Boolean)
            Select Case m
                Case MCalPaloKs.Assegnato : m_ks_asseg_at = at
                Case MCalPaloKs.Lineare : m_ks_linea_at = at
                Case MCalPaloKs.PalmerThompson : m_ks_palto_at = at
                Case Else
            End Select
        End Sub

        Public Sub AttivaTutti(ByVal at As Boolean)
            m_ks_asseg_at = at
            m_ks_linea_at = at
            m_ks_palto_at = at
        End Sub

        ''' <summary>
        ''' Counts the True flags, giving 0 to 3; it always equals the length of the array from
        ''' ElencoMetodiAttivi.
        ''' </summary>
        Public Function NumeroMetodiAttivi() As Integer
            Dim num As Integer = 0
            If m_ks_asseg_at Then num += 1
            If m_ks_linea_at Then num += 1
            If m_ks_palto_at Then num += 1
            Return num
        End Function

        ''' <summary>
        ''' The array order is fixed (Assegnato, Lineare, PalmerThompson) whatever order the flags
        ''' were set in. The report lists methods in this order, and the minimum and maximum keep
        ''' the earlier of two equal results.
        ''' </summary>
        Public Function ElencoMetodiAttivi() As MCalPaloKs()
            Dim lmc As New System.Collections.Generic.List(Of MCalPaloKs)

            If m_ks_asseg_at Then lmc.Add(MCalPaloKs.Assegnato)
            If m_ks_linea_at Then lmc.Add(MCalPaloKs.Lineare)
            If m_ks_palto_at Then lmc.Add(MCalPaloKs.PalmerThompson)

            Return lmc.ToArray
        End Function

#Region "Interfaccia ICloneable"

        ''' <summary>
        ''' Routes ICloneable.Clone to the typed Clone, so callers through the interface also get a
        ''' new instance built by the copy constructor.
        ''' </summary>
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

#End Region

#Region "Overrides Object"

        ''' <summary>
        ''' Two instances are equal when all three flags match; Nothing or an object of another type
        ''' gives False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If Not TypeOf obj Is MetAttivi Then Return False
            Dim x As MetAttivi = DirectCast(obj, MetAttivi)
            If m_ks_asseg_at <> x.m_ks_asseg_at Then Return False
            If m_ks_linea_at <> x.m_ks_linea_at Then Return False
            If m_ks_palto_at <> x.m_ks_palto_at Then Return False
            Return True
        End Function

        Public Shadows Function Clone() As MetAttivi
            Return New MetAttivi(Me)
        End Function

#End Region

#Region "Operatori"

        ''' <summary>
        ''' Used by &lt;&gt; as well, so both operators accept Nothing on either side without
        ''' throwing.
        ''' </summary>
        Public Shared Operator =(ByVal a As MetAttivi, ByVal b As MetAttivi) As Boolean
            ' A Nothing left operand equals only a Nothing right operand.
            If a Is Nothing Then Return b Is Nothing
            Return a.Equals(b)
        End Operator

        Public Shared Operator <>(ByVal a As MetAttivi, ByVal b As MetAttivi) As Boolean
            Return Not (a = b)
        End Operator

#End Region

#Region "IXmlConvertibile"

        ''' <summary>
        ''' Writes one empty element with the version first and one attribute per flag;
        ''' ConvertiDaXml expects "versione" to be the first attribute.
        ''' </summary>
        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("GeoPaloInsMetKs_MetAttivi", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            wrt.WriteAttributeString("ks_asseg_at", ns_uri, XmlConvert.ToString(m_ks_asseg_at))
            wrt.WriteAttributeString("ks_linea_at", ns_uri, XmlConvert.ToString(m_ks_linea_at))
            wrt.WriteAttributeString("ks_palto_at", ns_uri, XmlConvert.ToString(m_ks_palto_at))
            wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' The reader must sit on the element itself; a wrong node type or name throws before any
        ''' field changes. "versione" must be the first attribute and equal "1.0", or an exception
        ''' is thrown.
        ''' </summary>
        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloInsMetKs_MetAttivi" Then Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetKs_MetAttivi", rdr.LocalName)
            If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetKs_MetAttivi", "versione")
            If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloInsMetKs_MetAttivi", rdr.Value)
            ' The loop starts on the "versione" attribute, which matches no case, then visits the
            ' rest. Unknown attributes are ignored, and missing ones leave the current flag
            ' unchanged. XmlConvert.ToBoolean accepts "true", "false", "1" and "0" and throws
            ' FormatException on anything else.
            Do
                Select Case rdr.LocalName
                    Case "ks_asseg_at" : m_ks_asseg_at = XmlConvert.ToBoolean(rdr.Value)
                    Case "ks_linea_at" : m_ks_linea_at = XmlConvert.ToBoolean(rdr.Value)
                    Case "ks_palto_at" : m_ks_palto_at = XmlConvert.ToBoolean(rdr.Value)
                End Select
            Loop While rdr.MoveToNextAttribute
            ' Skip moves the reader past this element even though it sits on an attribute, so the
            ' caller next sees the following sibling node.
            rdr.Skip()
        End Sub

        ''' <summary>
        ''' Returns the element name, qualified as "prefix:name" only when a non-empty prefix is
        ''' given; for example "p" gives "p:GeoPaloInsMetKs_MetAttivi".
        ''' </summary>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            If String.IsNullOrEmpty(ns_prefix) Then Return "GeoPaloInsMetKs_MetAttivi"
            Return ns_prefix & ":" & "GeoPaloInsMetKs_MetAttivi"
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Coefficienti moltiplicatori dei metodi di calcolo del Modulo di reazione
    ''' </summary>
    <System.Serializable()> _
    Public NotInheritable Class MetCoefficienti
        Implements System.ICloneable, IXmlConvertibile
        ''' <summary>
        ''' Weights for the weighted-average mode; all start at 1, which makes a weighted average
        ''' equal to the plain average until they are changed.
        ''' </summary>
        Private m_ks_asseg_co As Double = 1
        Private m_ks_linea_co As Double = 1
        Private m_ks_palto_co As Double = 1

        Public Sub New()
        End Sub

        Public Sub New(ByVal m As MetCoefficienti)
            m_ks_asseg_co = m.m_ks_asseg_co
            m_ks_linea_co = m.m_ks_linea_co
            m_ks_palto_co = m.m_ks_palto_co
        End Sub

        Public Property MetAssegnatoCoef() As Double
            Get
                Return m_ks_asseg_co
            End Get
            Set(ByVal Value As Double)
                m_ks_asseg_co = Value
            End Set
        End Property

        Public Property MetLineareCoef() As Double
            Get
                Return m_ks_linea_co
            End Get
            Set(ByVal Value As Double)
                m_ks_linea_co = Value
            End Set
        End Property

        Public Property MetPalmerThompsonCoef() As Double
            Get
                Return m_ks_palto_co
            End Get
            Set(ByVal Value As Double)
                m_ks_palto_co = Value
            End Set
        End Property

        ''' <summary>
        ''' Values without their own case, such as Disattiva, give a weight of 0, which adds nothing
        ''' to the sum of weights in CalcolaKsMedioPesato.
        ''' </summary>
        Public Function Coefficiente(ByVal m As MCalPaloKs) As Double
            Select Case m
                Case MCalPaloKs.Assegnato : Return m_ks_asseg_co
                Case MCalPaloKs.Lineare : Return m_ks_linea_co
                Case MCalPaloKs.PalmerThompson : Return m_ks_palto_co
                Case Else : Return 0
            End Select
        End Function

        ''' <summary>
        ''' Values without their own case are ignored, so no weight changes for them.
        ''' </summary>
        Public Sub Assegna(ByVal m As MCalPaloKs, ByVal co As Double)
            Select Case m
                Case MCalPaloKs.Assegnato : m_ks_asseg_co = co
                Case MCalPaloKs.Lineare : m_ks_linea_co = co
                Case MCalPaloKs.PalmerThompson : m_ks_palto_co = co
                Case Else
            End Select
        End Sub

        Public Sub AssegnaTutti(ByVal co As Double)
            m_ks_asseg_co = co
            m_ks_linea_co = co
            m_ks_palto_co = co
        End Sub

#Region "Interfaccia ICloneable"

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

#End Region


#Region "Overrides Object"

        ''' <summary>
        ''' Compares the weights with exact Double equality, so 0.1+0.2 and 0.3 count as different;
        ''' Nothing or another type gives False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If Not TypeOf obj Is MetCoefficienti Then Return False
            Dim x As MetCoefficienti = DirectCast(obj, MetCoefficienti)
            If m_ks_asseg_co <> x.m_ks_asseg_co Then Return False
            If m_ks_linea_co <> x.m_ks_linea_co Then Return False
            If m_ks_palto_co <> x.m_ks_palto_co Then Return False
            Return True
        End Function

        Public Shadows Function Clone() As MetCoefficienti
            Return New MetCoefficienti(Me)
        End Function

#End Region

#Region "Operatori"

        ''' <summary>
        ''' A Nothing left operand equals only a Nothing right operand; otherwise Equals decides.
        ''' </summary>
        Public Shared Operator =(ByVal a As MetCoefficienti, ByVal b As MetCoefficienti) As Boolean
            If a Is Nothing Then Return b Is Nothing
            Return a.Equals(b)
        End Operator

        Public Shared Operator <>(ByVal a As MetCoefficienti, ByVal b As MetCoefficienti) As Boolean
            Return Not (a = b)
        End Operator

#End Region

#Region "IXmlConvertibile"

        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("GeoPaloInsMetKs_MetCoefficienti", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            wrt.WriteAttributeString("ks_asseg_co", ns_uri, XmlConvert.ToString(m_ks_asseg_co))
            wrt.WriteAttributeString("ks_linea_co", ns_uri, XmlConvert.ToString(m_ks_linea_co))
            wrt.WriteAttributeString("ks_palto_co", ns_uri, XmlConvert.ToString(m_ks_palto_co))
            wrt.WriteEndElement()
        End Sub

        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloInsMetKs_MetCoefficienti" Then Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetKs_MetCoefficienti", rdr.LocalName)
            If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetKs_MetCoefficienti", "versione")
            If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloInsMetKs_MetCoefficienti", rdr.Value)
            Do
                Select Case rdr.LocalName
                    Case "ks_asseg_co" : m_ks_asseg_co = XmlConvert.ToDouble(rdr.Value)
                    Case "ks_linea_co" : m_ks_linea_co = XmlConvert.ToDouble(rdr.Value)
                    Case "ks_palto_co" : m_ks_palto_co = XmlConvert.ToDouble(rdr.Value)
                End Select
            Loop While rdr.MoveToNextAttribute
            rdr.Skip()
        End Sub

        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            If String.IsNullOrEmpty(ns_prefix) Then Return "GeoPaloInsMetKs_MetCoefficienti"
            Return ns_prefix & ":" & "GeoPaloInsMetKs_MetCoefficienti"
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Criterio di combinazione dei risultati dei metodi attivi
    ''' </summary>
    <System.Serializable()> _
    Public Enum MetCalRigidezza
        ''' <summary>
        ''' No explicit values, so these are 0 to 3 in declaration order. The outer XML stores m_mc
        ''' as that integer, so reordering or inserting members changes how saved files are read.
        ''' </summary>
        Media
        MediaPesata
        Minima
        Massima
    End Enum

    ''' <summary>
    ''' Defaults: plain average, no method active, all weights 1, and an empty data object for each
    ''' method. CalcolaKs and the other methods assume these references are not Nothing.
    ''' </summary>
    Private m_mc As MetCalRigidezza = MetCalRigidezza.Media
    Private m_mat As New MetAttivi
    Private m_mco As New MetCoefficienti
    Private m_ks_asseg As New GeoPaloMetKsAssegnato
    Private m_ks_linea As New GeoPaloMetKsLineare
    Private m_ks_palto As New GeoPaloMetKsPalmerThompson

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds new nested objects through their copy constructors, so editing the copy's flags,
    ''' weights or method data does not touch the source.
    ''' </summary>
    Public Sub New(ByVal m As GeoPaloInsMetKs)
        m_mc = m.m_mc
        m_mat = New MetAttivi(m.m_mat)
        m_mco = New MetCoefficienti(m.m_mco)
        m_ks_asseg = New GeoPaloMetKsAssegnato(m.m_ks_asseg)
        m_ks_linea = New GeoPaloMetKsLineare(m.m_ks_linea)
        m_ks_palto = New GeoPaloMetKsPalmerThompson(m.m_ks_palto)
    End Sub

    Public Property Metodo() As MetCalRigidezza
        Get
            Return m_mc
        End Get
        Set(ByVal Value As MetCalRigidezza)
            m_mc = Value
        End Set
    End Property

    ''' <summary>
    ''' Getter and setter pass the reference through without copying, so changes made by the caller
    ''' to the returned object change this configuration. The same holds for the other two data
    ''' properties.
    ''' </summary>
    Public Property MetAssegnatoDati() As GeoPaloMetKsAssegnato
        Get
            Return m_ks_asseg
        End Get
        Set(ByVal Value As GeoPaloMetKsAssegnato)
            m_ks_asseg = Value
        End Set
    End Property

    ''' <summary>
    ''' The flag and weight properties of the outer class read and write straight through to m_mat
    ''' and m_mco; they hold no state of their own.
    ''' </summary>
    Public Property MetAssegnatoAttivo() As Boolean
        Get
            Return m_mat.MetAssegnatoAttivo
        End Get
        Set(ByVal Value As Boolean)
            m_mat.MetAssegnatoAttivo = Value
        End Set
    End Property

    Public Property MetAssegnatoCoef() As Double
        Get
            Return m_mco.MetAssegnatoCoef
        End Get
        Set(ByVal Value As Double)
            m_mco.MetAssegnatoCoef = Value
        End Set
    End Property

    Public Property MetLineareDati() As GeoPaloMetKsLineare
        Get
            Return m_ks_linea
        End Get
        Set(ByVal Value As GeoPaloMetKsLineare)
            m_ks_linea = Value
        End Set
    End Property

    Public Property MetLineareAttivo() As Boolean
        Get
            Return m_mat.MetLineareAttivo
        End Get
        Set(ByVal Value As Boolean)
            m_mat.MetLineareAttivo = Value
        End Set
    End Property

    Public Property MetLineareCoef() As Double
        Get
            Return m_mco.MetLineareCoef
        End Get
        Set(ByVal Value As Double)
            m_mco.MetLineareCoef = Value
        End Set
    End Property

    Public Property MetPalmerThompsonDati() As GeoPaloMetKsPalmerThompson
        Get
            Return m_ks_palto
        End Get
        Set(ByVal Value As GeoPaloMetKsPalmerThompson)
            m_ks_palto = Value
        End Set
    End Property

    Public Property MetPalmerThompsonAttivo() As Boolean
        Get
            Return m_mat.MetPalmerThompsonAttivo
        End Get
        Set(ByVal Value As Boolean)
            m_mat.MetPalmerThompsonAttivo = Value
        End Set
    End Property

    Public Property MetPalmerThompsonCoef() As Double
        Get
            Return m_mco.MetPalmerThompsonCoef
        End Get
        Set(ByVal Value As Double)
            m_mco.MetPalmerThompsonCoef = Value
        End Set
    End Property

    Public Function Attivo(ByVal m As MCalPaloKs) As Boolean
        Return m_mat.Attivo(m)
    End Function

    Public Function Coefficiente(ByVal m As MCalPaloKs) As Double
        Return m_mco.Coefficiente(m)
    End Function

    Public Sub Attiva(ByVal m As MCalPaloKs, ByVal at As Boolean)
        m_mat.Attiva(m, at)
    End Sub

    ''' <summary>
    ''' Sets the flag and the weight in one call; the weight is stored even when at is False, so it
    ''' applies if the method is turned on later.
    ''' </summary>
    Public Sub Attiva(ByVal m As MCalPaloKs, ByVal at As Boolean, ByVal co As Double)
        m_mat.Attiva(m, at)
        m_mco.Assegna(m, co)
    End Sub

    Public Sub AttivaTutti(ByVal at As Boolean)
        m_mat.AttivaTutti(at)
    End Sub

    Public Function NumeroMetodiAttivi() As Integer
        Return m_mat.NumeroMetodiAttivi
    End Function

    Public Function ElencoMetodiAttivi() As MCalPaloKs()
        Return m_mat.ElencoMetodiAttivi
    End Function

    ''' <summary>
    ''' Returns the live data object for a method, not a copy. Values without their own case give
    ''' Nothing, and callers that then call members on it would fail.
    ''' </summary>
    Public Function DatiMetodoKs(ByVal mc As MCalPaloKs) As GeoPaloMetKs
        Select Case mc
            Case MCalPaloKs.Assegnato : Return m_ks_asseg
            Case MCalPaloKs.Lineare : Return m_ks_linea
            Case MCalPaloKs.PalmerThompson : Return m_ks_palto
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Calcola il Modulo di reazione orizzontale
    ''' </summary>
    Public Function CalcolaKs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal osic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
        ' Passes Err.PattumieraErroriEsteso as the error listener for callers that do not supply
        ' one.
        Return CalcolaKs(dp, ist, osic, orel, Err.PattumieraErroriEsteso)
    End Function

    ''' <summary>
    ''' Calcola il Modulo di reazione orizzontale
    ''' </summary>
    Public Function CalcolaKs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal osic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        ' Returns True on success. The result goes into dp.Portate for index ist: KsoMed(ist) and
        ' QcKso over StQc0(ist)..StQc1(ist).
        Dim lma() As MCalPaloKs

        lma = ElencoMetodiAttivi()
        ' With no active method the modulus is set to zero. With exactly one, that method runs
        ' alone through GeoPalo.CalcolaRigidezza, and m_mc and the weights play no part.
        If lma.Length <= 0 Then
            Return CalcolaKsNessuno(dp, ist, osic, orel, eer)
        ElseIf lma.Length = 1 Then
            Return CalcolaKsUno(lma(0), dp, ist, osic, orel, eer)
        Else
            ' Two or three active methods: m_mc chooses how the per-method results are combined.
            Select Case m_mc
                Case MetCalRigidezza.Media : Return CalcolaKsMedio(lma, dp, ist, osic, orel, eer)
                Case MetCalRigidezza.MediaPesata : Return CalcolaKsMedioPesato(lma, dp, ist, osic, orel, eer)
                Case MetCalRigidezza.Minima : Return CalcolaKsMinimo(lma, dp, ist, osic, orel, eer)
                Case MetCalRigidezza.Massima : Return CalcolaKsMassimo(lma, dp, ist, osic, orel, eer)
                ' Reached when m_mc holds an integer outside the enum, which can come from XML
                ' because CType does not check the range; the modulus is then zeroed.
                Case Else : Return CalcolaKsNessuno(dp, ist, osic, orel, eer)
            End Select
        End If
    End Function

    ''' <summary>
    ''' Always returns True; eer and fsic are not used. It zeroes the mean value and every
    ''' per-position value for index ist and adds one sentence to the report when one is requested.
    ''' </summary>
    Private Function CalcolaKsNessuno(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                      ByVal fsic As GeoPalo.OpzCalcolo, _
                                      ByVal rel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim r As RelEParagrafo
        Dim i As Integer

        ' The loop bounds come from StQc0/StQc1 for this index; if StQc1 < StQc0 the loop body
        ' never runs and only KsoMed is reset.
        dp.Portate.KsoMed(ist) = 0
        For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
            dp.Portate.QcKso(i) = 0
        Next
        If Not rel Is Nothing Then
            r = New RelEParagrafo(rel.Relazione)
            r.Inserisci("Il modulo di reazione orizzontale viene trascurato, posto pari a 0.")
        End If
        Return True
    End Function

    ''' <summary>
    ''' The data object for mc is handed as a whole to GeoPalo.CalcolaRigidezza, which writes the
    ''' result and the report itself.
    ''' </summary>
    Private Function CalcolaKsUno(ByVal mc As MCalPaloKs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                  ByVal fsic As GeoPalo.OpzCalcolo, _
                                  ByVal rel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim mt As GeoPaloMetKs

        mt = DatiMetodoKs(mc)
        Return GeoPalo.CalcolaRigidezza(mt, dp, ist, fsic, rel, eer)
    End Function

    ''' <summary>
    ''' Runs each method in mc and reports " Name = value" per method, separated by ", ". It returns
    ''' False if any method fails or leaves no stored result, but keeps going so that every method
    ''' is still run and reported.
    ''' </summary>
    Private Function CalcolaKsElenco(ByVal mc() As MCalPaloKs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                     ByVal osic As GeoPalo.OpzCalcolo, _
                                     ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim k, i As Integer
        Dim mt As GeoPaloMetKs
        Dim rb As Boolean
        Dim rel As RelEParagrafo
        Dim opttes As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        rel = Nothing
        rb = True
        If Not orel Is Nothing Then
            rel = New RelEParagrafo(orel.Relazione)
        End If
        For k = 0 To mc.Length - 1
            mt = DatiMetodoKs(mc(k))
            ' Passes Nothing for the report options so the method writes no text of its own; this
            ' routine writes the combined line instead.
            Dim rk As Boolean = mt.CalcolaKsMed(dp, ist, osic, Nothing, eer)
            ' Looks up where this method's result is stored for index ist; a negative index means
            ' no result was stored, which counts as a failure.
            i = dp.Portate.KsIndice(ist, mc(k))
            If Not orel Is Nothing Then
                ' The separator goes before every entry but the first, so three methods read "A =
                ' x, B = y, C = z".
                If k > 0 Then
                    rel.Inserisci(", ")
                End If
                rel.Inserisci(String.Format(" {0} = ", mt.Nome(True)))
                If rk AndAlso i >= 0 Then
                    rel.Inserisci(dp.Portate.KsDati(ist, i).KsoMed, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, opttes)
                Else
                    rel.Inserisci("errore", New RelStileTes(System.Drawing.Color.Red))
                End If
            End If
            ' Failure is remembered but does not stop the loop.
            If Not rk OrElse i < 0 Then
                rb = False
            End If
        Next
        Return rb
    End Function

    ''' <summary>
    ''' Sets KsoMed(ist) and QcKso to the plain mean of the stored per-method results. Example: two
    ''' methods giving 10 and 20 give KsoMed = (10+20)/2 = 15. On any failure both are zeroed and
    ''' False is returned.
    ''' </summary>
    Private Function CalcolaKsMedio(ByVal lma() As MCalPaloKs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                    ByVal osic As GeoPalo.OpzCalcolo, _
                                    ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim i, j, k As Integer
        Dim rb As Boolean
        Dim rel As RelEParagrafo
        Dim opttes As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        rel = Nothing
        If Not orel Is Nothing Then
            rel = New RelEParagrafo(orel.Relazione)
            rel.Inserisci("Il modulo di reazione orizzontale è calcolato come media dei risultati ottenuti applicando i seguenti metodi: ")
        End If
        rb = CalcolaKsElenco(lma, dp, ist, osic, orel, eer)
        ' Requires one stored result per active method. If the count of stored results differs
        ' from lma.Length, the mean is not computed and the values are zeroed, even when every
        ' method reported success.
        If rb AndAlso dp.Portate.KsDatiNumero(ist) > 0 AndAlso _
                dp.Portate.KsDatiNumero(ist) = lma.Length Then
            dp.Portate.KsoMed(ist) = 0
            ' The whole range StQc0..StQc1 is cleared first because each result adds only over its
            ' own QcIndice0..QcIndice1; positions no result covers stay 0 and still get divided.
            For j = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                dp.Portate.QcKso(j) = 0
            Next
            ' Adds up every stored result; the division by the count comes only after all sums are
            ' done.
            For k = 0 To dp.Portate.KsDatiNumero(ist) - 1
                dp.Portate.KsoMed(ist) = dp.Portate.KsoMed(ist) + dp.Portate.KsDati(ist, k).KsoMed
                For j = dp.Portate.KsDati(ist, k).QcIndice0 To dp.Portate.KsDati(ist, k).QcIndice1
                    dp.Portate.QcKso(j) = dp.Portate.QcKso(j) + dp.Portate.KsDati(ist, k).QcKso(j)
                Next
            Next
            ' The divisor is greater than zero here, guaranteed by the check above.
            dp.Portate.KsoMed(ist) = dp.Portate.KsoMed(ist) / dp.Portate.KsDatiNumero(ist)
            For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                dp.Portate.QcKso(i) = dp.Portate.QcKso(i) / dp.Portate.KsDatiNumero(ist)
            Next
        Else
            ' Failure path: the zeroed values match the result of CalcolaKsNessuno, so later code
            ' always sees defined numbers.
            dp.Portate.KsoMed(ist) = 0
            For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                dp.Portate.QcKso(i) = 0
            Next
        End If
        ' The closing sentence reports the final KsoMed in length units following
        ' orel.UMConvenzioni, or a fixed error sentence when rb is False.
        If Not orel Is Nothing Then
            rel = New RelEParagrafo(orel.Relazione)
            If rb Then
                rel.Inserisci("ks")
                rel.Inserisci("o,med", RelStileTes.RelPosTesto.Pedice)
                rel.Inserisci(String.Format(" medio, su {0} metodi, vale ", dp.Portate.KsDatiNumero(ist)))
                rel.Inserisci(dp.Portate.KsoMed(ist), UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, opttes)
                rel.Inserisci(".")
            Else
                rel.Inserisci("Non è possibile calcolare il modulo di reazione orizzontale medio, a causa degli errori.")
            End If
        End If
        Return rb
    End Function

    ''' <summary>
    ''' Like CalcolaKsMedio, but each result is multiplied by its method's weight and the total is
    ''' divided by the sum of weights. Example: weights 1 and 3 with results 10 and 20 give
    ''' (1*10+3*20)/4 = 17.5.
    ''' </summary>
    Private Function CalcolaKsMedioPesato(ByVal lma() As MCalPaloKs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                          ByVal osic As GeoPalo.OpzCalcolo, _
                                          ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim i, j, k As Integer
        Dim pe, tpe As Double
        Dim rb As Boolean
        Dim rel As RelEParagrafo
        Dim opttes As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        rel = Nothing
        If Not orel Is Nothing Then
            rel = New RelEParagrafo(orel.Relazione)
            rel.Inserisci("Il modulo di reazione orizzontale è calcolato come media pesata dei risultati ottenuti applicando i seguenti metodi: ")
        End If
        rb = CalcolaKsElenco(lma, dp, ist, osic, orel, eer)
        ' The sum of weights comes from the active list, while the per-result weights below come
        ' from each stored result's Metodo; the count check makes both cover the same methods.
        tpe = 0
        For i = 0 To lma.Length - 1
            pe = Coefficiente(lma(i))
            tpe += pe
        Next
        ' tpe > 0 prevents a division by zero. With weights 2 and -2 the sum is 0, the values are
        ' zeroed, yet rb stays True and the report gives the zero-weight sentence.
        If rb AndAlso dp.Portate.KsDatiNumero(ist) > 0 AndAlso _
                dp.Portate.KsDatiNumero(ist) = lma.Length AndAlso tpe > 0 Then
            dp.Portate.KsoMed(ist) = 0
            For j = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                dp.Portate.QcKso(j) = 0
            Next
            For k = 0 To dp.Portate.KsDatiNumero(ist) - 1
                ' Negative weights are accepted and subtract from the sum; only the total is
                ' checked.
                pe = Coefficiente(dp.Portate.KsDati(ist, k).Metodo)
                dp.Portate.KsoMed(ist) = dp.Portate.KsoMed(ist) + pe * dp.Portate.KsDati(ist, k).KsoMed
                For j = dp.Portate.KsDati(ist, k).QcIndice0 To dp.Portate.KsDati(ist, k).QcIndice1
                    dp.Portate.QcKso(j) = dp.Portate.QcKso(j) + pe * dp.Portate.KsDati(ist, k).QcKso(j)
                Next
            Next
            ' Divides both the mean and each position by the same total, so the per-position
            ' values stay on the same weighted basis as KsoMed.
            dp.Portate.KsoMed(ist) = dp.Portate.KsoMed(ist) / tpe
            For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                dp.Portate.QcKso(i) = dp.Portate.QcKso(i) / tpe
            Next
        Else
            dp.Portate.KsoMed(ist) = 0
            For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                dp.Portate.QcKso(i) = 0
            Next
        End If
        If Not orel Is Nothing Then
            rel = New RelEParagrafo(orel.Relazione)
            If rb Then
                ' rb can be True while tpe is 0, so the zero-weight case needs its own sentence.
                If tpe > 0 Then
                    rel.Inserisci("ks")
                    rel.Inserisci("o,med", RelStileTes.RelPosTesto.Pedice)
                    rel.Inserisci(String.Format(" medio pesato, su {0} metodi, vale ", dp.Portate.KsDatiNumero(ist)))
                    rel.Inserisci(dp.Portate.KsoMed(ist), UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, opttes)
                    rel.Inserisci(".")
                Else
                    rel.Inserisci("Non è possibile calcolare il modulo di reazione orizzontale medio pesato, la somma dei pesi è uguale a 0.")
                End If
            Else
                rel.Inserisci("Non è possibile calcolare il modulo di reazione orizzontale medio pesato, a causa degli errori.")
            End If
        End If
        Return rb
    End Function

    ''' <summary>
    ''' Chooses the smallest per-method KsoMed for ist and copies that result's per-position values.
    ''' Example: results 10 and 20 give 10. On failure the values are zeroed.
    ''' </summary>
    Private Function CalcolaKsMinimo(ByVal lma() As MCalPaloKs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                     ByVal osic As GeoPalo.OpzCalcolo, _
                                     ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim i, j, k, m As Integer
        Dim rb As Boolean
        Dim rel As RelEParagrafo
        Dim opttes As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        rel = Nothing
        If Not orel Is Nothing Then
            rel = New RelEParagrafo(orel.Relazione)
            rel.Inserisci("Il modulo di reazione orizzontale è calcolato scegliendo il valore minimo fra i risultati ottenuti applicando i seguenti metodi: ")
        End If
        rb = CalcolaKsElenco(lma, dp, ist, osic, orel, eer)
        m = -1
        j = -1
        ' Same check as the mean: exactly one stored result per active method, or the values are
        ' zeroed.
        If rb AndAlso dp.Portate.KsDatiNumero(ist) > 0 AndAlso _
                dp.Portate.KsDatiNumero(ist) = lma.Length Then
            m = 0
            j = 0
            ' The first stored result seeds the minimum; the loop then compares only the rest,
            ' starting at 1.
            dp.Portate.KsoMed(ist) = dp.Portate.KsDati(ist, 0).KsoMed
            For i = dp.Portate.KsDati(ist, 0).QcIndice0 To dp.Portate.KsDati(ist, 0).QcIndice1
                dp.Portate.QcKso(i) = dp.Portate.KsDati(ist, 0).QcKso(i)
            Next
            For k = 1 To dp.Portate.KsDatiNumero(ist) - 1
                ' The strict > keeps the earlier result on a tie, so with equal values the method
                ' that comes first in KsDati supplies the per-position values.
                If dp.Portate.KsoMed(ist) > dp.Portate.KsDati(ist, k).KsoMed Then
                    dp.Portate.KsoMed(ist) = dp.Portate.KsDati(ist, k).KsoMed
                    For i = dp.Portate.KsDati(ist, k).QcIndice0 To dp.Portate.KsDati(ist, k).QcIndice1
                        dp.Portate.QcKso(i) = dp.Portate.KsDati(ist, k).QcKso(i)
                    Next
                    m = k
                End If
            Next
        Else
            ' Failure path zeroes the values for index ist, as the other combination modes do.
            dp.Portate.KsoMed(ist) = 0
            For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                dp.Portate.QcKso(i) = 0
            Next
        End If
        If Not orel Is Nothing Then
            rel = New RelEParagrafo(orel.Relazione)
            If rb Then
                rel.Inserisci("ks")
                rel.Inserisci("o,med", RelStileTes.RelPosTesto.Pedice)
                rel.Inserisci(String.Format(" minimo, su {0} metodi, vale ", dp.Portate.KsDatiNumero(ist)))
                rel.Inserisci(dp.Portate.KsoMed(ist), UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, opttes)
                rel.Inserisci(".")
            Else
                rel.Inserisci("Non è possibile calcolare il modulo di reazione orizzontale minimo, a causa degli errori.")
            End If
        End If
        Return rb
    End Function

    ''' <summary>
    ''' Mirror of CalcolaKsMinimo with the comparison reversed: results 10 and 20 give 20, and ties
    ''' keep the earlier result.
    ''' </summary>
    Private Function CalcolaKsMassimo(ByVal lma() As MCalPaloKs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                      ByVal osic As GeoPalo.OpzCalcolo, _
                                      ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim i, j, k, m As Integer
        Dim rb As Boolean
        Dim rel As RelEParagrafo
        Dim opttes As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        rel = Nothing
        If Not orel Is Nothing Then
            rel = New RelEParagrafo(orel.Relazione)
            rel.Inserisci("Il modulo di reazione orizzontale è calcolato scegliendo il valore massimo fra i risultati ottenuti applicando i seguenti metodi: ")
        End If
        rb = CalcolaKsElenco(lma, dp, ist, osic, orel, eer)
        m = -1
        j = -1
        If rb AndAlso dp.Portate.KsDatiNumero(ist) > 0 AndAlso _
                dp.Portate.KsDatiNumero(ist) = lma.Length Then
            m = 0
            j = 0
            dp.Portate.KsoMed(ist) = dp.Portate.KsDati(ist, 0).KsoMed
            For i = dp.Portate.KsDati(ist, 0).QcIndice0 To dp.Portate.KsDati(ist, 0).QcIndice1
                dp.Portate.QcKso(i) = dp.Portate.KsDati(ist, 0).QcKso(i)
            Next
            For k = 1 To dp.Portate.KsDatiNumero(ist) - 1
                ' The strict < keeps the first of equal maxima, as in the minimum.
                If dp.Portate.KsoMed(ist) < dp.Portate.KsDati(ist, k).KsoMed Then
                    dp.Portate.KsoMed(ist) = dp.Portate.KsDati(ist, k).KsoMed
                    For i = dp.Portate.KsDati(ist, k).QcIndice0 To dp.Portate.KsDati(ist, k).QcIndice1
                        dp.Portate.QcKso(i) = dp.Portate.KsDati(ist, k).QcKso(i)
                    Next
                    m = k
                End If
            Next
        Else
            dp.Portate.KsoMed(ist) = 0
            For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                dp.Portate.QcKso(i) = 0
            Next
        End If
        If Not orel Is Nothing Then
            rel = New RelEParagrafo(orel.Relazione)
            If rb Then
                rel.Inserisci("ks")
                rel.Inserisci("o,med", RelStileTes.RelPosTesto.Pedice)
                rel.Inserisci(String.Format(" massimo, su {0} metodi, vale ", dp.Portate.KsDatiNumero(ist)))
                rel.Inserisci(dp.Portate.KsoMed(ist), UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, opttes)
                rel.Inserisci(".")
            Else
                rel.Inserisci("Non è possibile calcolare il modulo di reazione orizzontale massimo, a causa degli errori.")
            End If
        End If
        Return rb
    End Function

    ''' <summary>
    ''' Determina il numero di metodi indicati o non indicati dei metodi indicati in chiamata
    ''' </summary>
    Private Function IndicatiElenco(ByVal mc() As MCalPaloKs, ByVal dp As GeoDatiPalo, _
                                    ByVal ist As Integer, ByVal i As MCalIndicazione) As Integer
        ' Counts how many of the given methods report exactly the rating i for this pile and
        ' index. Each call asks every method again, so Indicato runs each method's check three
        ' times.
        Dim j, ni As Integer
        Dim mt As GeoPaloMetKs

        ni = 0
        For j = 0 To mc.Length - 1
            mt = DatiMetodoKs(mc(j))
            ' False is passed as the third argument, while Imposta passes True together with a
            ' report target.
            If mt.Indicato(dp, ist, False) = i Then
                ni += 1
            End If
        Next
        Return ni
    End Function

    ''' <summary>
    ''' Builds a one-line description of the setup. ino adds the prefix "Selezione " only when two
    ''' or more methods are active.
    ''' </summary>
    Public Function Descrizione(ByVal ino As Boolean) As String
        Dim lmc() As MCalPaloKs
        Dim mt As GeoPaloMetKs
        Dim s As Text.StringBuilder
        Dim i As Integer

        lmc = ElencoMetodiAttivi()
        ' Zero active methods give a fixed sentence; one gives that method's own description, with
        ' no combination wording.
        If lmc.Length <= 0 Then
            Return "Il modulo di reazione orizzontale viene trascurato, posta pari a 0."
        ElseIf lmc.Length = 1 Then
            mt = DatiMetodoKs(lmc(0))
            Return mt.Descrizione(ino)
        Else
            s = New Text.StringBuilder
            ' The prefix goes in before the sentence chosen by m_mc, so it starts the whole
            ' string.
            If ino Then
                s.Append("Selezione")
                s.Append(" ")
            End If
            ' Each combination mode has its own lead-in sentence ending with a colon, followed by
            ' the method names.
            Select Case m_mc
                Case MetCalRigidezza.Media
                    s.Append("Il modulo di reazione orizzontale viene calcolato come media dei seguenti metodi: ")
                Case MetCalRigidezza.MediaPesata
                    s.Append("Il modulo di reazione orizzontale viene calcolato come media pesata dei seguenti metodi: ")
                Case MetCalRigidezza.Minima
                    s.Append("Il modulo di reazione orizzontale viene calcolato come valore minimo tra i risultati dei seguenti metodi: ")
                Case MetCalRigidezza.Massima
                    s.Append("Il modulo di reazione orizzontale viene calcolato come valore massimo tra i risultati dei seguenti metodi: ")
                Case Else
                    ' An m_mc outside the enum returns the "neglected" sentence at once, without
                    ' listing names.
                    Return "Il modulo di reazione orizzontale viene trascurato, posto pari a 0."
            End Select
            ' Names are joined with ", " and the last one ends with "."; for example Lineare and
            ' PalmerThompson give "<name1>, <name2>.".
            For i = 0 To lmc.Length - 1
                s.Append(GeoPalo.KsNome(lmc(i)))
                If i < lmc.Length - 1 Then
                    s.Append(", ")
                Else
                    s.Append(".")
                End If
            Next
            Return s.ToString
        End If
    End Function

    ''' <summary>
    ''' Short label for the active methods: "Disattivo" when none is active, the bare name with no
    ''' period for one, and a comma-separated list ending in "." for several.
    ''' </summary>
    Public Function NomiMetodiAttivi() As String
        Dim lmc() As MCalPaloKs
        Dim s As Text.StringBuilder
        Dim i As Integer

        lmc = ElencoMetodiAttivi()
        If lmc.Length <= 0 Then
            Return "Disattivo"
        ElseIf lmc.Length = 1 Then
            Return GeoPalo.KsNome(lmc(0))
        Else
            s = New Text.StringBuilder
            For i = 0 To lmc.Length - 1
                s.Append(GeoPalo.KsNome(lmc(i)))
                If i < lmc.Length - 1 Then
                    s.Append(", ")
                Else
                    s.Append(".")
                End If
            Next
            Return s.ToString
        End If
    End Function

    ''' <summary>
    ''' Rolls the per-method ratings of the active methods into one rating for the pile and index.
    ''' </summary>
    Public Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer) As MCalIndicazione
        Dim lmk As MCalPaloKs()
        Dim nn, nc, ni As Integer

        lmk = ElencoMetodiAttivi()
        nn = IndicatiElenco(lmk, dp, ist, MCalIndicazione.NonIndicato)
        nc = IndicatiElenco(lmk, dp, ist, MCalIndicazione.Cautela)
        ni = IndicatiElenco(lmk, dp, ist, MCalIndicazione.Indicato)

        ' A single rating shared by all active methods is returned unchanged. For example, two
        ' methods both rated Indicato give Indicato.
        If nn > 0 AndAlso nc <= 0 AndAlso ni <= 0 Then
            Return MCalIndicazione.NonIndicato
        ElseIf nc > 0 AndAlso nn <= 0 AndAlso ni <= 0 Then
            Return MCalIndicazione.Cautela
        ElseIf ni > 0 AndAlso nn <= 0 AndAlso nc <= 0 Then
            Return MCalIndicazione.Indicato
        ElseIf nn + nc + ni > 0 Then
            Return MCalIndicazione.Cautela
        End If
        ' Reached when no active method returned any of the three ratings, including when none is
        ' active, so an empty setup counts as Indicato.
        Return MCalIndicazione.Indicato
    End Function

    ''' <summary>
    ''' Imposta uno o più metodi indicati
    ''' </summary>
    ''' <returns>il numero di metodi indicati attivati</returns>
    Public Function Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                            ByVal sum As Boolean, ByVal mcp As MetCalRigidezza, _
                            ByVal liv As Util.Scala5Valori, ByVal rl As IRelInsElementi) As Integer
        ' Rebuilds the setup from scratch for pile dp at index ist and returns how many methods it
        ' turned on. liv goes to each chosen method's Imposta, and rl to its Indicato check.
        Dim xm As Geo.MCalPaloKs()
        Dim gk As GeoPaloMetKs
        Dim i, n As Integer

        ' Every call first sets the mode to mcp, turns all methods off and resets all weights to
        ' 1, so earlier flags and weights are lost even when no method ends up chosen.
        m_mc = mcp
        m_mat.AttivaTutti(False)
        m_mco.AssegnaTutti(1)
        n = 0
        ' With sum True at most one method is chosen, by the soil type of StTerreno(ist). With sum
        ' False every rated method except the assigned one may be chosen.
        If sum Then
            ' When StTerreno(ist) is Nothing, or its type is neither Terreno nor Roccia, nothing
            ' is turned on and 0 is returned.
            If Not dp.StTerreno(ist) Is Nothing Then
                Select Case dp.StTerreno(ist).Tipo
                    Case TipoTerreno.Terreno
                        ' On soil, Palmer-Thompson is set up and turned on only when it rates
                        ' itself Indicato; otherwise the result is 0 with all methods off.
                        If m_ks_palto.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
                            m_ks_palto.Imposta(dp, ist, liv)
                            m_mat.Attiva(Geo.MCalPaloKs.PalmerThompson, True)
                            n = 1
                        End If
                    Case TipoTerreno.Roccia
                        ' On rock, the linear method is always set up, switched to its Indicativo
                        ' variant and turned on, with no rating check.
                        m_ks_linea.Imposta(dp, ist, liv)
                        m_ks_linea.MetKs = GeoPaloMetKsLineare.MetodoKs.Indicativo
                        m_mat.Attiva(Geo.MCalPaloKs.Lineare, True)
                        n = 1
                End Select
            End If
        Else
            'per tutti gli Ks attivi che non sono assegnati
            xm = System.Enum.GetValues(GetType(Geo.MCalPaloKs))
            ' Walks every value of MCalPaloKs, so the count returned is the number of those
            ' methods rated Indicato, at most two with the values shown.
            For i = 0 To xm.Length - 1
                ' Disattiva has no data object, and Assegnato depends on user values, so both are
                ' skipped; each remaining value must be matched in DatiMetodoKs.
                If xm(i) <> MCalPaloKs.Disattiva AndAlso xm(i) <> MCalPaloKs.Assegnato Then
                    gk = DatiMetodoKs(xm(i))
                    If gk.Indicato(dp, ist, True, rl) = MCalIndicazione.Indicato Then
                        'imposta l'ks scelto
                        gk.Imposta(dp, ist, liv)
                        'attiva tutti gli ks indicati
                        m_mat.Attiva(xm(i), True)
                        'tiene il conto degli ks indicati
                        n += 1
                    End If
                End If
            Next
        End If

        ' The count lets the caller tell whether any method was chosen, since 0 means the setup
        ' was left with every method off.
        Return n
    End Function

#Region "Interfaccia ICloneable"

    ''' <summary>
    ''' Gives ICloneable callers the same new instance as the typed Clone.
    ''' </summary>
    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
        Return Clone()
    End Function

#End Region

#Region "Interfaccia IErrAscoltatore"

    ''' <summary>
    ''' Esegue il controllo di consistenza dei dati
    ''' </summary>
    Public Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
        ' Creates a new ErrAscoltaEccezione and delegates to the listener overload.
        Dim aee As New ErrAscoltaEccezione(Nothing, False)
        Return Controlla(aee)
    End Function

    ''' <summary>
    ''' Esegue il controllo di consistenza dei dati
    ''' </summary>
    Public Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer _
            Implements IErrAutoDiagnosi.Controlla
        ' Checks only the active methods, so errors in the data of inactive methods are not
        ' counted.
        Dim nerr As Integer
        Dim lmc() As MCalPaloKs
        Dim mt As GeoPaloMetKs
        Dim i As Integer

        ' The listener may already hold errors, so the count is read before the checks.
        nerr = aee.NumeroErrori
        lmc = ElencoMetodiAttivi()
        For i = 0 To lmc.Length - 1
            mt = DatiMetodoKs(lmc(i))
            mt.Controlla(aee)
        Next
        ' Returns the number of errors added during this call, taken as the difference from the
        ' count read before.
        Return aee.NumeroErrori - nerr
    End Function

#End Region

#Region "Overrides Object"

    ''' <summary>
    ''' Compares the mode, the flags, the weights and all three method data objects, including those
    ''' of inactive methods.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If Not TypeOf obj Is GeoPaloInsMetKs Then Return False
        Dim x As GeoPaloInsMetKs = DirectCast(obj, GeoPaloInsMetKs)
        If m_mc <> x.m_mc Then Return False
        ' Object.Equals treats two Nothing references as equal and otherwise calls the nested
        ' type's Equals.
        If Not Object.Equals(m_mat, x.m_mat) Then Return False
        If Not Object.Equals(m_mco, x.m_mco) Then Return False
        'metodi
        If Not Object.Equals(m_ks_asseg, x.m_ks_asseg) Then Return False
        If Not Object.Equals(m_ks_linea, x.m_ks_linea) Then Return False
        If Not Object.Equals(m_ks_palto, x.m_ks_palto) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Shadows the inherited Clone with a typed version that goes through the copy constructor.
    ''' </summary>
    Public Shadows Function Clone() As GeoPaloInsMetKs
        Return New GeoPaloInsMetKs(Me)
    End Function

#End Region

#Region "Operatori"

    ''' <summary>
    ''' A Nothing left operand equals only a Nothing right operand; &lt;&gt; is built on this
    ''' operator.
    ''' </summary>
    Public Shared Operator =(ByVal a As GeoPaloInsMetKs, ByVal b As GeoPaloInsMetKs) As Boolean
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator

    Public Shared Operator <>(ByVal a As GeoPaloInsMetKs, ByVal b As GeoPaloInsMetKs) As Boolean
        Return Not (a = b)
    End Operator

#End Region

#Region "IXmlConvertibile"

    ''' <summary>
    ''' Writes the mode as an attribute, then five child elements in a fixed order: flags, weights,
    ''' assigned, linear and Palmer-Thompson. ConvertiDaXml reads them back in that same order.
    ''' </summary>
    Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        wrt.WriteStartElement("GeoPaloInsMetKs", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        ' The mode is stored as its integer value (Media = 0 ... Massima = 3) rather than its
        ' name.
        wrt.WriteAttributeString("mc", ns_uri, XmlConvert.ToString(CInt(m_mc)))
        m_mat.ConvertiInXml(wrt, ns_uri)
        m_mco.ConvertiInXml(wrt, ns_uri)
        m_ks_asseg.ConvertiInXml(wrt, ns_uri)
        m_ks_linea.ConvertiInXml(wrt, ns_uri)
        m_ks_palto.ConvertiInXml(wrt, ns_uri)
        wrt.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Reads back what ConvertiInXml writes. Children are matched by position, not name, so each
    ''' nested reader checks its own element name and throws on a mismatch.
    ''' </summary>
    Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        Dim d As Integer
        ' The reader must be on the GeoPaloInsMetKs element, and "versione" must be its first
        ' attribute with value "1.0", or an exception is thrown.
        If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloInsMetKs" Then Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetKs", rdr.LocalName)
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetKs", "versione")
        If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloInsMetKs", rdr.Value)
        ' Only "mc" is read; other attributes are ignored, and a missing "mc" leaves the current
        ' mode unchanged.
        Do
            Select Case rdr.LocalName
                Case "mc" : m_mc = CType(XmlConvert.ToInt32(rdr.Value), MetCalRigidezza)
            End Select
        Loop While rdr.MoveToNextAttribute
        ' Returns the reader from the attributes to the element so that Depth and Read work
        ' relative to the element.
        rdr.MoveToElement()
        ' d is the element's depth; any node read later at depth d or less means the element has
        ' ended.
        d = rdr.Depth
        rdr.Read()
        ' An empty element, or one that ends before all five children, returns early and leaves
        ' the remaining parts with the values they already had, not defaults.
        If rdr.Depth <= d Then
            Return
        End If
        ' Skips whitespace, comments and other non-element nodes before each child; the same guard
        ' is repeated before every child.
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= d Then
                Return
            End If
        Loop
        ' Each nested reader must leave the reader after its own element, as the flag and weight
        ' readers do with Skip, so that the next loop finds the following sibling.
        m_mat.ConvertiDaXml(rdr, ns_uri)
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= d Then
                Return
            End If
        Loop
        m_mco.ConvertiDaXml(rdr, ns_uri)
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= d Then
                Return
            End If
        Loop
        m_ks_asseg.ConvertiDaXml(rdr, ns_uri)
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= d Then
                Return
            End If
        Loop
        m_ks_linea.ConvertiDaXml(rdr, ns_uri)
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= d Then
                Return
            End If
        Loop
        m_ks_palto.ConvertiDaXml(rdr, ns_uri)
        ' After the last child, the reader and the starting depth go to XmlConv.XmlEsciDaElemento,
        ' so the element is left using the depth recorded above.
        XmlConv.XmlEsciDaElemento(rdr, d)
    End Sub

    ''' <summary>
    ''' Returns the element name used by ConvertiInXml, qualified as "prefix:GeoPaloInsMetKs" only
    ''' when the prefix is not empty.
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        If String.IsNullOrEmpty(ns_prefix) Then Return "GeoPaloInsMetKs"
        Return ns_prefix & ":" & "GeoPaloInsMetKs"
    End Function

#End Region

End Class

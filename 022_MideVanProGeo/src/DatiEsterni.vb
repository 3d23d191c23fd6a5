Imports System.Xml

''' <summary>
''' Dati aggiuntivi che i programmi salvano con un modello ProGeo: l'origine dei dati (inseriti a
''' mano o importati da un elemento del modello di PrineraWin) e il riferimento all'elemento, per
''' poterne aggiornare le sollecitazioni.
''' </summary>
<Serializable()> _
Public MustInherit Class DatiEsterniProGeo
    Implements ICloneable, IXmlConvertibile

    ''' <summary>Origine dei dati del modello.</summary>
    <Serializable()> Public Enum OrigineDati
        NodiArbitrari = 0
        NodoPrinera = 1
        TravataPrinera = 2
        MacroguscioPrinera = 3
        GusciPrinera = 4
    End Enum

    ''' <summary>
    ''' Every field lives in this single object, so CopiaBase can duplicate the whole state by
    ''' replacing one reference, and the XML methods hand the same object to XmlCampi.
    ''' </summary>
    <Serializable()> _
    Private NotInheritable Class Campi
        ''' <summary>
        ''' A new instance starts as hand-entered data (NodiArbitrari), with every id at -1 and both
        ''' strings empty.
        ''' </summary>
        Public Origine As OrigineDati = OrigineDati.NodiArbitrari
        Public OriDWNodoNome As Integer = -1
        Public OriDWTravataId As Integer = -1
        Public OriDWTravataDesc As String = String.Empty
        Public OriDWMacroguscioId As Integer = -1
        ''' <summary>
        ''' The shell ids are kept as one space-separated string; for example, the ids {4, 7} are
        ''' stored as "4 7".
        ''' </summary>
        Public OriDWGusci As String = String.Empty
    End Class

    Private m_c As New Campi

    Public Property Origine() As OrigineDati
        Get
            Return m_c.Origine
        End Get
        Set(ByVal value As OrigineDati)
            m_c.Origine = value
        End Set
    End Property
    Public Property OriDWNodoNome() As Integer
        Get
            Return m_c.OriDWNodoNome
        End Get
        Set(ByVal value As Integer)
            m_c.OriDWNodoNome = value
        End Set
    End Property
    Public Property OriDWTravataId() As Integer
        Get
            Return m_c.OriDWTravataId
        End Get
        Set(ByVal value As Integer)
            m_c.OriDWTravataId = value
        End Set
    End Property
    Public Property OriDWTravataDesc() As String
        Get
            Return m_c.OriDWTravataDesc
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string, so this field is never Nothing.
            m_c.OriDWTravataDesc = If(value, String.Empty)
        End Set
    End Property
    Public Property OriDWMacroguscioId() As Integer
        Get
            Return m_c.OriDWMacroguscioId
        End Get
        Set(ByVal value As Integer)
            m_c.OriDWMacroguscioId = value
        End Set
    End Property
    ''' <summary>ID dei gusci importati.</summary>
    Public Property OriDWGusciId() As Integer()
        Get
            ' An empty string gives an empty array rather than splitting into one empty item;
            ' otherwise "4 7" is split and each part is parsed, giving {4, 7}.
            If m_c.OriDWGusci.Length = 0 Then Return New Integer() {}
            Return Array.ConvertAll(m_c.OriDWGusci.Split(" "c), Function(s As String) XmlConvert.ToInt32(s))
        End Get
        Set(ByVal value As Integer())
            ' Nothing is treated as an empty array, so the stored string becomes empty.
            If value Is Nothing Then value = New Integer() {}
            m_c.OriDWGusci = String.Join(" ", Array.ConvertAll(value, Function(i As Integer) XmlConvert.ToString(i)))
        End Set
    End Property

    ''' <summary>
    ''' Descrizione dell'elemento d'origine da usare nei nomi dei file (per esempio "nodo12",
    ''' "travata3"); "dati" per i dati inseriti a mano.
    ''' </summary>
    Public Function OriDwDescFile() As String
        ' Each origin adds its own id to a fixed word: node 12 gives "nodo12", and shells "4 7"
        ' give "gusci4-7". Any other origin, including the default NodiArbitrari, gives "dati".
        Select Case m_c.Origine
            Case OrigineDati.NodoPrinera
                Return "nodo" & m_c.OriDWNodoNome.ToString
            Case OrigineDati.TravataPrinera
                Return "travata" & m_c.OriDWTravataId.ToString
            Case OrigineDati.MacroguscioPrinera
                Return "macroguscio" & m_c.OriDWMacroguscioId.ToString
            Case OrigineDati.GusciPrinera
                Return "gusci" & m_c.OriDWGusci.Replace(" ", "-")
            Case Else
                Return "dati"
        End Select
    End Function

    ''' <summary>Copia indipendente dei dati.</summary>
    Protected Function CopiaBase() As DatiEsterniProGeo
        ' MemberwiseClone copies only the m_c reference, so m_c must be replaced with its own
        ' copy; otherwise the clone and the original would share and change the same fields.
        Dim d As DatiEsterniProGeo = CType(Me.MemberwiseClone, DatiEsterniProGeo)
        d.m_c = XmlCampi.Copia(m_c)
        Return d
    End Function

    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
        Return CopiaBase()
    End Function

    ''' <summary>
    ''' Two instances are equal when XmlCampi finds their XML forms equal; an object that does not
    ''' implement IXmlConvertibile is passed as Nothing.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Return XmlCampi.UgualiXml(Me, TryCast(obj, IXmlConvertibile))
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Only Origine is hashed, so instances that differ only in their ids get the same hash
        ' code.
        Return m_c.Origine.GetHashCode
    End Function

    Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        ' The element name is the runtime class name, for example DatiIperFond, so each subclass
        ' writes its own element.
        XmlCampi.Scrivi(wrt, ns_uri, Me.GetType.Name, m_c)
    End Sub

    Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        ' Reading uses the same runtime class name that ConvertiInXml writes, so the data must be
        ' read back into an instance of the class that saved it.
        XmlCampi.Leggi(rdr, Me.GetType.Name, m_c)
    End Sub

End Class

''' <summary>Dati aggiuntivi di IS IperFond.</summary>
<Serializable()> _
Public NotInheritable Class DatiIperFond
    Inherits DatiEsterniProGeo
    ''' <summary>
    ''' The cast succeeds because MemberwiseClone keeps the runtime type, so CopiaBase returns a
    ''' DatiIperFond here.
    ''' </summary>
    Public Function Clone() As DatiIperFond
        Return CType(CopiaBase(), DatiIperFond)
    End Function
End Class

''' <summary>Dati aggiuntivi di IS CedoGran.</summary>
<Serializable()> _
Public NotInheritable Class DatiCedoGran
    Inherits DatiEsterniProGeo
    Public Function Clone() As DatiCedoGran
        Return CType(CopiaBase(), DatiCedoGran)
    End Function
End Class

''' <summary>Dati aggiuntivi di IS PortaPalo.</summary>
<Serializable()> _
Public NotInheritable Class DatiPortaPal
    Inherits DatiEsterniProGeo
    Public Function Clone() As DatiPortaPal
        Return CType(CopiaBase(), DatiPortaPal)
    End Function
End Class

' Holds the settings used to compute a pile layer's lateral capacity: which calculation methods
' are active, a weight for each method, each method's input data, the load-transfer curves, and
' the rule (mean, weighted mean, minimum, maximum) that merges several method results. CalcolaQs
' reads the active list from MetAttivi, runs each method through its GeoPaloMetQs data object, and
' writes the merged values for layer ist into dp.Portate. Imposta rebuilds the active set and the
' weights from each method's own suitability verdict. Clone, Equals and the XML writer and reader
' walk every sub-object in one fixed order, and the reader depends on that order.
Option Strict On
Option Explicit On

' Questa classe fornisce la gestione per l'inserimento dei metodi per il calcolo delle resistenze laterali di un palo
<System.Serializable()> Public NotInheritable Class GeoPaloInsMetQs
     Implements System.ICloneable, IErrAutoDiagnosi, IXmlConvertibile

#Region "Definizioni"
     ' Metodo di calcolo della portata laterale
     <System.Serializable()> Public Enum MetCalPortata
          ''' <summary>
          ''' The rule is saved to XML as its integer value through CInt, so reordering or inserting
          ''' members changes how saved data is read back. CalcolaQs maps each member to one
          ''' aggregation routine and sends any other value to the zero-capacity path, but only when
          ''' two or more methods are active.
          ''' </summary>
          Media
          ''' <summary>
          ''' Weights come from MetCoefficienti. When the weights of the active methods add up to
          ''' zero or less, CalcolaQsMediaPesata writes zero capacity for the layer instead of
          ''' dividing.
          ''' </summary>
          MediaPesata
          Minima
          Massima
     End Enum
     ' Questa classe fornisce la gestione dei metodi attivi
     <System.Serializable()> Public NotInheritable Class MetAttivi
          Implements System.ICloneable, IXmlConvertibile
#Region "Dati Locali"
          ''' <summary>
          ''' There is one flag per method, declared in the same order that ElencoMetodiAttivi,
          ''' Equals and the XML attributes use. Attivo and Attiva reach the same fields through
          ''' Geo.MCalPaloQs, so a flag set through a property is seen by the enum route and the
          ''' other way round.
          ''' </summary>
          Private m_qs_asseg_at As Boolean
          Private m_qs_gener_at As Boolean
          Private m_qs_kulha_at As Boolean
          Private m_qs_meyer_at As Boolean
          Private m_qs_debee_at As Boolean
          Private m_qs_reese_at As Boolean
          Private m_qs_reone_at As Boolean
          Private m_qs_meard_at As Boolean
          Private m_qs_malfa_at As Boolean
          Private m_qs_mbeta_at As Boolean
          Private m_qs_busdo_at As Boolean
          Private m_qs_asgit_at As Boolean
          Private m_qs_rocci_at As Boolean
          ''' <summary>
          ''' The Avvitato flag is the only one that ConvertiDaXml clears before it reads
          ''' attributes. XML that lacks its attribute therefore always leaves it False, whatever
          ''' the object held before.
          ''' </summary>
          Private m_qs_avvit_at As Boolean
#End Region
          ' Procedura di Inizializzazione della classe
          Public Sub New()
               ' A new instance has every method inactive. CalcolaQs on a fresh owner therefore
               ' finds an empty list and takes the zero-capacity path until a method is switched
               ' on.
               m_qs_asseg_at = False
               m_qs_gener_at = False
               m_qs_kulha_at = False
               m_qs_meyer_at = False
               m_qs_debee_at = False
               m_qs_reese_at = False
               m_qs_reone_at = False
               m_qs_meard_at = False
               m_qs_malfa_at = False
               m_qs_mbeta_at = False
               m_qs_busdo_at = False
               m_qs_asgit_at = False
               m_qs_rocci_at = False
               m_qs_avvit_at = False
          End Sub
          ' Procedura di Inizializzazione della classe
          Public Sub New(ByVal m As MetAttivi)
               ' Copies the fourteen flags one by one from m. The fields of m are read directly,
               ' so m must be an existing instance.
               m_qs_asseg_at = m.m_qs_asseg_at
               m_qs_gener_at = m.m_qs_gener_at
               m_qs_kulha_at = m.m_qs_kulha_at
               m_qs_meyer_at = m.m_qs_meyer_at
               m_qs_debee_at = m.m_qs_debee_at
               m_qs_reese_at = m.m_qs_reese_at
               m_qs_reone_at = m.m_qs_reone_at
               m_qs_meard_at = m.m_qs_meard_at
               m_qs_malfa_at = m.m_qs_malfa_at
               m_qs_mbeta_at = m.m_qs_mbeta_at
               m_qs_busdo_at = m.m_qs_busdo_at
               m_qs_asgit_at = m.m_qs_asgit_at
               m_qs_rocci_at = m.m_qs_rocci_at
               m_qs_avvit_at = m.m_qs_avvit_at
          End Sub
#Region "Proprieta"
          ' Conversione pubblica per le proprieta private
          Public Property MetAssegnatoAttivo() As Boolean
               Get
                    ' The fourteen named properties are plain field accessors. Callers that work
                    ' from a Geo.MCalPaloQs value use Attivo and Attiva instead, which touch the
                    ' same fields.
                    Return m_qs_asseg_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_asseg_at = Value
               End Set
          End Property
          Public Property MetGeneraleAttivo() As Boolean
               Get
                    Return m_qs_gener_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_gener_at = Value
               End Set
          End Property
          Public Property MetKulhavyAttivo() As Boolean
               Get
                    Return m_qs_kulha_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_kulha_at = Value
               End Set
          End Property
          Public Property MetMeyerhofAttivo() As Boolean
               Get
                    Return m_qs_meyer_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_meyer_at = Value
               End Set
          End Property
          Public Property MetDeBeerAttivo() As Boolean
               Get
                    Return m_qs_debee_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_debee_at = Value
               End Set
          End Property
          Public Property MetReeseAttivo() As Boolean
               Get
                    Return m_qs_reese_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_reese_at = Value
               End Set
          End Property
          Public Property MetReeseONeillAttivo() As Boolean
               Get
                    Return m_qs_reone_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_reone_at = Value
               End Set
          End Property
          Public Property MetMeardiAttivo() As Boolean
               Get
                    Return m_qs_meard_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_meard_at = Value
               End Set
          End Property
          Public Property MetAlfaAttivo() As Boolean
               Get
                    Return m_qs_malfa_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_malfa_at = Value
               End Set
          End Property
          Public Property MetBetaAttivo() As Boolean
               Get
                    Return m_qs_mbeta_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_mbeta_at = Value
               End Set
          End Property
          Public Property MetBustamanteDoixAttivo() As Boolean
               Get
                    Return m_qs_busdo_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_busdo_at = Value
               End Set
          End Property
          Public Property MetAgiAttivo() As Boolean
               Get
                    Return m_qs_asgit_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_asgit_at = Value
               End Set
          End Property
          Public Property MetRocciaAttivo() As Boolean
               Get
                    Return m_qs_rocci_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_rocci_at = Value
               End Set
          End Property
          Public Property MetAvvitatoAttivo() As Boolean
               Get
                    Return m_qs_avvit_at
               End Get
               Set(ByVal Value As Boolean)
                    m_qs_avvit_at = Value
               End Set
          End Property
#End Region
#Region "Assegnazione"
          ' Metodo attivo/non attivo
          Overloads Function Attivo(ByVal m As Geo.MCalPaloQs) As Boolean
               ' Maps each enum value to its flag. Values with no case here, such as Disattiva,
               ' report False, so they can never count as active.
               Select Case m
                    Case Geo.MCalPaloQs.Assegnato
                         Return m_qs_asseg_at
                    Case Geo.MCalPaloQs.Generale
                         Return m_qs_gener_at
                    Case Geo.MCalPaloQs.Kulhavy
                         Return m_qs_kulha_at
                    Case Geo.MCalPaloQs.Meyerhof
                         Return m_qs_meyer_at
                    Case Geo.MCalPaloQs.DeBeer
                         Return m_qs_debee_at
                    Case Geo.MCalPaloQs.Reese
                         Return m_qs_reese_at
                    Case Geo.MCalPaloQs.ReeseONeill
                         Return m_qs_reone_at
                    Case Geo.MCalPaloQs.Meardi
                         Return m_qs_meard_at
                    Case Geo.MCalPaloQs.MetodoAlfa
                         Return m_qs_malfa_at
                    Case Geo.MCalPaloQs.MetodoBeta
                         Return m_qs_mbeta_at
                    Case Geo.MCalPaloQs.BustamanteDoix
                         Return m_qs_busdo_at
                    Case Geo.MCalPaloQs.AGI
                         Return m_qs_asgit_at
                    Case Geo.MCalPaloQs.Roccia
                         Return m_qs_rocci_at
                    Case Geo.MCalPaloQs.Avvitato
                         Return m_qs_avvit_at
                    Case Else
                         Return False
               End Select
          End Function
          ' Forza il metodo alla posizione attivo/non attivo
          Overloads Sub Attiva(ByVal m As Geo.MCalPaloQs, ByVal at As Boolean)
               ' A value that matches no case falls through the Select without effect. Passing
               ' Disattiva, for example, changes no flag.
               Select Case m
                    Case Geo.MCalPaloQs.Assegnato
                         m_qs_asseg_at = at
                    Case Geo.MCalPaloQs.Generale
                         m_qs_gener_at = at
                    Case Geo.MCalPaloQs.Kulhavy
                         m_qs_kulha_at = at
                    Case Geo.MCalPaloQs.Meyerhof
                         m_qs_meyer_at = at
                    Case Geo.MCalPaloQs.DeBeer
                         m_qs_debee_at = at
                    Case Geo.MCalPaloQs.Reese
                         m_qs_reese_at = at
                    Case Geo.MCalPaloQs.ReeseONeill
                         m_qs_reone_at = at
                    Case Geo.MCalPaloQs.Meardi
                         m_qs_meard_at = at
                    Case Geo.MCalPaloQs.MetodoAlfa
                         m_qs_malfa_at = at
                    Case Geo.MCalPaloQs.MetodoBeta
                         m_qs_mbeta_at = at
                    Case Geo.MCalPaloQs.BustamanteDoix
                         m_qs_busdo_at = at
                    Case Geo.MCalPaloQs.AGI
                         m_qs_asgit_at = at
                    Case Geo.MCalPaloQs.Roccia
                         m_qs_rocci_at = at
                    Case Geo.MCalPaloQs.Avvitato
                         m_qs_avvit_at = at
               End Select
          End Sub
          ' Attiva tutti i metodi
          Sub AttivaTutti(ByVal at As Boolean)
               ' Sets all fourteen flags to the same value. Imposta calls this with False to clear
               ' the selection before it switches suitable methods back on.
               m_qs_asseg_at = at
               m_qs_gener_at = at
               m_qs_kulha_at = at
               m_qs_meyer_at = at
               m_qs_debee_at = at
               m_qs_reese_at = at
               m_qs_reone_at = at
               m_qs_meard_at = at
               m_qs_malfa_at = at
               m_qs_mbeta_at = at
               m_qs_busdo_at = at
               m_qs_asgit_at = at
               m_qs_rocci_at = at
               m_qs_avvit_at = at
          End Sub
#End Region
#Region "Elenchi"
          ' Numero di metodi attivi
          Function NumeroMetodiAttivi() As Integer
               ' Adds one for each true flag, so the result always equals
               ' ElencoMetodiAttivi().Length. Example: with only Meyerhof and AGI on, the count is
               ' 2.
               Dim n As Integer
               n = 0
               If m_qs_asseg_at Then n += 1
               If m_qs_gener_at Then n += 1
               If m_qs_kulha_at Then n += 1
               If m_qs_meyer_at Then n += 1
               If m_qs_debee_at Then n += 1
               If m_qs_reese_at Then n += 1
               If m_qs_reone_at Then n += 1
               If m_qs_meard_at Then n += 1
               If m_qs_malfa_at Then n += 1
               If m_qs_mbeta_at Then n += 1
               If m_qs_busdo_at Then n += 1
               If m_qs_asgit_at Then n += 1
               If m_qs_rocci_at Then n += 1
               If m_qs_avvit_at Then n += 1
               Return n
          End Function
          ' Metodi attivi
          Function ElencoMetodiAttivi() As Geo.MCalPaloQs()
               ' The list order is fixed by the sequence of these checks, from Assegnato first to
               ' Avvitato last, no matter the order in which flags were set. CalcolaQsElenco runs
               ' the methods and writes their report entries in this same order.
               Dim lm As New List(Of Geo.MCalPaloQs)
               If m_qs_asseg_at Then lm.Add(Geo.MCalPaloQs.Assegnato)
               If m_qs_gener_at Then lm.Add(Geo.MCalPaloQs.Generale)
               If m_qs_kulha_at Then lm.Add(Geo.MCalPaloQs.Kulhavy)
               If m_qs_meyer_at Then lm.Add(Geo.MCalPaloQs.Meyerhof)
               If m_qs_debee_at Then lm.Add(Geo.MCalPaloQs.DeBeer)
               If m_qs_reese_at Then lm.Add(Geo.MCalPaloQs.Reese)
               If m_qs_reone_at Then lm.Add(Geo.MCalPaloQs.ReeseONeill)
               If m_qs_meard_at Then lm.Add(Geo.MCalPaloQs.Meardi)
               If m_qs_malfa_at Then lm.Add(Geo.MCalPaloQs.MetodoAlfa)
               If m_qs_mbeta_at Then lm.Add(Geo.MCalPaloQs.MetodoBeta)
               If m_qs_busdo_at Then lm.Add(Geo.MCalPaloQs.BustamanteDoix)
               If m_qs_asgit_at Then lm.Add(Geo.MCalPaloQs.AGI)
               If m_qs_rocci_at Then lm.Add(Geo.MCalPaloQs.Roccia)
               If m_qs_avvit_at Then lm.Add(Geo.MCalPaloQs.Avvitato)
               ' Returns a new array on each call. When nothing is active the array is empty, and
               ' CalcolaQs treats an empty array as zero lateral capacity.
               Return lm.ToArray()
          End Function
#End Region
#Region "ICloneable"
          ' Implementazione esplicita di ICloneable
          Private Function IClonable_Clone() As Object Implements System.ICloneable.Clone
               ' The interface member forwards to the typed Clone, so both routes build the copy
               ' through the copy constructor.
               Return Me.Clone()
          End Function
          ' Clonazione pubblica dell'oggetto
          Public Shadows Function Clone() As MetAttivi
               Return New MetAttivi(Me)
          End Function
#End Region
#Region "Overrides"
          ' Override della funzione che determina l'uguaglianza tra due oggetti
          Public Overrides Function Equals(ByVal obj As Object) As Boolean
               ' Any object that is not a MetAttivi, including Nothing, is unequal. Otherwise all
               ' fourteen flags must match.
               If obj Is Nothing Then Return False
               Dim m As MetAttivi
               If Not TypeOf obj Is MetAttivi Then Return False
               m = CType(obj, MetAttivi)
               If m_qs_asseg_at <> m.m_qs_asseg_at Then Return False
               If m_qs_gener_at <> m.m_qs_gener_at Then Return False
               If m_qs_kulha_at <> m.m_qs_kulha_at Then Return False
               If m_qs_meyer_at <> m.m_qs_meyer_at Then Return False
               If m_qs_debee_at <> m.m_qs_debee_at Then Return False
               If m_qs_reese_at <> m.m_qs_reese_at Then Return False
               If m_qs_reone_at <> m.m_qs_reone_at Then Return False
               If m_qs_meard_at <> m.m_qs_meard_at Then Return False
               If m_qs_malfa_at <> m.m_qs_malfa_at Then Return False
               If m_qs_mbeta_at <> m.m_qs_mbeta_at Then Return False
               If m_qs_busdo_at <> m.m_qs_busdo_at Then Return False
               If m_qs_asgit_at <> m.m_qs_asgit_at Then Return False
               If m_qs_rocci_at <> m.m_qs_rocci_at Then Return False
               If m_qs_avvit_at <> m.m_qs_avvit_at Then Return False
               Return True
          End Function
          ' Overload degli operatori di uguaglianza/diversita
          Public Overloads Shared Operator =(ByVal a As MetAttivi, ByVal b As MetAttivi) As Boolean
               ' A Nothing left operand equals only a Nothing right operand.
               If a Is Nothing Then Return b Is Nothing
               Return a.Equals(b)
          End Operator
          Public Overloads Shared Operator <>(ByVal a As MetAttivi, ByVal b As MetAttivi) As Boolean
               ' Defined as the negation of =.
               Return Not (a = b)
          End Operator
#End Region
#Region "IXmlConvertibile"
          ' Conversione in XML
          ' Parametri:
          '     wrt:      XmlWriter da utilizzare
          '     ns_uri:   namespace per gli elementi
          Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
               ' Writes one element with no children. The versione attribute is written first
               ' because ConvertiDaXml requires it to be the first attribute it meets.
               wrt.WriteStartElement("GeoPaloInsMetQs_MetAttivi", ns_uri)
               wrt.WriteAttributeString("versione", ns_uri, "1.0")
               ' XmlConvert writes booleans as culture-independent "true"/"false" text, which
               ' XmlConvert.ToBoolean reads back unchanged.
               wrt.WriteAttributeString("qs_asseg_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_asseg_at))
               wrt.WriteAttributeString("qs_gener_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_gener_at))
               wrt.WriteAttributeString("qs_kulha_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_kulha_at))
               wrt.WriteAttributeString("qs_meyer_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_meyer_at))
               wrt.WriteAttributeString("qs_debee_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_debee_at))
               wrt.WriteAttributeString("qs_reese_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_reese_at))
               wrt.WriteAttributeString("qs_reone_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_reone_at))
               wrt.WriteAttributeString("qs_meard_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_meard_at))
               wrt.WriteAttributeString("qs_malfa_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_malfa_at))
               wrt.WriteAttributeString("qs_mbeta_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_mbeta_at))
               wrt.WriteAttributeString("qs_busdo_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_busdo_at))
               wrt.WriteAttributeString("qs_asgit_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_asgit_at))
               wrt.WriteAttributeString("qs_rocci_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_rocci_at))
               wrt.WriteAttributeString("qs_avvit_at", ns_uri, System.Xml.XmlConvert.ToString(m_qs_avvit_at))
               wrt.WriteEndElement()
          End Sub
          ' Decodifica da XML
          ' Parametri:
          '     rdr:      XmlReader da utilizzare
          '     ns_uri:   namespace degli elementi
          Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
               ' a holds the local name of the current attribute in the loop below.
               Dim a As String
               ' Riconosce l'elemento
               If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloInsMetQs_MetAttivi" Then
                    ' The reader must already be on this element's start tag. The caller positions
                    ' it there, and this routine does not search for the element.
                    Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetQs_MetAttivi", rdr.LocalName)
               End If
               ' Decodifica gli attributi
               If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then
                    ' MoveToFirstAttribute moves the reader onto the first attribute. If there are
                    ' no attributes, or the first one is not versione, decoding stops with no
                    ' field changed.
                    Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetQs_MetAttivi", "versione")
               End If
               ' Only version 1.0 exists for this element. Any other value throws before any flag
               ' is touched.
               If rdr.Value <> "1.0" Then
                    Throw New ErrXmlConvVersioneException("GeoPaloInsMetQs_MetAttivi", rdr.Value)
               End If
               ' The Avvitato flag is cleared first so that data without its attribute decodes it
               ' as inactive. The other flags are not reset, so an absent attribute keeps the
               ' value this object already held.
               m_qs_avvit_at = False
               ' Attributes after versione are matched by local name in any order, and unknown
               ' names are ignored. If a value cannot be parsed by XmlConvert.ToBoolean an
               ' exception is thrown, and flags read before it keep their new values.
               While rdr.MoveToNextAttribute()
                    a = rdr.LocalName
                    If a = "qs_asseg_at" Then
                         m_qs_asseg_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_gener_at" Then
                         m_qs_gener_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_kulha_at" Then
                         m_qs_kulha_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_meyer_at" Then
                         m_qs_meyer_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_debee_at" Then
                         m_qs_debee_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_reese_at" Then
                         m_qs_reese_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_reone_at" Then
                         m_qs_reone_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_meard_at" Then
                         m_qs_meard_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_malfa_at" Then
                         m_qs_malfa_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_mbeta_at" Then
                         m_qs_mbeta_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_busdo_at" Then
                         m_qs_busdo_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_asgit_at" Then
                         m_qs_asgit_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_rocci_at" Then
                         m_qs_rocci_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    ElseIf a = "qs_avvit_at" Then
                         m_qs_avvit_at = Xml.XmlConvert.ToBoolean(rdr.Value)
                    End If
               End While
               ' Moves the reader past this element, so the parent's decoding loop continues from
               ' the node that follows it.
               rdr.Skip()
          End Sub
          ' Nome dell'elemento
          '     ns_prefix: prefisso del namespace
          Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
               ' With a prefix the name comes back as prefix:name. Nothing or an empty prefix
               ' gives the bare name, which is the local name that ConvertiDaXml checks.
               If String.IsNullOrEmpty(ns_prefix) Then
                    Return "GeoPaloInsMetQs_MetAttivi"
               Else
                    Return ns_prefix & ":GeoPaloInsMetQs_MetAttivi"
               End If
          End Function
#End Region
     End Class
     ' Questa classe fornisce la gestione dei coefficienti dei metodi
     <System.Serializable()> Public NotInheritable Class MetCoefficienti
          Implements System.ICloneable, IXmlConvertibile
#Region "Dati Locali"
          ''' <summary>
          ''' Holds one weight per method, in the same order as the MetAttivi flags. Only
          ''' CalcolaQsMediaPesata reads them, dividing by the sum of the active methods' weights.
          ''' </summary>
          Private m_qs_asseg_co As Double
          Private m_qs_gener_co As Double
          Private m_qs_kulha_co As Double
          Private m_qs_meyer_co As Double
          Private m_qs_debee_co As Double
          Private m_qs_reese_co As Double
          Private m_qs_reone_co As Double
          Private m_qs_meard_co As Double
          Private m_qs_malfa_co As Double
          Private m_qs_mbeta_co As Double
          Private m_qs_busdo_co As Double
          Private m_qs_asgit_co As Double
          Private m_qs_rocci_co As Double
          Private m_qs_avvit_co As Double
#End Region
          ' Procedura di Inizializzazione della classe
          Public Sub New()
               ' Every weight starts at 1, so a weighted mean equals the plain mean until weights
               ' are changed. Example: results 100 and 200, both weighted 1, give (100 + 200) / 2
               ' = 150.
               m_qs_asseg_co = 1
               m_qs_gener_co = 1
               m_qs_kulha_co = 1
               m_qs_meyer_co = 1
               m_qs_debee_co = 1
               m_qs_reese_co = 1
               m_qs_reone_co = 1
               m_qs_meard_co = 1
               m_qs_malfa_co = 1
               m_qs_mbeta_co = 1
               m_qs_busdo_co = 1
               m_qs_asgit_co = 1
               m_qs_rocci_co = 1
               m_qs_avvit_co = 1
          End Sub
          ' Procedura di Inizializzazione della classe
          Public Sub New(ByVal m As MetCoefficienti)
               ' Copies every weight from m. The fields of m are read directly, so m must be an
               ' existing instance.
               m_qs_asseg_co = m.m_qs_asseg_co
               m_qs_gener_co = m.m_qs_gener_co
               m_qs_kulha_co = m.m_qs_kulha_co
               m_qs_meyer_co = m.m_qs_meyer_co
               m_qs_debee_co = m.m_qs_debee_co
               m_qs_reese_co = m.m_qs_reese_co
               m_qs_reone_co = m.m_qs_reone_co
               m_qs_meard_co = m.m_qs_meard_co
               m_qs_malfa_co = m.m_qs_malfa_co
               m_qs_mbeta_co = m.m_qs_mbeta_co
               m_qs_busdo_co = m.m_qs_busdo_co
               m_qs_asgit_co = m.m_qs_asgit_co
               m_qs_rocci_co = m.m_qs_rocci_co
               m_qs_avvit_co = m.m_qs_avvit_co
          End Sub
#Region "Proprieta"
          ' Conversione pubblica per le proprieta private
          Public Property MetAssegnatoCoef() As Double
               Get
                    Return m_qs_asseg_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_asseg_co = Value
               End Set
          End Property
          Public Property MetGeneraleCoef() As Double
               Get
                    Return m_qs_gener_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_gener_co = Value
               End Set
          End Property
          Public Property MetKulhavyCoef() As Double
               Get
                    Return m_qs_kulha_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_kulha_co = Value
               End Set
          End Property
          Public Property MetMeyerhofCoef() As Double
               Get
                    Return m_qs_meyer_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_meyer_co = Value
               End Set
          End Property
          Public Property MetDeBeerCoef() As Double
               Get
                    Return m_qs_debee_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_debee_co = Value
               End Set
          End Property
          Public Property MetReeseCoef() As Double
               Get
                    Return m_qs_reese_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_reese_co = Value
               End Set
          End Property
          Public Property MetReeseONeillCoef() As Double
               Get
                    Return m_qs_reone_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_reone_co = Value
               End Set
          End Property
          Public Property MetMeardiCoef() As Double
               Get
                    Return m_qs_meard_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_meard_co = Value
               End Set
          End Property
          Public Property MetAlfaCoef() As Double
               Get
                    Return m_qs_malfa_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_malfa_co = Value
               End Set
          End Property
          Public Property MetBetaCoef() As Double
               Get
                    Return m_qs_mbeta_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_mbeta_co = Value
               End Set
          End Property
          Public Property MetBustamanteDoixCoef() As Double
               Get
                    Return m_qs_busdo_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_busdo_co = Value
               End Set
          End Property
          Public Property MetAgiCoef() As Double
               Get
                    Return m_qs_asgit_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_asgit_co = Value
               End Set
          End Property
          Public Property MetRocciaCoef() As Double
               Get
                    Return m_qs_rocci_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_rocci_co = Value
               End Set
          End Property
          Public Property MetAvvitatoCoef() As Double
               Get
                    Return m_qs_avvit_co
               End Get
               Set(ByVal Value As Double)
                    m_qs_avvit_co = Value
               End Set
          End Property
#End Region
#Region "Assegnazione"
          ' Coefficiente del metodo
          Overloads Function Coefficiente(ByVal m As Geo.MCalPaloQs) As Double
               ' Unmatched values such as Disattiva return 0. Summed into a weight total, such a
               ' value adds nothing and gives its method no influence.
               Select Case m
                    Case Geo.MCalPaloQs.Assegnato
                         Return m_qs_asseg_co
                    Case Geo.MCalPaloQs.Generale
                         Return m_qs_gener_co
                    Case Geo.MCalPaloQs.Kulhavy
                         Return m_qs_kulha_co
                    Case Geo.MCalPaloQs.Meyerhof
                         Return m_qs_meyer_co
                    Case Geo.MCalPaloQs.DeBeer
                         Return m_qs_debee_co
                    Case Geo.MCalPaloQs.Reese
                         Return m_qs_reese_co
                    Case Geo.MCalPaloQs.ReeseONeill
                         Return m_qs_reone_co
                    Case Geo.MCalPaloQs.Meardi
                         Return m_qs_meard_co
                    Case Geo.MCalPaloQs.MetodoAlfa
                         Return m_qs_malfa_co
                    Case Geo.MCalPaloQs.MetodoBeta
                         Return m_qs_mbeta_co
                    Case Geo.MCalPaloQs.BustamanteDoix
                         Return m_qs_busdo_co
                    Case Geo.MCalPaloQs.AGI
                         Return m_qs_asgit_co
                    Case Geo.MCalPaloQs.Roccia
                         Return m_qs_rocci_co
                    Case Geo.MCalPaloQs.Avvitato
                         Return m_qs_avvit_co
                    Case Else
                         Return 0
               End Select
          End Function
          ' Assegna il coefficiente del metodo
          Sub Assegna(ByVal m As Geo.MCalPaloQs, ByVal co As Double)
               ' An enum value with no case is ignored, and no weight changes.
               Select Case m
                    Case Geo.MCalPaloQs.Assegnato
                         m_qs_asseg_co = co
                    Case Geo.MCalPaloQs.Generale
                         m_qs_gener_co = co
                    Case Geo.MCalPaloQs.Kulhavy
                         m_qs_kulha_co = co
                    Case Geo.MCalPaloQs.Meyerhof
                         m_qs_meyer_co = co
                    Case Geo.MCalPaloQs.DeBeer
                         m_qs_debee_co = co
                    Case Geo.MCalPaloQs.Reese
                         m_qs_reese_co = co
                    Case Geo.MCalPaloQs.ReeseONeill
                         m_qs_reone_co = co
                    Case Geo.MCalPaloQs.Meardi
                         m_qs_meard_co = co
                    Case Geo.MCalPaloQs.MetodoAlfa
                         m_qs_malfa_co = co
                    Case Geo.MCalPaloQs.MetodoBeta
                         m_qs_mbeta_co = co
                    Case Geo.MCalPaloQs.BustamanteDoix
                         m_qs_busdo_co = co
                    Case Geo.MCalPaloQs.AGI
                         m_qs_asgit_co = co
                    Case Geo.MCalPaloQs.Roccia
                         m_qs_rocci_co = co
                    Case Geo.MCalPaloQs.Avvitato
                         m_qs_avvit_co = co
               End Select
          End Sub
          ' Assegna tutti i metodi
          Sub AssegnaTutti(ByVal co As Double)
               ' Imposta calls this with 1 to bring all weights back to neutral before it chooses
               ' methods.
               m_qs_asseg_co = co
               m_qs_gener_co = co
               m_qs_kulha_co = co
               m_qs_meyer_co = co
               m_qs_debee_co = co
               m_qs_reese_co = co
               m_qs_reone_co = co
               m_qs_meard_co = co
               m_qs_malfa_co = co
               m_qs_mbeta_co = co
               m_qs_busdo_co = co
               m_qs_asgit_co = co
               m_qs_rocci_co = co
               m_qs_avvit_co = co
          End Sub
#End Region
#Region "ICloneable"
          ' Implementazione esplicita di ICloneable
          Private Function IClonable_Clone() As Object Implements System.ICloneable.Clone
               Return Me.Clone()
          End Function
          ' Clonazione pubblica dell'oggetto
          Public Shadows Function Clone() As MetCoefficienti
               Return New MetCoefficienti(Me)
          End Function
#End Region
#Region "Overrides"
          ' Override della funzione che determina l'uguaglianza tra due oggetti
          Public Overrides Function Equals(ByVal obj As Object) As Boolean
               ' Weights are compared with exact Double equality. Coefficients that differ only by
               ' rounding make the two objects unequal.
               If obj Is Nothing Then Return False
               Dim m As MetCoefficienti
               If Not TypeOf obj Is MetCoefficienti Then Return False
               m = CType(obj, MetCoefficienti)
               If m_qs_asseg_co <> m.m_qs_asseg_co Then Return False
               If m_qs_gener_co <> m.m_qs_gener_co Then Return False
               If m_qs_kulha_co <> m.m_qs_kulha_co Then Return False
               If m_qs_meyer_co <> m.m_qs_meyer_co Then Return False
               If m_qs_debee_co <> m.m_qs_debee_co Then Return False
               If m_qs_reese_co <> m.m_qs_reese_co Then Return False
               If m_qs_reone_co <> m.m_qs_reone_co Then Return False
               If m_qs_meard_co <> m.m_qs_meard_co Then Return False
               If m_qs_malfa_co <> m.m_qs_malfa_co Then Return False
               If m_qs_mbeta_co <> m.m_qs_mbeta_co Then Return False
               If m_qs_busdo_co <> m.m_qs_busdo_co Then Return False
               If m_qs_asgit_co <> m.m_qs_asgit_co Then Return False
               If m_qs_rocci_co <> m.m_qs_rocci_co Then Return False
               If m_qs_avvit_co <> m.m_qs_avvit_co Then Return False
               Return True
          End Function
          ' Overload degli operatori di uguaglianza/diversita
          Public Overloads Shared Operator =(ByVal a As MetCoefficienti, ByVal b As MetCoefficienti) As Boolean
               ' A Nothing left operand equals only a Nothing right operand. Otherwise the
               ' comparison is delegated to Equals, which returns False for a Nothing right
               ' operand.
               If a Is Nothing Then Return b Is Nothing
               Return a.Equals(b)
          End Operator
          Public Overloads Shared Operator <>(ByVal a As MetCoefficienti, ByVal b As MetCoefficienti) As Boolean
               Return Not (a = b)
          End Operator
#End Region
#Region "IXmlConvertibile"
          ' Conversione in XML
          ' Parametri:
          '     wrt:      XmlWriter da utilizzare
          '     ns_uri:   namespace per gli elementi
          Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
               ' Writes a single element with no children: versione first, which the reader
               ' requires, then one attribute per weight.
               wrt.WriteStartElement("GeoPaloInsMetQs_MetCoefficienti", ns_uri)
               wrt.WriteAttributeString("versione", ns_uri, "1.0")
               ' XmlConvert.ToString writes culture-invariant numeric text, so the decimal
               ' separator stays a period whatever the system locale is.
               wrt.WriteAttributeString("qs_asseg_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_asseg_co))
               wrt.WriteAttributeString("qs_gener_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_gener_co))
               wrt.WriteAttributeString("qs_kulha_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_kulha_co))
               wrt.WriteAttributeString("qs_meyer_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_meyer_co))
               wrt.WriteAttributeString("qs_debee_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_debee_co))
               wrt.WriteAttributeString("qs_reese_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_reese_co))
               wrt.WriteAttributeString("qs_reone_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_reone_co))
               wrt.WriteAttributeString("qs_meard_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_meard_co))
               wrt.WriteAttributeString("qs_malfa_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_malfa_co))
               wrt.WriteAttributeString("qs_mbeta_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_mbeta_co))
               wrt.WriteAttributeString("qs_busdo_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_busdo_co))
               wrt.WriteAttributeString("qs_asgit_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_asgit_co))
               wrt.WriteAttributeString("qs_rocci_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_rocci_co))
               wrt.WriteAttributeString("qs_avvit_co", ns_uri, System.Xml.XmlConvert.ToString(m_qs_avvit_co))
               wrt.WriteEndElement()
          End Sub
          ' Decodifica da XML
          ' Parametri:
          '     rdr:      XmlReader da utilizzare
          '     ns_uri:   namespace degli elementi
          Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
               Dim a As String
               ' Riconosce l'elemento
               If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloInsMetQs_MetCoefficienti" Then
                    Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetQs_MetCoefficienti", rdr.LocalName)
               End If
               ' Decodifica gli attributi
               If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then
                    Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetQs_MetCoefficienti", "versione")
               End If
               ' Only version 1.0 is accepted. Any other value throws before any weight is
               ' changed.
               If rdr.Value <> "1.0" Then
                    Throw New ErrXmlConvVersioneException("GeoPaloInsMetQs_MetCoefficienti", rdr.Value)
               End If
               ' The Avvitato weight is set back to the neutral 1 before reading, so data lacking
               ' its attribute gets a neutral weight. Other weights keep their current values when
               ' their attribute is absent.
               m_qs_avvit_co = 1
               While rdr.MoveToNextAttribute()
                    a = rdr.LocalName
                    If a = "qs_asseg_co" Then
                         m_qs_asseg_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_gener_co" Then
                         m_qs_gener_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_kulha_co" Then
                         m_qs_kulha_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_meyer_co" Then
                         m_qs_meyer_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_debee_co" Then
                         m_qs_debee_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_reese_co" Then
                         m_qs_reese_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_reone_co" Then
                         m_qs_reone_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_meard_co" Then
                         m_qs_meard_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_malfa_co" Then
                         m_qs_malfa_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_mbeta_co" Then
                         m_qs_mbeta_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_busdo_co" Then
                         m_qs_busdo_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_asgit_co" Then
                         m_qs_asgit_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_rocci_co" Then
                         m_qs_rocci_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    ElseIf a = "qs_avvit_co" Then
                         m_qs_avvit_co = Xml.XmlConvert.ToDouble(rdr.Value)
                    End If
               End While
               ' Moves the reader past this element so the parent resumes at the next node.
               rdr.Skip()
          End Sub
          ' Nome dell'elemento
          '     ns_prefix: prefisso del namespace
          Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
               If String.IsNullOrEmpty(ns_prefix) Then
                    Return "GeoPaloInsMetQs_MetCoefficienti"
               Else
                    Return ns_prefix & ":GeoPaloInsMetQs_MetCoefficienti"
               End If
          End Function
#End Region
     End Class
     ' Questa classe fornisce la gestione delle curve di trasferimento
     <System.Serializable()> Public NotInheritable Class CurveTrasferimento
          Implements System.ICloneable, IXmlConvertibile
#Region "Dati Locali"
          ''' <summary>
          ''' Holds fifteen curves in three groups, Non, Coe and Roc, of five each. Suffixes 0 to 4
          ''' stand for Infisso, Trivellato, ElicaContinua, Micropalo and Avvitato, in that order.
          ''' DatiCurvaTrasferimento chooses the group from the layer's soil and the member from the
          ''' pile execution type.
          ''' </summary>
          Private m_ct_non0 As GeoPaloCurvaTrasf
          Private m_ct_non1 As GeoPaloCurvaTrasf
          Private m_ct_non2 As GeoPaloCurvaTrasf
          Private m_ct_non3 As GeoPaloCurvaTrasf
          Private m_ct_non4 As GeoPaloCurvaTrasf
          Private m_ct_coe0 As GeoPaloCurvaTrasf
          Private m_ct_coe1 As GeoPaloCurvaTrasf
          Private m_ct_coe2 As GeoPaloCurvaTrasf
          Private m_ct_coe3 As GeoPaloCurvaTrasf
          Private m_ct_coe4 As GeoPaloCurvaTrasf
          Private m_ct_roc0 As GeoPaloCurvaTrasf
          Private m_ct_roc1 As GeoPaloCurvaTrasf
          Private m_ct_roc2 As GeoPaloCurvaTrasf
          Private m_ct_roc3 As GeoPaloCurvaTrasf
          Private m_ct_roc4 As GeoPaloCurvaTrasf
#End Region
          ' Procedura di Inizializzazione della classe
          Public Sub New()
               ' Each curve is created empty and then set up by its group's ImpostaQs call (Non,
               ' Coe or Roc) with the matching execution type, so the five curves in a group start
               ' from different settings.
               m_ct_non0 = New GeoPaloCurvaTrasf()
               m_ct_non0.ImpostaQsNon(Geo.ModEsecPalo.Infisso)
               m_ct_non1 = New GeoPaloCurvaTrasf()
               m_ct_non1.ImpostaQsNon(Geo.ModEsecPalo.Trivellato)
               m_ct_non2 = New GeoPaloCurvaTrasf()
               m_ct_non2.ImpostaQsNon(Geo.ModEsecPalo.ElicaContinua)
               m_ct_non3 = New GeoPaloCurvaTrasf()
               m_ct_non3.ImpostaQsNon(Geo.ModEsecPalo.Micropalo)
               m_ct_non4 = New GeoPaloCurvaTrasf()
               m_ct_non4.ImpostaQsNon(Geo.ModEsecPalo.Avvitato)
               m_ct_coe0 = New GeoPaloCurvaTrasf()
               m_ct_coe0.ImpostaQsCoe(Geo.ModEsecPalo.Infisso)
               m_ct_coe1 = New GeoPaloCurvaTrasf()
               m_ct_coe1.ImpostaQsCoe(Geo.ModEsecPalo.Trivellato)
               m_ct_coe2 = New GeoPaloCurvaTrasf()
               m_ct_coe2.ImpostaQsCoe(Geo.ModEsecPalo.ElicaContinua)
               m_ct_coe3 = New GeoPaloCurvaTrasf()
               m_ct_coe3.ImpostaQsCoe(Geo.ModEsecPalo.Micropalo)
               m_ct_coe4 = New GeoPaloCurvaTrasf()
               m_ct_coe4.ImpostaQsCoe(Geo.ModEsecPalo.Avvitato)
               m_ct_roc0 = New GeoPaloCurvaTrasf()
               m_ct_roc0.ImpostaQsRoc(Geo.ModEsecPalo.Infisso)
               m_ct_roc1 = New GeoPaloCurvaTrasf()
               m_ct_roc1.ImpostaQsRoc(Geo.ModEsecPalo.Trivellato)
               m_ct_roc2 = New GeoPaloCurvaTrasf()
               m_ct_roc2.ImpostaQsRoc(Geo.ModEsecPalo.ElicaContinua)
               m_ct_roc3 = New GeoPaloCurvaTrasf()
               m_ct_roc3.ImpostaQsRoc(Geo.ModEsecPalo.Micropalo)
               m_ct_roc4 = New GeoPaloCurvaTrasf()
               m_ct_roc4.ImpostaQsRoc(Geo.ModEsecPalo.Avvitato)
          End Sub
          ' Procedura di Inizializzazione della classe
          Public Sub New(ByVal m As CurveTrasferimento)
               ' Each curve is rebuilt through the GeoPaloCurvaTrasf constructor that takes the
               ' source curve, instead of sharing the source's references. The fields of m are
               ' read directly, so m must be an existing instance.
               m_ct_non0 = New GeoPaloCurvaTrasf(m.m_ct_non0)
               m_ct_non1 = New GeoPaloCurvaTrasf(m.m_ct_non1)
               m_ct_non2 = New GeoPaloCurvaTrasf(m.m_ct_non2)
               m_ct_non3 = New GeoPaloCurvaTrasf(m.m_ct_non3)
               m_ct_non4 = New GeoPaloCurvaTrasf(m.m_ct_non4)
               m_ct_coe0 = New GeoPaloCurvaTrasf(m.m_ct_coe0)
               m_ct_coe1 = New GeoPaloCurvaTrasf(m.m_ct_coe1)
               m_ct_coe2 = New GeoPaloCurvaTrasf(m.m_ct_coe2)
               m_ct_coe3 = New GeoPaloCurvaTrasf(m.m_ct_coe3)
               m_ct_coe4 = New GeoPaloCurvaTrasf(m.m_ct_coe4)
               m_ct_roc0 = New GeoPaloCurvaTrasf(m.m_ct_roc0)
               m_ct_roc1 = New GeoPaloCurvaTrasf(m.m_ct_roc1)
               m_ct_roc2 = New GeoPaloCurvaTrasf(m.m_ct_roc2)
               m_ct_roc3 = New GeoPaloCurvaTrasf(m.m_ct_roc3)
               m_ct_roc4 = New GeoPaloCurvaTrasf(m.m_ct_roc4)
          End Sub
#Region "Proprieta"
          ' Conversione pubblica per le proprieta private
          Public Property CurvaNonInf() As GeoPaloCurvaTrasf
               Get
                    ' Getters hand out the stored curve object itself, so changes a caller makes
                    ' to it act on this instance. Setters store the given reference as it is.
                    Return m_ct_non0
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_non0 = Value
               End Set
          End Property
          Public Property CurvaNonTri() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_non1
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_non1 = Value
               End Set
          End Property
          Public Property CurvaNonEli() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_non2
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_non2 = Value
               End Set
          End Property
          Public Property CurvaNonMic() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_non3
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_non3 = Value
               End Set
          End Property
          Public Property CurvaNonAvv() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_non4
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_non4 = Value
               End Set
          End Property
          Public Property CurvaCoeInf() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_coe0
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_coe0 = Value
               End Set
          End Property
          Public Property CurvaCoeTri() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_coe1
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_coe1 = Value
               End Set
          End Property
          Public Property CurvaCoeEli() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_coe2
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_coe2 = Value
               End Set
          End Property
          Public Property CurvaCoeMic() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_coe3
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_coe3 = Value
               End Set
          End Property
          Public Property CurvaCoeAvv() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_coe4
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_coe4 = Value
               End Set
          End Property
          Public Property CurvaRocInf() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_roc0
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_roc0 = Value
               End Set
          End Property
          Public Property CurvaRocTri() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_roc1
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_roc1 = Value
               End Set
          End Property
          Public Property CurvaRocEli() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_roc2
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_roc2 = Value
               End Set
          End Property
          Public Property CurvaRocMic() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_roc3
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_roc3 = Value
               End Set
          End Property
          Public Property CurvaRocAvv() As GeoPaloCurvaTrasf
               Get
                    Return m_ct_roc4
               End Get
               Set(ByVal Value As GeoPaloCurvaTrasf)
                    m_ct_roc4 = Value
               End Set
          End Property
#End Region
#Region "Assegnazione"
          ' Curve di Attrito Laterale
          Function CurvaNon(ByVal tp As Geo.ModEsecPalo) As GeoPaloCurvaTrasf
               ' Returns the Non curve for the execution type. Types outside the five handled give
               ' Nothing.
               Select Case tp
                    Case Geo.ModEsecPalo.Infisso
                         Return m_ct_non0
                    Case Geo.ModEsecPalo.Trivellato
                         Return m_ct_non1
                    Case Geo.ModEsecPalo.ElicaContinua
                         Return m_ct_non2
                    Case Geo.ModEsecPalo.Micropalo
                         Return m_ct_non3
                    Case Geo.ModEsecPalo.Avvitato
                         Return m_ct_non4
                    Case Else
                         Return Nothing
               End Select
          End Function
          ''' <summary>
          ''' Stores the reference as given, without copying it. An execution type with no case
          ''' leaves all curves unchanged.
          ''' </summary>
          Sub AssegnaCurvaNon(ByVal tp As Geo.ModEsecPalo, ByVal ct As GeoPaloCurvaTrasf)
               Select Case tp
                    Case Geo.ModEsecPalo.Infisso
                         m_ct_non0 = ct
                    Case Geo.ModEsecPalo.Trivellato
                         m_ct_non1 = ct
                    Case Geo.ModEsecPalo.ElicaContinua
                         m_ct_non2 = ct
                    Case Geo.ModEsecPalo.Micropalo
                         m_ct_non3 = ct
                    Case Geo.ModEsecPalo.Avvitato
                         m_ct_non4 = ct
               End Select
          End Sub
          ' Curve di Aderenza Laterale
          Function CurvaCoe(ByVal tp As Geo.ModEsecPalo) As GeoPaloCurvaTrasf
               ' Returns the Coe curve for the execution type, or Nothing for unhandled types.
               Select Case tp
                    Case Geo.ModEsecPalo.Infisso
                         Return m_ct_coe0
                    Case Geo.ModEsecPalo.Trivellato
                         Return m_ct_coe1
                    Case Geo.ModEsecPalo.ElicaContinua
                         Return m_ct_coe2
                    Case Geo.ModEsecPalo.Micropalo
                         Return m_ct_coe3
                    Case Geo.ModEsecPalo.Avvitato
                         Return m_ct_coe4
                    Case Else
                         Return Nothing
               End Select
          End Function
          ''' <summary>
          ''' Stores the reference as given. Unhandled execution types change nothing.
          ''' </summary>
          Sub AssegnaCurvaCoe(ByVal tp As Geo.ModEsecPalo, ByVal ct As GeoPaloCurvaTrasf)
               Select Case tp
                    Case Geo.ModEsecPalo.Infisso
                         m_ct_coe0 = ct
                    Case Geo.ModEsecPalo.Trivellato
                         m_ct_coe1 = ct
                    Case Geo.ModEsecPalo.ElicaContinua
                         m_ct_coe2 = ct
                    Case Geo.ModEsecPalo.Micropalo
                         m_ct_coe3 = ct
                    Case Geo.ModEsecPalo.Avvitato
                         m_ct_coe4 = ct
               End Select
          End Sub
          ' Curve di Roccia
          Function CurvaRoc(ByVal tp As Geo.ModEsecPalo) As GeoPaloCurvaTrasf
               ' Returns the Roc curve for the execution type, or Nothing for unhandled types.
               Select Case tp
                    Case Geo.ModEsecPalo.Infisso
                         Return m_ct_roc0
                    Case Geo.ModEsecPalo.Trivellato
                         Return m_ct_roc1
                    Case Geo.ModEsecPalo.ElicaContinua
                         Return m_ct_roc2
                    Case Geo.ModEsecPalo.Micropalo
                         Return m_ct_roc3
                    Case Geo.ModEsecPalo.Avvitato
                         Return m_ct_roc4
                    Case Else
                         Return Nothing
               End Select
          End Function
          ''' <summary>
          ''' Stores the reference as given. Unhandled execution types change nothing.
          ''' </summary>
          Sub AssegnaCurvaRoc(ByVal tp As Geo.ModEsecPalo, ByVal ct As GeoPaloCurvaTrasf)
               Select Case tp
                    Case Geo.ModEsecPalo.Infisso
                         m_ct_roc0 = ct
                    Case Geo.ModEsecPalo.Trivellato
                         m_ct_roc1 = ct
                    Case Geo.ModEsecPalo.ElicaContinua
                         m_ct_roc2 = ct
                    Case Geo.ModEsecPalo.Micropalo
                         m_ct_roc3 = ct
                    Case Geo.ModEsecPalo.Avvitato
                         m_ct_roc4 = ct
               End Select
          End Sub
#End Region
#Region "ICloneable"
          ' Implementazione esplicita di ICloneable
          Private Function IClonable_Clone() As Object Implements System.ICloneable.Clone
               Return Me.Clone()
          End Function
          ' Clonazione pubblica dell'oggetto
          Public Shadows Function Clone() As CurveTrasferimento
               Return New CurveTrasferimento(Me)
          End Function
#End Region
#Region "Overrides"
          ' Override della funzione che determina l'uguaglianza tra due oggetti
          Public Overrides Function Equals(ByVal obj As Object) As Boolean
               ' Object.Equals treats two Nothing curves as equal and one Nothing curve as
               ' unequal. It defers to the curve's own Equals only when both curves exist.
               If obj Is Nothing Then Return False
               Dim m As CurveTrasferimento
               If Not TypeOf obj Is CurveTrasferimento Then Return False
               m = CType(obj, CurveTrasferimento)
               If Not Object.Equals(m_ct_non0, m.m_ct_non0) Then Return False
               If Not Object.Equals(m_ct_non1, m.m_ct_non1) Then Return False
               If Not Object.Equals(m_ct_non2, m.m_ct_non2) Then Return False
               If Not Object.Equals(m_ct_non3, m.m_ct_non3) Then Return False
               If Not Object.Equals(m_ct_non4, m.m_ct_non4) Then Return False
               If Not Object.Equals(m_ct_coe0, m.m_ct_coe0) Then Return False
               If Not Object.Equals(m_ct_coe1, m.m_ct_coe1) Then Return False
               If Not Object.Equals(m_ct_coe2, m.m_ct_coe2) Then Return False
               If Not Object.Equals(m_ct_coe3, m.m_ct_coe3) Then Return False
               If Not Object.Equals(m_ct_coe4, m.m_ct_coe4) Then Return False
               If Not Object.Equals(m_ct_roc0, m.m_ct_roc0) Then Return False
               If Not Object.Equals(m_ct_roc1, m.m_ct_roc1) Then Return False
               If Not Object.Equals(m_ct_roc2, m.m_ct_roc2) Then Return False
               If Not Object.Equals(m_ct_roc3, m.m_ct_roc3) Then Return False
               If Not Object.Equals(m_ct_roc4, m.m_ct_roc4) Then Return False
               Return True
          End Function
          ' Overload degli operatori di uguaglianza/diversita
          Public Overloads Shared Operator =(ByVal a As CurveTrasferimento, ByVal b As CurveTrasferimento) As Boolean
               If a Is Nothing Then Return b Is Nothing
               Return a.Equals(b)
          End Operator
          Public Overloads Shared Operator <>(ByVal a As CurveTrasferimento, ByVal b As CurveTrasferimento) As Boolean
               Return Not (a = b)
          End Operator
#End Region
#Region "IXmlConvertibile"
          ' Conversione in XML
          ' Parametri:
          '     wrt:      XmlWriter da utilizzare
          '     ns_uri:   namespace per gli elementi
          Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
               ' Writes version 2.0 with the fifteen curves as child elements in fixed group
               ' order, Non then Coe then Roc, each from Infisso to Avvitato. The reader matches
               ' the children by position, not by name.
               wrt.WriteStartElement("GeoPaloInsMetQs_CurveTrasferimento", ns_uri)
               wrt.WriteAttributeString("versione", ns_uri, "2.0")
               m_ct_non0.ConvertiInXml(wrt, ns_uri)
               m_ct_non1.ConvertiInXml(wrt, ns_uri)
               m_ct_non2.ConvertiInXml(wrt, ns_uri)
               m_ct_non3.ConvertiInXml(wrt, ns_uri)
               m_ct_non4.ConvertiInXml(wrt, ns_uri)
               m_ct_coe0.ConvertiInXml(wrt, ns_uri)
               m_ct_coe1.ConvertiInXml(wrt, ns_uri)
               m_ct_coe2.ConvertiInXml(wrt, ns_uri)
               m_ct_coe3.ConvertiInXml(wrt, ns_uri)
               m_ct_coe4.ConvertiInXml(wrt, ns_uri)
               m_ct_roc0.ConvertiInXml(wrt, ns_uri)
               m_ct_roc1.ConvertiInXml(wrt, ns_uri)
               m_ct_roc2.ConvertiInXml(wrt, ns_uri)
               m_ct_roc3.ConvertiInXml(wrt, ns_uri)
               m_ct_roc4.ConvertiInXml(wrt, ns_uri)
               wrt.WriteEndElement()
          End Sub
          ' Decodifica da XML
          ' Parametri:
          '     rdr:      XmlReader da utilizzare
          '     ns_uri:   namespace degli elementi
          Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
               ' d0 holds the depth of this element. Any node at that depth or shallower marks the
               ' end of its children.
               Dim d0 As Integer
               ' Riconosce l'elemento
               If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloInsMetQs_CurveTrasferimento" Then
                    Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetQs_CurveTrasferimento", rdr.LocalName)
               End If
               ' Decodifica gli attributi
               If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then
                    Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetQs_CurveTrasferimento", "versione")
               End If
               ' Accepts 1.0 and 2.0. Version 1.0 data has only four curves per group and lacks
               ' the Avvitato one, which is handled by the v >= 2 branches below.
               If rdr.Value <> "1.0" AndAlso rdr.Value <> "2.0" Then
                    Throw New ErrXmlConvVersioneException("GeoPaloInsMetQs_CurveTrasferimento", rdr.Value)
               End If
               ' The version text is parsed as a number for the v >= 2 tests. The two accepted
               ' strings give 1 and 2.
               Dim v As Double = Xml.XmlConvert.ToDouble(rdr.Value)
               ' Moves back from the attribute to the element, so Depth and Read refer to the
               ' element itself and not to versione.
               rdr.MoveToElement()
               d0 = rdr.Depth
               ' If the element has no children, this first Read already lands at depth d0 or
               ' shallower, and decoding returns with every curve unchanged.
               rdr.Read()
               ' Decodifica gli elementi figli
               If rdr.Depth <= d0 Then Exit Sub
               ' Skips whitespace, comments and other non-element nodes to reach the next child.
               ' Reaching depth d0 means the element closed early, so this curve and all later
               ' ones keep their current values.
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               ' Each curve's reader starts on its own start tag. The following skip loop then
               ' looks for the next child from wherever that reader stops.
               m_ct_non0.ConvertiDaXml(rdr, ns_uri)
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct_non1.ConvertiDaXml(rdr, ns_uri)
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct_non2.ConvertiDaXml(rdr, ns_uri)
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct_non3.ConvertiDaXml(rdr, ns_uri)
               ' The fifth Non child, for Avvitato, is present only from version 2.0 on.
               If v >= 2 Then
                    Do While rdr.NodeType <> Xml.XmlNodeType.Element
                         rdr.Read()
                         If rdr.Depth <= d0 Then Exit Sub
                    Loop
                    m_ct_non4.ConvertiDaXml(rdr, ns_uri)
               Else
                    ' For 1.0 data the Avvitato curve is copied from the Infisso curve just read.
                    ' It is a separate object, so later edits to either curve do not affect the
                    ' other.
                    m_ct_non4 = New GeoPaloCurvaTrasf(m_ct_non0)
               End If
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct_coe0.ConvertiDaXml(rdr, ns_uri)
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct_coe1.ConvertiDaXml(rdr, ns_uri)
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct_coe2.ConvertiDaXml(rdr, ns_uri)
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct_coe3.ConvertiDaXml(rdr, ns_uri)
               ' The Coe group follows the same rule: the Avvitato child is read only for version
               ' 2.0.
               If v >= 2 Then
                    Do While rdr.NodeType <> Xml.XmlNodeType.Element
                         rdr.Read()
                         If rdr.Depth <= d0 Then Exit Sub
                    Loop
                    m_ct_coe4.ConvertiDaXml(rdr, ns_uri)
               Else
                    ' For 1.0 data the Coe Avvitato curve starts as a separate copy of the Coe
                    ' Infisso curve.
                    m_ct_coe4 = New GeoPaloCurvaTrasf(m_ct_coe0)
               End If
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct_roc0.ConvertiDaXml(rdr, ns_uri)
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct_roc1.ConvertiDaXml(rdr, ns_uri)
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct_roc2.ConvertiDaXml(rdr, ns_uri)
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct_roc3.ConvertiDaXml(rdr, ns_uri)
               ' The Roc group follows the same rule: the Avvitato child is read only for version
               ' 2.0.
               If v >= 2 Then
                    Do While rdr.NodeType <> Xml.XmlNodeType.Element
                         rdr.Read()
                         If rdr.Depth <= d0 Then Exit Sub
                    Loop
                    m_ct_roc4.ConvertiDaXml(rdr, ns_uri)
               Else
                    ' For 1.0 data the Roc Avvitato curve starts as a separate copy of the Roc
                    ' Infisso curve.
                    m_ct_roc4 = New GeoPaloCurvaTrasf(m_ct_roc0)
               End If
               ' Reached only after all expected children were read. XmlConv.XmlEsciDaElemento
               ' receives the element's depth d0 to finish with this element.
               XmlConv.XmlEsciDaElemento(rdr, d0)
          End Sub
          ' Nome dell'elemento
          '     ns_prefix: prefisso del namespace
          Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
               If String.IsNullOrEmpty(ns_prefix) Then
                    Return "GeoPaloInsMetQs_CurveTrasferimento"
               Else
                    Return ns_prefix & ":GeoPaloInsMetQs_CurveTrasferimento"
               End If
          End Function
#End Region
     End Class
#End Region
#Region "Dati Locali"
     ''' <summary>
     ''' This merge rule applies only when two or more methods are active. With one active method,
     ''' that method's result is used directly, and with none the capacity is zero.
     ''' </summary>
     Private m_mc As MetCalPortata                   ' Metodo di calcolo della portata laterale
     ''' <summary>
     ''' Activation flags and weights are kept in these two nested objects. The per-method Attivo
     ''' and Coef properties below forward to them instead of holding their own state.
     ''' </summary>
     Private m_mat As MetAttivi                      ' Metodi attivi
     Private m_mco As MetCoefficienti                ' Coefficienti di ciascun metodo
     ''' <summary>
     ''' Each method's data object is kept whether the method is active or not, so switching a
     ''' method off and on again keeps its inputs. DatiMetodoQs maps each enum value to one of these
     ''' fields.
     ''' </summary>
     Private m_qs_asseg As GeoPaloMetQsAssegnato     ' Metodo Assegnato
     Private m_qs_gener As GeoPaloMetQsGenerale      ' Metodo Generale
     Private m_qs_kulha As GeoPaloMetQsKulhavy       ' Regola dell'Ingegnere Kulhavy
     Private m_qs_meyer As GeoPaloMetQsMeyerhof      ' Metodo di Meyerhof
     Private m_qs_debee As GeoPaloMetQsDeBeer        ' Metodo di De Beer
     Private m_qs_reese As GeoPaloMetQsReese         ' Metodo di Reese
     Private m_qs_reone As GeoPaloMetQsReeseONeill   ' Metodo di Reese & O'Neill
     Private m_qs_meard As GeoPaloMetQsMeardi        ' Metodo di Meardi
     Private m_qs_malfa As GeoPaloMetQsAlfa          ' Metodi Alfa
     Private m_qs_mbeta As GeoPaloMetQsBeta          ' Metodi Beta
     Private m_qs_busdo As GeoPaloMetQsBustamanteDoix ' Metodo di Bustamante & Doix
     Private m_qs_asgit As GeoPaloMetQsAgi           ' Metodo AGI
     Private m_qs_rocci As GeoPaloMetQsRoccia        ' Curva di resistenza della roccia
     Private m_qs_avvit As GeoPaloMetQsAvvitato      ' Curva di resistenza laterale avvitato
     ''' <summary>
     ''' The transfer curves are looked up by soil type and pile type through
     ''' DatiCurvaTrasferimento.
     ''' </summary>
     Private m_ct As CurveTrasferimento              ' Curve di Trasferimento utilizzate
#End Region
     ' Procedura di inizializzazione della classe vuota
     Public Sub New()
          ' Inizializza le classi
          m_mc = GeoPaloInsMetQs.MetCalPortata.Media
          ' A new object starts with the Media rule, no method active, all weights at 1, default
          ' method data and default curves. CalcolaQs on it therefore gives zero lateral capacity
          ' until a method is switched on.
          m_mat = New GeoPaloInsMetQs.MetAttivi()
          m_mco = New GeoPaloInsMetQs.MetCoefficienti()
          m_qs_asseg = New GeoPaloMetQsAssegnato()
          m_qs_gener = New GeoPaloMetQsGenerale()
          m_qs_kulha = New GeoPaloMetQsKulhavy()
          m_qs_meyer = New GeoPaloMetQsMeyerhof()
          m_qs_debee = New GeoPaloMetQsDeBeer()
          m_qs_reese = New GeoPaloMetQsReese()
          m_qs_reone = New GeoPaloMetQsReeseONeill()
          m_qs_meard = New GeoPaloMetQsMeardi()
          m_qs_malfa = New GeoPaloMetQsAlfa()
          m_qs_mbeta = New GeoPaloMetQsBeta()
          m_qs_busdo = New GeoPaloMetQsBustamanteDoix()
          m_qs_asgit = New GeoPaloMetQsAgi()
          m_qs_rocci = New GeoPaloMetQsRoccia()
          m_qs_avvit = New GeoPaloMetQsAvvitato()
          m_ct = New CurveTrasferimento()
     End Sub
     ' Procedura di inizializzazione della classe da un'altra classe
     Public Sub New(ByVal m As GeoPaloInsMetQs)
          ' Inizializza le classi
          m_mc = m.m_mc
          ' Every sub-object is rebuilt through its own constructor that takes the source
          ' instance, instead of sharing references with m. The merge rule is a value and is
          ' copied directly.
          m_mat = New GeoPaloInsMetQs.MetAttivi(m.m_mat)
          m_mco = New GeoPaloInsMetQs.MetCoefficienti(m.m_mco)
          m_qs_asseg = New GeoPaloMetQsAssegnato(m.m_qs_asseg)
          m_qs_gener = New GeoPaloMetQsGenerale(m.m_qs_gener)
          m_qs_kulha = New GeoPaloMetQsKulhavy(m.m_qs_kulha)
          m_qs_meyer = New GeoPaloMetQsMeyerhof(m.m_qs_meyer)
          m_qs_debee = New GeoPaloMetQsDeBeer(m.m_qs_debee)
          m_qs_reese = New GeoPaloMetQsReese(m.m_qs_reese)
          m_qs_reone = New GeoPaloMetQsReeseONeill(m.m_qs_reone)
          m_qs_meard = New GeoPaloMetQsMeardi(m.m_qs_meard)
          m_qs_malfa = New GeoPaloMetQsAlfa(m.m_qs_malfa)
          m_qs_mbeta = New GeoPaloMetQsBeta(m.m_qs_mbeta)
          m_qs_busdo = New GeoPaloMetQsBustamanteDoix(m.m_qs_busdo)
          m_qs_asgit = New GeoPaloMetQsAgi(m.m_qs_asgit)
          m_qs_rocci = New GeoPaloMetQsRoccia(m.m_qs_rocci)
          m_qs_avvit = New GeoPaloMetQsAvvitato(m.m_qs_avvit)
          m_ct = New CurveTrasferimento(m.m_ct)
     End Sub
#Region "Proprieta"
     ' Conversione pubblica per le proprieta private
     Public Property Metodo() As MetCalPortata
          Get
               ' Setting the rule changes only how later CalcolaQs calls merge results. Values
               ' already stored in dp are not recomputed.
               Return m_mc
          End Get
          Set(ByVal Value As MetCalPortata)
               m_mc = Value
          End Set
     End Property
     Public Property MetAssegnatoDati() As GeoPaloMetQsAssegnato
          Get
               ' The Dati setters store the given object without copying it. The value must not be
               ' Nothing, because CalcolaQs, Controlla, Clone, Equals and ConvertiInXml all call
               ' members on these objects.
               Return m_qs_asseg
          End Get
          Set(ByVal Value As GeoPaloMetQsAssegnato)
               m_qs_asseg = Value
          End Set
     End Property
     Public Property MetAssegnatoAttivo() As Boolean
          Get
               ' Each method has three properties (Dati, Attivo and Coef), and their state is
               ' split across the method's own field, m_mat and m_mco.
               Return m_mat.MetAssegnatoAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetAssegnatoAttivo = Value
          End Set
     End Property
     Public Property MetAssegnatoCoef() As Double
          Get
               ' Forwards to m_mco. The weight matters only under the MediaPesata rule.
               Return m_mco.MetAssegnatoCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetAssegnatoCoef = Value
          End Set
     End Property
     Public Property MetGeneraleDati() As GeoPaloMetQsGenerale
          Get
               Return m_qs_gener
          End Get
          Set(ByVal Value As GeoPaloMetQsGenerale)
               m_qs_gener = Value
          End Set
     End Property
     Public Property MetGeneraleAttivo() As Boolean
          Get
               Return m_mat.MetGeneraleAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetGeneraleAttivo = Value
          End Set
     End Property
     Public Property MetGeneraleCoef() As Double
          Get
               Return m_mco.MetGeneraleCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetGeneraleCoef = Value
          End Set
     End Property
     Public Property MetKulhavyDati() As GeoPaloMetQsKulhavy
          Get
               Return m_qs_kulha
          End Get
          Set(ByVal Value As GeoPaloMetQsKulhavy)
               m_qs_kulha = Value
          End Set
     End Property
     Public Property MetKulhavyAttivo() As Boolean
          Get
               Return m_mat.MetKulhavyAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetKulhavyAttivo = Value
          End Set
     End Property
     Public Property MetKulhavyCoef() As Double
          Get
               Return m_mco.MetKulhavyCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetKulhavyCoef = Value
          End Set
     End Property
     Public Property MetMeyerhofDati() As GeoPaloMetQsMeyerhof
          Get
               Return m_qs_meyer
          End Get
          Set(ByVal Value As GeoPaloMetQsMeyerhof)
               m_qs_meyer = Value
          End Set
     End Property
     Public Property MetMeyerhofAttivo() As Boolean
          Get
               Return m_mat.MetMeyerhofAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetMeyerhofAttivo = Value
          End Set
     End Property
     Public Property MetMeyerhofCoef() As Double
          Get
               Return m_mco.MetMeyerhofCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetMeyerhofCoef = Value
          End Set
     End Property
     Public Property MetDeBeerDati() As GeoPaloMetQsDeBeer
          Get
               Return m_qs_debee
          End Get
          Set(ByVal Value As GeoPaloMetQsDeBeer)
               m_qs_debee = Value
          End Set
     End Property
     Public Property MetDeBeerAttivo() As Boolean
          Get
               Return m_mat.MetDeBeerAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetDeBeerAttivo = Value
          End Set
     End Property
     Public Property MetDeBeerCoef() As Double
          Get
               Return m_mco.MetDeBeerCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetDeBeerCoef = Value
          End Set
     End Property
     Public Property MetReeseDati() As GeoPaloMetQsReese
          Get
               Return m_qs_reese
          End Get
          Set(ByVal Value As GeoPaloMetQsReese)
               m_qs_reese = Value
          End Set
     End Property
     Public Property MetReeseAttivo() As Boolean
          Get
               Return m_mat.MetReeseAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetReeseAttivo = Value
          End Set
     End Property
     Public Property MetReeseCoef() As Double
          Get
               Return m_mco.MetReeseCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetReeseCoef = Value
          End Set
     End Property
     Public Property MetReeseONeillDati() As GeoPaloMetQsReeseONeill
          Get
               Return m_qs_reone
          End Get
          Set(ByVal Value As GeoPaloMetQsReeseONeill)
               m_qs_reone = Value
          End Set
     End Property
     Public Property MetReeseONeillAttivo() As Boolean
          Get
               Return m_mat.MetReeseONeillAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetReeseONeillAttivo = Value
          End Set
     End Property
     Public Property MetReeseONeillCoef() As Double
          Get
               Return m_mco.MetReeseONeillCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetReeseONeillCoef = Value
          End Set
     End Property
     Public Property MetMeardiDati() As GeoPaloMetQsMeardi
          Get
               Return m_qs_meard
          End Get
          Set(ByVal Value As GeoPaloMetQsMeardi)
               m_qs_meard = Value
          End Set
     End Property
     Public Property MetMeardiAttivo() As Boolean
          Get
               Return m_mat.MetMeardiAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetMeardiAttivo = Value
          End Set
     End Property
     Public Property MetMeardiCoef() As Double
          Get
               Return m_mco.MetMeardiCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetMeardiCoef = Value
          End Set
     End Property
     Public Property MetAlfaDati() As GeoPaloMetQsAlfa
          Get
               Return m_qs_malfa
          End Get
          Set(ByVal Value As GeoPaloMetQsAlfa)
               m_qs_malfa = Value
          End Set
     End Property
     Public Property MetAlfaAttivo() As Boolean
          Get
               Return m_mat.MetAlfaAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetAlfaAttivo = Value
          End Set
     End Property
     Public Property MetAlfaCoef() As Double
          Get
               Return m_mco.MetAlfaCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetAlfaCoef = Value
          End Set
     End Property
     Public Property MetBetaDati() As GeoPaloMetQsBeta
          Get
               Return m_qs_mbeta
          End Get
          Set(ByVal Value As GeoPaloMetQsBeta)
               m_qs_mbeta = Value
          End Set
     End Property
     Public Property MetBetaAttivo() As Boolean
          Get
               Return m_mat.MetBetaAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetBetaAttivo = Value
          End Set
     End Property
     Public Property MetBetaCoef() As Double
          Get
               Return m_mco.MetBetaCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetBetaCoef = Value
          End Set
     End Property
     Public Property MetBustamanteDoixDati() As GeoPaloMetQsBustamanteDoix
          Get
               Return m_qs_busdo
          End Get
          Set(ByVal Value As GeoPaloMetQsBustamanteDoix)
               m_qs_busdo = Value
          End Set
     End Property
     Public Property MetBustamanteDoixAttivo() As Boolean
          Get
               Return m_mat.MetBustamanteDoixAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetBustamanteDoixAttivo = Value
          End Set
     End Property
     Public Property MetBustamanteDoixCoef() As Double
          Get
               Return m_mco.MetBustamanteDoixCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetBustamanteDoixCoef = Value
          End Set
     End Property
     Public Property MetAgiDati() As GeoPaloMetQsAgi
          Get
               Return m_qs_asgit
          End Get
          Set(ByVal Value As GeoPaloMetQsAgi)
               m_qs_asgit = Value
          End Set
     End Property
     Public Property MetAgiAttivo() As Boolean
          Get
               Return m_mat.MetAgiAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetAgiAttivo = Value
          End Set
     End Property
     Public Property MetAgiCoef() As Double
          Get
               Return m_mco.MetAgiCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetAgiCoef = Value
          End Set
     End Property
     Public Property MetRocciaDati() As GeoPaloMetQsRoccia
          Get
               Return m_qs_rocci
          End Get
          Set(ByVal Value As GeoPaloMetQsRoccia)
               m_qs_rocci = Value
          End Set
     End Property
     Public Property MetRocciaAttivo() As Boolean
          Get
               Return m_mat.MetRocciaAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetRocciaAttivo = Value
          End Set
     End Property
     Public Property MetRocciaCoef() As Double
          Get
               Return m_mco.MetRocciaCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetRocciaCoef = Value
          End Set
     End Property
     Public Property MetAvvitatoDati() As GeoPaloMetQsAvvitato
          Get
               Return m_qs_avvit
          End Get
          Set(ByVal Value As GeoPaloMetQsAvvitato)
               m_qs_avvit = Value
          End Set
     End Property
     Public Property MetAvvitatoAttivo() As Boolean
          Get
               Return m_mat.MetAvvitatoAttivo
          End Get
          Set(ByVal Value As Boolean)
               m_mat.MetAvvitatoAttivo = Value
          End Set
     End Property
     Public Property MetAvvitatoCoef() As Double
          Get
               Return m_mco.MetAvvitatoCoef
          End Get
          Set(ByVal Value As Double)
               m_mco.MetAvvitatoCoef = Value
          End Set
     End Property
     ''' <summary>
     ''' Friend access to the whole curve set. Replacing it swaps every curve at once, and the
     ''' stored reference is not copied.
     ''' </summary>
     Friend Property CTrCurve() As CurveTrasferimento
          Get
               Return m_ct
          End Get
          Set(ByVal Value As CurveTrasferimento)
               m_ct = Value
          End Set
     End Property
     Public Property CTrNonInf() As GeoPaloCurvaTrasf
          Get
               ' The CTr properties forward to the matching CurveTrasferimento property. They
               ' return and store curve references without copying them.
               Return m_ct.CurvaNonInf
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaNonInf = Value
          End Set
     End Property
     Public Property CTrNonTri() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaNonTri
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaNonTri = Value
          End Set
     End Property
     Public Property CTrNonEli() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaNonEli
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaNonEli = Value
          End Set
     End Property
     Public Property CTrNonMic() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaNonMic
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaNonMic = Value
          End Set
     End Property
     Public Property CTrNonAvv() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaNonAvv
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaNonAvv = Value
          End Set
     End Property
     Public Property CTrCoeInf() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaCoeInf
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaCoeInf = Value
          End Set
     End Property
     Public Property CTrCoeTri() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaCoeTri
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaCoeTri = Value
          End Set
     End Property
     Public Property CTrCoeEli() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaCoeEli
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaCoeEli = Value
          End Set
     End Property
     Public Property CTrCoeMic() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaCoeMic
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaCoeMic = Value
          End Set
     End Property
     Public Property CTrCoeAvv() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaCoeAvv
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaCoeAvv = Value
          End Set
     End Property
     Public Property CTrRocInf() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaRocInf
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaRocInf = Value
          End Set
     End Property
     Public Property CTrRocTri() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaRocTri
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaRocTri = Value
          End Set
     End Property
     Public Property CTrRocEli() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaRocEli
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaRocEli = Value
          End Set
     End Property
     Public Property CTrRocMic() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaRocMic
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaRocMic = Value
          End Set
     End Property
     Public Property CTrRocAvv() As GeoPaloCurvaTrasf
          Get
               Return m_ct.CurvaRocAvv
          End Get
          Set(ByVal Value As GeoPaloCurvaTrasf)
               m_ct.CurvaRocAvv = Value
          End Set
     End Property
#End Region
     ' Verifica se un metodo e attivo o meno
     Function Attivo(ByVal m As Geo.MCalPaloQs) As Boolean
          ' Forwards to MetAttivi.Attivo, so values such as Disattiva report False.
          Return m_mat.Attivo(m)
     End Function
     ' Determina il coefficiente di un metodo
     Function Coefficiente(ByVal m As Geo.MCalPaloQs) As Double
          ' Forwards to MetCoefficienti.Coefficiente, which returns 0 for unmatched values.
          Return m_mco.Coefficiente(m)
     End Function
     ' Forza un metodo ad essere attivo o meno
     Overloads Sub Attiva(ByVal m As Geo.MCalPaloQs, ByVal at As Boolean)
          ' Changes only the activation flag and leaves the weight as it was.
          m_mat.Attiva(m, at)
     End Sub
     ' Forza un metodo ad essere attivo o meno e gli assegna il coefficiente
     Overloads Sub Attiva(ByVal m As Geo.MCalPaloQs, ByVal at As Boolean, ByVal co As Double)
          ' Sets the flag and the weight in one call. The flag is written first, but the two
          ' writes are independent and the order has no effect.
          m_mat.Attiva(m, at)
          m_mco.Assegna(m, co)
     End Sub
     ' Attiva tutti i metodi
     Sub AttivaTutti(ByVal at As Boolean)
          ' Sets every method's flag and leaves the weights unchanged.
          m_mat.AttivaTutti(at)
     End Sub
     ' Calcola il numero di metodi attivi
     Function NumeroMetodiAttivi() As Integer
          ' Equals the length of ElencoMetodiAttivi().
          Return m_mat.NumeroMetodiAttivi()
     End Function
     ' Elenco dei metodi attivi
     Function ElencoMetodiAttivi() As Geo.MCalPaloQs()
          ' The list comes in the fixed order described in MetAttivi.ElencoMetodiAttivi.
          Return m_mat.ElencoMetodiAttivi()
     End Function
     ' Ottiene i dati di un metodo dell'attrito laterale
     Function DatiMetodoQs(ByVal mc As Geo.MCalPaloQs) As GeoPaloMetQs
          ' Returns the data object typed as GeoPaloMetQs, so the callers (the calculation,
          ' suitability and check routines) can handle every method the same way. Disattiva and
          ' other unmatched values give Nothing.
          Select Case mc
               Case Geo.MCalPaloQs.Assegnato
                    Return m_qs_asseg
               Case Geo.MCalPaloQs.Generale
                    Return m_qs_gener
               Case Geo.MCalPaloQs.Kulhavy
                    Return m_qs_kulha
               Case Geo.MCalPaloQs.Meyerhof
                    Return m_qs_meyer
               Case Geo.MCalPaloQs.DeBeer
                    Return m_qs_debee
               Case Geo.MCalPaloQs.Reese
                    Return m_qs_reese
               Case Geo.MCalPaloQs.ReeseONeill
                    Return m_qs_reone
               Case Geo.MCalPaloQs.Meardi
                    Return m_qs_meard
               Case Geo.MCalPaloQs.MetodoAlfa
                    Return m_qs_malfa
               Case Geo.MCalPaloQs.MetodoBeta
                    Return m_qs_mbeta
               Case Geo.MCalPaloQs.BustamanteDoix
                    Return m_qs_busdo
               Case Geo.MCalPaloQs.AGI
                    Return m_qs_asgit
               Case Geo.MCalPaloQs.Roccia
                    Return m_qs_rocci
               Case Geo.MCalPaloQs.Avvitato
                    Return m_qs_avvit
               Case Else
                    Return Nothing
          End Select
     End Function
     ' Ottiene i dati della curva di trasferimento
     Overloads Function DatiCurvaTrasferimento(ByVal dp As GeoDatiPalo, ByVal ist As Integer) As GeoPaloCurvaTrasf
          ' Takes the execution type from dp.Palo and layer ist from dp.StTerreno, then passes
          ' them to the overload below.
          Return DatiCurvaTrasferimento(dp.Palo.Tipo, dp.StTerreno(ist))
     End Function
     Overloads Function DatiCurvaTrasferimento(ByVal tp As Geo.ModEsecPalo, ByVal dt As GeoTerreno) As GeoPaloCurvaTrasf
          ' Coarse-grained soil (TerraAGranaGrossa) uses the Non curves, fine-grained soil
          ' (TerraAGranaFine) the Coe curves, and rock the Roc curves. Example: a Trivellato pile
          ' in a TerraAGranaFine layer gets CurvaCoeTri. Any other soil type, soil category or
          ' execution type falls through to Nothing.
          Select Case dt.Tipo
               Case Geo.TipoTerreno.Terreno
                    Select Case dt.ClasseTerreno.Categoria
                         Case GeoClasseTerreno.SUCategoria.TerraAGranaGrossa
                              Select Case tp
                                   Case Geo.ModEsecPalo.Infisso
                                        Return m_ct.CurvaNonInf
                                   Case Geo.ModEsecPalo.Trivellato
                                        Return m_ct.CurvaNonTri
                                   Case Geo.ModEsecPalo.ElicaContinua
                                        Return m_ct.CurvaNonEli
                                   Case Geo.ModEsecPalo.Micropalo
                                        Return m_ct.CurvaNonMic
                                   Case Geo.ModEsecPalo.Avvitato
                                        Return m_ct.CurvaNonAvv
                              End Select
                         Case GeoClasseTerreno.SUCategoria.TerraAGranaFine
                              Select Case tp
                                   Case Geo.ModEsecPalo.Infisso
                                        Return m_ct.CurvaCoeInf
                                   Case Geo.ModEsecPalo.Trivellato
                                        Return m_ct.CurvaCoeTri
                                   Case Geo.ModEsecPalo.ElicaContinua
                                        Return m_ct.CurvaCoeEli
                                   Case Geo.ModEsecPalo.Micropalo
                                        Return m_ct.CurvaCoeMic
                                   Case Geo.ModEsecPalo.Avvitato
                                        Return m_ct.CurvaCoeAvv
                              End Select
                    End Select
               Case Geo.TipoTerreno.Roccia
                    Select Case tp
                         Case Geo.ModEsecPalo.Infisso
                              Return m_ct.CurvaRocInf
                         Case Geo.ModEsecPalo.Trivellato
                              Return m_ct.CurvaRocTri
                         Case Geo.ModEsecPalo.ElicaContinua
                              Return m_ct.CurvaRocEli
                         Case Geo.ModEsecPalo.Micropalo
                              Return m_ct.CurvaRocMic
                         Case Geo.ModEsecPalo.Avvitato
                              Return m_ct.CurvaRocAvv
                    End Select
          End Select
          ' Reached when no combination above matched. Callers must handle Nothing.
          Return Nothing
     End Function
     ' Calcola la portata laterale
     Overloads Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal osic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
          ' With no listener given, errors go to Err.PattumieraErroriEsteso.
          Return CalcolaQs(dp, ist, osic, orel, Err.PattumieraErroriEsteso)
     End Function
     Overloads Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal osic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
          ' Determina gli indici dei metodi attivi
          Dim lma As Geo.MCalPaloQs() = Me.ElencoMetodiAttivi()
          ' With no active method, the layer's lateral values are set to zero and the report
          ' states that they are ignored. The result is True.
          If lma.Length <= 0 Then Return CalcolaQsNessuno(dp, ist, osic, orel, eer)
          ' A single active method is applied directly, whatever m_mc holds, so neither its weight
          ' nor the merge rule has any effect.
          If lma.Length = 1 Then Return CalcolaQsUno(lma(0), dp, ist, osic, orel, eer)
          ' Two or more methods go to the aggregation routine for m_mc. An unrecognised rule value
          ' is treated like no method, giving zero capacity.
          Select Case m_mc
               Case MetCalPortata.Media
                    Return CalcolaQsMedia(lma, dp, ist, osic, orel, eer)
               Case MetCalPortata.MediaPesata
                    Return CalcolaQsMediaPesata(lma, dp, ist, osic, orel, eer)
               Case MetCalPortata.Minima
                    Return CalcolaQsMinima(lma, dp, ist, osic, orel, eer)
               Case MetCalPortata.Massima
                    Return CalcolaQsMassima(lma, dp, ist, osic, orel, eer)
               Case Else
                    Return CalcolaQsNessuno(dp, ist, osic, orel, eer)
          End Select
     End Function
     ' Determina l'indicazione di metodo totale consigliato
     Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer) As Geo.MCalIndicazione
          ' Determina gli indici dei metodi attivi
          Dim lma As Geo.MCalPaloQs() = Me.ElencoMetodiAttivi()
          ' Counts how many active methods return each indication and reduces the counts to one
          ' verdict. If all methods agree, that value is returned, and any mix gives Cautela.
          ' Example: one Indicato and one NonIndicato give n0 = 1 and n2 = 1, so the result is
          ' Cautela.
          Dim n0, n1, n2 As Integer
          n0 = IndicatiElenco(lma, dp, ist, Geo.MCalIndicazione.NonIndicato)
          n1 = IndicatiElenco(lma, dp, ist, Geo.MCalIndicazione.Cautela)
          n2 = IndicatiElenco(lma, dp, ist, Geo.MCalIndicazione.Indicato)
          If n0 > 0 AndAlso n1 <= 0 AndAlso n2 <= 0 Then
               Return Geo.MCalIndicazione.NonIndicato
          ElseIf n1 > 0 AndAlso n0 <= 0 AndAlso n2 <= 0 Then
               Return Geo.MCalIndicazione.Cautela
          ElseIf n2 > 0 AndAlso n0 <= 0 AndAlso n1 <= 0 Then
               Return Geo.MCalIndicazione.Indicato
          ElseIf n0 + n1 + n2 > 0 Then
               ' Reached only when at least two different indications are present among the active
               ' methods.
               Return Geo.MCalIndicazione.Cautela
          Else
               ' Reached when no method is active, or when no method returned any of the three
               ' counted values. An empty selection is therefore reported as Indicato.
               Return Geo.MCalIndicazione.Indicato
          End If
     End Function
     ' Importa dal suggerimento di metodi
     Function Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal sum As Boolean, ByVal mcp As MetCalPortata, ByVal liv As Util.Scala5Valori, ByVal rl As IRelInsElementi) As Integer
          ' Imposta i parametri dei metodi
          m_mc = mcp
          ' Clears every flag and brings every weight back to 1 before choosing. None of the
          ' previous selection survives, while method data changes only for the methods whose own
          ' Imposta is called below.
          m_mat.AttivaTutti(False)
          m_mco.AssegnaTutti(1)
          ' nce counts the methods switched on and is the return value. A result of 0 leaves every
          ' method off, so the next CalcolaQs writes zero capacity for the layer.
          Dim nce As Integer = 0
          ' With sum False, every eligible method that rates itself Indicato is switched on. With
          ' sum True, at most one method is chosen from the pile type and the soil type.
          If Not sum Then
               ' Applica i metodi veri e propri
               Dim lmc() As Geo.MCalPaloQs, m As Geo.MCalPaloQs
               Dim mdt As GeoPaloMetQs
               ' Lists every value of Geo.MCalPaloQs through Enum.GetValues. Every value except
               ' the three excluded below must have a data object in DatiMetodoQs.
               lmc = CType([Enum].GetValues(GetType(Geo.MCalPaloQs)), Geo.MCalPaloQs())
               For i As Integer = 0 To lmc.Length - 1
                    m = lmc(i)
                    ' Disattiva has no data object, and Assegnato and Generale are never picked
                    ' automatically. These three stay off after Imposta.
                    If m <> Geo.MCalPaloQs.Disattiva AndAlso m <> Geo.MCalPaloQs.Assegnato AndAlso m <> Geo.MCalPaloQs.Generale Then
                         mdt = DatiMetodoQs(m)
                         ' Only a full Indicato qualifies here, not Cautela. The method's own
                         ' Imposta runs with liv before its flag is set, so the method is switched
                         ' on already configured for this layer.
                         If mdt.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
                              mdt.Imposta(dp, ist, liv)
                              m_mat.Attiva(m, True)
                              nce += 1
                         End If
                    End If
               Next

          Else
               ' Applica il metodo massimo di ciascuna categoria di terreno
               If Not dp.StTerreno(ist) Is Nothing Then
                    ' Micropiles use Bustamante-Doix in soil, where it must be Indicato. In rock,
                    ' Roccia is accepted unless it is NonIndicato, so Cautela also qualifies.
                    If dp.Palo.Tipo = Geo.ModEsecPalo.Micropalo Then
                         Select Case dp.StTerreno(ist).Tipo
                              Case Geo.TipoTerreno.Terreno
                                   If m_qs_busdo.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
                                        m_qs_busdo.Imposta(dp, ist, liv)
                                        m_mat.Attiva(Geo.MCalPaloQs.BustamanteDoix, True)
                                        nce = 1
                                   End If
                              Case Geo.TipoTerreno.Roccia
                                   If m_qs_rocci.Indicato(dp, ist, True, rl) <> Geo.MCalIndicazione.NonIndicato Then
                                        m_qs_rocci.Imposta(dp, ist, liv)
                                        m_mat.Attiva(Geo.MCalPaloQs.Roccia, True)
                                        nce = 1
                                   End If
                         End Select
                    ElseIf dp.Palo.Tipo = Geo.ModEsecPalo.Avvitato Then
                         ' Avvitato piles use the Avvitato method in soil, where it must be
                         ' Indicato. In rock, Roccia is accepted unless it is NonIndicato.
                         Select Case dp.StTerreno(ist).Tipo
                              Case Geo.TipoTerreno.Terreno
                                   If m_qs_avvit.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
                                        m_qs_avvit.Imposta(dp, ist, liv)
                                        m_mat.Attiva(Geo.MCalPaloQs.Avvitato, True)
                                        nce = 1
                                   End If
                              Case Geo.TipoTerreno.Roccia
                                   If m_qs_rocci.Indicato(dp, ist, True, rl) <> Geo.MCalIndicazione.NonIndicato Then
                                        m_qs_rocci.Imposta(dp, ist, liv)
                                        m_mat.Attiva(Geo.MCalPaloQs.Roccia, True)
                                        nce = 1
                                   End If
                         End Select
                    Else
                         ' All other execution types use AGI in soil and Roccia in rock. Here both
                         ' must be fully Indicato, which is stricter than the rock rule for
                         ' micropiles and Avvitato piles.
                         Select Case dp.StTerreno(ist).Tipo
                              Case Geo.TipoTerreno.Terreno
                                   If m_qs_asgit.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
                                        m_qs_asgit.Imposta(dp, ist, liv)
                                        m_mat.Attiva(Geo.MCalPaloQs.AGI, True)
                                        nce = 1
                                   End If
                              Case Geo.TipoTerreno.Roccia
                                   If m_qs_rocci.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
                                        m_qs_rocci.Imposta(dp, ist, liv)
                                        m_mat.Attiva(Geo.MCalPaloQs.Roccia, True)
                                        nce = 1
                                   End If
                         End Select
                    End If
               End If
          End If
          ' In the sum branch the result is 0 or 1. In the other branch it can reach the number of
          ' methods checked. When layer ist is Nothing, the sum branch returns 0 with everything
          ' off.
          Return nce
     End Function
     ' Descrizione della scelta effettuata
     Function Descrizione(ByVal ino As Boolean) As String
          ' With no active method, returns the zero-capacity sentence. With one, returns that
          ' method's own Descrizione. Otherwise returns the rule sentence and the method names.
          Dim lm As Geo.MCalPaloQs(), q As GeoPaloMetQs
          lm = ElencoMetodiAttivi()
          Dim s As System.Text.StringBuilder
          Dim i As Integer
          If lm.Length <= 0 Then Return "La portata laterale viene trascurata, posta pari a 0."
          If lm.Length = 1 Then
               q = DatiMetodoQs(lm(0))
               Return q.Descrizione(ino)
          End If
          s = New System.Text.StringBuilder
          ' The "Selezione " prefix is added only when ino is True, and only for two or more
          ' methods.
          If ino Then
               s.Append("Selezione")
               s.Append(" ")
          End If
          Select Case m_mc
               Case MetCalPortata.Media
                    s.Append("La portata laterale viene calcolata come media dei seguenti metodi: ")
               Case MetCalPortata.MediaPesata
                    s.Append("La portata laterale viene calcolata come media pesata dei seguenti metodi: ")
               Case MetCalPortata.Minima
                    s.Append("La portata laterale viene calcolata come valore minimo tra i risultati dei seguenti metodi: ")
               Case MetCalPortata.Massima
                    s.Append("La portata laterale viene calcolata come valore massimo tra i risultati dei seguenti metodi: ")
               ' For an unrecognised rule, any prefix built so far is dropped and the
               ' zero-capacity sentence is returned, matching what CalcolaQs computes in that
               ' case.
               Case Else
                    Return "La portata laterale viene trascurata, posta pari a 0."
          End Select
          ' Names come from GeoPalo.QsNome, separated by ", ", and a period ends the list.
          ' Example: Minima with Meyerhof and AGI active gives the minimum sentence followed by
          ' the two names and a final period.
          For i = 0 To lm.Length - 1
               s.Append(GeoPalo.QsNome(lm(i)))
               If i < lm.Length - 1 Then
                    s.Append(", ")
               Else
                    s.Append(".")
               End If
          Next
          Return s.ToString
     End Function
     ' Restituisce l'elenco dei nomi dei metodi attivi
     Function NomiMetodiAttivi() As String
          ' Returns "Disattivo" when nothing is active. A single name has no trailing period,
          ' while a list of two or more ends with one.
          Dim lm As Geo.MCalPaloQs(), i As Integer
          lm = ElencoMetodiAttivi()
          If lm.Length <= 0 Then Return "Disattivo"
          If lm.Length = 1 Then Return GeoPalo.QsNome(lm(0))
          Dim s As New System.Text.StringBuilder
          For i = 0 To lm.Length - 1
               s.Append(GeoPalo.QsNome(lm(i)))
               If i < lm.Length - 1 Then
                    s.Append(", ")
               Else
                    s.Append(".")
               End If
          Next
          Return s.ToString()
     End Function
     ' Annulla la portata laterale dello strato
     ' Parametri:
     '     dp:       dati del palo
     '     ist:      indice dello strato
     '     fsic:     opzioni di calcolo
     '     rel:      relazione
     '     eer:      ascoltatore degli errori
     ' Ritorna:
     '     True se l'operazione riesce, False altrimenti
     Private Function CalcolaQsNessuno(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
          ' Determina i coefficienti laterali
          dp.Portate.QscParz(ist) = 0
          ' Clears the layer totals, the per-point values and the s/D ratios, so no value left
          ' over from an earlier calculation remains for this layer.
          dp.Portate.QstParz(ist) = 0
          ' Only indices StQc0(ist) to StQc1(ist), the span belonging to layer ist, are cleared.
          ' Other layers' entries are not touched.
          For i As Integer = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
               dp.Portate.QcFsc(i) = 0
               dp.Portate.QcFst(i) = 0
          Next
          dp.Portate.QsSDcParz(ist) = 0
          dp.Portate.QsSDtParz(ist) = 0
          ' Compone la relazione
          If Not rel Is Nothing Then
               ' The sentence is added only when a report option is supplied. The routine returns
               ' True in every case.
               Dim r As New RelEParagrafo(rel.Relazione)
               r.Inserisci("La portata laterale viene trascurata, posta pari a 0.")
          End If
          ' Ritorna
          Return True
     End Function
     ' Determina la portata laterale attraverso un unico metodo qs
     ' Parametri:
     '     mc:       metodo da applicare
     '     dp:       dati del palo
     '     ist:      indice dello strato
     '     fsic:     opzioni di calcolo
     '     rel:      relazione
     '     eer:      ascoltatore degli errori
     ' Ritorna:
     '     True se l'operazione riesce, False altrimenti
     Private Function CalcolaQsUno(ByVal mc As Geo.MCalPaloQs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
          Dim qsd As GeoPaloMetQs
          ' The result, including success or failure, comes straight from GeoPalo.CalcolaPortata
          ' applied to this method's data object.
          qsd = DatiMetodoQs(mc)
          Return GeoPalo.CalcolaPortata(qsd, dp, ist, fsic, rel, eer)
     End Function
     ' Calcola la portata laterale attraverso i metodi qs riportati in mc,
     ' e riporta nella relazione l'elenco dei risultati
     ' Parametri:
     '     mc:       metodi da applicare
     '     dp:       dati del palo
     '     ist:      indice dello strato
     '     fsic:     opzioni di calcolo
     '     rel:      relazione
     '     eer:      ascoltatore degli errori
     ' Ritorna:
     '     True se l'operazione riesce, False altrimenti
     Private Function CalcolaQsElenco(ByVal mc() As Geo.MCalPaloQs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
          ' Opzioni del testo
          Dim umt As UMis.OpzTesto
          ' Uses the default text options for every value written to the report.
          umt = UMis.OpzTesto.Predefinito
          ' Definisce la relazione
          Dim res As Boolean
          Dim r As RelEParagrafo = Nothing
          res = True
          ' The report paragraph is created only when a report option is supplied. Every use of r
          ' below is inside a matching rel check.
          If Not rel Is Nothing Then r = New RelEParagrafo(rel.Relazione)
          ' Procede
          Dim dqs As GeoPaloMetQs
          Dim fi As Boolean, d0 As Integer
          ' Runs every method even after one fails, so the report shows a value or an error mark
          ' for each. res turns False at the first failure and stays False.
          For i As Integer = 0 To mc.Length - 1
               dqs = DatiMetodoQs(mc(i))
               ' Each method receives Nothing in place of the report option. The per-method
               ' figures reported here are written by this routine.
               fi = dqs.CalcolaQs(dp, ist, fsic, Nothing, eer)
               ' QsIndice gives the position of this method's stored result for the layer. A
               ' negative value means no result was stored, which counts as failure even when
               ' CalcolaQs returned True.
               d0 = dp.Portate.QsIndice(ist, mc(i))
               If Not rel Is Nothing Then
                    If i > 0 Then r.Inserisci(", ")
                    ' Each entry reads: name = compression value (tension value). Each value is
                    ' the stored result divided by its own coefficient. Example: Qsc 240 with
                    ' CoeffCuC 1.2 is shown as 200.
                    r.Inserisci(String.Format(" {0} = ", dqs.Nome(True)))
                    If fi AndAlso d0 >= 0 Then
                         r.Inserisci(dp.Portate.QsDati(ist, d0).Qsc / dp.Portate.QsDati(ist, d0).CoeffCuC, UMisConvenzioni.Tipologia.Forza, rel.UMConvenzioni, umt)
                         r.Inserisci(" (")
                         r.Inserisci(dp.Portate.QsDati(ist, d0).Qst / dp.Portate.QsDati(ist, d0).CoeffCuT, UMisConvenzioni.Tipologia.Forza, rel.UMConvenzioni, umt)
                         r.Inserisci(")")
                    Else
                         ' Marks a failed method in red text in place of its values.
                         r.Inserisci("errore", New RelStileTes(Drawing.Color.Red))
                    End If
               End If
               If Not fi OrElse d0 < 0 Then res = False
          Next
          ' Ritorna
          Return res
     End Function
     ' Calcola la portata laterale attraverso i metodi qs elencati, e ne fa la media
     ' Parametri:
     '     lma:      lista di metodi da applicare
     '     dp:       dati del palo
     '     ist:      indice dello strato
     '     fsic:     opzioni di calcolo
     '     rel:      relazione
     '     eer:      ascoltatore degli errori
     ' Ritorna:
     '     True se l'operazione riesce, False altrimenti
     Private Function CalcolaQsMedia(ByVal lma() As Geo.MCalPaloQs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
          ' Opzioni del testo
          Dim umt As UMis.OpzTesto
          ' Uses the default text options for the values in the closing sentence.
          umt = UMis.OpzTesto.Predefinito
          ' Definisce la relazione
          Dim res As Boolean
          Dim r As RelEParagrafo = Nothing
          If Not rel Is Nothing Then
               r = New RelEParagrafo(rel.Relazione)
               ' The opening sentence is written before CalcolaQsElenco adds the list of
               ' per-method results.
               r.Inserisci("La portata laterale è calcolata come media dei risultati ottenuti applicando i seguenti metodi: ")
          End If
          ' Procede
          res = CalcolaQsElenco(lma, dp, ist, fsic, rel, eer)

          ' i and k walk point indices and j walks the stored results of layer ist.
          Dim i As Integer, j As Integer
          Dim k As Integer

          ' Averages only when every listed method succeeded and the layer holds exactly one
          ' stored result per listed method. Otherwise the layer is zeroed. Example: three methods
          ' giving Qsc/CoeffCuC of 90, 120 and 150 yield QscParz = 360 / 3 = 120.
          If res AndAlso dp.Portate.QsDatiNumero(ist) > 0 AndAlso dp.Portate.QsDatiNumero(ist) = lma.Length Then
               ' Media dei risultati ottenuti applicando i vari metodi
               ' Resistenza laterale
               dp.Portate.QscParz(ist) = 0
               ' Totals and ratios are cleared first because the loop below adds into them.
               dp.Portate.QstParz(ist) = 0
               ' The whole point span of the layer is cleared. Each method then adds only over its
               ' own QcIndice0..QcIndice1 span, and spans can differ between methods.
               For i = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                    dp.Portate.QcFsc(i) = 0
                    dp.Portate.QcFst(i) = 0
               Next
               dp.Portate.QsSDcParz(ist) = 0
               dp.Portate.QsSDtParz(ist) = 0
               For j = 0 To dp.Portate.QsDatiNumero(ist) - 1
                    ' Each result is divided by its own coefficient before it is summed. The s/D
                    ' ratios use the CoeffCuCPalo and CoeffCuTPalo coefficients instead.
                    dp.Portate.QscParz(ist) += dp.Portate.QsDati(ist, j).Qsc / dp.Portate.QsDati(ist, j).CoeffCuC
                    dp.Portate.QstParz(ist) += dp.Portate.QsDati(ist, j).Qst / dp.Portate.QsDati(ist, j).CoeffCuT
                    For k = dp.Portate.QsDati(ist, j).QcIndice0 To dp.Portate.QsDati(ist, j).QcIndice1
                         dp.Portate.QcFsc(k) += dp.Portate.QsDati(ist, j).QcFsc(k) / dp.Portate.QsDati(ist, j).CoeffCuC
                         dp.Portate.QcFst(k) += dp.Portate.QsDati(ist, j).QcFst(k) / dp.Portate.QsDati(ist, j).CoeffCuT
                    Next
                    dp.Portate.QsSDcParz(ist) += dp.Portate.QsDati(ist, j).SDc / dp.Portate.QsDati(ist, j).CoeffCuCPalo
                    dp.Portate.QsSDtParz(ist) += dp.Portate.QsDati(ist, j).SDt / dp.Portate.QsDati(ist, j).CoeffCuTPalo
               Next
               ' Divides by the stored count, which the guard made non-zero and equal to
               ' lma.Length.
               dp.Portate.QscParz(ist) /= dp.Portate.QsDatiNumero(ist)
               dp.Portate.QstParz(ist) /= dp.Portate.QsDatiNumero(ist)
               ' Every point of the layer span is divided by the same count, including points that
               ' not every method added to.
               For k = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                    dp.Portate.QcFsc(k) /= dp.Portate.QsDatiNumero(ist)
                    dp.Portate.QcFst(k) /= dp.Portate.QsDatiNumero(ist)
               Next
               dp.Portate.QsSDcParz(ist) /= dp.Portate.QsDatiNumero(ist)
               dp.Portate.QsSDtParz(ist) /= dp.Portate.QsDatiNumero(ist)
          Else
               ' Any failure or count mismatch gives zero capacity for the layer, as the no-method
               ' case does.
               dp.Portate.QscParz(ist) = 0
               dp.Portate.QstParz(ist) = 0
               For k = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                    dp.Portate.QcFsc(k) = 0
                    dp.Portate.QcFst(k) = 0
               Next
               dp.Portate.QsSDcParz(ist) = 0
               dp.Portate.QsSDtParz(ist) = 0
          End If
          ' Compone la relazione
          If Not rel Is Nothing Then
               ' Builds a new paragraph for the closing sentence, separate from the list of
               ' per-method results.
               r = New RelEParagrafo(rel.Relazione)
               If res Then
                    r.Inserisci("Q")
                    r.Inserisci("sc,d", RelStileTes.RelPosTesto.Pedice)
                    r.Inserisci(String.Format(" media, su {0} metodi, vale ", dp.Portate.QsDatiNumero(ist)))
                    r.Inserisci(dp.Portate.QscParz(ist), UMisConvenzioni.Tipologia.Forza, rel.UMConvenzioni, umt)
                    ' s/D is printed as a percentage with two decimals. Example: a ratio of 0.0125
                    ' appears as 1.25%.
                    r.Inserisci(String.Format(" (s/D={0:N2}%), ", dp.Portate.QsSDcParz(ist) * 100))
                    r.Inserisci("Q")
                    r.Inserisci("st,d", RelStileTes.RelPosTesto.Pedice)
                    r.Inserisci(dp.Portate.QstParz(ist), UMisConvenzioni.Tipologia.Forza, rel.UMConvenzioni, umt)
                    r.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QsSDtParz(ist) * 100))
               Else
                    ' Reports that no mean was computed. The layer values are zero at this point.
                    r.Inserisci("Non è possibile calcolare la portata laterale media, a causa degli errori.")
               End If
          End If
          ' Ritorna
          Return res
     End Function
     ' Calcola la portata laterale attraverso i metodi qs elencati, e ne fa la media pesata
     ' Parametri:
     '     lma:      lista di metodi da applicare
     '     dp:       dati del palo
     '     ist:      indice dello strato
     '     fsic:     opzioni di calcolo
     '     rel:      relazione
     '     eer:      ascoltatore degli errori
     ' Ritorna:
     '     True se l'operazione riesce, False altrimenti
     Private Function CalcolaQsMediaPesata(ByVal lma() As Geo.MCalPaloQs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
          ' Opzioni del testo
          Dim umt As UMis.OpzTesto
          ' Uses the default text options for the values in the closing sentence.
          umt = UMis.OpzTesto.Predefinito
          ' Definisce la relazione
          Dim res As Boolean
          Dim r As RelEParagrafo = Nothing
          If Not rel Is Nothing Then
               r = New RelEParagrafo(rel.Relazione)
               r.Inserisci("La portata laterale è calcolata come media pesata dei risultati ottenuti applicando i seguenti metodi: ")
          End If
          ' Procede
          res = CalcolaQsElenco(lma, dp, ist, fsic, rel, eer)

          ' i walks stored results and methods, j and k walk point indices.
          Dim i As Integer, j As Integer
          Dim k As Integer
          Dim p As Double           ' Somma dei pesi
          Dim q As Double
          Dim w As Double           ' Peso

          ' p is the sum of the weights of the listed methods. It is computed before the guard so
          ' that a total of zero or less sends the layer to the zero branch. Example: weights 1
          ' and 3 give p = 4.
          p = 0
          For i = 0 To lma.Length - 1
               q = Coefficiente(lma(i))
               p += q
          Next

          ' With weights 1 and 3 and adjusted results 100 and 200, QscParz = (1 × 100 + 3 × 200) /
          ' 4 = 175. The same weighting applies to tension, to every point value and to the s/D
          ' ratios.
          If res AndAlso dp.Portate.QsDatiNumero(ist) > 0 AndAlso dp.Portate.QsDatiNumero(ist) = lma.Length AndAlso p > 0 Then
               ' Media pesata dei risultati ottenuti applicando i vari metodi
               ' Resistenza laterale
               dp.Portate.QscParz(ist) = 0
               ' Totals and ratios are cleared before the weighted sums are added into them.
               dp.Portate.QstParz(ist) = 0
               ' The whole layer span is cleared, because each method adds only over its own point
               ' span.
               For j = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                    dp.Portate.QcFsc(j) = 0
                    dp.Portate.QcFst(j) = 0
               Next
               dp.Portate.QsSDcParz(ist) = 0
               dp.Portate.QsSDtParz(ist) = 0
               For i = 0 To dp.Portate.QsDatiNumero(ist) - 1
                    ' The weight is looked up from the method recorded with each stored result,
                    ' not from its position in lma.
                    w = Coefficiente(dp.Portate.QsDati(ist, i).Metodo)
                    dp.Portate.QscParz(ist) += w * dp.Portate.QsDati(ist, i).Qsc / dp.Portate.QsDati(ist, i).CoeffCuC
                    dp.Portate.QstParz(ist) += w * dp.Portate.QsDati(ist, i).Qst / dp.Portate.QsDati(ist, i).CoeffCuT
                    For k = dp.Portate.QsDati(ist, i).QcIndice0 To dp.Portate.QsDati(ist, i).QcIndice1
                         dp.Portate.QcFsc(k) += w * dp.Portate.QsDati(ist, i).QcFsc(k) / dp.Portate.QsDati(ist, i).CoeffCuC
                         dp.Portate.QcFst(k) += w * dp.Portate.QsDati(ist, i).QcFst(k) / dp.Portate.QsDati(ist, i).CoeffCuT
                    Next
                    dp.Portate.QsSDcParz(ist) += w * dp.Portate.QsDati(ist, i).SDc / dp.Portate.QsDati(ist, i).CoeffCuCPalo
                    dp.Portate.QsSDtParz(ist) += w * dp.Portate.QsDati(ist, i).SDt / dp.Portate.QsDati(ist, i).CoeffCuTPalo
               Next
               ' Divides by the weight total p, which the guard made positive.
               dp.Portate.QscParz(ist) /= p
               dp.Portate.QstParz(ist) /= p
               For k = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                    dp.Portate.QcFsc(k) /= p
                    dp.Portate.QcFst(k) /= p
               Next
               dp.Portate.QsSDcParz(ist) /= p
               dp.Portate.QsSDtParz(ist) /= p
          Else
               ' Failure, a count mismatch or a weight total of zero or less all give zero
               ' capacity for the layer.
               dp.Portate.QscParz(ist) = 0
               dp.Portate.QstParz(ist) = 0
               For k = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                    dp.Portate.QcFsc(k) = 0
                    dp.Portate.QcFst(k) = 0
               Next
               dp.Portate.QsSDcParz(ist) = 0
               dp.Portate.QsSDtParz(ist) = 0
          End If
          ' Compone la relazione
          If Not rel Is Nothing Then
               r = New RelEParagrafo(rel.Relazione)
               If res Then
                    ' res can be True while p is zero or less. The layer values are then zero and
                    ' the sentence below explains why, while the function still returns res.
                    If p > 0 Then
                         r.Inserisci("Q")
                         r.Inserisci("sc,d", RelStileTes.RelPosTesto.Pedice)
                         r.Inserisci(String.Format(" media pesata, su {0} metodi, vale ", dp.Portate.QsDatiNumero(ist)))
                         r.Inserisci(dp.Portate.QscParz(ist), UMisConvenzioni.Tipologia.Forza, rel.UMConvenzioni, umt)
                         r.Inserisci(String.Format(" (s/D={0:N2}%), ", dp.Portate.QsSDcParz(ist) * 100))
                         r.Inserisci("Q")
                         r.Inserisci("st,d", RelStileTes.RelPosTesto.Pedice)
                         r.Inserisci(dp.Portate.QstParz(ist), UMisConvenzioni.Tipologia.Forza, rel.UMConvenzioni, umt)
                         r.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QsSDtParz(ist) * 100))
                    Else
                         r.Inserisci("Non è possibile calcolare la portata laterale media pesata, la somma dei pesi è uguale a 0.")
                    End If
               Else
                    r.Inserisci("Non è possibile calcolare la portata laterale media pesata, a causa degli errori.")
               End If
          End If
          ' Ritorna
          Return res
     End Function
     ' Calcola la portata laterale attraverso i metodi qs elencati, e ne sceglie il valore minimo
     ' Parametri:
     '     lma:      lista di metodi da applicare
     '     dp:       dati del palo
     '     ist:      indice dello strato
     '     fsic:     opzioni di calcolo
     '     rel:      relazione
     '     eer:      ascoltatore degli errori
     ' Ritorna:
     '     True se l'operazione riesce, False altrimenti
     Private Function CalcolaQsMinima(ByVal lma() As Geo.MCalPaloQs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
          ' Opzioni del testo
          Dim umt As UMis.OpzTesto
          ' Uses the default text options for the values in the closing sentence.
          umt = UMis.OpzTesto.Predefinito
          ' Definisce la relazione
          Dim res As Boolean
          Dim r As RelEParagrafo = Nothing
          If Not rel Is Nothing Then
               r = New RelEParagrafo(rel.Relazione)
               r.Inserisci("La portata laterale è calcolata scegliendo il valore minimo fra i risultati ottenuti applicando i seguenti metodi: ")
          End If
          ' Procede
          res = CalcolaQsElenco(lma, dp, ist, fsic, rel, eer)

          Dim j As Integer
          Dim k As Integer
          Dim im As Integer, it As Integer

          ' im and it record which stored result supplied the compression minimum and the tension
          ' minimum. The value -1 means no result was chosen.
          im = -1 : it = -1
          ' The minimum is taken only when every listed method succeeded and there is one stored
          ' result per method. Otherwise the layer is zeroed.
          If res AndAlso dp.Portate.QsDatiNumero(ist) > 0 AndAlso dp.Portate.QsDatiNumero(ist) = lma.Length Then
               ' Minimo dei risultati ottenuti applicando i vari metodi
               ' Resistenza laterale
               im = 0 : it = 0
               ' Both directions start from the first stored result. Later results then replace
               ' compression and tension separately. Example: with A at 100/80 and B at 90/95
               ' (compression/tension), the result takes compression 90 from B and tension 80 from
               ' A.
               dp.Portate.QscParz(ist) = dp.Portate.QsDati(ist, 0).Qsc / dp.Portate.QsDati(ist, 0).CoeffCuC
               dp.Portate.QstParz(ist) = dp.Portate.QsDati(ist, 0).Qst / dp.Portate.QsDati(ist, 0).CoeffCuT
               ' The per-point values start from the first result's own span.
               For k = dp.Portate.QsDati(ist, 0).QcIndice0 To dp.Portate.QsDati(ist, 0).QcIndice1
                    dp.Portate.QcFsc(k) = dp.Portate.QsDati(ist, 0).QcFsc(k) / dp.Portate.QsDati(ist, 0).CoeffCuC
                    dp.Portate.QcFst(k) = dp.Portate.QsDati(ist, 0).QcFst(k) / dp.Portate.QsDati(ist, 0).CoeffCuT
               Next
               dp.Portate.QsSDcParz(ist) = dp.Portate.QsDati(ist, 0).SDc / dp.Portate.QsDati(ist, 0).CoeffCuCPalo
               dp.Portate.QsSDtParz(ist) = dp.Portate.QsDati(ist, 0).SDt / dp.Portate.QsDati(ist, 0).CoeffCuTPalo
               For j = 1 To dp.Portate.QsDatiNumero(ist) - 1
                    ' Strict comparison keeps the earlier result on ties. When a later result is
                    ' lower, its compression point values are copied over that result's
                    ' QcIndice0..QcIndice1 span, and its compression s/D ratio replaces the
                    ' current one.
                    If dp.Portate.QscParz(ist) > dp.Portate.QsDati(ist, j).Qsc / dp.Portate.QsDati(ist, j).CoeffCuC Then
                         dp.Portate.QscParz(ist) = dp.Portate.QsDati(ist, j).Qsc / dp.Portate.QsDati(ist, j).CoeffCuC
                         For k = dp.Portate.QsDati(ist, j).QcIndice0 To dp.Portate.QsDati(ist, j).QcIndice1
                              dp.Portate.QcFsc(k) = dp.Portate.QsDati(ist, j).QcFsc(k) / dp.Portate.QsDati(ist, j).CoeffCuC
                         Next
                         dp.Portate.QsSDcParz(ist) = dp.Portate.QsDati(ist, j).SDc / dp.Portate.QsDati(ist, j).CoeffCuCPalo
                         im = j
                    End If
                    ' Tension is checked on its own, so a result can win tension without winning
                    ' compression. Only the tension values, tension points and tension s/D ratio
                    ' are replaced.
                    If dp.Portate.QstParz(ist) > dp.Portate.QsDati(ist, j).Qst / dp.Portate.QsDati(ist, j).CoeffCuT Then
                         dp.Portate.QstParz(ist) = dp.Portate.QsDati(ist, j).Qst / dp.Portate.QsDati(ist, j).CoeffCuT
                         For k = dp.Portate.QsDati(ist, j).QcIndice0 To dp.Portate.QsDati(ist, j).QcIndice1
                              dp.Portate.QcFst(k) = dp.Portate.QsDati(ist, j).QcFst(k) / dp.Portate.QsDati(ist, j).CoeffCuT
                         Next
                         dp.Portate.QsSDtParz(ist) = dp.Portate.QsDati(ist, j).SDt / dp.Portate.QsDati(ist, j).CoeffCuTPalo
                         it = j
                    End If
               Next
          Else
               ' Failure or a count mismatch gives zero capacity for the layer.
               dp.Portate.QscParz(ist) = 0
               dp.Portate.QstParz(ist) = 0
               For k = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                    dp.Portate.QcFsc(k) = 0
                    dp.Portate.QcFst(k) = 0
               Next
               dp.Portate.QsSDcParz(ist) = 0
               dp.Portate.QsSDtParz(ist) = 0
          End If
          ' Compone la relazione
          If Not rel Is Nothing Then
               r = New RelEParagrafo(rel.Relazione)
               If res Then
                    r.Inserisci("Q")
                    r.Inserisci("sc,d", RelStileTes.RelPosTesto.Pedice)
                    ' The closing sentence shows the minimum values and their s/D ratios as
                    ' percentages.
                    r.Inserisci(String.Format(" minima, su {0} metodi, vale ", dp.Portate.QsDatiNumero(ist)))
                    r.Inserisci(dp.Portate.QscParz(ist), UMisConvenzioni.Tipologia.Forza, rel.UMConvenzioni, umt)
                    r.Inserisci(String.Format(" (s/D={0:N2}%), ", dp.Portate.QsSDcParz(ist) * 100))
                    r.Inserisci("Q")
                    r.Inserisci("st,d", RelStileTes.RelPosTesto.Pedice)
                    r.Inserisci(dp.Portate.QstParz(ist), UMisConvenzioni.Tipologia.Forza, rel.UMConvenzioni, umt)
                    r.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QsSDtParz(ist) * 100))
               Else
                    r.Inserisci("Non è possibile calcolare la portata laterale minima, a causa degli errori.")
               End If
          End If
          ' Ritorna
          Return res
     End Function
     ' Calcola la portata laterale attraverso i metodi qs elencati, e ne sceglie il valore massimo
     ' Parametri:
     '     lma:      lista di metodi da applicare
     '     dp:       dati del palo
     '     ist:      indice dello strato
     '     fsic:     opzioni di calcolo
     '     rel:      relazione
     '     eer:      ascoltatore degli errori
     ' Ritorna:
     '     True se l'operazione riesce, False altrimenti
     Private Function CalcolaQsMassima(ByVal lma() As Geo.MCalPaloQs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
          ' Opzioni del testo
          Dim umt As UMis.OpzTesto
          ' Uses the default text options for the values in the closing sentence.
          umt = UMis.OpzTesto.Predefinito
          ' Definisce la relazione
          Dim res As Boolean
          Dim r As RelEParagrafo = Nothing
          If Not rel Is Nothing Then
               r = New RelEParagrafo(rel.Relazione)
               r.Inserisci("La portata laterale è calcolata scegliendo il valore massimo fra i risultati ottenuti applicando i seguenti metodi: ")
          End If
          ' Procede
          res = CalcolaQsElenco(lma, dp, ist, fsic, rel, eer)

          Dim j As Integer
          Dim k As Integer
          Dim im As Integer, it As Integer

          ' im and it record which stored result supplied the compression maximum and the tension
          ' maximum. The value -1 means no result was chosen.
          im = -1 : it = -1
          ' The maximum is taken only when every listed method succeeded and there is one stored
          ' result per method. Otherwise the layer is zeroed.
          If res AndAlso dp.Portate.QsDatiNumero(ist) > 0 AndAlso dp.Portate.QsDatiNumero(ist) = lma.Length Then
               ' Massimo dei risultati ottenuti applicando i vari metodi
               ' Resistenza laterale
               im = 0 : it = 0
               ' Both directions start from the first stored result. Later results then replace
               ' compression and tension separately. Example: with A at 100/80 and B at 90/95, the
               ' result takes compression 100 from A and tension 95 from B.
               dp.Portate.QscParz(ist) = dp.Portate.QsDati(ist, 0).Qsc / dp.Portate.QsDati(ist, 0).CoeffCuC
               dp.Portate.QstParz(ist) = dp.Portate.QsDati(ist, 0).Qst / dp.Portate.QsDati(ist, 0).CoeffCuT
               For k = dp.Portate.QsDati(ist, 0).QcIndice0 To dp.Portate.QsDati(ist, 0).QcIndice1
                    dp.Portate.QcFsc(k) = dp.Portate.QsDati(ist, 0).QcFsc(k) / dp.Portate.QsDati(ist, 0).CoeffCuC
                    dp.Portate.QcFst(k) = dp.Portate.QsDati(ist, 0).QcFst(k) / dp.Portate.QsDati(ist, 0).CoeffCuT
               Next
               dp.Portate.QsSDcParz(ist) = dp.Portate.QsDati(ist, 0).SDc / dp.Portate.QsDati(ist, 0).CoeffCuCPalo
               dp.Portate.QsSDtParz(ist) = dp.Portate.QsDati(ist, 0).SDt / dp.Portate.QsDati(ist, 0).CoeffCuTPalo
               For j = 1 To dp.Portate.QsDatiNumero(ist) - 1
                    ' Strict comparison keeps the earlier result on ties. A higher result replaces
                    ' the compression total, its point values over its own span, and the
                    ' compression s/D ratio.
                    If dp.Portate.QscParz(ist) < dp.Portate.QsDati(ist, j).Qsc / dp.Portate.QsDati(ist, j).CoeffCuC Then
                         dp.Portate.QscParz(ist) = dp.Portate.QsDati(ist, j).Qsc / dp.Portate.QsDati(ist, j).CoeffCuC
                         For k = dp.Portate.QsDati(ist, j).QcIndice0 To dp.Portate.QsDati(ist, j).QcIndice1
                              dp.Portate.QcFsc(k) = dp.Portate.QsDati(ist, j).QcFsc(k) / dp.Portate.QsDati(ist, j).CoeffCuC
                         Next
                         dp.Portate.QsSDcParz(ist) = dp.Portate.QsDati(ist, j).SDc / dp.Portate.QsDati(ist, j).CoeffCuCPalo
                         im = j
                    End If
                    ' Tension is checked on its own, and only the tension values, tension points
                    ' and tension s/D ratio are replaced.
                    If dp.Portate.QstParz(ist) < dp.Portate.QsDati(ist, j).Qst / dp.Portate.QsDati(ist, j).CoeffCuT Then
                         dp.Portate.QstParz(ist) = dp.Portate.QsDati(ist, j).Qst / dp.Portate.QsDati(ist, j).CoeffCuT
                         For k = dp.Portate.QsDati(ist, j).QcIndice0 To dp.Portate.QsDati(ist, j).QcIndice1
                              dp.Portate.QcFst(k) = dp.Portate.QsDati(ist, j).QcFst(k) / dp.Portate.QsDati(ist, j).CoeffCuT
                         Next
                         dp.Portate.QsSDtParz(ist) = dp.Portate.QsDati(ist, j).SDt / dp.Portate.QsDati(ist, j).CoeffCuTPalo
                         it = j
                    End If
               Next
          Else
               ' Failure or a count mismatch gives zero capacity for the layer.
               dp.Portate.QscParz(ist) = 0
               dp.Portate.QstParz(ist) = 0
               For k = dp.Portate.StQc0(ist) To dp.Portate.StQc1(ist)
                    dp.Portate.QcFsc(k) = 0
                    dp.Portate.QcFst(k) = 0
               Next
               dp.Portate.QsSDcParz(ist) = 0
               dp.Portate.QsSDtParz(ist) = 0
          End If
          ' Compone la relazione
          If Not rel Is Nothing Then
               r = New RelEParagrafo(rel.Relazione)
               If res Then
                    r.Inserisci("Q")
                    r.Inserisci("sc,d", RelStileTes.RelPosTesto.Pedice)
                    ' The closing sentence shows the maximum values and their s/D ratios as
                    ' percentages.
                    r.Inserisci(String.Format(" massima, su {0} metodi, vale ", dp.Portate.QsDatiNumero(ist)))
                    r.Inserisci(dp.Portate.QscParz(ist), UMisConvenzioni.Tipologia.Forza, rel.UMConvenzioni, umt)
                    r.Inserisci(String.Format(" (s/D={0:N2}%), ", dp.Portate.QsSDcParz(ist) * 100))
                    r.Inserisci("Q")
                    r.Inserisci("st,d", RelStileTes.RelPosTesto.Pedice)
                    r.Inserisci(dp.Portate.QstParz(ist), UMisConvenzioni.Tipologia.Forza, rel.UMConvenzioni, umt)
                    r.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QsSDtParz(ist) * 100))
               Else
                    r.Inserisci("Non è possibile calcolare la portata laterale massima, a causa degli errori.")
               End If
          End If
          ' Ritorna
          Return res
     End Function
     ' Determina il numero di metodi con una data indicazione tra quelli contenuti in un elenco
     ' Parametri:
     '     mc:       elenco di metodi
     '     dp:       dati del palo
     '     ist:      indice dello strato
     '     i:        indicazione da contare
     ' Ritorna:
     '     numero di metodi con l'indicazione richiesta
     Private Function IndicatiElenco(ByVal mc() As Geo.MCalPaloQs, ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal i As Geo.MCalIndicazione) As Integer
          ' Indicato is called with False and no report object, unlike in Imposta. Only results
          ' equal to i are counted.
          Dim n As Integer, mdt As GeoPaloMetQs
          n = 0
          For x As Integer = 0 To mc.Length - 1
               mdt = DatiMetodoQs(mc(x))
               ' Every entry in mc must map to a data object, so the list is expected to come from
               ' ElencoMetodiAttivi.
               If mdt.Indicato(dp, ist, False) = i Then n += 1
          Next
          Return n
     End Function
     ' Procede al controllo dei dati di input
     ' Restituisce il numero di errori riscontrati
     Overloads Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
          ' Passes a new ErrAscoltaEccezione to the overload below and returns the number of
          ' errors it reports.
          Dim aee As New ErrAscoltaEccezione(Nothing, False)
          Return Controlla(aee)
     End Function
     Overloads Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla
          Dim err0 As Integer
          ' Errors are counted against the listener's starting total, so a listener that already
          ' holds errors returns only the new ones. Example: 3 before and 5 after returns 2.
          err0 = aee.NumeroErrori
          ' Controlla le proprieta di ciascun metodo
          Dim lma() As Geo.MCalPaloQs, mdt As GeoPaloMetQs
          ' Only active methods are checked. An inactive method's data is not examined, even if it
          ' holds values that would fail a check.
          lma = ElencoMetodiAttivi()
          For i As Integer = 0 To lma.Length - 1
               mdt = DatiMetodoQs(lma(i))
               mdt.Controlla(aee)
          Next
          Return aee.NumeroErrori - err0
     End Function
#Region "ICloneable"
     ' Implementazione esplicita di ICloneable
     Private Function IClonable_Clone() As Object Implements System.ICloneable.Clone
          ' The interface member forwards to the typed Clone, so both routes copy every sub-object
          ' through the copy constructor.
          Return Me.Clone()
     End Function
     ' Clonazione pubblica dell'oggetto
     Public Shadows Function Clone() As GeoPaloInsMetQs
          ' Uses the copy constructor, which rebuilds every sub-object from its source.
          Return New GeoPaloInsMetQs(Me)
     End Function
#End Region
#Region "Overrides"
     ' Override della funzione che determina l'uguaglianza tra due oggetti
     Public Overrides Function Equals(ByVal obj As Object) As Boolean
          If obj Is Nothing Then Return False
          Dim o As GeoPaloInsMetQs
          If Not TypeOf obj Is GeoPaloInsMetQs Then Return False
          o = CType(obj, GeoPaloInsMetQs)
          ' Compares the merge rule, flags, weights, every method's data (active or not) and the
          ' curves. Sub-objects go through Object.Equals, so two Nothing members count as equal.
          If m_mc <> o.m_mc Then Return False
          If Not Object.Equals(m_mat, o.m_mat) Then Return False
          If Not Object.Equals(m_mco, o.m_mco) Then Return False
          If Not Object.Equals(m_qs_asseg, o.m_qs_asseg) Then Return False
          If Not Object.Equals(m_qs_gener, o.m_qs_gener) Then Return False
          If Not Object.Equals(m_qs_kulha, o.m_qs_kulha) Then Return False
          If Not Object.Equals(m_qs_meyer, o.m_qs_meyer) Then Return False
          If Not Object.Equals(m_qs_debee, o.m_qs_debee) Then Return False
          If Not Object.Equals(m_qs_reese, o.m_qs_reese) Then Return False
          If Not Object.Equals(m_qs_reone, o.m_qs_reone) Then Return False
          If Not Object.Equals(m_qs_meard, o.m_qs_meard) Then Return False
          If Not Object.Equals(m_qs_malfa, o.m_qs_malfa) Then Return False
          If Not Object.Equals(m_qs_mbeta, o.m_qs_mbeta) Then Return False
          If Not Object.Equals(m_qs_busdo, o.m_qs_busdo) Then Return False
          If Not Object.Equals(m_qs_asgit, o.m_qs_asgit) Then Return False
          If Not Object.Equals(m_qs_rocci, o.m_qs_rocci) Then Return False
          If Not Object.Equals(m_qs_avvit, o.m_qs_avvit) Then Return False
          If Not Object.Equals(m_ct, o.m_ct) Then Return False
          Return True
     End Function
     ' Overload degli operatori di uguaglianza/diversita
     Public Overloads Shared Operator =(ByVal a As GeoPaloInsMetQs, ByVal b As GeoPaloInsMetQs) As Boolean
          ' A Nothing left operand equals only a Nothing right operand. Otherwise the comparison
          ' is delegated to Equals.
          If a Is Nothing Then Return b Is Nothing
          Return a.Equals(b)
     End Operator
     Public Overloads Shared Operator <>(ByVal a As GeoPaloInsMetQs, ByVal b As GeoPaloInsMetQs) As Boolean
          Return Not (a = b)
     End Operator
#End Region
#Region "IXmlConvertibile"
     ' Conversione in XML
     ' Parametri:
     '     wrt:      XmlWriter da utilizzare
     '     ns_uri:   namespace per gli elementi
     Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
          ' Writes version 3.0: the versione and mc attributes, then the children in fixed order
          ' (flags, weights, the fourteen method elements from Assegnato to Avvitato, then the
          ' curves). ConvertiDaXml reads the children by position, so this order must stay in step
          ' with it.
          wrt.WriteStartElement("GeoPaloInsMetQs", ns_uri)
          wrt.WriteAttributeString("versione", ns_uri, "3.0")
          ' The merge rule is written as its integer value, so the enum's member order is part of
          ' the saved format.
          wrt.WriteAttributeString("mc", ns_uri, System.Xml.XmlConvert.ToString(CInt(m_mc)))
          m_mat.ConvertiInXml(wrt, ns_uri)
          m_mco.ConvertiInXml(wrt, ns_uri)
          m_qs_asseg.ConvertiInXml(wrt, ns_uri)
          m_qs_gener.ConvertiInXml(wrt, ns_uri)
          m_qs_kulha.ConvertiInXml(wrt, ns_uri)
          m_qs_meyer.ConvertiInXml(wrt, ns_uri)
          m_qs_debee.ConvertiInXml(wrt, ns_uri)
          m_qs_reese.ConvertiInXml(wrt, ns_uri)
          m_qs_reone.ConvertiInXml(wrt, ns_uri)
          m_qs_meard.ConvertiInXml(wrt, ns_uri)
          m_qs_malfa.ConvertiInXml(wrt, ns_uri)
          m_qs_mbeta.ConvertiInXml(wrt, ns_uri)
          m_qs_busdo.ConvertiInXml(wrt, ns_uri)
          m_qs_asgit.ConvertiInXml(wrt, ns_uri)
          m_qs_rocci.ConvertiInXml(wrt, ns_uri)
          m_qs_avvit.ConvertiInXml(wrt, ns_uri)
          ' The curves come last, after all method data, matching the order ConvertiDaXml expects
          ' for version 2.0 and later.
          m_ct.ConvertiInXml(wrt, ns_uri)
          wrt.WriteEndElement()
     End Sub
     ' Decodifica da XML
     ' Parametri:
     '     rdr:      XmlReader da utilizzare
     '     ns_uri:   namespace degli elementi
     Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
          ' a holds the local name of each attribute after versione, and d0 holds the depth of
          ' this element.
          Dim a As String
          Dim d0 As Integer
          ' Riconosce l'elemento
          If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloInsMetQs" Then
               Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetQs", rdr.LocalName)
          End If
          ' Decodifica gli attributi
          If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then
               Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetQs", "versione")
          End If
          ' Accepts versions 1.0, 2.0 and 3.0. Version 3.0 adds the Avvitato method element, and
          ' version 2.0 adds the curves.
          If rdr.Value <> "1.0" AndAlso rdr.Value <> "2.0" AndAlso rdr.Value <> "3.0" Then
               Throw New ErrXmlConvVersioneException("GeoPaloInsMetQs", rdr.Value)
          End If
          ' The version is parsed to a number for the v >= 2 and v >= 3 tests.
          Dim v As Double = Xml.XmlConvert.ToDouble(rdr.Value)
          ' mc is read if present. If it is absent, m_mc keeps its current value. An integer
          ' outside the enum is stored as it is and later reaches the Case Else branches.
          While rdr.MoveToNextAttribute()
               a = rdr.LocalName
               If a = "mc" Then
                    m_mc = CType(Xml.XmlConvert.ToInt32(rdr.Value), MetCalPortata)
               End If
          End While
          ' Moves back from the attributes to the element, so Depth and Read refer to the element
          ' itself.
          rdr.MoveToElement()
          d0 = rdr.Depth
          ' If the element has no children, this Read lands at depth d0 or shallower and decoding
          ' returns, leaving every sub-object as it was.
          rdr.Read()
          ' Decodifica gli elementi figli
          If rdr.Depth <= d0 Then Exit Sub
          ' Skips non-element nodes before each child. Reaching depth d0 means the element closed
          ' early, and the remaining sub-objects keep their current values.
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          ' Children are taken strictly by position. MetAttivi and MetCoefficienti check their own
          ' element names and throw if the order is wrong.
          m_mat.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_mco.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_asseg.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_gener.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_kulha.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_meyer.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_debee.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_reese.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_reone.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_meard.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_malfa.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_mbeta.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_busdo.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_asgit.ConvertiDaXml(rdr, ns_uri)
          Do While rdr.NodeType <> Xml.XmlNodeType.Element
               rdr.Read()
               If rdr.Depth <= d0 Then Exit Sub
          Loop
          m_qs_rocci.ConvertiDaXml(rdr, ns_uri)
          ' The Avvitato method element follows Roccia only from version 3.0. Older data gets a
          ' newly built default Avvitato data object.
          If v >= 3 Then
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_qs_avvit.ConvertiDaXml(rdr, ns_uri)
          Else
               m_qs_avvit = New GeoPaloMetQsAvvitato()
          End If
          ' The curves follow the method data only from version 2.0. Version 1.0 data gets a new
          ' default curve set.
          If v >= 2 Then
               Do While rdr.NodeType <> Xml.XmlNodeType.Element
                    rdr.Read()
                    If rdr.Depth <= d0 Then Exit Sub
               Loop
               m_ct.ConvertiDaXml(rdr, ns_uri)
          Else
               m_ct = New CurveTrasferimento()
          End If
          ' Reached only after all expected children were read. XmlConv.XmlEsciDaElemento receives
          ' the element's depth d0 to finish with this element.
          XmlConv.XmlEsciDaElemento(rdr, d0)
     End Sub
     ' Nome dell'elemento
     '     ns_prefix: prefisso del namespace
     Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
          ' With a prefix the name comes back as prefix:name. Nothing or an empty prefix gives the
          ' bare name, which ConvertiDaXml checks as the local name.
          If String.IsNullOrEmpty(ns_prefix) Then
               Return "GeoPaloInsMetQs"
          Else
               Return ns_prefix & ":GeoPaloInsMetQs"
          End If
     End Function
#End Region
End Class

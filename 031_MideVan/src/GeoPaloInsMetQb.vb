' Stores how the base capacity of a pile is configured and computed: which calculation methods are
' active, their weights, the rule that combines several results, the per-method input data and the
' load-transfer curves. CalcolaQb and CalcolaQaac read the active list from MetAttivi and branch.
' With no method, the capacity is set to zero; with one, the work goes to GeoPalo.CalcolaPortata;
' with several, each method writes its result into dp.Portate and the results are then combined by
' mean, weighted mean (weights from MetCoefficienti), minimum or maximum. Imposta clears flags and
' weights and then activates the methods that report Indicato for a stratum. Copies are built
' through copy constructors, Equals compares field by field, and the XML reader relies on child
' elements coming in the same order the writer emits them.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Xml

''' <summary>
''' Contiene le informazioni su come sono inseriti nella scheda di
''' input i metodi di calcolo della portata di base, indica quali sono
''' i metodi attivi e quale metodo di calcolo della portata viene utilizzato.
''' </summary>
<Serializable()> Public NotInheritable Class GeoPaloInsMetQb
  Implements System.ICloneable, IErrAutoDiagnosi, IXmlConvertibile


#Region "Tipi innestatin"

  ''' <summary>
  ''' Indica qual'è il metodo per combinare i risultati dei diversi metodi attivi per il calcolo della portata.
  ''' </summary>
  <Serializable()> Public Enum MetCalPortata
    ''' <summary>
    ''' Arithmetic mean of the normalised results; the rule is read only when two or more methods
    ''' are active. ConvertiInXml stores m_mc as CInt of this enum, so member order fixes the
    ''' integers in saved files: moving Media after Minima would make a stored 0 load as a different
    ''' rule.
    ''' </summary>
    Media
    MediaPesata
    Minima
    Massima
  End Enum

  ''' <summary>
  ''' Descrizione dei metodi attivi.
  ''' </summary>
  <Serializable()> Public NotInheritable Class MetAttivi
    Implements System.ICloneable, IXmlConvertibile

    ''' <summary>
    ''' Costruttore predefinito per la classe MetAttivi.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Costruttore per la classe MetAttivi copiando da un altro oggetto.
    ''' </summary>
    Public Sub New(ByVal m As MetAttivi)
      ' Copies all eleven flags by value. A new calculation method needs a field here and also in
      ' Equals, both XML routines, Attivo, Attiva, AttivaTutti, NumeroMetodiAttivi and
      ' ElencoMetodiAttivi, or it will be lost in copies, comparisons or saved files.
      m_qb_asseg_at = m.m_qb_asseg_at
      m_qb_vesic_at = m.m_qb_vesic_at
      m_qb_prspt_at = m.m_qb_prspt_at
      m_qb_prcpt_at = m.m_qb_prcpt_at
      m_qb_jalan_at = m.m_qb_jalan_at
      m_qb_reone_at = m.m_qb_reone_at
      m_qb_berez_at = m.m_qb_berez_at
      m_qb_coesi_at = m.m_qb_coesi_at
      m_qb_asgit_at = m.m_qb_asgit_at
      m_qb_rocci_at = m.m_qb_rocci_at
      m_qb_avvit_at = m.m_qb_avvit_at
    End Sub

    ' Flag di attivazione dei vari metodi disponibili.
    Private m_qb_asseg_at As Boolean = False
    Private m_qb_vesic_at As Boolean = False
    Private m_qb_prspt_at As Boolean = False
    Private m_qb_prcpt_at As Boolean = False
    Private m_qb_jalan_at As Boolean = False
    Private m_qb_reone_at As Boolean = False
    Private m_qb_berez_at As Boolean = False
    Private m_qb_coesi_at As Boolean = False
    Private m_qb_asgit_at As Boolean = False
    Private m_qb_rocci_at As Boolean = False
    Private m_qb_avvit_at As Boolean = False

    ''' <summary>
    ''' Flag di attivazione del metodo.
    ''' </summary>
    Public Property MetAssegnatoAttivo() As Boolean
      Get
        Return m_qb_asseg_at
      End Get
      Set(ByVal value As Boolean)
        m_qb_asseg_at = value
      End Set
    End Property

    ''' <summary>
    ''' Flag di attivazione del metodo.
    ''' </summary>
    Public Property MetVesicAttivo() As Boolean
      Get
        Return m_qb_vesic_at
      End Get
      Set(ByVal value As Boolean)
        m_qb_vesic_at = value
      End Set
    End Property

    ''' <summary>
    ''' Flag di attivazione del metodo.
    ''' </summary>
    Public Property MetProvaSPTAttivo() As Boolean
      Get
        Return m_qb_prspt_at
      End Get
      Set(ByVal value As Boolean)
        m_qb_prspt_at = value
      End Set
    End Property

    ''' <summary>
    ''' Flag di attivazione del metodo.
    ''' </summary>
    Public Property MetProvaCPTAttivo() As Boolean
      Get
        Return m_qb_prcpt_at
      End Get
      Set(ByVal value As Boolean)
        m_qb_prcpt_at = value
      End Set
    End Property

    ''' <summary>
    ''' Flag di attivazione del metodo.
    ''' </summary>
    Public Property MetJamLanAttivo() As Boolean
      Get
        Return m_qb_jalan_at
      End Get
      Set(ByVal value As Boolean)
        m_qb_jalan_at = value
      End Set
    End Property

    ''' <summary>
    ''' Flag di attivazione del metodo.
    ''' </summary>
    Public Property MetReeseONeillAttivo() As Boolean
      Get
        Return m_qb_reone_at
      End Get
      Set(ByVal value As Boolean)
        m_qb_reone_at = value
      End Set
    End Property

    ''' <summary>
    ''' Flag di attivazione del metodo.
    ''' </summary>
    Public Property MetBerezantzevAttivo() As Boolean
      Get
        Return m_qb_berez_at
      End Get
      Set(ByVal value As Boolean)
        m_qb_berez_at = value
      End Set
    End Property

    ''' <summary>
    ''' Flag di attivazione del metodo.
    ''' </summary>
    Public Property MetCoesivoAttivo() As Boolean
      Get
        Return m_qb_coesi_at
      End Get
      Set(ByVal value As Boolean)
        m_qb_coesi_at = value
      End Set
    End Property

    ''' <summary>
    ''' Flag di attivazione del metodo.
    ''' </summary>
    Public Property MetAgiAttivo() As Boolean
      Get
        Return m_qb_asgit_at
      End Get
      Set(ByVal value As Boolean)
        m_qb_asgit_at = value
      End Set
    End Property

    ''' <summary>
    ''' Flag di attivazione del metodo.
    ''' </summary>
    Public Property MetRocciaAttivo() As Boolean
      Get
        Return m_qb_rocci_at
      End Get
      Set(ByVal value As Boolean)
        m_qb_rocci_at = value
      End Set
    End Property

    ''' <summary>
    ''' Flag di attivazione del metodo.
    ''' </summary>
    Public Property MetAvvitatoAttivo() As Boolean
      Get
        Return m_qb_avvit_at
      End Get
      Set(ByVal value As Boolean)
        m_qb_avvit_at = value
      End Set
    End Property

    ''' <summary>
    ''' Flag di attivazione del metodo <paramref name="m"/> specificato.
    ''' </summary>
    Public Function Attivo(ByVal m As Geo.MCalPaloQb) As Boolean
      ' Maps an enum value to its flag. Any value that has no field here (for example Disattiva,
      ' which Imposta skips) reports False, so it is never counted as active.
      Select Case m
        Case Geo.MCalPaloQb.Assegnato
          Return m_qb_asseg_at
        Case Geo.MCalPaloQb.Vesic
          Return m_qb_vesic_at
        Case Geo.MCalPaloQb.ProvaSPT
          Return m_qb_prspt_at
        Case Geo.MCalPaloQb.ProvaCPT
          Return m_qb_prcpt_at
        Case Geo.MCalPaloQb.JamiolkowskiLancellotta
          Return m_qb_jalan_at
        Case Geo.MCalPaloQb.ReeseONeill
          Return m_qb_reone_at
        Case Geo.MCalPaloQb.Berezantzev
          Return m_qb_berez_at
        Case Geo.MCalPaloQb.Coesivo
          Return m_qb_coesi_at
        Case Geo.MCalPaloQb.AGI
          Return m_qb_asgit_at
        Case Geo.MCalPaloQb.Roccia
          Return m_qb_rocci_at
        Case Geo.MCalPaloQb.Avvitato
          Return m_qb_avvit_at
        Case Else
          Return False
      End Select
    End Function

    ''' <summary>
    ''' Flag di attivazione del metodo <paramref name="m"/> specificato.
    ''' </summary>
    Public Sub Attiva(ByVal m As Geo.MCalPaloQb, ByVal at As Boolean)
      ' Sets the flag that matches m. A value outside the eleven listed cases matches no branch
      ' and leaves every flag unchanged, with no error raised.
      Select Case m
        Case Geo.MCalPaloQb.Assegnato
          m_qb_asseg_at = at
        Case Geo.MCalPaloQb.Vesic
          m_qb_vesic_at = at
        Case Geo.MCalPaloQb.ProvaSPT
          m_qb_prspt_at = at
        Case Geo.MCalPaloQb.ProvaCPT
          m_qb_prcpt_at = at
        Case Geo.MCalPaloQb.JamiolkowskiLancellotta
          m_qb_jalan_at = at
        Case Geo.MCalPaloQb.ReeseONeill
          m_qb_reone_at = at
        Case Geo.MCalPaloQb.Berezantzev
          m_qb_berez_at = at
        Case Geo.MCalPaloQb.Coesivo
          m_qb_coesi_at = at
        Case Geo.MCalPaloQb.AGI
          m_qb_asgit_at = at
        Case Geo.MCalPaloQb.Roccia
          m_qb_rocci_at = at
        Case Geo.MCalPaloQb.Avvitato
          m_qb_avvit_at = at
      End Select
    End Sub

    ''' <summary>
    ''' Attiva o disattiva tutti i metodi impostando lo stesso valore <paramref name="at"/> per tutti gli indicatori.
    ''' </summary>
    Public Sub AttivaTutti(ByVal at As Boolean)
      ' Writes the same value into all eleven flags. Imposta calls this with False before it
      ' decides which methods to turn back on.
      m_qb_asseg_at = at
      m_qb_vesic_at = at
      m_qb_prspt_at = at
      m_qb_prcpt_at = at
      m_qb_jalan_at = at
      m_qb_reone_at = at
      m_qb_berez_at = at
      m_qb_coesi_at = at
      m_qb_asgit_at = at
      m_qb_rocci_at = at
      m_qb_avvit_at = at
    End Sub

    ''' <summary>
    ''' Numero di metodi attivi.
    ''' </summary>
    Public Function NumeroMetodiAttivi() As Integer
      ' Counts the flags that are True, one check per method, so the result runs from 0 to 11 and
      ' always equals the length of the array from ElencoMetodiAttivi.
      Dim nt As Integer
      nt = 0
      If m_qb_asseg_at Then nt += 1
      If m_qb_vesic_at Then nt += 1
      If m_qb_prspt_at Then nt += 1
      If m_qb_prcpt_at Then nt += 1
      If m_qb_jalan_at Then nt += 1
      If m_qb_reone_at Then nt += 1
      If m_qb_berez_at Then nt += 1
      If m_qb_coesi_at Then nt += 1
      If m_qb_asgit_at Then nt += 1
      If m_qb_rocci_at Then nt += 1
      If m_qb_avvit_at Then nt += 1
      Return nt
    End Function

    ''' <summary>
    ''' Restituisce la lista dei metodi attivi.
    ''' </summary>
    Public Function ElencoMetodiAttivi() As Geo.MCalPaloQb()
      ' The order of these checks, not the enum's numeric order, fixes the array order. That order
      ' drives the order in which CalcolaQbElenco computes and reports results, the name order in
      ' Descrizione, and which entry wins a tie in the minimum and maximum rules. Example: with
      ' Vesic and AGI active the result is {Vesic, AGI}.
      Dim lmt As List(Of Geo.MCalPaloQb)
      lmt = New List(Of Geo.MCalPaloQb)
      If m_qb_asseg_at Then lmt.Add(Geo.MCalPaloQb.Assegnato)
      If m_qb_vesic_at Then lmt.Add(Geo.MCalPaloQb.Vesic)
      If m_qb_prspt_at Then lmt.Add(Geo.MCalPaloQb.ProvaSPT)
      If m_qb_prcpt_at Then lmt.Add(Geo.MCalPaloQb.ProvaCPT)
      If m_qb_jalan_at Then lmt.Add(Geo.MCalPaloQb.JamiolkowskiLancellotta)
      If m_qb_reone_at Then lmt.Add(Geo.MCalPaloQb.ReeseONeill)
      If m_qb_berez_at Then lmt.Add(Geo.MCalPaloQb.Berezantzev)
      If m_qb_coesi_at Then lmt.Add(Geo.MCalPaloQb.Coesivo)
      If m_qb_asgit_at Then lmt.Add(Geo.MCalPaloQb.AGI)
      If m_qb_rocci_at Then lmt.Add(Geo.MCalPaloQb.Roccia)
      If m_qb_avvit_at Then lmt.Add(Geo.MCalPaloQb.Avvitato)
      Return lmt.ToArray
    End Function

    ''' <summary>
    ''' The explicit ICloneable implementation is private and forwards to the typed Clone below, so
    ''' callers holding a MetAttivi get a MetAttivi back without a cast.
    ''' </summary>
    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
      Return Me.Clone()
    End Function

    ''' <summary>
    ''' Builds the copy through the copy constructor, so the clone's flags are independent values
    ''' and changing one object leaves the other as it was.
    ''' </summary>
    Public Shadows Function Clone() As MetAttivi
      Return New MetAttivi(Me)
    End Function

    ''' <summary>
    ''' Two instances are equal only when all eleven flags match; a Nothing argument or an object of
    ''' another type returns False before any field is read.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      Dim o As MetAttivi
      If obj Is Nothing Then Return False
      If Not (TypeOf (obj) Is MetAttivi) Then Return False
      o = CType(obj, MetAttivi)
      If m_qb_asseg_at <> o.m_qb_asseg_at Then Return False
      If m_qb_vesic_at <> o.m_qb_vesic_at Then Return False
      If m_qb_prspt_at <> o.m_qb_prspt_at Then Return False
      If m_qb_prcpt_at <> o.m_qb_prcpt_at Then Return False
      If m_qb_jalan_at <> o.m_qb_jalan_at Then Return False
      If m_qb_reone_at <> o.m_qb_reone_at Then Return False
      If m_qb_berez_at <> o.m_qb_berez_at Then Return False
      If m_qb_coesi_at <> o.m_qb_coesi_at Then Return False
      If m_qb_asgit_at <> o.m_qb_asgit_at Then Return False
      If m_qb_rocci_at <> o.m_qb_rocci_at Then Return False
      If m_qb_avvit_at <> o.m_qb_avvit_at Then Return False
      Return True
    End Function
    ''' <summary>
    ''' A Nothing left operand equals only a Nothing right operand.
    ''' </summary>
    Public Shared Operator =(ByVal a As MetAttivi, _
                             ByVal b As MetAttivi) As Boolean
      If a Is Nothing Then Return b Is Nothing
      Return a.Equals(b)
    End Operator
    Public Shared Operator <>(ByVal a As MetAttivi, _
                              ByVal b As MetAttivi) As Boolean
      ' Defined as the negation of =, so two Nothing operands give False and one Nothing operand
      ' gives True.
      Return Not (a = b)
    End Operator

#Region "Interfaccia a IXmlConvertibile"

    ''' <summary>
    ''' Writes one empty element whose attributes hold version "1.0" and each flag. XmlConvert
    ''' writes the flags as lowercase "true"/"false" whatever the current culture. Attribute names
    ''' are qualified with the same namespace as the element.
    ''' </summary>
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
      wrt.WriteStartElement("GeoPaloInsMetQb_MetAttivi", ns_uri)
      wrt.WriteAttributeString("versione", ns_uri, "1.0")
      wrt.WriteAttributeString("qb_asseg_at", ns_uri, XmlConvert.ToString(m_qb_asseg_at))
      wrt.WriteAttributeString("qb_vesic_at", ns_uri, XmlConvert.ToString(m_qb_vesic_at))
      wrt.WriteAttributeString("qb_prspt_at", ns_uri, XmlConvert.ToString(m_qb_prspt_at))
      wrt.WriteAttributeString("qb_prcpt_at", ns_uri, XmlConvert.ToString(m_qb_prcpt_at))
      wrt.WriteAttributeString("qb_jalan_at", ns_uri, XmlConvert.ToString(m_qb_jalan_at))
      wrt.WriteAttributeString("qb_reone_at", ns_uri, XmlConvert.ToString(m_qb_reone_at))
      wrt.WriteAttributeString("qb_berez_at", ns_uri, XmlConvert.ToString(m_qb_berez_at))
      wrt.WriteAttributeString("qb_coesi_at", ns_uri, XmlConvert.ToString(m_qb_coesi_at))
      wrt.WriteAttributeString("qb_asgit_at", ns_uri, XmlConvert.ToString(m_qb_asgit_at))
      wrt.WriteAttributeString("qb_rocci_at", ns_uri, XmlConvert.ToString(m_qb_rocci_at))
      wrt.WriteAttributeString("qb_avvit_at", ns_uri, XmlConvert.ToString(m_qb_avvit_at))
      wrt.WriteEndElement()
    End Sub

    ''' <summary>
    ''' The reader must sit on this element's start tag. The version must be the first attribute and
    ''' only "1.0" is accepted; any other case throws one of the project's XML conversion exceptions
    ''' before any field changes.
    ''' </summary>
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
      If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloInsMetQb_MetAttivi" Then
        Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetQb_MetAttivi", rdr.LocalName)
      End If
      ' MoveToFirstAttribute leaves the reader on the version attribute; the later
      ' MoveToNextAttribute loop goes on from there, so the version is never read again as a flag.
      If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then
        Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetQb_MetAttivi", "versione")
      End If
      If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloInsMetQb_MetAttivi", rdr.Value)
      ' Resets only the screw-pile flag before the loop. If the element has no qb_avvit_at
      ' attribute, that flag ends up False, while every other flag keeps its current value when
      ' its attribute is missing.
      m_qb_avvit_at = False
      ' Reads the attributes in any order. Unknown names are skipped. A value that is not a valid
      ' XML boolean makes XmlConvert.ToBoolean throw, and fields read before it keep their new
      ' values.
      While rdr.MoveToNextAttribute
        Select Case rdr.LocalName
          Case "qb_asseg_at" : m_qb_asseg_at = XmlConvert.ToBoolean(rdr.Value)
          Case "qb_vesic_at" : m_qb_vesic_at = XmlConvert.ToBoolean(rdr.Value)
          Case "qb_prspt_at" : m_qb_prspt_at = XmlConvert.ToBoolean(rdr.Value)
          Case "qb_prcpt_at" : m_qb_prcpt_at = XmlConvert.ToBoolean(rdr.Value)
          Case "qb_jalan_at" : m_qb_jalan_at = XmlConvert.ToBoolean(rdr.Value)
          Case "qb_reone_at" : m_qb_reone_at = XmlConvert.ToBoolean(rdr.Value)
          Case "qb_berez_at" : m_qb_berez_at = XmlConvert.ToBoolean(rdr.Value)
          Case "qb_coesi_at" : m_qb_coesi_at = XmlConvert.ToBoolean(rdr.Value)
          Case "qb_asgit_at" : m_qb_asgit_at = XmlConvert.ToBoolean(rdr.Value)
          Case "qb_rocci_at" : m_qb_rocci_at = XmlConvert.ToBoolean(rdr.Value)
          Case "qb_avvit_at" : m_qb_avvit_at = XmlConvert.ToBoolean(rdr.Value)
        End Select
      End While
      ' Moves the reader past this empty element, so the parent's Do Until loop begins its search
      ' for the next sibling element from there.
      rdr.Skip()
    End Sub

    ''' <summary>
    ''' Builds the tag name for lookups. A Nothing or empty prefix gives the bare name; prefix "g"
    ''' gives "g:GeoPaloInsMetQb_MetAttivi". The colon is added only when a prefix is present.
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
      If String.IsNullOrEmpty(ns_prefix) Then
        Return "GeoPaloInsMetQb_MetAttivi"
      Else
        Return ns_prefix + ":GeoPaloInsMetQb_MetAttivi"
      End If
    End Function

#End Region

  End Class

  ''' <summary>
  ''' Coefficienti dei metodi per la media pesata.
  ''' </summary>
  <Serializable()> Public NotInheritable Class MetCoefficienti
    Implements System.ICloneable, IXmlConvertibile

    ''' <summary>
    ''' Costruttore predefinito per la classe MetCoefficienti.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Costruttore per la classe MetCoefficienti copiando da un altro oggetto.
    ''' </summary>
    Public Sub New(ByVal m As MetCoefficienti)
      ' Copies all eleven weights by value; every field added to this class needs a line here, in
      ' Equals and in both XML routines.
      m_qb_asseg_co = m.m_qb_asseg_co
      m_qb_vesic_co = m.m_qb_vesic_co
      m_qb_prspt_co = m.m_qb_prspt_co
      m_qb_prcpt_co = m.m_qb_prcpt_co
      m_qb_jalan_co = m.m_qb_jalan_co
      m_qb_reone_co = m.m_qb_reone_co
      m_qb_berez_co = m.m_qb_berez_co
      m_qb_coesi_co = m.m_qb_coesi_co
      m_qb_asgit_co = m.m_qb_asgit_co
      m_qb_rocci_co = m.m_qb_rocci_co
      m_qb_avvit_co = m.m_qb_avvit_co
    End Sub

    ' Coefficienti da applicare nella media pesata dei risultati.
    Private m_qb_asseg_co As Double = 1
    Private m_qb_vesic_co As Double = 1
    Private m_qb_prspt_co As Double = 1
    Private m_qb_prcpt_co As Double = 1
    Private m_qb_jalan_co As Double = 1
    Private m_qb_reone_co As Double = 1
    Private m_qb_berez_co As Double = 1
    Private m_qb_coesi_co As Double = 1
    Private m_qb_asgit_co As Double = 1
    Private m_qb_rocci_co As Double = 1
    Private m_qb_avvit_co As Double = 1

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Property MetAssegnatoCoef() As Double
      Get
        Return m_qb_asseg_co
      End Get
      Set(ByVal value As Double)
        m_qb_asseg_co = value
      End Set
    End Property

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Property MetVesicCoef() As Double
      Get
        Return m_qb_vesic_co
      End Get
      Set(ByVal value As Double)
        m_qb_vesic_co = value
      End Set
    End Property

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Property MetProvaSPTCoef() As Double
      Get
        Return m_qb_prspt_co
      End Get
      Set(ByVal value As Double)
        m_qb_prspt_co = value
      End Set
    End Property

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Property MetProvaCPTCoef() As Double
      Get
        Return m_qb_prcpt_co
      End Get
      Set(ByVal value As Double)
        m_qb_prcpt_co = value
      End Set
    End Property

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Property MetJamLanCoef() As Double
      Get
        Return m_qb_jalan_co
      End Get
      Set(ByVal value As Double)
        m_qb_jalan_co = value
      End Set
    End Property

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Property MetReeseONeillCoef() As Double
      Get
        Return m_qb_reone_co
      End Get
      Set(ByVal value As Double)
        m_qb_reone_co = value
      End Set
    End Property

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Property MetBerezantzevCoef() As Double
      Get
        Return m_qb_berez_co
      End Get
      Set(ByVal value As Double)
        m_qb_berez_co = value
      End Set
    End Property

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Property MetCoesivoCoef() As Double
      Get
        Return m_qb_coesi_co
      End Get
      Set(ByVal value As Double)
        m_qb_coesi_co = value
      End Set
    End Property

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Property MetAgiCoef() As Double
      Get
        Return m_qb_asgit_co
      End Get
      Set(ByVal value As Double)
        m_qb_asgit_co = value
      End Set
    End Property

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Property MetRocciaCoef() As Double
      Get
        Return m_qb_rocci_co
      End Get
      Set(ByVal value As Double)
        m_qb_rocci_co = value
      End Set
    End Property

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Property MetAvvitatoCoef() As Double
      Get
        Return m_qb_avvit_co
      End Get
      Set(ByVal value As Double)
        m_qb_avvit_co = value
      End Set
    End Property

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Function Coefficiente(ByVal m As Geo.MCalPaloQb) As Double
      ' Returns the weight for method m. Values outside the eleven cases return 0, so such a
      ' method would add nothing to the weight sum in the weighted-mean rules.
      Select Case m
        Case Geo.MCalPaloQb.Assegnato
          Return m_qb_asseg_co
        Case Geo.MCalPaloQb.Vesic
          Return m_qb_vesic_co
        Case Geo.MCalPaloQb.ProvaSPT
          Return m_qb_prspt_co
        Case Geo.MCalPaloQb.ProvaCPT
          Return m_qb_prcpt_co
        Case Geo.MCalPaloQb.JamiolkowskiLancellotta
          Return m_qb_jalan_co
        Case Geo.MCalPaloQb.ReeseONeill
          Return m_qb_reone_co
        Case Geo.MCalPaloQb.Berezantzev
          Return m_qb_berez_co
        Case Geo.MCalPaloQb.Coesivo
          Return m_qb_coesi_co
        Case Geo.MCalPaloQb.AGI
          Return m_qb_asgit_co
        Case Geo.MCalPaloQb.Roccia
          Return m_qb_rocci_co
        Case Geo.MCalPaloQb.Avvitato
          Return m_qb_avvit_co
        Case Else
          Return 0
      End Select
    End Function

    ''' <summary>
    ''' Coefficiente per la media pesata dei risultati.
    ''' </summary>
    Public Sub Assegna(ByVal m As Geo.MCalPaloQb, ByVal co As Double)
      ' Stores the weight for m. No range check is made, so zero or negative weights are accepted
      ' here and only the sum test in the weighted mean reacts to them.
      Select Case m
        Case Geo.MCalPaloQb.Assegnato
          m_qb_asseg_co = co
        Case Geo.MCalPaloQb.Vesic
          m_qb_vesic_co = co
        Case Geo.MCalPaloQb.ProvaSPT
          m_qb_prspt_co = co
        Case Geo.MCalPaloQb.ProvaCPT
          m_qb_prcpt_co = co
        Case Geo.MCalPaloQb.JamiolkowskiLancellotta
          m_qb_jalan_co = co
        Case Geo.MCalPaloQb.ReeseONeill
          m_qb_reone_co = co
        Case Geo.MCalPaloQb.Berezantzev
          m_qb_berez_co = co
        Case Geo.MCalPaloQb.Coesivo
          m_qb_coesi_co = co
        Case Geo.MCalPaloQb.AGI
          m_qb_asgit_co = co
        Case Geo.MCalPaloQb.Roccia
          m_qb_rocci_co = co
        Case Geo.MCalPaloQb.Avvitato
          m_qb_avvit_co = co
      End Select
    End Sub

    ''' <summary>
    ''' Assegna un coefficiente <paramref name="co"/> a tutti i metodi.
    ''' </summary>
    Public Sub AssegnaTutti(ByVal co As Double)
      ' Writes the same weight into all eleven fields. Imposta uses 1 to put back equal weighting
      ' before it activates methods.
      m_qb_asseg_co = co
      m_qb_vesic_co = co
      m_qb_prspt_co = co
      m_qb_prcpt_co = co
      m_qb_jalan_co = co
      m_qb_reone_co = co
      m_qb_berez_co = co
      m_qb_coesi_co = co
      m_qb_asgit_co = co
      m_qb_rocci_co = co
      m_qb_avvit_co = co
    End Sub

    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
      Return Me.Clone()
    End Function

    Public Shadows Function Clone() As MetCoefficienti
      Return New MetCoefficienti(Me)
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      Dim o As MetCoefficienti
      If obj Is Nothing Then Return False
      If Not (TypeOf (obj) Is MetCoefficienti) Then Return False
      o = CType(obj, MetCoefficienti)
      ' Weights are compared with exact Double equality, so values that differ only by rounding
      ' (for example 0.1 + 0.2 against 0.3) make the objects unequal.
      If m_qb_asseg_co <> o.m_qb_asseg_co Then Return False
      If m_qb_vesic_co <> o.m_qb_vesic_co Then Return False
      If m_qb_prspt_co <> o.m_qb_prspt_co Then Return False
      If m_qb_prcpt_co <> o.m_qb_prcpt_co Then Return False
      If m_qb_jalan_co <> o.m_qb_jalan_co Then Return False
      If m_qb_reone_co <> o.m_qb_reone_co Then Return False
      If m_qb_berez_co <> o.m_qb_berez_co Then Return False
      If m_qb_coesi_co <> o.m_qb_coesi_co Then Return False
      If m_qb_asgit_co <> o.m_qb_asgit_co Then Return False
      If m_qb_rocci_co <> o.m_qb_rocci_co Then Return False
      If m_qb_avvit_co <> o.m_qb_avvit_co Then Return False
      Return True
    End Function
    ''' <summary>
    ''' A Nothing left operand equals only a Nothing right operand.
    ''' </summary>
    Public Shared Operator =(ByVal a As MetCoefficienti, _
                             ByVal b As MetCoefficienti) As Boolean
      If a Is Nothing Then Return b Is Nothing
      Return a.Equals(b)
    End Operator
    Public Shared Operator <>(ByVal a As MetCoefficienti, _
                              ByVal b As MetCoefficienti) As Boolean
      Return Not (a = b)
    End Operator

#Region "Interfaccia a IXmlConvertibile"

    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
      wrt.WriteStartElement("GeoPaloInsMetQb_MetCoefficienti", ns_uri)
      wrt.WriteAttributeString("versione", ns_uri, "1.0")
      ' XmlConvert.ToString writes the Double in an invariant, round-trip form, so the saved text
      ' does not depend on the decimal separator of the user's locale.
      wrt.WriteAttributeString("qb_asseg_co", ns_uri, XmlConvert.ToString(m_qb_asseg_co))
      wrt.WriteAttributeString("qb_vesic_co", ns_uri, XmlConvert.ToString(m_qb_vesic_co))
      wrt.WriteAttributeString("qb_prspt_co", ns_uri, XmlConvert.ToString(m_qb_prspt_co))
      wrt.WriteAttributeString("qb_prcpt_co", ns_uri, XmlConvert.ToString(m_qb_prcpt_co))
      wrt.WriteAttributeString("qb_jalan_co", ns_uri, XmlConvert.ToString(m_qb_jalan_co))
      wrt.WriteAttributeString("qb_reone_co", ns_uri, XmlConvert.ToString(m_qb_reone_co))
      wrt.WriteAttributeString("qb_berez_co", ns_uri, XmlConvert.ToString(m_qb_berez_co))
      wrt.WriteAttributeString("qb_coesi_co", ns_uri, XmlConvert.ToString(m_qb_coesi_co))
      wrt.WriteAttributeString("qb_asgit_co", ns_uri, XmlConvert.ToString(m_qb_asgit_co))
      wrt.WriteAttributeString("qb_rocci_co", ns_uri, XmlConvert.ToString(m_qb_rocci_co))
      wrt.WriteAttributeString("qb_avvit_co", ns_uri, XmlConvert.ToString(m_qb_avvit_co))
      wrt.WriteEndElement()
    End Sub

    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
      If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloInsMetQb_MetCoefficienti" Then
        Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetQb_MetCoefficienti", rdr.LocalName)
      End If
      If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then
        Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetQb_MetCoefficienti", "versione")
      End If
      If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloInsMetQb_MetCoefficienti", rdr.Value)
      ' Resets only the screw-pile weight to 1; if its attribute is absent that weight is 1, while
      ' the other weights keep their current values when their attributes are missing.
      m_qb_avvit_co = 1
      While rdr.MoveToNextAttribute
        Select Case rdr.LocalName
          Case "qb_asseg_co" : m_qb_asseg_co = XmlConvert.ToDouble(rdr.Value)
          Case "qb_vesic_co" : m_qb_vesic_co = XmlConvert.ToDouble(rdr.Value)
          Case "qb_prspt_co" : m_qb_prspt_co = XmlConvert.ToDouble(rdr.Value)
          Case "qb_prcpt_co" : m_qb_prcpt_co = XmlConvert.ToDouble(rdr.Value)
          Case "qb_jalan_co" : m_qb_jalan_co = XmlConvert.ToDouble(rdr.Value)
          Case "qb_reone_co" : m_qb_reone_co = XmlConvert.ToDouble(rdr.Value)
          Case "qb_berez_co" : m_qb_berez_co = XmlConvert.ToDouble(rdr.Value)
          Case "qb_coesi_co" : m_qb_coesi_co = XmlConvert.ToDouble(rdr.Value)
          Case "qb_asgit_co" : m_qb_asgit_co = XmlConvert.ToDouble(rdr.Value)
          Case "qb_rocci_co" : m_qb_rocci_co = XmlConvert.ToDouble(rdr.Value)
          Case "qb_avvit_co" : m_qb_avvit_co = XmlConvert.ToDouble(rdr.Value)
        End Select
      End While
      rdr.Skip()
    End Sub

    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
      If String.IsNullOrEmpty(ns_prefix) Then
        Return "GeoPaloInsMetQb_MetCoefficienti"
      Else
        Return ns_prefix + ":GeoPaloInsMetQb_MetCoefficienti"
      End If
    End Function

#End Region

  End Class

  ''' <summary>
  ''' Curve di trasferimento.
  ''' </summary>
  <Serializable()> Public NotInheritable Class CurveTrasferimento
    Implements System.ICloneable, IXmlConvertibile

    ''' <summary>
    ''' Costruttore per la classe CurveTrasferimento.
    ''' </summary>
    Public Sub New()
      ' Builds fifteen curves, one for each pair of soil class (non-cohesive, cohesive, rock) and
      ' execution mode. Suffixes 0 to 4 stand for Infisso, Trivellato, ElicaContinua, Micropalo
      ' and Avvitato in every accessor, setter and in the XML order. Each curve gets its defaults
      ' from the ImpostaQb routine of its class with the matching mode.
      m_ct_non0 = New GeoPaloCurvaTrasf
      m_ct_non0.ImpostaQbNon(Geo.ModEsecPalo.Infisso)
      m_ct_non1 = New GeoPaloCurvaTrasf
      m_ct_non1.ImpostaQbNon(Geo.ModEsecPalo.Trivellato)
      m_ct_non2 = New GeoPaloCurvaTrasf
      m_ct_non2.ImpostaQbNon(Geo.ModEsecPalo.ElicaContinua)
      m_ct_non3 = New GeoPaloCurvaTrasf
      m_ct_non3.ImpostaQbNon(Geo.ModEsecPalo.Micropalo)
      m_ct_non4 = New GeoPaloCurvaTrasf
      m_ct_non4.ImpostaQbNon(Geo.ModEsecPalo.Avvitato)

      m_ct_coe0 = New GeoPaloCurvaTrasf
      m_ct_coe0.ImpostaQbCoe(Geo.ModEsecPalo.Infisso)
      m_ct_coe1 = New GeoPaloCurvaTrasf
      m_ct_coe1.ImpostaQbCoe(Geo.ModEsecPalo.Trivellato)
      m_ct_coe2 = New GeoPaloCurvaTrasf
      m_ct_coe2.ImpostaQbCoe(Geo.ModEsecPalo.ElicaContinua)
      m_ct_coe3 = New GeoPaloCurvaTrasf
      m_ct_coe3.ImpostaQbCoe(Geo.ModEsecPalo.Micropalo)
      m_ct_coe4 = New GeoPaloCurvaTrasf
      m_ct_coe4.ImpostaQbCoe(Geo.ModEsecPalo.Avvitato)

      m_ct_roc0 = New GeoPaloCurvaTrasf
      m_ct_roc0.ImpostaQbRoc(Geo.ModEsecPalo.Infisso)
      m_ct_roc1 = New GeoPaloCurvaTrasf
      m_ct_roc1.ImpostaQbRoc(Geo.ModEsecPalo.Trivellato)
      m_ct_roc2 = New GeoPaloCurvaTrasf
      m_ct_roc2.ImpostaQbRoc(Geo.ModEsecPalo.ElicaContinua)
      m_ct_roc3 = New GeoPaloCurvaTrasf
      m_ct_roc3.ImpostaQbRoc(Geo.ModEsecPalo.Micropalo)
      m_ct_roc4 = New GeoPaloCurvaTrasf
      m_ct_roc4.ImpostaQbRoc(Geo.ModEsecPalo.Avvitato)
    End Sub

    ''' <summary>
    ''' Costruttore per la classe CurveTrasferimento copiando da un altro oggetto.
    ''' </summary>
    Public Sub New(ByVal m As CurveTrasferimento)
      ' Each curve is rebuilt with the GeoPaloCurvaTrasf copy constructor, so the new object holds
      ' its own curve instances and does not share references with the source.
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

    ' Curve di trasferimento per terreno non coesivo, coesivo e roccia.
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

    ''' <summary>
    ''' The setter stores the caller's instance as it is, without a copy. ConvertiInXml and
    ''' ConvertiDaXml call methods on every curve field, so each field must hold an object when
    ''' those run.
    ''' </summary>
    Public Property CurvaNonInf() As GeoPaloCurvaTrasf
      Get
        Return m_ct_non0
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_non0 = value
      End Set
    End Property

    Public Property CurvaNonTri() As GeoPaloCurvaTrasf
      Get
        Return m_ct_non1
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_non1 = value
      End Set
    End Property

    Public Property CurvaNonEli() As GeoPaloCurvaTrasf
      Get
        Return m_ct_non2
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_non2 = value
      End Set
    End Property

    Public Property CurvaNonMic() As GeoPaloCurvaTrasf
      Get
        Return m_ct_non3
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_non3 = value
      End Set
    End Property

    Public Property CurvaNonAvv() As GeoPaloCurvaTrasf
      Get
        Return m_ct_non4
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_non4 = value
      End Set
    End Property

    Public Property CurvaCoeInf() As GeoPaloCurvaTrasf
      Get
        Return m_ct_coe0
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_coe0 = value
      End Set
    End Property

    Public Property CurvaCoeTri() As GeoPaloCurvaTrasf
      Get
        Return m_ct_coe1
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_coe1 = value
      End Set
    End Property

    Public Property CurvaCoeEli() As GeoPaloCurvaTrasf
      Get
        Return m_ct_coe2
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_coe2 = value
      End Set
    End Property

    Public Property CurvaCoeMic() As GeoPaloCurvaTrasf
      Get
        Return m_ct_coe3
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_coe3 = value
      End Set
    End Property

    Public Property CurvaCoeAvv() As GeoPaloCurvaTrasf
      Get
        Return m_ct_coe4
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_coe4 = value
      End Set
    End Property

    Public Property CurvaRocInf() As GeoPaloCurvaTrasf
      Get
        Return m_ct_roc0
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_roc0 = value
      End Set
    End Property

    Public Property CurvaRocTri() As GeoPaloCurvaTrasf
      Get
        Return m_ct_roc1
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_roc1 = value
      End Set
    End Property

    Public Property CurvaRocEli() As GeoPaloCurvaTrasf
      Get
        Return m_ct_roc2
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_roc2 = value
      End Set
    End Property

    Public Property CurvaRocMic() As GeoPaloCurvaTrasf
      Get
        Return m_ct_roc3
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_roc3 = value
      End Set
    End Property

    Public Property CurvaRocAvv() As GeoPaloCurvaTrasf
      Get
        Return m_ct_roc4
      End Get
      Set(ByVal value As GeoPaloCurvaTrasf)
        m_ct_roc4 = value
      End Set
    End Property

    ''' <summary>
    ''' Returns the non-cohesive curve for execution mode tp; any mode outside the five listed
    ''' returns Nothing, so callers must be ready for that.
    ''' </summary>
    Public Function CurvaNon(ByVal tp As Geo.ModEsecPalo) As GeoPaloCurvaTrasf
      Select Case tp
        Case Geo.ModEsecPalo.Infisso : Return m_ct_non0
        Case Geo.ModEsecPalo.Trivellato : Return m_ct_non1
        Case Geo.ModEsecPalo.ElicaContinua : Return m_ct_non2
        Case Geo.ModEsecPalo.Micropalo : Return m_ct_non3
        Case Geo.ModEsecPalo.Avvitato : Return m_ct_non4
        Case Else : Return Nothing
      End Select
    End Function

    ''' <summary>
    ''' Stores ct by reference for mode tp; an unlisted mode falls into the empty Case Else and
    ''' nothing changes.
    ''' </summary>
    Public Sub AssegnaCurvaNon(ByVal tp As Geo.ModEsecPalo, ByVal ct As GeoPaloCurvaTrasf)
      Select Case tp
        Case Geo.ModEsecPalo.Infisso : m_ct_non0 = ct
        Case Geo.ModEsecPalo.Trivellato : m_ct_non1 = ct
        Case Geo.ModEsecPalo.ElicaContinua : m_ct_non2 = ct
        Case Geo.ModEsecPalo.Micropalo : m_ct_non3 = ct
        Case Geo.ModEsecPalo.Avvitato : m_ct_non4 = ct
        Case Else : 'Non eseguito.
      End Select
    End Sub

    ''' <summary>
    ''' Same mode-to-field mapping as CurvaNon, applied to the cohesive-soil curves; unlisted modes
    ''' return Nothing.
    ''' </summary>
    Public Function CurvaCoe(ByVal tp As Geo.ModEsecPalo) As GeoPaloCurvaTrasf
      Select Case tp
        Case Geo.ModEsecPalo.Infisso : Return m_ct_coe0
        Case Geo.ModEsecPalo.Trivellato : Return m_ct_coe1
        Case Geo.ModEsecPalo.ElicaContinua : Return m_ct_coe2
        Case Geo.ModEsecPalo.Micropalo : Return m_ct_coe3
        Case Geo.ModEsecPalo.Avvitato : Return m_ct_coe4
        Case Else : Return Nothing
      End Select
    End Function

    ''' <summary>
    ''' Stores the cohesive curve by reference; an unlisted mode leaves the fields unchanged.
    ''' </summary>
    Public Sub AssegnaCurvaCoe(ByVal tp As Geo.ModEsecPalo, ByVal ct As GeoPaloCurvaTrasf)
      Select Case tp
        Case Geo.ModEsecPalo.Infisso : m_ct_coe0 = ct
        Case Geo.ModEsecPalo.Trivellato : m_ct_coe1 = ct
        Case Geo.ModEsecPalo.ElicaContinua : m_ct_coe2 = ct
        Case Geo.ModEsecPalo.Micropalo : m_ct_coe3 = ct
        Case Geo.ModEsecPalo.Avvitato : m_ct_coe4 = ct
        Case Else : 'Non eseguito.
      End Select
    End Sub

    ''' <summary>
    ''' Same mapping applied to the rock curves; unlisted modes return Nothing.
    ''' </summary>
    Public Function CurvaRoc(ByVal tp As Geo.ModEsecPalo) As GeoPaloCurvaTrasf
      Select Case tp
        Case Geo.ModEsecPalo.Infisso : Return m_ct_roc0
        Case Geo.ModEsecPalo.Trivellato : Return m_ct_roc1
        Case Geo.ModEsecPalo.ElicaContinua : Return m_ct_roc2
        Case Geo.ModEsecPalo.Micropalo : Return m_ct_roc3
        Case Geo.ModEsecPalo.Avvitato : Return m_ct_roc4
        Case Else : Return Nothing
      End Select
    End Function

    ''' <summary>
    ''' Stores the rock curve by reference; an unlisted mode leaves the fields unchanged.
    ''' </summary>
    Public Sub AssegnaCurvaRoc(ByVal tp As Geo.ModEsecPalo, ByVal ct As GeoPaloCurvaTrasf)
      Select Case tp
        Case Geo.ModEsecPalo.Infisso : m_ct_roc0 = ct
        Case Geo.ModEsecPalo.Trivellato : m_ct_roc1 = ct
        Case Geo.ModEsecPalo.ElicaContinua : m_ct_roc2 = ct
        Case Geo.ModEsecPalo.Micropalo : m_ct_roc3 = ct
        Case Geo.ModEsecPalo.Avvitato : m_ct_roc4 = ct
        Case Else : 'Non eseguito.
      End Select
    End Sub

    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
      Return Me.Clone
    End Function

    ''' <summary>
    ''' Copies through the copy constructor, which rebuilds all fifteen curves, so editing a curve
    ''' on the clone leaves the original unchanged.
    ''' </summary>
    Public Shadows Function Clone() As CurveTrasferimento
      Return New CurveTrasferimento(Me)
    End Function

    ''' <summary>
    ''' Object.Equals returns True when both curves are Nothing and False when only one is;
    ''' otherwise it calls the curve's own Equals. All fifteen pairs must match.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      Dim o As CurveTrasferimento
      If obj Is Nothing Then Return False
      If Not (TypeOf (obj) Is CurveTrasferimento) Then Return False
      o = CType(obj, CurveTrasferimento)
      If Not Object.Equals(m_ct_non0, o.m_ct_non0) Then Return False
      If Not Object.Equals(m_ct_non1, o.m_ct_non1) Then Return False
      If Not Object.Equals(m_ct_non2, o.m_ct_non2) Then Return False
      If Not Object.Equals(m_ct_non3, o.m_ct_non3) Then Return False
      If Not Object.Equals(m_ct_non4, o.m_ct_non4) Then Return False
      If Not Object.Equals(m_ct_coe0, o.m_ct_coe0) Then Return False
      If Not Object.Equals(m_ct_coe1, o.m_ct_coe1) Then Return False
      If Not Object.Equals(m_ct_coe2, o.m_ct_coe2) Then Return False
      If Not Object.Equals(m_ct_coe3, o.m_ct_coe3) Then Return False
      If Not Object.Equals(m_ct_coe4, o.m_ct_coe4) Then Return False
      If Not Object.Equals(m_ct_roc0, o.m_ct_roc0) Then Return False
      If Not Object.Equals(m_ct_roc1, o.m_ct_roc1) Then Return False
      If Not Object.Equals(m_ct_roc2, o.m_ct_roc2) Then Return False
      If Not Object.Equals(m_ct_roc3, o.m_ct_roc3) Then Return False
      If Not Object.Equals(m_ct_roc4, o.m_ct_roc4) Then Return False
      Return True
    End Function
    ''' <summary>
    ''' A Nothing left operand equals only a Nothing right operand.
    ''' </summary>
    Public Shared Operator =(ByVal a As CurveTrasferimento, _
                             ByVal b As CurveTrasferimento) As Boolean
      If a Is Nothing Then Return b Is Nothing
      Return a.Equals(b)
    End Operator
    Public Shared Operator <>(ByVal a As CurveTrasferimento, _
                              ByVal b As CurveTrasferimento) As Boolean
      Return Not (a = b)
    End Operator

#Region "Interfaccia a IXmlConvertibile"

    ''' <summary>
    ''' Version 2.0 writes the fifteen curves as child elements in a fixed order: non-cohesive 0 to
    ''' 4, cohesive 0 to 4, rock 0 to 4. ConvertiDaXml reads them by position, so this order and the
    ''' reader's must change together.
    ''' </summary>
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
      wrt.WriteStartElement("GeoPaloInsMetQb_CurveTrasferimento", ns_uri)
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

    ''' <summary>
    ''' Reads the curves by position inside this container. It stops quietly, keeping the remaining
    ''' fields as they are, when the container ends early. Version 1.0 data has no screw-pile
    ''' curves.
    ''' </summary>
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
      Dim vers As Double
      Dim d As Integer
      If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloInsMetQb_CurveTrasferimento" Then
        Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetQb_CurveTrasferimento", rdr.LocalName)
      End If
      If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then
        Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetQb_CurveTrasferimento", "versione")
      End If
      ' Only "1.0" and "2.0" are accepted. The text is then turned into a number so the later
      ' branches can test vers < 2.0.
      If rdr.Value <> "1.0" AndAlso rdr.Value <> "2.0" Then Throw New ErrXmlConvVersioneException("GeoPaloInsMetQb_CurveTrasferimento", rdr.Value)
      vers = XmlConvert.ToDouble(rdr.Value)
      ' MoveToElement returns the reader from the version attribute to the element, so Depth gives
      ' the container depth d. Read then moves to the first child, or to the end tag if the
      ' element is empty.
      rdr.MoveToElement()
      d = rdr.Depth
      rdr.Read()
      ' The While runs at most once, because Exit While closes it. It works as a guard: for an
      ' empty container the Depth after Read is at most d and no curve is read.
      While rdr.Depth > d
        ' Skips whitespace, comments and other non-element nodes until the next child element. If
        ' the depth falls back to d, the container has closed, the Sub returns, and the curves not
        ' yet reached keep their current values.
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        ' Each curve's ConvertiDaXml is expected to leave the reader after its own element, so the
        ' next Do Until finds the following sibling.
        m_ct_non0.ConvertiDaXml(rdr, ns_uri)
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct_non1.ConvertiDaXml(rdr, ns_uri)
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct_non2.ConvertiDaXml(rdr, ns_uri)
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct_non3.ConvertiDaXml(rdr, ns_uri)
        ' Version 1.0 data has only four curves per class. The screw-pile curve is made as a copy
        ' of the driven-pile curve just read. Example: with vers = 1.0, m_ct_non4 becomes a new
        ' curve built from m_ct_non0.
        If vers < 2.0 Then
          m_ct_non4 = New GeoPaloCurvaTrasf(m_ct_non0)
        Else
          Do Until rdr.NodeType = XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= d Then Exit Sub
          Loop
          m_ct_non4.ConvertiDaXml(rdr, ns_uri)
        End If
        ' With version 2.0 the reader now sits past the screw-pile curve; with 1.0 it is still
        ' past the fourth curve. In both cases the next element is the first cohesive curve.
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct_coe0.ConvertiDaXml(rdr, ns_uri)
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct_coe1.ConvertiDaXml(rdr, ns_uri)
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct_coe2.ConvertiDaXml(rdr, ns_uri)
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct_coe3.ConvertiDaXml(rdr, ns_uri)
        ' Same version 1.0 fallback for the cohesive class: the screw-pile curve copies the
        ' driven-pile cohesive curve.
        If vers < 2.0 Then
          m_ct_coe4 = New GeoPaloCurvaTrasf(m_ct_coe0)
        Else
          Do Until rdr.NodeType = XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= d Then Exit Sub
          Loop
          m_ct_coe4.ConvertiDaXml(rdr, ns_uri)
        End If
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct_roc0.ConvertiDaXml(rdr, ns_uri)
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct_roc1.ConvertiDaXml(rdr, ns_uri)
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct_roc2.ConvertiDaXml(rdr, ns_uri)
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct_roc3.ConvertiDaXml(rdr, ns_uri)
        ' Same version 1.0 fallback for rock: the screw-pile rock curve copies the driven-pile
        ' rock curve.
        If vers < 2.0 Then
          m_ct_roc4 = New GeoPaloCurvaTrasf(m_ct_roc0)
        Else
          Do Until rdr.NodeType = XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= d Then Exit Sub
          Loop
          m_ct_roc4.ConvertiDaXml(rdr, ns_uri)
        End If
        ' XmlConv.XmlEsciDaElemento is called with the container depth d, so the reader leaves
        ' this element before control returns to the parent's reader.
        XmlConv.XmlEsciDaElemento(rdr, d)
        Exit While
      End While
    End Sub

    ''' <summary>
    ''' Builds the container's tag name; a Nothing or empty prefix gives the bare name, otherwise
    ''' "prefix:GeoPaloInsMetQb_CurveTrasferimento".
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
      If String.IsNullOrEmpty(ns_prefix) Then
        Return "GeoPaloInsMetQb_CurveTrasferimento"
      Else
        Return ns_prefix + ":GeoPaloInsMetQb_CurveTrasferimento"
      End If
    End Function

#End Region

  End Class

#End Region

#Region "Membri principali"

  ''' <summary>
  ''' Costruttore predefinito.
  ''' </summary>
  Public Sub New()
    ' Defaults are the plain-mean rule, no active method, all weights 1, a fresh data object per
    ' method and the default curve set. Every field is non-Nothing after this, and the forwarding
    ' properties and XML routines rely on that.
    m_mc = MetCalPortata.Media
    m_mat = New MetAttivi
    m_mco = New MetCoefficienti
    m_qb_asseg = New GeoPaloMetQbAssegnato
    m_qb_vesic = New GeoPaloMetQbVesic
    m_qb_prspt = New GeoPaloMetQbProvaSPT
    m_qb_prcpt = New GeoPaloMetQbProvaCPT
    m_qb_jalan = New GeoPaloMetQbJamLan
    m_qb_reone = New GeoPaloMetQbReeseONeill
    m_qb_berez = New GeoPaloMetQbBerezantzev
    m_qb_coesi = New GeoPaloMetQbCoesivo
    m_qb_asgit = New GeoPaloMetQbAgi
    m_qb_rocci = New GeoPaloMetQbRoccia
    m_qb_avvit = New GeoPaloMetQbAvvitato
    m_ct = New CurveTrasferimento
  End Sub

  ''' <summary>
  ''' Costruttore copiando da un altro oggetto.
  ''' </summary>
  Public Sub New(ByVal m As GeoPaloInsMetQb)
    ' Rebuilds every sub-object with its copy constructor, so the flags, weights, method data and
    ' curves of the copy are separate instances from those of m.
    m_mc = m.m_mc
    m_mat = New MetAttivi(m.m_mat)
    m_mco = New MetCoefficienti(m.m_mco)
    m_qb_asseg = New GeoPaloMetQbAssegnato(m.m_qb_asseg)
    m_qb_vesic = New GeoPaloMetQbVesic(m.m_qb_vesic)
    m_qb_prspt = New GeoPaloMetQbProvaSPT(m.m_qb_prspt)
    m_qb_prcpt = New GeoPaloMetQbProvaCPT(m.m_qb_prcpt)
    m_qb_jalan = New GeoPaloMetQbJamLan(m.m_qb_jalan)
    m_qb_reone = New GeoPaloMetQbReeseONeill(m.m_qb_reone)
    m_qb_berez = New GeoPaloMetQbBerezantzev(m.m_qb_berez)
    m_qb_coesi = New GeoPaloMetQbCoesivo(m.m_qb_coesi)
    m_qb_asgit = New GeoPaloMetQbAgi(m.m_qb_asgit)
    m_qb_rocci = New GeoPaloMetQbRoccia(m.m_qb_rocci)
    m_qb_avvit = New GeoPaloMetQbAvvitato(m.m_qb_avvit)
    m_ct = New CurveTrasferimento(m.m_ct)
  End Sub

  ''' <summary>
  ''' Combining rule for several results. CalcolaQb, CalcolaQaac and Descrizione read it only when
  ''' two or more methods are active; Imposta overwrites it.
  ''' </summary>
  Private m_mc As MetCalPortata

  ''' <summary>
  ''' Indica qual'è il metodo per combinare i risultati dei diversi metodi attivi per il calcolo della portata.
  ''' </summary>
  Public Property Metodo() As MetCalPortata
    Get
      Return m_mc
    End Get
    Set(ByVal value As MetCalPortata)
      m_mc = value
    End Set
  End Property

#End Region

  ' Dati per il metodo Assegnato.
  Private m_qb_asseg As GeoPaloMetQbAssegnato

  ''' <summary>
  ''' Returns the live data object, not a copy, so changes made through it act on this configuration
  ''' at once. The setter replaces the reference with the caller's instance.
  ''' </summary>
  Public Property MetAssegnatoDati() As GeoPaloMetQbAssegnato
    Get
      Return m_qb_asseg
    End Get
    Set(ByVal value As GeoPaloMetQbAssegnato)
      m_qb_asseg = value
    End Set
  End Property

  ''' <summary>
  ''' Activation and weight properties here do not store anything in this class; they read and write
  ''' m_mat and m_mco, so they stay consistent with Attivo, Attiva and Coefficiente.
  ''' </summary>
  Public Property MetAssegnatoAttivo() As Boolean
    Get
      Return m_mat.MetAssegnatoAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetAssegnatoAttivo = value
    End Set
  End Property

  ''' <summary>
  ''' Forwards to the weight in m_mco; the value takes part only when the weighted-mean rule is
  ''' chosen and this method is active.
  ''' </summary>
  Public Property MetAssegnatoCoef() As Double
    Get
      Return m_mco.MetAssegnatoCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetAssegnatoCoef = value
    End Set
  End Property

  ' Dati per il metodo della relazione di Vesic.
  Private m_qb_vesic As GeoPaloMetQbVesic

  ''' <summary>
  ''' Live reference to the Vesic data. The calculation and Imposta work on whatever instance this
  ''' field holds at call time.
  ''' </summary>
  Public Property MetVesicDati() As GeoPaloMetQbVesic
    Get
      Return m_qb_vesic
    End Get
    Set(ByVal value As GeoPaloMetQbVesic)
      m_qb_vesic = value
    End Set
  End Property

  Public Property MetVesicAttivo() As Boolean
    Get
      Return m_mat.MetVesicAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetVesicAttivo = value
    End Set
  End Property

  Public Property MetVesicCoef() As Double
    Get
      Return m_mco.MetVesicCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetVesicCoef = value
    End Set
  End Property

  ' Dati per il metodo della prova SPT.
  Private m_qb_prspt As GeoPaloMetQbProvaSPT

  ''' <summary>
  ''' Live reference to the SPT-based method's data, used by DatiMetodoQb when that method is
  ''' active.
  ''' </summary>
  Public Property MetProvaSPTDati() As GeoPaloMetQbProvaSPT
    Get
      Return m_qb_prspt
    End Get
    Set(ByVal value As GeoPaloMetQbProvaSPT)
      m_qb_prspt = value
    End Set
  End Property

  Public Property MetProvaSPTAttivo() As Boolean
    Get
      Return m_mat.MetProvaSPTAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetProvaSPTAttivo = value
    End Set
  End Property

  Public Property MetProvaSPTCoef() As Double
    Get
      Return m_mco.MetProvaSPTCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetProvaSPTCoef = value
    End Set
  End Property

  ' Dati per il metodo della prova CPT.
  Private m_qb_prcpt As GeoPaloMetQbProvaCPT

  ''' <summary>
  ''' Live reference to the CPT-based method's data, used by DatiMetodoQb when that method is
  ''' active.
  ''' </summary>
  Public Property MetProvaCPTDati() As GeoPaloMetQbProvaCPT
    Get
      Return m_qb_prcpt
    End Get
    Set(ByVal value As GeoPaloMetQbProvaCPT)
      m_qb_prcpt = value
    End Set
  End Property

  Public Property MetProvaCPTAttivo() As Boolean
    Get
      Return m_mat.MetProvaCPTAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetProvaCPTAttivo = value
    End Set
  End Property

  Public Property MetProvaCPTCoef() As Double
    Get
      Return m_mco.MetProvaCPTCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetProvaCPTCoef = value
    End Set
  End Property

  ' Dati per il metodo della Jamiolkowski-Lancellotta
  Private m_qb_jalan As GeoPaloMetQbJamLan

  ''' <summary>
  ''' Live reference to this method's data; the setter replaces the reference without copying.
  ''' </summary>
  Public Property MetJamLanDati() As GeoPaloMetQbJamLan
    Get
      Return m_qb_jalan
    End Get
    Set(ByVal value As GeoPaloMetQbJamLan)
      m_qb_jalan = value
    End Set
  End Property

  Public Property MetJamLanAttivo() As Boolean
    Get
      Return m_mat.MetJamLanAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetJamLanAttivo = value
    End Set
  End Property

  Public Property MetJamLanCoef() As Double
    Get
      Return m_mco.MetJamLanCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetJamLanCoef = value
    End Set
  End Property

  ' Dati per il metodo della Reese-O'Neill
  Private m_qb_reone As GeoPaloMetQbReeseONeill

  ''' <summary>
  ''' Live reference to this method's data; the setter replaces the reference without copying.
  ''' </summary>
  Public Property MetReeseONeillDati() As GeoPaloMetQbReeseONeill
    Get
      Return m_qb_reone
    End Get
    Set(ByVal value As GeoPaloMetQbReeseONeill)
      m_qb_reone = value
    End Set
  End Property

  Public Property MetReeseONeillAttivo() As Boolean
    Get
      Return m_mat.MetReeseONeillAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetReeseONeillAttivo = value
    End Set
  End Property

  Public Property MetReeseONeillCoef() As Double
    Get
      Return m_mco.MetReeseONeillCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetReeseONeillCoef = value
    End Set
  End Property

  ' Dati per il metodo di Berezantzev.
  Private m_qb_berez As GeoPaloMetQbBerezantzev

  ''' <summary>
  ''' Live reference to this method's data; the setter replaces the reference without copying.
  ''' </summary>
  Public Property MetBerezantzevDati() As GeoPaloMetQbBerezantzev
    Get
      Return m_qb_berez
    End Get
    Set(ByVal value As GeoPaloMetQbBerezantzev)
      m_qb_berez = value
    End Set
  End Property

  Public Property MetBerezantzevAttivo() As Boolean
    Get
      Return m_mat.MetBerezantzevAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetBerezantzevAttivo = value
    End Set
  End Property

  Public Property MetBerezantzevCoef() As Double
    Get
      Return m_mco.MetBerezantzevCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetBerezantzevCoef = value
    End Set
  End Property

  ' Dati per il metodo del terreno coesivo.
  Private m_qb_coesi As GeoPaloMetQbCoesivo

  ''' <summary>
  ''' Live reference to the cohesive-soil method's data; the setter replaces the reference without
  ''' copying.
  ''' </summary>
  Public Property MetCoesivoDati() As GeoPaloMetQbCoesivo
    Get
      Return m_qb_coesi
    End Get
    Set(ByVal value As GeoPaloMetQbCoesivo)
      m_qb_coesi = value
    End Set
  End Property

  Public Property MetCoesivoAttivo() As Boolean
    Get
      Return m_mat.MetCoesivoAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetCoesivoAttivo = value
    End Set
  End Property

  Public Property MetCoesivoCoef() As Double
    Get
      Return m_mco.MetCoesivoCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetCoesivoCoef = value
    End Set
  End Property

  ' Dati per il metodo AGI
  Private m_qb_asgit As GeoPaloMetQbAgi

  ''' <summary>
  ''' Live reference to the AGI method's data. Imposta in submerged mode activates this method for
  ''' soil strata of piles that are not screw piles.
  ''' </summary>
  Public Property MetAgiDati() As GeoPaloMetQbAgi
    Get
      Return m_qb_asgit
    End Get
    Set(ByVal value As GeoPaloMetQbAgi)
      m_qb_asgit = value
    End Set
  End Property

  Public Property MetAgiAttivo() As Boolean
    Get
      Return m_mat.MetAgiAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetAgiAttivo = value
    End Set
  End Property

  Public Property MetAgiCoef() As Double
    Get
      Return m_mco.MetAgiCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetAgiCoef = value
    End Set
  End Property

  ' Dati per il metodo della roccia.
  Private m_qb_rocci As GeoPaloMetQbRoccia

  ''' <summary>
  ''' Live reference to the rock method's data. Imposta in submerged mode activates it for rock
  ''' strata whatever the pile type.
  ''' </summary>
  Public Property MetRocciaDati() As GeoPaloMetQbRoccia
    Get
      Return m_qb_rocci
    End Get
    Set(ByVal value As GeoPaloMetQbRoccia)
      m_qb_rocci = value
    End Set
  End Property

  Public Property MetRocciaAttivo() As Boolean
    Get
      Return m_mat.MetRocciaAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetRocciaAttivo = value
    End Set
  End Property

  Public Property MetRocciaCoef() As Double
    Get
      Return m_mco.MetRocciaCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetRocciaCoef = value
    End Set
  End Property

  ' Dati per il metodo per pali avvitati
  Private m_qb_avvit As GeoPaloMetQbAvvitato

  ''' <summary>
  ''' Live reference to the screw-pile data. ConvertiDaXml replaces it with a new default object
  ''' when it reads data older than version 3.0.
  ''' </summary>
  Public Property MetAvvitatoDati() As GeoPaloMetQbAvvitato
    Get
      Return m_qb_avvit
    End Get
    Set(ByVal value As GeoPaloMetQbAvvitato)
      m_qb_avvit = value
    End Set
  End Property

  Public Property MetAvvitatoAttivo() As Boolean
    Get
      Return m_mat.MetAvvitatoAttivo
    End Get
    Set(ByVal value As Boolean)
      m_mat.MetAvvitatoAttivo = value
    End Set
  End Property

  Public Property MetAvvitatoCoef() As Double
    Get
      Return m_mco.MetAvvitatoCoef
    End Get
    Set(ByVal value As Double)
      m_mco.MetAvvitatoCoef = value
    End Set
  End Property

  ''' <summary>
  ''' Curve set for all soil classes and execution modes; DatiCurvaTrasferimento picks one curve
  ''' from it for a pile type and stratum.
  ''' </summary>
  Private m_ct As CurveTrasferimento

  ''' <summary>
  ''' Gives access to the whole curve set inside the assembly; the setter swaps the reference, so
  ''' the CTr properties below then act on the new set.
  ''' </summary>
  Friend Property CTrCurve() As CurveTrasferimento
    Get
      Return m_ct
    End Get
    Set(ByVal value As CurveTrasferimento)
      m_ct = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento non coesivo pali infissi.
  ''' </summary>
  Public Property CTrNonInf() As GeoPaloCurvaTrasf
    Get
      ' The CTr properties forward to the matching field of m_ct, so a curve assigned here is the
      ' one that DatiCurvaTrasferimento later returns.
      Return m_ct.CurvaNonInf
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaNonInf = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento non coesivo trivellazione.
  ''' </summary>
  Public Property CTrNonTri() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaNonTri
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaNonTri = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento non coesivo elica continua.
  ''' </summary>
  Public Property CTrNonEli() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaNonEli
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaNonEli = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento non coesivo micropali.
  ''' </summary>
  Public Property CTrNonMic() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaNonMic
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaNonMic = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento non coesivo avvitato.
  ''' </summary>
  Public Property CTrNonAvv() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaNonAvv
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaNonAvv = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento coesivo pali infissi.
  ''' </summary>
  Public Property CTrCoeInf() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaCoeInf
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaCoeInf = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento coesivo trivellazione.
  ''' </summary>
  Public Property CTrCoeTri() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaCoeTri
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaCoeTri = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento coesivo elica continua.
  ''' </summary>
  Public Property CTrCoeEli() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaCoeEli
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaCoeEli = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento coesivo micropali.
  ''' </summary>
  Public Property CTrCoeMic() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaCoeMic
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaCoeMic = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento coesivo avvitato.
  ''' </summary>
  Public Property CTrCoeAvv() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaCoeAvv
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaCoeAvv = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento roccia pali infissi.
  ''' </summary>
  Public Property CTrRocInf() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaRocInf
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaRocInf = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento roccia trivellazione.
  ''' </summary>
  Public Property CTrRocTri() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaRocTri
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaRocTri = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento roccia elica continua.
  ''' </summary>
  Public Property CTrRocEli() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaRocEli
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaRocEli = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento roccia micropali.
  ''' </summary>
  Public Property CTrRocMic() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaRocMic
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaRocMic = value
    End Set
  End Property

  ''' <summary>
  ''' Curva di trasferimento roccia avvitato.
  ''' </summary>
  Public Property CTrRocAvv() As GeoPaloCurvaTrasf
    Get
      Return m_ct.CurvaRocAvv
    End Get
    Set(ByVal value As GeoPaloCurvaTrasf)
      m_ct.CurvaRocAvv = value
    End Set
  End Property

#Region "Operazioni sui dati"

  ''' <summary>
  ''' Restituisce <c>True</c> se il metodo è attivo.
  ''' </summary>
  Public Function Attivo(ByVal m As Geo.MCalPaloQb) As Boolean
    ' Delegates to MetAttivi.Attivo; values without a flag report False.
    Return m_mat.Attivo(m)
  End Function

  ''' <summary>
  ''' Coefficiente per la media pesata dei risultati.
  ''' </summary>
  Public Function Coefficiente(ByVal m As Geo.MCalPaloQb) As Double
    ' Delegates to MetCoefficienti.Coefficiente; values without a weight return 0.
    Return m_mco.Coefficiente(m)
  End Function

  ''' <summary>
  ''' Flag di attivazione del metodo <paramref name="m"/> specificato.
  ''' </summary>
  Public Sub Attiva(ByVal m As Geo.MCalPaloQb, ByVal at As Boolean)
    ' Changes only the flag and leaves the weight of m as it is.
    m_mat.Attiva(m, at)
  End Sub

  ''' <summary>
  ''' Attiva il metodo.
  ''' </summary>
  Public Sub Attiva(ByVal m As Geo.MCalPaloQb, ByVal at As Boolean, ByVal co As Double)
    ' Sets flag and weight together. The weight is written even when at is False, so it is already
    ' in place if the method is turned on later.
    m_mat.Attiva(m, at)
    m_mco.Assegna(m, co)
  End Sub

  ''' <summary>
  ''' Created in both constructors and never set to Nothing within this class; every forwarding
  ''' property and calculation routine reads them directly.
  ''' </summary>
  Private m_mat As MetAttivi
  Private m_mco As MetCoefficienti

  ''' <summary>
  ''' Attiva o disattiva tutti i metodi impostando lo stesso valore <paramref name="at"/> per tutti gli indicatori.
  ''' </summary>
  Public Sub AttivaTutti(ByVal at As Boolean)
    ' Delegates to MetAttivi.AttivaTutti; the weights are left untouched.
    m_mat.AttivaTutti(at)
  End Sub

  ''' <summary>
  ''' Numero di metodi attivi.
  ''' </summary>
  Public Function NumeroMetodiAttivi() As Integer
    Return m_mat.NumeroMetodiAttivi()
  End Function

  ''' <summary>
  ''' Restituisce la lista dei metodi attivi.
  ''' </summary>
  Public Function ElencoMetodiAttivi() As Geo.MCalPaloQb()
    ' The order of this array, fixed in MetAttivi, decides the order of calculation, reporting and
    ' tie resolution in the combining rules.
    Return m_mat.ElencoMetodiAttivi()
  End Function

  ''' <summary>
  ''' Returns the data object of method mc through its common base type GeoPaloMetQb, so the
  ''' calculation routines can call CalcolaQb, Indicato, Imposta and Descrizione without knowing the
  ''' concrete class. Any other value returns Nothing. The callers here pass only values from
  ''' ElencoMetodiAttivi or, in Imposta, each enum value except Disattiva and Assegnato.
  ''' </summary>
  Public Function DatiMetodoQb(ByVal mc As Geo.MCalPaloQb) As GeoPaloMetQb
    Select Case mc
      Case Geo.MCalPaloQb.Assegnato : Return m_qb_asseg
      Case Geo.MCalPaloQb.Vesic : Return m_qb_vesic
      Case Geo.MCalPaloQb.ProvaSPT : Return m_qb_prspt
      Case Geo.MCalPaloQb.ProvaCPT : Return m_qb_prcpt
      Case Geo.MCalPaloQb.JamiolkowskiLancellotta : Return m_qb_jalan
      Case Geo.MCalPaloQb.ReeseONeill : Return m_qb_reone
      Case Geo.MCalPaloQb.Berezantzev : Return m_qb_berez
      Case Geo.MCalPaloQb.Coesivo : Return m_qb_coesi
      Case Geo.MCalPaloQb.AGI : Return m_qb_asgit
      Case Geo.MCalPaloQb.Roccia : Return m_qb_rocci
      Case Geo.MCalPaloQb.Avvitato : Return m_qb_avvit
      Case Else : Return Nothing
    End Select
  End Function

  ''' <summary>
  ''' Convenience overload: takes the pile type from dp.Palo.Tipo and the stratum dp.StTerreno(ist),
  ''' then uses the selection logic below.
  ''' </summary>
  Public Function DatiCurvaTrasferimento(ByVal dp As GeoDatiPalo, ByVal ist As Integer) As GeoPaloCurvaTrasf
    Return DatiCurvaTrasferimento(dp.Palo.Tipo, dp.StTerreno(ist))
  End Function

  ''' <summary>
  ''' Picks one curve by stratum and execution mode. Soil strata of coarse-grained class use the
  ''' non-cohesive curves, fine-grained soil uses the cohesive curves, and rock uses the rock
  ''' curves. Example: a Trivellato pile in fine-grained soil returns CurvaCoeTri.
  ''' </summary>
  Public Function DatiCurvaTrasferimento(ByVal tp As Geo.ModEsecPalo, ByVal dt As GeoTerreno) As GeoPaloCurvaTrasf
    Select Case dt.Tipo
      Case Geo.TipoTerreno.Terreno
        Select Case dt.ClasseTerreno.Categoria
          Case GeoClasseTerreno.SUCategoria.TerraAGranaGrossa
            Select Case tp
              Case Geo.ModEsecPalo.Infisso : Return m_ct.CurvaNonInf
              Case Geo.ModEsecPalo.Trivellato : Return m_ct.CurvaNonTri
              Case Geo.ModEsecPalo.ElicaContinua : Return m_ct.CurvaNonEli
              Case Geo.ModEsecPalo.Micropalo : Return m_ct.CurvaNonMic
              Case Geo.ModEsecPalo.Avvitato : Return m_ct.CurvaNonAvv
            End Select
          Case GeoClasseTerreno.SUCategoria.TerraAGranaFine
            Select Case tp
              Case Geo.ModEsecPalo.Infisso : Return m_ct.CurvaCoeInf
              Case Geo.ModEsecPalo.Trivellato : Return m_ct.CurvaCoeTri
              Case Geo.ModEsecPalo.ElicaContinua : Return m_ct.CurvaCoeEli
              Case Geo.ModEsecPalo.Micropalo : Return m_ct.CurvaCoeMic
              Case Geo.ModEsecPalo.Avvitato : Return m_ct.CurvaCoeAvv
            End Select
        End Select
      Case Geo.TipoTerreno.Roccia
        Select Case tp
          Case Geo.ModEsecPalo.Infisso : Return m_ct.CurvaRocInf
          Case Geo.ModEsecPalo.Trivellato : Return m_ct.CurvaRocTri
          Case Geo.ModEsecPalo.ElicaContinua : Return m_ct.CurvaRocEli
          Case Geo.ModEsecPalo.Micropalo : Return m_ct.CurvaRocMic
          Case Geo.ModEsecPalo.Avvitato : Return m_ct.CurvaRocAvv
        End Select
    End Select
    ' Reached for any stratum type, soil category or mode without a branch above, so callers must
    ' handle a Nothing curve.
    Return Nothing
  End Function

  ''' <summary>
  ''' Calcola la portata di base con i metodi attivi impostati.
  ''' </summary>
  Public Function CalcolaQb(ByVal dp As GeoDatiPalo, _
                            ByVal osic As GeoPalo.OpzCalcolo, _
                            ByVal orel As GeoPalo.OpzRelazione) As Boolean
    ' Overload without a listener; errors go to the listener returned by
    ' Err.PattumieraErroriEsteso.
    Return CalcolaQb(dp, osic, orel, Err.PattumieraErroriEsteso)
  End Function

  ''' <summary>
  ''' Calcola la portata di base con i metodi attivi impostati.
  ''' </summary>
  Public Function CalcolaQb(ByVal dp As GeoDatiPalo, _
                            ByVal osic As GeoPalo.OpzCalcolo, _
                            ByVal orel As GeoPalo.OpzRelazione, _
                            ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim lma As Geo.MCalPaloQb()
    ' The count of active methods picks the path. Zero methods set the capacity to 0, one method
    ' is computed directly without combining, and two or more use the rule in m_mc.
    lma = ElencoMetodiAttivi()
    ' Caso di nessun metodo attivo.
    If lma.Length <= 0 Then Return CalcolaQbNessuno(dp, osic, orel, eer)
    ' Caso di un solo metodo attivo.
    If lma.Length = 1 Then Return CalcolaQbUno(lma(0), dp, osic, orel, eer)
    ' Nel caso di più metodi.
    Select Case m_mc
      ' Each combining routine first computes every listed method and then merges the results
      ' stored in dp.Portate.
      Case MetCalPortata.Media : Return CalcolaQbMedia(lma, dp, osic, orel, eer)
      Case MetCalPortata.MediaPesata : Return CalcolaQbMediaPesata(lma, dp, osic, orel, eer)
      Case MetCalPortata.Minima : Return CalcolaQbMinima(lma, dp, osic, orel, eer)
      Case MetCalPortata.Massima : Return CalcolaQbMassima(lma, dp, osic, orel, eer)
      ' An m_mc value that names no rule, possible when ConvertiDaXml reads an unlisted integer,
      ' is handled like the no-method case and gives zero capacity.
      Case Else : Return CalcolaQbNessuno(dp, osic, orel, eer)
    End Select
  End Function

  ''' <summary>
  ''' Calcola le portate degli allargamenti anulari con i metodi attivi impostati.
  ''' </summary>
  Public Function CalcolaQaac(ByVal dp As GeoDatiPalo, _
                              ByVal iaac As Integer, _
                              ByVal osic As GeoPalo.OpzCalcolo, _
                              ByVal orel As GeoPalo.OpzRelazione) As Boolean
    ' Overload without a listener for annular enlargement iaac; errors go to
    ' Err.PattumieraErroriEsteso.
    Return CalcolaQaac(dp, iaac, osic, orel, Err.PattumieraErroriEsteso)
  End Function

  ''' <summary>
  ''' Calcola le portate degli allargamenti anulari con i metodi attivi impostati.
  ''' </summary>
  Public Function CalcolaQaac(ByVal dp As GeoDatiPalo, _
                              ByVal iaac As Integer, _
                              ByVal osic As GeoPalo.OpzCalcolo, _
                              ByVal orel As GeoPalo.OpzRelazione, _
                              ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim lma As Geo.MCalPaloQb()
    ' Same branching as CalcolaQb, but results are read from and written to the slot of
    ' enlargement iaac in dp.Portate.
    lma = ElencoMetodiAttivi()
    ' Caso di nessun metodo attivo.
    If lma.Length <= 0 Then Return CalcolaQaacNessuno(dp, iaac, osic, orel, eer)
    ' Caso di un solo metodo attivo.
    If lma.Length = 1 Then Return CalcolaQaacUno(lma(0), dp, iaac, osic, orel, eer)
    ' Nel caso di più metodi.
    Select Case m_mc
      Case MetCalPortata.Media : Return CalcolaQaacMedia(lma, dp, iaac, osic, orel, eer)
      Case MetCalPortata.MediaPesata : Return CalcolaQaacMediaPesata(lma, dp, iaac, osic, orel, eer)
      Case MetCalPortata.Minima : Return CalcolaQaacMinima(lma, dp, iaac, osic, orel, eer)
      Case MetCalPortata.Massima : Return CalcolaQaacMassima(lma, dp, iaac, osic, orel, eer)
      ' An unknown rule falls back to zero capacity for enlargement iaac, as in CalcolaQb.
      Case Else : Return CalcolaQaacNessuno(dp, iaac, osic, orel, eer)
    End Select
  End Function

  ''' <summary>
  ''' Restituisce <c>NonIndicato</c>, <c>Cautela</c> o <c>Indicato</c> se tutti i metodi attivi
  ''' danno la stessa indicazione; restituisce <c>Cautela</c> se le indicazioni sono diverse
  ''' e <c>Indicato</c> se non ci sono metodi attivi.
  ''' </summary>
  Public Function Indicato(ByVal dp As GeoDatiPalo, _
                           ByVal ist As Integer) As Geo.MCalIndicazione
    ' Counts, for stratum ist, how many active methods report each of the three suitability
    ' levels, then merges the counts. A single shared level wins; mixed levels give Cautela; no
    ' active method gives Indicato. Example: two methods say Indicato and one says Cautela, so l3
    ' = 2 and l2 = 1, and the result is Cautela.
    Dim lmb As Geo.MCalPaloQb()
    Dim l1, l2, l3 As Integer
    lmb = ElencoMetodiAttivi()
    ' Each IndicatiElenco call asks every active method again, so each method's Indicato runs
    ' three times for one call here.
    l1 = IndicatiElenco(lmb, dp, ist, Geo.MCalIndicazione.NonIndicato)
    l2 = IndicatiElenco(lmb, dp, ist, Geo.MCalIndicazione.Cautela)
    l3 = IndicatiElenco(lmb, dp, ist, Geo.MCalIndicazione.Indicato)
    If l1 > 0 AndAlso l2 <= 0 AndAlso l3 <= 0 Then
      Return Geo.MCalIndicazione.NonIndicato
    ElseIf l2 > 0 AndAlso l1 <= 0 AndAlso l3 <= 0 Then
      Return Geo.MCalIndicazione.Cautela
    ElseIf l3 > 0 AndAlso l1 <= 0 AndAlso l2 <= 0 Then
      Return Geo.MCalIndicazione.Indicato
    ElseIf l1 + l2 + l3 > 0 Then
      Return Geo.MCalIndicazione.Cautela
    Else
      ' All three counts are zero, which with the counting above happens only when no method is
      ' active.
      Return Geo.MCalIndicazione.Indicato
    End If
  End Function

  ''' <summary>
  ''' Imposta i dati per il calcolo della portata di base.
  ''' </summary>
  ''' <returns>Restituisce il numero di metodi attivi.</returns>
  Public Function Imposta(ByVal dp As GeoDatiPalo, _
                          ByVal ist As Integer, _
                          ByVal sum As Boolean, _
                          ByVal mcp As MetCalPortata, _
                          ByVal liv As Util.Scala5Valori, _
                          ByVal rl As IRelInsElementi) As Integer
    ' Rebuilds the configuration for stratum ist from scratch. It stores the combining rule, turns
    ' every method off and puts every weight back to 1. The return value counts the methods
    ' switched back on.
    m_mc = mcp
    m_mat.AttivaTutti(False)
    m_mco.AssegnaTutti(1)
    Imposta = 0
    ' When sum is True, at most one method is chosen from the stratum type: soil uses the
    ' screw-pile or AGI method depending on the pile type, and rock uses the rock method. The
    ' result is then 0 or 1, and a Nothing stratum leaves every method off.
    If sum Then
      ' Casi speciali di utilizzo per i pali sommersi
      If dp.Palo.Tipo = Geo.ModEsecPalo.Avvitato Then
        ' Utilizza gli stessi parametri del palo avvitato
        If dp.StTerreno(ist) IsNot Nothing Then
          Select Case dp.StTerreno(ist).Tipo
            Case Geo.TipoTerreno.Terreno
              ' Only a result of exactly Indicato activates the method; Cautela or NonIndicato
              ' leave it off and the return value at 0.
              If m_qb_avvit.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
                ' The method's own Imposta fills its data for this stratum and level liv before
                ' the flag is set, so an active method never holds data set up for another
                ' stratum.
                m_qb_avvit.Imposta(dp, ist, liv)
                m_mat.Attiva(Geo.MCalPaloQb.Avvitato, True)
                Imposta = 1
              End If
            Case Geo.TipoTerreno.Roccia
              If m_qb_rocci.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
                m_qb_rocci.Imposta(dp, ist, liv)
                m_mat.Attiva(Geo.MCalPaloQb.Roccia, True)
                Imposta = 1
              End If
          End Select
        End If
      Else
        ' Utilizza gli stessi parametri degli altri pali
        If dp.StTerreno(ist) IsNot Nothing Then
          ' Same selection for the other pile types, with AGI taking the place of the screw-pile
          ' method on soil strata.
          Select Case dp.StTerreno(ist).Tipo
            Case Geo.TipoTerreno.Terreno
              If m_qb_asgit.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
                m_qb_asgit.Imposta(dp, ist, liv)
                m_mat.Attiva(Geo.MCalPaloQb.AGI, True)
                Imposta = 1
              End If
            Case Geo.TipoTerreno.Roccia
              If m_qb_rocci.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
                m_qb_rocci.Imposta(dp, ist, liv)
                m_mat.Attiva(Geo.MCalPaloQb.Roccia, True)
                Imposta = 1
              End If
          End Select
        End If
      End If
    Else
      Dim mlst As Geo.MCalPaloQb()
      Dim mqp As GeoPaloMetQb
      ' Enum.GetValues returns every member of the enum sorted by value; the runtime array really
      ' is MCalPaloQb(), so the CType to that array type succeeds.
      mlst = CType([Enum].GetValues(GetType(Geo.MCalPaloQb)), Geo.MCalPaloQb())
      For i As Integer = 0 To mlst.Length - 1
        ' Disattiva and Assegnato are never candidates here, so Imposta does not switch on the
        ' assigned-value method; that happens only through Attiva or the properties.
        If mlst(i) <> Geo.MCalPaloQb.Disattiva AndAlso _
           mlst(i) <> Geo.MCalPaloQb.Assegnato Then
          mqp = DatiMetodoQb(mlst(i))
          ' Every other method is asked whether it suits stratum ist. Each one that answers
          ' exactly Indicato is configured and activated. Example: if Vesic, AGI and Roccia all
          ' answer Indicato, the function returns 3.
          If mqp.Indicato(dp, ist, True, rl) = Geo.MCalIndicazione.Indicato Then
            mqp.Imposta(dp, ist, liv)
            m_mat.Attiva(mlst(i), True)
            Imposta = Imposta + 1
          End If
        End If
      Next i
    End If
  End Function

  ''' <summary>
  ''' Issuing method selection description.
  ''' </summary>
  ''' <param name="ino">Flag indicante la necessità di inserire l'indicazione "Selezione" ad inizio frase,
  ''' usato ad esempio per inserire la stringa alla fine di un elenco puntato.</param>
  Public Function Descrizione(ByVal ino As Boolean) As String
    ' Builds the report sentence for the current setup: a fixed zero-capacity sentence, the single
    ' method's own description, or the combining rule followed by the method names.
    Dim lmb As Geo.MCalPaloQb()
    Dim mqb As GeoPaloMetQb
    Dim sb As System.Text.StringBuilder
    lmb = ElencoMetodiAttivi()
    If lmb.Length <= 0 Then
      Return "La portata di base viene trascurata, posta pari a 0."
    ElseIf lmb.Length = 1 Then
      ' A single active method gets its own text, with ino passed through so that method decides
      ' about the prefix.
      mqb = DatiMetodoQb(lmb(0))
      Return mqb.Descrizione(ino)
    Else
      sb = New System.Text.StringBuilder
      ' The "Selezione " prefix is added only in the several-methods branch; the zero-method
      ' sentence never carries it.
      If ino Then
        sb.Append("Selezione")
        sb.Append(" ")
      End If
      Select Case m_mc
        Case MetCalPortata.Media : sb.Append("La portata di base viene calcolata come media dei seguenti metodi: ")
        Case MetCalPortata.MediaPesata : sb.Append("La portata di base viene calcolata come media pesata dei seguenti metodi: ")
        Case MetCalPortata.Minima : sb.Append("La portata di base viene calcolata come valore minimo tra i risultati dei seguenti metodi: ")
        Case MetCalPortata.Massima : sb.Append("La portata di base viene calcolata come valore massimo tra i risultati dei seguenti metodi: ")
        ' An unknown rule returns the same sentence as the no-method case, in line with CalcolaQb,
        ' which sets the capacity to zero for such a value.
        Case Else : Return "La portata di base viene trascurata, posta pari a 0."
      End Select
      ' Joins names with ", " and ends with a period. Example: Vesic and AGI give "… metodi: "
      ' plus the two names, then ".".
      For i As Integer = 0 To lmb.Length - 1
        sb.Append(GeoPalo.QbNome(lmb(i)))
        If i < lmb.Length - 1 Then
          sb.Append(", ")
        Else
          sb.Append(".")
        End If
      Next
      Return sb.ToString
    End If
  End Function

  ''' <summary>
  ''' Descrizione dei nomi dei metodi attivi.
  ''' </summary>
  Public Function NomiMetodiAttivi() As String
    ' Short label for the active methods: "Disattivo" when none, the bare name (no period) for
    ' one, and a comma list ending in a period for several.
    Dim lmb As Geo.MCalPaloQb()
    Dim sb As System.Text.StringBuilder
    lmb = ElencoMetodiAttivi()
    If lmb.Length <= 0 Then
      Return "Disattivo"
    ElseIf lmb.Length = 1 Then
      Return GeoPalo.QbNome(lmb(0))
    Else
      sb = New System.Text.StringBuilder
      For i As Integer = 0 To lmb.Length - 1
        sb.Append(GeoPalo.QbNome(lmb(i)))
        If i < lmb.Length - 1 Then
          sb.Append(", ")
        Else
          sb.Append(".")
        End If
      Next
      Return sb.ToString
    End If
  End Function

  ''' <summary>
  ''' Calcolo senza dati di input.
  ''' </summary>
  Private Function CalcolaQbNessuno(ByVal dp As GeoDatiPalo, _
                                    ByVal fsic As GeoPalo.OpzCalcolo, _
                                    ByVal rel As GeoPalo.OpzRelazione, _
                                    ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Sets the total, base and dispersion values of dp.Portate to zero and returns True, so having
    ' no method is treated as success, not an error.
    dp.Portate.Plc = 0
    dp.Portate.Qbc = 0
    dp.Portate.QbSDc = 0
    ' The sentence goes into a RelEParagrafo built on rel.Relazione only when a report is
    ' requested; a Nothing rel means no report text.
    If rel IsNot Nothing Then
      Dim par As New RelEParagrafo(rel.Relazione)
      par.Inserisci("La portata di base viene trascurata, posta pari a 0.")
    End If
    Return True
  End Function

  ''' <summary>
  ''' Calcolo con un metodo attivo.
  ''' </summary>
  Private Function CalcolaQbUno(ByVal mc As Geo.MCalPaloQb, _
                                ByVal dp As GeoDatiPalo, _
                                ByVal fsic As GeoPalo.OpzCalcolo, _
                                ByVal rel As GeoPalo.OpzRelazione, _
                                ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim mq As GeoPaloMetQb
    mq = DatiMetodoQb(mc)
    ' The single-method path passes rel and the listener to GeoPalo.CalcolaPortata, which produces
    ' both the result and any report text for that method.
    Return GeoPalo.CalcolaPortata(mq, dp, fsic, rel, eer)
  End Function

  ''' <summary>
  ''' Calcolo valutando un elenco di metodi.
  ''' </summary>
  Private Function CalcolaQbElenco(ByVal mc As Geo.MCalPaloQb(), _
                                   ByVal dp As GeoDatiPalo, _
                                   ByVal fsic As GeoPalo.OpzCalcolo, _
                                   ByVal rel As GeoPalo.OpzRelazione, _
                                   ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Runs each listed method in order and writes one "name = value" item per method into one
    ' report paragraph. Nothing is passed for the report to each method, so the methods do not
    ' write their own full sections. The function returns True only if every method succeeded and
    ' stored a result.
    Dim otc As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim cok As Boolean
    Dim rpr As RelEParagrafo = Nothing
    Dim mq As GeoPaloMetQb
    Dim iq As Integer
    CalcolaQbElenco = True
    If rel IsNot Nothing Then rpr = New RelEParagrafo(rel.Relazione)
    For i As Integer = 0 To mc.Length - 1
      ' Calcola la portata con il metodo i-esimo.
      mq = DatiMetodoQb(mc(i))
      ' mq.CalcolaQb stores its result in dp.Portate; QbIndice then finds that entry for method
      ' mc(i), with a negative index meaning no entry was stored.
      cok = mq.CalcolaQb(dp, fsic, Nothing, eer)
      ' The loop goes on after a failure, so every method is tried and reported, and one failure
      ' makes the whole pass False.
      iq = dp.Portate.QbIndice(mc(i))
      ' Inserisce i risultati nel resoconto se richiesto.
      If rel IsNot Nothing Then
        ' Inserisce i risultati.
        If i > 0 Then rpr.Inserisci(", ")
        rpr.Inserisci(" " + mq.Nome(True) + " = ")
        If cok AndAlso iq >= 0 Then
          ' The shown value is Qbc divided by the entry's CoeffCuC, the same normalisation used
          ' later when results are combined, so the listed numbers match the inputs of the
          ' combination.
          rpr.Inserisci(dp.Portate.QbDati(iq).Qbc / dp.Portate.QbDati(iq).CoeffCuC, UMisConvenzioni.Tipologia.PortataDiBase, rel.UMConvenzioni, otc)
        Else
          ' A failed method or a missing entry shows the word "errore" in red in place of a value.
          rpr.Inserisci("errore", New RelStileTes(System.Drawing.Color.Red))
        End If
      End If
      ' Aggiorna lo stato di avvenamento degli errori.
      If cok = False OrElse iq < 0 Then CalcolaQbElenco = False
    Next
  End Function

  ''' <summary>
  ''' Eseguinse il calcolo con più metodi usando la media aritmetica.
  ''' </summary>
  ''' <param name="lma">Lista dei metodi attivi indicati.</param>
  Private Function CalcolaQbMedia(ByVal lma As Geo.MCalPaloQb(), _
                                  ByVal dp As GeoDatiPalo, _
                                  ByVal fsic As GeoPalo.OpzCalcolo, _
                                  ByVal rel As GeoPalo.OpzRelazione, _
                                  ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim otc As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim cok As Boolean
    Dim rpr As RelEParagrafo = Nothing
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      ' This opening sentence and the per-method list from CalcolaQbElenco go into separate
      ' paragraphs, each built on rel.Relazione.
      rpr.Inserisci("La portata di base viene calcolata come media dei risultati ottenuti applicando i seguenti metodi: ")
    End If
    cok = CalcolaQbElenco(lma, dp, fsic, rel, eer)
    ' Calcolo di qb media.
    If cok AndAlso dp.Portate.QbDatiNumero > 0 AndAlso dp.Portate.QbDatiNumero = lma.Length Then
      dp.Portate.Plc = 0
      dp.Portate.Qbc = 0
      dp.Portate.QbSDc = 0
      For i As Integer = 0 To dp.Portate.QbDatiNumero - 1
        ' Each entry is normalised before summing: Plc and Qbc are divided by CoeffCuC and SDc by
        ' CoeffCuCPalo. Example: two entries with Qbc 300 and 500 and CoeffCuC 1 sum to 800 and
        ' give a mean of 400.
        dp.Portate.Plc += dp.Portate.QbDati(i).Plc / dp.Portate.QbDati(i).CoeffCuC
        dp.Portate.Qbc += dp.Portate.QbDati(i).Qbc / dp.Portate.QbDati(i).CoeffCuC
        dp.Portate.QbSDc += dp.Portate.QbDati(i).SDc / dp.Portate.QbDati(i).CoeffCuCPalo
      Next i
      ' Divides by the stored entry count, which the check above has made equal to the number of
      ' active methods and greater than zero.
      dp.Portate.Plc /= dp.Portate.QbDatiNumero
      dp.Portate.Qbc /= dp.Portate.QbDatiNumero
      dp.Portate.QbSDc /= dp.Portate.QbDatiNumero
    Else
      dp.Portate.Plc = 0
      dp.Portate.Qbc = 0
      dp.Portate.QbSDc = 0
    End If
    ' Relazione sul calcolo di qb media.
    If rel IsNot Nothing Then
      ' A new paragraph holds the summary, so the text reads as opening sentence, per-method list,
      ' result.
      rpr = New RelEParagrafo(rel.Relazione)
      If cok Then
        rpr.Inserisci("Q")
        rpr.Inserisci("b,d", RelStileTes.RelPosTesto.Pedice)
        rpr.Inserisci(" medio, su " + CStr(dp.Portate.QbDatiNumero) + " metodi, vale ")
        rpr.Inserisci(dp.Portate.Qbc, UMisConvenzioni.Tipologia.PortataDiBase, rel.UMConvenzioni, otc)
        ' QbSDc is a ratio shown as a percentage with two decimals in the current culture; 0.125
        ' prints as "(s/D=12.50%)".
        rpr.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QbSDc * 100.0))
      Else
        ' Only a failed per-method pass produces this message; a count mismatch with cok True
        ' still prints the summary with the zero values set above.
        rpr.Inserisci("Non è possibile calcolare la portata di base media, a causa degli errori.")
      End If
    End If
    Return cok
  End Function

  ''' <summary>
  ''' Eseguinse il calcolo con più metodi usando la media pesata.
  ''' </summary>
  ''' <param name="lma">Lista dei metodi attivi indicati.</param>
  Private Function CalcolaQbMediaPesata(ByVal lma As Geo.MCalPaloQb(), _
                                        ByVal dp As GeoDatiPalo, _
                                        ByVal fsic As GeoPalo.OpzCalcolo, _
                                        ByVal rel As GeoPalo.OpzRelazione, _
                                        ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim otc As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim cok As Boolean
    Dim rpr As RelEParagrafo = Nothing
    Dim cq, tq As Double
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      rpr.Inserisci("La portata di base viene calcolata come media pesata dei risultati ottenuti applicando i seguenti metodi: ")
    End If
    ' Every method is computed first; the weights are applied only afterwards, to the stored
    ' results.
    cok = CalcolaQbElenco(lma, dp, fsic, rel, eer)
    ' Calcolo della somma dei pesi da attribuire.
    tq = 0
    ' The weight sum is taken over the active-method list, while each term below looks up its
    ' weight by the stored entry's Metodo; with matching counts both cover the same methods.
    For i As Integer = 0 To lma.Length - 1
      cq = Coefficiente(lma(i))
      tq += cq
    Next
    ' Calcolo di qb media pesata.
    If cok AndAlso dp.Portate.QbDatiNumero > 0 AndAlso _
                   dp.Portate.QbDatiNumero = lma.Length AndAlso _
                   tq > 0 Then
      ' Runs only if all methods succeeded, the counts match and the weight sum is positive, so
      ' dividing by tq cannot be a division by zero. Example: weights Vesic 2 and AGI 1 with Qbc
      ' 300 and 600 give (2·300 + 1·600) / 3 = 400.
      dp.Portate.Plc = 0
      dp.Portate.Qbc = 0
      dp.Portate.QbSDc = 0
      For i As Integer = 0 To dp.Portate.QbDatiNumero - 1
        ' Weights are found by method, not by position, so the order of entries in dp.Portate does
        ' not change the result.
        cq = Coefficiente(dp.Portate.QbDati(i).Metodo)
        dp.Portate.Plc += cq * dp.Portate.QbDati(i).Plc / dp.Portate.QbDati(i).CoeffCuC
        dp.Portate.Qbc += cq * dp.Portate.QbDati(i).Qbc / dp.Portate.QbDati(i).CoeffCuC
        dp.Portate.QbSDc += cq * dp.Portate.QbDati(i).SDc / dp.Portate.QbDati(i).CoeffCuCPalo
      Next i
      dp.Portate.Plc /= tq
      dp.Portate.Qbc /= tq
      dp.Portate.QbSDc /= tq
    Else
      ' A zero or negative weight sum also lands here and sets all three values to zero even when
      ' every method succeeded.
      dp.Portate.Plc = 0
      dp.Portate.Qbc = 0
      dp.Portate.QbSDc = 0
    End If
    ' Relazione sul calcolo di qb media.
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      ' With cok True and a weight sum not above zero, the report says the sum is zero and shows
      ' no result.
      If cok Then
        ' Caso di un peso maggiore di 0.
        If tq > 0 Then
          rpr.Inserisci("Q")
          rpr.Inserisci("b,d", RelStileTes.RelPosTesto.Pedice)
          rpr.Inserisci(" medio pesato, su " + CStr(dp.Portate.QbDatiNumero) + " metodi, vale ")
          rpr.Inserisci(dp.Portate.Qbc, UMisConvenzioni.Tipologia.PortataDiBase, rel.UMConvenzioni, otc)
          rpr.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QbSDc * 100.0))
          ' Caso della somma dei pesi uguale a 0.
        Else
          rpr.Inserisci("Non è possibile calcolare la portata di base media pesata, la somma dei pesi è uguale a 0.")
        End If
      Else
        rpr.Inserisci("Non è possibile calcolare la portata di base media pesata, a causa degli errori.")
      End If
    End If
    Return cok
  End Function

  ''' <summary>
  ''' Eseguinse il calcolo con più metodi usando il minimo delle portat1.
  ''' </summary>
  ''' <param name="lma">Lista dei metodi attivi indicati.</param>
  Private Function CalcolaQbMinima(ByVal lma As Geo.MCalPaloQb(), _
                                   ByVal dp As GeoDatiPalo, _
                                   ByVal fsic As GeoPalo.OpzCalcolo, _
                                   ByVal rel As GeoPalo.OpzRelazione, _
                                   ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ime As Integer
    Dim otc As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim cok As Boolean
    Dim rpr As RelEParagrafo = Nothing
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      rpr.Inserisci("La portata di base viene calcolata scegliendo il valore minimo fra i risultati ottenuti applicando i seguenti metodi: ")
    End If
    ' Computes every method, then keeps the smallest normalised base value.
    cok = CalcolaQbElenco(lma, dp, fsic, rel, eer)
    ' Calcolo di qb minimo.
    ime = -1
    ' Starts from the first entry and replaces it only when a later entry is strictly smaller, so
    ' in a tie the earliest method in list order wins. Plc and the dispersion come from the same
    ' chosen entry, not from their own minima. Example: normalised Qbc 500, 300, 300 selects the
    ' entry at index 1.
    If cok AndAlso dp.Portate.QbDatiNumero > 0 AndAlso dp.Portate.QbDatiNumero = lma.Length Then
      ime = 0
      dp.Portate.Plc = dp.Portate.QbDati(0).Plc / dp.Portate.QbDati(0).CoeffCuC
      dp.Portate.Qbc = dp.Portate.QbDati(0).Qbc / dp.Portate.QbDati(0).CoeffCuC
      dp.Portate.QbSDc = dp.Portate.QbDati(0).SDc / dp.Portate.QbDati(0).CoeffCuCPalo
      For i As Integer = 1 To dp.Portate.QbDatiNumero - 1
        ' Each entry's Qbc is normalised by its CoeffCuC before the comparison, so the minimum is
        ' taken on the values shown in the report.
        If dp.Portate.Qbc > dp.Portate.QbDati(i).Qbc / dp.Portate.QbDati(i).CoeffCuC Then
          dp.Portate.Plc = dp.Portate.QbDati(i).Plc / dp.Portate.QbDati(i).CoeffCuC
          dp.Portate.Qbc = dp.Portate.QbDati(i).Qbc / dp.Portate.QbDati(i).CoeffCuC
          dp.Portate.QbSDc = dp.Portate.QbDati(i).SDc / dp.Portate.QbDati(i).CoeffCuCPalo
          ime = i
        End If
      Next
    Else
      ' With any failure or a count mismatch there is no selection, and the three values are set
      ' to zero.
      dp.Portate.Plc = 0
      dp.Portate.Qbc = 0
      dp.Portate.QbSDc = 0
    End If
    ' Relazione sul calcolo di qb minimo.
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      If cok Then
        rpr.Inserisci("Q")
        rpr.Inserisci("b,d", RelStileTes.RelPosTesto.Pedice)
        rpr.Inserisci(" minimo, su " + CStr(dp.Portate.QbDatiNumero) + " metodi, vale ")
        rpr.Inserisci(dp.Portate.Qbc, UMisConvenzioni.Tipologia.PortataDiBase, rel.UMConvenzioni, otc)
        rpr.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QbSDc * 100.0))
      Else
        rpr.Inserisci("Non è possibile calcolare la portata di base minima, a causa degli errori.")
      End If
    End If
    Return cok
  End Function

  ''' <summary>
  ''' Eseguinse il calcolo con più metodi usando il massimo delle portat1.
  ''' </summary>
  ''' <param name="lma">Lista dei metodi attivi indicati.</param>
  Private Function CalcolaQbMassima(ByVal lma As Geo.MCalPaloQb(), _
                                    ByVal dp As GeoDatiPalo, _
                                    ByVal fsic As GeoPalo.OpzCalcolo, _
                                    ByVal rel As GeoPalo.OpzRelazione, _
                                    ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ime As Integer
    Dim otc As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim cok As Boolean
    Dim rpr As RelEParagrafo = Nothing
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      rpr.Inserisci("La portata di base viene calcolata scegliendo il valore massimo fra i risultati ottenuti applicando i seguenti metodi: ")
    End If
    ' Computes every method, then keeps the largest normalised base value.
    cok = CalcolaQbElenco(lma, dp, fsic, rel, eer)
    ' Calcolo di Qb massima.
    ime = -1
    ' Mirror of the minimum rule with a strict greater-than test: ties keep the earliest entry,
    ' and Plc and the dispersion follow the chosen entry. Example: normalised Qbc 200, 450, 450
    ' selects index 1.
    If cok AndAlso dp.Portate.QbDatiNumero > 0 AndAlso dp.Portate.QbDatiNumero = lma.Length Then
      ime = 0
      dp.Portate.Plc = dp.Portate.QbDati(0).Plc / dp.Portate.QbDati(0).CoeffCuC
      dp.Portate.Qbc = dp.Portate.QbDati(0).Qbc / dp.Portate.QbDati(0).CoeffCuC
      dp.Portate.QbSDc = dp.Portate.QbDati(0).SDc / dp.Portate.QbDati(0).CoeffCuCPalo
      For i As Integer = 1 To dp.Portate.QbDatiNumero - 1
        If dp.Portate.Qbc < dp.Portate.QbDati(i).Qbc / dp.Portate.QbDati(i).CoeffCuC Then
          dp.Portate.Plc = dp.Portate.QbDati(i).Plc / dp.Portate.QbDati(i).CoeffCuC
          dp.Portate.Qbc = dp.Portate.QbDati(i).Qbc / dp.Portate.QbDati(i).CoeffCuC
          dp.Portate.QbSDc = dp.Portate.QbDati(i).SDc / dp.Portate.QbDati(i).CoeffCuCPalo
          ime = i
        End If
      Next
    Else
      ' With any failure or a count mismatch the three values are set to zero.
      dp.Portate.Plc = 0
      dp.Portate.Qbc = 0
      dp.Portate.QbSDc = 0
    End If
    ' Relazione sul calcolo di Qb massimo.
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      If cok Then
        rpr.Inserisci("Q")
        rpr.Inserisci("b,d", RelStileTes.RelPosTesto.Pedice)
        rpr.Inserisci(" massimo, su " + CStr(dp.Portate.QbDatiNumero) + " metodi, vale ")
        rpr.Inserisci(dp.Portate.Qbc, UMisConvenzioni.Tipologia.PortataDiBase, rel.UMConvenzioni, otc)
        rpr.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QbSDc * 100.0))
      Else
        rpr.Inserisci("Non è possibile calcolare la portata di base massima, a causa degli errori.")
      End If
    End If
    Return cok
  End Function

  ''' <summary>
  ''' Calcolo senza dati di input.
  ''' </summary>
  Private Function CalcolaQaacNessuno(ByVal dp As GeoDatiPalo, _
                                      ByVal iaac As Integer, _
                                      ByVal fsic As GeoPalo.OpzCalcolo, _
                                      ByVal rel As GeoPalo.OpzRelazione, _
                                      ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Works only on slot iaac of the partial arrays for annular enlargements; the base-capacity
    ' values of the pile tip are left untouched.
    dp.Portate.PlaacParz(iaac) = 0
    dp.Portate.QaacParz(iaac) = 0
    dp.Portate.QaacSDcParz(iaac) = 0
    If rel IsNot Nothing Then
      Dim par As New RelEParagrafo(rel.Relazione)
      par.Inserisci("La portata dell'allargamento anulare viene trascurata, posta pari a 0.")
    End If
    Return True
  End Function

  ''' <summary>
  ''' Calcolo per l'allargamento anulare con un metodo attivo.
  ''' </summary>
  Private Function CalcolaQaacUno(ByVal mc As Geo.MCalPaloQb, _
                                  ByVal dp As GeoDatiPalo, _
                                  ByVal iaac As Integer, _
                                  ByVal fsic As GeoPalo.OpzCalcolo, _
                                  ByVal rel As GeoPalo.OpzRelazione, _
                                  ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim mq As GeoPaloMetQb
    mq = DatiMetodoQb(mc)
    ' The single-method path for enlargement iaac hands rel and the listener to the
    ' GeoPalo.CalcolaPortata overload that takes the enlargement index.
    Return GeoPalo.CalcolaPortata(mq, dp, iaac, fsic, rel, eer)
  End Function

  ''' <summary>
  ''' Calcolo per l'allargamento anulare valutando un elenco di metodi.
  ''' </summary>
  Private Function CalcolaQaacElenco(ByVal mc As Geo.MCalPaloQb(), _
                                     ByVal dp As GeoDatiPalo, _
                                     ByVal iaac As Integer, _
                                     ByVal fsic As GeoPalo.OpzCalcolo, _
                                     ByVal rel As GeoPalo.OpzRelazione, _
                                     ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ' Works like CalcolaQbElenco, but each method computes enlargement iaac and the stored entry
    ' is found with QaacIndice(iaac, method).
    Dim otc As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim cok As Boolean
    Dim rpr As RelEParagrafo = Nothing
    Dim mq As GeoPaloMetQb
    Dim iq As Integer
    CalcolaQaacElenco = True
    If rel IsNot Nothing Then rpr = New RelEParagrafo(rel.Relazione)
    For i As Integer = 0 To mc.Length - 1
      ' Calcola la portata con il metodo i-esimo.
      mq = DatiMetodoQb(mc(i))
      ' Nothing is passed for the report so the method does not write its own section; a False
      ' result or a missing entry marks the whole pass as failed after every method has been
      ' tried.
      cok = mq.CalcolaQaac(dp, iaac, fsic, Nothing, eer)
      iq = dp.Portate.QaacIndice(iaac, mc(i))
      ' Inserisce i risultati nel resoconto se richiesto.
      If rel IsNot Nothing Then
        ' Inserisce i risultati.
        If i > 0 Then rpr.Inserisci(", ")
        rpr.Inserisci(" " + mq.Nome(True) + " = ")
        If cok AndAlso iq >= 0 Then
          ' The reported value is normalised by CoeffCuC, the same way the combining routines
          ' treat it.
          rpr.Inserisci(dp.Portate.QaacDati(iaac, iq).Qbc / dp.Portate.QaacDati(iaac, iq).CoeffCuC, UMisConvenzioni.Tipologia.PortataDiBase, rel.UMConvenzioni, otc)
        Else
          rpr.Inserisci("errore", New RelStileTes(System.Drawing.Color.Red))
        End If
      End If
      ' Aggiorna lo stato di avvenamento degli errori.
      If cok = False OrElse iq < 0 Then CalcolaQaacElenco = False
    Next
  End Function

  ''' <summary>
  ''' Eseguinse il calcolo con più metodi usando la media aritmetica.
  ''' </summary>
  ''' <param name="lma">Lista dei metodi attivi indicati.</param>
  Private Function CalcolaQaacMedia(ByVal lma As Geo.MCalPaloQb(), _
                                    ByVal dp As GeoDatiPalo, _
                                    ByVal iaac As Integer, _
                                    ByVal fsic As GeoPalo.OpzCalcolo, _
                                    ByVal rel As GeoPalo.OpzRelazione, _
                                    ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim otc As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim cok As Boolean
    Dim rpr As RelEParagrafo = Nothing
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      rpr.Inserisci("La portata dell'allargamento anulare viene calcolata come media dei risultati ottenuti applicando i seguenti metodi: ")
    End If
    cok = CalcolaQaacElenco(lma, dp, iaac, fsic, rel, eer)
    ' Calcolo di qb media.
    If cok AndAlso dp.Portate.QaacDatiNumero(iaac) > 0 AndAlso dp.Portate.QaacDatiNumero(iaac) = lma.Length Then
      dp.Portate.PlaacParz(iaac) = 0
      dp.Portate.QaacParz(iaac) = 0
      dp.Portate.QaacSDcParz(iaac) = 0
      For i As Integer = 0 To dp.Portate.QaacDatiNumero(iaac) - 1
        ' Normalised sums for slot iaac. Example: Qbc 120 and 180 with CoeffCuC 1 give
        ' QaacParz(iaac) = 150 after the division below.
        dp.Portate.PlaacParz(iaac) += dp.Portate.QaacDati(iaac, i).Plc / dp.Portate.QaacDati(iaac, i).CoeffCuC
        dp.Portate.QaacParz(iaac) += dp.Portate.QaacDati(iaac, i).Qbc / dp.Portate.QaacDati(iaac, i).CoeffCuC
        dp.Portate.QaacSDcParz(iaac) += dp.Portate.QaacDati(iaac, i).SDc / dp.Portate.QaacDati(iaac, i).CoeffCuCPalo
      Next i
      dp.Portate.PlaacParz(iaac) /= dp.Portate.QaacDatiNumero(iaac)
      dp.Portate.QaacParz(iaac) /= dp.Portate.QaacDatiNumero(iaac)
      dp.Portate.QaacSDcParz(iaac) /= dp.Portate.QaacDatiNumero(iaac)
    Else
      dp.Portate.PlaacParz(iaac) = 0
      dp.Portate.QaacParz(iaac) = 0
      dp.Portate.QaacSDcParz(iaac) = 0
    End If
    ' Relazione sul calcolo di qb media.
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      If cok Then
        rpr.Inserisci("Q")
        rpr.Inserisci("b,d", RelStileTes.RelPosTesto.Pedice)
        rpr.Inserisci(" medio, su " + CStr(dp.Portate.QaacDatiNumero(iaac)) + " metodi, vale ")
        ' The report shows the partial capacity of enlargement iaac, in the units used for base
        ' capacity.
        rpr.Inserisci(dp.Portate.QaacParz(iaac), UMisConvenzioni.Tipologia.PortataDiBase, rel.UMConvenzioni, otc)
        rpr.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QaacSDcParz(iaac) * 100.0))
      Else
        rpr.Inserisci("Non è possibile calcolare la portata dell'allargamento anulare media, a causa degli errori.")
      End If
    End If
    Return cok
  End Function

  ''' <summary>
  ''' Eseguinse il calcolo con più metodi usando la media pesata.
  ''' </summary>
  ''' <param name="lma">Lista dei metodi attivi indicati.</param>
  Private Function CalcolaQaacMediaPesata(ByVal lma As Geo.MCalPaloQb(), _
                                          ByVal dp As GeoDatiPalo, _
                                          ByVal iaac As Integer, _
                                          ByVal fsic As GeoPalo.OpzCalcolo, _
                                          ByVal rel As GeoPalo.OpzRelazione, _
                                          ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim otc As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim cok As Boolean
    Dim rpr As RelEParagrafo = Nothing
    Dim cq, tq As Double
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      rpr.Inserisci("La portata dell'allargamento anulare viene calcolata come media pesata dei risultati ottenuti applicando i seguenti metodi: ")
    End If
    cok = CalcolaQaacElenco(lma, dp, iaac, fsic, rel, eer)
    ' Calcolo della somma dei pesi da attribuire.
    tq = 0
    ' As for the tip, the weight sum runs over the active list while each term below takes its
    ' weight from the stored entry's method.
    For i As Integer = 0 To lma.Length - 1
      cq = Coefficiente(lma(i))
      tq += cq
    Next
    ' Calcolo di qb media pesata.
    If cok AndAlso dp.Portate.QaacDatiNumero(iaac) > 0 AndAlso _
                   dp.Portate.QaacDatiNumero(iaac) = lma.Length AndAlso _
                   tq > 0 Then
      ' Runs only with a positive weight sum, so the division below has a non-zero divisor.
      ' Example: weights 3 and 1 with Qbc 100 and 300 give (300 + 300) / 4 = 150.
      dp.Portate.PlaacParz(iaac) = 0
      dp.Portate.QaacParz(iaac) = 0
      dp.Portate.QaacSDcParz(iaac) = 0
      For i As Integer = 0 To dp.Portate.QaacDatiNumero(iaac) - 1
        cq = Coefficiente(dp.Portate.QaacDati(iaac, i).Metodo)
        dp.Portate.PlaacParz(iaac) += cq * dp.Portate.QaacDati(iaac, i).Plc / dp.Portate.QaacDati(iaac, i).CoeffCuC
        dp.Portate.QaacParz(iaac) += cq * dp.Portate.QaacDati(iaac, i).Qbc / dp.Portate.QaacDati(iaac, i).CoeffCuC
        dp.Portate.QaacSDcParz(iaac) += cq * dp.Portate.QaacDati(iaac, i).SDc / dp.Portate.QaacDati(iaac, i).CoeffCuCPalo
      Next i
      dp.Portate.PlaacParz(iaac) /= tq
      dp.Portate.QaacParz(iaac) /= tq
      dp.Portate.QaacSDcParz(iaac) /= tq
    Else
      ' A failure, a count mismatch or a non-positive weight sum sets the slot to zero.
      dp.Portate.PlaacParz(iaac) = 0
      dp.Portate.QaacParz(iaac) = 0
      dp.Portate.QaacSDcParz(iaac) = 0
    End If
    ' Relazione sul calcolo di qb media.
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      If cok Then
        ' Caso di un peso maggiore di 0.
        If tq > 0 Then
          rpr.Inserisci("Q")
          rpr.Inserisci("b,d", RelStileTes.RelPosTesto.Pedice)
          rpr.Inserisci(" medio pesato, su " + CStr(dp.Portate.QaacDatiNumero(iaac)) + " metodi, vale ")
          rpr.Inserisci(dp.Portate.QaacParz(iaac), UMisConvenzioni.Tipologia.PortataDiBase, rel.UMConvenzioni, otc)
          rpr.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QaacSDcParz(iaac) * 100.0))
          ' Caso della somma dei pesi uguale a 0.
        Else
          rpr.Inserisci("Non è possibile calcolare la portata dell'allargamento anulare media pesata, la somma dei pesi è uguale a 0.")
        End If
      Else
        rpr.Inserisci("Non è possibile calcolare la portata dell'allargamento anulare media pesata, a causa degli errori.")
      End If
    End If
    Return cok
  End Function

  ''' <summary>
  ''' Eseguinse il calcolo con più metodi usando il minimo delle portat1.
  ''' </summary>
  ''' <param name="lma">Lista dei metodi attivi indicati.</param>
  Private Function CalcolaQaacMinima(ByVal lma As Geo.MCalPaloQb(), _
                                     ByVal dp As GeoDatiPalo, _
                                     ByVal iaac As Integer, _
                                     ByVal fsic As GeoPalo.OpzCalcolo, _
                                     ByVal rel As GeoPalo.OpzRelazione, _
                                     ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ime As Integer
    Dim otc As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim cok As Boolean
    Dim rpr As RelEParagrafo = Nothing
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      rpr.Inserisci("La portata dell'allargamento anulare viene calcolata scegliendo il valore minimo fra i risultati ottenuti applicando i seguenti metodi: ")
    End If
    cok = CalcolaQaacElenco(lma, dp, iaac, fsic, rel, eer)
    ' Calcolo di qb minimo.
    ime = -1
    ' Keeps the strictly smaller normalised value in a scan from index 0, so ties favour the
    ' earlier method; Plc and the dispersion come from the chosen entry.
    If cok AndAlso dp.Portate.QaacDatiNumero(iaac) > 0 AndAlso dp.Portate.QaacDatiNumero(iaac) = lma.Length Then
      ime = 0
      dp.Portate.PlaacParz(iaac) = dp.Portate.QaacDati(iaac, 0).Plc / dp.Portate.QaacDati(iaac, 0).CoeffCuC
      dp.Portate.QaacParz(iaac) = dp.Portate.QaacDati(iaac, 0).Qbc / dp.Portate.QaacDati(iaac, 0).CoeffCuC
      dp.Portate.QaacSDcParz(iaac) = dp.Portate.QaacDati(iaac, 0).SDc / dp.Portate.QaacDati(iaac, 0).CoeffCuCPalo
      For i As Integer = 1 To dp.Portate.QaacDatiNumero(iaac) - 1
        If dp.Portate.QaacParz(iaac) > dp.Portate.QaacDati(iaac, i).Qbc / dp.Portate.QaacDati(iaac, i).CoeffCuC Then
          dp.Portate.PlaacParz(iaac) = dp.Portate.QaacDati(iaac, i).Plc / dp.Portate.QaacDati(iaac, i).CoeffCuC
          dp.Portate.QaacParz(iaac) = dp.Portate.QaacDati(iaac, i).Qbc / dp.Portate.QaacDati(iaac, i).CoeffCuC
          dp.Portate.QaacSDcParz(iaac) = dp.Portate.QaacDati(iaac, i).SDc / dp.Portate.QaacDati(iaac, i).CoeffCuCPalo
          ime = i
        End If
      Next
    Else
      ' Without a valid set of results the slot of enlargement iaac is set to zero.
      dp.Portate.PlaacParz(iaac) = 0
      dp.Portate.QaacParz(iaac) = 0
      dp.Portate.QaacSDcParz(iaac) = 0
    End If
    ' Relazione sul calcolo di qb minimo.
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      If cok Then
        rpr.Inserisci("Q")
        rpr.Inserisci("b,d", RelStileTes.RelPosTesto.Pedice)
        rpr.Inserisci(" minimo, su " + CStr(dp.Portate.QaacDatiNumero(iaac)) + " metodi, vale ")
        rpr.Inserisci(dp.Portate.QaacParz(iaac), UMisConvenzioni.Tipologia.PortataDiBase, rel.UMConvenzioni, otc)
        rpr.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QaacSDcParz(iaac) * 100.0))
      Else
        rpr.Inserisci("Non è possibile calcolare la portata dell'allargamento anulare minima, a causa degli errori.")
      End If
    End If
    Return cok
  End Function

  ''' <summary>
  ''' Eseguinse il calcolo con più metodi usando il massimo delle portat1.
  ''' </summary>
  ''' <param name="lma">Lista dei metodi attivi indicati.</param>
  Private Function CalcolaQaacMassima(ByVal lma As Geo.MCalPaloQb(), _
                                      ByVal dp As GeoDatiPalo, _
                                      ByVal iaac As Integer, _
                                      ByVal fsic As GeoPalo.OpzCalcolo, _
                                      ByVal rel As GeoPalo.OpzRelazione, _
                                      ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim ime As Integer
    Dim otc As UMis.OpzTesto = UMis.OpzTesto.Predefinito
    Dim cok As Boolean
    Dim rpr As RelEParagrafo = Nothing
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      rpr.Inserisci("La portata dell'allargamento anulare viene calcolata scegliendo il valore massimo fra i risultati ottenuti applicando i seguenti metodi: ")
    End If
    cok = CalcolaQaacElenco(lma, dp, iaac, fsic, rel, eer)
    ' Calcolo di qb massimo.
    ime = -1
    ' Keeps the strictly larger normalised value; ties favour the earlier method, and Plc and the
    ' dispersion follow the chosen entry.
    If cok AndAlso dp.Portate.QaacDatiNumero(iaac) > 0 AndAlso dp.Portate.QaacDatiNumero(iaac) = lma.Length Then
      ime = 0
      dp.Portate.PlaacParz(iaac) = dp.Portate.QaacDati(iaac, 0).Plc / dp.Portate.QaacDati(iaac, 0).CoeffCuC
      dp.Portate.QaacParz(iaac) = dp.Portate.QaacDati(iaac, 0).Qbc / dp.Portate.QaacDati(iaac, 0).CoeffCuC
      dp.Portate.QaacSDcParz(iaac) = dp.Portate.QaacDati(iaac, 0).SDc / dp.Portate.QaacDati(iaac, 0).CoeffCuCPalo
      For i As Integer = 1 To dp.Portate.QaacDatiNumero(iaac) - 1
        If dp.Portate.QaacParz(iaac) < dp.Portate.QaacDati(iaac, i).Qbc / dp.Portate.QaacDati(iaac, i).CoeffCuC Then
          dp.Portate.PlaacParz(iaac) = dp.Portate.QaacDati(iaac, i).Plc / dp.Portate.QaacDati(iaac, i).CoeffCuC
          dp.Portate.QaacParz(iaac) = dp.Portate.QaacDati(iaac, i).Qbc / dp.Portate.QaacDati(iaac, i).CoeffCuC
          dp.Portate.QaacSDcParz(iaac) = dp.Portate.QaacDati(iaac, i).SDc / dp.Portate.QaacDati(iaac, i).CoeffCuCPalo
          ime = i
        End If
      Next
    Else
      ' Without a valid set of results the slot of enlargement iaac is set to zero.
      dp.Portate.PlaacParz(iaac) = 0
      dp.Portate.QaacParz(iaac) = 0
      dp.Portate.QaacSDcParz(iaac) = 0
    End If
    ' Relazione sul calcolo di Qb massimo.
    If rel IsNot Nothing Then
      rpr = New RelEParagrafo(rel.Relazione)
      If cok Then
        rpr.Inserisci("Q")
        rpr.Inserisci("b,d", RelStileTes.RelPosTesto.Pedice)
        rpr.Inserisci(" massimo, su " + CStr(dp.Portate.QaacDatiNumero(iaac)) + " metodi, vale ")
        rpr.Inserisci(dp.Portate.QaacParz(iaac), UMisConvenzioni.Tipologia.PortataDiBase, rel.UMConvenzioni, otc)
        rpr.Inserisci(String.Format(" (s/D={0:N2}%).", dp.Portate.QaacSDcParz(iaac) * 100.0))
      Else
        rpr.Inserisci("Non è possibile calcolare la portata dell'allargamento anulare massima, a causa degli errori.")
      End If
    End If
    Return cok
  End Function

  ''' <summary>
  ''' Cerca nella lista <paramref name="mc"/> quanti metodi hanno indicato di tipo <paramref name="i"/>.
  ''' </summary>
  Private Function IndicatiElenco(ByVal mc As Geo.MCalPaloQb(), _
                                  ByVal dp As GeoDatiPalo, _
                                  ByVal ist As Integer, _
                                  ByVal i As Geo.MCalIndicazione) As Integer
    ' Counts the methods of mc whose Indicato for stratum ist equals level i. It uses the
    ' three-argument Indicato with False, unlike Imposta, which passes True and the element set
    ' rl.
    Dim li As Integer
    Dim mq As GeoPaloMetQb
    IndicatiElenco = 0
    For li = 0 To mc.Length - 1
      ' Controlla che la portata sia indicata per il metodo specificato.
      mq = DatiMetodoQb(mc(li))
      If mq.Indicato(dp, ist, False) = i Then IndicatiElenco += 1
    Next
  End Function

  Public Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
    ' Checks with a fresh ErrAscoltaEccezione listener and returns the count of errors found
    ' during this check.
    Dim es As New ErrAscoltaEccezione(Nothing, False)
    Dim nb As Integer = Controlla(es)
    Return nb
  End Function

  Public Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla
    ' Only active methods are checked. The result is the rise in the listener's error count, so
    ' errors the listener already held before the call are not counted.
    Dim ne As Integer = aee.NumeroErrori
    Dim mb As Geo.MCalPaloQb()
    mb = ElencoMetodiAttivi()
    Dim mq As GeoPaloMetQb
    For i As Integer = 0 To mb.Length - 1
      mq = DatiMetodoQb(mb(i))
      mq.Controlla(aee)
    Next
    Return (aee.NumeroErrori - ne)
  End Function

#End Region

#Region "Funzioni di utilità generale"

  Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
    Return Me.Clone()
  End Function

  ''' <summary>
  ''' Uses the copy constructor, so every sub-object of the clone is a separate instance and later
  ''' edits on either side do not reach the other.
  ''' </summary>
  Public Shadows Function Clone() As GeoPaloInsMetQb
    Return New GeoPaloInsMetQb(Me)
  End Function

  ''' <summary>
  ''' Compares the rule, flags, weights, every method's data and the curve set. Object.Equals treats
  ''' two Nothing fields as equal before calling each sub-object's Equals.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    Dim o As GeoPaloInsMetQb
    If obj Is Nothing Then Return False
    If Not (TypeOf (obj) Is GeoPaloInsMetQb) Then Return False
    o = CType(obj, GeoPaloInsMetQb)
    If m_mc <> o.m_mc Then Return False
    If Not Object.Equals(m_mat, o.m_mat) Then Return False
    If Not Object.Equals(m_mco, o.m_mco) Then Return False
    If Not Object.Equals(m_qb_asseg, o.m_qb_asseg) Then Return False
    If Not Object.Equals(m_qb_vesic, o.m_qb_vesic) Then Return False
    If Not Object.Equals(m_qb_prspt, o.m_qb_prspt) Then Return False
    If Not Object.Equals(m_qb_prcpt, o.m_qb_prcpt) Then Return False
    If Not Object.Equals(m_qb_jalan, o.m_qb_jalan) Then Return False
    If Not Object.Equals(m_qb_reone, o.m_qb_reone) Then Return False
    If Not Object.Equals(m_qb_berez, o.m_qb_berez) Then Return False
    If Not Object.Equals(m_qb_coesi, o.m_qb_coesi) Then Return False
    If Not Object.Equals(m_qb_asgit, o.m_qb_asgit) Then Return False
    If Not Object.Equals(m_qb_rocci, o.m_qb_rocci) Then Return False
    If Not Object.Equals(m_qb_avvit, o.m_qb_avvit) Then Return False
    If Not Object.Equals(m_ct, o.m_ct) Then Return False
    Return True
  End Function
  ''' <summary>
  ''' A Nothing left operand equals only a Nothing right operand.
  ''' </summary>
  Public Shared Operator =(ByVal a As GeoPaloInsMetQb, _
                           ByVal b As GeoPaloInsMetQb) As Boolean
    If a Is Nothing Then Return b Is Nothing
    Return a.Equals(b)
  End Operator
  Public Shared Operator <>(ByVal a As GeoPaloInsMetQb, _
                            ByVal b As GeoPaloInsMetQb) As Boolean
    Return Not (a = b)
  End Operator

#Region "Interfaccia a IXmlConvertibile"

  ''' <summary>
  ''' Version 3.0 layout: the rule as an integer attribute, then flags, weights, the eleven method
  ''' data blocks in a fixed order, the screw-pile data last among them, and finally the curve set.
  ''' ConvertiDaXml reads these children by position.
  ''' </summary>
  Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    wrt.WriteStartElement("GeoPaloInsMetQb", ns_uri)
    wrt.WriteAttributeString("versione", ns_uri, "3.0")
    wrt.WriteAttributeString("mc", ns_uri, XmlConvert.ToString(CInt(m_mc)))
    m_mat.ConvertiInXml(wrt, ns_uri)
    m_mco.ConvertiInXml(wrt, ns_uri)
    m_qb_asseg.ConvertiInXml(wrt, ns_uri)
    m_qb_vesic.ConvertiInXml(wrt, ns_uri)
    m_qb_prspt.ConvertiInXml(wrt, ns_uri)
    m_qb_prcpt.ConvertiInXml(wrt, ns_uri)
    m_qb_jalan.ConvertiInXml(wrt, ns_uri)
    m_qb_reone.ConvertiInXml(wrt, ns_uri)
    m_qb_berez.ConvertiInXml(wrt, ns_uri)
    m_qb_coesi.ConvertiInXml(wrt, ns_uri)
    m_qb_asgit.ConvertiInXml(wrt, ns_uri)
    m_qb_rocci.ConvertiInXml(wrt, ns_uri)
    m_qb_avvit.ConvertiInXml(wrt, ns_uri)
    m_ct.ConvertiInXml(wrt, ns_uri)
    wrt.WriteEndElement()
  End Sub

  ''' <summary>
  ''' Reads the layout written by ConvertiInXml and accepts versions 1.0, 2.0 and 3.0. Blocks
  ''' missing from older versions are replaced with defaults. The read stops quietly if the
  ''' container ends early.
  ''' </summary>
  Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
    Dim vers As Double
    Dim d As Integer
    If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloInsMetQb" Then
      Throw New ErrXmlConvNomeElementoException("GeoPaloInsMetQb", rdr.LocalName)
    End If
    If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then
      Throw New ErrXmlConvAttributoMancanteException("GeoPaloInsMetQb", "versione")
    End If
    ' Any other version text throws before any field changes; the accepted text is then parsed so
    ' the later branches can compare it as a number.
    If rdr.Value <> "1.0" AndAlso rdr.Value <> "2.0" AndAlso rdr.Value <> "3.0" Then Throw New ErrXmlConvVersioneException("GeoPaloInsMetQb", rdr.Value)
    vers = XmlConvert.ToDouble(rdr.Value)
    ' Only "mc" is read among the remaining attributes; when it is absent the current m_mc is
    ' kept.
    While rdr.MoveToNextAttribute
      Select Case rdr.LocalName
        ' The integer is cast without checking that it names a rule. A value such as 7 is stored
        ' and then handled by the fallback branches of CalcolaQb, CalcolaQaac and Descrizione.
        Case "mc" : m_mc = CType(XmlConvert.ToInt32(rdr.Value), MetCalPortata)
      End Select
    End While
    ' Returns from the attributes to the element so that Depth gives the container depth, then
    ' Read moves to the first child.
    rdr.MoveToElement()
    d = rdr.Depth
    rdr.Read()
    ' Runs at most once; it skips all child reading when the container is empty, and each inner
    ' search leaves the Sub if the container closes early.
    While rdr.Depth > d
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_mat.ConvertiDaXml(rdr, ns_uri)
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_mco.ConvertiDaXml(rdr, ns_uri)
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_qb_asseg.ConvertiDaXml(rdr, ns_uri)
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_qb_vesic.ConvertiDaXml(rdr, ns_uri)
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_qb_prspt.ConvertiDaXml(rdr, ns_uri)
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_qb_prcpt.ConvertiDaXml(rdr, ns_uri)
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_qb_jalan.ConvertiDaXml(rdr, ns_uri)
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_qb_reone.ConvertiDaXml(rdr, ns_uri)
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_qb_berez.ConvertiDaXml(rdr, ns_uri)
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_qb_coesi.ConvertiDaXml(rdr, ns_uri)
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_qb_asgit.ConvertiDaXml(rdr, ns_uri)
      Do Until rdr.NodeType = XmlNodeType.Element
        rdr.Read()
        If rdr.Depth <= d Then Exit Sub
      Loop
      m_qb_rocci.ConvertiDaXml(rdr, ns_uri)
      ' Data before version 3.0 has no screw-pile block, so a new default object replaces the
      ' current one and the reader stays on the next block.
      If vers < 3.0 Then
        m_qb_avvit = New GeoPaloMetQbAvvitato
      Else
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_qb_avvit.ConvertiDaXml(rdr, ns_uri)
      End If
      ' Data before version 2.0 has no curve block, so a new default curve set is built; from 2.0
      ' on, the curves are read, with CurveTrasferimento handling their own versions.
      If vers < 2.0 Then
        m_ct = New CurveTrasferimento
      Else
        Do Until rdr.NodeType = XmlNodeType.Element
          rdr.Read()
          If rdr.Depth <= d Then Exit Sub
        Loop
        m_ct.ConvertiDaXml(rdr, ns_uri)
      End If
      ' Moves the reader out of this container at depth d before returning, so the parent's reader
      ' continues after this element.
      XmlConv.XmlEsciDaElemento(rdr, d)
      Exit While
    End While
  End Sub

  ''' <summary>
  ''' Builds the root tag name; a Nothing or empty prefix gives "GeoPaloInsMetQb", otherwise
  ''' "prefix:GeoPaloInsMetQb".
  ''' </summary>
  Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
    If String.IsNullOrEmpty(ns_prefix) Then
      Return "GeoPaloInsMetQb"
    Else
      Return ns_prefix + ":GeoPaloInsMetQb"
    End If
  End Function

#End Region

#End Region

End Class

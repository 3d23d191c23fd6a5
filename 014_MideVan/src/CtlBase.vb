Option Explicit On
Option Infer Off
Option Strict On

Imports System.IO
Imports System.Xml

Namespace MideVan

''' <summary>
''' Funzioni di servizio per il salvataggio e il caricamento di 
''' oggetti singoli cataloghi su file Xml
''' </summary>
''' <remarks></remarks>
Public Module Ctl

  ''' <summary>
  ''' Carica o ricarica un oggetto catalogo da un file Xml
  ''' </summary>
  ''' <param name="nf">Il nome del file da cui viene letto l'oggetto catalogo</param>
  ''' <param name="o">L'oggetto catalogo da caricare o ricaricare</param>
  ''' <remarks></remarks>
  Public Sub Leggi(ByVal nf As String, ByVal o As CtlCatalogo)
    o.CtlLeggiXml(nf, App.XmlNsPrefixOmnia)
  End Sub

  ''' <summary>
  ''' Salva un oggetto catalogo su file Xml
  ''' </summary>
  ''' <param name="nf">Il nome del file su cui viene scritto l'oggetto catalogo</param>
  ''' <param name="o">L'oggetto catalogo da salvare</param>
  ''' <remarks></remarks>
  Public Sub Scrivi(ByVal nf As String, ByVal o As CtlCatalogo)
    o.CtlScriviXml(nf, "Catalogo", App.XmlNsPrefixOmnia, App.XmlNsURIOmnia)
  End Sub

  ''' <summary>
  ''' Sostituisce un oggetto catalogo su un file Xml
  ''' cancellando eventuali sue precedenti versioni
  ''' presenti nel file
  ''' </summary>
  ''' <param name="nf">Il nome del file su cui viene scritto l'oggetto catalogo</param>
  ''' <param name="o">L'oggetto catalogo da salvare</param>
  ''' <remarks></remarks>
  Public Sub Sostituisci(ByVal nf As String, ByVal o As CtlCatalogo)
    o.CtlSostituisciXml(nf, "Catalogo", App.XmlNsPrefixOmnia, App.XmlNsURIOmnia)
  End Sub


End Module

''' <summary>
''' Classe base per il salvataggio delle varie classi che implementano 
''' strumenti utili per la configurazione del programma. 
''' </summary>
''' <remarks>
''' Questa classe astratta fornisce una interfaccia 
''' comune e una implementazione di base per il salvataggio delle varie classi che 
''' implementano strumenti utili per la configurazione del programma.
''' Questa classe e' destinata ad essere utilizzata come classe base sulla quale 
''' implementare altri tipi di controlli di configurazione.
''' </remarks>
<Serializable()> _
Public MustInherit Class CtlCatalogo
  Implements ICloneable
  Implements IXmlConvertibile

  ''' <summary>
  ''' Restituisce il nome del controllo per la convertibilita' in Xml
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public MustOverride ReadOnly Property CtlNomeEleXML() As String

  Public MustOverride ReadOnly Property CtlCatNumero() As Integer
  Default Public MustOverride ReadOnly Property CtlCatNome(ByVal i As Integer) As String
  Public MustOverride Property CtlCatPredefinito(ByVal i As Integer) As Integer

  Public MustOverride Sub CtlOrdinaPerNumeroScelteCres()
  Public MustOverride Sub CtlOrdinaPerNumeroScelteDecr()
  Public MustOverride Sub CtlOrdinaPerDataUltimaSceltaCres()
  Public MustOverride Sub CtlOrdinaPerDataUltimaSceltaDecr()

  ''' <summary>
  ''' Costruttore senza parametri della classe
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Costruttore di copia
  ''' </summary>
  ''' <param name="m">L'oggetto di cui costruire una copia</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal m As CtlCatalogo)
  End Sub

  ''' <summary>
  ''' Carica o ricarica le informazioni dell'oggetto corrente leggendo le 
  ''' informazioni da un file Xml.
  ''' </summary>
  ''' <param name="nf">Il file Xml di lettura</param>
  ''' erroreCaricamento='Errore durante il caricamento dell'oggetto Controllo'
  ''' <remarks></remarks>
  Public Overridable Sub CtlLeggiXml(ByVal nf As String, ByVal ns_pre As String)

    Dim class_nele As String = CtlNomeEleXML

    ' The search uses the element name given by the subclass and the namespace prefix only.
    Dim rdr As XmlTextReader = XmlConv.XmlFileApriCerca( _
      nf, class_nele, ns_pre)

    ' EOF after the search means the element named by CtlNomeEleXML is not in the file; the reader
    ' is closed before throwing.
    If (rdr.EOF) Then
      rdr.Close()
      Throw New ErrXmlConvElementoMancanteException(class_nele)
    End If

    ' The reader is closed on every path; Throw without an argument keeps the original stack
    ' trace.
    Try
      ConvertiDaXml(rdr, ns_pre)
    Catch ex As Exception
      rdr.Close()
      Throw
    End Try

    rdr.Close()

  End Sub

  ''' <summary>
  ''' Salva le informazioni dell'oggetto corrente su un file Xml
  ''' </summary>
  ''' <param name="nf">Il file Xml di scrittura</param>
  ''' <remarks></remarks>
  Public Overridable Sub CtlScriviXml(ByVal nf As String, ByVal nrad As String, ByVal ns_pre As String, ByVal ns_uri As String)

    Dim wrt As XmlTextWriter = XmlConv.XmlFileSalvaApri(nf)

    wrt.WriteStartElement(ns_pre, nrad, ns_uri)

    ' The root carries its own version attribute in the catalog namespace, written before the
    ' catalog content.
    wrt.WriteAttributeString("versione", ns_uri, "1.0")

    ' The catalog is written as a child of the root element just opened.
    ConvertiInXml(wrt, ns_uri)

    wrt.WriteEndElement()

    XmlConv.XmlFileSalvaChiudi(wrt)

  End Sub

  Public Overridable Sub CtlSostituisciXml(ByVal nf As String, ByVal nrad As String, ByVal ns_pre As String, ByVal ns_uri As String)

    ' With no file yet, a complete new document with root nrad is written instead of editing one.
    If (Not IO.File.Exists(nf)) Then
      CtlScriviXml(nf, nrad, ns_pre, ns_uri)
      Return
    End If

    Dim class_nele As String = CtlNomeEleXML
    Dim ne As Integer = XmlConv.XmlEleSostituisci(Of CtlCatalogo)( _
      nf, class_nele, ns_pre, 1, _
      Me, ns_uri, 1)
    ' Any result other than exactly 1, including 0, makes the catalog be appended under the root
    ' nrad instead.
    If (ne <> 1) Then XmlConv.XmlEleAggiungi(Of CtlCatalogo)( _
        nf, nrad, ns_pre, 0, _
        Me, ns_uri, 1)

  End Sub

  ''' <summary>
  ''' Clona l'oggetto corrente
  ''' </summary>
  ''' <returns>Una copia dell'oggetto corrente</returns>
  ''' <remarks></remarks>
  Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
    Return Clone()
  End Function

  Public MustOverride Function Clone() As CtlCatalogo

  ''' <summary>
  ''' Restituisce l'uguaglianza tra due oggetti controllo
  ''' </summary>
  ''' <param name="obj">L'oggetto controllo di confronto</param>
  ''' <returns>True se risulta a = b</returns>
  ''' <remarks></remarks>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' Any two CtlCatalogo instances compare equal whatever their content; subclasses must override
    ' this to compare their own data.
    If (obj Is Nothing) Then Return False
    If Not (TypeOf obj Is CtlCatalogo) Then Return False
    Return True
  End Function

  ''' <summary>
  ''' Verifica l'uguaglianza o meno tra due oggetti controllo
  ''' </summary>
  ''' <param name="b">Il controllo di confronto</param>
  ''' <returns>True se risulta a = b</returns>
  ''' <remarks></remarks>
  Public Shared Operator =(ByVal a As CtlCatalogo, ByVal b As CtlCatalogo) As Boolean
    ' A Nothing left operand equals only a Nothing right operand.
    If (a Is Nothing) Then Return b Is Nothing
    Return a.Equals(b)
  End Operator

  ''' <summary>
  ''' Verifica la diversita' tra due oggetti controllo
  ''' </summary>
  ''' <param name="b">Il controllo di confronto</param>
  ''' <returns>True se risulta a != b</returns>
  ''' <remarks></remarks>
  Public Shared Operator <>(ByVal a As CtlCatalogo, ByVal b As CtlCatalogo) As Boolean
    Return Not (a = b)
  End Operator


  ''' <summary>
  ''' Scrive in formato Xml le informazioni sul controllo
  ''' </summary>
  ''' <param name="wrt">Il writer Xml su cui scrivere le informazioni</param>
  ''' <remarks></remarks>
  Public Overridable Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    ' The base class writes an empty element carrying only its version.
    wrt.WriteStartElement("CtlCatalogo", ns_uri)
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    wrt.WriteEndElement()
  End Sub
  ''' <summary>
  ''' Legge dal formato Xml le informazioni sul controllo
  ''' </summary>
  ''' <param name="rdr">Il reader Xml su cui leggere le informazioni</param>
  ''' <remarks></remarks>
  Public Overridable Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
    ' vai all'inizio dell'elemento evitando commenti e linee bianche
    If ((rdr.NodeType <> XmlNodeType.Element) OrElse (rdr.LocalName <> "CtlCatalogo")) Then Throw New ErrXmlConvNomeElementoException("CtlCatalogo", rdr.LocalName)
    ' The version must be the first attribute; any other order is rejected even if the attribute
    ' is present.
    If Not rdr.MoveToFirstAttribute() OrElse (rdr.LocalName <> "versione") Then Throw New ErrXmlConvAttributoMancanteException("CtlCatalogo", "versione")
    If (rdr.Value <> "1.0") Then Throw New ErrXmlConvVersioneException("CtlCatalogo", rdr.Value)
    ' Skip moves the reader past the whole element, so the caller continues with what follows it.
    rdr.Skip()
  End Sub
  ''' <summary>
  ''' Restituisce il nome dell'elemento di root del documento Xml rappresentativo
  ''' </summary>
  ''' <param name="ns_prefix">Il prefisso del namespace</param>
  ''' <returns>Il nome dell'elemento Xml</returns>
  ''' <remarks></remarks>
  Public Overloads Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
    ' Example: prefix "om" gives "om:CtlCatalogo"; Nothing or "" gives the bare name.
    If (String.IsNullOrEmpty(ns_prefix)) Then Return "CtlCatalogo"
    Return ns_prefix & ":" & "CtlCatalogo"
  End Function

End Class

''' <summary>
''' Classe base per il salvataggio delle varie classi che implementano 
''' strumenti utili per la configurazione del programma. 
''' </summary>
''' <remarks>
''' Questa classe astratta fornisce una interfaccia comune e una implementazione
''' di base per il salvataggio delle varie classi che 
''' implementano strumenti utili per la configurazione del programma
''' Questa classe e' destinata ad essere utilizzata come classe base sulla quale 
''' implementare altri tipi di controlli di configurazione.
''' </remarks>
<Serializable()> _
Public MustInherit Class CtlElemento
  Implements ICloneable
  Implements IXmlConvertibile

  ''' <summary>
  ''' Times this entry was chosen and the date of its most recent choice; the four Confronta
  ''' functions order entries by these two values.
  ''' </summary>
  Private m_ns As Integer
  Private m_ds As Date

  ''' <summary>
  ''' Clona l'oggetto corrente
  ''' </summary>
  ''' <returns>Una copia dell'oggetto corrente</returns>
  ''' <remarks></remarks>
  Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
    Return Clone()
  End Function

  Public MustOverride Function Clone() As CtlElemento

  ''' <summary>
  ''' Confronta due elementi in base al numero di scelte 
  ''' nell'ordine crescente
  ''' IComparer(Of CtlElemento)
  ''' </summary>
  ''' <param name="x">Il primo elmento da confrontare</param>
  ''' <param name="y">Il secondo elmento da confrontare</param>
  ''' <returns>x > y</returns>
  ''' <remarks></remarks>
  Protected Friend Shared Function ConfrontaPerNumeroScelteCres(ByVal x As CtlElemento, ByVal y As CtlElemento) As Integer
    ' A Nothing entry sorts before any real entry.
    If (x Is Nothing) AndAlso (y Is Nothing) Then Return 0
    If (x Is Nothing) Then Return -1
    If (y Is Nothing) Then Return 1
    ' Equal counts return 0, so the order among ties depends on the sort algorithm used.
    If (x.m_ns < y.m_ns) Then Return -1
    If (x.m_ns > y.m_ns) Then Return 1
    Return 0
  End Function
  ''' <summary>
  ''' Confronta due elementi in base al numero di scelte 
  ''' nell'ordine decrescente
  ''' IComparer(Of CtlElemento)
  ''' </summary>
  ''' <param name="x">Il primo elmento da confrontare</param>
  ''' <param name="y">Il secondo elmento da confrontare</param>
  ''' <returns>x > y</returns>
  ''' <remarks></remarks>
  Protected Friend Shared Function ConfrontaPerNumeroScelteDecr(ByVal x As CtlElemento, ByVal y As CtlElemento) As Integer
    If (x Is Nothing) AndAlso (y Is Nothing) Then Return 0
    ' Even in descending order, Nothing still sorts first rather than last.
    If (x Is Nothing) Then Return -1
    If (y Is Nothing) Then Return 1
    ' The signs are reversed here, so higher counts come first.
    If (x.m_ns < y.m_ns) Then Return 1
    If (x.m_ns > y.m_ns) Then Return -1
    Return 0
  End Function
  ''' <summary>
  ''' Confronta due elementi in base alla data dell'ultima scelta 
  ''' nell'ordine crescente
  ''' IComparer(Of CtlElemento)
  ''' </summary>
  ''' <param name="x">Il primo elmento da confrontare</param>
  ''' <param name="y">Il secondo elmento da confrontare</param>
  ''' <returns>x > y</returns>
  ''' <remarks></remarks>
  Protected Friend Shared Function ConfrontaPerDataUltimaSceltaCres(ByVal x As CtlElemento, ByVal y As CtlElemento) As Integer
    If (x Is Nothing) AndAlso (y Is Nothing) Then Return 0
    If (x Is Nothing) Then Return -1
    If (y Is Nothing) Then Return 1
    ' Dates compare by ticks; an entry never chosen holds Date.MinValue and so sorts as the
    ' oldest.
    If (x.m_ds < y.m_ds) Then Return -1
    If (x.m_ds > y.m_ds) Then Return 1
    Return 0
  End Function
  ''' <summary>
  ''' Confronta due elementi in base alla data dell'ultima scelta 
  ''' nell'ordine decrescente
  ''' IComparer(Of CtlElemento)
  ''' </summary>
  ''' <param name="x">Il primo elmento da confrontare</param>
  ''' <param name="y">Il secondo elmento da confrontare</param>
  ''' <returns>x > y</returns>
  ''' <remarks></remarks>
  Protected Friend Shared Function ConfrontaPerDataUltimaSceltaDecr(ByVal x As CtlElemento, ByVal y As CtlElemento) As Integer
    If (x Is Nothing) AndAlso (y Is Nothing) Then Return 0
    If (x Is Nothing) Then Return -1
    If (y Is Nothing) Then Return 1
    ' The signs are reversed here, so the most recent choice comes first.
    If (x.m_ds < y.m_ds) Then Return 1
    If (x.m_ds > y.m_ds) Then Return -1
    Return 0
  End Function

  ''' <summary>
  ''' Costruttore nullo
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
    m_ns = 0
    ' Nothing for a Date is Date.MinValue, the value that means never chosen.
    m_ds = Nothing
  End Sub

  ''' <summary>
  ''' Costruttore di copia
  ''' </summary>
  ''' <param name="m">L'oggetto di cui costruire una copia</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal m As CtlElemento)
    ' m must not be Nothing; only the count and the date are copied.
    m_ns = m.m_ns
    m_ds = m.m_ds
  End Sub

  ''' <summary>
  ''' Indica quante volte il catalogo e' stato scelto in passato
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Property CtlNumeroScelte() As Integer
    Get
      Return m_ns
    End Get
    Set(ByVal value As Integer)
      m_ns = value
    End Set
  End Property

  ''' <summary>
  ''' Indica qual'era la data della scelta piu' recente
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Property CtlDataUltimaScelta() As Date
    Get
      Return m_ds
    End Get
    Set(ByVal value As Date)
      m_ds = value
    End Set
  End Property

  ''' <summary>
  ''' Determina se due elementi catalogo siano uguali
  ''' </summary>
  ''' <param name="obj">L'oggetto catalogo di confronto</param>
  ''' <returns>True se risulta a = b</returns>
  ''' <remarks></remarks>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If (obj Is Nothing) Then Return False
    If Not (TypeOf obj Is CtlElemento) Then Return False
    Dim ctl_obj As CtlElemento = DirectCast(obj, CtlElemento)
    If (m_ns <> ctl_obj.m_ns) Then Return False
    ' Only the count and the date take part; data added by subclasses is ignored unless they
    ' override Equals.
    If (m_ds <> ctl_obj.m_ds) Then Return False
    Return True
  End Function

  ''' <summary>
  ''' Determina se due elementi catalogo siano uguali
  ''' </summary>
  ''' <param name="b">Il catalogo di confronto</param>
  ''' <returns>True se risulta a = b</returns>
  ''' <remarks></remarks>
  Public Shared Operator =(ByVal a As CtlElemento, ByVal b As CtlElemento) As Boolean
    If (a Is Nothing) Then Return b Is Nothing
    Return a.Equals(b)
  End Operator

  ''' <summary>
  ''' Determina se due elementi catalogo siano diversi
  ''' </summary>
  ''' <param name="b">Il catalogo di confronto</param>
  ''' <returns>True se risulta a != b</returns>
  ''' <remarks></remarks>
  Public Shared Operator <>(ByVal a As CtlElemento, ByVal b As CtlElemento) As Boolean
    Return Not (a = b)
  End Operator

  ''' <summary>
  ''' Scrive in formato Xml le informazioni sul controllo
  ''' </summary>
  ''' <param name="wrt">Il writer Xml su cui scrivere le informazioni</param>
  ''' <remarks></remarks>
  Public Overridable Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    wrt.WriteStartElement("CtlElemento", ns_uri)
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    ' XmlConvert writes the integer in invariant culture, independent of the user's locale.
    wrt.WriteAttributeString("ns", ns_uri, XmlConvert.ToString(m_ns))
    ' The date is stored in UTC, for example 14:00 local at UTC+1 is written as 13:00Z;
    ' ConvertiDaXml converts it back to local time.
    wrt.WriteAttributeString("ds", ns_uri, XmlConvert.ToString(m_ds, XmlDateTimeSerializationMode.Utc))
    wrt.WriteEndElement()
  End Sub
  ''' <summary>
  ''' Legge dal formato Xml le informazioni sul controllo
  ''' </summary>
  ''' <param name="rdr">Il reader Xml su cui leggere le informazioni</param>
  ''' <remarks></remarks>
  Public Overridable Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
    ' vai all'inizio dell'elemento evitando commenti e linee bianche
    If ((rdr.NodeType <> XmlNodeType.Element) OrElse (rdr.LocalName <> "CtlElemento")) Then Throw New ErrXmlConvNomeElementoException("CtlElemento", rdr.LocalName)
    If Not rdr.MoveToFirstAttribute() OrElse (rdr.LocalName <> "versione") Then Throw New ErrXmlConvAttributoMancanteException("CtlElemento", "versione")
    If (rdr.Value <> "1.0") Then Throw New ErrXmlConvVersioneException("CtlElemento", rdr.Value)

    ' The loop starts on the version attribute already read and skips attributes it does not know.
    Do
      Select Case rdr.LocalName
        Case "ns"
          ' Malformed or out-of-range text throws, which leaves the element half read.
          m_ns = XmlConvert.ToInt32(rdr.Value)
        Case "ds"
          ' An attribute missing from the file keeps the value already in the object, so reloading
          ' into a used instance does not reset it.
          m_ds = XmlConvert.ToDateTime(rdr.Value, XmlDateTimeSerializationMode.Utc)
          ' The value is read as UTC and shown in local time, the reverse of the conversion in
          ' ConvertiInXml.
          m_ds = m_ds.ToLocalTime()
      End Select
    Loop While rdr.MoveToNextAttribute()

    ' Skip leaves the attributes and moves past the whole element.
    rdr.Skip()

  End Sub
  ''' <summary>
  ''' Restituisce il nome dell'elemento di root del documento Xml
  ''' </summary>
  ''' <param name="ns_prefix">Il namespace dell'elemento Xml</param>
  ''' <returns>Il nome dell'elemento Xml</returns>
  ''' <remarks></remarks>
  Public Overloads Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
    ' Same rule as in CtlCatalogo: an empty prefix gives the bare "CtlElemento".
    If (String.IsNullOrEmpty(ns_prefix)) Then Return "CtlElemento"
    Return ns_prefix & ":" & "CtlElemento"
  End Function

End Class

End Namespace

Imports System.Reflection
Imports System.Xml

''' <summary>
''' Modello di calcolo ProGeo: descrizione, dati, opzioni e risultati di una verifica geotecnica.
''' Il modello si salva in XML (elemento col nome della classe) con i dati e le opzioni; i
''' risultati si ricalcolano con Calcola.
''' </summary>
<Serializable()> _
Public MustInherit Class ModModello
    Implements ICloneable, IXmlConvertibile

    Private m_des As String = String.Empty

    ''' <summary>Descrizione dell'elemento verificato (per esempio il nodo da cui è importato).</summary>
    Public Property Descrizione() As String
        Get
            Return m_des
        End Get
        Set(ByVal value As String)
            m_des = If(value, String.Empty)
        End Set
    End Property

    ''' <summary>Dati del modello.</summary>
    Protected MustOverride ReadOnly Property DatiModello() As ModDati
    ''' <summary>Opzioni del modello (Nothing se non ne ha).</summary>
    Protected MustOverride ReadOnly Property OpzioniModello() As ModOpzioni

    ''' <summary>Esegue le verifiche; falso, con gli errori inviati a eer, se i dati non lo consentono.</summary>
    Public MustOverride Function Calcola(ByVal eer As IErrAscoltatoreEsteso) As Boolean

    ''' <summary>Esegue le verifiche scartando i messaggi di errore.</summary>
    Public Function Calcola() As Boolean
        Return Calcola(Err.PattumieraErroriEsteso)
    End Function

    Public MustOverride Function Clone() As ModModello

    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
        Return Me.Clone
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse obj.GetType IsNot Me.GetType Then Return False
        Dim m As ModModello = CType(obj, ModModello)
        Return m_des = m.m_des AndAlso Object.Equals(DatiModello, m.DatiModello) AndAlso Object.Equals(OpzioniModello, m.OpzioniModello)
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return m_des.GetHashCode
    End Function

#Region "XML"
    Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        wrt.WriteStartElement(Me.GetType.Name, ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        wrt.WriteAttributeString("descrizione", ns_uri, m_des)
        ConvertiContenutoInXml(wrt, ns_uri)
        wrt.WriteEndElement()
    End Sub

    Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        Dim nome As String = Me.GetType.Name
        If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> nome Then Throw New ErrXmlConvNomeElementoException(nome, rdr.LocalName)
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException(nome, "versione")
        If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException(nome, rdr.Value)
        If rdr.MoveToNextAttribute AndAlso rdr.LocalName = "descrizione" Then m_des = rdr.Value
        rdr.MoveToElement()
        Dim dpt As Integer = rdr.Depth
        If rdr.IsEmptyElement Then
            rdr.Read()
            Return
        End If
        rdr.Read()
        ConvertiContenutoDaXml(rdr, ns_uri, dpt)
        XmlConv.XmlEsciDaElemento(rdr, dpt)
    End Sub

    ''' <summary>Scrive gli elementi figli: i dati e, se ci sono, le opzioni.</summary>
    Protected Overridable Sub ConvertiContenutoInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
        DatiModello.ConvertiInXml(wrt, ns_uri)
        If OpzioniModello IsNot Nothing Then OpzioniModello.ConvertiInXml(wrt, ns_uri)
    End Sub

    ''' <summary>Legge gli elementi figli scritti da ConvertiContenutoInXml.</summary>
    Protected Overridable Sub ConvertiContenutoDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String, ByVal dpt As Integer)
        If Not XmlProssimoElemento(rdr, dpt) Then Return
        DatiModello.ConvertiDaXml(rdr, ns_uri)
        If OpzioniModello Is Nothing OrElse Not XmlProssimoElemento(rdr, dpt) Then Return
        OpzioniModello.ConvertiDaXml(rdr, ns_uri)
    End Sub

    ''' <summary>
    ''' Porta il lettore sul prossimo elemento figlio dell'elemento di profondità dpt; falso se
    ''' l'elemento si chiude prima.
    ''' </summary>
    Friend Shared Function XmlProssimoElemento(ByVal rdr As XmlReader, ByVal dpt As Integer) As Boolean
        While rdr.NodeType <> XmlNodeType.Element
            If rdr.Depth <= dpt OrElse Not rdr.Read() Then Return False
        End While
        Return rdr.Depth > dpt
    End Function
#End Region

End Class

''' <summary>
''' Dati di un modello ProGeo. Con ControllaOgniDatoInserito ogni dato assegnato è controllato
''' subito (un valore inadatto solleva ErrDatoInadattoException); i programmi lo spengono mentre
''' riempiono i dati e lo riaccendono alla fine.
''' </summary>
<Serializable()> _
Public MustInherit Class ModDati
    Implements ICloneable, IXmlConvertibile

    Private m_ctr As Boolean = True

    Public Property ControllaOgniDatoInserito() As Boolean
        Get
            Return m_ctr
        End Get
        Set(ByVal value As Boolean)
            m_ctr = value
        End Set
    End Property

    ''' <summary>Con il controllo attivo, solleva un errore di dato inadatto se la condizione è falsa.</summary>
    Protected Sub Controlla(ByVal condizione As Boolean, ByVal testo As String)
        If m_ctr AndAlso Not condizione Then Throw New ErrDatoInadattoException(testo)
    End Sub

    Public MustOverride Function Clone() As ModDati

    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
        Return Me.Clone
    End Function

    ''' <summary>Dati uguali: la stessa classe e lo stesso contenuto XML.</summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Return XmlCampi.UgualiXml(Me, TryCast(obj, IXmlConvertibile))
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return Me.GetType.GetHashCode
    End Function

    Public MustOverride Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    Public MustOverride Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml

End Class

''' <summary>Opzioni di calcolo di un modello ProGeo.</summary>
<Serializable()> _
Public MustInherit Class ModOpzioni
    Implements ICloneable, IXmlConvertibile

    Public MustOverride Function Clone() As ModOpzioni

    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
        Return Me.Clone
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Return XmlCampi.UgualiXml(Me, TryCast(obj, IXmlConvertibile))
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return Me.GetType.GetHashCode
    End Function

    Public MustOverride Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    Public MustOverride Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml

End Class

''' <summary>
''' Risultati di un modello ProGeo, collegati ai dati e alle opzioni da cui sono calcolati.
''' Validi è vero dopo un calcolo riuscito; la classe derivata salva i propri risultati insieme ai
''' campi comuni (Campi).
''' </summary>
<Serializable()> _
Public MustInherit Class ModRisultati

    Private m_val As Boolean

    ''' <summary>Campi comuni a tutti i risultati, salvati dentro l'elemento della classe derivata.</summary>
    <Serializable()> _
    Public NotInheritable Class Campi
        Public Validi As Boolean

        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
            wrt.WriteStartElement("ModRisultati", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            wrt.WriteAttributeString("validi", ns_uri, XmlConvert.ToString(Validi))
            wrt.WriteEndElement()
        End Sub

        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
            If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "ModRisultati" Then Throw New ErrXmlConvNomeElementoException("ModRisultati", rdr.LocalName)
            If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("ModRisultati", "versione")
            If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("ModRisultati", rdr.Value)
            If rdr.MoveToNextAttribute AndAlso rdr.LocalName = "validi" Then Validi = XmlConvert.ToBoolean(rdr.Value)
            rdr.MoveToElement()
            rdr.Skip()
        End Sub
    End Class

    Protected Sub New()
        m_val = False
    End Sub

    ''' <summary>Vero quando i risultati vengono da un calcolo riuscito sui dati collegati.</summary>
    Public Property Validi() As Boolean
        Get
            Return m_val AndAlso DatiCollegati IsNot Nothing
        End Get
        Friend Set(ByVal value As Boolean)
            m_val = value
        End Set
    End Property

    Protected MustOverride ReadOnly Property DatiCollegati() As ModDati
    Protected MustOverride ReadOnly Property OpzioniCollegate() As ModOpzioni

    Public MustOverride Function Clone() As ModRisultati

    Protected MustOverride Sub ConvertiDerivataInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String, ByVal c As Campi)
    Protected MustOverride Sub ConvertiDerivataDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String, ByVal c As Campi)

    Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
        Dim c As New Campi
        c.Validi = m_val
        ConvertiDerivataInXml(wrt, ns_uri, c)
    End Sub

    Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
        Dim c As New Campi
        c.Validi = m_val
        ConvertiDerivataDaXml(rdr, ns_uri, c)
        m_val = c.Validi
    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse obj.GetType IsNot Me.GetType Then Return False
        Return m_val = CType(obj, ModRisultati).m_val
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return m_val.GetHashCode
    End Function

End Class

''' <summary>
''' Scrittura e lettura in XML, come attributi di un elemento, dei campi pubblici dei record dei
''' dati (numeri, interi, booleani, testi, enumerazioni, punti e vettori). I campi sono scritti
''' con il loro nome; in lettura quelli che mancano restano come sono.
''' </summary>
Friend Module XmlCampi

    Private Function Campi(ByVal t As Type) As FieldInfo()
        Return t.GetFields(BindingFlags.Public Or BindingFlags.Instance)
    End Function

    Private Function Testo(ByVal v As Object) As String
        If v Is Nothing Then Return String.Empty
        If TypeOf v Is Double Then Return XmlConvert.ToString(CDbl(v))
        If TypeOf v Is Integer Then Return XmlConvert.ToString(CInt(v))
        If TypeOf v Is Boolean Then Return XmlConvert.ToString(CBool(v))
        If TypeOf v Is [Enum] Then Return XmlConvert.ToString(Convert.ToInt32(v))
        If TypeOf v Is G2dPunto Then
            Dim p As G2dPunto = CType(v, G2dPunto)
            Return XmlConvert.ToString(p.x) & " " & XmlConvert.ToString(p.y)
        End If
        If TypeOf v Is G3dPunto Then
            Dim p As G3dPunto = CType(v, G3dPunto)
            Return XmlConvert.ToString(p.x) & " " & XmlConvert.ToString(p.y) & " " & XmlConvert.ToString(p.z)
        End If
        If TypeOf v Is G3dVettore Then
            Dim p As G3dVettore = CType(v, G3dVettore)
            Return XmlConvert.ToString(p.u) & " " & XmlConvert.ToString(p.v) & " " & XmlConvert.ToString(p.w)
        End If
        Return v.ToString
    End Function

    Private Function Valore(ByVal t As Type, ByVal s As String) As Object
        If t Is GetType(Double) Then Return XmlConvert.ToDouble(s)
        If t Is GetType(Integer) Then Return XmlConvert.ToInt32(s)
        If t Is GetType(Boolean) Then Return XmlConvert.ToBoolean(s)
        If t.IsEnum Then Return [Enum].ToObject(t, XmlConvert.ToInt32(s))
        If t Is GetType(String) Then Return s
        Dim c() As String = s.Split(" "c)
        If t Is GetType(G2dPunto) Then Return New G2dPunto(XmlConvert.ToDouble(c(0)), XmlConvert.ToDouble(c(1)))
        If t Is GetType(G3dPunto) Then Return New G3dPunto(XmlConvert.ToDouble(c(0)), XmlConvert.ToDouble(c(1)), XmlConvert.ToDouble(c(2)))
        If t Is GetType(G3dVettore) Then Return New G3dVettore(XmlConvert.ToDouble(c(0)), XmlConvert.ToDouble(c(1)), XmlConvert.ToDouble(c(2)))
        Return Nothing
    End Function

    ''' <summary>Apre l'elemento nome e ne scrive come attributi i campi pubblici di o.</summary>
    Public Sub ApriElemento(ByVal wrt As XmlWriter, ByVal ns_uri As String, ByVal nome As String, ByVal o As Object)
        wrt.WriteStartElement(nome, ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        For Each f As FieldInfo In Campi(o.GetType)
            If f.FieldType.IsArray OrElse (f.FieldType.IsClass AndAlso f.FieldType IsNot GetType(String)) Then Continue For
            wrt.WriteAttributeString(f.Name, ns_uri, Testo(f.GetValue(o)))
        Next
    End Sub

    ''' <summary>Scrive l'elemento nome, senza figli, con i campi pubblici di o.</summary>
    Public Sub Scrivi(ByVal wrt As XmlWriter, ByVal ns_uri As String, ByVal nome As String, ByVal o As Object)
        ApriElemento(wrt, ns_uri, nome, o)
        wrt.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Legge gli attributi dell'elemento nome nei campi di o e riporta il lettore sull'elemento;
    ''' restituisce la profondità dell'elemento.
    ''' </summary>
    Public Function LeggiAttributi(ByVal rdr As XmlReader, ByVal nome As String, ByVal o As Object) As Integer
        If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> nome Then Throw New ErrXmlConvNomeElementoException(nome, rdr.LocalName)
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException(nome, "versione")
        If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException(nome, rdr.Value)
        Dim t As Type = o.GetType
        While rdr.MoveToNextAttribute
            Dim f As FieldInfo = t.GetField(rdr.LocalName, BindingFlags.Public Or BindingFlags.Instance)
            If f IsNot Nothing Then f.SetValue(o, Valore(f.FieldType, rdr.Value))
        End While
        rdr.MoveToElement()
        Return rdr.Depth
    End Function

    ''' <summary>Legge l'elemento nome, senza figli, nei campi di o e ne esce.</summary>
    Public Sub Leggi(ByVal rdr As XmlReader, ByVal nome As String, ByVal o As Object)
        LeggiAttributi(rdr, nome, o)
        rdr.Skip()
    End Sub

    ''' <summary>
    ''' Legge l'elemento nome nei campi di o e chiama figlio per ogni elemento figlio (col lettore
    ''' sul figlio, che deve uscirne); alla fine esce dall'elemento.
    ''' </summary>
    Public Sub LeggiConFigli(ByVal rdr As XmlReader, ByVal nome As String, ByVal o As Object, ByVal figlio As Action(Of XmlReader))
        Dim dpt As Integer = LeggiAttributi(rdr, nome, o)
        If rdr.IsEmptyElement Then
            rdr.Read()
            Return
        End If
        rdr.Read()
        While ModModello.XmlProssimoElemento(rdr, dpt)
            figlio(rdr)
        End While
        XmlConv.XmlEsciDaElemento(rdr, dpt)
    End Sub

    ''' <summary>Copia dei campi pubblici di o in un nuovo oggetto della stessa classe.</summary>
    Public Function Copia(Of T As New)(ByVal o As T) As T
        Dim c As New T
        For Each f As FieldInfo In Campi(GetType(T))
            f.SetValue(c, f.GetValue(o))
        Next
        Return c
    End Function

    ''' <summary>Vero se a e b sono della stessa classe e danno lo stesso XML.</summary>
    Public Function UgualiXml(ByVal a As IXmlConvertibile, ByVal b As IXmlConvertibile) As Boolean
        If a Is Nothing OrElse b Is Nothing OrElse a.GetType IsNot b.GetType Then Return False
        Return TestoXml(a) = TestoXml(b)
    End Function

    Private Function TestoXml(ByVal o As IXmlConvertibile) As String
        Dim sb As New Text.StringBuilder
        Using wrt As XmlWriter = XmlWriter.Create(sb)
            o.ConvertiInXml(wrt, String.Empty)
        End Using
        Return sb.ToString
    End Function

End Module

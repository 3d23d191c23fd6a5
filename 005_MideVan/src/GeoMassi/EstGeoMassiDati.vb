' Holds the 2D cross-section input data and its XML round trip: a profile of points, a set of
' barriers, one disgaggio record, and a section that owns those plus a soil-type set. Each class
' writes one element named after itself, with a versione attribute of "1.0". It reads that element
' back from a reader placed on its start tag, checking the name and version before changing
' anything. The leaf classes keep every value in attributes. The list classes pass their items to
' XmlConv. The section writes its four parts as child elements in a fixed order, and its reader
' expects them back in that same order.
Option Strict On

Imports System.Xml
Imports MideVan.Utility

Namespace GeoMassi
    ''' <summary>
    ''' Ordered list of profile points held in an SDaTBuffer. The default indexer Punto reads and
    ''' replaces items by position. The whole list is rebuilt either by Imposta or by reading XML.
    ''' </summary>
    Public Class EstGeoMassiDatiProfilo2D
        Implements IXmlConvertibile
        Private m_pt As SDaTBuffer(Of EstGeoMassiDatiPuntoProfilo2D)

        ''' <summary>
        ''' Creates the buffer, so the indexer and the XML methods have an object to work on before
        ''' Imposta is ever called.
        ''' </summary>
        Public Sub New()
            Me.m_pt = New SDaTBuffer(Of EstGeoMassiDatiPuntoProfilo2D)
        End Sub

        ''' <summary>
        ''' m_pt is not created here because Imposta builds a new buffer filled with npt default
        ''' points; for example, New(3) yields three fresh EstGeoMassiDatiPuntoProfilo2D instances.
        ''' </summary>
        Public Sub New(ByVal npt As Integer)
            Me.Imposta(npt)
        End Sub

        ''' <summary>
        ''' Index i is passed straight to the buffer, so the accepted range is whatever
        ''' SDaTBuffer.Item accepts.
        ''' </summary>
        Default Public Property Punto(ByVal i As Integer) As EstGeoMassiDatiPuntoProfilo2D
            Get
                Return Me.m_pt.Item(i)
            End Get
            Set(ByVal value As EstGeoMassiDatiPuntoProfilo2D)
                Me.m_pt.Item(i) = value
            End Set
        End Property

        ReadOnly Property NumeroPunti() As Integer
            Get
                Return Me.m_pt.Numero
            End Get
        End Property


        ''' <summary>
        ''' Discards the current buffer and builds a new one holding ntt default points, so
        ''' references obtained earlier through Punto still point to the old objects. With ntt = 0
        ''' the loop runs no times.
        ''' </summary>
        Public Sub Imposta(ByVal ntt As Integer)
            Me.m_pt = New SDaTBuffer(Of MideVan.GeoMassi.EstGeoMassiDatiPuntoProfilo2D)(ntt)
            For i As Integer = 0 To ntt - 1
                Me.m_pt.Aggiungi(New EstGeoMassiDatiPuntoProfilo2D)
            Next
        End Sub

#Region "Conversione Da/A Xml"
        ''' <summary>
        ''' Scrive le proprietà e le inserisce nel nodo senza
        ''' elemento radice
        ''' </summary>
        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            ' Attributes are written in the ns_uri namespace, while ConvertiDaXml matches them by
            ' local name only. Versione must be written first because the reader checks only the
            ' first attribute.
            wrt.WriteStartElement("EstGeoMassiDatiProfilo2D", ns_uri)

            wrt.WriteAttributeString("versione", ns_uri, "1.0")

            ' The points go out as content of this element. ConvertiDaXml hands the first child
            ' element back to XmlTCollectionLeggi, so these two calls must stay paired.
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, Me.m_pt)

            wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' Legge le proprietà dal nodo corrente.
        ''' Esce con il Reader posizionato sullo stesso livello
        ''' del nodo iniziale
        ''' </summary>
        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            ' Precondition: the reader sits on the start tag of this element. Any other node type
            ' or name throws before the object is touched.
            If (rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "EstGeoMassiDatiProfilo2D") Then
                Throw New ErrXmlConvNomeElementoException("EstGeoMassiDatiProfilo2D", rdr.LocalName)
            End If

            ' The version must be the first attribute, so a versione attribute placed later still
            ' counts as missing. Only "1.0" passes; for example, "1.1" throws
            ' ErrXmlConvVersioneException.
            If (Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione") Then
                Throw New ErrXmlConvAttributoMancanteException("EstGeoMassiDatiProfilo2D", "versione")
            ElseIf (rdr.Value <> "1.0") Then
                Throw New ErrXmlConvVersioneException("EstGeoMassiDatiProfilo2D", rdr.Value)
            End If
            ' Returns from the attribute to the element node, so that Depth is the element's own
            ' depth and Read steps into its content.
            rdr.MoveToElement()

            Dim dpt_el As Integer = rdr.Depth
            rdr.Read()

            ' An element with no content, such as a self-closing tag, puts the next node at the
            ' same or a lower depth; the method then returns and the current points are kept.
            If (rdr.Depth <= dpt_el) Then Return

            ' Passes over whitespace, comments and other non-element nodes until the first child
            ' element, and only that one is read. The buffer is emptied just before reading, so a
            ' section with no child element leaves the old points in place.
            Do
                If rdr.NodeType = XmlNodeType.Element Then
                    Me.m_pt.Svuota()
                    XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_pt)
                    ' Passes the depth recorded above so XmlEsciDaElemento can bring the reader
                    ' back to the level of the starting element.
                    XmlConv.XmlEsciDaElemento(rdr, dpt_el)
                    Return
                End If
                rdr.Read()
            Loop While rdr.Depth > dpt_el
        End Sub

        ''' <summary>
        ''' Rappresentazione stringa dell'elemento Xml
        ''' </summary>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            If (String.IsNullOrEmpty(ns_prefix)) Then
                Return "EstGeoMassiDatiProfilo2D"
            Else
                Return (ns_prefix & ":" & "EstGeoMassiDatiProfilo2D")
            End If
        End Function
#End Region
    End Class


    ''' <summary>
    ''' Two coordinate pairs, (X0, Z0) and (X1, Z1), plus a description, all stored as attributes of
    ''' a single XML element that has no content.
    ''' </summary>
    Public Class EstGeoMassiDatiBarriera2D
        Implements IXmlConvertibile

        Public Sub New()
        End Sub

        Public Property X0() As Double
        Public Property Z0() As Double
        Public Property X1() As Double
        Public Property Z1() As Double
        Public Property Descrizione() As String

#Region "Conversione Da/A Xml"
        ''' <summary>
        ''' Scrive le proprietà e le inserisce nel nodo senza
        ''' elemento radice
        ''' </summary>
        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("EstGeoMassiDatiBarriera2D", ns_uri)

            wrt.WriteAttributeString("versione", ns_uri, "1.0")

            ' XmlConvert formats doubles independently of the current culture; for example, 2.5 is
            ' written as "2.5" on any locale, so files read back the same everywhere.
            wrt.WriteAttributeString("x0", ns_uri, XmlConvert.ToString(Me._X0))
            wrt.WriteAttributeString("z0", ns_uri, XmlConvert.ToString(Me._Z0))
            wrt.WriteAttributeString("x1", ns_uri, XmlConvert.ToString(Me._X1))
            wrt.WriteAttributeString("z1", ns_uri, XmlConvert.ToString(Me._Z1))
            wrt.WriteAttributeString("descrizione", ns_uri, Me._Descrizione)

            wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' Legge le proprietà dal nodo corrente.
        ''' Esce con il Reader posizionato sullo stesso livello
        ''' del nodo iniziale
        ''' </summary>
        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If (rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "EstGeoMassiDatiBarriera2D") Then
                Throw New ErrXmlConvNomeElementoException("EstGeoMassiDatiBarriera2D", rdr.LocalName)
            End If

            If (Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione") Then
                Throw New ErrXmlConvAttributoMancanteException("EstGeoMassiDatiBarriera2D", "versione")
            ElseIf (rdr.Value <> "1.0") Then
                Throw New ErrXmlConvVersioneException("EstGeoMassiDatiBarriera2D", rdr.Value)
            End If

            While (rdr.MoveToNextAttribute)
                Select Case rdr.LocalName
                    Case "x0"
                        Me._X0 = XmlConvert.ToDouble(rdr.Value)
                    Case "z0"
                        Me._Z0 = XmlConvert.ToDouble(rdr.Value)
                    Case "x1"
                        Me._X1 = XmlConvert.ToDouble(rdr.Value)
                    Case "z1"
                        Me._Z1 = XmlConvert.ToDouble(rdr.Value)
                    Case "descrizione"
                        Me._Descrizione = rdr.Value
                End Select
            End While
            ' Skip moves from the last attribute past the whole element, leaving the reader at the
            ' level of the starting node.
            rdr.Skip()
        End Sub

        ''' <summary>
        ''' Rappresentazione stringa dell'elemento Xml
        ''' </summary>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            If (String.IsNullOrEmpty(ns_prefix)) Then
                Return "EstGeoMassiDatiBarriera2D"
            Else
                Return (ns_prefix & ":" & "EstGeoMassiDatiBarriera2D")
            End If
        End Function
#End Region

    End Class
    ''' <summary>
    ''' List of barriers with the same structure as the profile class: a buffer, a default indexer,
    ''' a rebuild through Imposta, and XML reading of the first child element through XmlConv.
    ''' </summary>
    Public Class EstGeoMassiDatiBarriere2D
        Implements IXmlConvertibile
        Private m_bar As SDaTBuffer(Of EstGeoMassiDatiBarriera2D)

        Public Sub New()
            Me.m_bar = New SDaTBuffer(Of EstGeoMassiDatiBarriera2D)
        End Sub

        ''' <summary>
        ''' As with the profile, m_bar is left for Imposta to create, and Imposta fills it with ntt
        ''' default barriers.
        ''' </summary>
        Public Sub New(ByVal ntt As Integer)
            Me.Imposta(ntt)
        End Sub

        Default Public Property Barriera(ByVal i As Integer) As EstGeoMassiDatiBarriera2D
            Get
                Return Me.m_bar.Item(i)
            End Get
            Set(ByVal value As EstGeoMassiDatiBarriera2D)
                Me.m_bar.Item(i) = value
            End Set
        End Property

        ReadOnly Property NumeroBarriere() As Integer
            Get
                Return m_bar.Numero
            End Get
        End Property


        ''' <summary>
        ''' Replaces the buffer outright, so barriers held before are no longer part of this list.
        ''' </summary>
        Public Sub Imposta(ByVal ntt As Integer)
            Me.m_bar = New SDaTBuffer(Of MideVan.GeoMassi.EstGeoMassiDatiBarriera2D)(ntt)
            For i As Integer = 0 To ntt - 1
                Me.m_bar.Aggiungi(New EstGeoMassiDatiBarriera2D)
            Next
        End Sub

#Region "Conversione Da/A Xml"
        ''' <summary>
        ''' Scrive le proprietà e le inserisce nel nodo senza
        ''' elemento radice
        ''' </summary>
        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("EstGeoMassiDatiBarriere2D", ns_uri)

            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            ' Each barrier is written by XmlTCollectionSalva, and the reader below expects them to
            ' begin at the first child element.
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, Me.m_bar)

            wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' Legge le proprietà dal nodo corrente.
        ''' Esce con il Reader posizionato sullo stesso livello
        ''' del nodo iniziale
        ''' </summary>
        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If (rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "EstGeoMassiDatiBarriere2D") Then
                Throw New ErrXmlConvNomeElementoException("EstGeoMassiDatiBarriere2D", rdr.LocalName)
            End If

            If (Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione") Then
                Throw New ErrXmlConvAttributoMancanteException("EstGeoMassiDatiBarriere2D", "versione")
            ElseIf (rdr.Value <> "1.0") Then
                Throw New ErrXmlConvVersioneException("EstGeoMassiDatiBarriere2D", rdr.Value)
            End If
            rdr.MoveToElement()

            Dim dpt_el As Integer = rdr.Depth
            rdr.Read()

            ' Empty element: returns with the existing barriers untouched.
            If (rdr.Depth <= dpt_el) Then Return

            Do
                If rdr.NodeType = XmlNodeType.Element Then
                    ' The list is emptied only once a child element is found, and is then refilled
                    ' from it.
                    Me.m_bar.Svuota()
                    XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_bar)
                    XmlConv.XmlEsciDaElemento(rdr, dpt_el)
                    Return
                End If
                rdr.Read()
            Loop While rdr.Depth > dpt_el
        End Sub

        ''' <summary>
        ''' Rappresentazione stringa dell'elemento Xml
        ''' </summary>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            If (String.IsNullOrEmpty(ns_prefix)) Then
                Return "EstGeoMassiDatiBarriere2D"
            Else
                Return (ns_prefix & ":" & "EstGeoMassiDatiBarriere2D")
            End If
        End Function
#End Region
    End Class
    ''' <summary>
    ''' One disgaggio record: a TipoArea, two coordinate pairs and further numeric values, several
    ''' of them with a matching Sdev value. All are held in auto-properties and stored as attributes
    ''' of an element with no content.
    ''' </summary>
    Public Class EstGeoMassiDatiDisgaggio2D
        Implements IXmlConvertibile
        ''' <summary>
        ''' Stored in XML as its integer value, so the numbers 0 and 1 are part of the file format
        ''' and must not be renumbered.
        ''' </summary>
        <Serializable()>
        Public Enum TipoArea
            Punto = 0
            Segmento = 1
        End Enum
        ''' <summary>
        ''' A new instance starts as Punto (0), because no constructor sets this property.
        ''' </summary>
        Public Property Tipo() As TipoArea
        Public Property X0() As Double
        Public Property Z0() As Double
        Public Property X1() As Double
        Public Property Z1() As Double
        Public Property Pv() As Double
        Public Property D() As Double
        Public Property DSdev() As Double
        Public Property Numero() As Integer
        Public Property VelH() As Double
        Public Property VelHSdev() As Double
        Public Property VelV() As Double
        Public Property VelVSdev() As Double
        Public Sub New()
        End Sub
#Region "Conversione Da/A Xml"
        ''' <summary>
        ''' Scrive le proprietà e le inserisce nel nodo senza
        ''' elemento radice
        ''' </summary>
        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("EstGeoMassiDatiDisgaggio2D", ns_uri)

            wrt.WriteAttributeString("versione", ns_uri, "1.0")

            ' Tipo is written as an integer; for example, Segmento becomes "1". The other values
            ' are read from their backing fields, which hold the same values as the properties.
            wrt.WriteAttributeString("tipo", ns_uri, XmlConvert.ToString(CInt(Me.Tipo)))
            wrt.WriteAttributeString("x0", ns_uri, XmlConvert.ToString(Me._X0))
            wrt.WriteAttributeString("z0", ns_uri, XmlConvert.ToString(Me._Z0))
            wrt.WriteAttributeString("x1", ns_uri, XmlConvert.ToString(Me._X1))
            wrt.WriteAttributeString("z1", ns_uri, XmlConvert.ToString(Me._Z1))
            wrt.WriteAttributeString("pv", ns_uri, XmlConvert.ToString(Me._Pv))
            wrt.WriteAttributeString("d", ns_uri, XmlConvert.ToString(Me._D))
            wrt.WriteAttributeString("dsdev", ns_uri, XmlConvert.ToString(Me._DSdev))
            ' Numero is an Integer, so it is written without a decimal point and read back with
            ' ToInt32, which throws on text such as "3.0".
            wrt.WriteAttributeString("numero", ns_uri, XmlConvert.ToString(Me._Numero))
            wrt.WriteAttributeString("velh", ns_uri, XmlConvert.ToString(Me._VelH))
            wrt.WriteAttributeString("velhsdev", ns_uri, XmlConvert.ToString(Me._VelHSdev))
            wrt.WriteAttributeString("velv", ns_uri, XmlConvert.ToString(Me._VelV))
            wrt.WriteAttributeString("velvsdev", ns_uri, XmlConvert.ToString(Me._VelVSdev))
            wrt.WriteEndElement()
        End Sub
        ''' <summary>
        ''' Legge le proprietà dal nodo corrente.
        ''' Esce con il Reader posizionato sullo stesso livello
        ''' del nodo iniziale
        ''' </summary>
        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If (rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "EstGeoMassiDatiDisgaggio2D") Then
                Throw New ErrXmlConvNomeElementoException("EstGeoMassiDatiDisgaggio2D", rdr.LocalName)
            End If

            If (Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione") Then
                Throw New ErrXmlConvAttributoMancanteException("EstGeoMassiDatiDisgaggio2D", "versione")
            ElseIf (rdr.Value <> "1.0") Then
                Throw New ErrXmlConvVersioneException("EstGeoMassiDatiDisgaggio2D", rdr.Value)
            End If

            ' Attributes are matched by local name in any order, and any that are missing keep
            ' their current values.
            While (rdr.MoveToNextAttribute)
                Select Case rdr.LocalName
                    Case "tipo"
                        ' The integer is cast directly to TipoArea: "0" gives Punto and "1" gives
                        ' Segmento.
                        Me._Tipo = CType(XmlConvert.ToInt32(rdr.Value), TipoArea)
                    Case "x0"
                        Me._X0 = XmlConvert.ToDouble(rdr.Value)
                    Case "z0"
                        Me._Z0 = XmlConvert.ToDouble(rdr.Value)
                    Case "x1"
                        Me._X1 = XmlConvert.ToDouble(rdr.Value)
                    Case "z1"
                        Me._Z1 = XmlConvert.ToDouble(rdr.Value)
                    Case "pv"
                        Me._Pv = XmlConvert.ToDouble(rdr.Value)
                    Case "d"
                        Me._D = XmlConvert.ToDouble(rdr.Value)
                    Case "dsdev"
                        Me._DSdev = XmlConvert.ToDouble(rdr.Value)
                    Case "numero"
                        Me._Numero = XmlConvert.ToInt32(rdr.Value)
                    Case "velh"
                        Me._VelH = XmlConvert.ToDouble(rdr.Value)
                    Case "velhsdev"
                        Me._VelHSdev = XmlConvert.ToDouble(rdr.Value)
                    Case "velv"
                        Me._VelV = XmlConvert.ToDouble(rdr.Value)
                    Case "velvsdev"
                        Me._VelVSdev = XmlConvert.ToDouble(rdr.Value)
                End Select
            End While
            rdr.Skip()
        End Sub

        ''' <summary>
        ''' Rappresentazione stringa dell'elemento Xml
        ''' </summary>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            If (String.IsNullOrEmpty(ns_prefix)) Then
                Return "EstGeoMassiDatiDisgaggio2D"
            Else
                Return (ns_prefix & ":" & "EstGeoMassiDatiDisgaggio2D")
            End If
        End Function
#End Region

    End Class

    ''' <summary>
    ''' A complete 2D section made of soil types, profile, barriers and disgaggio. Its XML element
    ''' contains these four parts as children in that fixed order.
    ''' </summary>
    Public Class EstGeoMassiDatiSezione2D
        Implements IXmlConvertibile
        Private m_tt As EstGeoMassiDatiTipiTerreno
        Private m_dp As EstGeoMassiDatiProfilo2D
        Private m_ba As EstGeoMassiDatiBarriere2D
        Private m_dm As EstGeoMassiDatiDisgaggio2D
        ''' <summary>
        ''' All four parts are created here so both XML methods can call into them at once. The
        ''' property setters store whatever they receive, and a Nothing stored there makes those
        ''' calls fail.
        ''' </summary>
        Public Sub New()
            Me.m_tt = New EstGeoMassiDatiTipiTerreno
            Me.m_dp = New EstGeoMassiDatiProfilo2D
            Me.m_ba = New EstGeoMassiDatiBarriere2D
            Me.m_dm = New EstGeoMassiDatiDisgaggio2D
        End Sub
        Public Property TipiDiTerreno() As EstGeoMassiDatiTipiTerreno
            Get
                Return Me.m_tt
            End Get
            Set(ByVal value As EstGeoMassiDatiTipiTerreno)
                Me.m_tt = value
            End Set
        End Property
        Public Property Profilo() As EstGeoMassiDatiProfilo2D
            Get
                Return Me.m_dp
            End Get
            Set(ByVal value As EstGeoMassiDatiProfilo2D)
                Me.m_dp = value
            End Set
        End Property
        Public Property Barriere() As EstGeoMassiDatiBarriere2D
            Get
                Return Me.m_ba
            End Get
            Set(ByVal value As EstGeoMassiDatiBarriere2D)
                Me.m_ba = value
            End Set
        End Property
        Public Property Disgaggio() As EstGeoMassiDatiDisgaggio2D
            Get
                Return Me.m_dm
            End Get
            Set(ByVal value As EstGeoMassiDatiDisgaggio2D)
                Me.m_dm = value
            End Set
        End Property
#Region "Conversione Da/A Xml"
        ''' <summary>
        ''' Scrive le proprietà e le inserisce nel nodo senza
        ''' elemento radice
        ''' </summary>
        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("EstGeoMassiDatiSezione2D", ns_uri)

            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            ' The order of these four calls defines the file layout and must match the order of
            ' the reads in ConvertiDaXml.
            m_tt.ConvertiInXml(wrt, ns_uri)
            m_dp.ConvertiInXml(wrt, ns_uri)
            m_ba.ConvertiInXml(wrt, ns_uri)
            m_dm.ConvertiInXml(wrt, ns_uri)
            wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' Legge le proprietà dal nodo corrente.
        ''' Esce con il Reader posizionato sullo stesso livello
        ''' del nodo iniziale
        ''' </summary>
        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If (rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "EstGeoMassiDatiSezione2D") Then
                Throw New ErrXmlConvNomeElementoException("EstGeoMassiDatiSezione2D", rdr.LocalName)
            End If

            If (Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione") Then
                Throw New ErrXmlConvAttributoMancanteException("EstGeoMassiDatiSezione2D", "versione")
            ElseIf (rdr.Value <> "1.0") Then
                Throw New ErrXmlConvVersioneException("EstGeoMassiDatiSezione2D", rdr.Value)
            End If
            rdr.MoveToElement()

            ' The section's depth is the stop mark for every loop below: reaching that depth or
            ' less means the section's content is over.
            Dim dpt_el As Integer = rdr.Depth
            rdr.Read()

            If (rdr.Depth <= dpt_el) Then Return

            ' Children are read by position, not by name. Each part's ConvertiDaXml checks its own
            ' element name, so a file with the parts in another order throws.
            Do
                If rdr.NodeType = XmlNodeType.Element Then

                    Me.m_tt.ConvertiDaXml(rdr, ns_uri)

                    ' After a part returns, passes over whitespace or other non-element nodes to
                    ' reach the next child. If the section ends first, the parts not yet read keep
                    ' their current data.
                    While rdr.NodeType <> XmlNodeType.Element
                        rdr.Read()
                        If (rdr.Depth <= dpt_el) Then Return
                    End While

                    Me.m_dp.ConvertiDaXml(rdr, ns_uri)

                    While rdr.NodeType <> XmlNodeType.Element
                        rdr.Read()
                        If (rdr.Depth <= dpt_el) Then Return
                    End While

                    Me.m_ba.ConvertiDaXml(rdr, ns_uri)

                    While rdr.NodeType <> XmlNodeType.Element
                        rdr.Read()
                        If (rdr.Depth <= dpt_el) Then Return
                    End While

                    Me.m_dm.ConvertiDaXml(rdr, ns_uri)
                    ' Hands the reader to XmlEsciDaElemento with the section's depth so that it
                    ' leaves the section at its own level.
                    XmlConv.XmlEsciDaElemento(rdr, dpt_el)
                    Return
                End If
                rdr.Read()
            Loop While rdr.Depth > dpt_el
        End Sub

        ''' <summary>
        ''' Rappresentazione stringa dell'elemento Xml
        ''' </summary>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            If (String.IsNullOrEmpty(ns_prefix)) Then
                Return "EstGeoMassiDatiSezione2D"
            Else
                Return (ns_prefix & ":" & "EstGeoMassiDatiSezione2D")
            End If
        End Function
#End Region
    End Class

End Namespace

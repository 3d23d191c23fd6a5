Option Strict On

Imports System.Xml

Namespace GeoMassi
    ''' <summary>
    ''' Vertice del profilo 2D di una sezione: coordinate (VertX, VertZ) e indice (Punter) del tipo
    ''' di terreno del tratto che parte dal vertice.
    ''' </summary>
    Public Class EstGeoMassiDatiPuntoProfilo2D
        Implements IXmlConvertibile

        Public Sub New()
        End Sub

        ''' <summary>
        ''' VertX, VertZ and Punter are auto-implemented, and the XML methods read and write their
        ''' implicit backing fields _VertX, _VertZ and _Punter directly. A new instance therefore
        ''' starts at 0, 0 and tipo 0.
        ''' </summary>
        Public Property VertX() As Double
        Public Property VertZ() As Double
        Public Property Punter() As Integer

#Region "Conversione Da/A Xml"
        ''' <summary>
        ''' Writes one empty element. The "versione" attribute must come first, because
        ''' ConvertiDaXml demands it as the first attribute. XmlConvert formats the numbers
        ''' independently of the current culture, so the reader can parse them back exactly.
        ''' </summary>
        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("EstGeoMassiDatiPuntoProfilo2D", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            wrt.WriteAttributeString("x", ns_uri, XmlConvert.ToString(Me._VertX))
            wrt.WriteAttributeString("z", ns_uri, XmlConvert.ToString(Me._VertZ))
            wrt.WriteAttributeString("punter", ns_uri, XmlConvert.ToString(Me._Punter))
            wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' The reader must sit on the element itself. If the name is wrong, versione is not the
        ''' first attribute, or versione differs from "1.0", an exception is thrown before any field
        ''' changes.
        ''' </summary>
        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If (rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "EstGeoMassiDatiPuntoProfilo2D") Then
                Throw New ErrXmlConvNomeElementoException("EstGeoMassiDatiPuntoProfilo2D", rdr.LocalName)
            End If
            If (Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione") Then
                Throw New ErrXmlConvAttributoMancanteException("EstGeoMassiDatiPuntoProfilo2D", "versione")
            ElseIf (rdr.Value <> "1.0") Then
                Throw New ErrXmlConvVersioneException("EstGeoMassiDatiPuntoProfilo2D", rdr.Value)
            End If
            ' The remaining attributes may come in any order. Unknown names are ignored, and a
            ' missing attribute leaves the field at its current value. A malformed number makes
            ' XmlConvert throw, leaving the fields already read changed.
            While (rdr.MoveToNextAttribute)
                Select Case rdr.LocalName
                    Case "x"
                        Me._VertX = XmlConvert.ToDouble(rdr.Value)
                    Case "z"
                        Me._VertZ = XmlConvert.ToDouble(rdr.Value)
                    Case "punter"
                        Me._Punter = XmlConvert.ToInt32(rdr.Value)
                End Select
            End While
            ' Skip moves past the whole element, so the caller's reader ends up on the following
            ' node.
            rdr.Skip()
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Tipo di terreno del profilo: descrizione, colore e coefficienti di restituzione tangenziale
    ''' (Rt) e normale (Rn) e angolo di attrito (De), ciascuno con la sua deviazione standard.
    ''' </summary>
    Public Class EstGeoMassiDatiTipoTerreno
        Implements IXmlConvertibile

        Public Sub New()
        End Sub

        ''' <summary>
        ''' These defaults (empty description, DimGray) survive a load whose element lacks the
        ''' matching attribute.
        ''' </summary>
        Public Property Descrizione() As String = String.Empty
        Public Property Colore() As Color = Color.DimGray
        Public Property Rt() As Double
        Public Property RtSdev() As Double
        Public Property Rn() As Double
        Public Property RnSdev() As Double
        Public Property De() As Double
        Public Property DeSdev() As Double

#Region "Conversione Da/A Xml"
        ''' <summary>
        ''' The colour is stored as the signed ARGB integer from ToArgb, and ConvertiDaXml rebuilds
        ''' it with Color.FromArgb, so alpha is preserved. For example, opaque white is written as
        ''' -1.
        ''' </summary>
        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("EstGeoMassiDatiTipoTerreno", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            wrt.WriteAttributeString("descrizione", ns_uri, Me._Descrizione)
            wrt.WriteAttributeString("colore", ns_uri, XmlConvert.ToString(Me._Colore.ToArgb))
            wrt.WriteAttributeString("rt", ns_uri, XmlConvert.ToString(Me._Rt))
            wrt.WriteAttributeString("rt_sdev", ns_uri, XmlConvert.ToString(Me._RtSdev))
            wrt.WriteAttributeString("rn", ns_uri, XmlConvert.ToString(Me._Rn))
            wrt.WriteAttributeString("rn_sdev", ns_uri, XmlConvert.ToString(Me._RnSdev))
            wrt.WriteAttributeString("de", ns_uri, XmlConvert.ToString(Me._De))
            wrt.WriteAttributeString("de_sdev", ns_uri, XmlConvert.ToString(Me._DeSdev))
            wrt.WriteEndElement()
        End Sub

        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If (rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "EstGeoMassiDatiTipoTerreno") Then
                Throw New ErrXmlConvNomeElementoException("EstGeoMassiDatiTipoTerreno", rdr.LocalName)
            End If
            If (Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione") Then
                Throw New ErrXmlConvAttributoMancanteException("EstGeoMassiDatiTipoTerreno", "versione")
            ElseIf (rdr.Value <> "1.0") Then
                Throw New ErrXmlConvVersioneException("EstGeoMassiDatiTipoTerreno", rdr.Value)
            End If
            ' Same attribute rules as the profile vertex: versione has already been consumed,
            ' other attributes are read in any order, and absent ones keep their defaults.
            While (rdr.MoveToNextAttribute)
                Select Case rdr.LocalName
                    Case "descrizione"
                        Me._Descrizione = rdr.Value
                    Case "colore"
                        Me._Colore = Color.FromArgb(XmlConvert.ToInt32(rdr.Value))
                    Case "rt"
                        Me._Rt = XmlConvert.ToDouble(rdr.Value)
                    Case "rt_sdev"
                        Me._RtSdev = XmlConvert.ToDouble(rdr.Value)
                    Case "rn"
                        Me._Rn = XmlConvert.ToDouble(rdr.Value)
                    Case "rn_sdev"
                        Me._RnSdev = XmlConvert.ToDouble(rdr.Value)
                    Case "de"
                        Me._De = XmlConvert.ToDouble(rdr.Value)
                    Case "de_sdev"
                        Me._DeSdev = XmlConvert.ToDouble(rdr.Value)
                End Select
            End While
            rdr.Skip()
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Elenco dei tipi di terreno della sezione; il caricamento segue EstGeoMassiDatiBarriere2D.
    ''' </summary>
    Public Class EstGeoMassiDatiTipiTerreno
        Implements IXmlConvertibile
        Private m_tt As SDaTBuffer(Of EstGeoMassiDatiTipoTerreno)

        Public Sub New()
            Me.m_tt = New SDaTBuffer(Of EstGeoMassiDatiTipoTerreno)
        End Sub

        ''' <summary>
        ''' Indexes the buffer directly. The setter replaces the object stored at position i.
        ''' </summary>
        Default Public Property TipoDiTerreno(ByVal i As Integer) As EstGeoMassiDatiTipoTerreno
            Get
                Return Me.m_tt.Item(i)
            End Get
            Set(ByVal value As EstGeoMassiDatiTipoTerreno)
                Me.m_tt.Item(i) = value
            End Set
        End Property

        ReadOnly Property NumeroTipiDiTerreno() As Integer
            Get
                Return Me.m_tt.Numero
            End Get
        End Property

        ''' <summary>Sostituisce l'elenco con ntt tipi di terreno nuovi.</summary>
        Public Sub Imposta(ByVal ntt As Integer)
            ' Imposta builds a new buffer instead of emptying the old one. Objects fetched earlier
            ' through the indexer stay detached from the new list and are not affected by later
            ' edits.
            Me.m_tt = New SDaTBuffer(Of EstGeoMassiDatiTipoTerreno)(ntt)
            For i As Integer = 0 To ntt - 1
                Me.m_tt.Aggiungi(New EstGeoMassiDatiTipoTerreno)
            Next
        End Sub

#Region "Conversione Da/A Xml"
        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("EstGeoMassiDatiTipiTerreno", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            ' The items are written as child elements of the wrapper, after its versione
            ' attribute.
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, Me.m_tt)
            wrt.WriteEndElement()
        End Sub

        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If (rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "EstGeoMassiDatiTipiTerreno") Then
                Throw New ErrXmlConvNomeElementoException("EstGeoMassiDatiTipiTerreno", rdr.LocalName)
            End If
            If (Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione") Then
                Throw New ErrXmlConvAttributoMancanteException("EstGeoMassiDatiTipiTerreno", "versione")
            ElseIf (rdr.Value <> "1.0") Then
                Throw New ErrXmlConvVersioneException("EstGeoMassiDatiTipiTerreno", rdr.Value)
            End If
            ' MoveToElement returns from the versione attribute to the element, so that Depth and
            ' Read refer to the element and not to the attribute.
            rdr.MoveToElement()
            Dim dpt_el As Integer = rdr.Depth
            rdr.Read()
            ' For an empty element such as a self-closing tag, Read already lands outside it at
            ' the same or lower depth. The method then returns without touching the current list.
            If (rdr.Depth <= dpt_el) Then Return
            Do
                ' Whitespace and comments before the first child are skipped. The list is emptied
                ' only once a child element is found, so a wrapper holding no elements keeps the
                ' old entries.
                If rdr.NodeType = XmlNodeType.Element Then
                    Me.m_tt.Svuota()
                    ' XmlTCollectionLeggi fills m_tt from the children. XmlEsciDaElemento then
                    ' receives the wrapper's depth, and the method returns immediately, ending the
                    ' loop.
                    XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_tt)
                    XmlConv.XmlEsciDaElemento(rdr, dpt_el)
                    Return
                End If
                rdr.Read()
            Loop While rdr.Depth > dpt_el
        End Sub
#End Region

    End Class

End Namespace

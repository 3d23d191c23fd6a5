' Keeps the NTC08 settings used by the wall calculation, namely the analysis approach and the
' seismic site data, and converts them to and from one XML element. Every value is an attribute of
' that element: enums as integers, the flag and the doubles through XmlConvert, and the
' descriptive strings as plain text. Reading requires the reader on the element's start tag with
' versione "1.0" as its first attribute. It then fills fields by attribute name and moves past the
' element.
Option Strict On

Imports System.Xml
Imports MideVan.Utility
Imports MideVan.NorNTC14gen08

Namespace Muri
    ''' <summary>
    ''' Contiene i dati utilizzati nel calcolo dei muri con la Normativa
    ''' NTC08
    ''' </summary>
    <Serializable()>
    Public NotInheritable Class EstMuriDatiNormaNTC08
        Implements IXmlConvertibile
#Region "enum"

        ''' <summary>
        ''' Persisted as its integer value (Approccio1 is 0, Approccio2 is 1), so these numbers
        ''' belong to the file format.
        ''' </summary>
        <Serializable()>
        Public Enum ApproccioNTC08
            Approccio1 = 0
            Approccio2 = 1
        End Enum

#End Region

#Region "Variabili dei dati"
        ''' <summary>
        ''' Each field is saved under an attribute named like the field without the m_ prefix; for
        ''' example, m_SSM1_ag becomes SSM1_ag. Renaming either side breaks reading of files already
        ''' written.
        ''' </summary>
        Private m_NOR_NTC_appro As ApproccioNTC08
        Private m_SSM1_Si As Boolean
        Private m_SSM1_CatTopo As NorNTC14gen08.CategoriaTopografica
        Private m_SSM1_CatSott As NorNTC14gen08.CategoriaSottosuolo
        ''' <summary>
        ''' The four SSM1_des fields are free text copied unchanged to and from XML, unlike the
        ''' enums, which are stored by number.
        ''' </summary>
        Private m_SSM1_desloc As String
        Private m_SSM1_desvno As String
        Private m_SSM1_descus As String
        Private m_SSM1_desslu As String
        Private m_SSM1_Fo As Double
        Private m_SSM1_ag As Double
#End Region

#Region "Properties"
        ''' <summary>
        ''' Secondo quale approccio deve essere condotta l'analisi
        ''' </summary>
        Public Property Approccio() As ApproccioNTC08
            Get
                Return Me.m_NOR_NTC_appro
            End Get
            Set(ByVal value As ApproccioNTC08)
                Me.m_NOR_NTC_appro = value
            End Set
        End Property

        ''' <summary>
        ''' Se è attiva la sisma o meno
        ''' </summary>
        Public Property SismaAttivo() As Boolean
            Get
                Return Me.m_SSM1_Si
            End Get
            Set(ByVal value As Boolean)
                Me.m_SSM1_Si = value
            End Set
        End Property

        ''' <summary>
        ''' Categoria Topografica relativa al sito
        ''' in esame
        ''' </summary>
        Public Property SismaCategoriaTopografica() As NorNTC14gen08.CategoriaTopografica
            Get
                Return Me.m_SSM1_CatTopo
            End Get
            Set(ByVal value As NorNTC14gen08.CategoriaTopografica)
                Me.m_SSM1_CatTopo = value
            End Set
        End Property

        ''' <summary>
        ''' Categoria di sottosuolo relativa al sito
        ''' </summary>
        Public Property SismaCategoriaSottosuolo() As NorNTC14gen08.CategoriaSottosuolo
            Get
                Return Me.m_SSM1_CatSott
            End Get
            Set(ByVal value As NorNTC14gen08.CategoriaSottosuolo)
                Me.m_SSM1_CatSott = value
            End Set
        End Property

        ''' <summary>
        ''' Località del sito
        ''' </summary>
        Public Property SismaLocalita() As String
            Get
                Return Me.m_SSM1_desloc
            End Get
            Set(ByVal value As String)
                Me.m_SSM1_desloc = value
            End Set
        End Property

        ''' <summary>
        ''' Vita Nominale della costruzione da progettare
        ''' </summary>
        Public Property SismaVitaNominale() As String
            Get
                Return Me.m_SSM1_desvno
            End Get
            Set(ByVal value As String)
                Me.m_SSM1_desvno = value
            End Set
        End Property

        ''' <summary>
        ''' Classe d'uso della costruzione in esame
        ''' </summary>
        Public Property SismaClasseDUso() As String
            Get
                Return Me.m_SSM1_descus
            End Get
            Set(ByVal value As String)
                Me.m_SSM1_descus = value
            End Set
        End Property

        ''' <summary>
        ''' Tipo di stato limite ultimo considerato nell'analisi
        ''' </summary>
        Public Property SismaTipoSlu() As String
            Get
                Return Me.m_SSM1_desslu
            End Get
            Set(ByVal value As String)
                Me.m_SSM1_desslu = value
            End Set
        End Property

        ''' <summary>
        ''' Fattore di forma dello spettro di risposta elastico
        ''' della componente orizzontale
        ''' </summary>
        Public Property SismaF0() As Double
            Get
                Return Me.m_SSM1_Fo
            End Get
            Set(ByVal value As Double)
                Me.m_SSM1_Fo = value
            End Set
        End Property

        ''' <summary>
        ''' Accelerazione di riferimento [m/s^2] di tutti i siti
        ''' legata all'aggregato geografico di cui il sito fa parte
        ''' </summary>
        Public Property SismaAg() As Double
            Get
                Return Me.m_SSM1_ag
            End Get
            Set(ByVal value As Double)
                Me.m_SSM1_ag = value
            End Set
        End Property
#End Region

#Region "Conversione Da/A Xml"
        ''' <summary>
        ''' Scrive le proprietà e le inserisce nel nodo senza
        ''' elemento radice
        ''' </summary>
        Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("EstMuriDatiNormaNTC08", ns_uri)

            wrt.WriteAttributeString("versione", ns_uri, "1.0")

            ' Enums become integers through CInt so ConvertiDaXml can cast them back. Renumbering
            ' ApproccioNTC08 or the NorNTC14gen08 enums changes the meaning of saved files.
            wrt.WriteAttributeString("NOR_NTC_appro", ns_uri, XmlConvert.ToString(CInt(Me.m_NOR_NTC_appro)))
            ' XmlConvert writes the flag as "true" or "false". On reading, ToBoolean also accepts
            ' "1" and "0".
            wrt.WriteAttributeString("SSM1_Si", ns_uri, XmlConvert.ToString(Me.m_SSM1_Si))
            wrt.WriteAttributeString("SSM1_CatTopo", ns_uri, XmlConvert.ToString(CInt(Me.m_SSM1_CatTopo)))
            wrt.WriteAttributeString("SSM1_CatSott", ns_uri, XmlConvert.ToString(CInt(Me.m_SSM1_CatSott)))
            wrt.WriteAttributeString("SSM1_desloc", ns_uri, Me.m_SSM1_desloc)
            wrt.WriteAttributeString("SSM1_desvno", ns_uri, Me.m_SSM1_desvno)
            wrt.WriteAttributeString("SSM1_descus", ns_uri, Me.m_SSM1_descus)
            wrt.WriteAttributeString("SSM1_desslu", ns_uri, Me.m_SSM1_desslu)
            ' Doubles go through XmlConvert, so the decimal separator is always a point; for
            ' example, 9.81 is written as "9.81" on any locale.
            wrt.WriteAttributeString("SSM1_Fo", ns_uri, XmlConvert.ToString(Me.m_SSM1_Fo))
            wrt.WriteAttributeString("SSM1_ag", ns_uri, XmlConvert.ToString(Me.m_SSM1_ag))

            wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' Legge le proprietà dal nodo corrente.
        ''' Esce con il Reader posizionato sullo stesso livello
        ''' del nodo iniziale
        ''' </summary>
        Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            If (rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "EstMuriDatiNormaNTC08") Then
                Throw New ErrXmlConvNomeElementoException("EstMuriDatiNormaNTC08", rdr.LocalName)
            End If

            ' Only the first attribute is checked for versione, and its value must be "1.0".
            ' Otherwise reading stops with an exception before any field is changed.
            If (Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione") Then
                Throw New ErrXmlConvAttributoMancanteException("EstMuriDatiNormaNTC08", "versione")
            ElseIf (rdr.Value <> "1.0") Then
                Throw New ErrXmlConvVersioneException("EstMuriDatiNormaNTC08", rdr.Value)
            End If

            ' Attributes after versione are matched by local name in any order. Unknown names are
            ' ignored, and absent ones leave their field as it was. A malformed number or flag
            ' throws from XmlConvert, possibly after earlier fields were already set.
            While (rdr.MoveToNextAttribute)
                Select Case rdr.LocalName
                    Case "NOR_NTC_appro"
                        Me.m_NOR_NTC_appro = CType(XmlConvert.ToInt32(rdr.Value), ApproccioNTC08)
                    Case "SSM1_Si"
                        Me.m_SSM1_Si = XmlConvert.ToBoolean(rdr.Value)
                    Case "SSM1_CatTopo"
                        ' The integers are cast directly to the NorNTC14gen08 enums.
                        Me.m_SSM1_CatTopo = CType(XmlConvert.ToInt32(rdr.Value), NorNTC14gen08.CategoriaTopografica)
                    Case "SSM1_CatSott"
                        Me.m_SSM1_CatSott = CType(XmlConvert.ToInt32(rdr.Value), NorNTC14gen08.CategoriaSottosuolo)
                    Case "SSM1_desloc"
                        Me.m_SSM1_desloc = rdr.Value
                    Case "SSM1_desvno"
                        Me.m_SSM1_desvno = rdr.Value
                    Case "SSM1_descus"
                        Me.m_SSM1_descus = rdr.Value
                    Case "SSM1_desslu"
                        Me.m_SSM1_desslu = rdr.Value
                    Case "SSM1_Fo"
                        Me.m_SSM1_Fo = XmlConvert.ToDouble(rdr.Value)
                    Case "SSM1_ag"
                        Me.m_SSM1_ag = XmlConvert.ToDouble(rdr.Value)
                End Select
            End While
            ' Skip takes the reader from the last attribute past the whole element, leaving it at
            ' the level of the starting node.
            rdr.Skip()
        End Sub

        ''' <summary>
        ''' Rappresentazione stringa dell'elemento Xml
        ''' </summary>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            If (String.IsNullOrEmpty(ns_prefix)) Then
                Return "EstMuriDatiNormaNTC08"
            Else
                Return (ns_prefix & ":" & "EstMuriDatiNormaNTC08")
            End If
        End Function
#End Region

    End Class


End Namespace

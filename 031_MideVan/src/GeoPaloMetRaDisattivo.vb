Option Explicit On
Option Strict On

Imports MideVan.XmlConv

''' <summary>
''' Metodo di calcolo resistenza a pullout allargamento anulare: disattivato.
''' </summary>
''' <remarks>
''' </remarks>
<Serializable()> _
Public NotInheritable Class GeoPaloMetRaDisattivo
    Inherits GeoPaloMetRa

    '**************************************************************************************************
    ' Interfaccia
    '**************************************************************************************************


    ''' <summary>
    ''' Nome del metodo.
    ''' </summary>
    ''' <returns>nome</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overloads Shared Function Nome() As String

        ' The shared name and description feed Nome(Boolean) and Descrizione(Boolean), so the
        ' report text and the XML name stay independent.
        Return "Disattivo"

    End Function

    ''' <summary>
    ''' Descrizione del metodo.
    ''' </summary>
    ''' <returns>descrizione</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overloads Shared Function Descrizione() As String

        Return "Resistenza ancoraggio disattivata."

    End Function


    ''' <summary>
    ''' Report form of the same description text, written as its own paragraph.
    ''' </summary>
    Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)
        Dim p As New RelEParagrafo(rl)
        p.Inserisci("Resistenza ancoraggio disattivata.")
    End Sub

    ''' <summary>
    ''' Indica se uno strato costituito da un dato terreno è idoneo al calcolo della 
    ''' resistenza dell'allargamento anulare con il metodo.
    ''' </summary>
    ''' <param name="ms">tipologia del palo</param>
    ''' <param name="ct">classificazione del terreno</param>
    ''' <returns>indicazione</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, _
                                              ByVal ct As GeoClasseTerreno) As Geo.MCalIndicazione

        ' Il metodo è sempre idoneo
        Return Geo.MCalIndicazione.Indicato

    End Function

    ''' <summary>
    ''' Indica se uno strato costituito da una data roccia è idoneo al calcolo della 
    ''' resistenza dell'allargamento anulare con il metodo.
    ''' </summary>
    ''' <param name="ms">tipologia del palo</param>
    ''' <param name="ct">classificazione della roccia</param>
    ''' <returns>indicazione</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, _
                                              ByVal ct As GeoClasseRoccia) As Geo.MCalIndicazione

        ' Il metodo è sempre idoneo
        Return Geo.MCalIndicazione.Indicato

    End Function

    ''' <summary>
    ''' Crea.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Duplica.
    ''' </summary>
    ''' <param name="m">metodo da duplicare</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal m As GeoPaloMetRaDisattivo)
        ' The method has no state, so the copy carries nothing over.
        MyBase.New(m)
    End Sub


    ''' <summary>
    ''' Calcola resistenza a pullout dell'allargamento anulare.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="ida">indice serie di resistenze per le quali si effettua il calcolo</param>
    ''' <param name="iaat">indice dell'allargamento anulare</param>
    ''' <param name="fsic">coefficienti di sicurezza</param>
    ''' <param name="orel">opzioni di relazione</param>
    ''' <param name="eer">gestione errori esteso</param>
    ''' <returns>True se ha successo, false altrimenti</returns>
    ''' <remarks>
    ''' </remarks>
    Protected Overrides Function CalcolaRaat(ByVal dp As GeoDatiPalo, _
                                             ByVal ida As Integer, _
                                             ByVal iaat As Integer, _
                                             ByVal fsic As GeoPalo.OpzCalcolo, _
                                             ByVal orel As GeoPalo.OpzRelazione, _
                                             ByVal eer As IErrAscoltatoreEsteso) As Boolean

        ' Inizializzazione resistenza
        dp.Portate.RaatDati(iaat, ida).Cu(0) = 0.0

        ' Liquefaction is checked over the whole range from the influence-zone start to the
        ' elevation layer. Cu(0) is already zero, so both paths leave zero resistance.
        If Not dp.QcMedLiqOk(dp.RaatQcDistQt(iaat), dp.RaatQc(iaat)) Then
            ' Terreno soggetto a liquefazione
            If orel IsNot Nothing Then
                Dim r_paf As New RelEParagrafo(orel.Relazione)
                r_paf.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
            End If
            ' Zero resistance from liquefaction counts as success, not as a failed
            ' calculation.
            Return True
        End If

        If orel IsNot Nothing Then
            Dim r_paf As New RelEParagrafo(orel.Relazione)
            r_paf.Inserisci("La resistenza dell'ancoraggio è nulla.")
        End If

        Return True

    End Function

    ''' <summary>
    ''' Calcola la resistenza a compressione di un allargamento anulare.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="iaat">indice dell'allargamento anulare</param>
    ''' <param name="fsic">coefficienti di sicurezza</param>
    ''' <param name="orel">opzioni di relazione</param>
    ''' <param name="eer">gestione errori esteso</param>
    ''' <returns>True se ha successo, false altrimenti</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Function CalcolaRaat(ByVal dp As GeoDatiPalo, _
                                          ByVal iaat As Integer, _
                                          ByVal fsic As GeoPalo.OpzCalcolo, _
                                          ByVal orel As GeoPalo.OpzRelazione, _
                                          ByVal eer As IErrAscoltatoreEsteso) As Boolean

        ' Inizio del calcolo
        Dim ida As Integer = CalcolaRaatDiretto1(dp, iaat, Geo.MCalPaloRa.Disattiva, _
                                                 0, fsic, orel, eer)
        ' Negative means no series was added, so there is nothing for the later steps to work
        ' on.
        If ida < 0 Then
            Return False
        End If

        ' Calcolo grezzo
        If Not CalcolaRaatDiretto2(dp, iaat, ida, fsic, orel, eer) Then
            Return False
        End If

        ' Conclusione del calcolo
        Return CalcolaRaatDiretto3(dp, iaat, ida, fsic, orel, eer)

    End Function

    ''' <summary>
    ''' Indica se uno strato è idoneo al calcolo della resistenza dell'allargamento anulare
    ''' eseguito con il metodo.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="ist">indice strato</param>
    ''' <param name="cdd">vero per evitare indicazioni ridondanti</param>
    ''' <param name="rl">relazione</param>
    ''' <returns>indicazione</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, _
                                       ByVal ist As Integer, _
                                       ByVal cdd As Boolean, _
                                       ByVal rl As IRelInsElementi) As Geo.MCalIndicazione

        ' Relazione breve
        GeoPalo.AggiungiTestoRelMetodo(Me.Nome(True), rl)

        ' ist is zero-based; the message shows ist + 1.
        Dim sot As GeoTerreno = dp.StTerreno(ist)
        If sot Is Nothing Then
            GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
            Return Geo.MCalIndicazione.NonIndicato
        End If

        ' The result does not depend on the soil class; any defined soil is reported as
        ' suitable.
        Dim mi As Geo.MCalIndicazione = Indicato(dp.Palo.Tipo, sot.ClasseTerreno)

        GeoPalo.AggiungiTestoRelIdoneita(mi, rl)

        Return mi

    End Function


    ''' <summary>
    ''' Imposta le impostazioni di default per il metodo di calcolo allargamento anulare.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="ist">indice strato</param>
    ''' <param name="liv">livello progettuale</param>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
        ' Non c'è nulla da impostare.
    End Sub



    ''' <summary>
    ''' Nome del metodo.
    ''' </summary>
    ''' <param name="ns">vero per il nome semplice, falso per quello completo</param>
    ''' <returns>nome</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Function Nome(ByVal ns As Boolean) As String

        ' True gives Disattivo; False gives the quoted name inside a sentence ending with a
        ' period.
        If ns Then
            Return Nome()
        Else
            Return String.Format("Metodo ""{0}"".", Nome())
        End If

    End Function


    ''' <summary>
    ''' Nome e descrizione del metodo.
    ''' </summary>
    ''' <param name="ino">vero se inclusivo del nome, falso per la sola descrizione</param>
    ''' <returns>nome e/o descrizione o stringa vuota per errore</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Function Descrizione(ByVal ino As Boolean) As String

        If ino Then
            ' Adds ". " between name and description, which itself ends with a period.
            Return Nome() & ". " & Descrizione()
        Else
            Return Descrizione()
        End If

    End Function


    ''' <summary>
    ''' Controlla coerenza interna.
    ''' </summary>
    ''' <param name="aee">gestione errori esteso</param>
    ''' <returns>numero di errori rilevati, -1 per errore di chiamata o interno</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer

        ' No settings exist, so there is never anything to report.
        Return 0

    End Function

    Public Overloads Overrides Function Clone() As GeoPaloMetRa

        Return New GeoPaloMetRaDisattivo(Me)

    End Function

    ''' <summary>
    ''' The base check already rejects Nothing and non-GeoPaloMetRa objects; this then narrows
    ''' the match to this exact class.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

        If Not MyBase.Equals(obj) Then
            Return False
        End If

        If obj Is Nothing Then
            Return False
        End If

        If Not TypeOf obj Is GeoPaloMetRaDisattivo Then
            Return False
        End If

        Return True

    End Function

    Public Overloads Shared Operator =(ByVal a As GeoPaloMetRaDisattivo, ByVal b As GeoPaloMetRaDisattivo) As Boolean

        ' A Nothing left operand equals only a Nothing right operand.
        If a Is Nothing Then
            Return b Is Nothing
        End If

        Return a.Equals(b)

    End Operator

    Public Overloads Shared Operator <>(ByVal a As GeoPaloMetRaDisattivo, ByVal b As GeoPaloMetRaDisattivo) As Boolean

        Return Not a = b

    End Operator

    ''' <summary>
    ''' Writes this element with the base element nested inside it; ConvertiDaXml expects the
    ''' same nesting.
    ''' </summary>
    Public Overloads Overrides Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String)

        wrt.WriteStartElement("GeoPaloMetRaDisattivo", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")

        MyBase.ConvertiInXml(wrt, ns_uri)

        wrt.WriteEndElement()

    End Sub


    Public Overloads Overrides Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String)

        If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetRaDisattivo" Then
            Throw New ErrXmlConvNomeElementoException("GeoPaloMetRaDisattivo", rdr.LocalName)
        End If

        ' As in the base, versione must be the first attribute.
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then
            Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetRaDisattivo", "versione")
        End If

        If rdr.Value <> "1.0" Then
            Throw New ErrXmlConvVersioneException("GeoPaloMetRaDisattivo", rdr.Value)
        End If

        ' Back to the element before reading Depth, because an attribute sits one level deeper
        ' and would shift original_depth.
        rdr.MoveToElement()

        Dim original_depth As Integer = rdr.Depth

        rdr.Read()

        ' A depth not greater than the element's means no child content, so the base part is
        ' not read.
        If rdr.Depth <= original_depth Then Return

        Do

            ' Only the first child element goes to the base reader; text, whitespace and
            ' comments before it are passed over.
            If rdr.NodeType = Xml.XmlNodeType.Element Then

                MyBase.ConvertiDaXml(rdr, ns_uri)

                XmlEsciDaElemento(rdr, original_depth)

                Exit Do

            End If

            rdr.Read()

        Loop Until rdr.Depth <= original_depth


    End Sub

    ''' <summary>
    ''' Nome elemento XML
    ''' </summary>
    ''' <param name="ns_prefix">namespace</param>
    ''' <returns>stringa nome elemento</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Shadows Function NomeElementoXml(ByVal ns_prefix As String) As String

        ' Shadows the base name so each class reports its own element name.
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoPaloMetRaDisattivo"
        Else
            Return ns_prefix & ":GeoPaloMetRaDisattivo"
        End If

    End Function


End Class

Option Strict Off
Option Explicit On

Imports System.Xml

''' <summary>
''' Classe base per il calcolo dell'attrito laterale del palo.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public MustInherit Class GeoPaloMetTr
    Implements ICloneable, IErrAutoDiagnosi, IXmlConvertibile

#Region "Calcolo"
    ''' <summary>
    ''' Indica se il metodo in un dato strato non consente il calcolo.
    ''' </summary>
    ''' <param name="dp">Progetto da analizzare</param>
    ''' <param name="ist">Indice dello strato da analizzare</param>
    ''' <param name="cdd">True se si vuole tenere conto degli elementi disattivati</param>
    ''' <returns>Indicazione d'uso del metodo</returns>
    ''' <remarks></remarks>
    Public Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean) As Geo.MCalIndicazione
        ' Passing Nothing as rl produces no report text.
        Return Indicato(dp, ist, cdd, Nothing)
    End Function
    ''' <summary>
    ''' Indica se il metodo in un dato strato non consente il calcolo, e aggiunge
    ''' una descrizione nella relazione, se richiesta.
    ''' </summary>
    ''' <param name="dp">Progetto da analizzare</param>
    ''' <param name="ist">Indice dello strato da analizzare</param>
    ''' <param name="cdd">True se si vuole tenere conto degli elementi disattivati</param>
    ''' <param name="rl">Interfaccia d'inserimento, se non nullo produce la relazione</param>
    ''' <returns>Indicazione d'uso del metodo</returns>
    ''' <remarks></remarks>
    Public Overridable Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
        ' This is the default for subclasses that do not override it: every layer is reported as
        ' not suitable.
        Return Geo.MCalIndicazione.NonIndicato
    End Function
    ''' <summary>
    ''' Calcola l'attrito laterale unitario.
    ''' </summary>
    ''' <param name="dp">Progetto da modificare</param>
    ''' <param name="ida">Indice dell'attrito da calcolare</param>
    ''' <param name="iqc">Indice della coordinata in cui va calcolato l'attrito</param>
    ''' <param name="fsic">Opzioni di calcolo dei coeff. di sicurezza</param>
    ''' <param name="orel">Opzioni sull'output con la relazione di calcolo</param>
    ''' <returns>True se il calcolo è andato a buon fine</returns>
    ''' <remarks></remarks>
    Protected MustOverride Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    ''' <summary>
    ''' Calcola l'attrito laterale unitario.
    ''' </summary>
    ''' <param name="dp">Progetto da modificare</param>
    ''' <param name="ida">Indice dell'attrito da calcolare</param>
    ''' <param name="iqc">Indice della coordinata in cui va calcolato l'attrito</param>
    ''' <param name="fsic">Opzioni di calcolo dei coeff. di sicurezza</param>
    ''' <param name="orel">Opzioni sull'output con la relazione di calcolo</param>
    ''' <returns>True se il calcolo è andato a buon fine</returns>
    ''' <remarks></remarks>
    Protected Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
        ' Without an explicit listener, errors go to Err.PattumieraErroriEsteso.
        Return CalcolaPl(dp, ida, iqc, fsic, orel, Err.PattumieraErroriEsteso)
    End Function
    ''' <summary>
    ''' Calcola la resistenza trasversale laterale di uno strato nella relativa
    ''' struttura dati e la restituisce fra le informazioni di ritorno.
    ''' </summary>
    ''' <param name="dp">Progetto da modificare</param>
    ''' <param name="ist">Indice dello strato da calcolare</param>
    ''' <param name="fsic">Opzioni di calcolo dei coeff. di sicurezza</param>
    ''' <param name="orel">Opzioni sull'output con la relazione di calcolo</param>
    ''' <returns>True se il calcolo è andato a buon fine</returns>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Function CalcolaTr(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione) As Boolean
        ' Without an explicit listener, errors go to Err.PattumieraErroriEsteso.
        Return CalcolaTr(dp, ist, fsic, orel, Err.PattumieraErroriEsteso)
    End Function
    ''' <summary>
    ''' Calcola la resistenza trasversale laterale di uno strato nella relativa
    ''' struttura dati e la restituisce fra le informazioni di ritorno.
    ''' </summary>
    ''' <param name="dp">Progetto da modificare</param>
    ''' <param name="ist">Indice dello strato da calcolare</param>
    ''' <param name="fsic">Opzioni di calcolo dei coeff. di sicurezza</param>
    ''' <param name="orel">Opzioni sull'output con la relazione di calcolo</param>
    ''' <param name="eer">Ascoltatore degli errori incontrati</param>
    ''' <returns>True se il calcolo è andato a buon fine</returns>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public MustOverride Function CalcolaTr(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
#End Region

#Region "Comuni"
    ''' <summary>
    ''' Imposta le caratteristiche del metodo in uno dato strato.
    ''' </summary>
    ''' <param name="dp">Strato da modificare</param>
    ''' <param name="ist">Strato da modificare</param>
    ''' <param name="liv">Livello scelto</param>
    ''' <remarks></remarks>
    Public MustOverride Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    ''' <summary>
    ''' Il nome del metodo di calcolo restituito come stringa.
    ''' </summary>
    ''' <param name="ns">Indica se si vuole includere la stringa "metodo" nella descrizione</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public MustOverride Function Nome(ByVal ns As Boolean) As String
    ''' <summary>
    ''' Descrizione del metodo di calcolo restituita come stringa.
    ''' </summary>
    ''' <param name="ino">Se vero inserisce anche il nome</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public MustOverride Function Descrizione(ByVal ino As Boolean) As String
    ''' <summary>
    ''' Controlla la coerenza dei dati del metodo e segnala gli eventuali errori.
    ''' </summary>
    ''' <param name="aee">Ascoltatore degli errori</param>
    ''' <returns>Numero degli errori riscontrati</returns>
    ''' <remarks></remarks>
    Public MustOverride Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla
    ''' <summary>
    ''' Controlla la coerenza dei dati del metodo generando un'eccezione in caso di errore.
    ''' </summary>
    ''' <returns>Numero degli errori riscontrati</returns>
    ''' <remarks></remarks>
    Public Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
        Dim aee As New ErrAscoltaEccezione(Nothing, False)
        Return Controlla(aee)
    End Function
#End Region

#Region "Interfaccia ICloneable"
    ''' <summary>
    ''' Crea una copia dell'oggetto corrente.
    ''' </summary>
    ''' <returns>La copia creata</returns>
    ''' <remarks>La copia restituita deve poter essere modificata senza che si
    ''' riflettano i cambiamenti sull'oggetto originale.</remarks>
    Public MustOverride Function Clone() As GeoPaloMetTr
    ''' <summary>
    ''' Esegue la copia dell'oggetto corrente.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Esegue la copia di un oggetto esistente.
    ''' </summary>
    ''' <param name="m">Oggetto da copiare</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal m As GeoPaloMetTr)
    End Sub
    ''' <summary>
    ''' Funzione interna di Clone().
    ''' </summary>
    ''' <returns>La copia creata</returns>
    ''' <remarks></remarks>
    Private Function Cl() As Object Implements System.ICloneable.Clone
        ' The ICloneable implementation forwards to the typed Clone, so both give the same kind of
        ' copy.
        Return Clone()
    End Function
#End Region

#Region "Interfaccia IIsUguale(Of GeoPaloMetTr)"
    ''' <summary>
    ''' Confronta l'oggetto corrente con un'altra istanza dello stesso tipo
    ''' per verificare se hanno lo stesso valore.
    ''' </summary>
    ''' <param name="obj">L'oggetto da confrontare</param>
    ''' <returns>True se hanno lo stesso valore, False altrimenti</returns>
    ''' <remarks>Usato al posto dell'operatore == che mostra un comportamento indefinito
    ''' quando gli viene passato Nothing.</remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' The base holds no data, so any two GeoPaloMetTr instances compare equal here. Subclasses
        ' add their own type check.
        If obj Is Nothing Then
            Return False
        End If
        If Not (TypeOf obj Is GeoPaloMetTr) Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Controlla se due oggetti hanno lo stesso valore.
    ''' </summary>
    ''' <param name="a">Un oggetto in questo tipo</param>
    ''' <param name="b">Un altro oggetto in questo tipo</param>
    ''' <returns>True se i due oggetti hanno lo stesso valore, False altrimenti</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Operator =(ByVal a As GeoPaloMetTr, ByVal b As GeoPaloMetTr) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If a Is Nothing Then
            Return b Is Nothing
        End If
        Return a.Equals(b)
    End Operator
    ''' <summary>
    ''' Controlla se due oggetti hanno valore diverso.
    ''' </summary>
    ''' <param name="a">Un oggetto in questo tipo</param>
    ''' <param name="b">Un altro oggetto in questo tipo</param>
    ''' <returns>True se i due oggetti hanno valore diverso, False altrimenti</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Operator <>(ByVal a As GeoPaloMetTr, ByVal b As GeoPaloMetTr) As Boolean
        Return Not (a = b)
    End Operator
#End Region

#Region "Interfaccia IXMLConvertibile"
    ''' <summary>
    ''' Converte l'oggetto in XML.
    ''' </summary>
    ''' <param name="wrt">Stream sul quale scrivere</param>
    ''' <param name="ns_uri">Namespace relativo alla versione del documento XML da cui legge</param>
    ''' <remarks></remarks>
    Public Overridable Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        wrt.WriteStartElement("GeoPaloMetTr", ns_uri)
        ' The version attribute is written in the element's namespace. ConvertiDaXml requires it
        ' to be the first attribute and equal to "1.0".
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        wrt.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Ripristina l'oggetto dal formato XML.
    ''' </summary>
    ''' <param name="rdr">Stream da cui leggere</param>
    ''' <param name="ns_uri">Namespace relativo alla versione del documento XML da cui legge</param>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Overridable Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        ' The reader must be positioned on the element itself, not on whitespace or an attribute.
        If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetTr" Then
            Throw New ErrXmlConvNomeElementoException("GeoPaloMetTr", rdr.LocalName)
        End If
        ' Only the first attribute is examined, so "versione" in any other position is rejected.
        If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then
            Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetTr", "versione")
        End If
        If rdr.Value <> "1.0" Then
            Throw New ErrXmlConvVersioneException("GeoPaloMetTr", rdr.Value)
        End If
        rdr.Skip()
    End Sub
    ''' <summary>
    ''' Restituisce il nome dell'elemento XML.
    ''' </summary>
    ''' <param name="ns_prefix">Prefisso del namespace</param>
    ''' <returns>Nome dell'elemento</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        ' Nothing or an empty prefix gives the bare element name.
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoPaloMetTr"
        End If
        Return ns_prefix + ":" + "GeoPaloMetTr"
    End Function
#End Region

#Region "Comune"
    ''' <summary>
    ''' Controlla che alla quota indicata sia presente il terreno e che il numero
    ''' di curve di calcolo corrisponda ai dati disponibili.
    ''' </summary>
    ''' <param name="dp">Dati del palo da controllare</param>
    ''' <param name="ida">Indice della tabella da controllare</param>
    ''' <param name="iqc">Indice della coordinata da controllare</param>
    ''' <param name="mnc">Metodo di calcolo dei passi numerici</param>
    ''' <param name="orel">Opzioni dell'output con la relazione di calcolo</param>
    ''' <param name="eer">Pattumiera degli errori da segnalare</param>
    ''' <returns>True se i dati sono corretti</returns>
    ''' <remarks></remarks>
    Protected Function ControllaDatiPerTr(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal mnc As Integer, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        ' OrElse short-circuits, so a negative iqc is reported before QcStrato is read.
        If iqc < 0 OrElse dp.QcStrato(iqc) Is Nothing Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota indicata", orel, eer)
            Return False
        End If
        Dim nt As Integer
        Dim tr As GeoTerreno = dp.QcStrato(iqc)
        nt = 0
        Select Case mnc
            Case 0
                'Un solo elemento per strato
                nt = 1
            Case 1
                'Numero di dati coesione efficace-attrito interno
                nt = Math.Min(tr.CoeNumero, tr.FiNumero)
            Case 2
                'Coppie valori SU
                nt = tr.SuNumero
            Case 3
                'Numero di prove SPT eseguite
                nt = dp.ProvaSPTNumero
            Case 4
                'Numero di prove CPT eseguite
                nt = dp.ProvaCPTNumero
            Case 5
                'Numero di valori qu
                nt = tr.QuNumero
        End Select
        ' The table checked belongs to the layer containing iqc (QcStratoInd). An mnc outside 0 to
        ' 5 leaves nt at 0 and is reported as a wrong curve count.
        If nt <= 0 OrElse dp.Portate.TrDati(dp.QcStratoInd(iqc), ida).CuNumero <> nt Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True), "numero di curve di calcolo errato", orel, eer)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Esegue il calcolo della resistenza trasversale laterale ottenuta
    ''' a compressione e trazione sommando i valori di attrito calcolato nel singolo
    ''' punto che definiscono quello strato.
    ''' La parte rimanente del calcolo viene demandata.
    ''' </summary>
    ''' <param name="dp">Dati del palo da modificare</param>
    ''' <param name="mc">Metodo di calcolo della tabella</param>
    ''' <param name="ist">Indice dello strato da calcolare</param>
    ''' <param name="mnc">Metodo di calcolo dei passi numerici</param>
    ''' <param name="fsic">Contiene le indicazioni sulle modalità di calcolo del fs</param>
    ''' <param name="orel">Opzioni dell'output con la relazione di calcolo</param>
    ''' <param name="eer">Pattumiera degli errori da segnalare</param>
    ''' <returns>Indice della tabella calcolata o -1 in caso di errore</returns>
    ''' <remarks></remarks>
    Protected Function CalcolaTrConSommaPl1(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal mc As Geo.MCalPaloTr, ByVal mnc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Integer
        Dim qci0 As Integer
        Dim qci1 As Integer
        Dim nt As Integer
        Dim ivc As Integer
        Dim tr As GeoTerreno
        '
        'Aggiunge un paragrafo se richiesto
        If Not orel Is Nothing Then
            Dim ro As New RelEParagrafo(orel.Relazione)
            ro.Inserisci("Metodo ")
            GeoPalo.AggiungiTestoMetodo(Nome(True), ro, True)
            ro.Inserisci(" per il calcolo della resistenza trasversale laterale.")
        End If

        ' A False result means the pile does not cross this layer. -1 is returned and no table is
        ' added to dp.Portate.
        If Not dp.StIndiciPaloFusto(ist, qci0, qci1) Then
            If Not orel Is Nothing Then
                Dim ro As New RelEParagrafo(orel.Relazione)
                ro.Inserisci("Questo strato di terreno non è attraversato dal palo.")
            End If
            Return -1
        End If

        ' This is checked after the crossing test, so a layer without terrain that the pile does
        ' not cross returns -1 without an error.
        tr = dp.StTerreno(ist)
        If tr Is Nothing Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente in questo strato", orel, eer)
            Return -1
        End If

        'Rileva il numero di valori di tabella
        nt = 0
        ' This mapping from mnc to the number of curves must match the one in ControllaDatiPerTr,
        ' which compares the table's CuNumero with the same count. Here a source with no data
        ' stops with -1 and a report sentence, not with an error on eer.
        Select Case mnc
            Case 0
                'Un solo elemento per strato
                nt = 1
            Case 1
                'Numero di dati coesione efficace-attrito interno
                nt = Math.Min(tr.CoeNumero, tr.FiNumero)
                If nt <= 0 Then
                    If Not orel Is Nothing Then
                        Dim ro As New RelEParagrafo(orel.Relazione)
                        ro.Inserisci("Non sono definite coppie di valori coesione efficace-angolo di resistenza al taglio, necessarie per il calcolo.")
                    End If
                    Return -1
                End If
            Case 2
                'Coppie valori SU
                nt = tr.SuNumero
                If nt <= 0 Then
                    If Not orel Is Nothing Then
                        Dim ro As New RelEParagrafo(orel.Relazione)
                        ro.Inserisci("Non sono definiti valori di resistenza al taglio non drenata, necessari per il calcolo.")
                    End If
                    Return -1
                End If
            Case 3
                'Numero di prove SPT eseguite
                nt = dp.ProvaSPTNumero
                If nt <= 0 Then
                    If Not orel Is Nothing Then
                        Dim ro As New RelEParagrafo(orel.Relazione)
                        ro.Inserisci("Non sono definite prove SPT, necessarie per il calcolo.")
                    End If
                    Return -1
                End If
            Case 4
                'Numero di prove CPT eseguite
                nt = dp.ProvaCPTNumero
                If nt <= 0 Then
                    If Not orel Is Nothing Then
                        Dim ro As New RelEParagrafo(orel.Relazione)
                        ro.Inserisci("Non sono definite prove CPT, necessarie per il calcolo.")
                    End If
                    Return -1
                End If
            Case 5
                'Numero di valori qu
                nt = tr.QuNumero
                If nt <= 0 Then
                    If Not orel Is Nothing Then
                        Dim ro As New RelEParagrafo(orel.Relazione)
                        ro.Inserisci("Non sono definiti valori di resistenza a compressione monoassiale, necessari per il calcolo.")
                    End If
                    Return -1
                End If
        End Select
        'Inserire sempre i valori medio e minimo se sono definiti più di 1 parametro
        ivc = 0
        ' nt = 1 leaves ivc at 0. CalcolaTrConSommaPl3 rejects a table with CuNumero > 1 and no
        ' CdNumero rows, so this flag must follow nt.
        If nt > 1 Then
            ivc = 1
        End If

        'Predispone la tabella di calcolo
        CalcolaTrConSommaPl1 = dp.Portate.TrAggiungi(ist, mc, nt, ivc, False)
        ' Resistances are zeroed only when TrAggiungi returns a valid index. A negative index is
        ' kept as the function result.
        If CalcolaTrConSommaPl1 >= 0 Then
            dp.Portate.TrDati(ist, CalcolaTrConSommaPl1).AzzeraResistenze()
        End If

        'Calcola un solo valore di attrito intesi come medio 
        If Not orel Is Nothing Then
            With dp
                Dim oz As UMis.OpzTesto
                Dim iqcm As Integer


                oz = UMis.OpzTesto.Predefinito
                ' Integer division picks the middle coordinate index, rounding down: indices 4 to
                ' 9 give 6.
                iqcm = CInt(qci1 + qci0) \ 2
                Dim ro As New RelEParagrafo(orel.Relazione)
                ro.Inserisci("Il palo attraversa questo strato da quota ")
                ro.Inserisci(.QcZ(qci0).Coordinata, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, oz)
                ro.Inserisci(" a quota ")
                ro.Inserisci(.QcZ(qci1).Coordinata, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, oz)
                ro.Inserisci(". Segue il calcolo alla quota intermedia di ")
                ro.Inserisci(.QcZ(iqcm).Coordinata, UMisConvenzioni.Tipologia.Lunghezza, orel.UMConvenzioni, oz)
                ro.Inserisci(".")
                ' This point calculation only feeds the worked example in the report. It runs only
                ' when orel is set, its result is ignored, and its errors go to
                ' Err.PattumieraErroriEsteso, not to eer. CalcolaTrConSommaPl2 computes every
                ' point of the layer again afterwards, including this one.
                CalcolaPl(dp, CalcolaTrConSommaPl1, iqcm, fsic, orel, Err.PattumieraErroriEsteso)
            End With
        End If
    End Function
    ''' <summary>
    ''' Esegue il calcolo della resistenza trasversale laterale ottenuta a
    ''' a compressione e trazione sommando i valori di attrito calcolato nel singolo
    ''' punto che definiscono quello strato.
    ''' La parte rimanente del calcolo viene demandata.
    ''' </summary>
    ''' <param name="dp">Dati del palo da modificare</param>
    ''' <param name="ist">Indice dello strato da calcolare</param>
    ''' <param name="ida">Indice della tabella da popolare</param>
    ''' <param name="fsic">Contiene le indicazioni sulle modalità di calcolo del fs</param>
    ''' <param name="orel">Opzioni dell'output con la relazione di calcolo</param>
    ''' <param name="eer">Pattumiera degli errori da segnalare</param>
    ''' <returns>True se l'operazione ha avuto successo</returns>
    ''' <remarks></remarks>
    Protected Function CalcolaTrConSommaPl2(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim iqcz0 As Integer
        Dim iqcz1 As Integer
        Dim iqc As Integer
        Dim ic As Integer
        Dim iz As Integer
        Dim t_da As Double
        Dim t_dp As Double
        Dim tf_t_dz As Double
        Dim tf_dz As Double
        Dim tf_pl As Double
        Dim ctf_pl As Double
        Dim ts As Double
        Dim td As Double
        Dim pd As Double

        ' The point range is read from the table that CalcolaTrConSommaPl1 prepared, so that call
        ' must run first with the same ist and this ida.
        iqcz0 = dp.Portate.TrDati(ist, ida).QcIndice0
        iqcz1 = dp.Portate.TrDati(ist, ida).QcIndice1

        'Calcola l'attrito alle quote
        For iqc = iqcz0 To iqcz1
            ' Points are computed with no report, so the report gets no paragraph per point. The
            ' first failing point stops the whole layer before this call writes any Trc.
            If Not CalcolaPl(dp, ida, iqc, fsic, Nothing, eer) Then
                Return False
            End If
        Next iqc

        'Se le tabelle sono quella del minimo e del media, effettua le medie istante per istante
        If dp.Portate.TrDati(ist, ida).CuNumero > 0 AndAlso dp.Portate.TrDati(ist, ida).CdNumero > 0 Then
            ' Row CuNumero, the first row after the per-curve rows, receives the point-by-point
            ' mean of rows 0 to CuNumero-1. Example: with CuNumero = 3 and values 4, 5 and 9 at a
            ' point, row 3 gets 6. This runs only when CdNumero > 0; otherwise that row is not
            ' written here.
            ic = dp.Portate.TrDati(ist, ida).CuNumero
            For iz = iqcz0 To iqcz1
                dp.Portate.TrDati(ist, ida).QcPlc(ic, iz) = 0
                For iqc = 0 To dp.Portate.TrDati(ist, ida).CuNumero - 1
                    dp.Portate.TrDati(ist, ida).QcPlc(ic, iz) = dp.Portate.TrDati(ist, ida).QcPlc(ic, iz) + dp.Portate.TrDati(ist, ida).QcPlc(iqc, iz)
                Next iqc
                dp.Portate.TrDati(ist, ida).QcPlc(ic, iz) = dp.Portate.TrDati(ist, ida).QcPlc(ic, iz) / dp.Portate.TrDati(ist, ida).CuNumero
            Next iz
        End If

        'Effettua la sommatoria
        For iqc = 0 To dp.Portate.TrDati(ist, ida).CuNumero + dp.Portate.TrDati(ist, ida).CdNumero - 1

            ' Rows 0 to CuNumero+CdNumero-1 are summed, so the mean row built above gets its own
            ' Trc as well.
            tf_t_dz = 0 'Termine della sommatoria istante per istante
            ' Each row is integrated on its own, starting from the first point of the layer. When
            ' the layer holds a single point (iqcz0 = iqcz1) the inner loop does not run and that
            ' row's Trc is 0.
            t_dp = dp.QcDiamPaloTr(iqcz0) 'Diametro all'estremo
            t_da = 0 'Diametro al secondo estremo
            tf_pl = dp.Portate.TrDati(ist, ida).QcPlc(iqc, iqcz0)
            ts = 0
            'Applica la formula dei trapezi ed integra il palo nello strato terreno
            For iz = iqcz0 + 1 To iqcz1
                t_da = dp.QcDiamPaloTr(iz)
                ts = dp.Portate.TrDati(ist, ida).QcPlc(iqc, iz)

                ' Coordinates are expected to decrease as the index grows. The step length is the
                ' previous coordinate minus the current one, so a step going down along the pile
                ' is positive.
                tf_dz = dp.QcZ(iz - 1).Coordinata - dp.QcZ(iz).Coordinata

                ' Double.Epsilon is the smallest positive Double, so only strictly positive steps
                ' add to the sum. A zero or negative step adds nothing, but the endpoints still
                ' advance below, so the next trapezoid starts from this point.
                If tf_dz > Double.Epsilon Then
                    'Calcolo l'area
                    pd = 0.5 * (t_dp + t_da) * tf_dz

                    ' This is the trapezoid rule on both factors: mean diameter times step length,
                    ' times mean unit resistance. Example: diameters 0.6 and 0.8 over a step of 2
                    ' give pd = 1.4; unit values 10 and 20 give td = 15; the step adds 21.
                    td = (0.5 * (tf_pl + ts))
                    ctf_pl = td * pd

                    tf_t_dz = tf_t_dz + ctf_pl
                End If

                'Fa scorrere gli estremi
                t_dp = t_da
                tf_pl = ts
            Next iz

            'Salva le informazioni ottenute
            dp.Portate.TrDati(ist, ida).Trc(iqc) = tf_t_dz
        Next iqc

        Return True
    End Function
    ''' <summary>
    ''' Esegue il calcolo della resistenza trasversale laterale a
    ''' compressione e trazione sommando i valori di attrito calcolato nel singolo
    ''' punto che definiscono quello strato.
    ''' La parte rimanente del calcolo viene demandata.
    ''' </summary>
    ''' <param name="dp">Dati del palo da modificare</param>
    ''' <param name="ist">Indice dello strato da calcolare</param>
    ''' <param name="ida">Indice della tabella popolata prima</param>
    ''' <param name="fsic">Contiene le indicazioni sulle modalita di calcolo del fs</param>
    ''' <param name="orel">Opzioni dell'output con la relazione di calcolo</param>
    ''' <param name="eer">Pattumiera degli errori da segnalare</param>
    ''' <returns>True se l'operazione ha avuto successo</returns>
    ''' <remarks></remarks>
    Protected Function CalcolaTrConSommaPl3(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal ida As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim sck As Double
        Dim sp As Double
        Dim sr As Double
        Dim iocp As Integer

        'Corregge le tabelle con i coefficienti come richiesto dall'utente
        dp.Portate.TrDati(ist, ida).IndiceCuC = -1
        ' Neutral values are set before any check: no selected table and coefficients of 1. A
        ' failed call leaves this state rather than results from an earlier run.
        dp.Portate.TrDati(ist, ida).CoeffCuCProve = 1 : dp.Portate.TrDati(ist, ida).CoeffCuCPalo = 1
        If dp.Portate.TrDati(ist, ida).CuNumero <= 0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True), "Non è stato eseguito il calcolo", orel, eer)
            Return False
        End If
        ' Several curves need the extra rows filled by CalcolaTrConSommaPl2, so that step must
        ' come before this one.
        If dp.Portate.TrDati(ist, ida).CuNumero > 1 AndAlso dp.Portate.TrDati(ist, ida).CdNumero <= 0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True), "Non sono stati calcolati i valori medi", orel, eer)
            Return False
        End If
        If fsic.UsaFsProve Then
            'Fattore di sicurezza secondo le prove
            If fsic.FsProve.NumeroCoppie <= 0 Then
                ' An empty FsProve table is rejected before CalcolaCsi is called.
                GeoPalo.SegnalaErroreRelMsg(Nome(True), "Coefficienti di sicurezza non definiti", orel, eer)
                Return False
            End If
            If dp.Portate.TrDati(ist, ida).CuNumero = 1 Then
                ' In the report, sr is the factor labelled for the minimum and sp the one for the
                ' mean.
                fsic.FsProve.CalcolaCsi(1, sr, sp)
            Else
                fsic.FsProve.CalcolaCsi(dp.Portate.TrDati(ist, ida).CuNumero, sr, sp)
            End If
            GeoPalo.CercaIndiceTr(dp, ist, ida, sr, sp, iocp, sck)
            dp.Portate.TrDati(ist, ida).IndiceCuC = iocp : dp.Portate.TrDati(ist, ida).CoeffCuCProve = sck
        Else
            'Il coefficiente deve essere sempre maggiore di 1, inutile usarlo
            sr = 1 : sp = 1
            ' With sr = sp = 1, the table is still chosen by CercaIndiceTr, so IndiceCuC and
            ' CoeffCuCProve are set on both branches.
            GeoPalo.CercaIndiceTr(dp, ist, ida, sr, sp, iocp, sck)
            dp.Portate.TrDati(ist, ida).IndiceCuC = iocp : dp.Portate.TrDati(ist, ida).CoeffCuCProve = sck
        End If

        'Fattore di sicurezza sul palo
        If fsic.UsaFsPalo Then
            ' Without UsaFsPalo, the pile coefficient stays at the 1 set at the start.
            dp.Portate.TrDati(ist, ida).CoeffCuCPalo = fsic.FsPalo.GammaTr(dp.Palo.Tipo)
        End If

        If Not orel Is Nothing Then
            Dim oz As UMis.OpzTesto
            Dim po As Double

            oz = UMis.OpzTesto.Predefinito
            Dim ro As New RelEParagrafo(orel.Relazione)
            If fsic.UsaFsProve Then
                If dp.Portate.TrDati(ist, ida).CuNumero = 1 Then
                    ro.Inserisci("La resistenza trasversale laterale calcolata vale ")
                    ro.Inserisci(dp.Portate.TrDati(ist, ida).Trc(0), UMisConvenzioni.Tipologia.Forza, orel.UMConvenzioni, oz)
                    ' With a single curve, a factor is printed only when both sr and sp differ
                    ' from 1. Only the larger one is printed, labelled min or med.
                    If sr <> 1 AndAlso sp <> 1 Then
                        ro.Inserisci(". Si applica ")
                        ro.Inserisci("x", RelStileTes.RelCarTipo.Greco)
                        If sr > sp Then
                            ro.Inserisci("min", RelStileTes.RelPosTesto.Pedice)
                            ro.Inserisci(String.Format("={0:N2}", sr))
                        Else
                            ro.Inserisci("med", RelStileTes.RelPosTesto.Pedice)
                            ro.Inserisci(String.Format("={0:N2}", sp))
                        End If
                    End If
                Else
                    ro.Inserisci("Le resistenze trasversali laterali calcolate sono ")
                    For iz As Integer = 0 To dp.Portate.TrDati(ist, ida).CuNumero - 1
                        If iz > 0 Then ro.Inserisci(", ")
                        ro.Inserisci(dp.Portate.TrDati(ist, ida).Trc(iz), UMisConvenzioni.Tipologia.Forza, orel.UMConvenzioni, oz.OpzioniNumero)
                    Next iz
                    ro.Inserisci(". Si sceglie il valore minore tra la resistenza trasversale minima e la resistenza trasversale media, applicando ")
                    ro.Inserisci("x", RelStileTes.RelCarTipo.Greco)
                    ro.Inserisci("min", RelStileTes.RelPosTesto.Pedice)
                    ro.Inserisci(String.Format("={0:N2}", sr))
                    ro.Inserisci(" e ")
                    ro.Inserisci("x", RelStileTes.RelCarTipo.Greco)
                    ro.Inserisci("med", RelStileTes.RelPosTesto.Pedice)
                    ro.Inserisci(String.Format("={0:N2}", sp))
                End If
            End If
            If fsic.UsaFsPalo Then
                ' These fragments begin with ". " because the previous text ends without a full
                ' stop.
                ro.Inserisci(". Si applica ")
                ro.Inserisci("g", RelStileTes.RelCarTipo.Greco)
                ro.Inserisci("tr", RelStileTes.RelPosTesto.Pedice)
                ro.Inserisci(String.Format("={0:N2}", fsic.FsPalo.GammaTr(dp.Palo.Tipo)))
                ro.Inserisci(". ")
            End If
            ro.Inserisci("Resistenza trasversale di calcolo: ")
            ' The design resistance is Trc divided by CoeffCuC; for example 120 with CoeffCuC =
            ' 1.5 gives 80. It is only printed, not stored.
            po = dp.Portate.TrDati(ist, ida).Trc / dp.Portate.TrDati(ist, ida).CoeffCuC
            GeoPalo.AggiungiTestoTr(po, orel.UMConvenzioni, ro, False, True)
        End If

        Return True
    End Function
#End Region

End Class

''' <summary>
''' Disattiva il calcolo della resistenza trasversale laterale. Si assume uguale a 0.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public NotInheritable Class GeoPaloMetTrDisattivo
    Inherits GeoPaloMetTr

#Region "Calcolo"

    ''' <summary>
    ''' Calcola l'attrito laterale unitario.
    ''' </summary>
    ''' <param name="dp">Progetto da modificare</param>
    ''' <param name="ida">Indice dell'attrito da calcolare</param>
    ''' <param name="iqc">Indice della coordinata in cui va calcolato l'attrito</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function CalcolaPl(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        ' Only row 0 is zeroed, since this method always calls CalcolaTrConSommaPl1 with mnc = 0,
        ' which gives a single curve. Points with a negative layer index are left untouched.
        If dp.QcStratoInd(iqc) >= 0 Then
            dp.Portate.TrDati(dp.QcStratoInd(iqc), ida).QcPlc(0, iqc) = 0
            dp.Portate.TrDati(dp.QcStratoInd(iqc), ida).QcPlc(0, iqc) = 0
        End If
        ' Liquefaction changes only the report sentence. The value is left at zero and the result
        ' is True either way.
        If Not dp.QcLiqOk(iqc) Then
            'Terreno instabile
            If Not rel Is Nothing Then
                Dim ro As New RelEParagrafo(rel.Relazione)
                ro.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
            End If
            Return True
        End If
        If Not rel Is Nothing Then
            Dim ro As New RelEParagrafo(rel.Relazione)
            ro.Inserisci("La resistenza laterale trasversale è nulla.")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Calcola la resistenza trasversale laterale di uno strato nella relativa
    ''' struttura dati e la restituisce fra le informazioni di ritorno.
    ''' </summary>
    ''' <param name="dp">Progetto da modificare</param>
    ''' <param name="ist">Indice dello strato da calcolare</param>
    ''' <param name="fsic">Opzioni di calcolo dei coeff. di sicurezza</param>
    ''' <param name="orel">Opzioni sull'output con la relazione di calcolo</param>
    ''' <param name="eer">Ascoltatore degli errori incontrati</param>
    ''' <returns>True se il calcolo è andato a buon fine</returns>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Overrides Function CalcolaTr(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim ida As Integer
        ' mnc = 0 gives one curve and no mean rows. The three steps must run in this order, each
        ' only if the previous one succeeded: CalcolaTrConSommaPl2 reads the range set by
        ' CalcolaTrConSommaPl1, and CalcolaTrConSommaPl3 reads the Trc values written by
        ' CalcolaTrConSommaPl2.
        ida = CalcolaTrConSommaPl1(dp, ist, Geo.MCalPaloTr.Disattiva, 0, fsic, orel, eer)
        If ida < 0 Then
            Return False
        End If
        'Effettua la sommatoria della resistenza trasversale
        If Not CalcolaTrConSommaPl2(dp, ist, ida, fsic, orel, eer) Then
            Return False
        End If
        'Imposta il fattore riduttivo
        If Not CalcolaTrConSommaPl3(dp, ist, ida, fsic, orel, eer) Then
            Return False
        End If
        Return True
    End Function
#End Region

#Region "Idoneità"

    ''' <summary>
    ''' Indica se questo metodo è indicato per un dato tipo di terreno.
    ''' </summary>
    ''' <param name="ct">Classe del terreno da considerare</param>
    ''' <returns>Indicazione d'uso per questo terreno</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseTerreno) As Geo.MCalIndicazione
        Return Geo.MCalIndicazione.Indicato
    End Function
    ''' <summary>
    ''' Indica se questo metodo è indicato per un dato tipo di roccia.
    ''' </summary>
    ''' <param name="ct">Classe della roccia da considerare</param>
    ''' <returns>Indicazione d'uso per questo terreno</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseRoccia) As Geo.MCalIndicazione
        Return Geo.MCalIndicazione.Indicato
    End Function
    ''' <summary>
    ''' Indica se il metodo in un dato strato non consente il calcolo, e aggiunge
    ''' una descrizione nella relazione, se richiesta.
    ''' </summary>
    ''' <param name="dp">Progetto da analizzare</param>
    ''' <param name="ist">Indice dello strato da analizzare</param>
    ''' <param name="cdd">True se si vuole tenere conto degli elementi disattivati</param>
    ''' <param name="rl">Interfaccia d'inserimento, se non nullo produce la relazione</param>
    ''' <returns>Indicazione d'uso del metodo</returns>
    ''' <remarks></remarks>
    Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
        Dim tr As GeoTerreno
        Dim ris As Geo.MCalIndicazione

        GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)

        tr = dp.StTerreno(ist)
        If tr Is Nothing Then
            ' ist + 1 gives the layer number counted from 1.
            GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
            Return Geo.MCalIndicazione.NonIndicato
        End If

        ' The shared overloads below return Indicato for every class, so only a layer without
        ' terrain yields NonIndicato.
        ris = Indicato(dp.Palo.Tipo, tr.ClasseTerreno)
        GeoPalo.AggiungiTestoRelIdoneita(ris, rl)

        Return ris
    End Function
#End Region

#Region "Comuni"
    ''' <summary>
    ''' Imposta le caratteristiche del metodo in uno dato strato.
    ''' </summary>
    ''' <param name="dp">Strato da modificare</param>
    ''' <param name="ist">Strato da modificare</param>
    ''' <param name="liv">Livello scelto</param>
    ''' <remarks></remarks>
    Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    End Sub
    ''' <summary>
    ''' Restituisce una stringa contenente il nome del metodo di calcolo.
    ''' </summary>
    ''' <returns>Il nome</returns>
    ''' <remarks>Da solo può essere usato come intestazione</remarks>
    Public Overloads Shared Function Nome() As String
        Return "Disattivo"
    End Function
    ''' <summary>
    ''' Restituisce il nome del metodo di calcolo preceduto dai termini "metodo ",
    ''' se richiesto.
    ''' </summary>
    ''' <param name="ns">Indica se si vuole includere la stringa "metodo" nella descrizione</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Nome(ByVal ns As Boolean) As String
        If ns Then
            Return Nome()
        Else
            Return String.Format("Metodo ""{0}"".", Nome())
        End If
    End Function
    ''' <summary>
    ''' Restituisce una frase che descrive il metodo di calcolo.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Descrizione() As String
        Return "Resistenza trasversale laterale disattivata."
    End Function
    ''' <summary>
    ''' Descrizione del metodo di calcolo restituita come stringa.
    ''' </summary>
    ''' <param name="ino">Se vero inserisce anche il nome</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Descrizione(ByVal ino As Boolean) As String
        If ino Then
            Return Nome() + ". " + Descrizione()
        Else
            Return Descrizione()
        End If
    End Function
    ''' <summary>
    ''' Aggiunge alla relazione una frase che descrive il metodo di calcolo.
    ''' </summary>
    ''' <param name="rl">Interfaccia d'inserimento</param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)
        Dim ro As New RelEParagrafo(rl)
        ro.Inserisci("Resistenza trasversale laterale disattivata.")
    End Sub
    ''' <summary>
    ''' Controlla la coerenza dei dati del metodo e segnala gli eventuali errori.
    ''' </summary>
    ''' <param name="aee">Ascoltatore degli errori</param>
    ''' <returns>Numero degli errori riscontrati</returns>
    ''' <remarks></remarks>
    Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
        ' The method has no data of its own, so it always reports zero errors.
        Return 0
    End Function
#End Region

#Region "Interfaccia ICloneable"
    ''' <summary>
    ''' Crea una copia dell'oggetto corrente.
    ''' </summary>
    ''' <returns>La copia creata</returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As GeoPaloMetTr
        ' There are no fields to copy, so a new instance is a full copy.
        Return New GeoPaloMetTrDisattivo(Me)
    End Function
    ''' <summary>
    ''' Esegue la copia dell'oggetto corrente.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Esegue la copia di un oggetto esistente.
    ''' </summary>
    ''' <param name="m">Oggetto da copiare</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal m As GeoPaloMetTrDisattivo)
        MyBase.New(m)
    End Sub
#End Region

#Region "Interfaccia IIsUguale(Of GeoPaloMetTrDisattivo)"
    ''' <summary>
    ''' Confronta l'oggetto corrente con un'altra istanza dello stesso tipo
    ''' per verificare se hanno lo stesso valore.
    ''' </summary>
    ''' <param name="obj">L'oggetto da confrontare</param>
    ''' <returns>True se hanno lo stesso valore, False altrimenti</returns>
    ''' <remarks>Usato al posto dell'operatore == che mostra un comportamento indefinito
    ''' quando gli viene passato Nothing.</remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' The base check already rejects Nothing and other types; this override then requires this
        ' exact subclass.
        If Not MyBase.Equals(obj) Then
            Return False
        End If
        If obj Is Nothing Then
            Return False
        End If
        If Not (TypeOf obj Is GeoPaloMetTrDisattivo) Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Controlla se due oggetti hanno lo stesso valore.
    ''' </summary>
    ''' <param name="a">Un oggetto in questo tipo</param>
    ''' <param name="b">Un altro oggetto in questo tipo</param>
    ''' <returns>True se i due oggetti hanno lo stesso valore, False altrimenti</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Operator =(ByVal a As GeoPaloMetTrDisattivo, ByVal b As GeoPaloMetTrDisattivo) As Boolean
        If a Is Nothing Then
            Return b Is Nothing
        End If
        Return a.Equals(b)
    End Operator
    ''' <summary>
    ''' Controlla se due oggetti hanno valore diverso.
    ''' </summary>
    ''' <param name="a">Un oggetto in questo tipo</param>
    ''' <param name="b">Un altro oggetto in questo tipo</param>
    ''' <returns>True se i due oggetti hanno valore diverso, False altrimenti</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Operator <>(ByVal a As GeoPaloMetTrDisattivo, ByVal b As GeoPaloMetTrDisattivo) As Boolean
        Return Not (a = b)
    End Operator
#End Region

#Region "Interfaccia IXMLConvertibile"
    ''' <summary>
    ''' Converte l'oggetto in XML.
    ''' </summary>
    ''' <param name="wrt">Stream sul quale scrivere</param>
    ''' <param name="ns_uri">Namespace relativo alla versione del documento XML da cui legge</param>
    ''' <remarks></remarks>
    Public Overrides Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String)
        wrt.WriteStartElement("GeoPaloMetTrDisattivo", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        ' The base element is written nested inside this one, after the attribute. ConvertiDaXml
        ' expects the same layout.
        MyBase.ConvertiInXml(wrt, ns_uri)
        wrt.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Ripristina l'oggetto dal formato XML.
    ''' </summary>
    ''' <param name="rdr">Stream da cui leggere</param>
    ''' <param name="ns_uri">Namespace relativo alla versione del documento XML da cui legge</param>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
        If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetTrDisattivo" Then
            Throw New ErrXmlConvNomeElementoException("GeoPaloMetTrDisattivo", rdr.LocalName)
        End If
        If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then
            Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetTrDisattivo", "versione")
        End If
        If rdr.Value <> "1.0" Then
            Throw New ErrXmlConvVersioneException("GeoPaloMetTrDisattivo", rdr.Value)
        End If
        ' This returns from the attribute to the element, so Depth is the element's own depth and
        ' Read enters its children.
        rdr.MoveToElement()
        Dim irdr As Integer = rdr.Depth
        rdr.Read()
        ' Non-element nodes are skipped until the first child element, which is handed to the base
        ' reader. Only that first child is read; if there is none, the loop ends when the reader
        ' leaves this element.
        While rdr.Depth > irdr
            If rdr.NodeType = Xml.XmlNodeType.Element Then
                MyBase.ConvertiDaXml(rdr, ns_uri)
                XmlConv.XmlEsciDaElemento(rdr, irdr)
                Exit While
            Else
                rdr.Read()
            End If
        End While
    End Sub
    ''' <summary>
    ''' Restituisce il nome dell'elemento XML.
    ''' </summary>
    ''' <param name="ns_prefix">Prefisso del namespace</param>
    ''' <returns>Nome dell'elemento</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoPaloMetTrDisattivo"
        End If
        Return ns_prefix + ":" + "GeoPaloMetTrDisattivo"
    End Function
#End Region

End Class

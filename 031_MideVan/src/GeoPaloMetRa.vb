Option Explicit On
Option Strict On

Imports MideVan.UMisConvenzioni
Imports MideVan.XmlConv

''' <summary>
''' Classe base del metodo di calcolo portata allargamento anulare.
''' </summary>
''' <remarks>
''' </remarks>
<Serializable()> _
Public MustInherit Class GeoPaloMetRa
    Implements ICloneable, IErrAutoDiagnosi, IXmlConvertibile


    '**************************************************************************************************
    ' Interfaccia
    '**************************************************************************************************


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
    ''' <param name="m">metodo da copiare</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal m As GeoPaloMetRa)

    End Sub


    ''' <summary>
    ''' Calcola resistenza allargamento anulare di trazione.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="ida">indice serie di resistenze per le quali si effettua il calcolo</param>
    ''' <param name="iaat">indice dell'allargamento anulare trazione</param>
    ''' <param name="fsic">coefficienti di sicurezza</param>
    ''' <param name="orel">opzioni di relazione</param>
    ''' <param name="eer">gestione errori esteso</param>
    ''' <returns>True se ha successo, false altrimenti</returns>
    ''' <remarks>
    ''' </remarks>
    Protected MustOverride Function CalcolaRaat(ByVal dp As GeoDatiPalo, _
                                                ByVal ida As Integer, _
                                                ByVal iaat As Integer, _
                                                ByVal fsic As GeoPalo.OpzCalcolo, _
                                                ByVal orel As GeoPalo.OpzRelazione, _
                                                ByVal eer As IErrAscoltatoreEsteso) As Boolean

    ''' <summary>
    ''' Calcola resistenza allargamento anulare di trazione.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="iaat">indice dell'allargamento anulare trazione</param>
    ''' <param name="fsic">coefficienti di sicurezza</param>
    ''' <param name="orel">opzioni di relazione</param>
    ''' <param name="eer">gestione errori esteso</param>
    ''' <returns>True se ha successo, false altrimenti</returns>
    ''' <remarks>
    ''' </remarks>
    Public MustOverride Function CalcolaRaat(ByVal dp As GeoDatiPalo, _
                                             ByVal iaat As Integer, _
                                             ByVal fsic As GeoPalo.OpzCalcolo, _
                                             ByVal orel As GeoPalo.OpzRelazione, _
                                             ByVal eer As IErrAscoltatoreEsteso) As Boolean

    ''' <summary>
    ''' Imposta le impostazioni di default per il metodo di calcolo allargamento anulare.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="ist">indice strato</param>
    ''' <param name="liv">livello progettuale</param>
    ''' <remarks>
    ''' </remarks>
    Public MustOverride Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)

    ''' <summary>
    ''' Nome del metodo.
    ''' </summary>
    ''' <param name="ns">vero per il nome semplice, falso per quello completo</param>
    ''' <returns>nome o stringa vuota per errore</returns>
    ''' <remarks>
    ''' </remarks>
    Public MustOverride Function Nome(ByVal ns As Boolean) As String

    ''' <summary>
    ''' Nome e descrizione del metodo.
    ''' </summary>
    ''' <param name="ino">vero se inclusivo del nome, falso per la sola descrizione</param>
    ''' <returns>nome e/o descrizione o stringa vuota per errore</returns>
    ''' <remarks>
    ''' </remarks>
    Public MustOverride Function Descrizione(ByVal ino As Boolean) As String

    ''' <summary>
    ''' Controlla coerenza interna.
    ''' </summary>
    ''' <param name="aee">gestione errori esteso</param>
    ''' <returns>numero di errori rilevati, -1 per errore di chiamata o interno</returns>
    ''' <remarks>
    ''' </remarks>
    Public MustOverride Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla

    Public MustOverride Function Clone() As GeoPaloMetRa

#Region "Modo Protetto Per Classi Derivate"

    ''' <summary>
    ''' Calcola resistenza allargamento anulare di trazione.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="ida">indice serie di resistenze per le quali si effettua il calcolo</param>
    ''' <param name="iaat">indice dell'allargamento anulare trazione</param>
    ''' <param name="fsic">coefficienti di sicurezza</param>
    ''' <param name="orel">opzioni di relazione</param>
    ''' <returns>True se ha successo, false altrimenti</returns>
    ''' <remarks>
    ''' </remarks>
    Protected Function CalcolaRaat(ByVal dp As GeoDatiPalo, _
                                   ByVal ida As Integer, _
                                   ByVal iaat As Integer, _
                                   ByVal fsic As GeoPalo.OpzCalcolo, _
                                   ByVal orel As GeoPalo.OpzRelazione) As Boolean

        ' Messages go to Err.PattumieraErroriEsteso, so the caller sees only the Boolean
        ' result.
        Return CalcolaRaat(dp, ida, iaat, fsic, orel, Err.PattumieraErroriEsteso)

    End Function

    ''' <summary>
    ''' Calcola resistenza allargamento anulare di trazione.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="iaat">indice dell'allargamento anulare trazione</param>
    ''' <param name="fsic">coefficienti di sicurezza</param>
    ''' <param name="orel">opzioni di relazione</param>
    ''' <returns>True se ha successo, false altrimenti</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function CalcolaRaat(ByVal dp As GeoDatiPalo, _
                                ByVal iaat As Integer, _
                                ByVal fsic As GeoPalo.OpzCalcolo, _
                                ByVal orel As GeoPalo.OpzRelazione) As Boolean

        ' Same as above: errors are dropped and only success or failure comes back.
        Return CalcolaRaat(dp, iaat, fsic, orel, Err.PattumieraErroriEsteso)

    End Function

    ''' <summary>
    ''' Indica se il metodo è idoneo al calcolo della resistenza di allargamento anulare
    ''' di trazione a un dato strato.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="ist">indice strato</param>
    ''' <param name="cdd">vero per evitare indicazioni ridondanti</param>
    ''' <returns>indicazione</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function Indicato(ByVal dp As GeoDatiPalo, _
                             ByVal ist As Integer, _
                             ByVal cdd As Boolean) As Geo.MCalIndicazione

        ' No report sink is passed, so overrides must accept rl as Nothing.
        Return Indicato(dp, ist, cdd, Nothing)

    End Function

    ''' <summary>
    ''' Calcola la resistenza a rifollamento.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="ida">indice serie di resistenze per le quali si effettua il calcolo</param>
    ''' <param name="iaat">indice dell'allargamento anulare trazione</param>
    ''' <param name="fsic">coefficienti di sicurezza</param>
    ''' <returns>True se ha successo, false altrimenti</returns>
    ''' <remarks>
    ''' </remarks>
    Protected Function CalcolaSDaatMobil(ByVal dp As GeoDatiPalo, _
                                         ByVal ida As Integer, _
                                         ByVal iaat As Integer, _
                                         ByVal fsic As GeoPalo.OpzCalcolo) As Boolean

        ' Errors from the overridable version are discarded here.
        Return CalcolaSDaatMobil(dp, ida, iaat, fsic, Err.PattumieraErroriEsteso)

    End Function

#End Region

#Region "Modo Protetto Per Classi Derivate"

    ''' <summary>
    ''' Calcola resistenza allargamento anulare di trazione.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="ida">indice serie di resistenze per le quali si effettua il calcolo</param>
    ''' <param name="iaat">indice dell'allargamento anulare trazione</param>
    ''' <param name="fsic">coefficienti di sicurezza</param>
    ''' <param name="eer">gestione errori esteso</param>
    ''' <returns>True se ha successo, false altrimenti</returns>
    ''' <remarks>
    ''' </remarks>
    Protected Overridable Function CalcolaSDaatMobil(ByVal dp As GeoDatiPalo, _
                                                     ByVal ida As Integer, _
                                                     ByVal iaat As Integer, _
                                                     ByVal fsic As GeoPalo.OpzCalcolo, _
                                                     ByVal eer As IErrAscoltatoreEsteso) As Boolean

        ' Stays 0.0 when the layer at the enlargement elevation is missing, or its type or
        ' soil category matches no case below, so every curve then gets zero.
        Dim sd_mobil As Double = 0.0

        ' AndAlso keeps a negative RaatQc index from ever being used to index QcStrato.
        If dp.RaatQc(iaat) >= 0 AndAlso dp.QcStrato(dp.RaatQc(iaat)) IsNot Nothing Then
            With dp.QcStrato(dp.RaatQc(iaat))
                Select Case .Tipo
                    Case Geo.TipoTerreno.Terreno
                        ' Coarse-grained soils take the granular factor; fine-grained and
                        ' highly organic soils share the cohesive factor. Each factor is
                        ' looked up by pile type.
                        Select Case .ClasseTerreno.Categoria
                            Case GeoClasseTerreno.SUCategoria.TerraAGranaGrossa
                                sd_mobil = fsic.SDbMobilPali(dp.Palo.Tipo)
                            Case GeoClasseTerreno.SUCategoria.TerraAGranaFine, GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica
                                sd_mobil = fsic.SDbMobilCoe(dp.Palo.Tipo)
                        End Select
                    Case Geo.TipoTerreno.Roccia
                        sd_mobil = fsic.SDbMobilRoc(dp.Palo.Tipo)
                End Select
            End With
        End If

        Dim it As Integer

        ' All curves of the series get the same value. The mean slot at index CuNumero is
        ' filled later by CalcolaRaatDiretto2.
        For it = 0 To dp.Portate.RaatDati(iaat, ida).CuNumero - 1
            dp.Portate.RaatDati(iaat, ida).SDt(it) = sd_mobil
        Next it

        Return True

    End Function

#End Region


    '**************************************************************************************************
    ' Implementazione
    '**************************************************************************************************


    ''' <summary>
    ''' Indica se il metodo è idoneo al calcolo della resistenza di allargamento anulare
    ''' di trazione a un dato strato.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="ist">indice strato</param>
    ''' <param name="cdd">vero per evitare indicazioni ridondanti</param>
    ''' <param name="rl">relazione</param>
    ''' <returns>indicazione</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Function Indicato(ByVal dp As GeoDatiPalo, _
                                         ByVal ist As Integer, _
                                         ByVal cdd As Boolean, _
                                         ByVal rl As IRelInsElementi) As Geo.MCalIndicazione

        ' The base class never declares itself suitable; each concrete method overrides this.
        Return Geo.MCalIndicazione.NonIndicato

    End Function

    ''' <summary>
    ''' Controlla gli strati per l'impostazione dell'allargamento anulare
    ''' e del metodo di calcolo.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="ida">indice serie di resistenze per le quali si effettua il calcolo</param>
    ''' <param name="iaat">indice dell'allargamento anulare</param>
    ''' <param name="mnc">metodo numero di curve</param>
    ''' <param name="orel">opzioni di relazione</param>
    ''' <param name="eer">gestione errori esteso</param>
    ''' <returns>True se ha successo, false altrimenti</returns>
    ''' <remarks>
    ''' </remarks>
    Protected Function ControllaDatiPerRaat(ByVal dp As GeoDatiPalo, _
                                            ByVal ida As Integer, _
                                            ByVal iaat As Integer, _
                                            ByVal mnc As Integer, _
                                            ByVal orel As GeoPalo.OpzRelazione, _
                                            ByVal eer As IErrAscoltatoreEsteso) As Boolean

        ' Si deve essere con il terreno
        If dp.RaatQc(iaat) < 0 OrElse dp.QcStrato(dp.RaatQc(iaat)) Is Nothing Then
            ' The layer at the enlargement elevation must exist and be defined before anything
            ' else is read.
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), _
                                       "terreno non presente alla quota dell'allargamento anulare", _
                                       orel, eer)
            Return False
        End If

        ' Si deve essere con il terreno anche in corrispondenza della zona di influenza
        ' dell'allargamento monte; è a partire da questo strato che si immorsa nell'allargamento
        ' anulare fino a quello alla sua quota
        If dp.RaatQcDistQt(iaat) < 0 Then
            ' A negative index means the influence zone above the enlargement does not start
            ' inside defined ground.
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), _
                                       "terreno non presente nella zona di influenza dell'allargamento anulare", _
                                       orel, eer)
            Return False
        End If

        Dim i As Integer

        ' Both ends are included. Every layer from the start of the influence zone down to the
        ' layer at the elevation must be defined, because resistance builds up across all of
        ' them.
        For i = dp.RaatQcDistQt(iaat) To dp.RaatQc(iaat)
            If dp.QcStrato(i) Is Nothing Then
                GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), _
                                           "terreno non presente nella zona di influenza dell'allargamento anulare", _
                                           orel, eer)
                Return False
            End If
        Next i

        With dp.QcStrato(dp.RaatQc(iaat))

            ' Numero di valori necessari
            Dim nn_ps As Integer = 0

            ' mnc selects the input the curve count comes from: 0 gives one curve, 1 the
            ' smaller of the cohesion and friction counts, 2 the Su values, 3 and 4 the pile's
            ' SPT or CPT tests, 5 the Qu values. Any other mnc leaves nn_ps at 0, which the
            ' next check rejects.
            Select Case mnc
                Case 0
                    nn_ps = 1
                Case 1
                    nn_ps = Math.Min(.CoeNumero, .FiNumero)
                Case 2
                    nn_ps = .SuNumero
                Case 3
                    nn_ps = dp.ProvaSPTNumero
                Case 4
                    nn_ps = dp.ProvaCPTNumero
                Case 5
                    nn_ps = .QuNumero
            End Select

            ' The series must already hold exactly one curve per input value. For example, two
            ' SPT tests require CuNumero = 2.
            If nn_ps <= 0 OrElse dp.Portate.RaatDati(iaat, ida).CuNumero <> nn_ps Then
                GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), _
                                           "numero di curve di calcolo errato", _
                                           orel, eer)
                Return False
            End If

        End With

        Return True

    End Function

    ''' <summary>
    ''' Inizio del calcolo della resistenza di un allargamento anulare a trazione.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="iaat">indice dell'allargamento anulare trazione</param>
    ''' <param name="mc">metodo di calcolo</param>
    ''' <param name="mnc">metodo numero di curve</param>
    ''' <param name="fsic">coefficienti di sicurezza</param>
    ''' <param name="orel">opzioni di relazione</param>
    ''' <param name="eer">gestione errori esteso</param>
    ''' <returns>indice della serie di resistenze aggiunta, -1 per errore</returns>
    ''' <remarks>
    ''' </remarks>
    Protected Function CalcolaRaatDiretto1(ByVal dp As GeoDatiPalo, _
                                           ByVal iaat As Integer, _
                                           ByVal mc As Geo.MCalPaloRa, _
                                           ByVal mnc As Integer, _
                                           ByVal fsic As GeoPalo.OpzCalcolo, _
                                           ByVal orel As GeoPalo.OpzRelazione, _
                                           ByVal eer As IErrAscoltatoreEsteso) As Integer


        ' Relazione
        If orel IsNot Nothing Then
            ' Opens the report section for this enlargement before any check can fail, so
            ' failure messages follow the method name.
            Dim r_pm As New RelEParagrafo(orel.Relazione)
            r_pm.Inserisci("Metodo ")
            GeoPalo.AggiungiTestoMetodo(Me.Nome(True), r_pm, True)
            r_pm.Inserisci(" per il calcolo della portata di un allargamento anulare in trazione.")
        End If

        ' Si deve essere immorsati in uno strato di terreno per avere resistenza
        Dim ia_alto As Integer
        Dim ia_basso As Integer
        Dim ia_qt As Integer

        ' When the enlargement is not embedded in soil, the method returns -1 before
        ' RaatAggiungi runs, so no series is added.
        If Not dp.StIndiciPaloAlAnt(iaat, ia_alto, ia_basso, ia_qt) Then
            If orel IsNot Nothing Then
                Dim r_pm As New RelEParagrafo(orel.Relazione)
                r_pm.Inserisci("L'allargamento anulare non è immorsato in uno strato di terreno.")
            End If
            Return -1
        End If

        ' La zona di influenza delimita l'inizio dello strato da considerare

        ' Se tutto è ok indice del primo strato
        Dim ia_alto_min As Integer = dp.RaatQcDistQt(iaat)
        ' Se tutto è ok indice del secondo strato
        Dim ia_alto_max As Integer = dp.RaatQc(iaat)

        ' Requires 0 <= influence-zone start <= elevation layer. The per-layer loops below
        ' rely on this range.
        If ia_alto_min < 0 OrElse ia_alto_max < 0 OrElse ia_alto_min > ia_alto_max Then
            If orel IsNot Nothing Then
                Dim r_pm As New RelEParagrafo(orel.Relazione)
                r_pm.Inserisci("La zona di influenza di un allargamento anulare non è definita correttamente.")
            End If
            Return -1
        End If

        ' The reference layer comes from StIndiciPaloAlAnt's ia_qt, not from RaatQc. The
        ' counts of the zone layers are compared against this layer.
        Dim sot0 As GeoTerreno = dp.QcStrato(ia_qt)

        If sot0 Is Nothing Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), _
                                       "terreno non presente alla quota dell'allargamento anulare", _
                                       orel, eer)
            Return -1
        End If

        ' Numero di valori necessari
        Dim nn_ps As Integer = 0

        ' Each case sets how many curves the new series gets, and rejects inputs where the
        ' reference layer has no values. Any other mnc leaves nn_ps at 0 and skips these
        ' checks.
        Select Case mnc
            Case 0
                nn_ps = 1
            Case 1
                ' NOTA: 
                ' Con nn_ps = Math.Min(sot0.CoeNumero, sot0.FiNumero) è possibile, ma non è coerente con il metodo usato
                ' in precedenza, che usa tutti i valori presenti indipendentemente dal fatto che abbiano la stessa pressione
                ' efficace.
                nn_ps = sot0.Terrn.Count
                If nn_ps <= 0 Then
                    If orel IsNot Nothing Then
                        Dim r_pm As New RelEParagrafo(orel.Relazione)
                        r_pm.Inserisci("Non sono definite coppie di valori coesione efficace-angolo di resistenza al taglio, necessarie per il calcolo.")
                    End If
                    Return -1
                End If
                Dim i As Integer
                ' Every layer in the influence zone needs at least as many cohesion-friction
                ' pairs as the reference layer. Extra pairs are allowed; fewer fail with a
                ' message that depends on whether the count is zero.
                For i = ia_alto_min To ia_alto_max
                    Dim nn As Integer = dp.QcStrato(i).Terrn.Count
                    If nn < nn_ps Then
                        If orel IsNot Nothing Then
                            Dim r_pm As New RelEParagrafo(orel.Relazione)
                            If nn <= 0 Then
                                r_pm.Inserisci("Non sono definite coppie di valori coesione efficace-angolo di resistenza al taglio, necessarie per il calcolo.")
                            Else
                                r_pm.Inserisci("Il numero di coppie di valori coesione efficace-angolo di resistenza al taglio definite non corrisponde con quello necessario per il calcolo.")
                            End If
                        End If
                        Return -1
                    End If
                Next i
            Case 2
                nn_ps = sot0.SuNumero
                If nn_ps <= 0 Then
                    If orel IsNot Nothing Then
                        Dim r_pm As New RelEParagrafo(orel.Relazione)
                        r_pm.Inserisci("Non sono definiti valori di resistenza al taglio non drenata, necessari per il calcolo.")
                    End If
                    Return -1
                End If
                Dim i As Integer
                ' Same rule for undrained shear strength: each zone layer needs at least nn_ps
                ' values.
                For i = ia_alto_min To ia_alto_max
                    Dim nn As Integer = dp.QcStrato(i).SuNumero
                    If nn < nn_ps Then
                        If orel IsNot Nothing Then
                            Dim r_pm As New RelEParagrafo(orel.Relazione)
                            If nn <= 0 Then
                                r_pm.Inserisci("Non sono definiti valori di resistenza al taglio non drenata, necessari per il calcolo.")
                            Else
                                r_pm.Inserisci("Il numero di valori di resistenza al taglio non drenata definiti non corrisponde con quello necessario per il calcolo.")
                            End If
                        End If
                        Return -1
                    End If
                Next i
            ' Tests belong to the pile, not to a layer, so there is no per-layer loop.
            Case 3
                ' Le prove sono raggruppate per palo
                nn_ps = dp.ProvaSPTNumero
                If nn_ps <= 0 Then
                    If orel IsNot Nothing Then
                        Dim r_pm As New RelEParagrafo(orel.Relazione)
                        r_pm.Inserisci("Non sono definite prove SPT, necessarie per il calcolo.")
                    End If
                    Return -1
                End If
            Case 4
                ' Le prove sono raggruppate per palo
                nn_ps = dp.ProvaCPTNumero
                If nn_ps <= 0 Then
                    If orel IsNot Nothing Then
                        Dim r_pm As New RelEParagrafo(orel.Relazione)
                        r_pm.Inserisci("Non sono definite prove CPT, necessarie per il calcolo.")
                    End If
                    Return -1
                End If
            Case 5
                nn_ps = sot0.QuNumero
                If nn_ps <= 0 Then
                    If orel IsNot Nothing Then
                        Dim r_pm As New RelEParagrafo(orel.Relazione)
                        r_pm.Inserisci("Non sono definiti valori di resistenza a compressione monoassiale, necessari per il calcolo.")
                    End If
                    Return -1
                End If
                Dim i As Integer
                ' Same rule for uniaxial compressive strength values across the zone.
                For i = ia_alto_min To ia_alto_max
                    Dim nn As Integer = dp.QcStrato(i).QuNumero
                    If nn < nn_ps Then
                        If orel IsNot Nothing Then
                            Dim r_pm As New RelEParagrafo(orel.Relazione)
                            If nn <= 0 Then
                                r_pm.Inserisci("Non sono definiti valori di resistenza a compressione monoassiale, necessari per il calcolo.")
                            Else
                                r_pm.Inserisci("Il numero di valori di resistenza a compressione monoassiale definiti non corrisponde con quello necessario per il calcolo.")
                            End If
                        End If
                        Return -1
                    End If
                Next i
        End Select

        ' nx is 1 only when there is more than one curve. Averaging in CalcolaRaatDiretto2
        ' writes the mean at index CuNumero.
        Dim nx As Integer = 0
        If nn_ps > 1 Then
            nx = 1
        End If

        ' Crea il valore di resistenza
        Dim idp As Integer = dp.Portate.RaatAggiungi(iaat, mc, nn_ps, nx, False)

        ' A negative idp is still returned; the caller treats it as failure.
        If idp >= 0 Then
            dp.Portate.RaatDati(iaat, idp).AzzeraPortate()
        End If

        ' Testata paragrafo
        If orel IsNot Nothing Then
            Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
            Dim r_pm As New RelEParagrafo(orel.Relazione)
            r_pm.Inserisci("Lo strato in cui si immorsa l'allargamento anulare si estende da quota ")
            ' The report gives the embedding layer's top and bottom from ia_alto and ia_basso,
            ' then the enlargement elevation from ia_qt.
            r_pm.Inserisci(dp.QcZ(ia_alto).Coordinata, Tipologia.UnLinearePiccola, orel.UMConvenzioni, ot)
            r_pm.Inserisci(" a quota ")
            r_pm.Inserisci(dp.QcZ(ia_basso).Coordinata, Tipologia.UnLinearePiccola, orel.UMConvenzioni, ot)
            r_pm.Inserisci(". Segue il calcolo alla quota dell'allargamento anulare, ")
            r_pm.Inserisci(dp.QcZ(ia_qt).Coordinata, Tipologia.UnLinearePiccola, orel.UMConvenzioni, ot)
            r_pm.Inserisci(".")
        End If

        Return idp

    End Function

    ''' <summary>
    ''' Inizio del calcolo della approssimato della resistenza di un allargamento
    ''' anulare a trazione.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="iaat">indice dell'allargamento anulare trazione</param>
    ''' <param name="ida">indice serie di resistenze per le quali si effettua il calcolo</param>
    ''' <param name="fsic">coefficienti di sicurezza</param>
    ''' <param name="orel">opzioni di relazione</param>
    ''' <param name="eer">gestione errori esteso</param>
    ''' <returns>True se ha successo, false altrimenti</returns>
    ''' <remarks>
    ''' </remarks>
    Protected Function CalcolaRaatDiretto2(ByVal dp As GeoDatiPalo, _
                                           ByVal iaat As Integer, _
                                           ByVal ida As Integer, _
                                           ByVal fsic As GeoPalo.OpzCalcolo, _
                                           ByVal orel As GeoPalo.OpzRelazione, _
                                           ByVal eer As IErrAscoltatoreEsteso) As Boolean


        ' Errors from the concrete calculation and the mobilisation step go to eer.
        If Not CalcolaRaat(dp, ida, iaat, fsic, orel, eer) Then
            Return False
        End If

        ' Runs after CalcolaRaat, so the curves it covers are the ones just computed.
        If Not CalcolaSDaatMobil(dp, ida, iaat, fsic, eer) Then
            Return False
        End If

        ' Indice del valore medio
        Dim ipm As Integer

        ' The mean is taken only when CdNumero > 0. CalcolaRaatDiretto3 rejects series with
        ' more than one curve and no mean.
        If dp.Portate.RaatDati(iaat, ida).CuNumero > 0 AndAlso dp.Portate.RaatDati(iaat, ida).CdNumero > 0 Then

            ' The mean goes in the slot just past the last curve. For example, Cu = 100, 120,
            ' 140 gives Cu(3) = 120.
            ipm = dp.Portate.RaatDati(iaat, ida).CuNumero

            ' Azzera il risultato
            dp.Portate.RaatDati(iaat, ida).Cu(ipm) = 0.0

            ' Somme
            Dim i As Integer
            For i = 0 To dp.Portate.RaatDati(iaat, ida).CuNumero - 1
                dp.Portate.RaatDati(iaat, ida).Cu(ipm) += dp.Portate.RaatDati(iaat, ida).Cu(i)
            Next i
            ' Divisione
            dp.Portate.RaatDati(iaat, ida).Cu(ipm) /= dp.Portate.RaatDati(iaat, ida).CuNumero

            ' Somme
            dp.Portate.RaatDati(iaat, ida).SDt(ipm) = 0.0
            ' SDt is averaged over the same CuNumero curves as Cu, into the same index ipm.
            Dim ip As Integer
            For ip = 0 To dp.Portate.RaatDati(iaat, ida).CuNumero - 1
                dp.Portate.RaatDati(iaat, ida).SDt(ipm) += dp.Portate.RaatDati(iaat, ida).SDt(ip)
            Next ip
            ' Divisione
            dp.Portate.RaatDati(iaat, ida).SDt(ipm) /= dp.Portate.RaatDati(iaat, ida).CuNumero

        End If

        Dim a_net As Double = dp.RaatAb(iaat)


        ' Testata
        If orel IsNot Nothing Then
            Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
            Dim rp As New RelEParagrafo(orel.Relazione)
            rp.Inserisci("L'area netta dell'allargamento anulare vale ")
            rp.Inserisci(a_net, Tipologia.Area, orel.UMConvenzioni, ot)
            rp.Inserisci(".")
        End If


        Return True

    End Function

    ''' <summary>
    ''' Conclude il calcolo della resistenza di un allargamento anulare a trazione.
    ''' </summary>
    ''' <param name="dp">dati palo</param>
    ''' <param name="iaat">indice dell'allargamento anulare trazione</param>
    ''' <param name="ida">indice serie di resistenze per le quali si effettua il calcolo</param>
    ''' <param name="fsic">coefficienti di sicurezza</param>
    ''' <param name="orel">opzioni di relazione</param>
    ''' <param name="eer">gestione errori esteso</param>
    ''' <returns>True se ha successo, false altrimenti</returns>
    ''' <remarks>
    ''' </remarks>
    Protected Function CalcolaRaatDiretto3(ByVal dp As GeoDatiPalo, _
                                           ByVal iaat As Integer, _
                                           ByVal ida As Integer, _
                                           ByVal fsic As GeoPalo.OpzCalcolo, _
                                           ByVal orel As GeoPalo.OpzRelazione, _
                                           ByVal eer As IErrAscoltatoreEsteso) As Boolean

        ' Inizializzazione coefficiente della serie rispetto al modello
        dp.Portate.RaatDati(iaat, ida).IndiceCuT = -1
        ' Reset before the early returns, so a failed run leaves IndiceCuT = -1 and both
        ' coefficients at 1.0 rather than values from a previous run.
        dp.Portate.RaatDati(iaat, ida).CoeffCuTProve = 1.0
        dp.Portate.RaatDati(iaat, ida).CoeffCuTAncoraggio = 1.0

        ' CuNumero = 0 means CalcolaRaat never filled the series.
        If dp.Portate.RaatDati(iaat, ida).CuNumero <= 0 Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), _
                                       "Non è stato eseguito il calcolo", _
                                       orel, eer)
            Return False
        End If

        ' More than one curve needs the mean slot, because CercaIndiceRaat may pick the mean.
        If dp.Portate.RaatDati(iaat, ida).CuNumero > 1 AndAlso dp.Portate.RaatDati(iaat, ida).CdNumero <= 0 Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), _
                                       "Non sono stati calcolati i valori medi", _
                                       orel, eer)
            Return False
        End If

        ' Ricerca del coefficiente per la resistenza delle prove
        Dim csi_min As Double
        Dim csi_med As Double
        Dim ipr As Integer
        Dim csi_i As Double

        ' With test factors off, both xi are 1.0. CercaIndiceRaat still runs, so IndiceCuT is
        ' always set from it.
        If fsic.UsaFsProveAncoraggio Then

            ' Test factors are required here; with no table the run fails instead of using
            ' 1.0.
            If fsic.FsProveAncoraggio.NumeroCoppie <= 0 Then
                GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), _
                                           "Coefficienti di sicurezza non definiti", _
                                           orel, eer)
                Return False
            End If

            ' With one curve CalcolaCsi receives 1.
            If dp.Portate.RaatDati(iaat, ida).CuNumero = 1 Then
                ' Caso particolare: disattivato
                fsic.FsProveAncoraggio.CalcolaCsi(1, csi_min, csi_med)
            Else
                fsic.FsProveAncoraggio.CalcolaCsi(dp.Portate.RaatDati(iaat, ida).CuNumero, csi_min, csi_med)
            End If

            GeoPalo.CercaIndiceRaat(dp, iaat, ida, csi_min, csi_med, ipr, csi_i)
            dp.Portate.RaatDati(iaat, ida).IndiceCuT = ipr
            dp.Portate.RaatDati(iaat, ida).CoeffCuTProve = csi_i

        Else

            csi_min = 1.0
            csi_med = 1.0
            GeoPalo.CercaIndiceRaat(dp, iaat, ida, csi_min, csi_med, ipr, csi_i)
            dp.Portate.RaatDati(iaat, ida).IndiceCuT = ipr
            dp.Portate.RaatDati(iaat, ida).CoeffCuTProve = csi_i

        End If

        ' CoeffCuTAncoraggio keeps 1.0 unless the anchor factor is enabled.
        If fsic.UsaFsAncoraggio Then

            dp.Portate.RaatDati(iaat, ida).CoeffCuTAncoraggio = fsic.FsAncoraggio.GammaRap

        End If

        ' Relazione
        If orel IsNot Nothing Then
            Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
            Dim r_p As New RelEParagrafo(orel.Relazione)
            If fsic.UsaFsProveAncoraggio Then
                If dp.Portate.RaatDati(iaat, ida).CuNumero = 1 Then
                    r_p.Inserisci("La resistenza dell'allargamento anulare calcolata vale ")
                    r_p.Inserisci(dp.Portate.RaatDati(iaat, ida).Cu(0), Tipologia.Pressione, orel.UMConvenzioni, ot)
                    ' With one curve, xi is printed only when both values differ from 1.0, and
                    ' then only the larger one.
                    If csi_min <> 1.0 AndAlso csi_med <> 1.0 Then
                        r_p.Inserisci(". Si applica ")
                        r_p.Inserisci("x", RelStileTes.RelCarTipo.Greco)
                        If csi_min > csi_med Then
                            r_p.Inserisci("min", RelStileTes.RelPosTesto.Pedice)
                            r_p.Inserisci(String.Format("={0:N2}", csi_min))
                        Else
                            r_p.Inserisci("med", RelStileTes.RelPosTesto.Pedice)
                            r_p.Inserisci(String.Format("={0:N2}", csi_med))
                        End If
                    End If
                Else
                    r_p.Inserisci("Le resistenze calcolate sono ")
                    Dim j As Integer
                    For j = 0 To dp.Portate.RaatDati(iaat, ida).CuNumero - 1
                        If j > 0 Then
                            r_p.Inserisci(", ")
                        End If
                        ' The values are printed without ot itself, using only
                        ' ot.OpzioniNumero.
                        r_p.Inserisci(dp.Portate.RaatDati(iaat, ida).Cu(j), Tipologia.Pressione, orel.UMConvenzioni, ot.OpzioniNumero)
                    Next j
                    ' Lists csi_min and csi_med because, with more than one curve,
                    ' CercaIndiceRaat receives both.
                    r_p.Inserisci(". Si sceglie il valore minore tra la resistenza minima e la resistenza media, applicando ")
                    r_p.Inserisci("x", RelStileTes.RelCarTipo.Greco)
                    r_p.Inserisci("min", RelStileTes.RelPosTesto.Pedice)
                    r_p.Inserisci(String.Format("={0:N2}", csi_min))
                    r_p.Inserisci(" e ")
                    r_p.Inserisci("x", RelStileTes.RelCarTipo.Greco)
                    r_p.Inserisci("med", RelStileTes.RelPosTesto.Pedice)
                    r_p.Inserisci(String.Format("={0:N2}", csi_med))
                End If
            End If
            If fsic.UsaFsAncoraggio Then
                r_p.Inserisci(". Si applica ")
                r_p.Inserisci("g", RelStileTes.RelCarTipo.Greco)
                r_p.Inserisci("b", RelStileTes.RelPosTesto.Pedice)
                r_p.Inserisci(String.Format("={0:N2}", fsic.FsAncoraggio.GammaRap))
                r_p.Inserisci(". ")
            End If
            r_p.Inserisci("Resistenza di calcolo: ")
            ' The design resistance is Rat divided by CoeffCuT. Both are read after IndiceCuT
            ' and the coefficients above are stored.
            Dim pr_rd As Double = dp.Portate.RaatDati(iaat, ida).Rat / dp.Portate.RaatDati(iaat, ida).CoeffCuT
            Dim pr_dt As Double = dp.Portate.RaatDati(iaat, ida).SDt
            GeoPalo.AggiungiTestoRa(pr_rd, pr_dt, orel.UMConvenzioni, r_p, False, True)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Uses an ErrAscoltaEccezione built with (Nothing, False) as the listener.
    ''' </summary>
    Public Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla

        Dim oee As New ErrAscoltaEccezione(Nothing, False)

        Return Controlla(oee)

    End Function

    ''' <summary>
    ''' ICloneable returns the same typed copy as Clone, so both paths give the concrete
    ''' subclass.
    ''' </summary>
    Private Function Clone_ICloneable() As Object Implements System.ICloneable.Clone

        Return Clone()

    End Function

    ''' <summary>
    ''' The base holds no fields, so any two GeoPaloMetRa instances are equal at this level;
    ''' subclasses add their own type check.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

        If obj Is Nothing Then
            Return False
        End If

        If Not TypeOf obj Is GeoPaloMetRa Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' A Nothing left operand equals only a Nothing right operand.
    ''' </summary>
    Public Overloads Shared Operator =(ByVal a As GeoPaloMetRa, ByVal b As GeoPaloMetRa) As Boolean

        If a Is Nothing Then
            Return b Is Nothing
        End If

        Return a.Equals(b)

    End Operator

    Public Overloads Shared Operator <>(ByVal a As GeoPaloMetRa, ByVal b As GeoPaloMetRa) As Boolean

        Return Not a = b

    End Operator

    Public Overloads Overridable Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements MideVan.IXmlConvertibile.ConvertiInXml

        ' The base part is an empty element carrying only its version. Subclasses write it
        ' nested inside their own element.
        wrt.WriteStartElement("GeoPaloMetRa", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")

        wrt.WriteEndElement()

    End Sub


    Public Overloads Overridable Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements MideVan.IXmlConvertibile.ConvertiDaXml

        If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetRa" Then
            Throw New ErrXmlConvNomeElementoException("GeoPaloMetRa", rdr.LocalName)
        End If

        ' versione must be the first attribute; any other attribute in first position throws.
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then
            Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetRa", "versione")
        End If

        ' Only version "1.0" is accepted.
        If rdr.Value <> "1.0" Then
            Throw New ErrXmlConvVersioneException("GeoPaloMetRa", rdr.Value)
        End If

        ' The element carries nothing else to read.
        rdr.Skip()

    End Sub


    ''' <summary>
    ''' Nome elemento XML
    ''' </summary>
    ''' <param name="ns_prefix">namespace</param>
    ''' <returns>stringa nome elemento</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String

        ' An empty or Nothing prefix gives the unqualified name.
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoPaloMetRa"
        Else
            Return ns_prefix & ":GeoPaloMetRa"
        End If

    End Function


End Class

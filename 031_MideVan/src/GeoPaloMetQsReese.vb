' Computes unit side friction along a pile with the Reese SPT correlation and writes the matching
' report text. GeoPaloMetQsReese plugs into the GeoPaloMetQs framework. The instance Indicato
' decides whether the method applies to a stratum. CalcolaQs drives the shared three-step
' summation, which in turn calls CalcolaFs for each test point to fill the compression and tension
' friction arrays in dp.Portate.QsDati. The shared members (Nome, Descrizione, Indicato tables,
' CalcolaAttr) hold the method's fixed rules, so they can be used without an instance. The class
' holds no state of its own, so cloning, equality and XML only wrap the base class data.
Imports [IS].MideVanBase
Imports [IS].MideVanExtra

''' <summary>
''' Metodo di Reese (1976).
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQsReese
    Inherits GeoPaloMetQs

    ' Membri condivisi
    ' ################

    Public Overloads Shared Function Nome() As String
        ' Bare method name; Nome(Boolean) and Descrizione(Boolean) build their longer texts around
        ' it.
        Return "Reese"
    End Function

    Public Overloads Shared Function Descrizione() As String
        Return "Correlazione empirica con i risultati di prova SPT suggerita da Reese (1976). Questo " & _
            "metodo e' applicabile a terreni non coesivi, solo per pali trivellati di grande diametro " & _
            "eseguiti in condizioni di controllo molto attento da un'impresa di riconosciuta perizia."
    End Function

    ''' <summary>
    ''' Writes the explanatory sentences into one paragraph, then appends the formula as a separate
    ''' paragraph through RelFormula.
    ''' </summary>
    Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)
        Dim rp As New RelEParagrafo(rl)

        rp.Inserisci("La capacità portante può essere valutata in base ai risultati di prove " & _
                     "penetrometrice dinamiche. La correlazione proposta da Reese (1976), valida per pali " & _
                     "trivellati di grosso diametro, realizzati in condizioni di controllo molto attento da " & _
                     "un'impresa di riconosciuta perizia, e' espressa dalla seguente correlazione.")
        rp.Inserisci(" Questo metodo e' applicabile a terreni non coesivi, solo per pali trivellati di " & _
                     "grande diametro.")

        RelFormula(rl)
    End Sub

    Private Shared Sub RelFormula(ByVal rl As IRelInsElementi)
        ' The formula is assembled from separate text runs so that each subscript can get its own
        ' style; rt is re-created before every piece because the style belongs to the object. The
        ' paragraph has no container until rl.Aggiungi attaches it at the end.
        Dim rp As New RelEParagrafo()
        Dim rt As New RelTesto()

        rt.Stringa = "f"
        rp.Inserisci(rt)

        rt = New RelTesto()
        rt.Stringa = "s,lim"
        rt.StileCrea()
        rt.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        rp.Inserisci(rt)

        rt = New RelTesto()
        rt.Stringa = " = "
        rp.Inserisci(rt)

        rt = New RelTesto()
        rt.Stringa = "0.0026 N"
        rp.Inserisci(rt)

        rt = New RelTesto()
        rt.Stringa = "SPT"
        rt.StileCrea()
        rt.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        rp.Inserisci(rt)

        rt = New RelTesto()
        rt.Stringa = " [MPa], N<50"
        rp.Inserisci(rt)

        rl.Aggiungi(rp)
    End Sub

    ''' <summary>
    ''' Suitability depends only on soil category and execution mode. For coarse-grained soil, bored
    ''' and continuous-flight-auger piles are Indicato, while driven, screwed piles and micropiles
    ''' are not. Any other category, or a mode not listed, falls through to NonIndicato.
    ''' </summary>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseTerreno) As Geo.MCalIndicazione
        If ct.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
            Select Case ms
                Case Geo.ModEsecPalo.Infisso, Geo.ModEsecPalo.Avvitato
                    Return Geo.MCalIndicazione.NonIndicato

                Case Geo.ModEsecPalo.Trivellato, Geo.ModEsecPalo.ElicaContinua
                    Return Geo.MCalIndicazione.Indicato

                Case Geo.ModEsecPalo.Micropalo
                    Return Geo.MCalIndicazione.NonIndicato
            End Select
        End If

        Return Geo.MCalIndicazione.NonIndicato
    End Function

    ''' <summary>
    ''' Rock classes are never suitable for this method, whatever the execution mode.
    ''' </summary>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseRoccia) As Geo.MCalIndicazione
        Return Geo.MCalIndicazione.NonIndicato
    End Function

    ''' <summary>
    ''' Linear in the SPT count below 50 and constant from 50 on. The branches meet at 50, since
    ''' 0.026 × 50 = 1.3, so the curve has no jump: N = 20 gives 0.52, N = 60 gives 1.3.
    ''' </summary>
    Public Shared Function CalcolaAttr(ByVal nspt As Double) As Double
        If nspt < 50 Then
            Return 0.026 * nspt
        Else
            Return 1.3
        End If
    End Function

    ' Costruttore
    ' ###########

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Copy constructor used by Clone; the class has no fields of its own to copy.
    ''' </summary>
    Public Sub New(ByVal m As GeoPaloMetQsReese)
        MyBase.New(m)
    End Sub


    ' Calcolo
    ' #######

    ''' <summary>
    ''' Effettua i calcoli
    ''' </summary>
    ''' <param name="dp">Dati del palo</param>
    ''' <param name="ida">Indice palo</param>
    ''' <param name="iqc">Indice prova CPT</param>
    ''' <param name="fsic">Opzioni di calcolo</param>
    ''' <param name="rel">Eventuale oggetto per relazionare il calcolo, se Nothing la relazione non viene generata.</param>
    ''' <param name="eer">Scritore dove registrare gli errori</param>
    ''' <returns>Vero se non ci sono errori</returns>
    Protected Overrides Function CalcolaFs( _
                                ByVal dp As GeoDatiPalo, _
                                ByVal ida As Integer, _
                                ByVal iqc As Integer, _
                                ByVal fsic As GeoPalo.OpzCalcolo, _
                                ByVal rel As GeoPalo.OpzRelazione, _
                                ByVal eer As IErrAscoltatoreEsteso) As Boolean

        Dim cf As Double
        Dim ci As Integer

        ' Inizializza
        ' ===========

        If (dp.QcStratoInd(iqc) >= 0) Then
            For ci = 0 To (dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)

                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(ci, iqc) = 0
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(ci, iqc) = 0

            Next ci
        End If

        ' Controlla che i dati siano completi
        ' ===================================

        If (ControllaDatiPerQs(dp, ida, iqc, 3, rel, eer) = False) Then
            Return False
        End If

        ' Controlla per liquefazione
        ' ==========================

        If (dp.QcLiqOk(iqc) = False) Then
            If (rel IsNot Nothing) Then
                Dim rp As New RelEParagrafo(rel.Relazione)
                rp.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
            End If
            Return True
        End If

        ' Calcola Fs e Ft
        ' ===============

        Dim alf As Integer
        Dim ffs As Double
        Dim ffl As Double

        ' One value per reading. Compression friction comes from that reading's SPT count, and
        ' tension friction is the same value scaled by the tension coefficient in fsic. For
        ' example, N = 30 and a coefficient of 0.7 give 0.78 and 0.546.
        For alf = 0 To (dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)

            cf = dp.QcNSpt(alf, iqc)

            ' Calcola
            ffs = CalcolaAttr(cf)
            ffl = ffs * fsic.QsCoeffTraz

            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(alf, iqc) = ffs
            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(alf, iqc) = ffl

        Next alf

        ' Genera il testo per la relazione
        ' ================================

        ' Relaziono
        ' =========

        If (rel IsNot Nothing) Then

            Dim opt As UMis.OpzTesto
            Dim rp As RelEParagrafo

            ' Preliminari
            ' ===========

            opt = UMis.OpzTesto.Predefinito

            rp = New RelEParagrafo(rel.Relazione)

            ' A single reading is reported as one sentence. Several readings are listed with their
            ' count, separated by commas, with the unit written once at the end.
            If (dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1) Then

                rp.Inserisci(String.Format("Alla quota di interesse si ha un Nspt di {0:N1} [colpi/piede]. ", _
                                           dp.QcNSpt(0, iqc)))

            Else

                ' Riporta i nSPT
                ' ==============

                rp.Inserisci("Alla quota di interesse si riscontrano i seguenti valori di Nspt")
                rp.Inserisci(String.Format(" ({0} prove): ", dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero))

                For ci = 0 To (dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)

                    If (ci > 0) Then
                        rp.Inserisci(", ")
                    End If
                    rp.Inserisci(String.Format("{0:N1}", dp.QcNSpt(ci, iqc)))

                Next ci

                rp.Inserisci(" [colpi/piede]. ")

            End If

            ' Riporta gli attriti calcolati
            ' ============================

            rp.Inserisci("L'attrito palo-terreno è valutato moltiplicando questo valore per un " & _
                         "opportuno coefficiente, a cui viene applicato un limite superiore. ")

            If (dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1) Then

                rp.Inserisci("L'attrito laterale calcolato è ")
                ' With one value, the full option set prints the number together with its unit.
                rp.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(0, iqc), _
                             UMisConvenzioni.Tipologia.Pressione, _
                             rel.UMConvenzioni, opt)

            Else

                rp.Inserisci("I valori di attrito laterale calcolati sono: ")

                For ci = 0 To (dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)

                    If (ci > 0) Then
                        rp.Inserisci(", ")
                    End If
                    ' Inside the list only the numeric part (OpzioniNumero) is printed, so the
                    ' unit is not repeated; the symbol alone follows after the loop.
                    rp.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(ci, iqc), _
                                 UMisConvenzioni.Tipologia.Pressione, _
                                 rel.UMConvenzioni, opt.OpzioniNumero)

                Next ci

                rp.Inserisci(" ")
                rp.Inserisci(UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, opt.OpzioniSimbolo)

            End If

            rp.Inserisci(".")

        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs the shared three-step side-resistance summation. Step 1 returns an index r, negative on
    ''' failure, which steps 2 and 3 need. The steps must therefore run in this order, and the
    ''' method stops at the first failure.
    ''' </summary>
    Public Overrides Function CalcolaQs( _
                            ByVal dp As GeoDatiPalo, _
                            ByVal ist As Integer, _
                            ByVal fsic As GeoPalo.OpzCalcolo, _
                            ByVal orel As GeoPalo.OpzRelazione, _
                            ByVal eer As IErrAscoltatoreEsteso) As Boolean

        Dim r As Integer

        r = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.Reese, 3, fsic, orel, eer)
        If (r < 0) Then
            Return False
        End If
        If (CalcolaQsConSommaFs2(dp, ist, r, fsic, orel, eer) = False) Then
            Return False
        End If
        Return (CalcolaQsConSommaFs3(dp, ist, r, fsic, orel, eer))

    End Function


    ''' <summary>
    ''' Writes the method name and then either an error or the suitability verdict into rl. The
    ''' checks run in order: soil defined, soil is loose soil rather than rock, the
    ''' category/execution table, and, when cdd is True, at least one SPT test. The suitability text
    ''' is already written when the SPT check turns the result into NonIndicato.
    ''' </summary>
    Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione

        Dim ris As Geo.MCalIndicazione
        Dim xt As GeoTerreno

        GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)

        ' ###############################################################
        ' Determina se il metodo è indicato per il tipo di terreno/roccia
        ' ###############################################################

        xt = dp.StTerreno(ist)

        ' Controlla che il terreno sia definito
        ' =====================================

        If (xt Is Nothing) Then
            GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
            Return Geo.MCalIndicazione.NonIndicato
        ElseIf (xt.Tipo <> Geo.TipoTerreno.Terreno) Then
            GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo ai terreni sciolti.", rl)
            Return Geo.MCalIndicazione.NonIndicato
        End If

        ' Determina indicazione
        ' =====================

        ris = Indicato(dp.Palo.Tipo, xt.ClasseTerreno)
        GeoPalo.AggiungiTestoRelIdoneita(ris, rl)

        ' Controlla CDD
        ' =============

        If (cdd = True) AndAlso (dp.ProvaSPTNumero <= 0) Then
            GeoPalo.AggiungiTestoRelErrore("Non sono definite prove SPT.", rl)
            Return Geo.MCalIndicazione.NonIndicato
        End If

        Return ris
    End Function

    ''' <summary>
    ''' This method has nothing to set from the stratum or level, so the body is empty.
    ''' </summary>
    Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    End Sub

    ''' <summary>
    ''' With ns True this returns only the bare name; otherwise the name is wrapped in a full
    ''' sentence.
    ''' </summary>
    Public Overrides Function Nome(ByVal ns As Boolean) As String
        If (ns = True) Then
            Return Nome()
        Else
            Return (String.Format("Metodo ""{0}"".", Nome()))
        End If
    End Function

    ''' <summary>
    ''' With ino True the description is prefixed by the method name; otherwise only the fixed
    ''' description text is returned.
    ''' </summary>
    Public Overrides Function Descrizione(ByVal ino As Boolean) As String
        If (ino = True) Then
            Return ("Metodo " & Nome() & ". " & Descrizione())
        Else
            Return Descrizione()
        End If
    End Function

    ''' <summary>
    ''' There are no parameters of its own to validate, so it always reports 0.
    ''' </summary>
    Public Overrides Function Controlla( _
                            ByVal aee As IErrAscoltatoreEsteso) As Integer
        Return 0
    End Function

    Public Overrides Function Clone() As GeoPaloMetQs
        Return New GeoPaloMetQsReese(Me)
    End Function

    ''' <summary>
    ''' Equal when the base data compare equal and obj is also this type; the class adds no fields
    ''' to compare.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        If (MyBase.Equals(obj) = False) Then Return False

        If (obj Is Nothing) Then Return False
        If (TypeOf (obj) Is GeoPaloMetQsReese = False) Then Return False

        Return True
    End Function
    Public Shared Operator =(ByVal a As GeoPaloMetQsReese, ByVal b As GeoPaloMetQsReese) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If (a Is Nothing) Then Return b Is Nothing
        Return a.Equals(b)
    End Operator
    Public Shared Operator <>(ByVal a As GeoPaloMetQsReese, ByVal b As GeoPaloMetQsReese) As Boolean
        Return (Not (a = b))
    End Operator

    ' XML
    ' ###

    Public Overrides Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String)

        ' Writes a wrapper element named after the class with versione = 1.0 and nests the base
        ' content inside it; ConvertiDaXml expects exactly this layout.
        wrt.WriteStartElement("GeoPaloMetQsReese", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")

        MyBase.ConvertiInXml(wrt, ns_uri)

        wrt.WriteEndElement()

    End Sub

    ''' <summary>
    ''' The reader must sit on the wrapper element, whose name, first attribute and version are
    ''' checked, each failure raising its own exception. The first element child is then handed to
    ''' the base class, and XmlEsciDaElemento moves the reader back out to depth enode. Whitespace
    ''' and comment nodes are skipped.
    ''' </summary>
    Public Overrides Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String)

        If (rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQsReese") Then
            Throw New ErrXmlConvNomeElementoException("GeoPaloMetQsReese", rdr.LocalName)
        End If

        ' versione must be the first attribute; another attribute in first place fails even if
        ' versione follows it.
        If (rdr.MoveToFirstAttribute = False OrElse rdr.LocalName <> "versione") Then
            Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQsReese", "versione")
        End If
        If (rdr.Value <> "1.0") Then
            Throw New ErrXmlConvVersioneException("GeoPaloMetQsReese", rdr.Value)
        End If

        ' Returns the reader from the attribute to the element so that Depth gives the element's
        ' own depth.
        rdr.MoveToElement()

        Dim enode As Integer

        enode = rdr.Depth

        rdr.Read()
        ' An element with no children ends here without reading any base data.
        If (rdr.Depth <= enode) Then Return

        Do

            ' Salta i nodi vuoti o commenti
            ' =============================

            If (rdr.NodeType <> Xml.XmlNodeType.Element) Then GoTo NEXT_READ

            MyBase.ConvertiDaXml(rdr, ns_uri)
            XmlConv.XmlEsciDaElemento(rdr, enode)
            Return

NEXT_READ:

            rdr.Read()
            If (rdr.Depth <= enode) Then Exit Do

        Loop
    End Sub

    ''' <summary>
    ''' Without a prefix the element name is returned as is; with one it becomes prefix:name.
    ''' </summary>
    Public Shared Function NomeElementoXml( _
                         ByVal ns_prefix As String) As String
        If (String.IsNullOrEmpty(ns_prefix) = True) Then
            Return "GeoPaloMetQsReese"
        Else
            Return (ns_prefix + ":GeoPaloMetQsReese")
        End If
    End Function

End Class

' Computes unit side friction along a pile with the Reese and O'Neill effective-stress method and
' writes the matching report text. GeoPaloMetQsReeseONeill plugs into the GeoPaloMetQs framework.
' Indicato decides whether a stratum is suitable. CalcolaQs runs the shared three-step summation,
' which calls CalcolaFs for each test point. CalcolaFs derives a depth coefficient from
' CalcolaBeta, multiplies it by the vertical effective stress, caps the result and stores
' compression and tension friction in dp.Portate.QsDati. The class has no state of its own, so
' cloning, equality and XML only wrap the base class data.
Imports [IS].MideVanBase
Imports [IS].MideVanExtra

''' <summary>
''' Metodo di Reese e O'Neill
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQsReeseONeill
    Inherits GeoPaloMetQs

    ' Membri condivisi
    ' ################

    Public Overloads Shared Function Nome() As String
        Return "Reese e O'Neill"
    End Function

    Public Overloads Shared Function Descrizione() As String
        Return "Metodo proposto da Reese e O'Neill (1989). Questo metodo e' applicabile a terreni " & _
            "non coesivi, solo per pali trivellati."
    End Function

    ''' <summary>
    ''' Writes the explanatory sentences into one paragraph, then appends the formula as a separate
    ''' paragraph through RelFormula.
    ''' </summary>
    Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)
        Dim rp As New RelEParagrafo(rl)

        rp.Inserisci("L'attrito laterale è valutato in termini di tensioni efficaci, in funzione " & _
                     "di un coefficiente moltiplicativo della tensione verticale efficace. " & _
                     "L'espressione proposta da Reese e O’Neill (1989) è riportata di seguito.")
        rp.Inserisci(" Questo metodo e' applicabile a terreni non coesivi, solo per pali trivellati.")

        RelFormula(rl)
    End Sub

    Private Shared Sub RelFormula(ByVal rl As IRelInsElementi)
        ' Each run of the formula is a separate RelTesto so that the exponent, the Greek sigma and
        ' the subscript can each get their own style. The paragraph is attached to rl only at the
        ' end.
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
        rt.Stringa = " = (1.5 - 0.245 z"
        rp.Inserisci(rt)

        rt = New RelTesto()
        rt.Stringa = "0.5"
        rt.StileCrea()
        rt.Stile.Posizione = RelStileTes.RelPosTesto.Apice
        rp.Inserisci(rt)

        rt = New RelTesto()
        rt.Stringa = ") "
        rp.Inserisci(rt)

        rt = New RelTesto()
        rt.Stringa = "s"
        rt.StileCrea()
        rt.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        rp.Inserisci(rt)

        rt = New RelTesto()
        rt.Stringa = "'"
        rp.Inserisci(rt)

        rt = New RelTesto()
        rt.Stringa = "v0"
        rt.StileCrea()
        rt.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        rp.Inserisci(rt)

        rt = New RelTesto()
        rt.Stringa = " < 0.2 MPa"
        rp.Inserisci(rt)

        rl.Aggiungi(rp)
    End Sub

    ''' <summary>
    ''' Same table as for the other SPT-based methods: in coarse-grained soil only bored and
    ''' continuous-flight-auger piles are Indicato, and every other case is NonIndicato.
    ''' </summary>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseTerreno) As Geo.MCalIndicazione
        If (ct.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa) Then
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
    ''' Rock classes are never suitable for this method.
    ''' </summary>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseRoccia) As Geo.MCalIndicazione
        Return Geo.MCalIndicazione.NonIndicato
    End Function

    ''' <summary>
    ''' The coefficient falls with the square root of z/100. For example, z = 0 gives 1.5 and z =
    ''' 400 gives 1.5 − 0.245 × 2 = 1.01. It reaches zero near z ≈ 3748 and is negative beyond that.
    ''' A negative z would make the square root NaN, which CalcolaFs prevents by clamping.
    ''' </summary>
    Public Shared Function CalcolaBeta(ByVal z As Double) As Double
        Return (1.5 - 0.245 * Math.Sqrt(z / 100))
    End Function

    ' Costruttore
    ' ###########

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal m As GeoPaloMetQsReeseONeill)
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

        Dim ffs As Double
        Dim ffl As Double
        Dim beta As Double
        Dim sv As Double
        Dim dz As Double
        Dim ci As Integer

        ' Cancella i vecchi valori
        ' ========================

        If dp.QcStratoInd(iqc) >= 0 Then
            For ci = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1

                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(ci, iqc) = 0
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(ci, iqc) = 0

            Next ci
        End If

        ' Controlla che i dati siano completi
        ' ===================================

        If (ControllaDatiPerQs(dp, ida, iqc, 0, rel, eer) = False) Then
            Return False
        ElseIf (dp.QcLiqOk(iqc) = False) Then
            If (rel IsNot Nothing) Then
                Dim rp As New RelEParagrafo(rel.Relazione)
                rp.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
            End If
            Return True
        End If

        ' Dati
        ' ====

        sv = dp.QcTensSigma1v(iqc)
        ' Depth is measured down from PaTerZ0 to the test point and clipped at 0. Points above
        ' PaTerZ0 therefore use z = 0 (beta 1.5), and the square root never sees a negative value.
        dz = Math.Max(dp.PaTerZ0 - dp.QcZ(iqc).Coordinata, 0)

        ' Calcola
        ' =======

        beta = CalcolaBeta(dz)
        ' Friction is beta × σ'v, capped at 2. With dz = 400 and sv = 1.5 this gives 1.515; with
        ' sv = 3, 3.03 is cut to 2. Tension friction scales the capped value by the tension
        ' coefficient in fsic.
        ffs = Math.Min(beta * sv, 2)
        ffl = ffs * fsic.QsCoeffTraz

        ' Only entry 0 is written, one value per test point; any further entries keep the zero
        ' from the reset.
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(0, iqc) = ffs
        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(0, iqc) = ffl

        ' Relaziona
        ' =========

        If (rel Is Nothing = False) Then

            Dim opt As UMis.OpzTesto
            Dim rp As RelEParagrafo

            ' Preliminari
            ' ===========

            opt = UMis.OpzTesto.Predefinito

            rp = New RelEParagrafo(rel.Relazione)

            ' The report gives beta to three decimals, then the effective stress and the capped
            ' friction with their units.
            rp.Inserisci("Il valore del coefficiente di spinta ")
            rp.Inserisci("b", RelStileTes.RelCarTipo.Greco)
            rp.Inserisci(String.Format(", funzione della quota z, è {0:N3}. ", beta))

            rp.Inserisci("La tensione verticale efficace ")
            rp.Inserisci("s", RelStileTes.RelCarTipo.Greco)
            rp.Inserisci("'")
            rp.Inserisci("v", RelStileTes.RelPosTesto.Pedice)
            rp.Inserisci(" è ")
            rp.Inserisci(sv, UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, opt)

            rp.Inserisci(". L'attrito laterale calcolato vale ")
            rp.Inserisci(ffs, UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, opt)
            rp.Inserisci(".")

        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs the shared three-step summation. The index r from step 1 (negative on failure) feeds
    ''' steps 2 and 3, so they must run in this order and stop at the first failure.
    ''' </summary>
    Public Overrides Function CalcolaQs( _
                            ByVal dp As GeoDatiPalo, _
                            ByVal ist As Integer, _
                            ByVal fsic As GeoPalo.OpzCalcolo, _
                            ByVal orel As GeoPalo.OpzRelazione, _
                            ByVal eer As IErrAscoltatoreEsteso) As Boolean

        Dim r As Integer

        r = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.ReeseONeill, 0, fsic, orel, eer)
        If (r < 0) Then
            Return False
        End If
        If (CalcolaQsConSommaFs2(dp, ist, r, fsic, orel, eer) = False) Then
            Return False
        End If
        Return (CalcolaQsConSommaFs3(dp, ist, r, fsic, orel, eer))

    End Function


    ''' <summary>
    ''' Writes the method name and then either an error or the verdict into rl. The checks run in
    ''' order: soil defined, soil is loose soil rather than rock, then the category/execution table.
    ''' No SPT tests are required.
    ''' </summary>
    Public Overrides Function Indicato( _
                            ByVal dp As GeoDatiPalo, _
                            ByVal ist As Integer, _
                            ByVal cdd As Boolean, _
                            ByVal rl As IRelInsElementi) As Geo.MCalIndicazione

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
        Return ris
    End Function

    ''' <summary>
    ''' This method has nothing to set, so the body is empty.
    ''' </summary>
    Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
    End Sub

    ''' <summary>
    ''' With ns True this returns the bare name; otherwise the name is wrapped in a full sentence.
    ''' </summary>
    Public Overrides Function Nome(ByVal ns As Boolean) As String
        If (ns = True) Then
            Return Nome()
        Else
            Return (String.Format("Metodo ""{0}"".", Nome()))
        End If
    End Function
    ''' <summary>
    ''' With ino True the description is prefixed by the method name.
    ''' </summary>
    Public Overrides Function Descrizione(ByVal ino As Boolean) As String
        If (ino = True) Then
            Return ("Metodo " & Nome() & ". " & Descrizione())
        Else
            Return Descrizione()
        End If
    End Function

    Public Overrides Function Controlla( _
                            ByVal aee As IErrAscoltatoreEsteso) As Integer
        ' There are no parameters of its own to validate, so it always reports 0.
        Return 0
    End Function

    Public Overrides Function Clone() As GeoPaloMetQs
        Return New GeoPaloMetQsReeseONeill(Me)
    End Function

    ''' <summary>
    ''' Equal when the base data compare equal and obj is also this type; the class adds no fields.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        If MyBase.Equals(obj) = False Then Return False

        If obj Is Nothing Then Return False
        If TypeOf (obj) Is GeoPaloMetQsReeseONeill = False Then Return False

        Return True
    End Function
    Public Shared Operator =(ByVal a As GeoPaloMetQsReeseONeill, ByVal b As GeoPaloMetQsReeseONeill) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator
    Public Shared Operator <>(ByVal a As GeoPaloMetQsReeseONeill, ByVal b As GeoPaloMetQsReeseONeill) As Boolean
        Return (Not (a = b))
    End Operator

    ' XML
    ' ###

    Public Overrides Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String)

        ' Writes a wrapper element with versione = 1.0 around the base content, which is the
        ' layout ConvertiDaXml checks for.
        wrt.WriteStartElement("GeoPaloMetQsReeseONeill", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")

        MyBase.ConvertiInXml(wrt, ns_uri)

        wrt.WriteEndElement()

    End Sub

    ''' <summary>
    ''' Checks the element name, that versione is the first attribute, and that its value is 1.0. It
    ''' then hands the first element child to the base class and moves the reader out to depth
    ''' enode. Non-element nodes are skipped, and an element with no children returns without
    ''' reading base data.
    ''' </summary>
    Public Overrides Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String)

        If (rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQsReeseONeill") Then
            Throw New ErrXmlConvNomeElementoException("GeoPaloMetQsReeseONeill", rdr.LocalName)
        End If

        If (rdr.MoveToFirstAttribute = False OrElse rdr.LocalName <> "versione") Then
            Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQsReeseONeill", "versione")
        End If
        If (rdr.Value <> "1.0") Then
            Throw New ErrXmlConvVersioneException("GeoPaloMetQsReeseONeill", rdr.Value)
        End If

        rdr.MoveToElement()

        Dim enode As Integer

        enode = rdr.Depth

        rdr.Read()
        ' An element with no children ends here.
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
            Return "GeoPaloMetQsReeseONeill"
        Else
            Return (ns_prefix + ":GeoPaloMetQsReeseONeill")
        End If
    End Function

End Class

' Computes pile shaft friction by the Meardi method: a lateral pressure grows linearly with depth
' until a limit depth, and it is multiplied by the tangent of each soil friction angle at a given
' point. CalcolaQs runs the base class's three CalcolaQsConSommaFs phases in order. The CalcolaFs
' override writes the per-point QcFsc and QcFst values into dp.Portate.QsDati, and CalcolaPres
' supplies the pressure term. The class's own state is two parameters, a unit weight and a limit
' depth. Constructors and Imposta set them, Controlla validates them, Equals compares them, and
' ConvertiInXml and ConvertiDaXml round-trip them. Shared members supply the name, the
' description, the report formula and the suitability for a pile type and soil class.
Imports Geo
Imports System.Xml
<Serializable()> _
Public NotInheritable Class GeoPaloMetQsMeardi
    Inherits GeoPaloMetQs
    'Sostanzialmente usa le correlazioni pi qs=gc*z*tan(fi') fisso ..

    Private m_gc As Double 'peso di volume del calcestruzzo utilizzato nel getto del palo
    ''' <summary>
    ''' Depth cap used by CalcolaPres: below this depth the pressure, and so the friction, stops
    ''' increasing. It defaults to 1000, and Controlla reports an error when it is zero or negative.
    ''' </summary>
    Private m_zm As Double 'approfondimento max a cui il metodo vale

#Region "Shared"
    Public Overloads Shared Function Nome() As String
        Return "Meardi"
    End Function

    Public Overloads Shared Function Descrizione() As String
        Return "Metodo proposto da Meardi (1983). Questo metodo e' applicabile a terreni non coesivi, solo per pali trivellati."
    End Function

    ''' <summary>
    ''' Writes the explanatory sentences into a report paragraph and then appends the formula
    ''' paragraph built by RelFormula.
    ''' </summary>
    Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)
        Dim par As New RelEParagrafo(rl)
        par.Inserisci("L'attrito laterale è valutato in funzione della pressione del cls durante il getto e dall'angolo di resistenza al taglio del terreno, fino al raggiungimento di un valore asintotico ad una certa profondità. L'espressione proposta da Meardi (1983) è riportata di seguito.")
        par.Inserisci(" Questo metodo e' applicabile a terreni non coesivi, solo per pali trivellati.")
        RelFormula(rl)
    End Sub

    ''' <summary>
    ''' Assembles the formula out of separate text runs inserted in display order. Any run that
    ''' needs a subscript or Greek letters first gets its own style from StileCrea, and only then is
    ''' Posizione or CarTipo set on it. Plain runs are inserted without a style.
    ''' </summary>
    Private Shared Sub RelFormula(ByVal rl As IRelInsElementi)
        Dim par As New RelEParagrafo
        Dim t As RelTesto
        t = New RelTesto With {.Stringa = "f"}
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "s,lim"}
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = " = "}
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "g"}
        t.StileCrea()
        t.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "c"}
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = " z tan"}
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "j"}
        t.StileCrea()
        t.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "'"}
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = " (costante per z>z"}
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "max"}
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = ")"}
        par.Inserisci(t)
        rl.Aggiungi(par)
    End Sub

    ''' <summary>
    ''' Only coarse-grained soil combined with a Trivellato or ElicaContinua pile gives Indicato.
    ''' Every other pile type, including any type not listed in the Select, and every other soil
    ''' category falls through to NonIndicato.
    ''' </summary>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseTerreno) As Geo.MCalIndicazione
        If ct.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
            Select Case ms
                Case Geo.ModEsecPalo.Infisso, ModEsecPalo.Avvitato
                    Return MCalIndicazione.NonIndicato
                Case Geo.ModEsecPalo.Trivellato, ModEsecPalo.ElicaContinua ' tra ELICA e PALO TRIVELLATO CAMBIAMENTI ..
                    Return MCalIndicazione.Indicato
                Case Geo.ModEsecPalo.Micropalo
                    Return MCalIndicazione.NonIndicato
            End Select
        End If
        Return MCalIndicazione.NonIndicato
    End Function
    ''' <summary>
    ''' For rock the method is never considered suitable, whatever the pile type.
    ''' </summary>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseRoccia) As Geo.MCalIndicazione
        Return MCalIndicazione.NonIndicato
    End Function

    ''' <summary>
    ''' Example with gc = 0.0025 and zmax = 1000: if PaTerZ0 - coordinate = 6, then zval = 6 and
    ''' gc*zval = 0.015. With a neutral pressure of 0.005, the result is 0.01. If instead the
    ''' difference were 1200, zval would be capped at 1000.
    ''' </summary>
    Private Shared Function CalcolaPres(ByVal dp As GeoDatiPalo, ByVal iqc As Integer, _
                                        ByVal zmax As Double, ByVal gc As Double) As Double
        'CAlcola per un determinato pressicometro ..
        Dim zvp As Double ' quanto è lunga la parte che si vuole di p continua ..
        Dim pp As Double 'pres in corrispondenza della Zvuole
        Dim zval As Double

        ' Length between dp.PaTerZ0 and the point's coordinate. A point at or above PaTerZ0 gives
        ' zero or a negative length, and so no pressure.
        zvp = dp.PaTerZ0 - dp.QcZ(iqc).Coordinata
        If zvp <= 0 Then
            Return 0
        End If

        pp = 0
        zval = 0
        If zvp > zmax Then
            zval = zmax
        Else
            zval = zvp
        End If
        ' Negative neutral pressures are clamped to zero, so the subtraction below can only lower
        ' the result, never raise it.
        pp = dp.QcTensPressNeut(iqc)
        pp = Math.Max(pp, 0)

        ' The ByVal parameter gc is reused to hold the result, which leaves the caller's field
        ' untouched. The result is clamped at zero when the neutral pressure exceeds gc*zval.
        gc = Math.Max(gc * zval - pp, 0)

        Return gc

    End Function

#End Region

#Region "Metodi pubblici"
    Public Property GammaCls() As Double
        Get
            Return m_gc
        End Get
        Set(ByVal value As Double)
            m_gc = value
        End Set
    End Property


    Public Property ApprofondimentoMax() As Double
        Get
            Return m_zm
        End Get
        Set(ByVal value As Double)
            m_zm = value
        End Set
    End Property

    Public Sub New()
        ' Uses the same defaults that Imposta restores.
        Me.New(0.0025, 1000)
    End Sub
    Public Sub New(ByVal gc As Double, ByVal zm As Double)
        m_gc = gc
        m_zm = zm
    End Sub
    ''' <summary>
    ''' Copy constructor used by Clone. The base part is copied through MyBase.New(m), and then both
    ''' parameters are copied.
    ''' </summary>
    Public Sub New(ByVal m As GeoPaloMetQsMeardi)
        MyBase.New(m)
        m_gc = m.m_gc
        m_zm = m.m_zm
    End Sub
#End Region

#Region "Metodi protetti e privati"
    ''' <summary>
    ''' Fills, for the point iqc, one friction value QcFsc and one traction value QcFst for each of
    ''' the CuNumero values of the point's layer. It returns False only when the data check fails.
    ''' Liquefaction gives True with zero friction.
    ''' </summary>
    Protected Overrides Function CalcolaFs(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, _
                                           ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, _
                                           ByVal eer As IErrAscoltatoreEsteso) As Boolean

        Dim fia() As Double
        Dim pres As Double
        Dim i As Integer
        Dim par As RelEParagrafo
        Dim tann As Double
        Dim ft As Double
        Dim j As Integer, k As Integer
        Dim fills As Double

        Dim opt As UMis.OpzTesto
        Dim relo As RelEParagrafo

        ' Zeroes the outputs first, so that the early returns below (failed check or liquefaction)
        ' leave zeros rather than values from an earlier calculation. The guard skips this step
        ' when the point has no layer index.
        If dp.QcStratoInd(iqc) >= 0 Then
            For i = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = 0
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = 0
            Next i
        End If

        ' Passes the same code 1 that CalcolaQs hands to CalcolaQsConSommaFs1.
        If Not ControllaDatiPerQs(dp, ida, iqc, 1, rel, eer) Then Return False

        'calcolo distribuzione con la profondit
        If Not dp.QcLiqOk(iqc) Then
            ' The report sentence is added only when a report is requested. Either way, True is
            ' returned with the zeroed friction.
            If rel IsNot Nothing Then
                par = New RelEParagrafo(rel.Relazione)
                par.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
            End If
            Return True
        End If

        ' The pressure depends only on the point's depth and the two parameters, so it is computed
        ' once and shared by every angle value k.
        pres = CalcolaPres(dp, iqc, Me.m_zm, Me.m_gc)
        fia = New Double(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1) {}
        For k = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
            fia(k) = dp.QcStrato(iqc).Fi(k)
            ' When soil safety factors are in use, the angle is replaced by its FiCorretto value.
            ' The report later marks this with the subscript d instead of k.
            If fsic.UsaFsTerreno Then
                fia(k) = fsic.FsTerreno.FiCorretto(fia(k))
            End If
            ' Converts the angle from degrees to radians for Math.Tan. Example: an angle of 30
            ' gives tan ≈ 0.577, so a pressure of 0.01 gives a friction of ≈ 0.00577.
            tann = Math.Tan(fia(k) * Math.PI / 180.0#)
            fills = pres * tann
            ' The traction value is the compression friction scaled by fsic.QsCoeffTraz.
            ft = fills * fsic.QsCoeffTraz
            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(k, iqc) = fills
            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(k, iqc) = ft
        Next k

        If rel IsNot Nothing Then
            opt = UMis.OpzTesto.Predefinito

            relo = New RelEParagrafo(rel.Relazione)
            relo.Inserisci("Il valore della pressione tra palo e terreno, funzione dell'approfondimento z, è (")
            relo.Inserisci("g", RelStileTes.RelCarTipo.Greco)
            relo.Inserisci("cls", RelStileTes.RelPosTesto.Pedice)
            relo.Inserisci(" - ", RelStileTes.RelCarTipo.Greco)
            relo.Inserisci("g", RelStileTes.RelCarTipo.Greco)
            relo.Inserisci("w", RelStileTes.RelPosTesto.Pedice)
            relo.Inserisci(")z = ")
            relo.Inserisci(pres, UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, opt)
            relo.Inserisci(". ")
            ' With a single value, the angle and the friction are written inline, each with its
            ' own unit. With several values, they are listed as comma-separated numbers followed
            ' by one unit symbol.
            If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
                relo.Inserisci("L'angolo di resistenza al taglio del terreno ")
                relo.Inserisci("j", RelStileTes.RelCarTipo.Greco)
                relo.Inserisci("'")
                If fsic.UsaFsTerreno Then
                    relo.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
                Else
                    relo.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
                End If
                relo.Inserisci(" è ")
                relo.Inserisci(fia(0), UMisGrandezza.AngoloPiano, rel.UMSistema, opt)
                relo.Inserisci(". L'attrito laterale calcolato vale ")
                relo.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(0, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, opt)
                relo.Inserisci(".")
            Else
                relo.Inserisci(String.Format("L'angolo di resistenza al taglio del terreno vale ({0} valori) ", dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero))
                relo.Inserisci("j", RelStileTes.RelCarTipo.Greco)
                relo.Inserisci("'")
                If fsic.UsaFsTerreno Then
                    relo.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
                Else
                    relo.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
                End If
                relo.Inserisci(" = ")
                For j = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    If j > 0 Then
                        relo.Inserisci(", ")
                    End If
                    ' OpzioniNumero writes only the number, and the symbol is added once after the
                    ' list.
                    relo.Inserisci(fia(j), UMisGrandezza.AngoloPiano, rel.UMSistema, opt.OpzioniNumero)
                Next j
                relo.Inserisci(" ")
                relo.Inserisci(UMisGrandezza.AngoloPiano, rel.UMSistema, opt.OpzioniSimbolo)
                relo.Inserisci(".")

                ' The friction values go in a separate paragraph.
                relo = New RelEParagrafo(rel.Relazione)
                relo.Inserisci("I valori di attrito laterale calcolati sono: ")
                For j = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    If j > 0 Then
                        relo.Inserisci(", ")
                    End If
                    relo.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(j, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, opt.OpzioniNumero)
                Next j
                relo.Inserisci(" ")
                relo.Inserisci(UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, opt.OpzioniSimbolo)
                relo.Inserisci(".")
            End If
        End If

        Return True
    End Function
#End Region

#Region "Metodi override di GeoPaloMetQs"
    ''' <summary>
    ''' The three phases must run in this order. Phase 1 returns the index ida used by the later
    ''' phases, and a negative index means failure. Each phase stops the chain on failure. The code
    ''' 1 matches the one passed to ControllaDatiPerQs in CalcolaFs.
    ''' </summary>
    Public Overrides Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                        ByVal fsic As GeoPalo.OpzCalcolo, _
                                        ByVal orel As GeoPalo.OpzRelazione, _
                                        ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim ida As Integer

        'attenzione, Fs.Sforco e' quello combinato di tutti gli strati ..
        ida = Me.CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.Meardi, 1, fsic, orel, eer)

        If ida < 0 Then Return False
        If Not Me.CalcolaQsConSommaFs2(dp, ist, ida, fsic, orel, eer) Then Return False
        Return Me.CalcolaQsConSommaFs3(dp, ist, ida, fsic, orel, eer)
    End Function

    ''' <summary>
    ''' Writes the method name to the report, then rejects a missing layer soil and any soil whose
    ''' Tipo is not Terreno. After that, it defers to the shared overload using the pile type and
    ''' soil class. The cdd argument is not used here.
    ''' </summary>
    Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                       ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
        Dim m_ind As Geo.MCalIndicazione
        Dim tp As GeoTerreno

        GeoPalo.AggiungiTestoRelMetodo(Me.Nome(True), rl)

        tp = dp.StTerreno(ist)
        If tp Is Nothing Then
            GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
            Return MCalIndicazione.NonIndicato
        End If
        If tp.Tipo <> Geo.TipoTerreno.Terreno Then
            GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo ai terreni sciolti.", rl)
            Return MCalIndicazione.NonIndicato
        End If

        m_ind = GeoPaloMetQsMeardi.Indicato(dp.Palo.Tipo, tp.ClasseTerreno)
        GeoPalo.AggiungiTestoRelIdoneita(m_ind, rl)

        Return m_ind
    End Function

    ''' <summary>
    ''' Restores the constructor defaults whatever the arguments.
    ''' </summary>
    Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
        m_gc = 0.0025
        m_zm = 1000
    End Sub

    ''' <summary>
    ''' ns = True gives the bare name, and False wraps it in a sentence.
    ''' </summary>
    Public Overrides Function Nome(ByVal ns As Boolean) As String
        If ns Then Return Nome()
        Return String.Format("Metodo ""{0}"".", Nome())
    End Function

    Public Overrides Function Descrizione(ByVal ino As Boolean) As String
        If ino Then Return "Metodo " & Nome() & ". " & Descrizione()
        Return Descrizione()
    End Function

    ''' <summary>
    ''' Returns only the errors added by this call: it takes the difference of NumeroErrori before
    ''' and after, so errors already in the listener are not counted. The two checks are
    ''' independent, so the result is 0, 1 or 2.
    ''' </summary>
    Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
        Dim nerr As Integer

        nerr = aee.NumeroErrori

        If m_gc <= 0 Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "peso di volume del cls nullo", Nothing, aee)
        End If

        If m_zm <= 0 Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "approfondimento limite nullo", Nothing, aee)
        End If

        Return aee.NumeroErrori - nerr

    End Function

    Public Overrides Function Clone() As GeoPaloMetQs
        Return New GeoPaloMetQsMeardi(Me)
    End Function

    ''' <summary>
    ''' After the base and type checks, both parameters are compared by exact Double equality, with
    ''' no tolerance.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Not (MyBase.Equals(obj)) Then Return False
        If obj Is Nothing Then Return False
        If Not (TypeOf (obj) Is GeoPaloMetQsMeardi) Then Return False
        Dim par As GeoPaloMetQsMeardi
        par = DirectCast(obj, GeoPaloMetQsMeardi)
        If m_gc <> par.m_gc Then Return False
        If m_zm <> par.m_zm Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Delegates to Equals once the left operand is known to be non-Nothing.
    ''' </summary>
    Public Shared Operator =(ByVal a As GeoPaloMetQsMeardi, ByVal b As GeoPaloMetQsMeardi) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator
    Public Shared Operator <>(ByVal a As GeoPaloMetQsMeardi, ByVal b As GeoPaloMetQsMeardi) As Boolean
        Return Not (a = b)
    End Operator

    ''' <summary>
    ''' Writes the version, then gc and zm as attributes using XmlConvert's culture-independent
    ''' format. The base content is nested inside the same element, so ConvertiDaXml must read
    ''' attributes before descending to the first child element.
    ''' </summary>
    Public Overrides Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String)

        wrt.WriteStartElement("GeoPaloMetQsMeardi", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")

        wrt.WriteAttributeString("gc", ns_uri, XmlConvert.ToString(Me.m_gc))
        wrt.WriteAttributeString("zm", ns_uri, XmlConvert.ToString(Me.m_zm))

        MyBase.ConvertiInXml(wrt, ns_uri)

        wrt.WriteEndElement()

    End Sub

    Public Overrides Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String)
        Dim nprof As Integer

        If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQsMeardi" Then Throw New ErrXmlConvNomeElementoException("GeoPaloMetQsMeardi", rdr.LocalName)
        ' The version attribute must be the first attribute. Any other order throws even when the
        ' version is present.
        If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQsMeardi", "versione")
        If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloMetQsMeardi", rdr.Value)

        ' The loop starts on versione and ignores it along with any other unknown attribute. An
        ' attribute that is absent leaves the current field value unchanged.
        Do
            Select Case rdr.LocalName
                Case "gc"
                    Me.m_gc = XmlConvert.ToDouble(rdr.Value)
                Case "zm"
                    Me.m_zm = XmlConvert.ToDouble(rdr.Value)
            End Select
        Loop While rdr.MoveToNextAttribute()

        ' Returns to the element node so that its depth can be taken as the reference for leaving
        ' it.
        rdr.MoveToElement()
        nprof = rdr.Depth
        rdr.Read()

        ' An element with no child content ends here, and the attributes are still applied.
        If rdr.Depth <= nprof Then Return

        ' Skips non-element nodes until the first child element, which is handed to the base
        ' class. Reaching the parent's depth first means there was no base content.
        Do
            If rdr.NodeType = XmlNodeType.Element Then
                MyBase.ConvertiDaXml(rdr, ns_uri)
                Exit Do
            End If
            rdr.Read()
            If rdr.Depth <= nprof Then Return
        Loop

        XmlConv.XmlEsciDaElemento(rdr, nprof)
    End Sub


    ''' <summary>
    ''' Must return the same local name that ConvertiInXml writes and ConvertiDaXml expects.
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoPaloMetQsMeardi"
        Else
            Return ns_prefix & ":" & "GeoPaloMetQsMeardi"
        End If
    End Function
#End Region

End Class

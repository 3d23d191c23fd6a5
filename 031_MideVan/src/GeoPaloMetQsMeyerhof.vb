' Computes pile shaft friction by the Meyerhof method, from SPT blow counts, with a coefficient
' chosen by pile installation type. CalcolaQs runs the base class's three CalcolaQsConSommaFs
' phases in order. The CalcolaFs override fills QcFsc and QcFst for a point using CalcolaAttr, one
' value per SPT count. The class holds no state of its own beyond the base class, so construction,
' cloning, equality and XML handling only add a type check, an element name and a version around
' the base behaviour. Shared members give the name, the description, the report formula and the
' suitability for a pile type and soil class.
Imports Geo
Imports System.Xml
<Serializable()> _
Public NotInheritable Class GeoPaloMetQsMeyerhof
    Inherits GeoPaloMetQs

#Region "Shared"
    Public Overloads Shared Function Nome() As String
        Return "Meyerhof"
    End Function

    Public Overloads Shared Function Descrizione() As String
        Return "Correlazione empirica con i risultati di prova SPT suggerita da Meyerhof (1976). Questo metodo e' applicabile a terreni non coesivi, sia per pali infissi che per pali trivellati."
    End Function

    ''' <summary>
    ''' Writes the explanatory sentences and then appends the formula paragraph from RelFormula.
    ''' </summary>
    Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)

        Dim par As New RelEParagrafo(rl)
        par.Inserisci("La capacità portante può essere valutata in base ai risultati di prove penetrometrice dinamiche. La correlazione proposta da Meyerhof (1976) e' espressa dalle seguenti correlazioni. ")
        par.Inserisci("Questo metodo e' applicabile a terreni non coesivi, sia per pali infissi che per pali trivellati.")

        RelFormula(rl)
    End Sub

    ''' <summary>
    ''' Builds two formula lines, one for driven piles and one for bored piles, from text runs in
    ''' display order. Each subscript run gets its own style from StileCrea before its position is
    ''' set.
    ''' </summary>
    Private Shared Sub RelFormula(ByVal rl As IRelInsElementi)
        Dim t As RelTesto
        Dim par As RelEParagrafo

        par = New RelEParagrafo

        t = New RelTesto With {.Stringa = "f"}
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "s,lim"}
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = " = "}
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "0.002 N"}
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "SPT"}
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = " [MPa] (infisso), "}
        par.Inserisci(t)

        t = New RelTesto With {.Stringa = "f"}
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "s,lim"}
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = " = "}
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "0.001 N"}
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = "SPT"}
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(t)
        t = New RelTesto With {.Stringa = " [MPa] (trivellato)."}
        par.Inserisci(t)

        rl.Aggiungi(par)
    End Sub

    ''' <summary>
    ''' For coarse-grained soil: Infisso, Trivellato and ElicaContinua give Indicato, while
    ''' Micropalo and Avvitato give Cautela. Any other pile type, and any other soil category, gives
    ''' NonIndicato.
    ''' </summary>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseTerreno) As Geo.MCalIndicazione
        If ct.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
            Select Case ms
                Case Geo.ModEsecPalo.Infisso
                    Return MCalIndicazione.Indicato
                Case Geo.ModEsecPalo.Trivellato, ModEsecPalo.ElicaContinua
                    Return MCalIndicazione.Indicato
                Case Geo.ModEsecPalo.Micropalo, ModEsecPalo.Avvitato
                    Return MCalIndicazione.Cautela
                Case Else
                    Return MCalIndicazione.NonIndicato
            End Select
        End If
        Return MCalIndicazione.NonIndicato
    End Function
    ''' <summary>
    ''' For rock the method is never considered suitable.
    ''' </summary>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseRoccia) As Geo.MCalIndicazione
        Return MCalIndicazione.NonIndicato
    End Function

    ''' <summary>
    ''' Examples: nspt = 25 gives 0.5 for Infisso or Avvitato and 0.25 for Trivellato or
    ''' ElicaContinua. For bored types, the value stops growing at 60, so nspt = 80 gives 0.6, the
    ''' same as at 60, which keeps the curve continuous. Any other type uses the 0.01 coefficient
    ''' without a cap.
    ''' </summary>
    Public Shared Function CalcolaAttr(ByVal nspt As Double, ByVal mes As Geo.ModEsecPalo) As Double
        Select Case mes
            Case ModEsecPalo.Infisso, ModEsecPalo.Avvitato
                '(infisso)
                Return 0.02 * nspt
            Case ModEsecPalo.Trivellato, ModEsecPalo.ElicaContinua
                If nspt < 60 Then 'trivellati 
                    Return 0.01 * nspt
                End If
                Return 0.6
            Case Else
                Return 0.01 * nspt
        End Select
    End Function
#End Region

#Region "Metodi pubblici"
    ''' <summary>
    ''' No own fields, so construction is entirely the base class's.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal m As GeoPaloMetQsMeyerhof)
        MyBase.New(m)
    End Sub
#End Region

#Region "Metodi protetti e privati"
    ''' <summary>
    ''' For the point iqc, writes one friction value per SPT count into QcFsc, and the traction
    ''' value scaled by QsCoeffTraz into QcFst. It returns False only when the data check fails.
    ''' </summary>
    Protected Overrides Function CalcolaFs(ByVal dp As GeoDatiPalo, ByVal ida As Integer, ByVal iqc As Integer, _
                                           ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, _
                                           ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim mes As ModEsecPalo
        Dim j As Integer
        Dim par As RelEParagrafo
        Dim fream, ft As Double
        Dim i As Integer
        Dim nspt As Double

        Dim opt As UMis.OpzTesto
        Dim relo As RelEParagrafo

        ' Zeroes the outputs first, so that the early returns below leave zeros rather than values
        ' from an earlier calculation. The guard skips this step when the point has no layer
        ' index.
        If dp.QcStratoInd(iqc) >= 0 Then
            For i = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = 0
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = 0
            Next i
        End If

        ' Passes the same code 3 that CalcolaQs hands to CalcolaQsConSommaFs1.
        If Not ControllaDatiPerQs(dp, ida, iqc, 3, rel, eer) Then Return False

        If Not dp.QcLiqOk(iqc) Then
            ' With liquefaction, True is returned and the zeroed friction stays in place. The
            ' sentence is written only if a report is requested.
            If rel IsNot Nothing Then
                par = New RelEParagrafo(rel.Relazione)
                par.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
            End If
            Return True
        End If

        ' The pile type is read once and selects the coefficient in CalcolaAttr for every count.
        mes = dp.Palo.Tipo

        'calcolo distribuzione con la profondit
        For j = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
            ' The count index j runs over the same CuNumero range used for the outputs, so each
            ' SPT value maps to the output slot with the same index.
            nspt = dp.QcNSpt(j, iqc)
            fream = CalcolaAttr(nspt, mes)
            ft = fream * fsic.QsCoeffTraz
            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(j, iqc) = fream
            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(j, iqc) = ft
        Next j

        'Scrive Relazione
        If rel IsNot Nothing Then

            opt = UMis.OpzTesto.Predefinito

            relo = New RelEParagrafo(rel.Relazione)
            ' One count is written inline. Several counts are listed comma-separated, with the
            ' number of tests in brackets.
            If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
                relo.Inserisci(String.Format("Alla quota di interesse si ha un Nspt di {0:N1} [colpi/piede]. ", dp.QcNSpt(0, iqc)))
            Else
                relo.Inserisci("Alla quota di interesse si riscontrano i seguenti valori di Nspt")
                relo.Inserisci(String.Format(" ({0} prove): ", dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero))
                For j = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    If j > 0 Then
                        relo.Inserisci(", ")
                    End If
                    relo.Inserisci(String.Format("{0:N1}", dp.QcNSpt(j, iqc)))
                Next j
                relo.Inserisci(" [colpi/piede]. ")
            End If
            relo.Inserisci("L'attrito palo-terreno è valutato moltiplicando questo valore per un opportuno coefficiente,")
            relo.Inserisci(" scelto in considerazione del caso analizzato")
            ' Pile types without a matching label, such as Micropalo, just end the sentence.
            Select Case mes
                Case ModEsecPalo.Infisso
                    relo.Inserisci(" (palo infisso). ")
                Case ModEsecPalo.Avvitato
                    relo.Inserisci(" (palo avvitato). ")
                Case ModEsecPalo.Trivellato
                    relo.Inserisci(" (palo trivellato). ")
                Case ModEsecPalo.ElicaContinua
                    relo.Inserisci(" (palo a elica continua). ")
                Case Else
                    relo.Inserisci(". ")
            End Select

            ' One friction value is written with its unit. Several values are written as bare
            ' numbers, followed by a single unit symbol.
            If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
                relo.Inserisci("L'attrito laterale calcolato è ")
                relo.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(0, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, opt)
            Else
                relo.Inserisci("I valori di attrito laterale calcolati sono: ")
                For j = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    If j > 0 Then
                        relo.Inserisci(", ")
                    End If
                    relo.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(j, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, opt.OpzioniNumero)
                Next j
                relo.Inserisci(" ")
                relo.Inserisci(UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, opt.OpzioniSimbolo)
            End If

            relo.Inserisci(".")

        End If

        Return True
    End Function
#End Region

#Region "Metodi override di GeoPaloMetQs"
    ''' <summary>
    ''' The phases must run in order. Phase 1 yields the index ida used by the others, and a
    ''' negative index means failure. Any failing phase stops the chain. The code 3 matches the one
    ''' used in CalcolaFs.
    ''' </summary>
    Public Overrides Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                        ByVal fsic As GeoPalo.OpzCalcolo, _
                                        ByVal orel As GeoPalo.OpzRelazione, _
                                        ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim ida As Integer

        'attenzione, Fs.Sforco e' quello combinato di tutti gli strati ..
        ida = Me.CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.Meyerhof, 3, fsic, orel, eer)

        If ida < 0 Then Return False
        If Not Me.CalcolaQsConSommaFs2(dp, ist, ida, fsic, orel, eer) Then Return False
        Return Me.CalcolaQsConSommaFs3(dp, ist, ida, fsic, orel, eer)
    End Function

    ''' <summary>
    ''' Same soil checks as the other methods. When cdd is True and no SPT test is defined, the
    ''' result becomes NonIndicato, even though the suitability text for the pile and soil has
    ''' already been written.
    ''' </summary>
    Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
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

        m_ind = GeoPaloMetQsMeyerhof.Indicato(dp.Palo.Tipo, tp.ClasseTerreno)
        GeoPalo.AggiungiTestoRelIdoneita(m_ind, rl)

        If cdd AndAlso dp.ProvaSPTNumero <= 0 Then
            GeoPalo.AggiungiTestoRelErrore("Non sono definite prove SPT.", rl)
            Return MCalIndicazione.NonIndicato
        End If

        Return m_ind
    End Function

    ''' <summary>
    ''' There are no parameters to reset.
    ''' </summary>
    Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)

    End Sub

    Public Overrides Function Nome(ByVal ns As Boolean) As String
        If ns Then Return Nome()
        Return String.Format("Metodo ""{0}"".", Nome())
    End Function

    Public Overrides Function Descrizione(ByVal ino As Boolean) As String
        If ino Then Return "Metodo " & Nome() & ". " & Descrizione()
        Return Descrizione()
    End Function

    ''' <summary>
    ''' There are no own parameters to validate, so no errors are ever reported.
    ''' </summary>
    Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
        Return 0
    End Function

    Public Overrides Function Clone() As GeoPaloMetQs
        Return New GeoPaloMetQsMeyerhof(Me)
    End Function

    ''' <summary>
    ''' With no own fields, equality is the base result plus a type check.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Not (MyBase.Equals(obj)) Then Return False
        If obj Is Nothing Then Return False
        If Not (TypeOf (obj) Is GeoPaloMetQsMeyerhof) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Delegates to Equals once the left operand is known to be non-Nothing.
    ''' </summary>
    Public Shared Operator =(ByVal a As GeoPaloMetQsMeyerhof, ByVal b As GeoPaloMetQsMeyerhof) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator
    Public Shared Operator <>(ByVal a As GeoPaloMetQsMeyerhof, ByVal b As GeoPaloMetQsMeyerhof) As Boolean
        Return Not (a = b)
    End Operator

    ''' <summary>
    ''' Writes only the version attribute, followed by the nested base content.
    ''' </summary>
    Public Overrides Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String)

        wrt.WriteStartElement("GeoPaloMetQsMeyerhof", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")

        MyBase.ConvertiInXml(wrt, ns_uri)

        wrt.WriteEndElement()

    End Sub

    Public Overrides Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String)
        Dim nprof As Integer

        If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQsMeyerhof" Then Throw New ErrXmlConvNomeElementoException("GeoPaloMetQsMeyerhof", rdr.LocalName)
        ' The version attribute must be the first attribute. Any further attributes are not read.
        If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQsMeyerhof", "versione")
        If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloMetQsMeyerhof", rdr.Value)
        ' Returns to the element node so that its depth can mark where the element ends. An
        ' element with no children returns at the next check.
        rdr.MoveToElement()
        nprof = rdr.Depth
        rdr.Read()
        If rdr.Depth <= nprof Then Return

        ' Skips non-element nodes until the first child, which is passed to the base reader.
        ' Reaching the parent depth first means there was no base content.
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
    ''' Must match the name written by ConvertiInXml and checked by ConvertiDaXml.
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoPaloMetQsMeyerhof"
        Else
            Return ns_prefix & ":" & "GeoPaloMetQsMeyerhof"
        End If
    End Function
#End Region

End Class

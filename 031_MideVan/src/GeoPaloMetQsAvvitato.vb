''' <summary>
''' Classe per il calcolo del metodo "Qs Avvitato".
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public NotInheritable Class GeoPaloMetQsAvvitato
    Inherits GeoPaloMetQs
    ''' <summary>
    ''' Modalità di calcolo delle resistenze
    ''' </summary>
    <Serializable()> _
    Public Enum MetodoQs
        ''' <summary>
        ''' In funzione della classificazione del terreno.
        ''' </summary>
        ''' <remarks></remarks>
        DaClassificazione
        ''' <summary>
        ''' Terreno non coesivo.
        ''' </summary>
        ''' <remarks></remarks>
        TerrenoNonCoesivo
        ''' <summary>
        ''' Terreno coesivo.
        ''' </summary>
        ''' <remarks></remarks>
        TerrenoCoesivo
    End Enum
    ''' <summary>
    ''' Scelta del metodo di calcolo del coefficiente di spinta orizzontale k
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Enum MetodoKappaNonCoe
        ''' <summary>
        ''' Valori suggeriti.
        ''' </summary>
        ''' <remarks></remarks>
        Suggerito
        ''' <summary>
        ''' Valore assegnato dall'utente.
        ''' </summary>
        ''' <remarks></remarks>
        Assegnato
    End Enum
    ''' <summary>
    ''' Scelta del metodo di calcolo dell'angolo di attrito con angolo di attrito al taglio non coesivo.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Enum MetodoDeltaNonCoe
        ''' <summary>
        ''' Valori suggeriti.
        ''' </summary>
        ''' <remarks></remarks>
        Suggerito
        ''' <summary>
        ''' Valore assegnato dall'utente.
        ''' </summary>
        ''' <remarks></remarks>
        Assegnato
    End Enum
    ''' <summary>
    ''' Scelta del metodo di calcolo del coefficiente a con resistenze al taglio non drenato coesivo.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Enum MetodoAlfaCoe
        ''' <summary>
        ''' Valore suggerito.
        ''' </summary>
        ''' <remarks></remarks>
        Suggerito
        ''' <summary>
        ''' Valore assegnato dall'utente.
        ''' </summary>
        ''' <remarks></remarks>
        Assegnato
        ''' <summary>
        ''' Suggerito o assegnato dall'utente a seconda del caso.
        ''' </summary>
        ''' <remarks></remarks>
        DaSu = Assegnato
    End Enum
    ''' <summary>
    ''' Scelta del metodo di determinazione della massima profondità di attrito costante sotto la punta del palo.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Enum MetodoZcSuD
        ''' <summary>
        ''' Il calcolo è eseguito come se fosse z &gt;= zc.
        ''' </summary>
        ''' <remarks></remarks>
        Nessuno
        ''' <summary>
        ''' La profondità critica è assegnata dall'utente.
        ''' </summary>
        ''' <remarks></remarks>
        Utente
    End Enum
    ''' <summary>
    ''' Modalità di calcolo delle resistenze
    ''' </summary>
    ''' <remarks></remarks>
    Private m_mqs As MetodoQs
    ''' <summary>
    ''' Scelta del metodo di calcolo del rapporto tensione orizzontale/tensione verticale per la determinazione della resistenza laterale.
    ''' </summary>
    ''' <remarks>k</remarks>
    Private m_mknca As MetodoKappaNonCoe
    ''' <summary>
    ''' Each quantity has a method and a Double. The fields ending in "a" belong to the shaft
    ''' without flights (Asta properties) and those ending in "s" to the flighted part (Spirale
    ''' properties). The Double is the assigned value, read only when its method is Assegnato.
    ''' </summary>
    Private m_mknca1 As Double
    Private m_mkncs As MetodoKappaNonCoe
    Private m_mkncs1 As Double
    ''' <summary>
    ''' Scelta del metodo di calcolo dell'angolo di attrito palo-terreno
    ''' per i terreni sciolti.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_mdnca As MetodoDeltaNonCoe
    Private m_mdnca1 As Double
    Private m_mdncs As MetodoDeltaNonCoe
    Private m_mdncs1 As Double
    ''' <summary>
    ''' Scelta del metodo di calcolo delle resistenze tangenziali per i terreni a grana fine.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_macca As MetodoAlfaCoe
    Private m_macca1 As Double
    Private m_maccs As MetodoAlfaCoe
    Private m_maccs1 As Double
    ''' <summary>
    ''' Scelta del metodo di determinazione della massima profondità di attrito costante sotto la punta del palo.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_mzc As MetodoZcSuD
    ''' <summary>
    ''' Rapporto fra profondità critica e diametro per portanza limite di riferimento.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_zc0 As Double
    ''' <summary>
    ''' Stringa rappresentante il nome del metodo.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Nome() As String
        Return "Avvitato"
    End Function
    ''' <summary>
    ''' Stringa rappresentante una descrizione del metodo.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Descrizione() As String
        Return "La portata per attrito laterale viene calcolata ricorrendo ai risultati di " & _
            "ricerche sperimentali e all'empirismo, sui quali si basa la trattazione presente in letteratura. " & _
            "Il contributo laterale viene suddiviso in due aliquote, quella dei tratti con spire e quella dei tratti in cui il fusto ne è privo. " & _
            "Questo metodo e' applicabile a terreni coesivi e non coesivi, solo per pali infissi per avvitamento."
    End Function
    ''' <summary>
    ''' Inserisce nella relazione una esauriente descrizione del metodo.
    ''' </summary>
    ''' <param name="rl"></param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)
        Dim par As RelEParagrafo

        par = New RelEParagrafo(rl)
        ' The coefficients quoted in this text (k = K0 and delta = phi' on flights; 0.7K0 and 2/3
        ' phi' on the shaft) are the suggested values in CalcolaCoefK and CalcolaCoefD and should
        ' change with them.
        par.Inserisci("La portata per attrito laterale dei pali infissi per avvitamento, viene calcolata ricorrendo ai risultati di " & _
            "ricerche sperimentali e all'empirismo, sui quali si basa la trattazione presente in letteratura. " & _
            "Il contributo laterale viene suddiviso in due aliquote, quella dei tratti con spire e quella dei tratti in cui il fusto ne è privo. ")
        par.Inserisci("Nei terreni sciolti, l'attrito laterale è valutato in termini di tensioni efficaci, in funzione ")
        par.Inserisci("di un coefficiente di spinta orizzontale k, dell'angolo di attrito palo-terreno ")
        ' With the Greek style, "d", "s", "j" and "a" print as delta, sigma, phi and alpha. That
        ' is why single Latin letters are inserted here and in RelFormula.
        par.Inserisci("d", RelStileTes.RelCarTipo.Greco)
        par.Inserisci(" e della tensione verticale efficace ")
        par.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        par.Inserisci("'")
        par.Inserisci("v", RelStileTes.RelPosTesto.Pedice)
        par.Inserisci(". Nel tratto a spirale, usualmente si può porre k = k")
        par.Inserisci("0", RelStileTes.RelPosTesto.Pedice)
        par.Inserisci(", ")
        par.Inserisci("d", RelStileTes.RelCarTipo.Greco)
        par.Inserisci(" = ")
        par.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        par.Inserisci("', e superficie laterale valutata in funzione del diametro della spira. ")
        par.Inserisci("Lungo l'asta del palo (tratto privo di spire), normalmente si pone k = 0.7k")
        par.Inserisci("0", RelStileTes.RelPosTesto.Pedice)
        par.Inserisci(", ")
        par.Inserisci("d", RelStileTes.RelCarTipo.Greco)
        par.Inserisci("=2/3")
        par.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        par.Inserisci("', e superficie laterale valutata in funzione del diametro dell'asta. ")
        par.Inserisci("Per terreni coesivi, l'attrito laterale è valutato in termini di tensioni totali, " & _
                      "utilizzando la resistenza al taglio non drenata s")
        par.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
        par.Inserisci(", moltiplicata per un coefficiente di adesione ")
        par.Inserisci("a", RelStileTes.RelCarTipo.Greco)
        par.Inserisci(". In condizioni drenate, viene inoltre valutata la profondità critica z")
        par.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        par.Inserisci(" oltre cui l'attrito rimane costante, secondo il diametro del palo.")
        par.Inserisci(" Questo metodo e' applicabile a terreni non coesivi e coesivi, solo per pali infissi per avvitamento.")
        '
        ' La formularizzazione & il commento formulario.
        RelFormula(rl)
    End Sub
    ''' <summary>
    ''' Relazione: formulario.
    ''' </summary>
    ''' <param name="rl"></param>
    ''' <remarks></remarks>
    Private Overloads Shared Sub RelFormula(ByVal rl As IRelInsElementi)
        ' Writes one formula paragraph for non-cohesive soil and one for cohesive soil. Each
        ' paragraph is built from RelTesto pieces so that subscripts and Greek letters can carry
        ' their own style.
        Dim par As RelEParagrafo
        Dim t As RelTesto
        '
        ' Portata non coesivo
        '
        par = New RelEParagrafo()
        '
        ' -- f(s,lim)
        '
        t = New RelTesto()
        t.Stringa = "f"
        par.Inserisci(t)
        t = New RelTesto
        t.Stringa = "s,lim"
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(t)
        '
        ' -- = k tan(d)s'v0 (terreno non coesivo)
        '
        t = New RelTesto()
        t.Stringa = " = k tan("
        par.Inserisci(t)
        t = New RelTesto()
        t.Stringa = "d"
        t.StileCrea()
        t.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        par.Inserisci(t)
        t = New RelTesto()
        t.Stringa = ") "
        par.Inserisci(t)
        t = New RelTesto()
        t.Stringa = "s"
        t.StileCrea()
        t.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        par.Inserisci(t)
        t = New RelTesto()
        t.Stringa = "'"
        par.Inserisci(t)
        t = New RelTesto()
        t.Stringa = "v0"
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(t)
        t = New RelTesto()
        t.Stringa = " (terreno non coesivo)"
        par.Inserisci(t)
        rl.Aggiungi(par)
        '
        ' Portata coesivo
        '
        par = New RelEParagrafo()
        '
        ' -- f(s,lim)
        '
        t = New RelTesto()
        t.Stringa = "f"
        par.Inserisci(t)
        t = New RelTesto
        t.Stringa = "s,lim"
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(t)
        '
        ' -- = a s(u) (terreno coesivo)
        '
        t = New RelTesto()
        t.Stringa = " = "
        par.Inserisci(t)
        t = New RelTesto()
        t.Stringa = "a"
        t.StileCrea()
        t.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        par.Inserisci(t)
        t = New RelTesto()
        t.Stringa = " s"
        par.Inserisci(t)
        t = New RelTesto()
        t.Stringa = "u"
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        par.Inserisci(t)
        t = New RelTesto()
        t.Stringa = " (terreno coesivo)"
        par.Inserisci(t)
        rl.Aggiungi(par)
    End Sub
    ''' <summary>
    ''' Indica se il metodo è indicato per la modalità di messa in opera ms e la classificazione del terreno cd.
    ''' </summary>
    ''' <param name="ms"></param>
    ''' <param name="ct"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Indicato(ByVal ms As ModEsecPalo, ByVal ct As GeoClasseTerreno) As MCalIndicazione
        ' Only coarse-grained or fine-grained soils with screwed installation are marked Indicato.
        ' Highly organic soil returns NonIndicato here, even though CalcolaFs treats it as
        ' cohesive.
        If ct.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa _
            OrElse ct.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine Then
            If ms = ModEsecPalo.Avvitato Then
                Return MCalIndicazione.Indicato
            End If
        End If
        Return MCalIndicazione.NonIndicato
    End Function
    ''' <summary>
    ''' Indica non indicato se il metodo è eseguito su terreni rocciosi.
    ''' </summary>
    ''' <param name="ms"></param>
    ''' <param name="ct"></param>
    ''' <returns>Non indicato.</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Indicato(ByVal ms As ModEsecPalo, ByVal ct As GeoClasseRoccia) As MCalIndicazione
        Return MCalIndicazione.NonIndicato
    End Function
    ''' <summary>
    ''' Calcolo del coefficiente di spinta k.
    ''' </summary>
    ''' <param name="mknca"></param>
    ''' <param name="mknca1"></param>
    ''' <param name="mkncs"></param>
    ''' <param name="mkncs1"></param>
    ''' <param name="tmat"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CalcolaCoefK(ByVal mknca As MetodoKappaNonCoe, ByVal mknca1 As Double, _
                                    ByVal mkncs As MetodoKappaNonCoe, ByVal mkncs1 As Double, _
                                    ByVal tmat As TipoMatAttrito) As Double
        ' Flight steel or soil as friction material selects the flight settings, with suggested
        ' value 1.0 (k = K0). Any other material selects the shaft settings, with suggested 0.7.
        ' The Double in each pair is read only when its method is Assegnato.
        If tmat = TipoMatAttrito.SpiraViteAcciaio OrElse tmat = TipoMatAttrito.Terreno Then
            Select Case mkncs
                Case MetodoKappaNonCoe.Assegnato
                    Return mkncs1
                Case Else
                    Return 1.0
            End Select
        Else
            Select Case mknca
                Case MetodoKappaNonCoe.Assegnato
                    Return mknca1
                Case Else
                    Return 0.7
            End Select
        End If
    End Function
    ''' <summary>
    ''' Calcolo del coefficiente per l'angolo di attrito palo-terreno.
    ''' </summary>
    ''' <param name="mdnca"></param>
    ''' <param name="mdnca1"></param>
    ''' <param name="mdncs"></param>
    ''' <param name="mdncs1"></param>
    ''' <param name="tmat"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CalcolaCoefD(ByVal mdnca As MetodoDeltaNonCoe, ByVal mdnca1 As Double, _
                                     ByVal mdncs As MetodoDeltaNonCoe, ByVal mdncs1 As Double, _
                                     ByVal tmat As TipoMatAttrito) As Double
        ' The result multiplies phi in degrees before the tangent is taken. The suggested value is
        ' 1.0 (delta = phi') on flights and 0.667, about 2/3, on the shaft.
        If tmat = TipoMatAttrito.SpiraViteAcciaio OrElse tmat = TipoMatAttrito.Terreno Then
            Select Case mdncs
                Case MetodoDeltaNonCoe.Assegnato
                    Return mdncs1
                Case Else
                    Return 1.0
            End Select
        Else
            Select Case mdnca
                Case MetodoDeltaNonCoe.Assegnato
                    Return mdnca1
                Case Else
                    Return 0.667
            End Select
        End If
    End Function
    ''' <summary>
    ''' Calcolo del coefficiente di adesione
    ''' </summary>
    ''' <param name="macca"></param>
    ''' <param name="macca1"></param>
    ''' <param name="maccs"></param>
    ''' <param name="maccs1"></param>
    ''' <param name="su"></param>
    ''' <param name="tmat">Materiale di attrito: spira e terreno scelgono il valore per il tratto con spire.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function CalcolaAlfa(ByVal macca As MetodoAlfaCoe, ByVal macca1 As Double, _
                                     ByVal maccs As MetodoAlfaCoe, ByVal maccs1 As Double, _
                                     ByVal su As Double, ByVal tmat As TipoMatAttrito) As Double
        ' The adhesion coefficient follows the same material rule: suggested 1.0 on flights and
        ' 0.75 on the shaft.
        If tmat = TipoMatAttrito.SpiraViteAcciaio OrElse tmat = TipoMatAttrito.Terreno Then
            Select Case maccs
                Case MetodoAlfaCoe.Assegnato
                    Return maccs1
                Case Else
                    Return 1.0
            End Select
        Else
            Select Case macca
                Case MetodoAlfaCoe.Assegnato
                    Return macca1
                Case Else
                    Return 0.75
            End Select
        End If
    End Function
    ''' <summary>
    ''' Cotruttore del metodo "Qs" di Avvitato punti standard.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The stored shaft values equal the suggested ones (0.7, 0.667, 0.75) and the flight
        ' values equal 1.0. Switching a method to Assegnato therefore gives the same result until
        ' the value is edited. The critical depth is 12 diameters.
        Me.New(MetodoQs.DaClassificazione, _
               MetodoKappaNonCoe.Suggerito, 0.7, _
               MetodoKappaNonCoe.Suggerito, 1.0, _
               MetodoDeltaNonCoe.Suggerito, 0.667, _
               MetodoDeltaNonCoe.Suggerito, 1.0, _
               MetodoAlfaCoe.Suggerito, 0.75, _
               MetodoAlfaCoe.Suggerito, 1.0, _
               MetodoZcSuD.Utente, 12)
    End Sub
    ''' <summary>
    ''' Costruttore del metodo "Qs" di Avvitato.
    ''' </summary>
    ''' <param name="mqs"></param>
    ''' <param name="mknca"></param>
    ''' <param name="mknca1"></param>
    ''' <param name="mkncs"></param>
    ''' <param name="mkncs1"></param>
    ''' <param name="mdnca"></param>
    ''' <param name="mdnca1"></param>
    ''' <param name="mdncs"></param>
    ''' <param name="mdncs1"></param>
    ''' <param name="macca"></param>
    ''' <param name="macca1"></param>
    ''' <param name="maccs"></param>
    ''' <param name="maccs1"></param>
    ''' <param name="mzc"></param>
    ''' <param name="zc0"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal mqs As MetodoQs, _
                   ByVal mknca As MetodoKappaNonCoe, ByVal mknca1 As Double, _
                   ByVal mkncs As MetodoKappaNonCoe, ByVal mkncs1 As Double, _
                   ByVal mdnca As MetodoDeltaNonCoe, ByVal mdnca1 As Double, _
                   ByVal mdncs As MetodoDeltaNonCoe, ByVal mdncs1 As Double, _
                   ByVal macca As MetodoAlfaCoe, ByVal macca1 As Double, _
                   ByVal maccs As MetodoAlfaCoe, ByVal maccs1 As Double, _
                   ByVal mzc As MetodoZcSuD, ByVal zc0 As Double)
        Me.m_mqs = mqs
        Me.m_mknca = mknca
        Me.m_mknca1 = mknca1
        Me.m_mkncs = mkncs
        Me.m_mkncs1 = mkncs1
        Me.m_mdnca = mdnca
        Me.m_mdnca1 = mdnca1
        Me.m_mdncs = mdncs
        Me.m_mdncs1 = mdncs1
        Me.m_macca = macca
        Me.m_macca1 = macca1
        Me.m_maccs = maccs
        Me.m_maccs1 = maccs1
        Me.m_mzc = mzc
        Me.m_zc0 = zc0
    End Sub
    Public Sub New(ByVal m As GeoPaloMetQsAvvitato)
        ' The base class state is copied by the base copy constructor. Only the fields of this
        ' class are copied below.
        MyBase.New(m)
        Me.m_mqs = m.m_mqs
        Me.m_mknca = m.m_mknca
        Me.m_mknca1 = m.m_mknca1
        Me.m_mkncs = m.m_mkncs
        Me.m_mkncs1 = m.m_mkncs1
        Me.m_mdnca = m.m_mdnca
        Me.m_mdnca1 = m.m_mdnca1
        Me.m_mdncs = m.m_mdncs
        Me.m_mdncs1 = m.m_mdncs1
        Me.m_macca = m.m_macca
        Me.m_macca1 = m.m_macca1
        Me.m_maccs = m.m_maccs
        Me.m_maccs1 = m.m_maccs1
        Me.m_mzc = m.m_mzc
        Me.m_zc0 = m.m_zc0
    End Sub
    ''' <summary>
    ''' Modalità di calcolo delle resistenze
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property MetQs() As MetodoQs
        Get
            Return Me.m_mqs
        End Get
        Set(ByVal value As MetodoQs)
            Me.m_mqs = value
        End Set
    End Property
    ''' <summary>
    ''' Scelta del metodo per il calcolo delle resistenze orizzontali nel caso di terreni non coesivi nel tratto privo di spire.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property MetKappaAsta() As MetodoKappaNonCoe
        Get
            Return Me.m_mknca
        End Get
        Set(ByVal value As MetodoKappaNonCoe)
            Me.m_mknca = value
        End Set
    End Property
    ''' <summary>
    ''' Valore del coefficiente di adesione assegnato dall'utente nel
    ''' calcolo delle resistenze orizzontali per i terreni non coesivi.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property CoefKappaAssegnatoAsta() As Double
        Get
            Return Me.m_mknca1
        End Get
        Set(ByVal value As Double)
            Me.m_mknca1 = value
        End Set
    End Property
    ''' <summary>
    ''' Scelta del metodo per il calcolo delle resistenze orizzontali nel caso di terreni non coesivi nel tratto con spire.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property MetKappaSpirale() As MetodoKappaNonCoe
        Get
            Return Me.m_mkncs
        End Get
        Set(ByVal value As MetodoKappaNonCoe)
            Me.m_mkncs = value
        End Set
    End Property
    ''' <summary>
    ''' Valore del coefficiente di adesione assegnato dall'utente nel
    ''' calcolo delle resistenze orizzontali per i terreni non coesivi.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property CoefKappaAssegnatoSpirale() As Double
        Get
            Return Me.m_mkncs1
        End Get
        Set(ByVal value As Double)
            Me.m_mkncs1 = value
        End Set
    End Property
    ''' <summary>
    ''' Scelta del metodo per il calcolo delle resistenze orizzontali nel caso di terreni non coesivi.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property MetDeltaAsta() As MetodoDeltaNonCoe
        Get
            Return Me.m_mdnca
        End Get
        Set(ByVal value As MetodoDeltaNonCoe)
            Me.m_mdnca = value
        End Set
    End Property
    ''' <summary>
    ''' Valore dell'angolo di attrito del'utente nel
    ''' calcolo delle resistenze orizzontali per i terreni non coesivi.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property CoefDeltaAssegnatoAsta() As Double
        Get
            Return Me.m_mdnca1
        End Get
        Set(ByVal value As Double)
            Me.m_mdnca1 = value
        End Set
    End Property
    ''' <summary>
    ''' Scelta del metodo per il calcolo delle resistenze orizzontali nel caso di terreni non coesivi.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property MetDeltaSpirale() As MetodoDeltaNonCoe
        Get
            Return Me.m_mdncs
        End Get
        Set(ByVal value As MetodoDeltaNonCoe)
            Me.m_mdncs = value
        End Set
    End Property
    ''' <summary>
    ''' Valore dell'angolo di attrito del'utente nel
    ''' calcolo delle resistenze orizzontali per i terreni non coesivi.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property CoefDeltaAssegnatoSpirale() As Double
        Get
            Return Me.m_mdncs1
        End Get
        Set(ByVal value As Double)
            Me.m_mdncs1 = value
        End Set
    End Property
    ''' <summary>
    ''' Scelta del metodo per il calcolo delle resistenze orizzontali nel caso di terreni non coesivi.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property MetAlfaAsta() As MetodoAlfaCoe
        Get
            Return Me.m_macca
        End Get
        Set(ByVal value As MetodoAlfaCoe)
            Me.m_macca = value
        End Set
    End Property
    ''' <summary>
    ''' Valore dell'angolo di attrito del'utente nel
    ''' calcolo delle resistenze orizzontali per i terreni non coesivi.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property CoefAlfaAssegnatoAsta() As Double
        Get
            Return Me.m_macca1
        End Get
        Set(ByVal value As Double)
            Me.m_macca1 = value
        End Set
    End Property
    ''' <summary>
    ''' Scelta del metodo per il calcolo delle resistenze orizzontali nel caso di terreni non coesivi.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property MetAlfaSpirale() As MetodoAlfaCoe
        Get
            Return Me.m_maccs
        End Get
        Set(ByVal value As MetodoAlfaCoe)
            Me.m_maccs = value
        End Set
    End Property
    ''' <summary>
    ''' Valore dell'angolo di attrito del'utente nel
    ''' calcolo delle resistenze orizzontali per i terreni non coesivi.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property CoefAlfaAssegnatoSpirale() As Double
        Get
            Return Me.m_maccs1
        End Get
        Set(ByVal value As Double)
            Me.m_maccs1 = value
        End Set
    End Property
    ''' <summary>
    ''' Valore del rapporto zc/D fra profondità critica e diametro per portanza limite di riferimento.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property MetZcSuD() As MetodoZcSuD
        Get
            Return Me.m_mzc
        End Get
        Set(ByVal value As MetodoZcSuD)
            Me.m_mzc = value
        End Set
    End Property
    ''' <summary>
    ''' Valore del rapporto zc/D fra profondità critica e diametro per portanza limite di riferimento.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property MetZcSuD0Rapporto() As Double
        Get
            Return Me.m_zc0
        End Get
        Set(ByVal value As Double)
            Me.m_zc0 = value
        End Set
    End Property
    ''' <summary>
    ''' Terreno non coesivo
    ''' </summary>
    ''' <param name="dp"></param>
    ''' <param name="ida"></param>
    ''' <param name="iqc"></param>
    ''' <param name="fsic"></param>
    ''' <param name="rel"></param>
    ''' <param name="eer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalcolaFsNon(ByVal dp As GeoDatiPalo, _
                                  ByVal ida As Integer, ByVal iqc As Integer, _
                                  ByVal fsic As GeoPalo.OpzCalcolo, _
                                  ByVal rel As GeoPalo.OpzRelazione, _
                                  ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim k0x, deltax, k0c, deltac, zc As Double
        Dim s1v() As Double
        Dim k0() As Double
        Dim phi() As Double
        Dim i As Integer
        Dim zvis As Double
        '
        zvis = dp.QcZ(iqc).Coordinata
        '
        zc = CalcolaZc(Me.m_mzc, Me.m_zc0, dp)
        '
        Dim mq As Geo.TipoMatAttrito = dp.QcMatAttritoQsc(iqc)
        Dim mt As Geo.TipoMatAttrito = dp.QcMatAttritoQst(iqc)
        k0c = CalcolaCoefK(Me.m_mknca, Me.m_mknca1, _
                            Me.m_mkncs, Me.m_mkncs1, mq)
        k0x = CalcolaCoefK(Me.m_mknca, Me.m_mknca1, _
                                            Me.m_mkncs, Me.m_mkncs1, mt)
        deltac = CalcolaCoefD(Me.m_mdnca, Me.m_mdnca1, _
                                            Me.m_mdncs, Me.m_mdncs1, mq)
        deltax = CalcolaCoefD(Me.m_mdnca, Me.m_mdnca1, _
                                            Me.m_mdncs, Me.m_mdncs1, mt)
        '
        ReDim s1v(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
        ReDim k0(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
        ReDim phi(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
        '
        ' Ciclo sui terreni
        '
        For i = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
            '
            ' Ricava phi e k0 per il valore corrente
            '
            CalcolaFiK0S1vNon(dp, iqc, fsic, zc, i, phi(i), k0(i), s1v(i))
            '
            ' Intensità dell'attrito e coeff. adesione.
            '
            Dim kc, kx As Double
            ' Compression friction is k0c·K0·tan(deltac·phi)·sigma'v, with the angle turned from
            ' degrees to radians. Example: phi 30°, deltac 0.667 gives about 20°, tan about 0.364;
            ' K0 0.5, k0c 0.7, sigma'v 100 give about 12.7.
            kc = k0c * k0(i) * Math.Tan(deltac * phi(i) * Math.PI / 180) * s1v(i)
            ' Only the tension value is multiplied by QsCoeffTraz. It also uses the coefficients
            ' chosen for the tension material (QcMatAttritoQst), which can differ from the
            ' compression ones.
            kx = k0x * k0(i) * Math.Tan(deltax * phi(i) * Math.PI / 180) * s1v(i) * fsic.QsCoeffTraz
            '
            ' Assegnazione dell'attrito.
            '
            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = kc
            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = kx
        Next i
        '
        ' Scrive la tabella dell'attrito sul terreno.
        '
        If Not rel Is Nothing Then
            Dim op As UMis.OpzTesto
            op = op.Predefinito
            op.OpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.CifreDecimali
            '
            Dim rp As RelEParagrafo

            rp = New RelEParagrafo(rel.Relazione)
            '
            ' -- Quota critica.
            If Me.m_mzc <> MetodoZcSuD.Nessuno Then
                rp.Inserisci("La quota critica z")
                rp.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
                rp.Inserisci(" vale ")
                rp.Inserisci(zc, UMisConvenzioni.Tipologia.Quota, rel.UMConvenzioni, op)
                rp.Inserisci(". La quota di interesse (")
                rp.Inserisci(zvis, UMisConvenzioni.Tipologia.Quota, rel.UMConvenzioni, op)
                ' A lower coordinate is reported as below the critical depth. This is the same
                ' test that fixes the stress at zc in CalcolaFiK0S1vNon.
                If zvis < zc Then
                    rp.Inserisci(") è al di sotto della profondità critica, perciò nei calcoli si usa z")
                    rp.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
                    rp.Inserisci(". ")
                Else
                    rp.Inserisci(") è al di sopra della profondità critica. ")
                End If
            End If

            ' A single value is described in a paragraph. Several values, or none, produce a table
            ' plus a list. With CuNumero 0 the arrays are empty, nothing is computed, and the
            ' table has only its header row.
            If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
                rp.Inserisci("L'angolo di attrito palo terreno è assunto pari a ")
                ' The multiplier is printed only when it is not exactly 1.0, so an assigned 1.0
                ' reads as plain phi'.
                If deltac <> 1.0 Then rp.Inserisci(String.Format("{0:N3}×", deltac))
                rp.Inserisci("j", RelStileTes.RelCarTipo.Greco)
                rp.Inserisci("'")
                ' Subscript d when the FsTerreno correction was applied to phi, k otherwise,
                ' matching the angle used in the calculation.
                If fsic.UsaFsTerreno Then
                    rp.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
                Else
                    rp.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
                End If
                rp.Inserisci(" (angolo di resistenza al taglio) = ")
                If deltac <> 1.0 Then
                    rp.Inserisci(String.Format("{0:N3}×", deltac))
                    rp.Inserisci(phi(0), UMisGrandezza.AngoloPiano, rel.UMSistema, op.OpzioniNumero)
                    rp.Inserisci(" = ")
                    rp.Inserisci(deltac * phi(0), UMisGrandezza.AngoloPiano, rel.UMSistema, op.OpzioniNumero)
                Else
                    rp.Inserisci(phi(0), UMisGrandezza.AngoloPiano, rel.UMSistema, op.OpzioniNumero)
                End If
                rp.Inserisci(". Il coefficiente di spinta K è assunto pari a ")
                If k0c <> 1.0 Then
                    rp.Inserisci(String.Format("{0:N3}×", k0c))
                End If
                rp.Inserisci("K")
                rp.Inserisci("0", RelStileTes.RelPosTesto.Pedice)
                rp.Inserisci(" (coeff. di spinta a riposo) = ")
                If k0c <> 1.0 Then
                    rp.Inserisci(String.Format("{0:N3}×{1:N3} = {2:N3}. ", k0c, k0(0), k0c * k0(0)))
                Else
                    rp.Inserisci(String.Format("{0:N3}. ", k0(0)))
                End If
                rp.Inserisci("La tensione verticale efficace vale ")
                rp.Inserisci("s", RelStileTes.RelCarTipo.Greco)
                rp.Inserisci("'")
                rp.Inserisci("v", RelStileTes.RelPosTesto.Pedice)
                rp.Inserisci(" = ")
                rp.Inserisci(s1v(0), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op)
                rp.Inserisci(". ")
                rp.Inserisci("L'attrito laterale calcolato vale ")
                rp.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(0, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op)
                rp.Inserisci(".")

            Else
                ' The table and the list show only compression quantities (deltac, k0c, QcFsc).
                ' Tension friction is computed but not printed.
                Dim tbl As RelETabella
                Dim rg As RelTabRiga
                Dim ct As RelTabCella
                tbl = New RelETabella(rel.Relazione)
                rg = New RelTabRiga(tbl)
                ct = New RelTabCella(rg)
                ct.StileCrea()
                ct.Stile.SfoColore = Drawing.Color.LightGray
                ct.Inserisci("j", RelStileTes.RelCarTipo.Greco)
                ct.Inserisci("' ")
                If fsic.UsaFsTerreno Then
                    ct.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
                Else
                    ct.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
                End If
                ct = New RelTabCella(rg)
                ct.StileCrea()
                ct.Stile.SfoColore = Drawing.Color.LightGray
                ct.Inserisci("d", RelStileTes.RelCarTipo.Greco)
                ct.Inserisci(UMisGrandezza.AngoloPiano, rel.UMSistema, op.OpzioniSimbolo)
                ct = New RelTabCella(rg)
                ct.StileCrea()
                ct.Stile.SfoColore = Drawing.Color.LightGray
                ct.Inserisci("K")
                ct = New RelTabCella(rg)
                ct.StileCrea()
                ct.Stile.SfoColore = Drawing.Color.LightGray
                ct.Inserisci("K")
                ct.Inserisci("0", RelStileTes.RelPosTesto.Pedice)
                ct = New RelTabCella(rg)
                ct.StileCrea()
                ct.Stile.SfoColore = Drawing.Color.LightGray
                ct.Inserisci("s", RelStileTes.RelCarTipo.Greco)
                ct.Inserisci("'")
                ct.Inserisci("v", RelStileTes.RelPosTesto.Pedice)
                ct.Inserisci(UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op.OpzioniSimbolo)
                '
                ' Ciclo sui terreni
                '
                For i = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    rg = New RelTabRiga(tbl)
                    ct = New RelTabCella(rg)
                    ct.Inserisci(phi(i), UMisGrandezza.AngoloPiano, rel.UMSistema, op.OpzioniNumero)
                    ct = New RelTabCella(rg)
                    ct.Inserisci(deltac * phi(i), UMisGrandezza.AngoloPiano, rel.UMSistema, op.OpzioniNumero)
                    ct = New RelTabCella(rg)
                    ct.Inserisci(String.Format("{0:N3}", k0c * k0(i)))
                    ct = New RelTabCella(rg)
                    ct.Inserisci(String.Format("{0:N3}", k0(i)))
                    ct = New RelTabCella(rg)
                    ct.Inserisci(s1v(i), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op.OpzioniNumero)
                Next i
                rp = New RelEParagrafo(rel.Relazione)
                rp.Inserisci("I valori di attrito laterale calcolati sono: ")
                For i = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    If i > 0 Then rp.Inserisci(", ")
                    rp.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op.OpzioniNumero)
                Next i
                rp.Inserisci(" ")
                rp.Inserisci(UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op.OpzioniSimbolo)
                rp.Inserisci(".")
            End If

        End If
        '
        Return True
    End Function
    ''' <summary>
    ''' Terreno coesivo.
    ''' </summary>
    ''' <param name="dp"></param>
    ''' <param name="ida"></param>
    ''' <param name="iqc"></param>
    ''' <param name="fsic"></param>
    ''' <param name="rel"></param>
    ''' <param name="eer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalcolaFsCoe(ByVal dp As GeoDatiPalo, _
                                  ByVal ida As Integer, ByVal iqc As Integer, _
                                  ByVal fsic As GeoPalo.OpzCalcolo, _
                                  ByVal rel As GeoPalo.OpzRelazione, _
                                  ByVal eer As IErrAscoltatoreEsteso) As Boolean
        ' With CuNumero 0 these arrays are empty and the loop below does not run.
        Dim su(), aac(), aat() As Double
        Dim i As Integer
        Dim zvis As Double
        '
        zvis = dp.QcZ(iqc).Coordinata
        '
        ReDim su(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
        ReDim aac(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
        ReDim aat(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1)
        '
        ' Tratta Strato per strato.
        ' Ricava il coefficiente e la tensione per il valore corrente
        '
        For i = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
            Dim x, c As Double
            '
            CalcolaSuAlfaCoe(dp, iqc, fsic, i, su(i), aac(i), aat(i))
            ' Compression friction is alpha·su. Example: su 50 and alpha 0.75 give 37.5. The
            ' cohesive rules do not use the critical depth.
            c = aac(i) * su(i)
            ' As in the non-cohesive case, only tension is scaled by QsCoeffTraz, with alpha
            ' chosen for the tension material.
            x = aat(i) * su(i) * fsic.QsCoeffTraz
            '
            ' Assegnazione dell'attrito.
            '
            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = c
            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = x
        Next
        '
        ' Scrive la tabella dell'attrito sul terreno.
        '
        If Not rel Is Nothing Then
            Dim op As UMis.OpzTesto
            op = op.Predefinito
            op.OpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.CifreDecimali
            '
            Dim rp As RelEParagrafo
            rp = New RelEParagrafo(rel.Relazione)
            '
            If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
                rp.Inserisci("Il coefficiente di adesione ")
                rp.Inserisci("a", RelStileTes.RelCarTipo.Greco)
                rp.Inserisci(String.Format(" vale {0:N3}. ", aac(0)))
                rp.Inserisci("La resistenza al taglio non drenata vale ")
                rp.Inserisci("s")
                rp.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
                ' Subscript d when su was corrected by FsTerreno, k otherwise, as in
                ' CalcolaSuAlfaCoe.
                If fsic.UsaFsTerreno Then
                    rp.Inserisci(",d", RelStileTes.RelPosTesto.Pedice)
                Else
                    rp.Inserisci(",k", RelStileTes.RelPosTesto.Pedice)
                End If
                rp.Inserisci(" = ")
                rp.Inserisci(su(0), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op)
                rp.Inserisci(". ")

                rp.Inserisci("L'attrito laterale calcolato vale ")
                rp.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(0, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op)
                rp.Inserisci(".")
            Else
                Dim tbl As RelETabella
                Dim rg As RelTabRiga
                Dim ct As RelTabCella
                tbl = New RelETabella(rel.Relazione)
                rg = New RelTabRiga(tbl)
                ct = New RelTabCella(rg)
                ct.StileCrea()
                ct.Stile.SfoColore = Drawing.Color.LightGray
                ct.Inserisci("a", RelStileTes.RelCarTipo.Greco)
                ct = New RelTabCella(rg)
                ct.StileCrea()
                ct.Stile.SfoColore = Drawing.Color.LightGray
                ct.Inserisci("s")
                ct.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
                If fsic.UsaFsTerreno Then
                    ct.Inserisci(",d", RelStileTes.RelPosTesto.Pedice)
                Else
                    ct.Inserisci(",k", RelStileTes.RelPosTesto.Pedice)
                End If
                ct.Inserisci(UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op.OpzioniSimbolo)
                For i = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    rg = New RelTabRiga(tbl)
                    ct = New RelTabCella(rg)
                    ct.Inserisci(String.Format("{0:N3}", aac(i)))
                    ct = New RelTabCella(rg)
                    ct.Inserisci(su(i), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op.OpzioniNumero)
                Next
                rp = New RelEParagrafo(rel.Relazione)
                rp.Inserisci("I valori di attrito laterale calcolati sono: ")
                For i = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    If i > 0 Then rp.Inserisci(", ")
                    rp.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op.OpzioniNumero)
                Next
                rp.Inserisci(" ")
                rp.Inserisci(UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, op.OpzioniSimbolo)
                rp.Inserisci(".")
            End If
        End If
        '
        Return True
    End Function
    ''' <summary>
    ''' Restituisce la profondità critica a partre dal valore della profondità critica sotto la punta.
    ''' </summary>
    ''' <param name="mzc"></param>
    ''' <param name="zc0"></param>
    ''' <param name="dp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Overloads Shared Function CalcolaZc(ByVal mzc As MetodoZcSuD, ByVal zc0 As Double, ByVal dp As GeoDatiPalo) As Double
        Select Case mzc
            Case MetodoZcSuD.Utente
                Dim diam, zp0 As Double
                zp0 = dp.PaTerZ0
                diam = dp.QcDiamPaloQscMed
                ' The critical depth lies zc0 mean diameters below PaTerZ0. Example: PaTerZ0 = 0,
                ' zc0 = 12 and QcDiamPaloQscMed = 0.4 give zc = -4.8.
                Return zp0 - zc0 * diam
            Case Else
                ' With Nessuno the threshold becomes PaZ1, so the stress is fixed only for points
                ' whose coordinate is below PaZ1.
                Return dp.PaZ1
        End Select

    End Function
    ''' <summary>
    ''' Restituisce phi, k0 & sig1v sotto l'ipotesi di terreno non coesivo per la posizione iz, icu.
    ''' </summary>
    ''' <param name="dp">Dati palo</param>
    ''' <param name="iqc">Indice del carico elementare.</param>
    ''' <param name="fsic"></param>
    ''' <param name="zc"></param>
    ''' <param name="icu">Indice del terreno.</param>
    ''' <param name="fi">Angolo di attrito.</param>
    ''' <param name="k0">Coefficiente di spinta in quiete.</param>
    ''' <param name="s1v">Pressione verticale efficace.</param>
    ''' <remarks></remarks>
    Private Sub CalcolaFiK0S1vNon(ByVal dp As GeoDatiPalo, _
                                  ByVal iqc As Integer, _
                                  ByVal fsic As GeoPalo.OpzCalcolo, _
                                  ByVal zc As Double, _
                                  ByVal icu As Integer, _
                                  ByRef fi As Double, _
                                  ByRef k0 As Double, _
                                  ByRef s1v As Double)
        Dim s1, u1 As Double ' Tensioni totale e neutra.
        Dim t As GeoTerreno = Nothing, fl As GeoFluido
        Dim d As Double
        '
        ' Inizzializzazioni.
        '
        fi = 0
        k0 = 0
        s1v = 0
        '
        ' Se il terreno non è al di sotto della quota critica si assume
        ' la tensione verticale alla quota Zc
        '
        If dp.QcZ(iqc).Coordinata < zc Then
            fl = Nothing
            dp.DatiQuota(zc, s1, u1, t, fl)
            ' DatiQuota may return the layer found at zc in t. Replacing it with the point's own
            ' layer means phi and OCR come from the soil at the point, and only the stress comes
            ' from zc.
            t = dp.QcStrato(iqc)
            ' Effective stress is clamped at zero when pore pressure exceeds total stress, so this
            ' term never turns negative.
            s1v = Math.Max(s1 - u1, 0.0)
        Else
            t = dp.QcStrato(iqc)
            s1v = dp.QcTensSigma1v(iqc)
        End If
        '
        ' Angolo di attrito.
        '
        d = 1
        If Not t Is Nothing Then
            fi = t.Fi(icu)
            ' The FsTerreno correction is applied before K0 is computed, so both K0 and the
            ' tangent use the corrected angle. The report marks this case with the subscript d.
            If fsic.UsaFsTerreno Then
                fi = fsic.FsTerreno.FiCorretto(fi)
            End If
            d = t.OCR
        End If
        '
        ' Coefficiente di spinta in quiete.
        '
        k0 = Geo.K0Jaky(fi, d, 0.5)
    End Sub
    ''' <summary>
    ''' Calcola su & alfac & alfat.
    ''' </summary>
    ''' <param name="dp">Dati palo.</param>
    ''' <param name="iqc">Indice del carico elementare.</param>
    ''' <param name="icu">Indice del terreno.</param>
    ''' <param name="su">Resistenza al taglio non drenata.</param>
    ''' <param name="alfac">Coefficiente di adesione.</param>
    ''' <remarks></remarks>
    Private Sub CalcolaSuAlfaCoe(ByVal dp As GeoDatiPalo, _
                                 ByVal iqc As Integer, _
                                 ByVal fsic As GeoPalo.OpzCalcolo, _
                                 ByVal icu As Integer, _
                                 ByRef su As Double, ByRef alfac As Double, _
                                 ByRef alfat As Double)
        Dim st As GeoTerreno
        '
        ' Inizzializzazioni.
        '
        su = 0
        alfac = 0
        alfat = 0
        '
        ' Resistenza al taglio non drenata.
        '
        st = dp.QcStrato(iqc)
        ' With no layer, su stays 0, so both friction values come out zero.
        If Not st Is Nothing Then
            su = st.Su(icu)
            If fsic.UsaFsTerreno Then
                su = fsic.FsTerreno.SuCorretto(su)
            End If
        End If
        '
        ' Coefficient di adesione.
        '
        Dim mm As Geo.TipoMatAttrito
        ' mm is the compression material and mq the tension material. Each picks the flight or
        ' shaft alpha in CalcolaAlfa.
        mm = dp.QcMatAttritoQsc(iqc)
        Dim mq As Geo.TipoMatAttrito
        mq = dp.QcMatAttritoQst(iqc)
        alfac = CalcolaAlfa(Me.m_macca, Me.m_macca1, Me.m_maccs, Me.m_maccs1, su, mm)
        alfat = CalcolaAlfa(Me.m_macca, Me.m_macca1, Me.m_maccs, Me.m_maccs1, su, mq)
    End Sub
    ''' <summary>
    ''' Calcola le aliquote di portata per attrito laterale.
    ''' </summary>
    ''' <param name="dp"></param>
    ''' <param name="ida"></param>
    ''' <param name="iqc"></param>
    ''' <param name="fsic"></param>
    ''' <param name="rel"></param>
    ''' <param name="eer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function CalcolaFs(ByVal dp As GeoDatiPalo, _
                                           ByVal ida As Integer, _
                                           ByVal iqc As Integer, _
                                           ByVal fsic As GeoPalo.OpzCalcolo, _
                                           ByVal rel As GeoPalo.OpzRelazione, _
                                           ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim mq As MetodoQs
        '
        ' Patch. 18/04/2009 vengono resettati i valori per evitare che Ci (Y = 1) = 0 venga letto come ok per il calcolo.
        '
        If dp.QcStratoInd(iqc) >= 0 Then
            For i As Integer = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = 0.0
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = 0.0
            Next
        End If
        '
        ' Analizza il possibile metodo di calcolo.
        '
        mq = Me.m_mqs
        ' Only DaClassificazione looks at the layer class. A forced TerrenoNonCoesivo or
        ' TerrenoCoesivo is applied whatever the soil is.
        If mq = MetodoQs.DaClassificazione Then
            ' OrElse short-circuits, so QcStrato is not called with a negative index.
            If iqc < 0 OrElse dp.QcStrato(iqc) Is Nothing Then
                GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "terreno non presente alla quota indicata", rel, eer)
                Return False
            Else
                ' AndAlso binds tighter than OrElse, so this reads as (Tipo is Terreno and the
                ' soil is fine-grained) or the soil is highly organic. Highly organic soil is
                ' cohesive whatever its Tipo. Every other case, non-Terreno types included, falls
                ' to the non-cohesive rules. CalcolaQs and Imposta repeat the same test and must
                ' stay in step with it.
                If dp.QcStrato(iqc).Tipo = Geo.TipoTerreno.Terreno AndAlso dp.QcStrato(iqc).ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine _
                    OrElse dp.QcStrato(iqc).ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica Then
                    mq = MetodoQs.TerrenoCoesivo
                Else
                    mq = MetodoQs.TerrenoNonCoesivo
                End If
            End If

        End If
        '
        ' Controlla i dati di input in uscita da questo procedimento.
        '
        If mq = MetodoQs.TerrenoNonCoesivo Then
            ' Code 1 checks data for the non-cohesive rules and 2 for the cohesive ones. These are
            ' the same codes CalcolaQs passes to CalcolaQsConSommaFs1.
            If Not ControllaDatiPerQs(dp, ida, iqc, 1, rel, eer) Then
                Return False
            End If
        Else
            If Not ControllaDatiPerQs(dp, ida, iqc, 2, rel, eer) Then
                Return False
            End If
        End If
        '
        ' Se il terreno è liquefacibile non si esegue il calcolo.
        '
        If dp.QcLiqOk(iqc) = False Then
            If Not rel Is Nothing Then
                Dim par As RelEParagrafo
                par = New RelEParagrafo(rel.Relazione)
                par.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
            End If
            Return True
        End If
        '
        ' Procede con il calcolo.
        '
        If mq = MetodoQs.TerrenoNonCoesivo Then
            Return CalcolaFsNon(dp, ida, iqc, fsic, rel, eer)
        Else
            Return CalcolaFsCoe(dp, ida, iqc, fsic, rel, eer)
        End If
    End Function
    ''' <summary>
    ''' Calcola la portata per attrito laterale istantanea per la coppia geotecnica individuata
    ''' dagli indici ist & ida.
    ''' </summary>
    ''' <param name="dp">Dati palo.</param>
    ''' <param name="ist">Indice della situazione.</param>
    ''' <param name="fsic">Coefficiente di sicurezza di alcuni parametri.</param>
    ''' <param name="orel">Opzioni relazione.</param>
    ''' <param name="eer">Errori.</param>
    ''' <returns>True se successful.</returns>
    ''' <remarks></remarks>
    Public Overrides Function CalcolaQs(ByVal dp As GeoDatiPalo, _
                                        ByVal ist As Integer, _
                                        ByVal fsic As GeoPalo.OpzCalcolo, _
                                        ByVal orel As GeoPalo.OpzRelazione, _
                                        ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim ncu As Integer
        ncu = -1
        ' ncu stays -1 when the situation has no soil, which makes the method return False.
        ' Otherwise the three summing phases run in order and stop at the first failure.
        If Not dp.StTerreno(ist) Is Nothing Then
            If dp.StTerreno(ist).Tipo = Geo.TipoTerreno.Terreno AndAlso dp.StTerreno(ist).ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine _
                OrElse dp.StTerreno(ist).ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica Then
                ' Code 2 selects the cohesive summation and 1 the non-cohesive one. The soil test
                ' matches the one in CalcolaFs.
                ncu = CalcolaQsConSommaFs1(dp, ist, MCalPaloQs.Avvitato, 2, fsic, orel, eer)
            Else
                ncu = CalcolaQsConSommaFs1(dp, ist, MCalPaloQs.Avvitato, 1, fsic, orel, eer)
            End If
        End If
        If ncu < 0 Then Return False
        '
        If Not CalcolaQsConSommaFs2(dp, ist, ncu, fsic, orel, eer) Then
            Return False
        End If
        '
        Return CalcolaQsConSommaFs3(dp, ist, ncu, fsic, orel, eer)
    End Function
    ''' <summary>
    ''' Indica se il metodo è indicato per il palo definito in dp e il terreno della
    ''' situazione ist.
    ''' </summary>
    ''' <param name="dp">Dati palo.</param>
    ''' <param name="ist">Indice della situazione</param>
    ''' <param name="rl">Relazione.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                       ByVal cdd As Boolean, _
                                       ByVal rl As IRelInsElementi) As MCalIndicazione
        Dim ris As MCalIndicazione
        Dim st As GeoTerreno
        '
        GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)
        '
        st = dp.StTerreno(ist)
        If st Is Nothing Then
            GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
            Return MCalIndicazione.NonIndicato
        End If
        '
        If st.Tipo <> Geo.TipoTerreno.Terreno Then
            GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo ai terreni sciolti.", rl)
            Return MCalIndicazione.NonIndicato
        Else
            ' The classification result is kept in ris. The data check below can still turn it
            ' into NonIndicato, but it never upgrades it.
            ris = Indicato(dp.Palo.Tipo, st.ClasseTerreno)
            GeoPalo.AggiungiTestoRelIdoneita(ris, rl)
        End If
        '
        ' Verifica di esistenza dei dati.
        '
        If cdd Then
            Dim ct As GeoClasseTerreno = st.ClasseTerreno
            If ct.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine OrElse _
                    st.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica Then
                If st.SuNumero <= 0 Then
                    GeoPalo.AggiungiTestoRelErrore("Non sono definiti valori di resistenza al taglio non drenata.", rl)
                    Return MCalIndicazione.NonIndicato
                End If
            Else
                If st.FiNumero <= 0 Then
                    GeoPalo.AggiungiTestoRelErrore("Non sono definiti valori di angolo di resistenza al taglio.", rl)
                    Return MCalIndicazione.NonIndicato
                End If
            End If
        End If
        '
        Return ris
    End Function

    ''' <summary>
    ''' Imposta tutti i parametri del metodo in base alla classificazione del
    ''' terreno riportata dal punto e al livello di sicurezza.
    ''' </summary>
    ''' <param name="dp">Dati del palo.</param>
    ''' <param name="ist">Indice della situazione dei dati piezometrici.</param>
    ''' <param name="liv">Livello di sicurezza da adottare per la scelta dei parametri.</param>
    ''' <remarks></remarks>
    Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, _
                                 ByVal liv As Util.Scala5Valori)
        ' Every method is reset to Suggerito. The assigned values below are filled in but are read
        ' only if a method is later switched to Assegnato.
        Me.m_mqs = MetodoQs.DaClassificazione
        Me.m_mknca = MetodoKappaNonCoe.Suggerito
        Me.m_mknca1 = Util.CalcolaLivello(0.5, 1.0, liv)
        Me.m_mkncs = MetodoKappaNonCoe.Suggerito
        Me.m_mkncs1 = 1.0
        Me.m_mdnca = MetodoDeltaNonCoe.Suggerito
        Me.m_mdnca1 = 0.7
        Me.m_mdncs = MetodoDeltaNonCoe.Suggerito
        Me.m_mdncs1 = 1.0
        Me.m_macca = MetodoAlfaCoe.Suggerito
        Me.m_macca1 = Util.CalcolaLivello(0.5, 1.0, liv)
        Me.m_maccs = MetodoAlfaCoe.Suggerito
        Me.m_maccs1 = 1.0
        '
        If Not dp.StTerreno(ist) Is Nothing Then
            If dp.StTerreno(ist).Tipo = Geo.TipoTerreno.Terreno AndAlso dp.StTerreno(ist).ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine _
                OrElse dp.StTerreno(ist).ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAltamenteOrganica Then
                Me.m_mzc = MetodoZcSuD.Nessuno
            Else
                Me.m_mzc = MetodoZcSuD.Utente
            End If
        Else
            Me.m_mzc = MetodoZcSuD.Utente
        End If
        ' zc0 is set even when the critical depth is off, so switching to Utente starts from a
        ' value that passes Controlla.
        Me.m_zc0 = Util.CalcolaLivello(8, 16, liv)
    End Sub

    ''' <summary>
    ''' Restituisce una stringa di identificazione del metodo.
    ''' </summary>
    ''' <param name="ns">Se true restituisce il solo nome, altrimenti una stringa descrittiva.</param>
    ''' <returns>Stringa descrittiva.</returns>
    ''' <remarks></remarks>
    Public Overrides Function Nome(ByVal ns As Boolean) As String
        If ns Then
            ' The short form is the bare name from the shared Nome. The long form wraps it as
            ' Metodo "Avvitato".
            Return Nome()
        End If
        Return String.Format("Metodo ""{0}"".", Nome())
    End Function
    ''' <summary>
    ''' Restituisce una descrizione del metodo.
    ''' </summary>
    ''' <param name="ino">Se true restituisce un desci ita.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Descrizione(ByVal ino As Boolean) As String
        If ino Then
            Return "Metodo " & Nome() & ". " & Descrizione()
        End If
        Return Descrizione()
    End Function
    ''' <summary>
    ''' Crea e gestisce l'elenco dei possibili errori nella definizione del metodo.
    ''' </summary>
    ''' <param name="aee">Ascoltatore degli errori.</param>
    ''' <returns>Numero di errori trovati</returns>
    ''' <remarks></remarks>
    Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
        Dim nerr As Integer
        '
        nerr = aee.NumeroErrori
        '
        If Me.m_mknca1 < 0 Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "valore del coefficiente per k non valido", Nothing, aee)
        End If
        '
        If Me.m_mkncs1 < 0 Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "valore del coefficiente per k non valido", Nothing, aee)
        End If
        '
        If Me.m_mdnca1 < 0 Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "valore del coefficiente per delta non valido", Nothing, aee)
        End If
        '
        If Me.m_mdncs1 < 0 Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "valore del coefficiente per delta non valido", Nothing, aee)
        End If
        '
        If Me.m_macca1 < 0 Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "valore del coefficiente alfa non valido", Nothing, aee)
        End If
        '
        If Me.m_maccs1 < 0 Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "valore del coefficiente alfa non valido", Nothing, aee)
        End If
        '
        If Me.m_zc0 <= 0 Then
            GeoPalo.SegnalaErroreRelMsg(Me.Nome(True), "rapporto profondità critica/diametro nullo", Nothing, aee)
        End If
        '
        Return aee.NumeroErrori - nerr
    End Function
    ''' <summary>
    ''' Crea una copia del metodo corrente.
    ''' </summary>
    ''' <returns>Copia del metodo.</returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As GeoPaloMetQs
        ' The copy constructor copies every field and passes the object to the base copy
        ' constructor, so the clone is equal to the source under Equals.
        Return New GeoPaloMetQsAvvitato(Me)
    End Function
    ''' <summary>
    ''' Restituisce True se oggetto ha lo stesso valore numerico dell'oggetto corrente.
    ''' </summary>
    ''' <param name="obj">Oggetto da confrontare</param>
    ''' <returns>True se i due oggetti sono uguali.</returns>
    ''' <remarks></remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Not MyBase.Equals(obj) Then
            Return False
        End If
        If obj Is Nothing Then
            Return False
        End If
        '
        If Not TypeOf obj Is GeoPaloMetQsAvvitato Then
            Return False
        End If
        '
        Dim m As GeoPaloMetQsAvvitato = obj

        If Me.m_mqs <> m.m_mqs Then Return False
        If Me.m_mknca <> m.m_mknca Then Return False
        If Me.m_mknca1 <> m.m_mknca1 Then Return False
        If Me.m_mkncs <> m.m_mkncs Then Return False
        If Me.m_mkncs1 <> m.m_mkncs1 Then Return False
        If Me.m_mdnca <> m.m_mdnca Then Return False
        If Me.m_mdnca1 <> m.m_mdnca1 Then Return False
        If Me.m_mdncs <> m.m_mdncs Then Return False
        If Me.m_mdncs1 <> m.m_mdncs1 Then Return False
        If Me.m_macca <> m.m_macca Then Return False
        If Me.m_macca1 <> m.m_macca1 Then Return False
        If Me.m_maccs <> m.m_maccs Then Return False
        If Me.m_maccs1 <> m.m_maccs1 Then Return False
        If Me.m_mzc <> m.m_mzc Then Return False
        If Me.m_zc0 <> m.m_zc0 Then Return False
        '
        ' Sono uguali.
        '
        Return True
    End Function
    ''' <summary>
    ''' Restituisce True se l'oggetto a ha lo stesso valore numerico di b.
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="b"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Overloads Operator =(ByVal a As GeoPaloMetQsAvvitato, ByVal b As GeoPaloMetQsAvvitato) As Boolean
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator
    ''' <summary>
    ''' Restituisce True se l'oggetto a non ha lo stesso valore numerico di b.
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="b"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Overloads Operator <>(ByVal a As GeoPaloMetQsAvvitato, ByVal b As GeoPaloMetQsAvvitato) As Boolean
        Return Not (a = b)
    End Operator
    '
    ' Conversione in Xml
    '
    ''' <summary>
    ''' Converte l'oggetto in xml.
    ''' </summary>
    ''' <param name="wrt"></param>
    ''' <param name="ns_uri"></param>
    ''' <remarks></remarks>
    Public Overrides Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String)
        wrt.WriteStartElement("GeoPaloMetQsAvvitato", ns_uri)
        ' versione must stay the first attribute written, because ConvertiDaXml rejects the
        ' element when the first attribute is anything else.
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        ' Enums are stored as integers. MetodoAlfaCoe.DaSu has the same value as Assegnato, so it
        ' reads back as Assegnato.
        wrt.WriteAttributeString("mqs", ns_uri, System.Xml.XmlConvert.ToString(CInt(Me.m_mqs)))
        wrt.WriteAttributeString("mknca", ns_uri, System.Xml.XmlConvert.ToString(CInt(Me.m_mknca)))
        wrt.WriteAttributeString("mknca1", ns_uri, System.Xml.XmlConvert.ToString(Me.m_mknca1))
        wrt.WriteAttributeString("mkncs", ns_uri, System.Xml.XmlConvert.ToString(CInt(Me.m_mkncs)))
        wrt.WriteAttributeString("mkncs1", ns_uri, System.Xml.XmlConvert.ToString(Me.m_mkncs1))
        wrt.WriteAttributeString("mdnca", ns_uri, System.Xml.XmlConvert.ToString(CInt(Me.m_mdnca)))
        wrt.WriteAttributeString("mdnca1", ns_uri, System.Xml.XmlConvert.ToString(Me.m_mdnca1))
        wrt.WriteAttributeString("mdncs", ns_uri, System.Xml.XmlConvert.ToString(CInt(Me.m_mdncs)))
        wrt.WriteAttributeString("mdncs1", ns_uri, System.Xml.XmlConvert.ToString(Me.m_mdncs1))
        wrt.WriteAttributeString("macca", ns_uri, System.Xml.XmlConvert.ToString(CInt(Me.m_macca)))
        wrt.WriteAttributeString("macca1", ns_uri, System.Xml.XmlConvert.ToString(Me.m_macca1))
        wrt.WriteAttributeString("maccs", ns_uri, System.Xml.XmlConvert.ToString(CInt(Me.m_maccs)))
        wrt.WriteAttributeString("maccs1", ns_uri, System.Xml.XmlConvert.ToString(Me.m_maccs1))
        wrt.WriteAttributeString("mzc", ns_uri, System.Xml.XmlConvert.ToString(CInt(Me.m_mzc)))
        wrt.WriteAttributeString("zc0", ns_uri, System.Xml.XmlConvert.ToString(Me.m_zc0))
        '
        MyBase.ConvertiInXml(wrt, ns_uri)
        '
        wrt.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Inizzializza l'oggetto con dati in formato Xml.
    ''' </summary>
    ''' <param name="rdr"></param>
    ''' <param name="ns_uri"></param>
    ''' <remarks></remarks>
    Public Overrides Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String)
        Dim depth As Integer
        '
        ' Se l'elemento corrente è GeoPaloMetQsAvvitato.
        '
        If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQsAvvitato" Then
            Throw New ErrXmlConvNomeElementoException("GeoPaloMetQsAvvitato", rdr.LocalName)
        End If
        '
        ' Legge gli attributi.
        '
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then
            Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQsAvvitato", "versione")
        End If

        Select Case rdr.Value
            Case "1.0"
                ' The loop starts on versione, which matches no case. Unknown attributes are
                ' skipped. Missing attributes leave the current field values, so a newly built
                ' object keeps its constructor defaults.
                Do
                    Select Case rdr.LocalName
                        Case "mqs"
                            Me.m_mqs = System.Xml.XmlConvert.ToInt32(rdr.Value)
                        Case "mknca"
                            Me.m_mknca = System.Xml.XmlConvert.ToInt32(rdr.Value)
                        Case "mknca1"
                            Me.m_mknca1 = System.Xml.XmlConvert.ToDouble(rdr.Value)
                        Case "mkncs"
                            Me.m_mkncs = System.Xml.XmlConvert.ToInt32(rdr.Value)
                        Case "mkncs1"
                            Me.m_mkncs1 = System.Xml.XmlConvert.ToDouble(rdr.Value)
                        Case "mdnca"
                            Me.m_mdnca = System.Xml.XmlConvert.ToInt32(rdr.Value)
                        Case "mdnca1"
                            Me.m_mdnca1 = System.Xml.XmlConvert.ToDouble(rdr.Value)
                        Case "mdncs"
                            Me.m_mdncs = System.Xml.XmlConvert.ToInt32(rdr.Value)
                        Case "mdncs1"
                            Me.m_mdncs1 = System.Xml.XmlConvert.ToDouble(rdr.Value)
                        Case "macca"
                            Me.m_macca = System.Xml.XmlConvert.ToInt32(rdr.Value)
                        Case "macca1"
                            Me.m_macca1 = System.Xml.XmlConvert.ToDouble(rdr.Value)
                        Case "maccs"
                            Me.m_maccs = System.Xml.XmlConvert.ToInt32(rdr.Value)
                        Case "maccs1"
                            Me.m_maccs1 = System.Xml.XmlConvert.ToDouble(rdr.Value)
                        Case "mzc"
                            Me.m_mzc = System.Xml.XmlConvert.ToInt32(rdr.Value)
                        Case "zc0"
                            Me.m_zc0 = System.Xml.XmlConvert.ToDouble(rdr.Value)
                    End Select
                Loop While rdr.MoveToNextAttribute()
            Case Else
                Throw New ErrXmlConvVersioneException("GeoPaloMetQsAvvitato", rdr.Value)
        End Select
        '
        ' Cerca il primo elemento figlio di GeoPaloMetQsAvvitato.
        '
        rdr.MoveToElement()
        depth = rdr.Depth
        rdr.Read()
        ' An empty element, or one with no child element, returns here without reading the base
        ' class part, which is then left as it was.
        If rdr.Depth <= depth Then Return
        Do
            If rdr.NodeType = Xml.XmlNodeType.Element Then Exit Do
            '
            rdr.Read()
            If rdr.Depth <= depth Then Return
        Loop
        '
        ' Elabora l'elemento della classe base.
        '
        Call MyBase.ConvertiDaXml(rdr, ns_uri)
        '
        ' Verifica che il nodo attuale sia EndElement di GeoPaloMetQsAvvitato
        '
        Call XmlConv.XmlEsciDaElemento(rdr, depth)
    End Sub
    ''' <summary>
    ''' Nome dell'elemento per la conversione in Xml.
    ''' </summary>
    ''' <param name="ns_prefix"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        ' The name must match the element name used in ConvertiInXml and ConvertiDaXml. An empty
        ' or missing prefix gives the bare name.
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoPaloMetQsAvvitato"
        End If
        Return ns_prefix & ":" & "GeoPaloMetQsAvvitato"
    End Function
End Class

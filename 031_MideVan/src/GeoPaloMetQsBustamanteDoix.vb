Imports System.Xml
Imports MideVan.Geo
Imports MideVan.Util
Imports MideVan.UMisConvenzioni
Imports MideVan.UMis
Imports MideVan.XmlConv

''' <summary>
''' Metodo di Bustamante e Doix per micropali.
''' </summary>
''' <remarks></remarks>
<Serializable()> Public NotInheritable Class GeoPaloMetQsBustamanteDoix
    Inherits GeoPaloMetQs

    ''' <summary>
    ''' Nome del metodo.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Nome() As String
        ' Returned by Nome(True) and used as the method label in error messages and the report.
        Return "Bustamante e Doix"
    End Function

    ''' <summary>
    ''' Descrizione del metodo.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Descrizione() As String
        Return "Metodo di Bustamante e Doix per micropali (1985). Questo metodo e' applicabile a terreni coesivi e non coesivi."
    End Function

    ''' <summary>
    ''' Descrizione estesa del metodo.
    ''' </summary>
    ''' <param name="rl">Relazione</param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Descrizione(ByVal rl As IRelInsElementi)
        ' The description goes in one paragraph, and RelFormula adds the formula in a second.
        Dim rp As New RelEParagrafo(rl)
        rp.Inserisci("L'attrito laterale è valutato secondo le raccomandazioni di Bustamante e Doix (1985), di carattere empirico, basate sull'interpretazione di prove in scala reale. Secondo la stratigrafia e la tipologia di iniezione, viene valutato il diametro medio del bulbo di malta iniettata e l'attrito limite da questa sviluppato col terreno circostante.")
        rp.Inserisci(" Questo metodo e' applicabile a terreni coesivi e non coesivi, per micropali.")
        RelFormula(rl)
    End Sub

    ''' <summary>
    ''' Inserisce la formula in relazione.
    ''' </summary>
    ''' <param name="rl">Relazione.</param>
    ''' <remarks></remarks>
    Private Shared Sub RelFormula(ByVal rl As IRelInsElementi)
        ' This builds "Qs,lim = Ds Ls qs". Each fragment is a new RelTesto, and only the fragments
        ' that call StileCrea are set as subscripts.
        Dim rp As New RelEParagrafo(rl)
        Dim ot As New RelTesto()

        ot.Stringa = "Q"
        rp.Inserisci(ot)

        ot = New RelTesto()
        ot.Stringa = "s,lim"
        ot.StileCrea()
        ot.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        rp.Inserisci(ot)

        ot = New RelTesto()
        ot.Stringa = " = "
        rp.Inserisci(ot)

        ot = New RelTesto()
        ot.Stringa = " D"
        rp.Inserisci(ot)

        ot = New RelTesto()
        ot.Stringa = "s"
        ot.StileCrea()
        ot.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        rp.Inserisci(ot)

        ot = New RelTesto()
        ot.Stringa = " L"
        rp.Inserisci(ot)

        ot = New RelTesto()
        ot.Stringa = "s"
        ot.StileCrea()
        ot.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        rp.Inserisci(ot)

        ot = New RelTesto()
        ot.Stringa = " q"
        rp.Inserisci(ot)

        ot = New RelTesto()
        ot.Stringa = "s"
        ot.StileCrea()
        ot.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        rp.Inserisci(ot)
    End Sub

    ''' <summary>
    ''' Indica se il metodo e' indicato per un certo tipo di palo.
    ''' </summary>
    ''' <param name="ms">Modalita' di esecuzione del palo.</param>
    ''' <param name="ct">Classe ISRM del terreno.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseTerreno) As MCalIndicazione
        ' Only coarse and fine soils with Micropalo qualify. Every other execution mode or
        ' category returns NonIndicato.
        If ct.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa OrElse _
           ct.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine Then
            Select Case ms
                Case Geo.ModEsecPalo.Infisso
                    Return MCalIndicazione.NonIndicato
                Case Geo.ModEsecPalo.Avvitato
                    Return MCalIndicazione.NonIndicato
                Case Geo.ModEsecPalo.Trivellato
                    Return MCalIndicazione.NonIndicato
                Case Geo.ModEsecPalo.ElicaContinua
                    Return MCalIndicazione.NonIndicato
                Case Geo.ModEsecPalo.Micropalo
                    Return MCalIndicazione.Indicato
            End Select
        End If
        Return MCalIndicazione.NonIndicato
    End Function

    ''' <summary>
    ''' Indica se il metodo e' indicato per un certo tipo di palo.
    ''' </summary>
    ''' <param name="ms">Modalita' di esecuzione del palo.</param>
    ''' <param name="ct">Classe ISRM della roccia lapidea.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Indicato(ByVal ms As Geo.ModEsecPalo, ByVal ct As GeoClasseRoccia) As MCalIndicazione
        ' Rock is never suitable for this method.
        Return MCalIndicazione.NonIndicato
    End Function

    ''' <summary>
    ''' Calcola il diametro (medio) di iniezione.
    ''' </summary>
    ''' <param name="cs">Classe ISRM dello strato.</param>
    ''' <param name="tmat">Materiale del palo.</param>
    ''' <param name="dp">Diametro del palo.</param>
    ''' <param name="cd">Rapporto per il calcolo di cd (0-1).</param>
    ''' <param name="ti">Tipo di iniezione.</param>
    ''' <param name="mqs">Metodo valutazione qs.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CalcolaDI(ByVal cs As GeoClasseTerreno.SUCategoria, _
                                    ByVal tmat As Geo.TipoMatAttrito, ByVal dp As Double, _
                                    ByVal cd As Double, _
                                    ByVal ti As TipoIniezione, _
                                    ByVal mqs As MetodoQs) As Double

        Dim cd0 As Double, cd1 As Double
        Dim alpha0 As Double, alpha1 As Double

        Dim irs_igu As BustDoixTipoIniezione = BustDoixTipoIniezione.IGU
        Dim isIniez As Boolean = TipoIniezionePalo(tmat, ti, irs_igu)
        ' Without IGU or IRS injection there is no bulb enlargement, so the drilled diameter is
        ' returned unchanged.
        If Not isIniez Then Return dp

        If mqs = MetodoQs.DaClassificazione Then
            'Metodo di classificazione
            Select Case cs
                Case GeoClasseTerreno.SUCategoria.TerraAGranaGrossa
                    Select Case irs_igu
                        Case Geo.BustDoixTipoIniezione.IGU
                            ' IGU in coarse and fine soil, and IRS in coarse soil, use one fixed
                            ' ratio that ignores cd.
                            Return 1.15 * dp
                        Case Geo.BustDoixTipoIniezione.IRS
                            Return 1.5 * dp
                    End Select
                Case GeoClasseTerreno.SUCategoria.TerraAGranaFine
                    Select Case irs_igu
                        Case Geo.BustDoixTipoIniezione.IGU
                            Return 1.2 * dp
                        Case Geo.BustDoixTipoIniezione.IRS
                            ' cd moves the ratio from 1.5 (cd = 0) to 2.0 (cd = 1). With dp = 0.2
                            ' and cd = 0.5 the bulb is 1.75 × 0.2 = 0.35. These ends must match
                            ' cd0 and cd1 in CalcolaCDLim.
                            Return (1.5 + 0.5 * cd) * dp
                    End Select
            End Select
        Else
            'Metodo 
            Dim rip_bst_doix As BustDoixTipoSuolo = CType(mqs - 1, BustDoixTipoSuolo)
            ' MetodoQs values after DaClassificazione map onto BustDoixTipoSuolo by subtracting
            ' one, so Ghiaia (1) becomes 0. This holds only while both enums keep the same order
            ' with no gaps. The same mapping is repeated in CalcolaCDLim and CalcolaFsBustDoix.
            Geo.BustDoixAlpha(rip_bst_doix, irs_igu, cd0, cd1, alpha0, alpha1)
            ' This interpolates linearly between the table ratios by cd: 0 gives cd0 and 1 gives
            ' cd1. Example: cd0 = 1.4, cd1 = 1.6 and cd = 0.5 give 1.5, so a 0.2 hole gives a 0.3
            ' bulb. Values outside 0..1 extrapolate; Controlla reports them.
            Dim daa As Double = cd0 + cd * (cd1 - cd0)
            Return dp * daa
        End If

        ' This is reached in classification mode when the category is neither coarse nor fine
        ' soil. The bulb is then equal to the drilled diameter.
        Return dp
    End Function

    ''' <summary>
    ''' Calcola il valore limite della cd.
    ''' </summary>
    ''' <param name="cs">Classe ISRM dello strato.</param>
    ''' <param name="tmat">Materiale del palo.</param>
    ''' <param name="ti">Tipo di iniezione.</param>
    ''' <param name="mqs">Metodo di calcol di qs.</param>
    ''' <param name="cd0">Valore minimo.</param>
    ''' <param name="cd1">Valore massimo.</param>
    ''' <remarks></remarks>
    Public Shared Sub CalcolaCDLim(ByVal cs As GeoClasseTerreno.SUCategoria, _
                                    ByVal tmat As Geo.TipoMatAttrito, _
                                    ByVal ti As TipoIniezione, _
                                    ByVal mqs As MetodoQs, _
                                    ByRef cd0 As Double, ByRef cd1 As Double)
        Dim alpha0 As Double, alpha1 As Double

        Dim irs_igu As BustDoixTipoIniezione = BustDoixTipoIniezione.IGU
        Dim isIniez As Boolean = TipoIniezionePalo(tmat, ti, irs_igu)
        ' Without injection both limits are zero, not one. CalcolaFs prints them only when
        ' injection applies, so they are never turned into percentages on this path.
        If Not isIniez Then
            cd0 = 0
            cd1 = 0
            Return
        End If

        If mqs = MetodoQs.DaClassificazione Then
            'Metodo di classificazione
            Select Case cs
                Case GeoClasseTerreno.SUCategoria.TerraAGranaGrossa
                    Select Case irs_igu
                        Case Geo.BustDoixTipoIniezione.IGU
                            cd0 = 1.15
                            cd1 = 1.15
                        Case Geo.BustDoixTipoIniezione.IRS
                            cd0 = 1.5
                            cd1 = 1.5
                    End Select
                Case GeoClasseTerreno.SUCategoria.TerraAGranaFine
                    Select Case irs_igu
                        Case Geo.BustDoixTipoIniezione.IGU
                            cd0 = 1.2
                            cd1 = 1.2
                        Case Geo.BustDoixTipoIniezione.IRS
                            cd0 = 1.5
                            cd1 = 2
                    End Select
                ' Under classification, any other category gets ratio 1 for both limits, matching
                ' CalcolaDI returning dp.
                Case Else
                    cd0 = 1
                    cd1 = 1
            End Select
        Else
            'Metodo

            Dim rip_bst_doix As BustDoixTipoSuolo = CType(mqs - 1, BustDoixTipoSuolo)
            ' cd0 and cd1 come from the same table call that CalcolaDI interpolates. For cd in
            ' 0..1, the reported limits therefore bracket the ratio used in the calculation.
            Geo.BustDoixAlpha(rip_bst_doix, irs_igu, cd0, cd1, alpha0, alpha1)
        End If
    End Sub

    ''' <summary>
    ''' Calcola direttamente l'attrito laterale per calcestruzzo in un terreno non coesivo, con il metodo di Bustamante e Doix.
    ''' </summary>
    ''' <param name="nspt">Numero di colpi Nspt.</param>
    ''' <param name="pa">Pressione atmosferica (al piede del palo).</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Modulo della pressione atmosferica (kN/m2):
    ''' <list type="table">
    ''' <listheader>
    ''' <term></term>
    ''' <description>Valore</description>
    ''' </listheader>
    ''' <item>
    ''' <term>Unita' di misura</term>
    ''' <description>Kg/cm2</description>
    ''' </item>
    ''' <item>
    ''' <term>Unita' di misura alternativa</term>
    ''' <description>t/m2</description>
    ''' </item>
    ''' <item>
    ''' <term>kN/m2</term>
    ''' <description>98.1</description>
    ''' </item>
    ''' <item>
    ''' <term>Kg/cm2</term>
    ''' <description>1</description>
    ''' </item>
    ''' <item>
    ''' <term>t/m2</term>
    ''' <description>10</description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Shared Function CalcolaFsNonCoe(ByVal nspt As Double, ByVal pa As Double) As Double
        ' The result is in the unit of pa: qs = Nspt / 20 times pa. With Nspt = 20 it equals pa,
        ' e.g. 98.1 kN/m2, or 1 when pa is 1.
        Return nspt * 0.05 * pa
    End Function

    ''' <summary>
    ''' Calcola direttamente l'attrito laterale per calcestruzzo in un terreno coesivo, con il metodo di Bustamante e Doix.
    ''' </summary>
    ''' <param name="tmat">Materiale del palo.</param>
    ''' <param name="ti">Tipo di iniezione.</param>
    ''' <param name="su">Resistenza al taglio non drenata.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CalcolaFsCoe(ByVal tmat As Geo.TipoMatAttrito, ByVal ti As TipoIniezione, _
                                        ByVal su As Double) As Double
        Dim irs_igu As BustDoixTipoIniezione = BustDoixTipoIniezione.IGU
        Dim isIniez As Boolean = TipoIniezionePalo(tmat, ti, irs_igu)
        If Not isIniez Then Return 0

        ' Above 0.5 the friction grows linearly with su. At su = 0.5 the upper lines meet the
        ' lower branch: IGU gives 0.33 + 0.67 × 0.5 = 0.665 = 1.33 / 2, and IRS gives 0.95 + 0.85
        ' × 0.5 = 1.375 = 2.75 / 2, so the curve has no jump. su must be in the unit these
        ' constants assume, because nothing is converted here.
        If su > 0.5 Then
            Select Case irs_igu
                Case Geo.BustDoixTipoIniezione.IGU
                    Return 0.33 + 0.67 * su
                Case Geo.BustDoixTipoIniezione.IRS
                    Return 0.95 + 0.85 * su
            End Select
        Else
            Dim y1 As Double = 0
            Select Case irs_igu
                Case Geo.BustDoixTipoIniezione.IGU
                    y1 = 1.33 / 2.0
                Case Geo.BustDoixTipoIniezione.IRS
                    y1 = 2.75 / 2.0
            End Select
            ' This is a straight line from the origin to y1 at su = 0.5. For example, su = 0.25
            ' with IGU gives 0.25 × 0.665 / 0.5 = 0.3325. A zero su gives zero friction, and a
            ' negative su gives negative friction.
            Dim d As Double = (su - 0) * (y1 - 0) / (0.5 - 0)
            Return d
        End If
        ' Only reached if irs_igu were neither IGU nor IRS, which TipoIniezionePalo never returns.
        Return 0
    End Function

    ''' <summary>
    ''' Calcola direttamente l'attrito laterale per calcestruzzo, con il metodo di Bustamante e Doix.
    ''' </summary>
    ''' <param name="tmat">Materiale del palo.</param>
    ''' <param name="ti">Tipo di iniezione.</param>
    ''' <param name="mqs">Metodo di valutazione di qs.</param>
    ''' <param name="nspt">Numero di colpi Nspt.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CalcolaFsBustDoix(ByVal tmat As Geo.TipoMatAttrito, ByVal ti As TipoIniezione, _
                                             ByVal mqs As MetodoQs, _
                                             ByVal nspt As Double) As Double

        Dim irs_igu As BustDoixTipoIniezione = BustDoixTipoIniezione.IGU
        Dim isIniez As Boolean = TipoIniezionePalo(tmat, ti, irs_igu)
        If Not isIniez Then Return 0

        ' Same one-off mapping as in CalcolaDI. DaClassificazione would give -1 here; CalcolaFs
        ' calls this only when m_mqs is not DaClassificazione.
        Dim rip_bst_doix As BustDoixTipoSuolo = CType(mqs - 1, BustDoixTipoSuolo)
        Dim pl As Double = Geo.BustDoixConvertiNsptInPl(rip_bst_doix, nspt)
        Return Geo.BustDoixQs(rip_bst_doix, pl, irs_igu)
    End Function

    ''' <summary>
    ''' Controlla che un TipoIniezione sia compatibile con un TipoMatAttrito.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function TipoIniezionePalo(ByVal tmat As Geo.TipoMatAttrito, ByVal ti As TipoIniezione, _
                                              ByRef irs_igu As Geo.BustDoixTipoIniezione) As Boolean
        ' irs_igu is always set, even when False is returned, so callers read a defined value.
        irs_igu = BustDoixTipoIniezione.IGU
        If ti = TipoIniezione.IniezioneIGU Then
            irs_igu = Geo.BustDoixTipoIniezione.IGU
            Return True
        ElseIf ti = TipoIniezione.IniezioneIRS Then
            irs_igu = Geo.BustDoixTipoIniezione.IRS
            Return True
        ElseIf ti = TipoIniezione.DaPalo Then
            If tmat = Geo.TipoMatAttrito.ClsMaltaIGU Then
                irs_igu = Geo.BustDoixTipoIniezione.IGU
                Return True
            ElseIf tmat = Geo.TipoMatAttrito.ClsMaltaIRS Then
                irs_igu = Geo.BustDoixTipoIniezione.IRS
                Return True
            End If
        End If
        Return False
    End Function

#Region "Public"
    ''' <summary>
    ''' Tipo di iniezione alla base del calcolo di Di.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Enum TipoIniezione
        ''' <summary>
        ''' Tipo di iniezione definito dalla tipologia di "palo usato nel manuale.
        ''' </summary>
        DaPalo
        ''' <summary>
        ''' Iniezioni a gravita.
        ''' </summary>
        ColaturaAGravita
        ''' <summary>
        ''' Iniezioni a debole pressione.
        ''' </summary>
        DebolePressione
        ''' <summary>
        ''' Iniezione globale unica in pressione.
        ''' </summary>
        IniezioneIGU
        ''' <summary>
        ''' Iniezioni ripetute e selettive ad alta pressione.
        ''' </summary>
        IniezioneIRS
    End Enum

    ''' <summary>
    ''' Tabella al variare del metodo di Bustamante e Doix da usare.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Enum MetodoQs As Integer
        ''' <summary>
        ''' Valuta attrito in base alla classificazione del terreno.
        ''' </summary>
        DaClassificazione
        ''' <summary>
        ''' Ghiaia.
        ''' </summary>
        Ghiaia
        ''' <summary>
        ''' Ghiaia sabbiosa.
        ''' </summary>
        GhiaiaSabbiosa
        ''' <summary>
        ''' Sabbia ghiaiosa.
        ''' </summary>
        SabbiaGhiaiosa
        ''' <summary>
        ''' Sabbia grossolana.
        ''' </summary>
        SabbiaGrossolana
        ''' <summary>
        ''' Sabbia grossolana o media.
        ''' </summary>
        SabbiaMedia
        ''' <summary>
        ''' Sabbia fine.
        ''' </summary>
        SabbiaFina
        ''' <summary>
        ''' Sabbia limosa.
        ''' </summary>
        SabbiaLimosa
        ''' <summary>
        ''' Limo.
        ''' </summary>
        Limo
        ''' <summary>
        ''' Argilla.
        ''' </summary>
        Argilla
        ''' <summary>
        ''' Marna.
        ''' </summary>
        Marna
        ''' <summary>
        ''' Calcari marnosi e gess.
        ''' </summary>
        CalcariMarnosi
        ''' <summary>
        ''' Gesso alterato e fratturato.
        ''' </summary>
        GessoAlteratoEFratturato
    End Enum


    ''' <summary>
    ''' Crea un metodo per la valutazione della portata laterale.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The default is IGU injection with cd = 0.5, halfway between the table limits.
        Me.New(TipoIniezione.IniezioneIGU, 0.5)
    End Sub

    ''' <summary>
    ''' Crea un metodo per la valutazione della portata laterale.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal ti As TipoIniezione, ByVal cd As Double)
        Me.New(MetodoQs.DaClassificazione, ti, cd)
    End Sub

    ''' <summary>
    ''' Crea un metodo per la valutazione della portata laterale.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal mqs As MetodoQs, ByVal ti As TipoIniezione, ByVal cd As Double)
        m_mqs = mqs
        m_cd = cd
        m_ti = ti
        ' These defaults match the Medio level in Imposta and the values ConvertiDaXml sets before
        ' reading attributes. Change all three together.
        m_bp_cn = 1.5 / 100.0
        m_bp_cs = 0.45 ' Su minimo valore consigliato in Hanna
    End Sub

    ''' <summary>
    ''' Crea una copia di un'altra cella.
    ''' </summary>
    ''' <param name="m">cella.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal m As GeoPaloMetQsBustamanteDoix)
        ' This copies every field that Equals compares, so a clone equals its source.
        MyBase.New(m)
        m_mqs = m.m_mqs
        m_cd = m.m_cd
        m_ti = m.m_ti
        m_bp_cn = m.m_bp_cn
        m_bp_cs = m.m_bp_cs
    End Sub

    ''' <summary>
    ''' Rapporto tra il diametro iniettato e quello di perforazione (0-1).
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CoeffCD() As Double
        Get
            Return m_cd
        End Get
        Set(ByVal Value As Double)
            m_cd = Value
        End Set
    End Property
    Private m_cd As Double

    ''' <summary>
    ''' Tipo di iniezione (circolazione).
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property Iniezione() As TipoIniezione
        Get
            Return m_ti
        End Get
        Set(ByVal Value As TipoIniezione)
            m_ti = Value
        End Set
    End Property
    Private m_ti As TipoIniezione

    ''' <summary>
    ''' Caratteristiche del terreno per la valutazione dil qs.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MetQs() As MetodoQs
        Get
            Return m_mqs
        End Get
        Set(ByVal Value As MetodoQs)
            m_mqs = Value
        End Set
    End Property
    Private m_mqs As MetodoQs

    ''' <summary>
    ''' Coeffieciente per calcolare l'attrito nel caso di terreno non coesivo,
    ''' per tutte le modalita' qc. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' qs = Cn * Nspt.
    ''' </remarks>
    Public Property BassaPressioneCoeffNspt() As Double
        Get
            Return m_bp_cn
        End Get
        Set(ByVal Value As Double)
            m_bp_cn = Value
        End Set
    End Property
    Private m_bp_cn As Double

    ''' <summary>
    ''' Coeffieciente per calcolare l'attrito nel caso di terreno coesivo,
    ''' per tutte le modalita' qc. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' qs = Cs * Su.
    ''' </remarks>
    Public Property BassaPressioneCoeffSu() As Double
        Get
            Return m_bp_cs
        End Get
        Set(ByVal Value As Double)
            m_bp_cs = Value
        End Set
    End Property
    Private m_bp_cs As Double

    ''' <summary>
    ''' Calcola il coefficiente di sicurezza Fs.
    ''' </summary>
    ''' <param name="dp"></param>
    ''' <param name="ida"></param>
    ''' <param name="iqc"></param>
    ''' <param name="fsic"></param>
    ''' <param name="eer"></param>
    ''' <param name="rel">relazione.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function CalcolaFs(ByVal dp As GeoDatiPalo, _
                                           ByVal ida As Integer, ByVal iqc As Integer, _
                                           ByVal fsic As GeoPalo.OpzCalcolo, ByVal rel As GeoPalo.OpzRelazione, _
                                           ByVal eer As IErrAscoltatoreEsteso) As Boolean
        Dim dit As Double, ditr As Double, diq As Double, diqr As Double
        Dim r0rt As Double, r0qt As Double, r1rt As Double, r1qt As Double, r0rq As Double, r0qq As Double
        Dim r1rq As Double, r1qq As Double, rprt As Double, rapt As Double
        Dim ti0 As Geo.BustDoixTipoIniezione = Geo.BustDoixTipoIniezione.IGU
        Dim ti As Boolean
        Dim dc As Integer
        Dim iq As Integer
        Dim std As GeoTerreno
        Dim tmat As TipoMatAttrito, tmatr As TipoMatAttrito
        Dim zp As Double
        Dim ii As Integer
        Dim rp As RelEParagrafo
        Dim ncs As UMis.OpzTesto


        ' A negative layer index means there is no QsDati slot at this level, so nothing is reset.
        If dp.QcStratoInd(iqc) >= 0 Then
            'nullifica le portate laterali alla quota di calcolo iqc per la palificata ida
            'necessario perche CalcolaQs viene chiamata piu volte nel caso di CalcolaQsEScrivi
            For ii = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(ii, iqc) = 0
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(ii, iqc) = 0
            Next
        End If

        std = dp.QcStrato(iqc)
        If std Is Nothing Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True), "terreno non presente alla quota indicata", rel, eer)
            Return False
        End If

        ' Nspt is used in every soil-table method and in classification on coarse soil.
        ' Classification on other soils uses su, or gives zero. The 3 or 2 passed to
        ' ControllaDatiPerQs follows this split. The same test is repeated in CalcolaQs and in
        ' both report branches, so keep them in step.
        If m_mqs <> MetodoQs.DaClassificazione OrElse (m_mqs = MetodoQs.DaClassificazione AndAlso std.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa) Then
            If Not ControllaDatiPerQs(dp, ida, iqc, 3, rel, eer) Then Return False
        Else
            If Not ControllaDatiPerQs(dp, ida, iqc, 2, rel, eer) Then Return False
        End If

        ' A liquefiable level keeps the zero values set above. It still counts as a successful
        ' calculation, and the report states zero resistance.
        If Not dp.QcLiqOk(iqc) Then
            If rel IsNot Nothing Then
                rp = New RelEParagrafo(rel.Relazione)
                rp.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
            End If
            Return True
        End If

        zp = dp.QcZ(iqc).Coordinata
        dit = dp.QcDiamPaloQsc(iqc)
        ditr = dp.QcDiamPaloQst(iqc)
        tmat = dp.QcMatAttritoQsc(iqc)
        tmatr = dp.QcMatAttritoQst(iqc)
        ' These defaults serve the no-injection path: ratios of 1 (no enlargement) and zero
        ' limits. The report never prints the limits on that path.
        ti0 = Geo.BustDoixTipoIniezione.IGU
        ti = TipoIniezionePalo(tmat, m_ti, ti0)
        diq = dit
        diqr = ditr
        r1rt = 1.0
        r1rq = 1.0
        r0qt = 0.0
        r1qt = 0.0
        r0qq = 0.0
        r1qq = 0.0
        ' Without IGU or IRS injection the friction is a plain coefficient times Nspt or su.
        ' Example: m_bp_cn = 0.015 and Nspt = 30 give 0.45 in compression; tension is that value
        ' times QsCoeffTraz.
        If Not ti Then
            diq = dit
            diqr = ditr
            r1rt = 1.0
            r1rq = 1.0
            If m_mqs = MetodoQs.DaClassificazione Then
                Select Case std.ClasseTerreno.Categoria
                    Case GeoClasseTerreno.SUCategoria.TerraAGranaGrossa
                        For iq = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                            Dim nspt As Double = dp.QcNSpt(iq, iqc)
                            r0rq = (m_bp_cn * nspt)
                            r0rt = r0rq * fsic.QsCoeffTraz
                            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(iq, iqc) = r0rq
                            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(iq, iqc) = r0rt
                        Next
                    Case GeoClasseTerreno.SUCategoria.TerraAGranaFine
                        For iq = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                            Dim su As Double = std.Su(iq)
                            If fsic.UsaFsTerreno Then
                                ' The su correction is applied before the coefficient, here and on
                                ' the injected path, so both directions use the same design su.
                                su = fsic.FsTerreno.SuCorretto(su)
                            End If
                            r0qq = (m_bp_cs * su)
                            r0qt = r0qq * fsic.QsCoeffTraz
                            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(iq, iqc) = r0qq
                            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(iq, iqc) = r0qt
                        Next
                    Case Else
                        For iq = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(iq, iqc) = 0
                            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(iq, iqc) = 0
                        Next
                End Select
            Else
                ' Soil-table methods use Nspt here whatever the soil category.
                For iq = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    Dim nspt As Double = dp.QcNSpt(iq, iqc)
                    r0qt = (m_bp_cn * nspt)
                    r0qq = r0qt * fsic.QsCoeffTraz
                    dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(iq, iqc) = r0qt
                    dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(iq, iqc) = r0qq
                Next
            End If
            ' This skips the bulb enlargement. ti stays False, so the report takes the
            ' no-injection text.
            GoTo come_esegue
        End If

        ' Compression uses the compression material and diameter, and tension uses the tension
        ' ones, so the two can get different bulb sizes. The limits go into r0qt/r1qt for
        ' compression and into r0qq/r1qq for tension. Only the compression pair is reported.
        diq = CalcolaDI(std.ClasseTerreno.Categoria, tmat, dit, m_cd, m_ti, m_mqs)
        diqr = CalcolaDI(std.ClasseTerreno.Categoria, tmatr, ditr, m_cd, m_ti, m_mqs)
        CalcolaCDLim(std.ClasseTerreno.Categoria, tmat, m_ti, m_mqs, r0qt, r1qt)
        CalcolaCDLim(std.ClasseTerreno.Categoria, tmatr, m_ti, m_mqs, r0qq, r1qq)
        ' A zero drilled diameter leaves the ratio at 1 instead of dividing by zero. Example: dit
        ' = 0.2 and diq = 0.3 give 1.5, so the friction is multiplied by 1.5.
        r1rt = 1.0 : If dit > 0 Then r1rt = diq / dit
        r1rq = 1.0 : If ditr > 0 Then r1rq = diqr / ditr

        If m_mqs = MetodoQs.DaClassificazione Then
            Select Case std.ClasseTerreno.Categoria
                Case GeoClasseTerreno.SUCategoria.TerraAGranaGrossa
                    For iq = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                        Dim nspt As Double = dp.QcNSpt(iq, iqc)
                        ' Tension is derived from the unscaled value before rapt is scaled, so
                        ' each direction gets only its own diameter ratio. Scaling rapt first
                        ' would apply both ratios to tension. Example: rapt 1.0, QsCoeffTraz 0.7,
                        ' r1rt 1.5 and r1rq 1.2 give 1.5 in compression and 0.84 in tension.
                        rapt = CalcolaFsNonCoe(nspt, 1) 'Nspt qs in kPa
                        rprt = rapt * fsic.QsCoeffTraz
                        rapt *= r1rt
                        rprt *= r1rq
                        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(iq, iqc) = rapt
                        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(iq, iqc) = rprt
                    Next
                Case GeoClasseTerreno.SUCategoria.TerraAGranaFine
                    For iq = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                        Dim su As Double = std.Su(iq)
                        If fsic.UsaFsTerreno Then
                            su = fsic.FsTerreno.SuCorretto(su)
                        End If
                        ' Friction is computed with the compression material for both directions.
                        ' Tension differs only by QsCoeffTraz and its own diameter ratio.
                        rapt = CalcolaFsCoe(tmat, m_ti, su)
                        rprt = rapt * fsic.QsCoeffTraz
                        rapt *= r1rt
                        rprt *= r1rq
                        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(iq, iqc) = rapt
                        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(iq, iqc) = rprt
                    Next
                Case Else
                    For iq = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(iq, iqc) = 0
                        dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(iq, iqc) = 0
                    Next
            End Select
        Else
            For iq = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                Dim nspt As Double = dp.QcNSpt(iq, iqc)
                ' Same order as above: tension is taken from the unscaled value, then each
                ' direction is scaled by its own ratio.
                rapt = CalcolaFsBustDoix(tmat, m_ti, m_mqs, nspt) 'in kPa
                rprt = rapt * fsic.QsCoeffTraz
                rapt *= r1rt
                rprt *= r1rq
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(iq, iqc) = rapt
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(iq, iqc) = rprt
            Next
        End If

come_esegue:
        If rel IsNot Nothing Then
            ncs = UMis.OpzTesto.Predefinito

            rp = New RelEParagrafo(rel.Relazione)
            If ti Then
                ' The bulb text appears only when the bulb is larger than the hole. A ratio of
                ' exactly 1 prints nothing about diameters.
                If r1rt > 1.0 Then
                    rp.Inserisci("Il diametro della perforazione vale ")
                    rp.Inserisci(dit, UMisConvenzioni.Tipologia.Lunghezza, rel.UMConvenzioni, ncs)
                    rp.Inserisci(". Nel terreno interessato da un'iniezione in pressione")
                    Select Case ti0
                        Case Geo.BustDoixTipoIniezione.IGU
                            rp.Inserisci(" (IGU - iniezione globale unica in pressione),")
                        Case Geo.BustDoixTipoIniezione.IRS
                            rp.Inserisci(" (IRS - iniezioni ripetute e selettive ad alta pressione),")
                        Case Else
                            rp.Inserisci(",")
                    End Select
                    rp.Inserisci(" il diametro medio del bulbo di malta è incrementato rispetto a quello di perforazione. ")
                    ' A range is shown only when the limits differ. Example: limits 1.5 and 2.0
                    ' with ratio 1.75 print 50% and 100%, then 75%.
                    If r0qt <> r1qt Then
                        rp.Inserisci(String.Format("Gli Autori suggeriscono di considerare un incremento tra {0:N0}% e {1:N0}%, ", _
                                                   100 * (r0qt - 1), 100 * (r1qt - 1)))
                        rp.Inserisci(String.Format("si sceglie {0:N0}%. ", 100 * (r1rt - 1)))
                    Else
                        rp.Inserisci(String.Format("Gli Autori suggeriscono di considerare un incremento del {0:N0}%. ", _
                                                   100 * (r1rt - 1)))
                    End If
                    rp.Inserisci("Il diametro medio del bulbo di malta pari a ")
                    rp.Inserisci(diq, UMisConvenzioni.Tipologia.Lunghezza, rel.UMConvenzioni, ncs)
                    ' r1rt is printed as the friction multiplier with two decimals, e.g. 1.75.
                    rp.Inserisci(String.Format(", il che equivale ad incrementare l'attrito per {0:N2}. ", r1rt))
                End If

                If m_mqs <> MetodoQs.DaClassificazione OrElse (m_mqs = MetodoQs.DaClassificazione AndAlso std.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa) Then
                    'Non applicabile nel caso di terreni coesivi
                    'Il generico terreno non coesivo puo' fare counto
                    If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
                        rp.Inserisci("L'attrito bulbo-terreno è stimato in funzione del valore di Nspt.")
                        rp.Inserisci(String.Format(" Alla quota di interesse si ha un Nspt di {0:N1} [colpi/piede]. ", _
                                                   dp.QcNSpt(0, iqc)))
                    Else
                        rp.Inserisci("Alla quota di interesse si riscontrano i seguenti valori di Nspt")
                        rp.Inserisci(String.Format(" ({0} prove): ", dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero))
                        For dc = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                            If dc > 0 Then rp.Inserisci(", ")
                            rp.Inserisci(String.Format("{0:N1}", dp.QcNSpt(dc, iqc)))
                        Next
                        rp.Inserisci(" [colpi/piede]. ")
                    End If
                ElseIf std.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine Then
                    rp.Inserisci("L'attrito bulbo-terreno è stimato in funzione della resistenza al taglio non drenata s")
                    rp.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
                    ' Subscript d marks su corrected by the soil factor, and k marks the raw
                    ' value. The numbers shown follow the same choice as the calculation.
                    If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
                        If fsic.UsaFsTerreno Then
                            rp.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
                            rp.Inserisci(" (")
                            rp.Inserisci(fsic.FsTerreno.SuCorretto(std.Su(0)), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, ncs)
                            rp.Inserisci("). ")
                        Else
                            rp.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
                            rp.Inserisci(" (")
                            rp.Inserisci(std.Su(0), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, ncs)
                            rp.Inserisci("). ")
                        End If
                    Else
                        If fsic.UsaFsTerreno Then
                            rp.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
                            rp.Inserisci(String.Format(" ({0} valori: ", dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero))
                            For dc = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                                If dc > 0 Then rp.Inserisci(", ")
                                rp.Inserisci(fsic.FsTerreno.SuCorretto(std.Su(dc)), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, ncs)
                            Next
                            rp.Inserisci("). ")
                        Else
                            rp.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
                            rp.Inserisci(String.Format(" ({0} valori: ", dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero))
                            For dc = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                                If dc > 0 Then rp.Inserisci(", ")
                                rp.Inserisci(std.Su(dc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, ncs)
                            Next
                            rp.Inserisci("). ")
                        End If
                    End If
                End If
            Else
                rp.Inserisci(". La tipologia di iniezione del micropalo non rientra tra quelle previste dagli Autori (IGU o IRS). ")
                rp.Inserisci(". Il diametro medio del bulbo di malta è assunto pari a quello di perforazione. ")

                If m_mqs <> MetodoQs.DaClassificazione OrElse (m_mqs = MetodoQs.DaClassificazione AndAlso std.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa) Then
                    'Non applicabile nel caso di terreni coesivi
                    'Il generico terreno non coesivo puo fare conto
                    If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
                        rp.Inserisci("L'attrito bulbo-terreno è stimato in funzione del valore di Nspt, come per un palo trivellato, tramite un coefficiente pari a")
                        rp.Inserisci(String.Format("{0:N3}.", m_bp_cn))
                        rp.Inserisci(String.Format(" Alla quota di interesse si ha un Nspt di {0:N1} [colpi/piede]. ", dp.QcNSpt(0, iqc)))
                    Else
                        rp.Inserisci("Alla quota di interesse si riscontrano i seguenti valori di Nspt")
                        rp.Inserisci(String.Format(" ({0} prove): ", dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero))
                        For dc = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                            If dc > 0 Then rp.Inserisci(", ")
                            rp.Inserisci(String.Format("{0:N1}", dp.QcNSpt(dc, iqc)))
                        Next
                        rp.Inserisci(" [colpi/piede]. ")
                    End If
                ElseIf std.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine Then
                    rp.Inserisci("L'attrito bulbo-terreno è stimato in funzione della resistenza al taglio non drenata s")
                    rp.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
                    If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
                        If fsic.UsaFsTerreno Then
                            rp.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
                            rp.Inserisci(" (")
                            rp.Inserisci(fsic.FsTerreno.SuCorretto(std.Su(0)), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, ncs)
                            rp.Inserisci(") ")
                        Else
                            rp.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
                            rp.Inserisci(" (")
                            rp.Inserisci(std.Su(0), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, ncs)
                            rp.Inserisci(") ")
                        End If
                        rp.Inserisci(", come per un palo trivellato, tramite un coefficiente pari a")
                        rp.Inserisci(String.Format("{0:N3}. ", m_bp_cs))
                    Else
                        If fsic.UsaFsTerreno Then
                            rp.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
                            rp.Inserisci(String.Format(" ({0} valori: ", dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero))
                            For dc = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                                If dc > 0 Then rp.Inserisci(", ")
                                rp.Inserisci(fsic.FsTerreno.SuCorretto(std.Su(dc)), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, ncs)
                            Next
                            rp.Inserisci("). ")
                        Else
                            rp.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
                            rp.Inserisci(String.Format(" ({0} valori: ", dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero))
                            For dc = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                                If dc > 0 Then rp.Inserisci(", ")
                                rp.Inserisci(std.Su(dc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, ncs)
                            Next
                            rp.Inserisci("). ")
                        End If
                    End If
                End If
            End If
            ' A single value prints with its unit. Several values print as bare numbers followed
            ' by one unit symbol.
            If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
                rp.Inserisci("Il valore complessivo dell'attrito laterale calcolato è ")
                rp.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(0, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, ncs)
            Else
                rp.Inserisci("I valori di attrito laterale calcolati sono: ")
                For dc = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    If dc > 0 Then rp.Inserisci(", ")
                    rp.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(dc, iqc), UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, ncs.OpzioniNumero)
                Next
                rp.Inserisci(" ")
                rp.Inserisci(UMisConvenzioni.Tipologia.Pressione, rel.UMConvenzioni, ncs.OpzioniSimbolo)
            End If
            rp.Inserisci(".")
        End If

        Return True
    End Function

    ''' <summary>
    ''' Calcola gli attriti laterali.
    ''' </summary>
    ''' <param name="dp"></param>
    ''' <param name="ist">Strato su cui si calcola.</param>
    ''' <param name="fsic">Opzioni di calcolo.</param>
    ''' <param name="orel">Opzioni di relazione.</param>
    ''' <param name="eer">Ricevitore di errori.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function CalcolaQs(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal fsic As GeoPalo.OpzCalcolo, _
                                        ByVal orel As GeoPalo.OpzRelazione, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        'IdentificaStrato
        '------------------------------------------------------------------------------------------------
        Dim idstrf As Integer = -1

        ' A missing soil leaves idstrf at -1, and the method fails.
        If dp.StTerreno(ist) IsNot Nothing Then
            ' ControllaDatiPerQs gets 3 under the same condition as in CalcolaFs, and 2 otherwise.
            If m_mqs <> MetodoQs.DaClassificazione OrElse (m_mqs = MetodoQs.DaClassificazione AndAlso dp.StTerreno(ist).ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa) Then
                'Bustamante e Doix
                idstrf = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.BustamanteDoix, 3, fsic, orel, eer)
            Else
                idstrf = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.BustamanteDoix, 2, fsic, orel, eer)
            End If
        End If

        ' A negative index from the first step stops the chain before the constant and variable
        ' friction sums.
        If idstrf < 0 Then Return False

        'Calcola Qs con fsi costante
        If Not CalcolaQsConSommaFs2(dp, ist, idstrf, fsic, orel, eer) Then Return False

        'Calcola Qs con fsi variabile
        Return CalcolaQsConSommaFs3(dp, ist, idstrf, fsic, orel, eer)
    End Function

    ''' <summary>
    ''' Indica se il metodo e' applicabile in un certo terreno.
    ''' </summary>
    ''' <param name="dp">Dati del palo.</param>
    ''' <param name="ist">indice dello strato.</param>
    ''' <param name="cdd">True se vanno valutate le Caratteristiche Di Deformazione.</param>
    ''' <param name="rl">Relazione (puo' essere nullo).</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Indicato(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal cdd As Boolean, ByVal rl As IRelInsElementi) As Geo.MCalIndicazione
        ' The method heading is written first, so any error text that follows goes under it.
        GeoPalo.AggiungiTestoRelMetodo(Nome(True), rl)
        Dim r As MCalIndicazione
        Dim ct As GeoTerreno = dp.StTerreno(ist)
        If ct Is Nothing Then
            GeoPalo.AggiungiTestoRelErrore(String.Format("Terreno non definito per lo strato {0}.", ist + 1), rl)
            Return MCalIndicazione.NonIndicato
        End If
        ' Only loose soils pass. Rock and other types are rejected before classification.
        If ct.Tipo <> TipoTerreno.Terreno Then
            GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo ai terreni sciolti.", rl)
            Return MCalIndicazione.NonIndicato
        End If
        r = Indicato(dp.Palo.Tipo, ct.ClasseTerreno)
        GeoPalo.AggiungiTestoRelIdoneita(r, rl)
        ' Without cdd, suitability alone decides. With cdd, the data the calculation needs must
        ' also exist: su values for fine soil and SPT tests for coarse soil.
        If Not cdd Then Return r

        'controlli aggiuntivi se richiesto il calcolo delle caratteristiche di deformazione
        If ct.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine Then
            If dp.StTerreno(ist).SuNumero <= 0 Then
                GeoPalo.AggiungiTestoRelErrore("Non sono definiti valori di resistenza al taglio non drenata.", rl)
                Return MCalIndicazione.NonIndicato
            End If
        ElseIf ct.ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
            If dp.ProvaSPTNumero <= 0 Then
                GeoPalo.AggiungiTestoRelErrore("Non sono definite prove SPT.", rl)
                Return MCalIndicazione.NonIndicato
            End If
        End If
        Return r
    End Function

    ''' <summary>
    ''' Imposta parametri in base al valore generico da 0 a 10.
    ''' </summary>
    ''' <param name="dp"></param>
    ''' <param name="ist">Indice dello strato.</param>
    ''' <param name="liv">Livello.</param>
    ''' <remarks></remarks>
    Public Overrides Sub Imposta(ByVal dp As GeoDatiPalo, ByVal ist As Integer, ByVal liv As Util.Scala5Valori)
        ' Imposta always resets to classification mode with IGU injection, whatever was set
        ' before. Only cd and the two low-pressure coefficients depend on the level.
        m_mqs = MetodoQs.DaClassificazione
        m_cd = Util.CalcolaLivello(0, 1, liv)
        m_ti = TipoIniezione.IniezioneIGU
        Select Case liv
            Case Util.Scala5Valori.MoltoBasso
                m_bp_cn = 1.0 / 100.0
                m_bp_cs = 0.3
            Case Util.Scala5Valori.Basso
                m_bp_cn = 1.2 / 100.0
                m_bp_cs = 0.4
            Case Util.Scala5Valori.Medio
                m_bp_cn = 1.5 / 100.0
                m_bp_cs = 0.45 ' Su minimo valore consigliato in Hanna
            Case Util.Scala5Valori.Alto
                m_bp_cn = 1.7 / 100.0
                m_bp_cs = 0.5
            ' Any level above Alto uses the highest coefficients.
            Case Else
                m_bp_cn = 2.0 / 100.0
                m_bp_cs = 0.6
        End Select
    End Sub

    ''' <summary>
    ''' Nome del metodo.
    ''' </summary>
    ''' <param name="ns">Se Vero usa le virgolette, altrimenti fornisce una descrizione estesa.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Nome(ByVal ns As Boolean) As String
        ' True returns the bare name. False wraps it as Metodo "…". with quotes.
        If ns Then Return Nome() Else Return String.Format("Metodo ""{0}"".", Nome())
    End Function

    ''' <summary>
    ''' Descrizione del metodo.
    ''' </summary>
    ''' <param name="ino">Inizia come un nome.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Descrizione(ByVal ino As Boolean) As String
        ' When ino is True, "Metodo <name>. " is placed before the short description.
        If ino Then
            Return "Metodo " & Nome() & ". " & Descrizione()
        Else
            Return Descrizione()
        End If
    End Function

    ''' <summary>
    ''' Controlla la correttezza del metodo.
    ''' </summary>
    ''' <param name="aee">Ricevitore di errori.</param>
    ''' <returns>Numero di errori riscontrati.</returns>
    ''' <remarks></remarks>
    Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
        ' This counts only errors added by this call, since aee may already hold others.
        Dim c As Integer = aee.NumeroErrori

        ' cd is the only value checked, and both 0 and 1 are allowed. Negative coefficients or
        ' unknown enum values pass.
        If m_cd < 0 OrElse m_cd > 1 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True), "Rapporto per diametro di iniezione non valido", Nothing, aee)
        End If

        Return aee.NumeroErrori - c
    End Function

    ''' <summary>
    ''' Crea una copia di questa cella.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As GeoPaloMetQs
        Return New GeoPaloMetQsBustamanteDoix(Me)
    End Function

    ''' <summary>
    ''' Confronta due celle.
    ''' </summary>
    ''' <param name="obj">Oggetto da confrontare.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Overloads Function Equals(ByVal obj As Object) As Boolean
        ' Base fields are compared first. Nothing or another type then fails.
        If Not MyBase.Equals(obj) Then Return False
        If obj Is Nothing Then Return False
        If (Not TypeOf obj Is GeoPaloMetQsBustamanteDoix) Then Return False
        Dim m As GeoPaloMetQsBustamanteDoix = CType(obj, GeoPaloMetQsBustamanteDoix)
        ' Doubles are compared exactly, with no tolerance.
        If m_cd <> m.m_cd Then Return False
        If m_ti <> m.m_ti Then Return False
        If m_mqs <> m.m_mqs Then Return False
        If m_bp_cn <> m.m_bp_cn Then Return False
        If m_bp_cs <> m.m_bp_cs Then Return False
        Return True
    End Function

    Public Overloads Shared Operator =(ByVal a As GeoPaloMetQsBustamanteDoix, ByVal b As GeoPaloMetQsBustamanteDoix) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If CObj(a) Is Nothing Then Return CObj(b) Is Nothing
        Return a.Equals(b)
    End Operator
    Public Overloads Shared Operator <>(ByVal a As GeoPaloMetQsBustamanteDoix, ByVal b As GeoPaloMetQsBustamanteDoix) As Boolean
        ' Defined as the negation of =.
        Return Not a = b
    End Operator

    ''' <summary>
    ''' Overload del metodo della classe base.
    ''' </summary>
    ''' <param name="wrt"></param>
    ''' <param name="ns_uri">Uri del namespace.</param>
    ''' <remarks></remarks>
    Public Overrides Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String)
        ' The name must match the check in ConvertiDaXml and NomeElementoXml.
        wrt.WriteStartElement("GeoPaloMetQsBustamanteDoix", ns_uri)
        ' The version must be the first attribute. ConvertiDaXml checks the name at
        ' MoveToFirstAttribute and rejects anything else in that spot.
        wrt.WriteAttributeString("versione", ns_uri, "2.0")
        wrt.WriteAttributeString("cd", ns_uri, XmlConvert.ToString(m_cd))
        ' Enums are stored as integers, so reordering TipoIniezione or MetodoQs changes the
        ' meaning of saved files and of the 1.0 remapping in ConvertiDaXml.
        wrt.WriteAttributeString("ti", ns_uri, XmlConvert.ToString(CInt(m_ti)))
        wrt.WriteAttributeString("mqs", ns_uri, XmlConvert.ToString(CInt(m_mqs)))
        wrt.WriteAttributeString("bp_cn", ns_uri, XmlConvert.ToString(m_bp_cn))
        wrt.WriteAttributeString("bp_cs", ns_uri, XmlConvert.ToString(m_bp_cs))

        ' Base data goes in a child element after the attributes. ConvertiDaXml reads the first
        ' child element as base data.
        MyBase.ConvertiInXml(wrt, ns_uri)

        wrt.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Overload del metodo della classe base.
    ''' </summary>
    ''' <param name="rdr"></param>
    ''' <param name="ns_uri">Uri del namespace.</param>
    ''' <remarks></remarks>
    Public Overrides Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String)
        ' The reader must be on this element's start tag.
        If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQsBustamanteDoix" Then Throw New ErrXmlConvNomeElementoException("GeoPaloMetQsBustamanteDoix", rdr.LocalName)
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQsBustamanteDoix", "versione")
        ' Only "1.0" and "2.0" are accepted. The string is then parsed for the version comparison
        ' below.
        If rdr.Value <> "1.0" AndAlso rdr.Value <> "2.0" Then Throw New ErrXmlConvVersioneException("GeoPaloMetQsBustamanteDoix", rdr.Value)
        Dim ver As Double = XmlConvert.ToDouble(rdr.Value)

        ' mqs, bp_cn and bp_cs may be absent, so they get their defaults first. cd and ti get no
        ' default here and keep the object's current values if missing.
        m_mqs = MetodoQs.DaClassificazione
        m_bp_cn = 1.5 / 100.0
        m_bp_cs = 0.45 ' Su minimo valore consigliato in Hanna
        ' Attributes after the version are matched by name in any order. Unknown names are
        ' ignored.
        While rdr.MoveToNextAttribute
            Select Case rdr.LocalName
                Case "cd"
                    m_cd = XmlConvert.ToDouble(rdr.Value)
                Case "ti"
                    m_ti = CType(XmlConvert.ToInt32(rdr.Value), TipoIniezione)
                Case "mqs"
                    m_mqs = CType(XmlConvert.ToInt32(rdr.Value), MetodoQs)
                Case "bp_cn"
                    m_bp_cn = XmlConvert.ToDouble(rdr.Value)
                Case "bp_cs"
                    m_bp_cs = XmlConvert.ToDouble(rdr.Value)
            End Select
        End While
        ' In 1.0 files the injection values 0 and 1 stand for IGU and IRS. DebolePressione and
        ' higher values are kept as read.
        If ver < 2.0 Then
            If m_ti = TipoIniezione.DaPalo Then
                m_ti = TipoIniezione.IniezioneIGU
            ElseIf m_ti = TipoIniezione.ColaturaAGravita Then
                m_ti = TipoIniezione.IniezioneIRS
            End If
        End If
        ' This returns from the attributes to the element, so Depth and Read work on its content.
        rdr.MoveToElement()
        Dim d As Integer = rdr.Depth
        rdr.Read()
        ' An empty element has no base data and ends here.
        If rdr.Depth <= d Then Exit Sub
        Do
            ' 2021-06-01: leggo tutti i nodi anche non elementi: considero i nodi ignorabili e il testo che mi aspetto
            If rdr.NodeType <> XmlNodeType.Element Then GoTo vai_avanti
            ' Only the first child element is read as base data.
            MyBase.ConvertiDaXml(rdr, ns_uri)
            XmlEsciDaElemento(rdr, d)
            Exit Do
vai_avanti:
            rdr.Read()
        Loop While rdr.Depth > d
    End Sub

    ''' <summary>
    ''' Nome dell'elemento Xml corrispondente a questa classe.
    ''' </summary>
    ''' <param name="ns_prefix">Prefisso del namespace.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        ' Must match the element name used in ConvertiInXml and ConvertiDaXml.
        If String.IsNullOrEmpty(ns_prefix) Then Return "GeoPaloMetQsBustamanteDoix"
        Return ns_prefix & ":GeoPaloMetQsBustamanteDoix"
    End Function

#End Region

End Class

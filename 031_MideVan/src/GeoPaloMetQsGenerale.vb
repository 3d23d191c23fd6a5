''' <summary>
''' Computes the unit side friction of a pile in non-cohesive soil as the effective vertical stress
''' times beta, where beta = K·tan(delta). K and delta are either fixed values or derived at each
''' point from the layer friction angle, through ratio tables chosen by pile execution mode and
''' contact material. CalcolaQs runs the three base-class summation steps. CalcolaFs, the overridden
''' per-depth step, finds the critical elevation from the depth/diameter ratio, asks
''' CalcolaDeltaKS1v for delta, K and stress at each cu index, stores compression and tension
''' friction in dp.Portate and can write a report. The other members handle suitability, validation,
''' presets, cloning, equality and XML, and every one of them must list the same set of fields.
''' </summary>
<Serializable()>
Public NotInheritable Class GeoPaloMetQsGenerale
    Inherits GeoPaloMetQs

    ''' <summary>
    ''' Selects how K is obtained. Assegnato uses the fixed m_k. DaCoefK0 multiplies the value from
    ''' Geo.K0Jaky by a ratio picked in CoefK1DaPalo. The members are written to and read from XML
    ''' as integers, so their numbers must stay stable.
    ''' </summary>
    <Serializable()>
    Public Enum TipoK As Integer
        Assegnato = 0
        DaCoefK0 = 1
    End Enum
    ''' <summary>
    ''' Selects how delta is obtained. Assegnato uses the fixed m_d. DaCoefFi multiplies the layer
    ''' friction angle by a ratio picked in CoefD1DaPalo. The members are stored in XML as integers,
    ''' so their numbers must not change.
    ''' </summary>
    <Serializable()>
    Public Enum TipoDelta As Integer
        Assegnato = 0
        DaCoefFi = 1
    End Enum

    '-------------------------------------------------
    ' Variabili di stato 
    ' (le variabili che sono utilizzate esclusivamente
    '  durante il calcolo e il disegno possono essere
    '  definite all'inizio della sezione relativa)
    '-------------------------------------------------
    Private m_mk As TipoK
    ''' <summary>
    ''' Fixed K, used for both compression and tension when m_mk is Assegnato. Controlla requires it
    ''' to be strictly positive only in that mode, which is why Imposta can set it to zero when it
    ''' switches to DaCoefK0.
    ''' </summary>
    Private m_k As Double
    ''' <summary>
    ''' K/k0 ratios by contact material, in pairs. The _pi field is read for Infisso and Avvitato
    ''' piles and the _pt field for every other execution mode; the unsuffixed pair is the fallback
    ''' for materials without their own case. The defaults are repeated in the constructor, Imposta
    ''' and ConvertiDaXml, and must be kept in step.
    ''' </summary>
    Private m_k1_pi As Double
    Private m_k1_pt As Double
    Private m_k1cp_pi As Double
    Private m_k1cp_pt As Double
    Private m_k1co_pi As Double
    Private m_k1co_pt As Double
    Private m_k1a_pi As Double
    Private m_k1a_pt As Double
    Private m_k1l_pi As Double
    Private m_k1l_pt As Double
    Private m_k1sa_pi As Double
    Private m_k1sa_pt As Double

    ''' <summary>
    ''' Mode for delta. When it is Assegnato, m_d is used directly and the ratios below are ignored.
    ''' </summary>
    Private m_md As TipoDelta
    ''' <summary>
    ''' Fixed delta in degrees, since CalcolaBeta converts it with PI/180. Controlla accepts it only
    ''' strictly between 0 and 90, and only when m_md is Assegnato.
    ''' </summary>
    Private m_d As Double
    ''' <summary>
    ''' Delta/fi ratios, paired like the K ratios and read by CoefD1DaPalo. Example with the
    ''' defaults: precast concrete on a driven pile gives delta = 0.75 * fi, so fi = 32 degrees
    ''' yields 24 degrees.
    ''' </summary>
    Private m_d1_pi As Double
    Private m_d1_pt As Double
    Private m_d1cp_pi As Double
    Private m_d1cp_pt As Double
    Private m_d1co_pi As Double
    Private m_d1co_pt As Double
    Private m_d1a_pi As Double
    Private m_d1a_pt As Double
    Private m_d1l_pi As Double
    Private m_d1l_pt As Double
    Private m_d1sa_pi As Double
    Private m_d1sa_pt As Double

    ''' <summary>
    ''' Critical depth over diameter. CalcolaFs multiplies it by the mean side diameter and
    ''' subtracts the result from PaTerZ0 to get the critical elevation.
    ''' </summary>
    Private m_dp As Double
    '-------------------------------------------------
    ' Metodi di utilita'
    '-------------------------------------------------
    Public Shared Overloads Function Nome() As String
        Return "Generale"
    End Function
    ''' <summary>
    ''' Plain-text form of the description. The report version in the next overload carries the same
    ''' meaning with Greek symbols and subscripts.
    ''' </summary>
    Public Shared Overloads Function Descrizione() As String
        Return "La portata per attrito laterale viene espressa in funzione dell'angolo di attrito palo - terreno e del coefficiente di spinta K, considerando il valore della profondita' critica. Questo metodo e' applicabile a terreni non coesivi, sia per pali infissi che per pali trivellati."
    End Function
    ''' <summary>
    ''' Writes the method description into the report, building the paragraph run by run so sigma
    ''' and delta use the Greek character type and v and c are subscripts. RelFormula is called
    ''' last, so the formula always follows the explanatory text.
    ''' </summary>
    Public Shared Overloads Sub Descrizione(rl As IRelInsElementi)
        Dim p As New RelEParagrafo(rl)
        p.Inserisci("L'attrito laterale è valutato in termini di tensioni efficaci, in funzione di un coefficiente di spinta orizzontale K, dell'angolo di attrito palo-terreno ")
        p.Inserisci("d", RelStileTes.RelCarTipo.Greco)
        p.Inserisci(" e della tensione verticale efficace ")
        p.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        p.Inserisci("'")
        p.Inserisci("v", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(". Viene inoltre valutata la profondità critica z")
        p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
        p.Inserisci(" oltre cui l'attrito rimane costante, secondo il diametro del palo.")
        p.Inserisci(" Questo metodo e' applicabile a terreni non coesivi, sia per pali infissi che per pali trivellati.")

        RelFormula(rl)
    End Sub
    ''' <summary>
    ''' Builds f_s,lim = K sigma'v0 tan delta as separate text runs. Each styled run calls StileCrea
    ''' before its Stile is changed. The paragraph is created without a container and is attached to
    ''' rl only at the end through Aggiungi.
    ''' </summary>
    Private Shared Sub RelFormula(rl As IRelInsElementi)
        Dim p As New RelEParagrafo
        Dim t As RelTesto

        t = New RelTesto
        t.Stringa = "f"
        p.Inserisci(t)
        t = New RelTesto
        t.Stringa = "s,lim"
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        p.Inserisci(t)
        t = New RelTesto
        t.Stringa = " = K "
        p.Inserisci(t)
        t = New RelTesto
        t.Stringa = "s"
        t.StileCrea()
        t.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        p.Inserisci(t)
        t = New RelTesto
        t.Stringa = "'"
        p.Inserisci(t)
        t = New RelTesto
        t.Stringa = "v0"
        t.StileCrea()
        t.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
        p.Inserisci(t)
        t = New RelTesto
        t.Stringa = " tan"
        p.Inserisci(t)
        t = New RelTesto
        t.Stringa = "d"
        t.StileCrea()
        t.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
        p.Inserisci(t)
        rl.Aggiungi(p)
    End Sub
    ''' <summary>
    ''' Static suitability by soil class. Only coarse-grained soils can be indicated, and then only
    ''' for Infisso, Avvitato, Trivellato, ElicaContinua and Micropalo execution. Any other mode, or
    ''' any other soil category, falls through to NonIndicato.
    ''' </summary>
    Public Shared Overloads Function Indicato(ms As Geo.ModEsecPalo, ct As GeoClasseTerreno) As Geo.MCalIndicazione
        If ct.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
            Select Case ms
                Case Geo.ModEsecPalo.Infisso, Geo.ModEsecPalo.Avvitato
                    Return Geo.MCalIndicazione.Indicato
                Case Geo.ModEsecPalo.Trivellato, Geo.ModEsecPalo.ElicaContinua
                    Return Geo.MCalIndicazione.Indicato
                Case Geo.ModEsecPalo.Micropalo
                    Return Geo.MCalIndicazione.Indicato
            End Select
        End If
        Return Geo.MCalIndicazione.NonIndicato
    End Function
    ''' <summary>
    ''' Rock classes are never indicated for this method, whatever the execution mode.
    ''' </summary>
    Public Shared Overloads Function Indicato(ms As Geo.ModEsecPalo, ct As GeoClasseRoccia) As Geo.MCalIndicazione
        Return Geo.MCalIndicazione.NonIndicato
    End Function
    ''' <summary>
    ''' Returns beta = tan(d) * k with d in degrees. Example: d = 20 and k = 0.4 give tan(0.349 rad)
    ''' = 0.364, so beta = 0.146.
    ''' </summary>
    Public Shared Function CalcolaBeta(d As Double, k As Double) As Double
        Return Math.Tan(d * Math.PI / 180.0) * k
    End Function
    '-------------------------------------------------
    ' Creazione e inizializzazione
    '-------------------------------------------------
    Public Sub New()
        ' Default parameters: K 0.4, delta 20 degrees and critical-depth ratio 10, with both modes
        ' Assegnato.
        Me.New(0.4, 20, 10)
    End Sub
    ''' <summary>
    ''' Both modes start as Assegnato, so only k, d and dp affect results at first. The ratio tables
    ''' still get their defaults, so switching a mode later gives usable values without further
    ''' setup.
    ''' </summary>
    Public Sub New(k As Double, d As Double, dp As Double)

        m_mk = TipoK.Assegnato
        m_k = k
        m_k1_pi = 1.0
        m_k1_pt = 0.5
        m_k1cp_pi = 1.5
        m_k1cp_pt = 0.5
        m_k1co_pi = 2.0
        m_k1co_pt = 0.5
        m_k1a_pi = 0.7
        m_k1a_pt = 0.5
        m_k1l_pi = 0.7
        m_k1l_pt = 0.5
        m_k1sa_pi = 1.0
        m_k1sa_pt = 0.5

        m_md = TipoDelta.Assegnato
        m_d = d
        m_d1_pi = 1.0
        m_d1_pt = 1.0
        m_d1cp_pi = 0.75
        m_d1cp_pt = 1.0
        m_d1co_pi = 1.0
        m_d1co_pt = 1.0
        m_d1a_pi = 0.667
        m_d1a_pt = 1.0
        m_d1l_pi = 0.667
        m_d1l_pt = 1.0
        m_d1sa_pi = 1.0
        m_d1sa_pt = 1.0

        m_dp = dp
    End Sub
    ''' <summary>
    ''' Copy constructor used by Clone. It copies the base state and every field that Equals
    ''' compares and the XML methods persist, so a new field has to be added to all of these places.
    ''' </summary>
    Public Sub New(m As GeoPaloMetQsGenerale)
        MyBase.New(m)
        m_mk = m.m_mk
        m_k = m.m_k
        m_k1_pi = m.m_k1_pi
        m_k1_pt = m.m_k1_pt
        m_k1cp_pi = m.m_k1cp_pi
        m_k1cp_pt = m.m_k1cp_pt
        m_k1co_pi = m.m_k1co_pi
        m_k1co_pt = m.m_k1co_pt
        m_k1a_pi = m.m_k1a_pi
        m_k1a_pt = m.m_k1a_pt
        m_k1l_pi = m.m_k1l_pi
        m_k1l_pt = m.m_k1l_pt
        m_k1sa_pi = m.m_k1sa_pi
        m_k1sa_pt = m.m_k1sa_pt
        m_md = m.m_md
        m_d = m.m_d
        m_d1_pi = m.m_d1_pi
        m_d1_pt = m.m_d1_pt
        m_d1cp_pi = m.m_d1cp_pi
        m_d1cp_pt = m.m_d1cp_pt
        m_d1co_pi = m.m_d1co_pi
        m_d1co_pt = m.m_d1co_pt
        m_d1a_pi = m.m_d1a_pi
        m_d1a_pt = m.m_d1a_pt
        m_d1l_pi = m.m_d1l_pi
        m_d1l_pt = m.m_d1l_pt
        m_d1sa_pi = m.m_d1sa_pi
        m_d1sa_pt = m.m_d1sa_pt

        m_dp = m.m_dp
    End Sub
    '-------------------------------------------------
    ' Proprieta' pubbliche
    '-------------------------------------------------
    Public Property MetCoefficienteSpinta() As TipoK
        Get
            Return m_mk
        End Get
        Set(value As TipoK)
            m_mk = value
        End Set
    End Property
    ''' <summary>
    ''' Read by the calculation only while MetCoefficienteSpinta is Assegnato; under DaCoefK0 the
    ''' value is kept but has no effect.
    ''' </summary>
    Public Property CoefficienteSpinta() As Double
        Get
            Return m_k
        End Get
        Set(value As Double)
            m_k = value
        End Set
    End Property
    ''' <summary>
    ''' Ratio applied to k0 for Infisso and Avvitato piles whose material has no specific case in
    ''' CoefK1DaPalo; default 1.0.
    ''' </summary>
    Public Property CoefficienteSpintaSuK0Inf() As Double
        Get
            Return m_k1_pi
        End Get
        Set(value As Double)
            m_k1_pi = value
        End Set
    End Property
    ''' <summary>
    ''' Same fallback ratio for every non-driven execution mode; default 0.5, so K = k0 / 2.
    ''' </summary>
    Public Property CoefficienteSpintaSuK0Tri() As Double
        Get
            Return m_k1_pt
        End Get
        Set(value As Double)
            m_k1_pt = value
        End Set
    End Property
    Public Property CoefficienteSpintaSuK0ClsPreInf() As Double
        Get
            Return m_k1cp_pi
        End Get
        Set(value As Double)
            m_k1cp_pi = value
        End Set
    End Property
    Public Property CoefficienteSpintaSuK0ClsPreTri() As Double
        Get
            Return m_k1cp_pt
        End Get
        Set(value As Double)
            m_k1cp_pt = value
        End Set
    End Property
    Public Property CoefficienteSpintaSuK0ClsOpInf() As Double
        Get
            Return m_k1co_pi
        End Get
        Set(value As Double)
            m_k1co_pi = value
        End Set
    End Property
    Public Property CoefficienteSpintaSuK0ClsOpTri() As Double
        Get
            Return m_k1co_pt
        End Get
        Set(value As Double)
            m_k1co_pt = value
        End Set
    End Property
    Public Property CoefficienteSpintaSuK0AccInf() As Double
        Get
            Return m_k1a_pi
        End Get
        Set(value As Double)
            m_k1a_pi = value
        End Set
    End Property
    Public Property CoefficienteSpintaSuK0AccTri() As Double
        Get
            Return m_k1a_pt
        End Get
        Set(value As Double)
            m_k1a_pt = value
        End Set
    End Property
    Public Property CoefficienteSpintaSuK0LegInf() As Double
        Get
            Return m_k1l_pi
        End Get
        Set(value As Double)
            m_k1l_pi = value
        End Set
    End Property
    Public Property CoefficienteSpintaSuK0LegTri() As Double
        Get
            Return m_k1l_pt
        End Get
        Set(value As Double)
            m_k1l_pt = value
        End Set
    End Property
    Public Property CoefficienteSpintaSuK0SpiAccInf() As Double
        Get
            Return m_k1sa_pi
        End Get
        Set(value As Double)
            m_k1sa_pi = value
        End Set
    End Property
    Public Property CoefficienteSpintaSuK0SpiAccTri() As Double
        Get
            Return m_k1sa_pt
        End Get
        Set(value As Double)
            m_k1sa_pt = value
        End Set
    End Property

    ''' <summary>
    ''' Switching this mode changes which of AttritoPaloTerreno and the delta/fi ratios
    ''' CalcolaDeltaKS1v reads.
    ''' </summary>
    Public Property MetAttritoPaloTerreno() As TipoDelta
        Get
            Return m_md
        End Get
        Set(value As TipoDelta)
            m_md = value
        End Set
    End Property
    ''' <summary>
    ''' Angle in degrees, used only while MetAttritoPaloTerreno is Assegnato.
    ''' </summary>
    Public Property AttritoPaloTerreno() As Double
        Get
            Return m_d
        End Get
        Set(value As Double)
            m_d = value
        End Set
    End Property
    ''' <summary>
    ''' Delta/fi ratio for driven or screwed piles in a material without its own case; default 1.0,
    ''' so delta equals fi.
    ''' </summary>
    Public Property AttritoPaloTerrenoDaFiInf() As Double
        Get
            Return m_d1_pi
        End Get
        Set(value As Double)
            m_d1_pi = value
        End Set
    End Property
    Public Property AttritoPaloTerrenoDaFiTri() As Double
        Get
            Return m_d1_pt
        End Get
        Set(value As Double)
            m_d1_pt = value
        End Set
    End Property
    Public Property AttritoPaloTerrenoDaFiClsPreInf() As Double
        Get
            Return m_d1cp_pi
        End Get
        Set(value As Double)
            m_d1cp_pi = value
        End Set
    End Property
    Public Property AttritoPaloTerrenoDaFiClsPreTri() As Double
        Get
            Return m_d1cp_pt
        End Get
        Set(value As Double)
            m_d1cp_pt = value
        End Set
    End Property
    Public Property AttritoPaloTerrenoDaFiClsOpInf() As Double
        Get
            Return m_d1co_pi
        End Get
        Set(value As Double)
            m_d1co_pi = value
        End Set
    End Property
    Public Property AttritoPaloTerrenoDaFiClsOpTri() As Double
        Get
            Return m_d1co_pt
        End Get
        Set(value As Double)
            m_d1co_pt = value
        End Set
    End Property
    Public Property AttritoPaloTerrenoDaFiAccInf() As Double
        Get
            Return m_d1a_pi
        End Get
        Set(value As Double)
            m_d1a_pi = value
        End Set
    End Property
    Public Property AttritoPaloTerrenoDaFiAccTri() As Double
        Get
            Return m_d1a_pt
        End Get
        Set(value As Double)
            m_d1a_pt = value
        End Set
    End Property
    Public Property AttritoPaloTerrenoDaFiLegInf() As Double
        Get
            Return m_d1l_pi
        End Get
        Set(value As Double)
            m_d1l_pi = value
        End Set
    End Property
    Public Property AttritoPaloTerrenoDaFiLegTri() As Double
        Get
            Return m_d1l_pt
        End Get
        Set(value As Double)
            m_d1l_pt = value
        End Set
    End Property
    Public Property AttritoPaloTerrenoDaFiSpiAccInf() As Double
        Get
            Return m_d1sa_pi
        End Get
        Set(value As Double)
            m_d1sa_pi = value
        End Set
    End Property
    Public Property AttritoPaloTerrenoDaFiSpiAccTri() As Double
        Get
            Return m_d1sa_pt
        End Get
        Set(value As Double)
            m_d1sa_pt = value
        End Set
    End Property
    ''' <summary>
    ''' Multiplied by QcDiamPaloQscMed in CalcolaFs. Example: 10 with a 0.6 diameter puts the
    ''' critical elevation 6 below PaTerZ0.
    ''' </summary>
    Public Property RapportoZcDiametro() As Double
        Get
            Return m_dp
        End Get
        Set(value As Double)
            m_dp = value
        End Set
    End Property

    '-------------------------------------------------
    ' Metodi privati
    '-------------------------------------------------
    Private Sub CalcolaDeltaKS1v(dp As GeoDatiPalo,
                                       iqc As Integer,
                                       fsic As GeoPalo.OpzCalcolo,
                                       zc As Double,
                                       tpa As Geo.ModEsecPalo,
                                       tmatc As Geo.TipoMatAttrito,
                                       tmatt As Geo.TipoMatAttrito,
                                       icu As Integer,
                                       ByRef deltac As Double,
                                       ByRef deltat As Double,
                                       ByRef khc As Double,
                                       ByRef kht As Double,
                                       ByRef s1v As Double)

        ' Produces delta, K and the effective vertical stress for one depth index iqc and one cu
        ' index icu, for both the compression-side material tmatc and the tension-side material
        ' tmatt. Every output is cleared first, so each path leaves defined values.
        deltac = 0
        deltat = 0
        khc = 0
        kht = 0

        s1v = 0

        Dim fic As Double, k1 As Double
        Dim t1A As GeoTerreno = Nothing, q1 As Double, q2 As Double
        Dim u1A As GeoFluido
        ' When the point lies below the elevation zc, the stress is the difference q2 - q1
        ' obtained from dp.DatiQuota at zc, floored at zero. Example: q2 = 120 and q1 = 40 give
        ' 80, while q1 > q2 gives 0. Otherwise the stress stored for the point is used as is.
        If dp.QcZ(iqc).Coordinata < zc Then

            ' ad una profondita' di riferimento ancora compresa nel terreno, 
            ' valuto valore puntuale PERCHE' VIENE UTILIZZATO ANCHE PER PUNTA
            ' Assumendo correttamente S1v distribuito in uno strato come differenza fra 
            ' S1v in cima e S1v in base fratto spessore
            u1A = Nothing
            dp.DatiQuota(zc, q2, q1, t1A, u1A)       'q2: teso vert in zc ; q1:teso vert in inizio
            ' The layer is always taken from QcStrato(iqc), which replaces whatever DatiQuota
            ' returned in t1A. The soil parameters therefore belong to the point's own layer even
            ' when the stress is read at zc.
            t1A = dp.QcStrato(iqc)                          'strato di iqc
            s1v = Math.Max(q2 - q1, 0)

        Else

            t1A = dp.QcStrato(iqc)                            'strato di iqc
            s1v = dp.QcTensSigma1v(iqc)

        End If

        ' Without a layer, fic stays 0 and k1 stays 1. A derived delta then becomes 0, which makes
        ' beta 0, while assigned K and delta are unaffected.
        fic = 0
        k1 = 1
        If Not t1A Is Nothing Then

            fic = t1A.Fi(icu)
            ' The correction is applied before fic feeds both delta and k0, so both derived
            ' quantities use the same corrected angle.
            If fsic.UsaFsTerreno Then fic = fsic.FsTerreno.FiCorretto(fic)
            k1 = t1A.OCR

        End If
        ' The two sides differ only through the material passed to the ratio lookup; with
        ' Assegnato both sides get the same m_d.
        If m_md = TipoDelta.Assegnato Then
            deltac = m_d
            deltat = m_d
        Else
            deltac = CoefD1DaPalo(tpa, tmatc) * fic
            deltat = CoefD1DaPalo(tpa, tmatt) * fic
        End If

        If m_mk = TipoK.Assegnato Then
            khc = m_k
            kht = m_k
        Else
            ' k0 comes from Geo.K0Jaky with the friction angle, the layer OCR and the constant
            ' 0.5, and each side then scales it by its own material ratio. Example: k0 = 0.5 on a
            ' driven pile in cast-in-place concrete gives K = 2.0 * 0.5 = 1.0.
            Dim k0 As Double = Geo.K0Jaky(fic, k1, 0.5)
            khc = CoefK1DaPalo(tpa, tmatc) * k0
            kht = CoefK1DaPalo(tpa, tmatt) * k0
        End If
    End Sub
    ''' <summary>
    ''' Infisso and Avvitato read the _pi fields and every other execution mode reads the _pt
    ''' fields. In the second branch ClsMaltaIGU and ClsMaltaIRS share the cast-in-place value. In
    ''' the first branch they reach Case Else and get the generic m_k1_pi, like any material without
    ''' its own case.
    ''' </summary>
    Private Function CoefK1DaPalo(tpa As Geo.ModEsecPalo, tmat As Geo.TipoMatAttrito) As Double
        If tpa = Geo.ModEsecPalo.Infisso OrElse tpa = Geo.ModEsecPalo.Avvitato Then
            Select Case tmat
                Case Geo.TipoMatAttrito.ClsPrefabbricato : Return m_k1cp_pi
                Case Geo.TipoMatAttrito.ClsInOpera : Return m_k1co_pi
                Case Geo.TipoMatAttrito.Acciaio : Return m_k1a_pi
                Case Geo.TipoMatAttrito.Legno : Return m_k1l_pi
                Case Geo.TipoMatAttrito.SpiraViteAcciaio : Return m_k1sa_pi
                Case Else : Return m_k1_pi
            End Select
        Else
            Select Case tmat
                Case Geo.TipoMatAttrito.ClsPrefabbricato : Return m_k1cp_pt
                Case Geo.TipoMatAttrito.ClsInOpera, _
                     Geo.TipoMatAttrito.ClsMaltaIGU, _
                     Geo.TipoMatAttrito.ClsMaltaIRS : Return m_k1co_pt
                Case Geo.TipoMatAttrito.Acciaio : Return m_k1a_pt
                Case Geo.TipoMatAttrito.Legno : Return m_k1l_pt
                Case Geo.TipoMatAttrito.SpiraViteAcciaio : Return m_k1sa_pt
                Case Else : Return m_k1_pt
            End Select
        End If
    End Function

    ''' <summary>
    ''' Same branch and material mapping as CoefK1DaPalo, applied to the delta/fi ratios. Example:
    ''' Trivellato with Acciaio returns m_d1a_pt, default 1.0, so delta equals fi.
    ''' </summary>
    Private Function CoefD1DaPalo(tpa As Geo.ModEsecPalo, tmat As Geo.TipoMatAttrito) As Double
        If tpa = Geo.ModEsecPalo.Infisso OrElse tpa = Geo.ModEsecPalo.Avvitato Then
            Select Case tmat
                Case Geo.TipoMatAttrito.ClsPrefabbricato : Return m_d1cp_pi
                Case Geo.TipoMatAttrito.ClsInOpera : Return m_d1co_pi
                Case Geo.TipoMatAttrito.Acciaio : Return m_d1a_pi
                Case Geo.TipoMatAttrito.Legno : Return m_d1l_pi
                Case Geo.TipoMatAttrito.SpiraViteAcciaio : Return m_d1sa_pi
                Case Else : Return m_d1_pi
            End Select
        Else
            Select Case tmat
                Case Geo.TipoMatAttrito.ClsPrefabbricato : Return m_d1cp_pt
                Case Geo.TipoMatAttrito.ClsInOpera, _
                     Geo.TipoMatAttrito.ClsMaltaIGU, _
                     Geo.TipoMatAttrito.ClsMaltaIRS : Return m_d1co_pt
                Case Geo.TipoMatAttrito.Acciaio : Return m_d1a_pt
                Case Geo.TipoMatAttrito.Legno : Return m_d1l_pt
                Case Geo.TipoMatAttrito.SpiraViteAcciaio : Return m_d1sa_pt
                Case Else : Return m_d1_pt
            End Select
        End If
    End Function
    '-------------------------------------------------
    ' Metodi di calcolo e diagnostica
    '-------------------------------------------------
    Protected Overrides Function CalcolaFs(dp As GeoDatiPalo,
                                           ida As Integer,
                                           iqc As Integer,
                                           fsic As GeoPalo.OpzCalcolo,
                                           rel As GeoPalo.OpzRelazione,
                                           eer As IErrAscoltatoreEsteso) As Boolean

        ' Clears compression and tension friction for this depth index at every cu index before
        ' anything else. The early returns below, on a failed data check or on liquefaction,
        ' therefore leave zeros rather than earlier results. A negative layer index skips the
        ' clearing.
        If dp.QcStratoInd(iqc) >= 0 Then
            For i As Integer = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = 0
                dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = 0
            Next i
        End If

        'controllo la presenza dei dati, in modo esteso se si usano K0 e Delta or non usati
        If m_mk = TipoK.Assegnato AndAlso m_md = TipoDelta.Assegnato Then
            If Not ControllaDatiPerQs(dp, ida, iqc, 0, rel, eer) Then Return False
        Else
            If Not ControllaDatiPerQs(dp, ida, iqc, 1, rel, eer) Then Return False
        End If

        ' A liquefiable point contributes zero friction, taken from the clearing above, and still
        ' counts as a successful calculation. The report only notes the assumption.
        If Not dp.QcLiqOk(iqc) Then
            If rel IsNot Nothing Then
                Dim p As New RelEParagrafo(rel.Relazione)
                p.Inserisci("Il terreno è soggetto a liquefazione, si assume pertanto resistenza nulla.")
            End If
            Return True
        End If

        Dim zc As Double = dp.QcZ(iqc).Coordinata           'quota di interesse
        ' Critical elevation. Example: PaTerZ0 = 0, ratio 10 and mean diameter 0.6 give d1 = -6.
        ' This d1, not zc, is what CalcolaDeltaKS1v receives as its zc argument.
        Dim d1 As Double = dp.PaTerZ0 - m_dp * dp.QcDiamPaloQscMed
        ' Compression and tension sides can have different contact materials, so each side gets
        ' its own delta, K and beta.
        Dim tmatc As Geo.TipoMatAttrito = dp.QcMatAttritoQsc(iqc)
        Dim tmatt As Geo.TipoMatAttrito = dp.QcMatAttritoQst(iqc)
        Dim tpa As Geo.ModEsecPalo = dp.Palo.Tipo

        Dim ic, it As Double
        ' Working arrays with one slot per cu index. After the loop they serve only the report.
        Dim deltac(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1) As Double
        Dim deltat(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1) As Double
        Dim khic(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1) As Double
        Dim khit(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1) As Double
        Dim s1v(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1) As Double
        Dim betac(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1) As Double
        Dim betat(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1) As Double
        ' For each cu index the steps are: delta, K and stress, then beta for each side, then
        ' friction. Tension friction is also scaled by fsic.QsCoeffTraz. Example: s1v = 100 and
        ' beta 0.146 give 14.6 in compression; with QsCoeffTraz 0.7, tension is 10.2.
        For i As Integer = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
            CalcolaDeltaKS1v(dp,
                             iqc,
                             fsic,
                             d1,
                             tpa, tmatc, tmatt, i,
                             deltac(i), deltat(i),
                             khic(i), khit(i), s1v(i))

            betac(i) = CalcolaBeta(deltac(i), khic(i))
            betat(i) = CalcolaBeta(deltat(i), khit(i))
            ic = s1v(i) * betac(i)
            it = s1v(i) * betat(i) * fsic.QsCoeffTraz
            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc) = ic
            dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFst(i, iqc) = it
        Next i

        'Stampa della relazione
        If rel IsNot Nothing Then
            Dim sopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito, p As RelEParagrafo
            Dim t As RelETabella, r As RelTabRiga, c As RelTabCella

            p = New RelEParagrafo(rel.Relazione)
            p.Inserisci("La quota critica z")
            p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
            p.Inserisci(" vale ")
            p.Inserisci(d1, UMisConvenzioni.Tipologia.Quota, rel.UMConvenzioni, sopz)
            p.Inserisci(". La quota di interesse (")
            p.Inserisci(zc, UMisConvenzioni.Tipologia.Quota, rel.UMConvenzioni, sopz)
            ' A point with an elevation lower than d1 is reported as beyond the critical depth,
            ' which matches the branch in CalcolaDeltaKS1v that reads the stress at the critical
            ' elevation.
            If zc < d1 Then
                p.Inserisci(") è al di sotto della profondità critica, perciò nei calcoli si usa z")
                p.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
                p.Inserisci(".")
            Else
                p.Inserisci(") è al di sopra della profondità critica.")
            End If
            ' With a single cu index the results fit in one sentence. With several, a table is
            ' built with a gray header row (sigma'v, delta, K, beta) and one row per cu index,
            ' followed by the friction values with the unit symbol written once at the end.
            If dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero = 1 Then
                p.Inserisci(" La tensione verticale efficace vale ")
                p.Inserisci("s", RelStileTes.RelCarTipo.Greco)
                p.Inserisci("'")
                p.Inserisci("v", RelStileTes.RelPosTesto.Pedice)
                p.Inserisci(" = ")
                p.Inserisci(s1v(0), UMisConvenzioni.Tipologia.Tensione, rel.UMConvenzioni, sopz)
                p.Inserisci(". Il coefficiente ")
                p.Inserisci("b", RelStileTes.RelCarTipo.Greco)
                p.Inserisci(" = K tan(")
                p.Inserisci("d", RelStileTes.RelCarTipo.Greco)
                ' Beta is printed with three decimals here and with two in the table.
                p.Inserisci(String.Format(") vale {0:N3}. ", betac(0)))
                p.Inserisci("L'attrito laterale calcolato è ")
                p.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(0, iqc), UMisConvenzioni.Tipologia.Tensione, rel.UMConvenzioni, sopz)
                p.Inserisci(".")
            Else
                t = New RelETabella(rel.Relazione)
                r = New RelTabRiga(t)
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Drawing.Color.LightGray
                c.Inserisci("s", RelStileTes.RelCarTipo.Greco)
                c.Inserisci("'")
                c.Inserisci("v", RelStileTes.RelPosTesto.Pedice)
                c.Inserisci(UMisConvenzioni.Tipologia.Tensione, rel.UMConvenzioni, sopz.OpzioniSimbolo)
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Drawing.Color.LightGray
                c.Inserisci("d", RelStileTes.RelCarTipo.Greco)
                c.Inserisci(UMisGrandezza.AngoloPiano, rel.UMSistema, sopz.OpzioniSimbolo)
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Drawing.Color.LightGray
                c.Inserisci("K")
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Drawing.Color.LightGray
                c.Inserisci("b", RelStileTes.RelCarTipo.Greco)

                For i As Integer = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    r = New RelTabRiga(t)
                    c = New RelTabCella(r)
                    c.Inserisci(s1v(i), UMisConvenzioni.Tipologia.Tensione, rel.UMConvenzioni, sopz.OpzioniNumero)
                    c = New RelTabCella(r)
                    c.Inserisci(deltac(i), UMisGrandezza.AngoloPiano, rel.UMSistema, sopz.OpzioniNumero)
                    c = New RelTabCella(r)
                    c.Inserisci(String.Format("{0:N2}", khic(i)))
                    c = New RelTabCella(r)
                    c.Inserisci(String.Format("{0:N2}", betac(i)))
                Next i

                p = New RelEParagrafo(rel.Relazione)
                p.Inserisci("I valori di attrito laterale calcolati sono: ")
                For i As Integer = 0 To dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).CuNumero - 1
                    If i > 0 Then p.Inserisci(", ")
                    p.Inserisci(dp.Portate.QsDati(dp.QcStratoInd(iqc), ida).QcFsc(i, iqc), UMisConvenzioni.Tipologia.Tensione, rel.UMConvenzioni, sopz.OpzioniNumero)
                Next i
                p.Inserisci(" ")
                p.Inserisci(UMisConvenzioni.Tipologia.Tensione, rel.UMConvenzioni, sopz.OpzioniSimbolo)
                p.Inserisci(".")

            End If

        End If

        Return True

    End Function


    '-------------------------------------------------
    ' INterface IGeoPaloMetQs
    '-------------------------------------------------
    ''' <summary>Calcola il valore di portata per attrito laterale della quota corrispondente
    ''' all'indice quota passato e per ciascuna unita' di carico in base ai valori di
    ''' di default dell'interfaccia che non sono Nothing</summary>
    ''' <param name="dp">Dati del palo e del terreno</param>
    ''' <param name="ist">Indice dello strato di posa</param>
    ''' <param name="fsic">Coefficienti di sicurezza e parametri di influenza</param>
    ''' <param name="orel">Opzioni relative al calcolo</param>
    ''' <param name="eer">Oggetto che riepiloga i messaggi di errore, puo' essere Nothing</param>
    ''' <returns>True se il risultato del calcolo e' valido</returns>
    Public Overrides Function CalcolaQs(dp As GeoDatiPalo,
                                        ist As Integer,
                                        fsic As GeoPalo.OpzCalcolo,
                                        orel As GeoPalo.OpzRelazione,
                                        eer As IErrAscoltatoreEsteso) As Boolean
        ' Uses the same check-level rule as CalcolaFs. A negative index from the first base step
        ' aborts with False. Otherwise that index feeds the second and third steps, which run in
        ' that order and stop at the first failure.
        Dim iqc As Integer = -1
        'controllo la presenza dei dati, in forma "estesa" se uso delta e K
        'quindi mi aspetto che siano valori assegnati
        If m_mk = TipoK.Assegnato AndAlso m_md = TipoDelta.Assegnato Then
            iqc = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.Generale, 0, fsic, orel, eer)
        Else
            iqc = CalcolaQsConSommaFs1(dp, ist, Geo.MCalPaloQs.Generale, 1, fsic, orel, eer)
        End If

        If iqc < 0 Then Return False

        If Not CalcolaQsConSommaFs2(dp, ist, iqc, fsic, orel, eer) Then Return False

        Return CalcolaQsConSommaFs3(dp, ist, iqc, fsic, orel, eer)
    End Function

    ''' <summary>Determina se il metodo e' indicato per determinare la portata per
    ''' attrito laterale unitario effettuando una diagnostica.
    ''' </summary>
    ''' <param name="dp">Dati palo e terreno</param>
    ''' <param name="ist">Indice dello strato per il quale effettuare la diagnostica</param>
    ''' <param name="cdd">Tiene conto dei cedimenti per determinare l'idoneita'</param>
    ''' <returns>Indicazione sul metodo</returns>
    Public Overrides Function Indicato(dp As GeoDatiPalo, ist As Integer, cdd As Boolean, rl As IRelInsElementi) As Geo.MCalIndicazione
        ' The method name is written first, so error messages and the suitability verdict follow
        ' it in the report. Missing terrain and non-loose terrain types give NonIndicato, with the
        ' stratum number shown 1-based. Otherwise the static overload's verdict for the pile type
        ' and soil class is logged and returned.
        GeoPalo.AggiungiTestoRelMetodo(Me.Nome(True), rl)

        Dim t As GeoTerreno = dp.StTerreno(ist)
        If t Is Nothing Then
            GeoPalo.AggiungiTestoRelErrore("Terreno non definito per lo strato " & (ist + 1), rl)
            Return Geo.MCalIndicazione.NonIndicato
        ElseIf t.Tipo <> Geo.TipoTerreno.Terreno Then
            GeoPalo.AggiungiTestoRelErrore("Metodo applicabile solo ai terreni sciolti.", rl)
            Return Geo.MCalIndicazione.NonIndicato
        End If

        Dim miqs As Geo.MCalIndicazione = Indicato(dp.Palo.Tipo, t.ClasseTerreno)
        GeoPalo.AggiungiTestoRelIdoneita(miqs, rl)

        Return miqs
    End Function

    ''' <summary>Imposta i valori "migliori" in base al rapporto fra tensione ammissibile
    ''' e resistenza di designa applicando nel caso di accettazione il coefficiente dove richiesto.
    ''' </summary>
    ''' <param name="dp">Dati del palo e del terreno</param>
    ''' <param name="ist">Indice dello strato di posa</param>
    ''' <param name="liv">Rapporto tra tensione ammissibile e resistenza</param>
    Public Overrides Sub Imposta(dp As GeoDatiPalo, ist As Integer, liv As Util.Scala5Valori)
        ' Presets the parameters. Both modes switch to the derived options, so the zeroed m_k and
        ' m_d are neither used in the calculation nor checked by Controlla. The ratio tables get
        ' the constructor defaults, and the depth ratio comes from Util.CalcolaLivello with the
        ' bounds 8 and 16 and the level liv.
        m_mk = TipoK.DaCoefK0
        m_k = 0.0
        m_k1_pi = 1.0
        m_k1_pt = 0.5
        m_k1cp_pi = 1.5
        m_k1cp_pt = 0.5
        m_k1co_pi = 2.0
        m_k1co_pt = 0.5
        m_k1a_pi = 0.7
        m_k1a_pt = 0.5
        m_k1l_pi = 0.7
        m_k1l_pt = 0.5
        m_k1sa_pi = 1.0
        m_k1sa_pt = 0.5

        m_md = TipoDelta.DaCoefFi
        m_d = 0.0
        m_d1_pi = 1.0
        m_d1_pt = 1.0
        m_d1cp_pi = 0.75
        m_d1cp_pt = 1.0
        m_d1co_pi = 1.0
        m_d1co_pt = 1.0
        m_d1a_pi = 0.667
        m_d1a_pt = 1.0
        m_d1l_pi = 0.667
        m_d1l_pt = 1.0
        m_d1sa_pi = 1.0
        m_d1sa_pt = 1.0

        m_dp = Util.CalcolaLivello(8.0, 16.0, liv)
    End Sub

    ''' <summary>Nome del metodo di calcolo</summary>
    ''' <param name="ns">True se non si antepone "Metodo"</param>
    ''' <returns>Nome del metodo per costruire delle stringhe</returns>
    Public Overrides Function Nome(ns As Boolean) As String
        ' When ns is True the bare name "Generale" is returned; otherwise it is wrapped as Metodo
        ' "Generale". with a trailing period.
        If ns Then Return Nome()
        Return String.Format("Metodo ""{0}"".", Nome())
    End Function

    ''' <summary>Descrizione del metodo di calcolo</summary>
    ''' <param name="ino">True se il nome e' inserito all'inizio della descrizione</param>
    ''' <returns>Descrizione del metodo</returns>
    Public Overrides Function Descrizione(ino As Boolean) As String
        ' When ino is True the description is prefixed by "Metodo Generale. ".
        If ino Then Return "Metodo " & Nome() & ". " & Descrizione()
        Return Descrizione()
    End Function
    ''' <summary>Controlla la validita' dei parametri delle proprieta'</summary>
    ''' <param name="aee">Oggetto che riceve le segnalazioni di errore</param>
    ''' <returns>Numero di errori segnalato</returns>
    Public Overrides Function Controlla(aee As IErrAscoltatoreEsteso) As Integer
        ' Returns how many errors this call added, measured as the growth of aee.NumeroErrori, so
        ' errors already in the listener are not counted. Every check runs on its own, so one call
        ' can report several problems. Ratios may be zero but not negative. The mode checks catch
        ' integers read from XML that match no enum member.
        Dim ne0 As Integer = aee.NumeroErrori

        If m_md <> TipoDelta.Assegnato AndAlso m_md <> TipoDelta.DaCoefFi Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "metodo di calcolo di delta non valido",
                                       Nothing, aee)
        End If

        If m_md = TipoDelta.Assegnato AndAlso (m_d <= 0.0 OrElse m_d >= 90.0) Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "angolo d'attrito palo-terreno non valido",
                                       Nothing, aee)
        End If

        If m_d1_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi altro materiale, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_d1_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi altro materiale, palo trivellato non valido",
                                       Nothing, aee)
        End If

        If m_d1cp_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi per cls prefabbricato, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_d1cp_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi per cls prefabbricato, palo trivellato non valido",
                                       Nothing, aee)
        End If

        If m_d1co_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi per cls in opera, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_d1co_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi per cls in opera, palo trivellato non valido",
                                       Nothing, aee)
        End If

        If m_d1a_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi per acciaio, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_d1a_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi per acciaio, palo trivellato non valido",
                                       Nothing, aee)
        End If

        If m_d1l_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi per legno, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_d1l_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi per legno, palo trivellato non valido",
                                       Nothing, aee)
        End If

        If m_d1sa_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi spira vite acciaio, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_d1sa_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto delta/fi spira vite acciaio, palo trivellato non valido",
                                       Nothing, aee)
        End If

        If m_mk <> TipoK.Assegnato AndAlso m_mk <> TipoK.DaCoefK0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "metodo di calcolo di K non valido",
                                       Nothing, aee)
        End If

        ' Unlike the ratios, K, delta and the depth ratio must be strictly positive. They are
        ' checked only when their mode is Assegnato; the depth ratio is always checked.
        If m_mk = TipoK.Assegnato AndAlso m_k <= 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "coefficiente di spinta nullo",
                                       Nothing, aee)
        End If

        If m_k1_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 altro materiale, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_k1_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 altro materiale, palo trivellato non valido",
                                       Nothing, aee)
        End If

        If m_k1cp_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 per cls prefabbricato, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_k1cp_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 per cls prefabbricato, palo trivellato non valido",
                                       Nothing, aee)
        End If

        If m_k1co_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 per cls in opera, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_k1co_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 per cls in opera, palo trivellato non valido",
                                       Nothing, aee)
        End If

        If m_k1a_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 per acciaio, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_k1a_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 per acciaio, palo trivellato non valido",
                                       Nothing, aee)
        End If

        If m_k1l_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 per legno, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_k1l_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 per legno, palo trivellato non valido",
                                       Nothing, aee)
        End If

        If m_k1sa_pi < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 spira vite acciaio, palo infisso non valido",
                                       Nothing, aee)
        End If

        If m_k1sa_pt < 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto k/k0 spira vite acciaio, palo trivellato non valido",
                                       Nothing, aee)
        End If

        ' A zero ratio would put the critical elevation exactly at PaTerZ0, since d1 = PaTerZ0 - 0
        ' * D.
        If m_dp <= 0.0 Then
            GeoPalo.SegnalaErroreRelMsg(Nome(True),
                                       "rapporto profondità critica/diametro nullo",
                                       Nothing, aee)
        End If

        ' The count is relative to ne0, so a clean object returns 0 even on a listener that
        ' already holds errors.
        Return aee.NumeroErrori - ne0
    End Function

    ''' <summary>Effettua una copia dell'oggetto</summary>
    ''' <returns>Copia dell'oggetto</returns>
    Public Overrides Function Clone() As GeoPaloMetQs
        ' All fields declared in this class are value types, so the clone's parameters can be
        ' changed without affecting the source.
        Return New GeoPaloMetQsGenerale(Me)
    End Function
    ''' <summary>Confronta l'oggetto con un'altro e determina se sono uguali in tutte le
    ''' loro proprieta'.</summary>
    ''' <param name="obj">Oggetto da confrontare con l'attuale</param>
    ''' <returns>True se sono uguali</returns>
    Public Overrides Function Equals(obj As Object) As Boolean
        ' Compares the base state first, then the runtime type, then each field. Doubles are
        ' compared exactly, so 0.667 and 0.6670000001 count as different, and a value that differs
        ' in its last bit after an XML round trip would also differ.
        If Not MyBase.Equals(obj) Then Return False
        If obj Is Nothing Then Return False
        If Not (TypeOf obj Is GeoPaloMetQsGenerale) Then Return False

        Dim a As GeoPaloMetQsGenerale = CType(obj, GeoPaloMetQsGenerale)
        If m_mk <> a.m_mk Then Return False
        If m_k <> a.m_k Then Return False
        If m_k1_pi <> a.m_k1_pi Then Return False
        If m_k1_pt <> a.m_k1_pt Then Return False
        If m_k1cp_pi <> a.m_k1cp_pi Then Return False
        If m_k1cp_pt <> a.m_k1cp_pt Then Return False
        If m_k1co_pi <> a.m_k1co_pi Then Return False
        If m_k1co_pt <> a.m_k1co_pt Then Return False
        If m_k1a_pi <> a.m_k1a_pi Then Return False
        If m_k1a_pt <> a.m_k1a_pt Then Return False
        If m_k1l_pi <> a.m_k1l_pi Then Return False
        If m_k1l_pt <> a.m_k1l_pt Then Return False
        If m_k1sa_pi <> a.m_k1sa_pi Then Return False
        If m_k1sa_pt <> a.m_k1sa_pt Then Return False

        If m_md <> a.m_md Then Return False
        If m_d <> a.m_d Then Return False
        If m_d1_pi <> a.m_d1_pi Then Return False
        If m_d1_pt <> a.m_d1_pt Then Return False
        If m_d1cp_pi <> a.m_d1cp_pi Then Return False
        If m_d1cp_pt <> a.m_d1cp_pt Then Return False
        If m_d1co_pi <> a.m_d1co_pi Then Return False
        If m_d1co_pt <> a.m_d1co_pt Then Return False
        If m_d1a_pi <> a.m_d1a_pi Then Return False
        If m_d1a_pt <> a.m_d1a_pt Then Return False
        If m_d1l_pi <> a.m_d1l_pi Then Return False
        If m_d1l_pt <> a.m_d1l_pt Then Return False
        If m_d1sa_pi <> a.m_d1sa_pi Then Return False
        If m_d1sa_pt <> a.m_d1sa_pt Then Return False

        If m_dp <> a.m_dp Then Return False
        Return True
    End Function
    Public Shared Operator =(a As GeoPaloMetQsGenerale, b As GeoPaloMetQsGenerale) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If a Is Nothing Then Return b Is Nothing
        ' Delegates to Equals, so the operator compares base state and every field as well.
        Return a.Equals(b)
    End Operator
    Public Shared Operator <>(a As GeoPaloMetQsGenerale, b As GeoPaloMetQsGenerale) As Boolean
        Return Not (a = b)
    End Operator

    '-------------------------------------------------
    ' Interfaccia Xml
    '-------------------------------------------------
    ''' <summary>Inserisce i dati dell'oggetto in xml, racchiusi nell'elemento
    ''' dell'oggetto stesso.</summary>
    ''' <param name="wrt">Writer da utilizzare</param>
    ''' <param name="ns_uri">Uri del namespace relativo a Xml di IS o Nothing/stringa vuota</param>
    Public Overrides Sub ConvertiInXml(wrt As System.Xml.XmlWriter, ns_uri As String)
        ' Writes each field as an attribute, using XmlConvert for culture-independent numbers and
        ' writing the enums as integers. The version "1.0" must match the value ConvertiDaXml
        ' requires. This object's attributes are all written before the base call, because an
        ' XmlWriter cannot add attributes once child content has started.
        wrt.WriteStartElement("GeoPaloMetQsGenerale", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "1.0")

        wrt.WriteAttributeString("mk", ns_uri, Xml.XmlConvert.ToString(CInt(m_mk)))
        wrt.WriteAttributeString("k", ns_uri, Xml.XmlConvert.ToString(m_k))
        wrt.WriteAttributeString("k1_pi", ns_uri, Xml.XmlConvert.ToString(m_k1_pi))
        wrt.WriteAttributeString("k1_pt", ns_uri, Xml.XmlConvert.ToString(m_k1_pt))
        wrt.WriteAttributeString("k1cp_pi", ns_uri, Xml.XmlConvert.ToString(m_k1cp_pi))
        wrt.WriteAttributeString("k1cp_pt", ns_uri, Xml.XmlConvert.ToString(m_k1cp_pt))
        wrt.WriteAttributeString("k1co_pi", ns_uri, Xml.XmlConvert.ToString(m_k1co_pi))
        wrt.WriteAttributeString("k1co_pt", ns_uri, Xml.XmlConvert.ToString(m_k1co_pt))
        wrt.WriteAttributeString("k1a_pi", ns_uri, Xml.XmlConvert.ToString(m_k1a_pi))
        wrt.WriteAttributeString("k1a_pt", ns_uri, Xml.XmlConvert.ToString(m_k1a_pt))
        wrt.WriteAttributeString("k1l_pi", ns_uri, Xml.XmlConvert.ToString(m_k1l_pi))
        wrt.WriteAttributeString("k1l_pt", ns_uri, Xml.XmlConvert.ToString(m_k1l_pt))
        wrt.WriteAttributeString("k1sa_pi", ns_uri, Xml.XmlConvert.ToString(m_k1sa_pi))
        wrt.WriteAttributeString("k1sa_pt", ns_uri, Xml.XmlConvert.ToString(m_k1sa_pt))

        wrt.WriteAttributeString("md", ns_uri, Xml.XmlConvert.ToString(CInt(m_md)))
        wrt.WriteAttributeString("d", ns_uri, Xml.XmlConvert.ToString(m_d))
        wrt.WriteAttributeString("d1_pi", ns_uri, Xml.XmlConvert.ToString(m_d1_pi))
        wrt.WriteAttributeString("d1_pt", ns_uri, Xml.XmlConvert.ToString(m_d1_pt))
        wrt.WriteAttributeString("d1cp_pi", ns_uri, Xml.XmlConvert.ToString(m_d1cp_pi))
        wrt.WriteAttributeString("d1cp_pt", ns_uri, Xml.XmlConvert.ToString(m_d1cp_pt))
        wrt.WriteAttributeString("d1co_pi", ns_uri, Xml.XmlConvert.ToString(m_d1co_pi))
        wrt.WriteAttributeString("d1co_pt", ns_uri, Xml.XmlConvert.ToString(m_d1co_pt))
        wrt.WriteAttributeString("d1a_pi", ns_uri, Xml.XmlConvert.ToString(m_d1a_pi))
        wrt.WriteAttributeString("d1a_pt", ns_uri, Xml.XmlConvert.ToString(m_d1a_pt))
        wrt.WriteAttributeString("d1l_pi", ns_uri, Xml.XmlConvert.ToString(m_d1l_pi))
        wrt.WriteAttributeString("d1l_pt", ns_uri, Xml.XmlConvert.ToString(m_d1l_pt))
        wrt.WriteAttributeString("d1sa_pi", ns_uri, Xml.XmlConvert.ToString(m_d1sa_pi))
        wrt.WriteAttributeString("d1sa_pt", ns_uri, Xml.XmlConvert.ToString(m_d1sa_pt))

        wrt.WriteAttributeString("dp", ns_uri, Xml.XmlConvert.ToString(m_dp))

        MyBase.ConvertiInXml(wrt, ns_uri)

        wrt.WriteEndElement()
    End Sub
    ''' <summary>Legge i dati dell'oggetto da Xml. Si aspetta di trovarsi nell'elemento da leggere e esce posizionato
    ''' sull'elemento finale in modo tale che skippando i figli se ve ne sono si arrivi all'elemento
    ''' di chiusura senza leggere oltre. Questo permette a chi ha chiamato di controllare IsStartElement/IsEndElement
    ''' ed uscire opportunamente dal ciclo di lettura degli elementi.</summary>
    ''' <param name="rdr">Reader da utilizzare</param>
    ''' <param name="ns_uri">Uri del namespace relativo a Xml di IS o Nothing/stringa vuota</param>
    ''' <exception cref="ErrXmlConvNomeElementoException">Se l'elemento Xml trovato non e' corretto</exception>
    Public Overrides Sub ConvertiDaXml(rdr As System.Xml.XmlReader, ns_uri As String)
        ' The reader must be positioned on this element, and its first attribute must be versione
        ' with value "1.0". Otherwise a typed exception is thrown before any field changes.
        If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "GeoPaloMetQsGenerale" Then
            Throw New ErrXmlConvNomeElementoException("GeoPaloMetQsGenerale", rdr.LocalName)
        End If

        If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then
            Throw New ErrXmlConvAttributoMancanteException("GeoPaloMetQsGenerale", "versione")
        End If
        If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoPaloMetQsGenerale", rdr.Value)
        '
        '   Inserisco qui i valori di default
        '
        m_mk = TipoK.Assegnato
        ' The modes and ratio tables are reset to the constructor defaults, so attributes absent
        ' from the file take those values. m_k, m_d and m_dp are not reset here; without their
        ' attributes they keep what the object held before.
        m_k1_pi = 1.0
        m_k1_pt = 0.5
        m_k1cp_pi = 1.5
        m_k1cp_pt = 0.5
        m_k1co_pi = 2.0
        m_k1co_pt = 0.5
        m_k1a_pi = 0.7
        m_k1a_pt = 0.5
        m_k1l_pi = 0.7
        m_k1l_pt = 0.5
        m_k1sa_pi = 1.0
        m_k1sa_pt = 0.5

        m_md = TipoDelta.Assegnato
        m_d1_pi = 1.0
        m_d1_pt = 1.0
        m_d1cp_pi = 0.75
        m_d1cp_pt = 1.0
        m_d1co_pi = 1.0
        m_d1co_pt = 1.0
        m_d1a_pi = 0.667
        m_d1a_pt = 1.0
        m_d1l_pi = 0.667
        m_d1l_pt = 1.0
        m_d1sa_pi = 1.0
        m_d1sa_pt = 1.0


        '   Leggo gli attributi
        While rdr.MoveToNextAttribute()
            ' Unknown attribute names are ignored. Mode integers are cast without a range check,
            ' and Controlla reports values that match no member.
            Select Case rdr.LocalName

                Case "mk"
                    m_mk = CType(Xml.XmlConvert.ToInt32(rdr.Value), TipoK)
                Case "k"
                    m_k = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1_pi"
                    m_k1_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1_pt"
                    m_k1_pt = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1cp_pi"
                    m_k1cp_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1cp_pt"
                    m_k1cp_pt = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1co_pi"
                    m_k1co_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1co_pt"
                    m_k1co_pt = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1a_pi"
                    m_k1a_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1a_pt"
                    m_k1a_pt = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1l_pi"
                    m_k1l_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1l_pt"
                    m_k1l_pt = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1sa_pi"
                    m_k1sa_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "k1sa_pt"
                    m_k1sa_pt = Xml.XmlConvert.ToDouble(rdr.Value)

                Case "md"
                    m_md = CType(Xml.XmlConvert.ToInt32(rdr.Value), TipoDelta)
                Case "d"
                    m_d = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1_pi"
                    m_d1_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1_pt"
                    m_d1_pt = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1cp_pi"
                    m_d1cp_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1cp_pt"
                    m_d1cp_pt = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1co_pi"
                    m_d1co_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1co_pt"
                    m_d1co_pt = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1a_pi"
                    m_d1a_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1a_pt"
                    m_d1a_pt = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1l_pi"
                    m_d1l_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1l_pt"
                    m_d1l_pt = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1sa_pi"
                    m_d1sa_pi = Xml.XmlConvert.ToDouble(rdr.Value)
                Case "d1sa_pt"
                    m_d1sa_pt = Xml.XmlConvert.ToDouble(rdr.Value)


                Case "dp"
                    m_dp = Xml.XmlConvert.ToDouble(rdr.Value)

            End Select

        End While
        ' The reader returns from the attributes to the element, so the depth measured next is the
        ' element's own depth.
        rdr.MoveToElement()             'si riposizione sull'elemento
        '
        '   Vado all'elemento successivo e leggo gli elementi finche non arrivo
        '   a toccare il fondo
        '
        Dim dme As Integer = rdr.Depth
        ' Read moves past the start tag. If the next node is not deeper, the element had no
        ' content and reading stops there. Otherwise each child element goes to the base reader
        ' and XmlEsciDaElemento, and the loop ends on the closing tag, when the depth drops back
        ' to the element's own depth.
        rdr.Read()
        If rdr.Depth <= dme Then Return
        Do
            If rdr.NodeType = Xml.XmlNodeType.Element Then
                MyBase.ConvertiDaXml(rdr, ns_uri)
                XmlConv.XmlEsciDaElemento(rdr, dme)
            End If
            rdr.Read()
        Loop While rdr.Depth > dme

    End Sub
    ''' <summary>Nome dell'elemento Xml della classe a seconda del prefisso</summary>
    ''' <param name="ns_prefix">Prefisso del namespace o Nothing/stringa vuota per nessuno</param>
    ''' <returns>Nome dell'elemento Xml</returns>
    Public Shared Function NomeElementoXml(ns_prefix As String) As String
        ' A prefix is joined with a colon; for example the prefix "is" gives
        ' "is:GeoPaloMetQsGenerale".
        If String.IsNullOrEmpty(ns_prefix) Then Return "GeoPaloMetQsGenerale"
        Return ns_prefix & ":GeoPaloMetQsGenerale"
    End Function
End Class

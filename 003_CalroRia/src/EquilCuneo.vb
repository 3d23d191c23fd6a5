''' <summary>
''' Classe per il calcolo di un cuneo geologici
''' </summary>
Public Class EquilCuneo
    '
    'Geometria cuneo
    '===============
    'dati
    Private m_p1 As MideVan.G3dPunto = MideVan.G3dPunto.Zero        'vertice 1
    Private m_p2 As MideVan.G3dPunto = MideVan.G3dPunto.Zero        'vertice 2
    Private m_p3 As MideVan.G3dPunto = MideVan.G3dPunto.Zero        'vertice 3
    Private m_p4 As MideVan.G3dPunto = MideVan.G3dPunto.Zero        'vertice 4
    Private m_p5 As MideVan.G3dPunto = MideVan.G3dPunto.Zero        'vertice 5
    Private m_p6 As MideVan.G3dPunto = MideVan.G3dPunto.Zero        'vertice 6
    '
    'Parametri di resist.
    '====================
    'dati
    Private m_coe_j1 As Double = 0              'coesione del piano J1
    Private m_fi_j1 As Double = 0               'angolo p. attrito piano J1
    Private m_coe_j2 As Double = 0              'coesione del piano J2
    Private m_fi_j2 As Double = 0               'angolo p. attrito piano J2
    '
    'Peso superficiale terreni
    '=========================
    'dati
    Private m_g_roc As Double = 0.0025          'peso volumico della roccia
    Private m_g_acq As Double = 0.00098         'peso volumico acqua
    '
    Private m_prn_j1j2_coef As Double = 1           'Coeff.correttivo formule calc. spinte idrosta. piani J1 e J2
    Private m_prn_jg_coef As Double = 1         'Coeff.correttivo formule calc. spinte idrost. piano Jg
    '
    'Condizioni sismiche
    '===================
    'dati
    Private m_sis_kh As Double = 0                  'Accel. sismica oriz.
    Private m_sis_kv As Double = 0              'Accel. sismica vert.
    '
    'Forze esterne
    '=============
    'dati
    Private m_fe As New List(Of MideVan.G3dVettore) 'Forza esterna agente sul cuneo
    Private m_ta As New List(Of MideVan.G3dVettore) 'Tirante attivo
    Private m_tp As New List(Of MideVan.G3dVettore) 'Tirante passivo
    '
    'Risultati
    '=========
    Public Enum TipoScivolamento As Integer
        Nessuno = 0
        Caduta = 1
        Sollevamento = 2
        ScivolamentoSuJ1 = 3
        ScivolamentoSuJ2 = 4
        ScivolamentoSuJ1J2 = 5
    End Enum
    Private m_r_ts As TipoScivolamento = TipoScivolamento.Nessuno       'Tipologia di scivolamento
    Private m_r_vs As MideVan.G3dVettore = MideVan.G3dVettore.Zero      'Direzione di scivolamento
    Private m_r_fnj1A As Double = 0                                     'Risultante forza normale su J1 di tipo attivo
    Private m_r_fnj2A As Double = 0                                     'Risultante forza normale su J2 di tipo attivo
    Private m_r_fnj1P As Double = 0                                     'Risultante forza normale su J1 di tipo passivo
    Private m_r_fnj2P As Double = 0                                     'Risultante forza normale su J2 di tipo passivo
    Private m_r_sj1A As Double = 0                                      'Sforzo normale su J1 di tipo attivo
    Private m_r_sj2A As Double = 0                                      'Sforzo normale  su J2 di tipo attivo
    Private m_r_sj1P As Double = 0                                      'Sforzo normale  su J1 di tipo passivo
    Private m_r_sj2P As Double = 0                                      'Sforzo normale  su J2 di tipo passivo
    Private m_r_tj1c As Double = 0                                      'Sforzo tangenziale per coesione su J1
    Private m_r_tj2c As Double = 0                                      'Sforzo tangenziale per coesione su J2
    Private m_r_tj1A As Double = 0                                      'Sforzo tangenziale su J1 di tipo attivo
    Private m_r_tj2A As Double = 0                                      'Sforzo tangenziale su J2 di tipo attivo
    Private m_r_tj1P As Double = 0                                      'Sforzo tangenziale su J1 di tipo passivo
    Private m_r_tj2P As Double = 0                                      'Sforzo tangenziale su J2 di tipo passivo
    Private m_r_fsf As Double = 0                                       'Fattore di sicurezza per forza agente parallelamente a direzione di scivolamento
    Private m_r_fsu As Double = 0                                       'Fattore di sicurezza rispetto all'uso del tirante
    Private m_r_fss As Double = 0                                       'Fattore di sicurezza globale
    Private m_r_fs As Double = 0                                        'Fattore di sicurezza
    '
    'Proprietà
    ''' <summary>
    ''' Prima coordinata del tetraedro
    ''' </summary>
    Public Property Vertice1() As MideVan.G3dPunto
        Set(ByVal value As MideVan.G3dPunto)
            m_p1 = value
        End Set
        Get
            Vertice1 = m_p1
        End Get
    End Property
    ''' <summary>
    ''' Seconda coordinata del tetraedro
    ''' </summary>
    Public Property Vertice2() As MideVan.G3dPunto
        Set(ByVal value As MideVan.G3dPunto)
            m_p2 = value
        End Set
        Get
            Vertice2 = m_p2
        End Get
    End Property
    ''' <summary>
    ''' Terza coordinata del tetraedro
    ''' </summary>
    Public Property Vertice3() As MideVan.G3dPunto
        Set(ByVal value As MideVan.G3dPunto)
            m_p3 = value
        End Set
        Get
            Vertice3 = m_p3
        End Get
    End Property
    ''' <summary>
    ''' Quarta coordinata del tetraedro
    ''' </summary>
    Public Property Vertice4() As MideVan.G3dPunto
        Set(ByVal value As MideVan.G3dPunto)
            m_p4 = value
        End Set
        Get
            Vertice4 = m_p4
        End Get
    End Property
    ''' <summary>
    ''' Quinta coordinata del tetraedro
    ''' </summary>
    Public Property Vertice5() As MideVan.G3dPunto
        Set(ByVal value As MideVan.G3dPunto)
            m_p5 = value
        End Set
        Get
            Vertice5 = m_p5
        End Get
    End Property
    ''' <summary>
    ''' Sesta coordinata del tetraedro
    ''' </summary>
    Public Property Vertice6() As MideVan.G3dPunto
        Set(ByVal value As MideVan.G3dPunto)
            m_p6 = value
        End Set
        Get
            Vertice6 = m_p6
        End Get
    End Property
    ''' <summary>
    ''' Coesione data unità di superficie del piano strutturale J1
    ''' </summary>
    Public Property CoeJ1() As Double
        Set(ByVal value As Double)
            m_coe_j1 = value
        End Set
        Get
            CoeJ1 = m_coe_j1
        End Get
    End Property
    ''' <summary>
    ''' Angolo di attrito del piano strutturale J1 [gradi]
    ''' </summary>
    Public Property FiJ1() As Double
        Set(ByVal value As Double)
            m_fi_j1 = value
        End Set
        Get
            FiJ1 = m_fi_j1
        End Get
    End Property
    ''' <summary>
    ''' Coesione data unità di superficie del piano strutturale J2
    ''' </summary>
    Public Property CoeJ2() As Double
        Set(ByVal value As Double)
            m_coe_j2 = value
        End Set
        Get
            CoeJ2 = m_coe_j2
        End Get
    End Property
    ''' <summary>
    ''' Angolo di attrito del piano strutturale J2 [gradi]
    ''' </summary>
    Public Property FiJ2() As Double
        Set(ByVal value As Double)
            m_fi_j2 = value
        End Set
        Get
            FiJ2 = m_fi_j2
        End Get
    End Property
    ''' <summary>
    ''' Peso volumico della roccia
    ''' </summary>
    Public Property PesoVolRoccia() As Double
        Set(ByVal value As Double)
            m_g_roc = value
        End Set
        Get
            PesoVolRoccia = m_g_roc
        End Get
    End Property
    ''' <summary>
    ''' Peso volumico dell'acqua
    ''' </summary>
    Public Property PesoVolAcqua() As Double
        Set(ByVal value As Double)
            m_g_acq = value
        End Set
        Get
            PesoVolAcqua = m_g_acq
        End Get
    End Property
    ''' <summary>
    ''' Coeff.correttivo formule calc. spinte idrost. piani J1 e J2 [Deault=1]
    ''' </summary>
    Public Property CoefficienteAcquaJ1J2() As Double
        Set(ByVal value As Double)
            m_prn_j1j2_coef = value
        End Set
        Get
            CoefficienteAcquaJ1J2 = m_prn_j1j2_coef
        End Get
    End Property
    ''' <summary>
    ''' Coeff.correttivo formule calc. spinte idrost. faccia laterale di giunto [Default=1]
    ''' </summary>
    Public Property CoefficienteAcquaJg() As Double
        Set(ByVal value As Double)
            m_prn_jg_coef = value
        End Set
        Get
            CoefficienteAcquaJg = m_prn_jg_coef
        End Get
    End Property
    ''' <summary>
    ''' Forza esterna i-sima
    ''' </summary>
    Default Public Property ForzaEsterna(ByVal i As Integer) As MideVan.G3dVettore
        Set(ByVal value As MideVan.G3dVettore)
            ' The index must refer to a force already added with AggiungiForzaEsterna. List(Of T)
            ' throws ArgumentOutOfRangeException otherwise.
            m_fe(i) = value
        End Set
        Get
            ForzaEsterna = m_fe(i)
        End Get
    End Property
    ''' <summary>
    ''' Tirante attivo i-simo
    ''' </summary>
    Public Property TiranteAttivo(ByVal i As Integer) As MideVan.G3dVettore
        Set(ByVal value As MideVan.G3dVettore)
            m_ta(i) = value
        End Set
        Get
            TiranteAttivo = m_ta(i)
        End Get
    End Property
    ''' <summary>
    ''' Tirante passivo i-simo
    ''' </summary>
    Public Property TirantePassivo(ByVal i As Integer) As MideVan.G3dVettore
        Set(ByVal value As MideVan.G3dVettore)
            m_tp(i) = value
        End Set
        Get
            TirantePassivo = m_tp(i)
        End Get
    End Property
    ''' <summary>
    ''' Accelerazione sismica orizzontale
    ''' </summary>
    Public Property SismaKh() As Double
        Set(ByVal value As Double)
            m_sis_kh = value
        End Set
        Get
            SismaKh = m_sis_kh
        End Get
    End Property
    ''' <summary>
    ''' Accelerazione sismica verticale
    ''' </summary>
    Public Property SismaKv() As Double
        Set(ByVal value As Double)
            m_sis_kv = value
        End Set
        Get
            SismaKv = m_sis_kv
        End Get
    End Property
    ''' <summary>
    ''' Tipologia di scivolamento
    ''' </summary>
    Public ReadOnly Property RisTipoScivolamento() As TipoScivolamento
        Get
            RisTipoScivolamento = m_r_ts
        End Get
    End Property
    ''' <summary>
    ''' Direzione di scivolamento
    ''' </summary>
    Public ReadOnly Property RisDirezioneScivolamento() As MideVan.G3dVettore
        Get
            RisDirezioneScivolamento = m_r_vs
        End Get
    End Property
    ''' <summary>
    ''' Risultante delle forze normali su J1
    ''' </summary>
    Public ReadOnly Property RisForzaNormaleJ1() As Double
        Get
            ' Active and passive normal forces are reported as one total.
            RisForzaNormaleJ1 = m_r_fnj1A + m_r_fnj1P
        End Get
    End Property
    ''' <summary>
    ''' Risultante delle forze normali su J2
    ''' </summary>
    Public ReadOnly Property RisForzaNormaleJ2() As Double
        Get
            RisForzaNormaleJ2 = m_r_fnj2A + m_r_fnj2P
        End Get
    End Property
    ''' <summary>
    ''' Fattore globale di sicurezza
    ''' </summary>
    Public ReadOnly Property RisFattoreSicurezza() As Double
        Get
            RisFattoreSicurezza = m_r_fs
        End Get
    End Property
    '
    'Metodi
    ''' <summary>
    ''' Aggiunge una forza esterna
    ''' </summary>
    Public Sub AggiungiForzaEsterna(ByVal fe As MideVan.G3dVettore)
        ' There is no check for duplicates: adding the same force twice counts it twice in the
        ' resultant.
        m_fe.Add(fe)
    End Sub
    ''' <summary>
    ''' Svuota le forze esterne
    ''' </summary>
    Public Sub SvuotaForzeEsterne()
        m_fe.Clear()
    End Sub
    ''' <summary>
    ''' Aggiunge un nuovo Tirante attivo
    ''' </summary>
    Public Sub AggiungiTiranteAttivo(ByVal ta As MideVan.G3dVettore)
        m_ta.Add(ta)
    End Sub
    ''' <summary>
    ''' Svuota i tiranti attivi
    ''' </summary>
    Public Sub SvuotaTirantiAttivi()
        m_ta.Clear()
    End Sub
    ''' <summary>
    ''' Aggiunge un nuovo Tirante passivo
    ''' </summary>
    Public Sub AggiungiTirantePassivo(ByVal tp As MideVan.G3dVettore)
        m_tp.Add(tp)
    End Sub
    ''' <summary>
    ''' Svuota i tiranti passivi
    ''' </summary>
    Public Sub SvuotaTirantiPassivi()
        m_tp.Clear()
    End Sub
    ''' <summary>
    ''' Restituisce true se il giunto è attivo.
    ''' Un giunto è attivo se la distanza tra il vertice P2 e P3 non è nulla.
    ''' </summary>
    ''' <remarks>
    ''' Se il giunto non è attivo il tetraedro è delimitato solo da tre triangoli.
    ''' </remarks>
    Public Function GiuntoAttivo() As Boolean
        Dim dst As Double = MideVan.G3d.DistanzaPuntoPunto2(m_p2, m_p3)
        ' Points p2 and p3 closer than 0.0001, as DistanzaPuntoPunto2 measures them, are treated
        ' as coincident. Areas, volume, pressure height and Jg thrust all switch to the
        ' three-triangle shape.
        If dst < 0.0001 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Restituisce il versore normale alla faccia J1, orientato verso l'interno del tetraedro.
    ''' </summary>
    Public Function VersoreJ1() As MideVan.G3dVettore
        Dim vr1 As New MideVan.G3dVettore(m_p1, m_p6)
        Dim vr2 As New MideVan.G3dVettore(m_p1, m_p2)
        Dim vr As MideVan.G3dVettore = vr1.ProdVett(vr2)
        vr.Versore()
        Return vr
    End Function
    ''' <summary>
    ''' Restituisce il versore normale alla faccia J2, orientato verso l'interno del tetraedro.
    ''' </summary>
    Public Function VersoreJ2() As MideVan.G3dVettore
        Dim vr1 As New MideVan.G3dVettore(m_p5, m_p4)
        Dim vr2 As New MideVan.G3dVettore(m_p5, m_p6)
        Dim vr As MideVan.G3dVettore = vr1.ProdVett(vr2)
        vr.Versore()
        Return vr
    End Function
    ''' <summary>
    ''' Restituisce il versore normale alla faccia Jg, orientato verso l'interno del tetraedro.
    ''' </summary>
    Public Function VersoreJg() As MideVan.G3dVettore
        Dim vr1 As New MideVan.G3dVettore(m_p3, m_p4)
        Dim vr2 As New MideVan.G3dVettore(m_p3, m_p2)
        Dim vr As MideVan.G3dVettore = vr1.ProdVett(vr2)
        vr.Versore()
        Return vr
    End Function
    ''' <summary>
    ''' Restituisce il versore normale alla faccia Js, orientato verso l'interno del tetraedro.
    ''' </summary>
    Public Function VersoreJs() As MideVan.G3dVettore
        Dim vr1 As New MideVan.G3dVettore(m_p1, m_p5)
        Dim vr2 As New MideVan.G3dVettore(m_p1, m_p2)
        Dim vr As MideVan.G3dVettore = vr1.ProdVett(vr2)
        vr.Versore()
        Return vr
    End Function
    ''' <summary>
    ''' Restituisce l'area della faccia 1.
    ''' </summary>
    Public Function AreaJ1() As Double
        Dim iga As Boolean = GiuntoAttivo()
        Dim area As Double = 0
        'Aggiungo aree
        If iga = True Then
            ' With a joint, J1 is the quadrilateral p1-p2-p3-p6, split into two triangles. Abs
            ' keeps each half non-negative whatever the winding.
            area = Math.Abs(0.5 * MideVan.G3d.AreaTriangolo2(m_p1, m_p2, m_p3))
            area += Math.Abs(0.5 * MideVan.G3d.AreaTriangolo2(m_p1, m_p3, m_p6))
        Else
            area = Math.Abs(0.5 * MideVan.G3d.AreaTriangolo2(m_p1, m_p2, m_p6))
        End If
        AreaJ1 = area
    End Function
    ''' <summary>
    ''' Restituisce l'area della faccia 2.
    ''' </summary>
    Public Function AreaJ2() As Double
        Dim iga As Boolean = GiuntoAttivo()
        Dim area As Double = 0
        'Aggiungo aree
        If iga = True Then
            ' With a joint, J2 is the quadrilateral p3-p4-p5-p6, split into two triangles.
            area = Math.Abs(0.5 * MideVan.G3d.AreaTriangolo2(m_p3, m_p4, m_p5))
            area += Math.Abs(0.5 * MideVan.G3d.AreaTriangolo2(m_p3, m_p5, m_p6))
        Else
            area = Math.Abs(0.5 * MideVan.G3d.AreaTriangolo2(m_p6, m_p5, m_p4))
        End If
        AreaJ2 = area
    End Function
    ''' <summary>
    ''' Restituisce l'area della faccia g.
    ''' </summary>
    Public Function AreaJg() As Double
        Dim iga As Boolean = GiuntoAttivo()
        Dim area As Double = 0
        If iga = True Then
            ' The Jg face exists only with a joint. Otherwise its area stays 0.
            area = Math.Abs(0.5 * MideVan.G3d.AreaTriangolo2(m_p2, m_p3, m_p4))
        End If
        AreaJg = area
    End Function
    ''' <summary>
    ''' Restituisce il volume del tetraedro.
    ''' </summary>
    Public Function VolumeCuneo() As Double
        Dim iga As Boolean = GiuntoAttivo()
        Dim vol As Double = 0
        If iga = True Then
            ' Six vertices describe the wedge with a joint, and four describe it without one.
            vol = MideVan.G3d.VolumeTraTriangoli(m_p1, m_p5, m_p6, m_p2, m_p4, m_p3)
        Else
            vol = MideVan.G3d.VolumeTetraedro(m_p1, m_p5, m_p6, m_p3)
        End If
        VolumeCuneo = vol
    End Function
    ''' <summary>
    ''' Restituisce il peso del cuneo.
    ''' </summary>
    Public Function PesoCuneo() As MideVan.G3dVettore
        Dim vol As Double = VolumeCuneo()
        ' The weight points down the z axis. Example: volume 2 with unit weight 0.0025 gives 0.005
        ' downward.
        Dim qz As Double = -vol * m_g_roc
        PesoCuneo = qz * MideVan.G3dVettore.VersoreKz
    End Function
    ''' <summary>
    ''' Restituisce la pressione idrostatica agente sul piano J1.
    ''' </summary>
    Public Function PressioneJ1() As MideVan.G3dVettore
        Dim hh As Double = AltezzaPressione()
        Dim ar As Double = AreaJ1()
        Dim vr As MideVan.G3dVettore = VersoreJ1()
        ' The coefficient enters cubed: 0.5 scales the thrust by 0.125. Example: coef 1, unit
        ' weight 0.00098, height 10 and area 6 give 0.00098*10*6/6 = 0.0098 along the face normal.
        Return (m_prn_j1j2_coef ^ 3) * m_g_acq * hh * ar / 6 * vr
    End Function
    ''' <summary>
    ''' Restituisce la pressione idrostatica agente sul piano J2.
    ''' </summary>
    Public Function PressioneJ2() As MideVan.G3dVettore
        Dim hh As Double = AltezzaPressione()
        Dim ar As Double = AreaJ2()
        Dim vr As MideVan.G3dVettore = VersoreJ2()
        Return (m_prn_j1j2_coef ^ 3) * m_g_acq * hh * ar / 6 * vr
    End Function
    ''' <summary>
    ''' Restituisce la pressione idrostatica agente sul piano Jg.
    ''' </summary>
    Public Function PressioneJg() As MideVan.G3dVettore
        Dim iga As Boolean = GiuntoAttivo()
        If iga = True Then
            Dim hh As Double = AltezzaPressione()
            Dim ar As Double = AreaJg()
            Dim vr As MideVan.G3dVettore = VersoreJg()
            ' Same formula as J1 and J2, but with the separate Jg coefficient.
            Return (m_prn_jg_coef ^ 3) * m_g_acq * hh * ar / 6 * vr
        End If
        ' Without a joint face there is no third water thrust.
        Return MideVan.G3dVettore.Zero
    End Function
    ''' <summary>
    ''' Restituisce la risultante delle forze esterne.
    ''' </summary>
    Public Function RisultanteForzeEsterne() As MideVan.G3dVettore
        'Dichiaro
        Dim fres As MideVan.G3dVettore
        fres = New MideVan.G3dVettore
        'Calcolo
        For i As Integer = 0 To m_fe.Count - 1
            ' The sum starts from a newly constructed vector, so an empty list adds nothing.
            fres += m_fe(i)
        Next
        RisultanteForzeEsterne = fres
    End Function
    ''' <summary>
    ''' Restituisce le forze associate alla condizione sismica.
    ''' </summary>
    Public Function RisultanteForzaSismica() As MideVan.G3dVettore
        Dim vol As Double = VolumeCuneo()
        Dim qz As Double = -vol * m_g_roc
        ' The vertical seismic force is kv times the weight and has the same sign as the weight,
        ' so a positive kv adds to the downward load.
        Dim frz As MideVan.G3dVettore = qz * m_sis_kv * MideVan.G3dVettore.VersoreKz
        Dim vsis As New MideVan.G3dVettore(m_p3, m_p6)
        ' The w component is cleared before the magnitude is set. The horizontal push then keeps
        ' the direction from p3 to p6 without that component.
        vsis.w = 0
        ' Example: volume 1000, unit weight 0.0025 and kh 0.1 give a magnitude of 0.25.
        vsis.Modulo = vol * m_g_roc * m_sis_kh
        Return frz + vsis
    End Function
    ''' <summary>
    ''' Restituisce la risultante delle forze associate ai tiranti attivi di rinforzo.
    ''' </summary>
    Public Function RisultanteTirantiAttivi() As MideVan.G3dVettore
        'Dichiaro
        Dim fres As MideVan.G3dVettore
        fres = New MideVan.G3dVettore
        'Calcolo
        For i As Integer = 0 To m_ta.Count - 1
            fres += m_ta(i)
        Next
        RisultanteTirantiAttivi = fres
    End Function
    ''' <summary>
    ''' Restituisce la risultante delle forze associate ai tiranti passivi di rinforzo.
    ''' </summary>
    Public Function RisultanteTirantiPassivi() As MideVan.G3dVettore
        'Dichiaro
        Dim fres As MideVan.G3dVettore
        fres = New MideVan.G3dVettore
        'Calcolo
        For i As Integer = 0 To m_tp.Count - 1
            fres += m_tp(i)
        Next
        RisultanteTirantiPassivi = fres
    End Function
    ''' <summary>
    ''' Esegue i calcoli.
    ''' </summary>
    Public Sub Calcola()
        'Dichiaro
        Dim rd_j1 As MideVan.G3dVettore     'Inclinazione piano1
        Dim rd_j2 As MideVan.G3dVettore     'Inclinazione piano2
        Dim ar1 As Double                   'Area faccia 1
        Dim ar2 As Double                   'Area faccia 2
        '
        'Inizializzo
        rd_j1 = VersoreJ1()
        rd_j2 = VersoreJ2()
        ar1 = AreaJ1()
        ' Normals and areas are computed once here and reused for stresses and factors.
        ar2 = AreaJ2()
        '
        'Calcolo
        'Peso cuneo
        Dim ps As MideVan.G3dVettore = PesoCuneo()
        'Forza di presssione
        Dim fpr1 As MideVan.G3dVettore = PressioneJ1()
        Dim fpr2 As MideVan.G3dVettore = PressioneJ2()
        Dim fprg As MideVan.G3dVettore = PressioneJg()
        'Forze esterne (strutture etc..)
        Dim fx As MideVan.G3dVettore = RisultanteForzeEsterne()
        'Forze sismiche
        Dim fsis As MideVan.G3dVettore = RisultanteForzaSismica()
        'Forze tiranti attivi
        Dim fta As MideVan.G3dVettore = RisultanteTirantiAttivi()
        'Forza attiva totale agente sul blocco
        Dim fatA As MideVan.G3dVettore = ps + fpr1 + fpr2 + fprg + fx + fsis + fta
        'Forze tiranti passivi
        Dim ftp As MideVan.G3dVettore = RisultanteTirantiPassivi()
        'Forza passiva totale agente sul blocco
        Dim fatP As MideVan.G3dVettore = ftp
        '
        'Calcolo asse di scivolamento
        Dim vfa_j1 As MideVan.G3dVettore = fatA
        Dim vsc_j1 As MideVan.G3dVettore
        Dim vsc_j2 As MideVan.G3dVettore
        Dim vjj As MideVan.G3dVettore
        Dim vprodj1j2 As MideVan.G3dVettore
        'Piano J1
        vfa_j1.Versore()
        ' (n x F) x n with unit n is the part of F lying in the plane. Example: n=(0,0,1),
        ' F=(1,0,-2) gives n x F=(0,1,0), and (0,1,0) x n = (1,0,0).
        vprodj1j2 = rd_j1.ProdVett(fatA)
        vsc_j1 = vprodj1j2.ProdVett(rd_j1)
        vsc_j1.Versore()
        'Piano J2
        vprodj1j2 = rd_j2.ProdVett(fatA)
        vsc_j2 = vprodj1j2.ProdVett(rd_j2)
        vsc_j2.Versore()
        'Spigolo J1J2
        vprodj1j2 = rd_j1.ProdVett(rd_j2)
        vjj = vprodj1j2
        vjj.Versore()
        ' The cross product gives the edge direction with an arbitrary sign. It is flipped so that
        ' its projection on the active resultant is never negative, so the wedge slides the way it
        ' is pushed.
        If vjj * fatA < 0 Then vjj *= -1
        '
        'Assegnazione delle tipogia di scivolamento
        'nessuva condizione di scivolamento
        m_r_ts = TipoScivolamento.Nessuno
        ' The result is reset before classification so that a previous call's type and direction
        ' never survive.
        m_r_vs = MideVan.G3dVettore.Zero
        ' The branches are tested in order and the first match wins. A positive projection on both
        ' normals, with the sign returned by VersoreJ1 and VersoreJ2, means the resultant presses
        ' on neither plane. Whether it falls or lifts then depends on whether it agrees with the
        ' weight.
        If fatA * rd_j1 > 0 AndAlso fatA * rd_j2 > 0 AndAlso fatA * ps >= 0 Then
            'caduta libera
            m_r_ts = TipoScivolamento.Caduta
            m_r_vs = vfa_j1
        ElseIf fatA * rd_j1 > 0 AndAlso fatA * rd_j2 > 0 AndAlso fatA * ps < 0 Then
            'sollevamento
            m_r_ts = TipoScivolamento.Sollevamento
            m_r_vs = vfa_j1
        ElseIf fatA * rd_j1 <= 0 AndAlso vsc_j1 * rd_j2 > 0 Then
            'scivolamento su j1
            m_r_ts = TipoScivolamento.ScivolamentoSuJ1
            m_r_vs = vsc_j1
        ElseIf fatA * rd_j2 <= 0 AndAlso vsc_j2 * rd_j1 > 0 Then
            'scivolamento su j2
            m_r_ts = TipoScivolamento.ScivolamentoSuJ2
            m_r_vs = vsc_j2
        ElseIf vsc_j1 * rd_j2 <= 0 AndAlso vsc_j2 * rd_j1 <= 0 Then
            'scivolamento su j1 e su j2
            m_r_ts = TipoScivolamento.ScivolamentoSuJ1J2
            m_r_vs = vjj
        End If
        '
        'Forze normali
        'Attive
        Select Case m_r_ts
            Case TipoScivolamento.Caduta, TipoScivolamento.Sollevamento
                'Risultante delle forze normali piani J1 e J2
                m_r_fnj1A = 0
                m_r_fnj2A = 0
                'Risultante delle forze normali passive piani J1 e J2
                m_r_fnj1P = 0
                m_r_fnj2P = 0
            Case TipoScivolamento.ScivolamentoSuJ1
                'Risultante delle forze normali piani J1 e J2
                m_r_fnj1A = -1 * fatA * rd_j1
                m_r_fnj2A = 0
                'Risultante delle forze normali passive piani J1 e J2
                m_r_fnj1P = -1 * fatP * rd_j1
                m_r_fnj2P = 0
            Case TipoScivolamento.ScivolamentoSuJ2
                'Risultante delle forze normali piani J1 e J2
                m_r_fnj1A = 0
                m_r_fnj2A = -1 * fatA * rd_j2
                'Risultante delle forze normali passive piani J1 e J2
                m_r_fnj1P = 0
                m_r_fnj2P = -1 * fatP * rd_j2
            Case TipoScivolamento.ScivolamentoSuJ1J2
                'Risultante delle forze normali piani J1 e J2
                m_r_fnj1A = -(fatA.ProdVett(rd_j2) * rd_j1.ProdVett(rd_j2)) / (rd_j1.ProdVett(rd_j2) * rd_j1.ProdVett(rd_j2))
                m_r_fnj2A = -(fatA.ProdVett(rd_j1) * rd_j2.ProdVett(rd_j1)) / (rd_j2.ProdVett(rd_j1) * rd_j2.ProdVett(rd_j1))
                'Risultante delle forze normali passive piani J1 e J2
                m_r_fnj1P = -(fatP.ProdVett(rd_j2) * rd_j1.ProdVett(rd_j2)) / (rd_j1.ProdVett(rd_j2) * rd_j1.ProdVett(rd_j2))
                m_r_fnj2P = -(fatP.ProdVett(rd_j1) * rd_j2.ProdVett(rd_j1)) / (rd_j2.ProdVett(rd_j1) * rd_j2.ProdVett(rd_j1))
            Case Else
                'Risultante delle forze normali piani J1 e J2
                m_r_fnj1A = 0
                m_r_fnj2A = 0
                'Risultante delle forze normali passive piani J1 e J2
                m_r_fnj1P = 0
                m_r_fnj2P = 0
        End Select
        '
        'Sforzi normali
        If m_r_ts <> TipoScivolamento.Nessuno Then
            ' Stress is force over face area. Example: 10 on an area of 4 gives 2.5. The plane not
            ' involved in sliding has a zero force and so a zero stress.
            m_r_sj1A = m_r_fnj1A / ar1          'Attivo sul piano J1
            m_r_sj2A = m_r_fnj2A / ar2          'Attivo sul piano J2
            m_r_sj1P = m_r_fnj1P / ar1          'Passivo sul piano J1
            m_r_sj2P = m_r_fnj2P / ar2          'Passivo sul piano J2
        Else
            m_r_sj1A = 0
            m_r_sj2A = 0
            m_r_sj1P = 0
            m_r_sj2P = 0
        End If
        '
        'Sforzi tangenziali
        Dim t1 As Double
        Dim t2 As Double
        If m_r_ts <> TipoScivolamento.Nessuno Then
            ' Friction angles are stored in degrees. Example: 30 degrees gives tan = 0.577.
            t1 = Math.Tan(m_fi_j1 * Math.PI / 180)     'Tangente dell'angolo di attrito del piano J1 
            t2 = Math.Tan(m_fi_j2 * Math.PI / 180)     'Tangente dell'angolo di attrito del piano J2 
            'Per coesione
            m_r_tj1c = m_coe_j1
            m_r_tj2c = m_coe_j2
            'Attivi
            m_r_tj1A = m_r_sj1A * t1
            m_r_tj2A = m_r_sj2A * t2
            'Passivi
            m_r_tj1P = m_r_sj1P * t1
            m_r_tj2P = m_r_sj2P * t2
        Else
            'Per coesione
            m_r_tj1c = 0
            m_r_tj2c = 0
            'Attivi
            m_r_tj1A = 0
            m_r_tj2A = 0
            'Passivi
            m_r_tj1P = 0
            m_r_tj2P = 0
        End If
        '
        'Fattori di sicurezza del cuneo.
        Dim al1 As Double
        Dim al2 As Double
        If m_r_ts <> TipoScivolamento.Nessuno Then
            ' AngoloMin is subtracted from PI/2, so it is taken in radians. al is the angle
            ' between the sliding direction and the plane, and Cos(al) projects the plane's
            ' resistance onto the sliding direction. Example: a direction lying in the plane gives
            ' 90 degrees to the normal, al = 0 and Cos = 1.
            al1 = (Math.PI / 2) - MideVan.G3d.AngoloMin(m_r_vs, rd_j1)
            al2 = (Math.PI / 2) - MideVan.G3d.AngoloMin(m_r_vs, rd_j2)
            'Fattore di sicurezza fsf.
            'Coinvolge solo le forze parallele all'assed direzione di scivolamento.
            'Tasso di utilizzo parallelamente alla direzione di scivolamento.
            m_r_fsf = -(fatP * vfa_j1) / (fatA * vfa_j1)
            'Fattore di sicurezza fsu.
            'Coinvolge solo lo sforzo tangenziale di tipo attivo
            'disponibile in direzione parallela a quella di scivolamento.
            'Coinvolge solo l'uso di giunti attivi
            'Tasso di utilizzo tiranti o contrafforti
            m_r_fsu = (m_r_tj1c + m_r_tj1A) * ar1 * Math.Cos(al1)
            ' fsu uses only cohesion and active friction, so it ignores the passive anchors.
            m_r_fsu += (m_r_tj2c + m_r_tj2A) * ar2 * Math.Cos(al2)
            ' Divides by the active component along the sliding direction. It is zero when the
            ' resultant is perpendicular to that direction.
            m_r_fsu /= fatA * m_r_vs
            'Fattore di sicurezza fss.
            'Coinvolge solo lo sforzo tangenziale di tipo attivo
            'disponibile in direzione parallela a quella di scivolamento.
            'Coinvolge la presenza di tiranti passivi.
            'Tasso di utilizzo giunti passivi
            m_r_fss = -(fatP * m_r_vs)
            m_r_fss += (m_r_tj1c + m_r_tj1A + m_r_tj1P) * ar1 * Math.Cos(al1)
            m_r_fss += (m_r_tj2c + m_r_tj2A + m_r_tj2P) * ar2 * Math.Cos(al2)
            m_r_fss /= fatA * m_r_vs
            'Fattore di sicurezza fs.
            'Viene preso il valore massimo tra i fss.
            m_r_fs = Math.Max(Math.Max(m_r_fsf, m_r_fsu), m_r_fss)
        Else
            'Fattori di sicurezza
            m_r_fsf = 100
            m_r_fsu = 100
            m_r_fss = 100
            m_r_fs = 100
        End If
    End Sub
    ''' <summary>
    ''' Restituisce l'altezza della pressione
    ''' </summary>
    Private Function AltezzaPressione() As Double
        Dim iga As Boolean = GiuntoAttivo()
        Dim hh As Double = 0
        If iga = True Then
            Dim ppj1 As MideVan.G3dPunto
            MideVan.G3d.ProiettaPuntoSuPiano(m_p3, m_p5, VersoreJs(), ppj1)
            ' The pressure height is the vertical distance from p3 to its projection on the Js
            ' plane through p5.
            hh = ppj1.z - m_p3.z
        Else
            ' Without a joint face the height is just the level difference between p3 and p6.
            hh = m_p3.z - m_p6.z
        End If
        AltezzaPressione = hh
    End Function
End Class

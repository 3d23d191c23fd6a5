' Builds and keeps a vertical discretisation of a pile against a borehole profile. It holds an
' ordered list of elevation points and, for each point, parallel arrays of vertical stress, pore
' pressure, stratum and water-table index, friction material, equivalent diameters, SPT and CPT
' readings and liquefaction ratios. Calcola runs the steps in a fixed order: CalcolaQuote gathers
' the significant elevations, IntervalloMassimo subdivides the pile stretch so no step exceeds the
' maximum spacing, and CalcolaValori fills every array and finds the pile, base, anchor, stratum
' and water-table indices. A failure in CalcolaValori empties the object through Svuota. The
' read-only members and range helpers only read this shared state, while the copy constructor,
' Equals and the XML pair copy, compare and persist every field.
Imports System.Xml
''' <summary>
''' Valori associati ad un palo
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public NotInheritable Class GeoDatiPaloValori
    Implements ICloneable, IXmlConvertibile
    ''' <summary>
    ''' Multipliers handed to so.DatiQuotaZ for every point. Both start at 1; CalcolaValori
    ''' multiplies them by the favourable action factor and divides them by the soil factor when
    ''' those options are on. For example, 1.0 times 1.0 divided by 1.25 gives 0.8 for both.
    ''' </summary>
    Private m_cgt As Double
    Private m_cgf As Double
    ''' <summary>
    ''' Elevation points of the discretisation, sorted with MatCoordLim.ConfrontaDecr. Every
    ''' per-point array (m_qc_*, m_lq_*) has one slot per entry here, and every index field names a
    ''' position in this list. Inserting or removing a point without rebuilding those arrays breaks
    ''' the link between a point and its values.
    ''' </summary>
    Private m_qc As List(Of MatCoordLim)
    ''' <summary>
    ''' Mean diameters. m_dpmed and m_dpqb come from the pile shaft and base diameters.
    ''' CalcolaValori sets the lateral and traction means equal to m_dpmed, so they differ only when
    ''' loaded from XML.
    ''' </summary>
    Private m_dpmed As Double
    Private m_dpqb As Double
    Private m_dpqscmed As Double
    Private m_dpqstmed As Double
    Private m_dpplmed As Double
    ''' <summary>
    ''' Friction material per point for the positive and negative lateral terms. Both start as
    ''' Terreno and take the pile's material only at points on the pile. They are set back to
    ''' Terreno wherever an anchor pass raises the equivalent diameter.
    ''' </summary>
    Private m_qc_dptmc() As Geo.TipoMatAttrito
    Private m_qc_dptmt() As Geo.TipoMatAttrito
    ''' <summary>
    ''' Per-point equivalent diameters for positive lateral, negative lateral and traction use. They
    ''' are zero off the pile and taken from the pile at the point's distance along it. The anchor
    ''' interference passes in CalcolaValori then adjust the two lateral arrays.
    ''' </summary>
    Private m_qc_dpqsc() As Double
    Private m_qc_dpqst() As Double
    Private m_qc_dptr() As Double
    ''' <summary>
    ''' Vertical stress and pore pressure per point, from so.DatiQuotaZ. At points judged liquefied
    ''' the pore pressure is raised to the vertical stress, so QcTensSigma1v returns zero there.
    ''' </summary>
    Private m_qc_sv() As Double
    Private m_qc_pn() As Double
    ''' <summary>
    ''' Stratum and water-table index per point. A negative value means the point lies outside every
    ''' stratum or water table; the pile-in-soil search and the range helpers use this to skip such
    ''' points.
    ''' </summary>
    Private m_qc_it() As Integer
    Private m_qc_if() As Integer

    ''' <summary>
    ''' Jagged tables with one row per SPT or CPT test and one column per point, so
    ''' m_qc_nspt(ip)(iqc) is test ip at point iqc. Their row count is what SptNumero and CptNumero
    ''' report.
    ''' </summary>
    Private m_qc_nspt()() As Double
    Private m_qc_qccpt()() As Double
    ''' <summary>
    ''' Liquefaction results per point. CalcolaValori starts CRR and CSR at 0 and the safety factor
    ''' at positive infinity, the value QcLiqOk reads as not liquefied.
    ''' </summary>
    Private m_lq_crr() As Double
    Private m_lq_csr() As Double
    Private m_lq_fs() As Double

    ''' <summary>
    ''' All six indices are -1 until found. The Pa*Z properties index m_qc with them directly, so
    ''' they need a found index.
    ''' </summary>
    Private m_ipa0 As Integer                    'indice alla prima q(c) punto inizio palo (P0)
    Private m_ipa1 As Integer                    'indice alla prima q(c) punto fine palo (Q1)
    Private m_ipat0 As Integer                    'indice alla prima q(c) punto inizio palo da struttura
    Private m_ipat1 As Integer                    'indice alla prima q(c) punto fine palo da struttura
    Private m_izib0 As Integer                    'indice indice alla prima q(c) zona di base
    Private m_izib1 As Integer                    'indice alla prima q(c) zona di base

    ''' <summary>
    ''' Attritive anchor data, one entry per anchor in the order pa gives them. m_aac_ef is 0 when
    ''' the anchor's disturbed zone stays clear, 1 when the next anchor starts inside it, and 2 when
    ''' the pile base lies inside it for the last anchor.
    ''' </summary>
    Private m_naac As Integer                    'numero ancoraggi attritivi
    Private m_aac_iz() As Integer                'indice indice alla prima q(c) zona di ancoraggio
    Private m_aac_izib0() As Integer            'indice indice alla prima q(c) zona inf base
    Private m_aac_izib1() As Integer            'indice indice alla prima q(c) zona inf base
    Private m_aac_izdqc() As Integer            'indice indice alla prima q(c) dist da q(c)
    Private m_aac_di() As Double                'diametri interni ancoraggi attritivi
    Private m_aac_de() As Double                'diametri esterni ancoraggi attritivi
    Private m_aac_ef() As Integer                'efficacia ancoraggi attritivi (se interferiscono esternamente, interna, esternamente)

    ''' <summary>
    ''' Traction anchor data in the order pa gives them. m_aat_is becomes 1 when the previous
    ''' anchor's point index is at or past this anchor's disturbance index, and stays 0 otherwise.
    ''' </summary>
    Private m_naat As Integer                    'numero ancoraggi attritivi
    Private m_aat_iz() As Integer                'indice indice alla prima q(c) zona di ancoraggio
    Private m_aat_izdqt() As Integer            'indice indice alla prima q(c) zona di ancoraggio
    Private m_aat_di() As Double                'diametri interni ancoraggi attritivi
    Private m_aat_de() As Double                'diametri esterni ancoraggi attritivi
    Private m_aat_is() As Integer                'efficacia ancoraggi attritivi (se interferiscono)

    ''' <summary>
    ''' Stratum ranges. m_st_i0(k) and m_st_i1(k) are the first and last point index of a run of
    ''' consecutive points whose m_qc_it equals k, or -1 when the run scan recorded none.
    ''' </summary>
    Private m_nst As Integer
    Private m_st_id() As String    'id strati
    Private m_st_i0() As Integer
    Private m_st_i1() As Integer

    ''' <summary>
    ''' Water-table ranges, built from m_qc_if by the same run scan as the strata.
    ''' </summary>
    Private m_nfl As Integer
    Private m_fl_id() As String    'id falde
    Private m_fl_i0() As Integer
    Private m_fl_i1() As Integer

    ''' <summary>
    ''' Inizializzazione
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Every array starts empty rather than Nothing. This lets the Length comparisons in
        ' CalcolaValori, the copy constructor, Equals and ConvertiInXml run on a fresh instance.
        m_qc_dptmc = New Geo.TipoMatAttrito() {}
        m_qc_dptmt = New Geo.TipoMatAttrito() {}
        m_qc_dpqsc = New Double() {}
        m_qc_dpqst = New Double() {}
        m_qc_dptr = New Double() {}
        m_qc_sv = New Double() {}
        m_qc_pn = New Double() {}
        m_qc_it = New Integer() {}
        m_qc_if = New Integer() {}
        m_qc_nspt = New Double()() {}
        m_qc_qccpt = New Double()() {}
        m_lq_crr = New Double() {}
        m_lq_csr = New Double() {}
        m_lq_fs = New Double() {}
        m_aac_iz = New Integer() {}
        m_aac_izib0 = New Integer() {}
        m_aac_izib1 = New Integer() {}
        m_aac_izdqc = New Integer() {}
        m_aac_di = New Double() {}
        m_aac_de = New Double() {}
        m_aac_ef = New Integer() {}
        m_aat_iz = New Integer() {}
        m_aat_izdqt = New Integer() {}
        m_aat_di = New Double() {}
        m_aat_de = New Double() {}
        m_aat_is = New Integer() {}
        m_st_id = New String() {}
        m_st_i0 = New Integer() {}
        m_st_i1 = New Integer() {}
        m_fl_id = New String() {}
        m_fl_i0 = New Integer() {}
        m_fl_i1 = New Integer() {}
        ' Neutral multipliers, an empty point list and -1 indices mark an object with no computed
        ' data yet.
        m_cgt = 1
        m_cgf = 1
        m_qc = New List(Of MatCoordLim)
        m_ipa0 = -1
        m_ipa1 = -1
        m_ipat0 = -1
        m_ipat1 = -1
        m_izib0 = -1
        m_izib1 = -1
        m_naac = 0
        m_nst = 0
        m_nfl = 0
    End Sub
    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    ''' <param name="v">GeoDatiPaloValori to copy from</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal v As GeoDatiPaloValori)
        ' Each array is first set empty and then resized to the source length with ReDim. A
        ' zero-length source gives ReDim x(-1), which again yields a zero-length array.
        m_qc_dptmc = New Geo.TipoMatAttrito() {}
        m_qc_dptmt = New Geo.TipoMatAttrito() {}
        m_qc_dpqsc = New Double() {}
        m_qc_dpqst = New Double() {}
        m_qc_dptr = New Double() {}
        m_qc_sv = New Double() {}
        m_qc_pn = New Double() {}
        m_qc_it = New Integer() {}
        m_qc_if = New Integer() {}
        m_qc_nspt = New Double()() {}
        m_qc_qccpt = New Double()() {}
        m_lq_crr = New Double() {}
        m_lq_csr = New Double() {}
        m_lq_fs = New Double() {}
        m_aac_iz = New Integer() {}
        m_aac_izib0 = New Integer() {}
        m_aac_izib1 = New Integer() {}
        m_aac_izdqc = New Integer() {}
        m_aac_di = New Double() {}
        m_aac_de = New Double() {}
        m_aac_ef = New Integer() {}
        m_aat_iz = New Integer() {}
        m_aat_izdqt = New Integer() {}
        m_aat_di = New Double() {}
        m_aat_de = New Double() {}
        m_aat_is = New Integer() {}
        m_st_id = New String() {}
        m_st_i0 = New Integer() {}
        m_st_i1 = New Integer() {}
        m_fl_id = New String() {}
        m_fl_i0 = New Integer() {}
        m_fl_i1 = New Integer() {}
        ' The source must not be Nothing, since its fields are read directly.
        m_cgt = v.m_cgt
        m_cgf = v.m_cgf
        ' The list is rebuilt with the source capacity and the elements appended in the same
        ' order. This keeps the copied index fields pointing at the same elevations.
        m_qc = New List(Of MatCoordLim)(v.m_qc.Count)
        For i As Integer = 0 To v.m_qc.Count - 1
            m_qc.Add(v.m_qc(i))
        Next
        m_dpmed = v.m_dpmed
        m_dpqb = v.m_dpqb
        m_dpqscmed = v.m_dpqscmed
        m_dpqstmed = v.m_dpqstmed
        m_dpplmed = v.m_dpplmed
        ' Each array is copied element by element into a newly sized array, so the copy and the
        ' source share no array instances.
        ReDim m_qc_dptmc(v.m_qc_dptmc.Length - 1)
        For j1 As Integer = 0 To v.m_qc_dptmc.Length - 1
            m_qc_dptmc(j1) = v.m_qc_dptmc(j1)
        Next
        ReDim m_qc_dptmt(v.m_qc_dptmt.Length - 1)
        For j1 As Integer = 0 To v.m_qc_dptmt.Length - 1
            m_qc_dptmt(j1) = v.m_qc_dptmt(j1)
        Next
        ReDim m_qc_dpqsc(v.m_qc_dpqsc.Length - 1)
        For j1 As Integer = 0 To v.m_qc_dpqsc.Length - 1
            m_qc_dpqsc(j1) = v.m_qc_dpqsc(j1)
        Next
        ReDim m_qc_dpqst(v.m_qc_dpqst.Length - 1)
        For j1 As Integer = 0 To v.m_qc_dpqst.Length - 1
            m_qc_dpqst(j1) = v.m_qc_dpqst(j1)
        Next
        ReDim m_qc_dptr(v.m_qc_dptr.Length - 1)
        For j1 As Integer = 0 To v.m_qc_dptr.Length - 1
            m_qc_dptr(j1) = v.m_qc_dptr(j1)
        Next
        ReDim m_qc_sv(v.m_qc_sv.Length - 1)
        For j1 As Integer = 0 To v.m_qc_sv.Length - 1
            m_qc_sv(j1) = v.m_qc_sv(j1)
        Next
        ReDim m_qc_pn(v.m_qc_pn.Length - 1)
        For j1 As Integer = 0 To v.m_qc_pn.Length - 1
            m_qc_pn(j1) = v.m_qc_pn(j1)
        Next
        ReDim m_qc_it(v.m_qc_it.Length - 1)
        For j1 As Integer = 0 To v.m_qc_it.Length - 1
            m_qc_it(j1) = v.m_qc_it(j1)
        Next
        ReDim m_qc_if(v.m_qc_if.Length - 1)
        For j1 As Integer = 0 To v.m_qc_if.Length - 1
            m_qc_if(j1) = v.m_qc_if(j1)
        Next
        ' The test tables are copied row by row, with each row sized to its source row, so rows of
        ' different lengths are kept as they are.
        ReDim m_qc_nspt(v.m_qc_nspt.Length - 1)
        For j1 As Integer = 0 To v.m_qc_nspt.Length - 1
            Dim vt() As Double
            ReDim vt(v.m_qc_nspt(j1).Length - 1)
            m_qc_nspt(j1) = vt
            For j2 As Integer = 0 To m_qc_nspt(j1).Length - 1
                m_qc_nspt(j1)(j2) = v.m_qc_nspt(j1)(j2)
            Next
        Next
        ReDim m_qc_qccpt(v.m_qc_qccpt.Length - 1)
        For j1 As Integer = 0 To v.m_qc_qccpt.Length - 1
            Dim vt() As Double
            ReDim vt(v.m_qc_qccpt(j1).Length - 1)
            m_qc_qccpt(j1) = vt
            For j2 As Integer = 0 To m_qc_qccpt(j1).Length - 1
                m_qc_qccpt(j1)(j2) = v.m_qc_qccpt(j1)(j2)
            Next
        Next
        ' The liquefaction arrays are built with New instead of ReDim, with the same result: a
        ' fresh array of the source length.
        m_lq_crr = New Double(v.m_lq_crr.Length - 1) {}
        For j = 0 To v.m_lq_crr.Length - 1
            m_lq_crr(j) = v.m_lq_crr(j)
        Next
        m_lq_csr = New Double(v.m_lq_csr.Length - 1) {}
        For j = 0 To v.m_lq_csr.Length - 1
            m_lq_csr(j) = v.m_lq_csr(j)
        Next
        m_lq_fs = New Double(v.m_lq_fs.Length - 1) {}
        For j = 0 To v.m_lq_fs.Length - 1
            m_lq_fs(j) = v.m_lq_fs(j)
        Next
        ' Index fields are copied as plain integers. They stay meaningful because m_qc was copied
        ' in the same order.
        m_ipa0 = v.m_ipa0
        m_ipa1 = v.m_ipa1
        m_ipat0 = v.m_ipat0
        m_ipat1 = v.m_ipat1
        m_izib0 = v.m_izib0
        m_izib1 = v.m_izib1
        m_naac = v.m_naac
        ReDim m_aac_iz(v.m_aac_iz.Length - 1)
        For j1 As Integer = 0 To v.m_aac_iz.Length - 1
            m_aac_iz(j1) = v.m_aac_iz(j1)
        Next
        ReDim m_aac_izib0(v.m_aac_izib0.Length - 1)
        For j1 As Integer = 0 To v.m_aac_izib0.Length - 1
            m_aac_izib0(j1) = v.m_aac_izib0(j1)
        Next
        ReDim m_aac_izib1(v.m_aac_izib1.Length - 1)
        For j1 As Integer = 0 To v.m_aac_izib1.Length - 1
            m_aac_izib1(j1) = v.m_aac_izib1(j1)
        Next
        ReDim m_aac_izdqc(v.m_aac_izdqc.Length - 1)
        For j1 As Integer = 0 To v.m_aac_izdqc.Length - 1
            m_aac_izdqc(j1) = v.m_aac_izdqc(j1)
        Next
        ReDim m_aac_di(v.m_aac_di.Length - 1)
        For j1 As Integer = 0 To v.m_aac_di.Length - 1
            m_aac_di(j1) = v.m_aac_di(j1)
        Next
        ReDim m_aac_de(v.m_aac_de.Length - 1)
        For j1 As Integer = 0 To v.m_aac_de.Length - 1
            m_aac_de(j1) = v.m_aac_de(j1)
        Next
        ReDim m_aac_ef(v.m_aac_ef.Length - 1)
        For j1 As Integer = 0 To v.m_aac_ef.Length - 1
            m_aac_ef(j1) = v.m_aac_ef(j1)
        Next
        m_naat = v.m_naat
        ReDim m_aat_iz(v.m_aat_iz.Length - 1)
        For j1 As Integer = 0 To v.m_aat_iz.Length - 1
            m_aat_iz(j1) = v.m_aat_iz(j1)
        Next
        ReDim m_aat_izdqt(v.m_aat_izdqt.Length - 1)
        For j1 As Integer = 0 To v.m_aat_izdqt.Length - 1
            m_aat_izdqt(j1) = v.m_aat_izdqt(j1)
        Next
        ReDim m_aat_di(v.m_aat_di.Length - 1)
        For j1 As Integer = 0 To v.m_aat_di.Length - 1
            m_aat_di(j1) = v.m_aat_di(j1)
        Next
        ReDim m_aat_de(v.m_aat_de.Length - 1)
        For j1 As Integer = 0 To v.m_aat_de.Length - 1
            m_aat_de(j1) = v.m_aat_de(j1)
        Next
        ReDim m_aat_is(v.m_aat_is.Length - 1)
        For j1 As Integer = 0 To v.m_aat_is.Length - 1
            m_aat_is(j1) = v.m_aat_is(j1)
        Next
        ' Counts are copied as stored, independently of the lengths of the arrays copied next.
        m_nst = v.m_nst
        ReDim m_st_id(v.m_st_id.Length - 1)
        For j1 As Integer = 0 To v.m_st_id.Length - 1
            m_st_id(j1) = v.m_st_id(j1)
        Next
        ReDim m_st_i0(v.m_st_i0.Length - 1)
        For j1 As Integer = 0 To v.m_st_i0.Length - 1
            m_st_i0(j1) = v.m_st_i0(j1)
        Next
        ReDim m_st_i1(v.m_st_i1.Length - 1)
        For j1 As Integer = 0 To v.m_st_i1.Length - 1
            m_st_i1(j1) = v.m_st_i1(j1)
        Next
        m_nfl = v.m_nfl
        ReDim m_fl_id(v.m_fl_id.Length - 1)
        For j1 As Integer = 0 To v.m_fl_id.Length - 1
            m_fl_id(j1) = v.m_fl_id(j1)
        Next
        ReDim m_fl_i0(v.m_fl_i0.Length - 1)
        For j1 As Integer = 0 To v.m_fl_i0.Length - 1
            m_fl_i0(j1) = v.m_fl_i0(j1)
        Next
        ReDim m_fl_i1(v.m_fl_i1.Length - 1)
        For j1 As Integer = 0 To v.m_fl_i1.Length - 1
            m_fl_i1(j1) = v.m_fl_i1(j1)
        Next
    End Sub
    ''' <summary>
    ''' Coefficiente Fsti
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CoeffGt() As Double
        Get
            Return m_cgt
        End Get
    End Property
    ''' <summary>
    ''' Coefficiente Fstf
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CoeffGf() As Double
        Get
            Return m_cgf
        End Get
    End Property
    ''' <summary>
    ''' Numer q(c) considerate nella discretizzazione del palo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcNumero() As Integer
        Get
            ' The number of points, which is also the length every per-point array has after a
            ' successful CalcolaValori.
            Return m_qc.Count
        End Get
    End Property
    ''' <summary>
    ''' q(c) i-esima
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property QcZ(ByVal i As Integer) As MatCoordLim
        Get
            ' Default property, so obj(i) returns point i. i must be in 0 to QcNumero-1, otherwise
            ' the List indexer throws.
            Return m_qc(i)
        End Get
    End Property
    ''' <summary>
    ''' Diametro medio del palo tra P0 e P1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcDiamPalo() As Double
        Get
            ' Shaft diameter taken from pa.Diametro in CalcolaValori, or read from the dpmed
            ' attribute; it is zero after Svuota.
            Return m_dpmed
        End Get
    End Property
    ''' <summary>
    ''' Diametro medio della platea tra Qb0 e Qb1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcDiamPaloQb() As Double
        Get
            ' Base diameter taken from pa.QbDiametro in CalcolaValori.
            Return m_dpqb
        End Get
    End Property
    ''' <summary>
    ''' Diametro medio del palo tra la parte residente della q(a) significativa (laterale positivo) ed Q1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcDiamPaloQscMed() As Double
        Get
            Return m_dpqscmed
        End Get
    End Property
    ''' <summary>
    ''' Diametro medio del palo tra la parte residente della q(a) significativa (laterale negativo) ed Q1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcDiamPaloQstMed() As Double
        Get
            Return m_dpqstmed
        End Get
    End Property
    ''' <summary>
    ''' Diametro medio del palo pn in trazione
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcDiamPaloPlMed() As Double
        Get
            Return m_dpplmed
        End Get
    End Property
    ''' <summary>
    ''' Diametro equivalente i-esimo (qs)
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcMatAttritoQsc(ByVal i As Integer) As Geo.TipoMatAttrito
        Get
            ' Returns the friction material used for the positive lateral term at point i, not a
            ' diameter.
            Return m_qc_dptmc(i)
        End Get
    End Property
    ''' <summary>
    ''' Diametro equivalente i-esimo (qs)
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcMatAttritoQst(ByVal i As Integer) As Geo.TipoMatAttrito
        Get
            ' Returns the friction material used for the negative lateral term at point i.
            Return m_qc_dptmt(i)
        End Get
    End Property
    ''' <summary>
    ''' Diametro equivalente i-esimo (qs)
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcDiamPaloQsc(ByVal i As Integer) As Double
        Get
            ' Positive lateral equivalent diameter at point i. It is zero off the pile and zero
            ' inside a disturbed zone cleared by an anchor with no interference.
            Return m_qc_dpqsc(i)
        End Get
    End Property
    ''' <summary>
    ''' Diametro equivalente i-esimo (qs)
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcDiamPaloQst(ByVal i As Integer) As Double
        Get
            ' Negative lateral equivalent diameter at point i. A traction anchor can raise it to
            ' the anchor's outer diameter or to a value interpolated between two anchors.
            Return m_qc_dpqst(i)
        End Get
    End Property
    ''' <summary>
    ''' Diametro equivalente i-esimo (pn)
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcDiamPaloTr(ByVal i As Integer) As Double
        Get
            ' Traction diameter at point i, taken from pa.PlDiametro for points on the pile and
            ' zero elsewhere.
            Return m_qc_dptr(i)
        End Get
    End Property
    ''' <summary>
    ''' Tensione verticale efficace i-esima (s'v)
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcTensSigmav(ByVal i As Integer) As Double
        Get
            Return m_qc_sv(i)
        End Get
    End Property
    ''' <summary>
    ''' Tensione verticale efficace i-esima (s'1v = s'v-pn, 0)
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function QcTensSigma1v(ByVal i As Integer) As Double
        ' Effective stress is sv minus pn, clipped at zero. For example, sv 120 and pn 50 give 70,
        ' while pn 130 gives 0 rather than -10.
        Return Math.Max(m_qc_sv(i) - m_qc_pn(i), 0.0)
    End Function
    ''' <summary>
    ''' Tensione verticale efficace i-esima (pn)
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcTensPressNeut(ByVal i As Integer) As Double
        Get
            Return m_qc_pn(i)
        End Get
    End Property
    ''' <summary>
    ''' restituisce se la q(a) è liquefatta (non è liquefacibile oppure FS>=FsLiq)
    ''' </summary>
    ''' <param name="i">Indice q(c)</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function QcLiqOk(ByVal i As Integer) As Boolean
        ' Returns True when the point passes: an infinite factor marks a point that was not
        ' evaluated, and any factor of at least 1 also passes. A factor of 0.75 returns False.
        If Double.IsPositiveInfinity(m_lq_fs(i)) Then Return True
        If m_lq_fs(i) >= 1 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' restituisce lo strato i-esimo in cui è posizionata la q(c)
    ''' </summary>
    ''' <param name="i">Indice q(c)</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcStratoInd(ByVal i As Integer) As Integer
        Get
            ' Stratum index of point i, negative outside every stratum; StIndDaQc uses it to
            ' return that stratum's point range.
            Return m_qc_it(i)
        End Get
    End Property
    ''' <summary>
    ''' restituisce la falda i-esima in cui è posizionata la q(c)
    ''' </summary>
    ''' <param name="i">Indice q(c)</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcFaldaInd(ByVal i As Integer) As Integer
        Get
            Return m_qc_if(i)
        End Get
    End Property
    ''' <summary>
    ''' restituisce valore NSPT
    ''' </summary>
    ''' <param name="ip">numero Spt</param>
    ''' <param name="iqc">indice qc</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcNSpt(ByVal ip As Integer, ByVal iqc As Integer) As Double
        Get
            ' ip selects the test row and iqc the point column.
            Return m_qc_nspt(ip)(iqc)
        End Get
    End Property
    ''' <summary>
    ''' restituisce la quota effiace i-esima
    ''' </summary>
    ''' <param name="ip">Indice numero cpt</param>
    ''' <param name="iqc">Indice q(c)</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcQcCpt(ByVal ip As Integer, ByVal iqc As Integer) As Double
        Get
            ' ip selects the CPT row and iqc the point column; points judged liquefied hold 0
            ' here.
            Return m_qc_qccpt(ip)(iqc)
        End Get
    End Property
    ''' <summary>
    ''' CRR e CSR liquefazione
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcLiqCRR(ByVal i As Integer) As Double
        Get
            Return m_lq_crr(i)
        End Get
    End Property
    ''' <summary>
    ''' CRR e CSR liquefazione
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcLiqCSR(ByVal i As Integer) As Double
        Get
            Return m_lq_csr(i)
        End Get
    End Property
    ''' <summary>
    ''' fattore di sicurezza liquefazione
    ''' </summary>
    ''' <param name="i">Indice</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcLiqFs(ByVal i As Integer) As Double
        Get
            Return m_lq_fs(i)
        End Get
    End Property
    ''' <summary>
    ''' q(c) inizio palo (P0)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaQc0() As Integer
        Get
            ' Pile head point index, found as the first Inizio entry at P0.z; -1 when not located.
            Return m_ipa0
        End Get
    End Property
    ''' <summary>
    ''' q(c) fine palo (P1)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaQc1() As Integer
        Get
            ' Pile base point index, found as the last Inizio entry at P1.z after the head.
            Return m_ipa1
        End Get
    End Property
    ''' <summary>
    ''' Indice q(c) di intesezione tra palo e terreno
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaQcTer0() As Integer
        Get
            ' First point from the head downward, within the pile span, that lies in a stratum.
            Return m_ipat0
        End Get
    End Property
    ''' <summary>
    ''' Indice q(c) di intesezione tra palo e terreno
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaQcTer1() As Integer
        Get
            ' Last such point within the pile span, searched from the base upward.
            Return m_ipat1
        End Get
    End Property
    ''' <summary>
    ''' indice q(c) inferiore della zona di base
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaQcZInfQb0() As Integer
        Get
            ' Index of the first Inizio point at zisup from QuoteInfluenzaQb, the upper elevation
            ' of the base influence zone.
            Return m_izib0
        End Get
    End Property
    ''' <summary>
    ''' indice q(c) inferiore della zona di ancoraggio base
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaQcZInfQb1() As Integer
        Get
            ' Index of the last Inizio point at ziinf from QuoteInfluenzaQb, the lower elevation
            ' of the base influence zone.
            Return m_izib1
        End Get
    End Property
    ''' <summary>
    ''' Quota (globale) di inizio palo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaZ0() As Double
        Get
            ' Elevation of the pile head point. m_ipa0 must be found (not -1), otherwise the List
            ' indexer throws ArgumentOutOfRangeException; the same holds for the Pa*Z properties
            ' below.
            Return m_qc(m_ipa0).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Quota (globale) di inizio palo contenuto nell struttiura verticale
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaZ1() As Double
        Get
            Return m_qc(m_ipa1).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Quota (globale) di inizio palo contenuto nell struttiura verticale
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaTerZ0() As Double
        Get
            ' Elevation where the pile span enters soil, read through m_ipat0.
            Return m_qc(m_ipat0).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Quota (globale) di inizio palo contenuto nell struttiura verticale
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaTerZ1() As Double
        Get
            Return m_qc(m_ipat1).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Quota (globale) di inizio palo contenuto nell struttiura verticale
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaZInfQb0() As Double
        Get
            ' Upper elevation of the base influence zone, read through m_izib0.
            Return m_qc(m_izib0).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Quota (globale) di inizio palo contenuto nell struttiura verticale
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PaZInfQb1() As Double
        Get
            Return m_qc(m_izib1).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Numero ancoraggi attritivi
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacNumero() As Integer
        Get
            ' The anchor count as copied from pa or read from XML. The Qaac arrays are sized to
            ' it.
            Return m_naac
        End Get
    End Property
    ''' <summary>
    ''' Array di indici alla prima q(c) contenuta nella zona di ancoraggio (quota (globale) dell'i-esimo anc. attr.)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacQc(ByVal i As Integer) As Integer
        Get
            ' Index of the first Inizio point at the anchor's global elevation; -1 when no entry
            ' matched exactly.
            Return m_aac_iz(i)
        End Get
    End Property
    ''' <summary>
    ''' Array di indici alla prima q(c) contenuta nella zona inferiore della base
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacQcQb0(ByVal i As Integer) As Integer
        Get
            ' Upper bound index of anchor i's influence zone, from CercaIndiciZonaQaac.
            Return m_aac_izib0(i)
        End Get
    End Property
    ''' <summary>
    ''' Array di indici alla prima q(c) contenuta nella zona inferiore della base
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacQcQb1(ByVal i As Integer) As Integer
        Get
            Return m_aac_izib1(i)
        End Get
    End Property
    ''' <summary>
    ''' Array di indici alla prima q(c) calcolata dalla quota di disturbo delle q(a) attritive
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacQcDistQc(ByVal i As Integer) As Integer
        Get
            ' Index of the first Inizio point at the disturbance elevation below anchor i.
            Return m_aac_izdqc(i)
        End Get
    End Property
    ''' <summary>
    ''' Array di quote (globali) contenute di ancoraggio
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacZ(ByVal i As Integer) As Double
        Get
            ' Looks the elevation up through the stored point index, so anchor i's index must be
            ' set (not -1); the same holds for the other Qaac and Raat elevation properties.
            Return m_qc(m_aac_iz(i)).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Array di quote (globali) limite inferiore della zona inferiore della base
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacZQb0(ByVal i As Integer) As Double
        Get
            Return m_qc(m_aac_izib0(i)).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Array di quote (globali) limite superiore della zona inferiore della base
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacZQb1(ByVal i As Integer) As Double
        Get
            Return m_qc(m_aac_izib1(i)).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Array di quote (globali) calcolata dalla quota di disturbo delle q(a) attritive
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacZDistQc(ByVal i As Integer) As Double
        Get
            ' Disturbance elevation of anchor i, at most the elevation of P1 by construction in
            ' QuotaDisturboQaac.
            Return m_qc(m_aac_izdqc(i)).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Array di diametri interni ancoraggi attritivi (calcolata con metodo Cfem 2005)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacDi(ByVal i As Integer) As Double
        Get
            Return m_aac_di(i)
        End Get
    End Property
    ''' <summary>
    ''' Array di diametri esterni ancoraggi attritivi (calcolata con metodo Cfem 2005)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacDe(ByVal i As Integer) As Double
        Get
            Return m_aac_de(i)
        End Get
    End Property
    ''' <summary>
    ''' Array di sfoglio interno ancoraggi attritivi (calcolata con metodo Cfem 2005)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacEf(ByVal i As Integer) As Boolean
        Get
            ' True only for code 0, no interference; codes 1 and 2 both give False.
            If m_aac_ef(i) = 0 Then
                Return True
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Area (effettivamente) efficace del singolo anc. attr.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QaacAb(ByVal i As Integer) As Double
        Get
            ' Annular area: the circle of the outer diameter minus the circle of the inner one,
            ' clipped at zero. An inner diameter at least as large as the outer yields 0 instead
            ' of a negative area.
            Dim ae As Double = G2d.AreaCerchio(m_aac_de(i))
            Dim ai As Double = G2d.AreaCerchio(m_aac_di(i))
            Return Math.Max(0, ae - ai)
        End Get
    End Property
    ''' <summary>
    ''' Numero ancoraggi attritivi
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RaatNumero() As Integer
        Get
            Return m_naat
        End Get
    End Property
    ''' <summary>
    ''' Array di indici alla prima q(c) contenuta nella zona di ancoraggio (quota (globale) dell'i-esimo anc. attr.)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RaatQc(ByVal i As Integer) As Integer
        Get
            Return m_aat_iz(i)
        End Get
    End Property
    ''' <summary>
    ''' Array di indici alla prima q(c) calcolata dalla quota di disturbo delle q(a) attritive
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RaatQcDistQt(ByVal i As Integer) As Integer
        Get
            ' Index of the first Inizio point at the disturbance elevation above traction anchor
            ' i.
            Return m_aat_izdqt(i)
        End Get
    End Property
    ''' <summary>
    ''' Array di quote (globali) contenute di ancoraggio
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RaatZ(ByVal i As Integer) As Double
        Get
            Return m_qc(m_aat_iz(i)).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Array di quote (globali) calcolata dalla quota di disturbo delle q(a) attritive
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RaatZDistQt(ByVal i As Integer) As Double
        Get
            ' Disturbance elevation of traction anchor i, never above P0.z by construction in
            ' QuotaDisturboQaat.
            Return m_qc(m_aat_izdqt(i)).Coordinata
        End Get
    End Property
    ''' <summary>
    ''' Array di diametri interni ancoraggi attritivi (calcolata con metodo Cfem 2005)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RaatDi(ByVal i As Integer) As Double
        Get
            Return m_aat_di(i)
        End Get
    End Property
    ''' <summary>
    ''' Array di diametri esterni ancoraggi attritivi (calcolata con metodo Cfem 2005)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RaatDe(ByVal i As Integer) As Double
        Get
            Return m_aat_de(i)
        End Get
    End Property
    ''' <summary>
    ''' Array di diametri esterni ancoraggi attritivi (calcolata con metodo Cfem 2005)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RaatIs(ByVal i As Integer) As Boolean
        Get
            ' True only for code 0, meaning the previous anchor was not found at or past this
            ' anchor's disturbance index.
            If m_aat_is(i) = 0 Then
                Return True
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Area (effettivamente) efficace del singolo anc. traz.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RaatAb(ByVal i As Integer) As Double
        Get
            ' Same annular area rule as QaacAb, applied to traction anchor diameters.
            Dim ae As Double = G2d.AreaCerchio(m_aat_de(i))
            Dim ai As Double = G2d.AreaCerchio(m_aat_di(i))
            Return Math.Max(0, ae - ai)
        End Get
    End Property
    ''' <summary>
    ''' Numero strati interessati dall'infissione
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StNumero() As Integer
        Get
            ' Stratum count from the profile; CalcolaValori fails when it is zero or less.
            Return m_nst
        End Get
    End Property
    ''' <summary>
    ''' Array dell'i-esimo strato
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StId(ByVal i As Integer) As String
        Get
            Return m_st_id(i)
        End Get
    End Property
    ''' <summary>
    ''' Array dell'i-esimo strato
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StQc0(ByVal i As Integer) As Integer
        Get
            Return m_st_i0(i)
        End Get
    End Property
    ''' <summary>
    ''' ultim q(c) contenuta nello strato m_qc_it(i)=q(c)-1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StQc1(ByVal i As Integer) As Integer
        Get
            ' Last point index of stratum i's run, -1 when the run scan recorded none.
            Return m_st_i1(i)
        End Get
    End Property
    ''' <summary>
    ''' Numero falde interessati dall'infissione
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FalNumero() As Integer
        Get
            ' Water-table count from the profile. Unlike strata, zero does not fail the
            ' computation.
            Return m_nfl
        End Get
    End Property
    ''' <summary>
    ''' Array dell'i-esima falda
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FalId(ByVal i As Integer) As String
        Get
            Return m_fl_id(i)
        End Get
    End Property
    ''' <summary>
    ''' Array dell'i-esima falda
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FalQc0(ByVal i As Integer) As Integer
        Get
            Return m_fl_i0(i)
        End Get
    End Property
    ''' <summary>
    ''' ultim q(c) contenuta nello strato m_qc_if(i)=q(c)-1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FalQc1(ByVal i As Integer) As Integer
        Get
            ' Last point index of water table i's run, -1 when the run scan recorded none.
            Return m_fl_i1(i)
        End Get
    End Property
    ''' <summary>
    ''' Numero prove SPT
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SptNumero() As Integer
        Get
            ' Counts come from the row count of the test tables, which CalcolaValori sizes to the
            ' number of tests passed in.
            Return m_qc_nspt.Length
        End Get
    End Property
    ''' <summary>
    ''' Numero prove CPT
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CptNumero() As Integer
        Get
            Return m_qc_qccpt.Length
        End Get
    End Property
    ''' <summary>
    ''' Valori minimo e massimo della tensione verticale tra due q(c)
    ''' </summary>
    ''' <param name="iqc0">indice q(c) iniziale</param>
    ''' <param name="iqc1">indice q(c) finale</param>
    ''' <param name="sv_min">valore minimo</param>
    ''' <param name="sv_max">valore massimo</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxSigmav(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef sv_min As Double, ByRef sv_max As Double)
        ' Passes throwaway locals to the full overload, discarding the indices of the extremes.
        Dim iqc_sv_min As Integer, iqc_sv_max As Integer
        QcMinMaxSigmav(iqc0, iqc1, sv_min, sv_max, iqc_sv_min, iqc_sv_max)
    End Sub
    ''' <summary>
    ''' Valori minimo e massimo della tensione verticale tra due q(c)
    ''' </summary>
    ''' <param name="iqc0">indice q(c) iniziale</param>
    ''' <param name="iqc1">indice q(c) finale</param>
    ''' <param name="sv_min">valore minimo</param>
    ''' <param name="sv_max">valore massimo</param>
    ''' <param name="iqc_sv_min">indice q(c) del valore minimo</param>
    ''' <param name="iqc_sv_max">indice q(c) del valore massimo</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxSigmav(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef sv_min As Double, ByRef sv_max As Double, _
                              ByRef iqc_sv_min As Integer, ByRef iqc_sv_max As Integer)
        ' Outputs default to zero values and -1 indices, which is what a caller gets when either
        ' bound is negative.
        sv_min = 0
        sv_max = 0
        iqc_sv_min = -1
        iqc_sv_max = -1
        If iqc0 < 0 OrElse iqc1 < 0 Then Return
        ' Seeds with the first point and scans the rest inclusively. Strict comparisons keep the
        ' first index on ties, and when iqc1 is below iqc0 the loop is skipped. For example, sv
        ' 50, 40, 40, 70 over indices 3 to 6 gives min 40 at 4 and max 70 at 6.
        sv_min = m_qc_sv(iqc0)
        sv_max = m_qc_sv(iqc0)
        iqc_sv_min = iqc0
        iqc_sv_max = iqc0
        For i As Integer = iqc0 + 1 To iqc1
            If sv_min > m_qc_sv(i) Then
                sv_min = m_qc_sv(i)
                iqc_sv_min = i
            End If
            If sv_max < m_qc_sv(i) Then
                sv_max = m_qc_sv(i)
                iqc_sv_max = i
            End If
        Next
    End Sub
    ''' <summary>
    ''' Valori minimo e massimo della pressione neutra tra due q(c)
    ''' </summary>
    ''' <param name="iqc0">indice q(c) iniziale</param>
    ''' <param name="iqc1">indice q(c) finale</param>
    ''' <param name="pn_min">valore minimo</param>
    ''' <param name="pn_max">valore massimo</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxPressNeut(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef pn_min As Double, ByRef pn_max As Double)
        ' Same shortcut as QcMinMaxSigmav, for pore pressure.
        Dim iqc_pn_min As Integer, iqc_pn_max As Integer
        QcMinMaxPressNeut(iqc0, iqc1, pn_min, pn_max, iqc_pn_min, iqc_pn_max)
    End Sub
    ''' <summary>
    ''' Valori minimo e massimo della pressione neutra tra due q(c)
    ''' </summary>
    ''' <param name="iqc0">indice q(c) iniziale</param>
    ''' <param name="iqc1">indice q(c) finale</param>
    ''' <param name="pn_min">valore minimo</param>
    ''' <param name="pn_max">valore massimo</param>
    ''' <param name="iqc_pn_min">indice q(c) del valore minimo</param>
    ''' <param name="iqc_pn_max">indice q(c) del valore massimo</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxPressNeut(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef pn_min As Double, ByRef pn_max As Double, _
                                 ByRef iqc_pn_min As Integer, ByRef iqc_pn_max As Integer)
        ' Same contract as the stress version: zeros and -1 indices on a negative bound, and the
        ' first index on ties.
        pn_min = 0
        pn_max = 0
        iqc_pn_min = -1
        iqc_pn_max = -1
        If iqc0 < 0 OrElse iqc1 < 0 Then Return
        pn_min = m_qc_pn(iqc0)
        pn_max = m_qc_pn(iqc0)
        iqc_pn_min = iqc0
        iqc_pn_max = iqc0
        For i As Integer = iqc0 + 1 To iqc1
            If pn_min > m_qc_pn(i) Then
                pn_min = m_qc_pn(i)
                iqc_pn_min = i
            End If
            If pn_max < m_qc_pn(i) Then
                pn_max = m_qc_pn(i)
                iqc_pn_max = i
            End If
        Next
    End Sub
    ''' <summary>
    ''' Valori minimo e massimo della tensione verticale efficace tra due q(c)
    ''' </summary>
    ''' <param name="iqc0">indice q(c) iniziale</param>
    ''' <param name="iqc1">indice q(c) finale</param>
    ''' <param name="s1v_min">valore minimo</param>
    ''' <param name="s1v_max">valore massimo</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxSigma1v(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef s1v_min As Double, ByRef s1v_max As Double)
        ' Same shortcut, for the clipped effective stress.
        Dim iqc_s1v_min As Integer, iqc_s1v_max As Integer
        QcMinMaxSigma1v(iqc0, iqc1, s1v_min, s1v_max, iqc_s1v_min, iqc_s1v_max)
    End Sub
    ''' <summary>
    ''' Valori minimo e massimo della tensione verticale efficace tra due q(c)
    ''' </summary>
    ''' <param name="iqc0">indice q(c) iniziale</param>
    ''' <param name="iqc1">indice q(c) finale</param>
    ''' <param name="s1v_min">valore minimo</param>
    ''' <param name="s1v_max">valore massimo</param>
    ''' <param name="iqc_s1v_min">indice q(c) del valore minimo</param>
    ''' <param name="iqc_s1v_max">indice q(c) del valore massimo</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxSigma1v(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef s1v_min As Double, ByRef s1v_max As Double, _
                               ByRef iqc_s1v_min As Integer, ByRef iqc_s1v_max As Integer)
        s1v_min = 0
        s1v_max = 0
        iqc_s1v_min = -1
        iqc_s1v_max = -1
        If iqc0 < 0 OrElse iqc1 < 0 Then Return
        ' Values come from QcTensSigma1v, so the extremes are of the stress clipped at zero. A
        ' point where pn exceeds sv counts as 0, not as a negative value.
        s1v_min = QcTensSigma1v(iqc0)
        s1v_max = QcTensSigma1v(iqc0)
        iqc_s1v_min = iqc0
        iqc_s1v_max = iqc0
        For i As Integer = iqc0 + 1 To iqc1
            If s1v_min > QcTensSigma1v(i) Then
                s1v_min = QcTensSigma1v(i)
                iqc_s1v_min = i
            End If
            If s1v_max < QcTensSigma1v(i) Then
                s1v_max = QcTensSigma1v(i)
                iqc_s1v_max = i
            End If
        Next
    End Sub
    ''' <summary>
    ''' restituisce se la corrispondente q(a) è attritiva (positivo o negativo)
    ''' </summary>
    ''' <param name="ist">indice punto q(a)</param>
    ''' <param name="iqc0">corrispondente indice della prima q(c) nello strato</param>
    ''' <param name="iqc1">corrispondente indice della ultima q(c) nello strato</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StIndDaQc(ByVal iqc As Integer, ByRef ist As Integer, ByRef iqc0 As Integer, ByRef iqc1 As Integer) As Boolean
        ' Going by the code, iqc is the input point index and ist, iqc0 and iqc1 are outputs. A
        ' negative stratum index sets the bounds to -1 and returns False; otherwise the bounds are
        ' that stratum's stored range.
        ist = m_qc_it(iqc)
        If ist < 0 Then
            iqc0 = -1
            iqc1 = -1
            Return False
        End If
        iqc0 = m_st_i0(ist)
        iqc1 = m_st_i1(ist)
        Return True
    End Function
    ''' <summary>
    ''' Restituisce indice di uno strato
    ''' </summary>
    ''' <param name="ids">Id</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StIndDaId(ByVal ids As String) As Integer
        ' Linear scan over the first m_nst ids, where the first match wins. It returns -1 when no
        ' id matches or no strata are loaded.
        Dim ist As Integer = -1
        For i As Integer = 0 To m_nst - 1
            If m_st_id(i) = ids Then
                ist = i
                Exit For
            End If
        Next
        Return ist
    End Function
    ''' <summary>
    ''' Indici della zona di base nello strato
    ''' </summary>
    ''' <param name="iqc0">indice q(c) inferiore (sotto q(c)base)</param>
    ''' <param name="iqc1">indice q(c) superiore</param>
    ''' <param name="iqcb">indice q(c) base</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StIndiciPaloBase(ByRef iqc0 As Integer, ByRef iqc1 As Integer, ByRef iqcb As Integer) As Boolean
        iqc0 = -1
        iqc1 = -1
        ' The base point is the pile base index m_ipa1. The result is the full range of the
        ' stratum containing it, and False when the pile was not located or the base lies outside
        ' every stratum.
        iqcb = m_ipa1
        If iqcb < 0 Then Return False
        Dim ist As Integer = m_qc_it(iqcb)
        If ist < 0 Then Return False
        iqc0 = m_st_i0(ist)
        iqc1 = m_st_i1(ist)
        Return True
    End Function
    ''' <summary>
    ''' Indici della zona dell'ancoraggio attritivo nello strato
    ''' </summary>
    ''' <param name="iaac">indice q(a)</param>
    ''' <param name="iqc0">indice q(c) inferiore (sotto q(c)base)</param>
    ''' <param name="iqc1">indice q(c) superiore</param>
    ''' <param name="iqcaa">indice q(c) attacco q(a)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StIndiciPaloAlAnc(ByVal iaac As Integer, ByRef iqc0 As Integer, ByRef iqc1 As Integer, ByRef iqcaa As Integer) As Boolean
        iqc0 = -1
        iqc1 = -1
        ' Same lookup for attritive anchor iaac through its stored point index; iaac must be
        ' within 0 to QaacNumero-1.
        iqcaa = m_aac_iz(iaac)
        If iqcaa < 0 Then Return False
        Dim ist As Integer = m_qc_it(iqcaa)
        If ist < 0 Then Return False
        iqc0 = m_st_i0(ist)
        iqc1 = m_st_i1(ist)
        Return True
    End Function
    ''' <summary>
    ''' Overload that returns, in anchor order, the positions of attritive anchors whose point index
    ''' lies within stratum ist's range, both ends included. The array is empty when none fall
    ''' inside.
    ''' </summary>
    Public Function StIndiciPaloAlAnc(ByVal ist As Integer) As Integer()
        Dim iqc0 As Integer = m_st_i0(ist)
        Dim iqc1 As Integer = m_st_i1(ist)
        Dim gl As New List(Of Integer)
        For i As Integer = 0 To m_naac - 1
            Dim iqc As Integer = m_aac_iz(i)
            If iqc >= iqc0 AndAlso iqc <= iqc1 Then
                gl.Add(i)
            End If
        Next
        Return gl.ToArray
    End Function
    ''' <summary>
    ''' Indici della zona dell'ancoraggio attritivo nello strato
    ''' </summary>
    ''' <param name="iaat">indice q(a)</param>
    ''' <param name="iqc0">indice q(c) inferiore (sotto q(c)base)</param>
    ''' <param name="iqc1">indice q(c) superiore</param>
    ''' <param name="iqcaa">indice q(c) attacco q(a)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StIndiciPaloAlAnt(ByVal iaat As Integer, ByRef iqc0 As Integer, ByRef iqc1 As Integer, ByRef iqcaa As Integer) As Boolean
        iqc0 = -1
        iqc1 = -1
        ' Same lookup for traction anchor iaat.
        iqcaa = m_aat_iz(iaat)
        If iqcaa < 0 Then Return False
        Dim ist As Integer = m_qc_it(iqcaa)
        If ist < 0 Then Return False
        iqc0 = m_st_i0(ist)
        iqc1 = m_st_i1(ist)
        Return True
    End Function
    ''' <summary>
    ''' Restituisce indici delle q(a) contenuti nello strato
    ''' </summary>
    ''' <param name="ist">Indice</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StIndiciPaloAlAnt(ByVal ist As Integer) As Integer()
        ' Same filter as the attritive overload, over the traction anchors' point indices.
        Dim iqc0 As Integer = m_st_i0(ist)
        Dim iqc1 As Integer = m_st_i1(ist)
        Dim gl As New List(Of Integer)
        For i As Integer = 0 To m_naat - 1
            Dim iqc As Integer = m_aat_iz(i)
            If iqc >= iqc0 AndAlso iqc <= iqc1 Then
                gl.Add(i)
            End If
        Next
        Return gl.ToArray
    End Function
    ''' <summary>
    ''' Indici del fusto interno via dello strato
    ''' </summary>
    ''' <param name="iqc0">indice q(c) inferiore</param>
    ''' <param name="iqc1">indice q(c) superiore</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StIndiciPaloFusto(ByVal ist As Integer, ByRef iqc0 As Integer, ByRef iqc1 As Integer) As Boolean
        iqc0 = -1
        iqc1 = -1
        'q(c) sommitale del palo nella struttura verticale
        Dim iqc_top_palo_srt As Integer = m_ipat0
        'q(c) sommitale zona di base nella struttura verticale
        Dim iqc_top_zona_base As Integer = m_ipat1
        ' The shaft range is the overlap of the pile-in-soil span m_ipat0 to m_ipat1 with stratum
        ' ist, and touching at a single index does not count. For example, span 3 to 20 with
        ' stratum 10 to 30 gives 10 to 20, while stratum 20 to 30 returns False.
        If iqc_top_palo_srt >= m_st_i1(ist) Then Return False
        If iqc_top_zona_base <= m_st_i0(ist) Then Return False
        iqc0 = Math.Max(iqc_top_palo_srt, m_st_i0(ist))
        iqc1 = Math.Min(iqc_top_zona_base, m_st_i1(ist))
        Return True
    End Function
    ''' <summary>
    ''' Restituisce indice di una falda
    ''' </summary>
    ''' <param name="idf">Id</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FalIndDaId(ByVal idf As String) As Integer
        ' Linear search by id, first match wins, -1 when none is found.
        Dim ind As Integer = -1
        For i As Integer = 0 To m_nfl - 1
            If m_fl_id(i) = idf Then
                ind = i
                Exit For
            End If
        Next
        Return ind
    End Function
    ''' <summary>
    ''' Calcola dati palo
    ''' </summary>
    ''' <param name="pa">Palo</param>
    ''' <param name="so">Sondaggio verticale</param>
    ''' <param name="opzc">Opzioni integrazione</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function Calcola(ByVal pa As IGeoPalo, _
                           ByVal so As IGeoSondaggioVerticale, _
                           ByVal pspt As IList(Of IGeoProvaSPT), _
                           ByVal pcpt As IList(Of IGeoProvaCPT), _
                           ByVal opzc As GeoPalo.OpzCalcolo) As Boolean
        'calcola quote
        CalcolaQuote(pa, so, opzc)
        ' The order matters. IntervalloMassimo refines the list CalcolaQuote just built, and
        ' CalcolaValori sizes every array to the refined count. If the pile is not located,
        ' IntervalloMassimo returns silently and leaves the list unrefined. A False from
        ' CalcolaValori clears everything, so no half-filled state survives.
        IntervalloMassimo(pa, so, opzc)
        If Not CalcolaValori(pa, so, pspt, pcpt, opzc) Then
            Svuota()
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Calcola dati palo
    ''' </summary>
    ''' <param name="pa">Palo</param>
    ''' <param name="so">Sondaggio verticale</param>
    ''' <param name="opzc">Opzioni integrazione</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function CalcolaSoloValori(ByVal pa As IGeoPalo, _
                           ByVal so As IGeoSondaggioVerticale, _
                           ByVal pspt As IList(Of IGeoProvaSPT), _
                           ByVal pcpt As IList(Of IGeoProvaCPT), _
                           ByVal opzc As GeoPalo.OpzCalcolo) As Boolean
        ' Reuses the current point list without rebuilding it, so it needs points left by a
        ' successful Calcola or an XML load. An empty list returns False without touching any
        ' state.
        If m_qc.Count <= 0 Then Return False
        If Not CalcolaValori(pa, so, pspt, pcpt, opzc) Then
            Svuota()
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Svuota dati
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Svuota()
        ' Clears the list and every array to zero length and sets the counts to 0. The multipliers
        ' m_cgt and m_cgf keep their values.
        m_qc.Clear()
        m_dpmed = 0
        m_dpqb = 0
        m_dpqscmed = 0
        m_dpqstmed = 0
        m_dpplmed = 0
        ReDim m_qc_dptmc(-1)
        ReDim m_qc_dptmt(-1)
        ReDim m_qc_dpqsc(-1)
        ReDim m_qc_dpqst(-1)
        ReDim m_qc_dptr(-1)
        ReDim m_qc_sv(-1)
        ReDim m_qc_pn(-1)
        ReDim m_qc_it(-1)
        ReDim m_qc_if(-1)
        ReDim m_qc_nspt(-1)
        ReDim m_qc_qccpt(-1)
        ReDim m_lq_crr(-1)
        ReDim m_lq_csr(-1)
        ReDim m_lq_fs(-1)
        m_ipa0 = -1
        m_ipa1 = -1
        m_ipat0 = -1
        m_ipat1 = -1
        m_ipat0 = m_izib0
        m_ipat1 = m_izib1
        m_naac = 0
        ReDim m_aac_iz(-1)
        ReDim m_aac_izib0(-1)
        ReDim m_aac_izib1(-1)
        ReDim m_aac_izdqc(-1)
        ReDim m_aac_di(-1)
        ReDim m_aac_de(-1)
        ReDim m_aac_ef(-1)
        m_naat = 0
        ReDim m_aat_iz(-1)
        ReDim m_aat_izdqt(-1)
        ReDim m_aat_di(-1)
        ReDim m_aat_de(-1)
        ReDim m_aat_is(-1)
        m_nst = 0
        ReDim m_st_id(-1)
        ReDim m_st_i0(-1)
        ReDim m_st_i1(-1)
        m_nfl = 0
        ReDim m_fl_id(-1)
        ReDim m_fl_i0(-1)
        ReDim m_fl_i1(-1)
    End Sub
    ''' <summary>
    ''' Converts a distance along the pile axis from P0 into a global elevation, by normalising the
    ''' P0 to P1 vector and scaling it by zloc. For example, P0 at z 10 and P1 at z 0 on a vertical
    ''' axis with zloc 3 give z 7; on an inclined axis the drop is less than zloc.
    ''' </summary>
    Private Function QuotaZGlobale(ByVal pa As IGeoPalo, ByVal zloc As Double) As Double
        Dim v As New G3dVettore(pa.P0, pa.P1)
        v.Versore()
        Dim p As G3dPunto = pa.P0 + v * zloc
        Return p.z
    End Function
    Private Sub CalcolaQuote(ByVal pa As IGeoPalo, ByVal so As IGeoSondaggioVerticale, ByVal opzc As GeoPalo.OpzCalcolo)
        'definizione quote
        Dim vq As List(Of MatCoordLim) = m_qc
        vq.Clear()
        Dim smz As Integer
        'P0
        vq.Add(New MatCoordLim(pa.P0.z, MatCoordLim.TipoPosizione.Inizio))
        'P1
        vq.Add(New MatCoordLim(pa.P1.z, MatCoordLim.TipoPosizione.Inizio))
        'punti singolari
        smz = pa.QnNum
        ' Each singular elevation is added three times, with the Centro, Inizio and Fine
        ' positions. so.DatiQuotaZ receives the whole MatCoordLim, position included, so each copy
        ' can be evaluated on its own.
        If smz > 0 Then
            For i As Integer = 0 To smz - 1
                Dim z As Double = QuotaZGlobale(pa, pa(i))
                vq.Add(New MatCoordLim(z, MatCoordLim.TipoPosizione.Centro))
                vq.Add(New MatCoordLim(z, MatCoordLim.TipoPosizione.Inizio))
                vq.Add(New MatCoordLim(z, MatCoordLim.TipoPosizione.Fine))
            Next
        End If
        'zona base
        If opzc.QbNDInfluSup > 0 OrElse opzc.QbNDInfluInf > 0 Then
            ' Base influence elevations are added only when at least one factor is positive.
            ' CercaIndiciZonaBase later recomputes the same values and looks for them by exact
            ' equality with Inizio.
            Dim zis As Double, zii As Double
            QuoteInfluenzaQb(pa, opzc.QbNDInfluSup, opzc.QbNDInfluInf, zis, zii)
            vq.Add(New MatCoordLim(zis, MatCoordLim.TipoPosizione.Inizio))
            vq.Add(New MatCoordLim(zii, MatCoordLim.TipoPosizione.Inizio))
        End If
        'ancoraggi attritivi
        For i As Integer = 0 To pa.QaacNum - 1
            ' Each anchor contributes its head elevation, optionally its influence bounds and its
            ' disturbance elevation. The Cerca* functions recompute each of these and match them
            ' by exact Double equality, so the formulas here and there must stay identical.
            Dim z As Double = QuotaZGlobale(pa, pa.QaacZ(i))
            vq.Add(New MatCoordLim(z, MatCoordLim.TipoPosizione.Inizio))
            If opzc.QaacNDInfluSup > 0 OrElse opzc.QaacNDInfluInf > 0 Then
                Dim zis As Double, zii As Double
                QuoteInfluenzaQaac(pa, i, opzc.QaacNDInfluSup, opzc.QaacNDInfluInf, zis, zii)
                vq.Add(New MatCoordLim(zis, MatCoordLim.TipoPosizione.Inizio))
                vq.Add(New MatCoordLim(zii, MatCoordLim.TipoPosizione.Inizio))
            End If
            If opzc.QaacNDDistuQc > 0 Then
                Dim zp As Double = QuotaDisturboQaac(pa, i, opzc.QaacNDDistuQc)
                vq.Add(New MatCoordLim(zp, MatCoordLim.TipoPosizione.Inizio))
                vq.Add(New MatCoordLim(zp, MatCoordLim.TipoPosizione.Fine))
            End If
        Next
        'ancoraggi traziomi
        For i As Integer = 0 To pa.QaatNum - 1
            ' Traction anchors add the head and, when a disturbance factor is set, the disturbance
            ' elevation above it; CercaIndiciZonaQaatDistQt later matches it on its Inizio copy.
            Dim z As Double = QuotaZGlobale(pa, pa.QaatZ(i))
            vq.Add(New MatCoordLim(z, MatCoordLim.TipoPosizione.Inizio))
            If opzc.QaatNDDistuQt > 0 Then
                Dim zp As Double = QuotaDisturboQaat(pa, i, opzc.QaatNDDistuQt)
                vq.Add(New MatCoordLim(zp, MatCoordLim.TipoPosizione.Inizio))
                vq.Add(New MatCoordLim(zp, MatCoordLim.TipoPosizione.Centro))
            End If
        Next
        'strati
        For i As Integer = 0 To so.NumeroStrati - 1
            ' Both bounds of every stratum get all three position kinds, so values can be
            ' evaluated on each side of a boundary at the same elevation.
            Dim z0 As Double, z1 As Double
            so.ZStratoInd(i, z0, z1)
            vq.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Centro))
            vq.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Inizio))
            vq.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Fine))
            vq.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Centro))
            vq.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Inizio))
            vq.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Fine))
        Next
        'falde
        For i As Integer = 0 To so.NumeroFalde - 1
            ' Water-table bounds are added in the same way as the strata.
            Dim z0 As Double, z1 As Double
            so.ZFaldaInd(i, z0, z1)
            vq.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Centro))
            vq.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Inizio))
            vq.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Fine))
            vq.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Centro))
            vq.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Inizio))
            vq.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Fine))
        Next
        'riodinamento e eliminazione duplicati
        vq.Sort(New MatCoordLim.ConfrontaDecr)
        ' Sorting and then removing consecutive items the helper treats as equal merge coincident
        ' entries from different sources. Later lookups match the first Inizio entry at an
        ' elevation, or the last one when they search from the end.
        Sda.VetEliminaUgualiConsecutivi(Of MatCoordLim)(vq)
    End Sub
    Private Sub QuoteInfluenzaQb(ByVal pa As IGeoPalo, _
                                 ByVal qdnds As Double, ByVal qdndi As Double, _
                                 ByRef zisup As Double, ByRef ziinf As Double)
        ' The upper bound rises by qdnds base diameters above P1 and is clamped between P1 and P0;
        ' the lower bound drops qdndi diameters below P1. For example, P1 at -10, dm 0.8 and
        ' factors 3 and 2 give -7.6 and -11.6, and a head at -8 clips the upper bound to -8.
        Dim dm As Double = pa.QbDiametro
        zisup = pa.P1.z + qdnds * dm
        ziinf = pa.P1.z - qdndi * dm
        zisup = Math.Min(Math.Max(zisup, pa.P1.z), pa.P0.z)
        ziinf = Math.Min(ziinf, pa.P1.z)
    End Sub
    Private Sub QuoteInfluenzaQaac(ByVal pa As IGeoPalo, ByVal iaac As Integer, _
                                   ByVal qdnds As Double, ByVal qdndi As Double, _
                                   ByRef zisup As Double, ByRef ziinf As Double)
        ' Bounds lie qdnds outer diameters above and qdndi below the anchor. The upper bound
        ' cannot exceed P0 and the lower bound cannot go below P1.
        Dim z As Double = QuotaZGlobale(pa, pa.QaacZ(iaac))
        Dim de As Double = pa.QaacDe(iaac)
        zisup = z + qdnds * de
        ziinf = z - qdndi * de
        zisup = Math.Min(zisup, pa.P0.z)
        ziinf = Math.Max(ziinf, pa.P1.z)
    End Sub
    Private Function QuotaDisturboQaac(ByVal pa As IGeoPalo, ByVal iaac As Integer, ByVal qanddsc As Double) As Double
        ' The disturbed elevation lies qanddsc outer diameters below the anchor, but not below the
        ' pile base. For example, z -4 with de 0.5 and factor 3 gives -5.5, unless P1 is higher.
        Dim z As Double = QuotaZGlobale(pa, pa.QaacZ(iaac))
        Dim de As Double = pa.QaacDe(iaac)
        Dim zp As Double = z - qanddsc * de
        Return Math.Max(zp, pa.P1.z)
    End Function
    Private Function QuotaDisturboQaat(ByVal pa As IGeoPalo, ByVal iaat As Integer, ByVal qanddst As Double) As Double
        ' Mirror of the attritive rule: qanddst outer diameters above the anchor, but not above
        ' the pile head.
        Dim z As Double = QuotaZGlobale(pa, pa.QaatZ(iaat))
        Dim de As Double = pa.QaatDe(iaat)
        Dim zp As Double = z + qanddst * de
        Return Math.Min(zp, pa.P0.z)
    End Function
    Private Sub IntervalloMassimo(ByVal pa As IGeoPalo, ByVal so As IGeoSondaggioVerticale, ByVal opzc As GeoPalo.OpzCalcolo)
        ' Runs before any per-point array exists. It therefore locates the pile with daval False,
        ' which queries the profile directly, and leaves the list unrefined if the pile or the
        ' base zone is not found.
        Dim dzm As Double = opzc.DzMax
        Dim ipa0 As Integer, ipa1 As Integer, ipat0 As Integer, ipat1 As Integer
        If Not CercaIndiciPalo(pa, so, False, ipa0, ipa1, ipat0, ipat1) Then Return
        Dim izib0 As Integer, izib1 As Integer
        'step fine per zona di base
        If Not CercaIndiciZonaBase(pa, opzc.QbNDInfluSup, opzc.QbNDInfluInf, izib0, izib1) Then Return
        'indici di palo (senza considerare influenza esterna di quelle attritive)
        ipat0 = Math.Min(ipat0, izib0)
        ' The refined stretch is widened to cover the base influence zone as well, taking the
        ' smaller start index and the larger end index.
        ipat1 = Math.Max(ipat1, izib1)
        With m_qc
            ' nqc is fixed before any insertion, and VB evaluates the For bounds once. The loop
            ' therefore visits exactly the original nqc-1 intervals, while iqc0 moves past the
            ' inserted points.
            Dim iqc0 As Integer = ipat0, nqc As Integer = ipat1 - ipat0 + 1
            'aggiunta intervalli lungo palo
            Dim dz As Double, ni As Integer, dzi As Double
            For i As Integer = ipat0 To ipat0 + nqc - 2
                dz = (.Item(iqc0 + 1).Coordinata - .Item(iqc0).Coordinata)
                ' An interval longer than dzm is split into ni+1 equal steps. For example, dz -2.5
                ' with dzm 1 gives ni 2 and steps of about -0.833. dz -2.0 divides exactly, so ni
                ' drops to 1 and only the midpoint is inserted, not a point on top of the next
                ' one.
                If Math.Abs(dz) > dzm Then
                    dzi = (Math.Abs(dz) / dzm)
                    ni = 0
                    If Math.Floor(dzi) = dzi Then
                        'punto limite finale intervallo dzm: diminuisco ni di 1
                        ni = Convert.ToInt32(Math.Floor(dzi)) - 1
                    Else
                        ni = Convert.ToInt32(Math.Floor(dzi))
                    End If
                    dzi = dz / (ni + 1)
                    For j As Integer = 1 To ni
                        ' Inserted points use Inizio, so the Inizio-only searches see them. Each
                        ' is offset from the interval's first point by j steps.
                        .Insert(iqc0 + j, New MatCoordLim(.Item(iqc0).Coordinata + j * dzi, MatCoordLim.TipoPosizione.Inizio))
                    Next
                    ' Skip past the points just inserted, so the next pass starts at the original
                    ' next point.
                    iqc0 += ni
                End If
                iqc0 += 1
            Next
        End With
    End Sub
    Private Function CercaIndiciPalo(ByVal pa As IGeoPalo, ByVal so As IGeoSondaggioVerticale, ByVal daval As Boolean, _
                                     ByRef ipa0 As Integer, ByRef ipa1 As Integer, ByRef ipat0 As Integer, ByRef ipat1 As Integer) As Boolean
        'indici della lista m_qc
        'indice alla prima m_qc qp0
        'indice alla ultima m_qc qp1
        ipa0 = -1
        ' Exact Double equality works because CalcolaQuote inserted P0.z and P1.z verbatim. P1 is
        ' searched from the end back to just after ipa0, so the head must come before the base in
        ' the list.
        ipa1 = -1
        ipat0 = -1
        ipat1 = -1
        For i As Integer = 0 To m_qc.Count - 1
            If m_qc(i).Coordinata = pa.P0.z Then
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    ipa0 = i
                    Exit For
                End If
            End If
        Next
        If ipa0 < 0 Then Return False
        For i As Integer = m_qc.Count - 1 To ipa0 + 1 Step -1
            If m_qc(i).Coordinata = pa.P1.z Then
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    ipa1 = i
                    Exit For
                End If
            End If
        Next
        If ipa1 < 0 Then Return False
        'indici di palo (senza considerare influenza esterna di quelle attritive)
        If daval Then
            ' With daval the stratum indices already in m_qc_it decide. The first and last points
            ' in ipa0 to ipa1 that lie in a stratum bound the pile-in-soil span.
            For i As Integer = ipa0 To ipa1
                If (m_qc_it(i) >= 0) Then
                    ipat0 = i
                    Exit For
                End If
            Next
            For i As Integer = ipa1 To ipa0 Step -1
                If (m_qc_it(i) >= 0) Then
                    ipat1 = i
                    Exit For
                End If
            Next
        Else
            ' Without the per-point arrays, only Inizio points are checked, by asking
            ' Geo.IndiceStratoQuota for the stratum at their elevation.
            For i As Integer = ipa0 To ipa1
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    Dim istr As Integer = Geo.IndiceStratoQuota(so, m_qc(i).Coordinata)
                    If istr >= 0 Then
                        ipat0 = i
                        Exit For
                    End If
                End If
            Next
            For i As Integer = ipa1 To ipa0 Step -1
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    Dim istr As Integer = Geo.IndiceStratoQuota(so, m_qc(i).Coordinata)
                    If istr >= 0 Then
                        ipat1 = i
                        Exit For
                    End If
                End If
            Next
        End If
        ' Both soil-contact ends must be found; otherwise the pile is treated as not embedded and
        ' False is returned.
        If ipat0 < 0 OrElse ipat1 < 0 Then Return False
        Return True
    End Function
    Private Function CercaIndiciZonaBase(ByVal pa As IGeoPalo, ByVal qdnds As Double, ByVal qdndi As Double, _
                                         ByRef izib0 As Integer, ByRef izib1 As Integer) As Boolean
        'indici della lista m_qc
        'indice alla prima m_qc zib0
        'indice alla ultima m_qc zib1
        izib0 = -1
        izib1 = -1
        Dim zib0 As Double, zib1 As Double
        ' Recomputes the same elevations CalcolaQuote inserted. izib1 is searched from the end and
        ' must come after izib0.
        QuoteInfluenzaQb(pa, qdnds, qdndi, zib0, zib1)
        For i As Integer = 0 To m_qc.Count - 1
            If m_qc(i).Coordinata = zib0 Then
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    izib0 = i
                    Exit For
                End If
            End If
        Next
        If izib0 < 0 Then Return False
        For i As Integer = m_qc.Count - 1 To izib0 + 1 Step -1
            If m_qc(i).Coordinata = zib1 Then
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    izib1 = i
                    Exit For
                End If
            End If
        Next
        If izib1 < 0 Then Return False
        Return True
    End Function
    Private Function CercaIndiciZonaQaac(ByVal pa As IGeoPalo, ByVal iaac As Integer, ByVal qdnds As Double, ByVal qdndi As Double, _
                                         ByRef izib0 As Integer, ByRef izib1 As Integer) As Boolean
        'indici della lista m_qc
        'indice alla prima m_qc zib0
        'indice alla ultima m_qc zib1
        izib0 = -1
        izib1 = -1
        Dim zib0 As Double, zib1 As Double
        ' Same search for an anchor's influence bounds. Exact matches need the same factors
        ' CalcolaQuote used, which holds when both receive the same opzc.
        QuoteInfluenzaQaac(pa, iaac, qdnds, qdndi, zib0, zib1)
        For i As Integer = 0 To m_qc.Count - 1
            If m_qc(i).Coordinata = zib0 Then
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    izib0 = i
                    Exit For
                End If
            End If
        Next
        If izib0 < 0 Then Return False
        For i As Integer = m_qc.Count - 1 To izib0 + 1 Step -1
            If m_qc(i).Coordinata = zib1 Then
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    izib1 = i
                    Exit For
                End If
            End If
        Next
        If izib1 < 0 Then Return False
        Return True
    End Function
    Private Function CercaIndiciZonaQaacDistQc(ByVal pa As IGeoPalo, ByVal iaac As Integer, ByVal qanddsc As Double, _
                                               ByRef izdqc As Integer) As Boolean
        izdqc = -1
        ' Returns the first Inizio point at the disturbed elevation, and False when no point
        ' matches exactly.
        Dim zdqc As Double = QuotaDisturboQaac(pa, iaac, qanddsc)
        For i As Integer = 0 To m_qc.Count - 1
            Dim qc As MatCoordLim = m_qc(i)
            If qc.Coordinata = zdqc Then
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    izdqc = i
                    Exit For
                End If
            End If
        Next
        If izdqc < 0 Then Return False
        Return True
    End Function
    Private Function CercaIndiciZonaQaatDistQt(ByVal pa As IGeoPalo, ByVal iaat As Integer, ByVal qanddst As Double, _
                                               ByRef izdqc As Integer) As Boolean
        izdqc = -1
        ' Same search for a traction anchor's disturbance elevation.
        Dim zdqt As Double = QuotaDisturboQaat(pa, iaat, qanddst)
        For i As Integer = 0 To m_qc.Count - 1
            Dim qc As MatCoordLim = m_qc(i)
            If qc.Coordinata = zdqt Then
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    izdqc = i
                    Exit For
                End If
            End If
        Next
        If izdqc < 0 Then Return False
        Return True
    End Function
    Private Function CalcolaValori(ByVal pa As IGeoPalo, ByVal so As IGeoSondaggioVerticale, _
                                   ByVal pspt As IList(Of IGeoProvaSPT), _
                                   ByVal pcpt As IList(Of IGeoProvaCPT), _
                                   ByVal opzc As GeoPalo.OpzCalcolo) As Boolean
        'coefficienti moltiplicativi
        m_cgt = 1
        m_cgf = 1
        ' The action factor multiplies and the soil factor divides both coefficients, and with
        ' neither option they stay 1. They are set before the per-point loop because DatiQuotaZ
        ' receives them.
        If opzc.UsaFsAzioni Then
            m_cgt *= opzc.FsAzioni.GammaG1Fav
            m_cgf *= opzc.FsAzioni.GammaG1Fav
        End If
        If opzc.UsaFsTerreno Then
            m_cgt /= opzc.FsTerreno.GammaGt
            m_cgf /= opzc.FsTerreno.GammaGt
        End If
        'attivazione
        If m_qc_sv.Length <> m_qc.Count Then ReDim m_qc_sv(m_qc.Count - 1)
        If m_qc_pn.Length <> m_qc.Count Then ReDim m_qc_pn(m_qc.Count - 1)
        If m_qc_it.Length <> m_qc.Count Then ReDim m_qc_it(m_qc.Count - 1)
        If m_qc_if.Length <> m_qc.Count Then ReDim m_qc_if(m_qc.Count - 1)
        For j As Integer = 0 To m_qc.Count - 1
            Dim qc As MatCoordLim = m_qc(j)
            Dim sv As Double, pn As Double, it As Integer, iot As Integer
            ' Each point's stress, pore pressure, stratum and water-table index come from the
            ' profile. Filling m_qc_it here is what lets the next CercaIndiciPalo call use daval
            ' True.
            so.DatiQuotaZ(qc, m_cgt, m_cgf, sv, pn, it, iot)
            m_qc_sv(j) = sv
            m_qc_pn(j) = pn
            m_qc_it(j) = it
            m_qc_if(j) = iot
        Next
        'cerca indici testa palo e base
        If Not CercaIndiciPalo(pa, so, True, m_ipa0, m_ipa1, m_ipat0, m_ipat1) Then Return False
        'cerca indici della zona di base
        If Not CercaIndiciZonaBase(pa, opzc.QbNDInfluSup, opzc.QbNDInfluInf, m_izib0, m_izib1) Then Return False
        'attivazione
        m_naac = pa.QaacNum
        ' One slot per attritive anchor in pa. With no anchors the arrays become zero-length and
        ' the loop is skipped.
        If m_aac_iz.Length <> m_naac Then ReDim m_aac_iz(m_naac - 1)
        If m_aac_izib0.Length <> m_naac Then ReDim m_aac_izib0(m_naac - 1)
        If m_aac_izib1.Length <> m_naac Then ReDim m_aac_izib1(m_naac - 1)
        If m_aac_izdqc.Length <> m_naac Then ReDim m_aac_izdqc(m_naac - 1)
        If m_aac_di.Length <> m_naac Then ReDim m_aac_di(m_naac - 1)
        If m_aac_de.Length <> m_naac Then ReDim m_aac_de(m_naac - 1)
        If m_aac_ef.Length <> m_naac Then ReDim m_aac_ef(m_naac - 1)
        For i As Integer = 0 To m_naac - 1
            'quota testa
            m_aac_iz(i) = -1
            ' Indices start at -1, and codes start at 0 until the interference pass. The head
            ' index may stay -1 without failing here, but a missing zone or disturbance point
            ' aborts the computation.
            m_aac_izib0(i) = -1
            m_aac_izib1(i) = -1
            m_aac_izdqc(i) = -1
            m_aac_di(i) = pa.QaacDi(i)
            m_aac_de(i) = pa.QaacDe(i)
            m_aac_ef(i) = 0
            Dim z As Double = QuotaZGlobale(pa, pa.QaacZ(i))
            ' The anchor head is the first Inizio point at its exact global elevation.
            For j As Integer = 0 To m_qc.Count - 1
                If m_qc(j).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    If m_qc(j).Coordinata = z Then
                        m_aac_iz(i) = j
                        Exit For
                    End If
                End If
            Next
            'cerca indici della zona di ancoraggio attritivo
            If Not CercaIndiciZonaQaac(pa, i, opzc.QaacNDInfluSup, opzc.QaacNDInfluInf, m_aac_izib0(i), m_aac_izib1(i)) Then Return False
            'cerca indici della zona di ancoraggio attritivo distuebato
            If Not CercaIndiciZonaQaacDistQc(pa, i, opzc.QaacNDDistuQc, m_aac_izdqc(i)) Then Return False
        Next
        'attivazione
        m_naat = pa.QaatNum
        ' Traction anchors are sized and filled the same way. Only a missing disturbance point
        ' aborts the computation.
        If m_aat_iz.Length <> m_naat Then ReDim m_aat_iz(m_naat - 1)
        If m_aat_izdqt.Length <> m_naat Then ReDim m_aat_izdqt(m_naat - 1)
        If m_aat_di.Length <> m_naat Then ReDim m_aat_di(m_naat - 1)
        If m_aat_de.Length <> m_naat Then ReDim m_aat_de(m_naat - 1)
        If m_aat_is.Length <> m_naat Then ReDim m_aat_is(m_naat - 1)
        For i As Integer = 0 To m_naat - 1
            'quota testa
            m_aat_iz(i) = -1
            m_aat_izdqt(i) = -1
            m_aat_di(i) = pa.QaatDi(i)
            m_aat_de(i) = pa.QaatDe(i)
            m_aat_is(i) = 0
            Dim z As Double = QuotaZGlobale(pa, pa.QaatZ(i))
            For j As Integer = 0 To m_qc.Count - 1
                If m_qc(j).Posizione = MatCoordLim.TipoPosizione.Inizio Then
                    If m_qc(j).Coordinata = z Then
                        m_aat_iz(i) = j
                        Exit For
                    End If
                End If
            Next
            'cerca indici della zona di ancoraggio attritivo distuebato
            If Not CercaIndiciZonaQaatDistQt(pa, i, opzc.QaatNDDistuQt, m_aat_izdqt(i)) Then Return False
        Next
        'attivazione
        m_nst = so.NumeroStrati
        ' A profile with no strata fails the whole computation.
        If m_nst <= 0 Then Return False
        If m_st_i0.Length <> m_nst Then ReDim m_st_i0(m_nst - 1)
        If m_st_i1.Length <> m_nst Then ReDim m_st_i1(m_nst - 1)
        For i As Integer = 0 To m_nst - 1
            m_st_i0(i) = -1
            m_st_i1(i) = -1
        Next
        ' Run scan: while istr is negative the scan restarts at the current point, and when the
        ' stratum index changes the run just left is stored as iqcs to i-1. For example, indices
        ' -1, 0, 0, 1 record stratum 0 as 1 to 2 when point 3 arrives.
        Dim istr As Integer = -1
        Dim iqcs As Integer = -1
        For i As Integer = 0 To m_qc.Count - 1
            If istr < 0 Then
                istr = m_qc_it(i)
                iqcs = i
            ElseIf m_qc_it(i) <> istr Then
                m_st_i0(istr) = iqcs
                m_st_i1(istr) = i - 1
                istr = m_qc_it(i)
                iqcs = i
            End If
        Next
        If m_st_id.Length <> m_nst Then ReDim m_st_id(m_nst - 1)
        For i As Integer = 0 To m_nst - 1
            ' Ids are copied in the profile's stratum order, so StIndDaId returns the same index
            ' that m_qc_it uses.
            m_st_id(i) = so.IdStratoInd(i)
        Next
        'attivazione
        m_nfl = so.NumeroFalde
        If m_fl_i0.Length <> m_nfl Then ReDim m_fl_i0(m_nfl - 1)
        If m_fl_i1.Length <> m_nfl Then ReDim m_fl_i1(m_nfl - 1)
        For i As Integer = 0 To m_nfl - 1
            m_fl_i0(i) = -1
            m_fl_i1(i) = -1
        Next
        ' Same run scan over the water-table indices.
        Dim iflc As Integer = -1
        Dim ifllc As Integer = -1
        For i As Integer = 0 To m_qc.Count - 1
            If iflc < 0 Then
                iflc = m_qc_if(i)
                ifllc = i
            ElseIf m_qc_if(i) <> iflc Then
                m_fl_i0(iflc) = ifllc
                m_fl_i1(iflc) = i - 1
                iflc = m_qc_if(i)
                ifllc = i
            End If
        Next
        If m_fl_id.Length <> m_nfl Then ReDim m_fl_id(m_nfl - 1)
        For i As Integer = 0 To m_nfl - 1
            ' Ids are copied in profile order, matching the indices in m_qc_if.
            m_fl_id(i) = so.IdFaldaInd(i)
        Next
        'qe
        m_dpmed = pa.Diametro
        ' The lateral and traction means start equal to the shaft diameter; only the per-point
        ' arrays vary along the pile.
        m_dpqb = pa.QbDiametro
        m_dpqscmed = m_dpmed
        m_dpqstmed = m_dpqscmed
        m_dpplmed = m_dpqscmed
        If m_qc_dptmc.Length <> m_qc.Count Then ReDim m_qc_dptmc(m_qc.Count - 1)
        If m_qc_dptmt.Length <> m_qc.Count Then ReDim m_qc_dptmt(m_qc.Count - 1)
        If m_qc_dpqsc.Length <> m_qc.Count Then ReDim m_qc_dpqsc(m_qc.Count - 1)
        If m_qc_dpqst.Length <> m_qc.Count Then ReDim m_qc_dpqst(m_qc.Count - 1)
        If m_qc_dptr.Length <> m_qc.Count Then ReDim m_qc_dptr(m_qc.Count - 1)
        ' Test tables have one row per test and one column per point. A row that is Nothing or of
        ' the wrong length is reallocated individually.
        If m_qc_nspt.Length <> pspt.Count Then ReDim m_qc_nspt(pspt.Count - 1)
        For i As Integer = 0 To m_qc_nspt.Length - 1
            If m_qc_nspt(i) Is Nothing OrElse m_qc_nspt(i).Length <> m_qc.Count Then
                ReDim m_qc_nspt(i)(m_qc.Count - 1)
            End If
        Next
        If m_qc_qccpt.Length <> pcpt.Count Then ReDim m_qc_qccpt(pcpt.Count - 1)
        For i As Integer = 0 To m_qc_qccpt.Length - 1
            If m_qc_qccpt(i) Is Nothing OrElse m_qc_qccpt(i).Length <> m_qc.Count Then
                ReDim m_qc_qccpt(i)(m_qc.Count - 1)
            End If
        Next
        For j As Integer = 0 To m_qc.Count - 1
            ' Defaults for points off the pile: soil material and zero diameters.
            m_qc_dptmc(j) = Geo.TipoMatAttrito.Terreno
            m_qc_dptmt(j) = Geo.TipoMatAttrito.Terreno
            m_qc_dpqsc(j) = 0
            m_qc_dpqst(j) = 0
            m_qc_dptr(j) = 0
            ' Evaluated only when the head is above the base. A point is on the pile if it lies
            ' strictly between the ends, is the head point with Inizio or Fine, or is the base
            ' point with Inizio or Centro. The other copies at each end stay off the pile.
            If pa.P0.z > pa.P1.z Then
                If (m_qc(j).Coordinata = pa.P0.z AndAlso (m_qc(j).Posizione = MatCoordLim.TipoPosizione.Inizio OrElse m_qc(j).Posizione = MatCoordLim.TipoPosizione.Fine)) OrElse _
                    (m_qc(j).Coordinata = pa.P1.z AndAlso (m_qc(j).Posizione = MatCoordLim.TipoPosizione.Inizio OrElse m_qc(j).Posizione = MatCoordLim.TipoPosizione.Centro)) OrElse _
                    (m_qc(j).Coordinata < pa.P0.z AndAlso m_qc(j).Coordinata > pa.P1.z) Then
                    ' The point becomes a distance along the pile, and the pile supplies the
                    ' material and the three diameters at that distance.
                    Dim dl As MatCoordLim = GeoPalo.DistanzaLungoPalo(pa, m_qc(j))
                    m_qc_dptmc(j) = pa.QsMatAttrito(dl)
                    m_qc_dptmt(j) = m_qc_dptmc(j)
                    m_qc_dpqsc(j) = pa.QscDiametro(dl)
                    m_qc_dpqst(j) = pa.QstDiametro(dl)
                    m_qc_dptr(j) = pa.PlDiametro(dl)
                End If
            End If
            'sondaggi
            'prova spt
            For ip As Integer = 0 To pspt.Count - 1
                ' Every test is sampled at every point's elevation, so each column of the tables
                ' matches a point.
                m_qc_nspt(ip)(j) = Geo.NQuota(pspt(ip), m_qc(j).Coordinata)
            Next
            'prova cpt
            For ip As Integer = 0 To pcpt.Count - 1
                m_qc_qccpt(ip)(j) = Geo.QcQuota(pcpt(ip), m_qc(j).Coordinata)
            Next
        Next
        'ricalcolcolo tratti diametro equivalente
        For j As Integer = 0 To m_naac - 2
            ' Anchor j gets code 1 when the next anchor's head index is at or before j's
            ' disturbance index. For example, disturbance at index 12 and next head at 10 give
            ' code 1.
            If m_aac_iz(j + 1) <= m_aac_izdqc(j) Then
                m_aac_ef(j) = 1
            End If
        Next
        ' The last anchor gets code 2 when the pile base index is at or before its disturbance
        ' index.
        If m_naac > 0 AndAlso m_ipa1 <= m_aac_izdqc(m_naac - 1) Then
            m_aac_ef(m_naac - 1) = 2
        End If
        'laterali positivi
        For j As Integer = 0 To m_naac - 1
            ' Only anchors whose head index is at or before their disturbance index are processed.
            If m_aac_iz(j) <= m_aac_izdqc(j) Then
                ' A zero or inverted disturbed length leaves the diameters untouched.
                If m_qc(m_aac_iz(j)).Coordinata <= m_qc(m_aac_izdqc(j)).Coordinata Then Continue For
                ' Code 0 clears the positive lateral diameter over the whole disturbed zone, head
                ' and disturbance points included.
                If m_aac_ef(j) = 0 Then
                    'interferenza su tutta la lunghezza
                    For i As Integer = m_aac_iz(j) To m_aac_izdqc(j)
                        m_qc_dpqsc(i) = 0
                    Next
                ElseIf m_aac_ef(j) = 1 AndAlso j < m_naac - 1 Then
                    'interferenza solo parziale
                    Dim dz As Double = m_qc(m_aac_iz(j + 1)).Coordinata - m_qc(m_aac_iz(j)).Coordinata
                    'con successivo => quota di inizio successiva maggiore di quello attuale
                    If dz < 0 Then
                        ' With code 1 and the next anchor lower, the diameter is raised to a
                        ' linear blend of the two outer diameters. For example, de 0.6 and 1.0
                        ' with a point halfway give f 0.5 and 0.8; the diameter is only raised,
                        ' never lowered. Code 2 changes nothing in this pass.
                        For i As Integer = m_aac_iz(j) To m_aac_iz(j + 1)
                            Dim f As Double = (m_qc(i).Coordinata - m_qc(m_aac_iz(j)).Coordinata) / (m_qc(m_aac_iz(j + 1)).Coordinata - m_qc(m_aac_iz(j)).Coordinata)
                            Dim de As Double = m_aac_de(j) + f * (m_aac_de(j + 1) - m_aac_de(j))
                            If m_qc_dpqsc(i) < de Then
                                m_qc_dpqsc(i) = de
                                m_qc_dptmc(i) = Geo.TipoMatAttrito.Terreno
                            End If
                        Next
                    End If
                End If
            End If
        Next
        'laterali negativi
        If m_naat > 0 Then
            ' Scanning from the last anchor down to the second, anchor j gets code 1 when the
            ' previous anchor's head index is at or past j's disturbance index.
            For j As Integer = m_naat - 1 To 1 Step -1
                If m_aat_iz(j - 1) >= m_aat_izdqt(j) Then
                    m_aat_is(j) = 1
                End If
            Next
        End If
        For j As Integer = 0 To m_naat - 1
            ' Traction disturbance lies above the anchor, so here the head index must be at or
            ' past the disturbance index.
            If m_aat_iz(j) >= m_aat_izdqt(j) Then
                ' A zero or inverted length leaves the diameters untouched.
                If m_qc(m_aat_iz(j)).Coordinata >= m_qc(m_aat_izdqt(j)).Coordinata Then Continue For
                If m_aat_is(j) = 0 Then
                    ' Code 0 raises the negative lateral diameter to the anchor's outer diameter
                    ' from the disturbance point down to the head, where it is smaller.
                    For i As Integer = m_aat_izdqt(j) To m_aat_iz(j)
                        Dim de As Double = m_aat_de(j)
                        If m_qc_dpqst(i) < de Then
                            m_qc_dpqst(i) = de
                            m_qc_dptmt(i) = Geo.TipoMatAttrito.Terreno
                        End If
                    Next
                ElseIf m_aat_is(j) = 1 AndAlso j > 0 Then
                    'interferenza solo parziale
                    Dim dz As Double = m_qc(m_aat_iz(j - 1)).Coordinata - m_qc(m_aat_iz(j)).Coordinata
                    ' With code 1 and the previous anchor higher, the diameter is blended linearly
                    ' between the two anchors. For example, de 0.5 above and 0.9 below give 0.7 at
                    ' mid-height; values are only raised.
                    If dz > 0 Then
                        For i As Integer = m_aat_iz(j - 1) To m_aat_iz(j)
                            Dim f As Double = (m_qc(i).Coordinata - m_qc(m_aat_iz(j - 1)).Coordinata) / (m_qc(m_aat_iz(j)).Coordinata - m_qc(m_aat_iz(j - 1)).Coordinata)
                            Dim de As Double = m_aat_de(j - 1) + f * (m_aat_de(j) - m_aat_de(j - 1))
                            If m_qc_dpqst(i) < de Then
                                m_qc_dpqst(i) = de
                                m_qc_dptmt(i) = Geo.TipoMatAttrito.Terreno
                            End If
                        Next
                    End If
                End If
            End If
        Next
        'liquefazione
        If m_lq_crr.Length <> m_qc.Count Then ReDim m_lq_crr(m_qc.Count - 1)
        If m_lq_csr.Length <> m_qc.Count Then ReDim m_lq_csr(m_qc.Count - 1)
        If m_lq_fs.Length <> m_qc.Count Then ReDim m_lq_fs(m_qc.Count - 1)
        ' Each point starts as not evaluated: zero ratios and an infinite factor.
        For i As Integer = 0 To m_qc.Count - 1
            m_lq_crr(i) = 0
            m_lq_csr(i) = 0
            m_lq_fs(i) = Double.PositiveInfinity
        Next
        ' Liquefaction is evaluated only with the seismic options; otherwise every point keeps the
        ' infinite factor.
        If opzc.UsaOpzSisma Then
            Select Case opzc.OpzSisma.LiquMetodo
                Case Geo.MCalLiquefazione.TerreniLiquefacibili
                    For j As Integer = 0 To m_qc.Count - 1
                        ' A point qualifies only inside both a stratum and a water table, at a
                        ' depth from Geo.ZApprof between 0 and LiquZmax, in a stratum flagged
                        ' liquefiable.
                        If m_qc_it(j) >= 0 AndAlso m_qc_if(j) >= 0 Then
                            Dim z As Double = Geo.ZApprof(so, m_qc(j).Coordinata)
                            If z < 0 Then Continue For
                            If z > opzc.OpzSisma.LiquZmax Then Continue For
                            Dim s As GeoTerreno = so.StratoInd(m_qc_it(j))
                            If Not s.Liquef Then Continue For
                            m_lq_csr(j) = 0   'da definire
                            m_lq_crr(j) = 0   'da definire
                            m_lq_fs(j) = 0    'da definire
                        End If
                    Next
                Case Geo.MCalLiquefazione.CRRCSRIdrissBoulanger
                    For j As Integer = 0 To m_qc.Count - 1
                        If m_qc_it(j) >= 0 AndAlso m_qc_if(j) >= 0 Then
                            Dim z As Double = Geo.ZApprof(so, m_qc(j).Coordinata)
                            If z < 0 Then Continue For
                            If z > opzc.OpzSisma.LiquZmax Then Continue For
                            Dim s As GeoTerreno = so.StratoInd(m_qc_it(j))
                            If Not s.Liquef Then Continue For
                            Dim sv As Double = m_qc_sv(j)
                            ' Effective stress is computed as in QcTensSigma1v, clipped at zero.
                            Dim s1v As Double = Math.Max(m_qc_sv(j) - m_qc_pn(j), 0)
                            m_lq_csr(j) = Geo.LiqCSRIdrissBoulanger04(opzc.OpzSisma.Amaxs, opzc.OpzSisma.Mw, sv, s1v, z)
                            m_lq_crr(j) = 0 'da definire
                            ' ftrov records whether any source, SPT or CPT, produced a CRR.
                            ' Without one the factor stays 0, which reads as liquefied.
                            Dim ftrov As Boolean = False
                            'uso prove spt per determinare CRR
                            If opzc.OpzSisma.LiquIdriBouCrrdaSpt AndAlso m_qc_nspt.Length > 0 Then
                                ' The SPT-based CRR is the lowest value over all SPT tests at this
                                ' point, using the stratum's fines content.
                                Dim crr As Double = Geo.LiqCRRSptIdrissBoulanger04(m_qc_nspt(0)(j), s1v, s.FC)
                                For k As Integer = 1 To m_qc_nspt.Length - 1
                                    crr = Math.Min(crr, Geo.LiqCRRSptIdrissBoulanger04(m_qc_nspt(k)(j), s1v, s.FC))
                                Next
                                If Not ftrov Then
                                    m_lq_crr(j) = crr
                                    ftrov = True
                                Else
                                    m_lq_crr(j) = Math.Min(crr, m_lq_crr(j))
                                End If
                            End If
                            ' The CPT-based CRR is the lowest over all CPT tests, and when both
                            ' sources run the lower of the two is kept.
                            If opzc.OpzSisma.LiquIdriBouCrrdaCpt AndAlso m_qc_qccpt.Length > 0 Then
                                Dim crr As Double = Geo.LiqCRRCptIdrissBoulanger04(m_qc_qccpt(0)(j), s1v)
                                For k As Integer = 1 To m_qc_qccpt.Length - 1
                                    crr = Math.Min(crr, Geo.LiqCRRCptIdrissBoulanger04(m_qc_qccpt(k)(j), s1v))
                                Next
                                If Not ftrov Then
                                    m_lq_crr(j) = crr
                                    ftrov = True
                                Else
                                    m_lq_crr(j) = Math.Min(crr, m_lq_crr(j))
                                End If
                            End If
                            ' The factor is CRR over CSR, or infinity when CSR is zero or less.
                            ' For example, CRR 0.18 with CSR 0.24 gives 0.75, below 1.
                            m_lq_fs(j) = 0
                            If ftrov Then
                                If m_lq_csr(j) <= 0 Then
                                    m_lq_fs(j) = Double.PositiveInfinity
                                Else
                                    m_lq_fs(j) = m_lq_crr(j) / m_lq_csr(j)
                                End If
                            End If
                        End If
                    Next
            End Select
            ' Each point with a finite factor below 1 gets its pore pressure raised to the
            ' vertical stress, making its effective stress zero, and its SPT and CPT readings set
            ' to 0.
            For j As Integer = 0 To m_qc.Count - 1
                If Double.IsPositiveInfinity(m_lq_fs(j)) Then Continue For
                If m_lq_fs(j) >= 1 Then Continue For
                If m_qc_pn(j) < m_qc_sv(j) Then m_qc_pn(j) = m_qc_sv(j)
                For k As Integer = 0 To m_qc_nspt.Length - 1
                    m_qc_nspt(k)(j) = 0
                Next
                For k As Integer = 0 To m_qc_qccpt.Length - 1
                    m_qc_qccpt(k)(j) = 0
                Next
            Next
        End If
        Return True
    End Function
    ''' <summary>
    ''' clone
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CloneI() As Object Implements System.ICloneable.Clone
        ' The interface version returns the same deep copy as Clone.
        Return Me.Clone()
    End Function
    ''' <summary>
    ''' clone
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As GeoDatiPaloValori
        ' Delegates to the copy constructor, so arrays and test rows are newly allocated.
        Return New GeoDatiPaloValori(Me)
    End Function
    ''' <summary>
    ''' uguaglianza
    ''' </summary>
    ''' <param name="obj">oggetto confrontato</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Compares every field, array lengths and elements included, and returns False at the
        ' first difference; any object of another type is not equal.
        If obj Is Nothing Then Return False
        If Not TypeOf obj Is GeoDatiPaloValori Then Return False
        Dim o As GeoDatiPaloValori = DirectCast(obj, GeoDatiPaloValori)
        If m_cgt <> o.m_cgt Then Return False
        If m_cgf <> o.m_cgf Then Return False
        ' Points are compared position by position with MatCoordLim's <> operator, so the same
        ' points in a different order count as unequal.
        If m_qc.Count <> o.m_qc.Count Then Return False
        For i As Integer = 0 To m_qc.Count - 1
            If m_qc(i) <> o.m_qc(i) Then Return False
        Next
        If m_dpmed <> o.m_dpmed Then Return False
        If m_dpqb <> o.m_dpqb Then Return False
        If m_dpqscmed <> o.m_dpqscmed Then Return False
        If m_dpqstmed <> o.m_dpqstmed Then Return False
        If m_dpplmed <> o.m_dpplmed Then Return False
        If m_qc_dptmc.Length <> o.m_qc_dptmc.Length Then Return False
        For j As Integer = 0 To m_qc_dptmc.Length - 1
            If m_qc_dptmc(j) <> o.m_qc_dptmc(j) Then Return False
        Next
        If m_qc_dptmc.Length <> o.m_qc_dptmc.Length Then Return False
        For j As Integer = 0 To m_qc_dptmc.Length - 1
            If m_qc_dptmc(j) <> o.m_qc_dptmc(j) Then Return False
        Next
        If m_qc_dptmt.Length <> o.m_qc_dptmt.Length Then Return False
        For j As Integer = 0 To m_qc_dptmt.Length - 1
            If m_qc_dptmt(j) <> o.m_qc_dptmt(j) Then Return False
        Next
        If m_qc_dpqsc.Length <> o.m_qc_dpqsc.Length Then Return False
        For j As Integer = 0 To m_qc_dpqsc.Length - 1
            If m_qc_dpqsc(j) <> o.m_qc_dpqsc(j) Then Return False
        Next
        If m_qc_dpqst.Length <> o.m_qc_dpqst.Length Then Return False
        For j As Integer = 0 To m_qc_dpqst.Length - 1
            If m_qc_dpqst(j) <> o.m_qc_dpqst(j) Then Return False
        Next
        If m_qc_dptr.Length <> o.m_qc_dptr.Length Then Return False
        For j As Integer = 0 To m_qc_dptr.Length - 1
            If m_qc_dptr(j) <> o.m_qc_dptr(j) Then Return False
        Next
        If m_qc_sv.Length <> o.m_qc_sv.Length Then Return False
        For j As Integer = 0 To m_qc_sv.Length - 1
            If m_qc_sv(j) <> o.m_qc_sv(j) Then Return False
        Next
        If m_qc_pn.Length <> o.m_qc_pn.Length Then Return False
        For j As Integer = 0 To m_qc_pn.Length - 1
            If m_qc_pn(j) <> o.m_qc_pn(j) Then Return False
        Next
        If m_qc_it.Length <> o.m_qc_it.Length Then Return False
        For j As Integer = 0 To m_qc_it.Length - 1
            If m_qc_it(j) <> o.m_qc_it(j) Then Return False
        Next
        If m_qc_if.Length <> o.m_qc_if.Length Then Return False
        For j As Integer = 0 To m_qc_if.Length - 1
            If m_qc_if(j) <> o.m_qc_if(j) Then Return False
        Next
        If m_qc_nspt.Length <> o.m_qc_nspt.Length Then Return False
        For j1 As Integer = 0 To m_qc_nspt.Length - 1
            If m_qc_nspt(j1).Length <> o.m_qc_nspt(j1).Length Then Return False
            For j2 As Integer = 0 To m_qc_nspt(j1).Length - 1
                If m_qc_nspt(j1)(j2) <> o.m_qc_nspt(j1)(j2) Then Return False
            Next
        Next
        If m_qc_qccpt.Length <> o.m_qc_qccpt.Length Then Return False
        For j1 As Integer = 0 To m_qc_qccpt.Length - 1
            If m_qc_qccpt(j1).Length <> o.m_qc_qccpt(j1).Length Then Return False
            For j2 As Integer = 0 To m_qc_qccpt(j1).Length - 1
                If m_qc_qccpt(j1)(j2) <> o.m_qc_qccpt(j1)(j2) Then Return False
            Next
        Next
        If m_lq_crr.Length <> o.m_lq_crr.Length Then Return False
        For j As Integer = 0 To m_lq_crr.Length - 1
            If m_lq_crr(j) <> o.m_lq_crr(j) Then Return False
        Next
        If m_lq_csr.Length <> o.m_lq_csr.Length Then Return False
        For j As Integer = 0 To m_lq_csr.Length - 1
            If m_lq_csr(j) <> o.m_lq_csr(j) Then Return False
        Next
        If m_lq_fs.Length <> o.m_lq_fs.Length Then Return False
        For j As Integer = 0 To m_lq_fs.Length - 1
            If m_lq_fs(j) <> o.m_lq_fs(j) Then Return False
        Next
        If m_ipa0 <> o.m_ipa0 Then Return False
        If m_ipa1 <> o.m_ipa1 Then Return False
        If m_ipat0 <> o.m_ipat0 Then Return False
        If m_ipat1 <> o.m_ipat1 Then Return False
        If m_izib0 <> o.m_izib0 Then Return False
        If m_izib1 <> o.m_izib1 Then Return False
        If m_naac <> o.m_naac Then Return False
        If m_aac_iz.Length <> o.m_aac_iz.Length Then Return False
        For j As Integer = 0 To m_aac_iz.Length - 1
            If m_aac_iz(j) <> o.m_aac_iz(j) Then Return False
        Next
        If m_aac_izib0.Length <> o.m_aac_izib0.Length Then Return False
        For j As Integer = 0 To m_aac_izib0.Length - 1
            If m_aac_izib0(j) <> o.m_aac_izib0(j) Then Return False
        Next
        If m_aac_izib1.Length <> o.m_aac_izib1.Length Then Return False
        For j As Integer = 0 To m_aac_izib1.Length - 1
            If m_aac_izib1(j) <> o.m_aac_izib1(j) Then Return False
        Next
        If m_aac_izdqc.Length <> o.m_aac_izdqc.Length Then Return False
        For j As Integer = 0 To m_aac_izdqc.Length - 1
            If m_aac_izdqc(j) <> o.m_aac_izdqc(j) Then Return False
        Next
        If m_aac_di.Length <> o.m_aac_di.Length Then Return False
        For j As Integer = 0 To m_aac_di.Length - 1
            If m_aac_di(j) <> o.m_aac_di(j) Then Return False
        Next
        If m_aac_de.Length <> o.m_aac_de.Length Then Return False
        For j As Integer = 0 To m_aac_de.Length - 1
            If m_aac_de(j) <> o.m_aac_de(j) Then Return False
        Next
        If m_aac_ef.Length <> o.m_aac_ef.Length Then Return False
        For j As Integer = 0 To m_aac_ef.Length - 1
            If m_aac_ef(j) <> o.m_aac_ef(j) Then Return False
        Next
        If m_naat <> o.m_naat Then Return False
        If m_aat_iz.Length <> o.m_aat_iz.Length Then Return False
        For j As Integer = 0 To m_aat_iz.Length - 1
            If m_aat_iz(j) <> o.m_aat_iz(j) Then Return False
        Next
        If m_aat_izdqt.Length <> o.m_aat_izdqt.Length Then Return False
        For j As Integer = 0 To m_aat_izdqt.Length - 1
            If m_aat_izdqt(j) <> o.m_aat_izdqt(j) Then Return False
        Next
        If m_aat_di.Length <> o.m_aat_di.Length Then Return False
        For j As Integer = 0 To m_aat_di.Length - 1
            If m_aat_di(j) <> o.m_aat_di(j) Then Return False
        Next
        If m_aat_de.Length <> o.m_aat_de.Length Then Return False
        For j As Integer = 0 To m_aat_de.Length - 1
            If m_aat_de(j) <> o.m_aat_de(j) Then Return False
        Next
        If m_aat_is.Length <> o.m_aat_is.Length Then Return False
        For j As Integer = 0 To m_aat_is.Length - 1
            If m_aat_is(j) <> o.m_aat_is(j) Then Return False
        Next
        If m_nst <> o.m_nst Then Return False
        If m_st_id.Length <> o.m_st_id.Length Then Return False
        For j As Integer = 0 To m_st_id.Length - 1
            If m_st_id(j) <> o.m_st_id(j) Then Return False
        Next
        If m_st_i0.Length <> o.m_st_i0.Length Then Return False
        For j As Integer = 0 To m_st_i0.Length - 1
            If m_st_i0(j) <> o.m_st_i0(j) Then Return False
        Next
        If m_st_i1.Length <> o.m_st_i1.Length Then Return False
        For j As Integer = 0 To m_st_i1.Length - 1
            If m_st_i1(j) <> o.m_st_i1(j) Then Return False
        Next
        If m_nfl <> o.m_nfl Then Return False
        If m_fl_id.Length <> o.m_fl_id.Length Then Return False
        For j As Integer = 0 To m_fl_id.Length - 1
            If m_fl_id(j) <> o.m_fl_id(j) Then Return False
        Next
        If m_fl_i0.Length <> o.m_fl_i0.Length Then Return False
        For j As Integer = 0 To m_fl_i0.Length - 1
            If m_fl_i0(j) <> o.m_fl_i0(j) Then Return False
        Next
        If m_fl_i1.Length <> o.m_fl_i1.Length Then Return False
        For j As Integer = 0 To m_fl_i1.Length - 1
            If m_fl_i1(j) <> o.m_fl_i1(j) Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Test di uguaglianza
    ''' </summary>
    ''' <param name="a">Primo operatore</param>
    ''' <param name="b">Secondo operatore</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator =(ByVal a As GeoDatiPaloValori, ByVal b As GeoDatiPaloValori) As Boolean
        ' Two Nothing operands are equal, and Nothing is never equal to an instance; otherwise
        ' Equals decides.
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator
    ''' <summary>
    ''' Test di non uguaglianza
    ''' </summary>
    ''' <param name="a">Primo operatore</param>
    ''' <param name="b">Secondo operatore</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator <>(ByVal a As GeoDatiPaloValori, ByVal b As GeoDatiPaloValori) As Boolean
        ' Defined through =, so the Nothing rules apply here too.
        Return Not (a = b)
    End Operator
    ''' <summary>
    ''' converte in xml
    ''' </summary>
    ''' <param name="wrt">xml writer</param>
    ''' <param name="ns_uri">namespace</param>
    ''' <remarks></remarks>
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        wrt.WriteStartElement("GeoDatiPaloValori", ns_uri)
        ' The version is always written as 5.0. ConvertiDaXml accepts 1.0 to 5.0 and reads the
        ' child arrays in exactly the order written below.
        wrt.WriteAttributeString("versione", ns_uri, "5.0")
        wrt.WriteAttributeString("cgt", ns_uri, XmlConvert.ToString(m_cgt))
        wrt.WriteAttributeString("cgf", ns_uri, XmlConvert.ToString(m_cgf))
        wrt.WriteAttributeString("dpmed", ns_uri, XmlConvert.ToString(m_dpmed))
        wrt.WriteAttributeString("dpqb", ns_uri, XmlConvert.ToString(m_dpqb))
        wrt.WriteAttributeString("dpqscmed", ns_uri, XmlConvert.ToString(m_dpqscmed))
        wrt.WriteAttributeString("dpqstmed", ns_uri, XmlConvert.ToString(m_dpqstmed))
        wrt.WriteAttributeString("dpplmed", ns_uri, XmlConvert.ToString(m_dpplmed))
        wrt.WriteAttributeString("ipa0", ns_uri, XmlConvert.ToString(m_ipa0))
        wrt.WriteAttributeString("ipa1", ns_uri, XmlConvert.ToString(m_ipa1))
        wrt.WriteAttributeString("ipat0", ns_uri, XmlConvert.ToString(m_ipat0))
        wrt.WriteAttributeString("ipat1", ns_uri, XmlConvert.ToString(m_ipat1))
        wrt.WriteAttributeString("izib0", ns_uri, XmlConvert.ToString(m_izib0))
        wrt.WriteAttributeString("izib1", ns_uri, XmlConvert.ToString(m_izib1))
        wrt.WriteAttributeString("naac", ns_uri, XmlConvert.ToString(m_naac))
        wrt.WriteAttributeString("naat", ns_uri, XmlConvert.ToString(m_naat))
        wrt.WriteAttributeString("nst", ns_uri, XmlConvert.ToString(m_nst))
        wrt.WriteAttributeString("nfl", ns_uri, XmlConvert.ToString(m_nfl))
        ' The test row counts are stored as attributes because the reader needs them to know how
        ' many rows to read.
        wrt.WriteAttributeString("nspt", ns_uri, XmlConvert.ToString(m_qc_nspt.Length))
        wrt.WriteAttributeString("ncpt", ns_uri, XmlConvert.ToString(m_qc_qccpt.Length))
        ' Points first, then the per-point arrays. The material arrays go through the integer
        ' writer and are cast back to TipoMatAttrito when read.
        XmlConv.XmlTCollectionSalva(Of MatCoordLim)(wrt, ns_uri, m_qc)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_qc_dptmc)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_qc_dptmt)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_qc_dpqsc)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_qc_dpqst)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_qc_dptr)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_qc_sv)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_qc_pn)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_qc_it)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_qc_if)
        ' One array element per test row, CPT rows after SPT rows.
        For j1 As Integer = 0 To m_qc_nspt.Length - 1
            XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_qc_nspt(j1))
        Next
        For j1 As Integer = 0 To m_qc_qccpt.Length - 1
            XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_qc_qccpt(j1))
        Next
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_lq_crr)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_lq_csr)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_lq_fs)
        ' Anchor, stratum and water-table arrays follow in the order ConvertiDaXml expects for
        ' version 4 and above.
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_aac_iz)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_aac_izib0)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_aac_izib1)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_aac_izdqc)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_aac_di)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_aac_de)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_aac_ef)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_aat_iz)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_aat_izdqt)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_aat_di)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_aat_de)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_aat_is)
        XmlConv.XmlArrayStringSalva(wrt, ns_uri, m_st_id)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_st_i0)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_st_i1)
        XmlConv.XmlArrayStringSalva(wrt, ns_uri, m_fl_id)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_fl_i0)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, m_fl_i1)
        wrt.WriteEndElement()
    End Sub
    ''' <summary>
    ''' converte da xml
    ''' </summary>
    ''' <param name="rdr">xml reader posizionato sul nodo da convertire</param>
    ''' <param name="ns_uri">namespace</param>
    ''' <remarks></remarks>
    Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        'generazione errore
        If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoDatiPaloValori" Then Throw New ErrXmlConvNomeElementoException("GeoDatiPaloValori", rdr.LocalName)
        'lettura attributi
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoDatiPaloValori", "versione")
        ' Only the exact strings 1.0 to 5.0 are accepted, before the value is parsed as a number
        ' for the version comparisons below.
        If rdr.Value <> "1.0" AndAlso rdr.Value <> "2.0" AndAlso rdr.Value <> "3.0" AndAlso rdr.Value <> "4.0" AndAlso rdr.Value <> "5.0" Then
            Throw New ErrXmlConvVersioneException("GeoDatiPaloValori", rdr.Value)
        End If
        Dim versione As Double = XmlConvert.ToDouble(rdr.Value)
        Dim nspt As Integer = 0
        Dim ncpt As Integer = 0
        ' m_nfl and m_dpmed are reset so a missing attribute leaves them at 0. Other fields keep
        ' their previous values when their attribute is absent.
        m_nfl = 0
        m_dpmed = 0
        Do While (rdr.MoveToNextAttribute)
            Select Case rdr.LocalName
                Case "cgt"
                    m_cgt = XmlConvert.ToDouble(rdr.Value)
                Case "cgf"
                    m_cgf = XmlConvert.ToDouble(rdr.Value)
                Case "dpmed"
                    m_dpmed = XmlConvert.ToDouble(rdr.Value)
                Case "dpqb"
                    m_dpqb = XmlConvert.ToDouble(rdr.Value)
                ' Legacy single mean diameter. Before version 2 it also sets the traction mean,
                ' and before version 4 it sets both lateral means.
                Case "dpqsmed"
                    Dim dpqbm As Double = XmlConvert.ToDouble(rdr.Value)
                    If versione < 2 Then m_dpplmed = dpqbm
                    If versione < 4 Then
                        m_dpqscmed = dpqbm
                        m_dpqstmed = dpqbm
                    End If
                Case "dpqscmed"
                    m_dpqscmed = XmlConvert.ToDouble(rdr.Value)
                Case "dpqstmed"
                    m_dpqstmed = XmlConvert.ToDouble(rdr.Value)
                Case "dpplmed"
                    m_dpplmed = XmlConvert.ToDouble(rdr.Value)
                Case "ipa0"
                    m_ipa0 = XmlConvert.ToInt32(rdr.Value)
                Case "ipa1"
                    m_ipa1 = XmlConvert.ToInt32(rdr.Value)
                Case "ipat0"
                    m_ipat0 = XmlConvert.ToInt32(rdr.Value)
                Case "ipat1"
                    m_ipat1 = XmlConvert.ToInt32(rdr.Value)
                Case "izib0"
                    m_izib0 = XmlConvert.ToInt32(rdr.Value)
                Case "izib1"
                    m_izib1 = XmlConvert.ToInt32(rdr.Value)
                Case "naac"
                    m_naac = XmlConvert.ToInt32(rdr.Value)
                Case "naat"
                    m_naat = XmlConvert.ToInt32(rdr.Value)
                Case "nst"
                    m_nst = XmlConvert.ToInt32(rdr.Value)
                Case "nfl"
                    m_nfl = XmlConvert.ToInt32(rdr.Value)
                Case "nspt"
                    nspt = XmlConvert.ToInt32(rdr.Value)
                Case "ncpt"
                    ncpt = XmlConvert.ToInt32(rdr.Value)
            End Select
        Loop
        ' The reader returns to the element, records its depth and steps inside. An empty element
        ' returns right away with only the attributes applied.
        rdr.MoveToElement()
        Dim dp0 As Integer = rdr.Depth
        rdr.Read()
        If rdr.Depth <= dp0 Then Return
        ' Each of these loops skips non-element nodes and returns as soon as the reader leaves the
        ' element. A short element therefore leaves the later fields as they were.
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= dp0 Then Return
        Loop
        ' The point list is cleared and refilled from the first child.
        m_qc.Clear()
        XmlConv.XmlTCollectionLeggi(Of MatCoordLim)(rdr, ns_uri, m_qc)
        ' From version 4 the two material arrays and the two lateral diameter arrays are stored
        ' separately.
        If versione >= 4 Then
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            Dim iq() As Integer = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
            ReDim m_qc_dptmc(iq.Length - 1)
            For j As Integer = 0 To iq.Length - 1
                m_qc_dptmc(j) = CType(iq(j), Geo.TipoMatAttrito)
            Next
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            iq = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
            ReDim m_qc_dptmt(iq.Length - 1)
            For j As Integer = 0 To iq.Length - 1
                m_qc_dptmt(j) = CType(iq(j), Geo.TipoMatAttrito)
            Next
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_qc_dpqsc = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_qc_dpqst = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
        Else
            ' Older files hold one lateral diameter array. It is copied into both lateral arrays,
            ' and both materials default to Terreno.
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_qc_dpqsc = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
            m_qc_dpqst = DirectCast(m_qc_dpqsc.Clone, Double())
            ReDim m_qc_dptmc(m_qc_dpqsc.Length - 1)
            For j As Integer = 0 To m_qc_dptmc.Length - 1
                m_qc_dptmc(j) = Geo.TipoMatAttrito.Terreno
            Next
            ReDim m_qc_dptmt(m_qc_dpqsc.Length - 1)
            For j As Integer = 0 To m_qc_dptmt.Length - 1
                m_qc_dptmt(j) = Geo.TipoMatAttrito.Terreno
            Next
        End If
        ' Before version 2 the traction diameters are not stored and are copied from the positive
        ' lateral array.
        If versione >= 2 Then
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_qc_dptr = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
        Else
            m_qc_dptr = DirectCast(m_qc_dpqsc.Clone, Double())
        End If
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= dp0 Then Return
        Loop
        m_qc_sv = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= dp0 Then Return
        Loop
        m_qc_pn = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= dp0 Then Return
        Loop
        m_qc_it = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= dp0 Then Return
        Loop
        m_qc_if = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
        ' The row count comes from the nspt attribute; with none it is 0 and no SPT rows are read.
        ReDim m_qc_nspt(nspt - 1)
        For j1 As Integer = 0 To nspt - 1
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            ' Before version 5 the SPT values were stored as integers and are widened to Double
            ' here.
            If versione < 5 Then
                Dim vt() As Integer = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
                Dim vr() As Double
                ReDim vr(vt.Length - 1)
                m_qc_nspt(j1) = vr
                For j2 As Integer = 0 To vt.Length - 1
                    m_qc_nspt(j1)(j2) = vt(j2)
                Next
            Else
                m_qc_nspt(j1) = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
            End If
        Next
        ReDim m_qc_qccpt(ncpt - 1)
        For j1 As Integer = 0 To ncpt - 1
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_qc_qccpt(j1) = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
        Next
        ' Liquefaction and anchor arrays exist only from version 4.
        If versione >= 4 Then
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_lq_crr = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_lq_csr = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_lq_fs = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aac_iz = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aac_izib0 = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aac_izib1 = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aac_izdqc = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aac_di = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aac_de = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aac_ef = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aat_iz = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aat_izdqt = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aat_di = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aat_de = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_aat_is = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
        Else
            ' Older files get zero-filled arrays sized from the point list and from the naac and
            ' naat attributes.
            ReDim m_lq_crr(m_qc.Count - 1)
            ReDim m_lq_csr(m_qc.Count - 1)
            ReDim m_lq_fs(m_qc.Count - 1)
            ReDim m_aac_iz(m_naac - 1)
            ReDim m_aac_izib0(m_naac - 1)
            ReDim m_aac_izib1(m_naac - 1)
            ReDim m_aac_izdqc(m_naac - 1)
            ReDim m_aac_di(m_naac - 1)
            ReDim m_aac_de(m_naac - 1)
            ReDim m_aac_ef(m_naac - 1)
            ReDim m_aat_iz(m_naat - 1)
            ReDim m_aat_izdqt(m_naat - 1)
            ReDim m_aat_di(m_naat - 1)
            ReDim m_aat_de(m_naat - 1)
            ReDim m_aat_is(m_naat - 1)
        End If
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= dp0 Then Return
        Loop
        m_st_id = XmlConv.XmlArrayStringLeggi(rdr, ns_uri)
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= dp0 Then Return
        Loop
        m_st_i0 = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= dp0 Then Return
        Loop
        m_st_i1 = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
        'm_nfl=0 se file caricato precedentemente alla versione 3xx
        If versione >= 3 Then
            ' Water-table arrays exist only from version 3. Older files get arrays sized from
            ' m_nfl, which is 0 unless an nfl attribute was present.
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_fl_id = XmlConv.XmlArrayStringLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_fl_i0 = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_fl_i1 = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
        Else
            ReDim m_fl_id(m_nfl - 1)
            ReDim m_fl_i0(m_nfl - 1)
            ReDim m_fl_i1(m_nfl - 1)
        End If
        ' Moves the reader out of the element, using the depth recorded at the start.
        XmlConv.XmlEsciDaElemento(rdr, dp0)
    End Sub
    ''' <summary>
    ''' restituisce il nome dell'elemento xml associato alla classe
    ''' </summary>
    ''' <param name="ns_prefix">prefisso namespace</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        ' An empty or Nothing prefix gives the bare element name; otherwise the name is
        ' prefix:GeoDatiPaloValori.
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoDatiPaloValori"
        Else
            Return ns_prefix & ":" & "GeoDatiPaloValori"
        End If
    End Function
End Class

Option Explicit On
Option Strict On

Imports System.Xml
Imports MideVan.Sda
Imports MideVan.XmlConv
Imports IS_MideVanExtra

''' <summary>
''' Classe per la definizione della geometria e dei principali dati calcolati dei sondaggi meccanici verticali.
''' </summary>
<Serializable()> _
Public Class GeoDatiSondaggio
    Implements ICloneable, IXmlConvertibile

    ''' <summary>
    ''' molteplicita' delle quote
    ''' </summary>
    ''' <remarks></remarks>
    Private m_qc As List(Of MatCoordLim)
    ''' <summary>
    ''' sigma v alle quote
    ''' </summary>
    ''' <remarks></remarks>
    Private m_qc_sv() As Double = {}
    ''' <summary>
    ''' pressione neutra alle quote
    ''' </summary>
    ''' <remarks></remarks>
    Private m_qc_pn() As Double = {}
    ''' <summary>
    ''' indice dello strato alle quote
    ''' </summary>
    ''' <remarks></remarks>
    Private m_qc_it() As Integer = {}
    ''' <summary>
    ''' indice della falda alle quote
    ''' </summary>
    ''' <remarks></remarks>
    Private m_qc_if() As Integer = {}
    ''' <summary>
    ''' numero degli strati
    ''' </summary>
    ''' <remarks></remarks>
    Private m_nst As Integer
    ''' <summary>
    ''' id degli strati
    ''' </summary>
    ''' <remarks></remarks>
    Private m_st_id() As String = {}
    ''' <summary>
    ''' indice minimo delle quote degli strati
    ''' </summary>
    ''' <remarks></remarks>
    Private m_st_i0() As Integer = {}
    ''' <summary>
    ''' indice massimo delle quote degli strati
    ''' </summary>
    ''' <remarks></remarks>
    Private m_st_i1() As Integer = {}
    ''' <summary>
    ''' numero delle falde
    ''' </summary>
    ''' <remarks></remarks>
    Private m_nfl As Integer
    ''' <summary>
    ''' id delle falde
    ''' </summary>
    ''' <remarks></remarks>
    Private m_fl_id() As String = {}
    ''' <summary>
    ''' indice minimo delle quote delle falde
    ''' </summary>
    ''' <remarks></remarks>
    Private m_fl_i0() As Integer = {}
    ''' <summary>
    ''' indice massimo delle quote delle falde
    ''' </summary>
    ''' <remarks></remarks>
    Private m_fl_i1() As Integer = {}

    ''' <summary>
    ''' crea un GeoDatiSondaggio vuoto
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' After a successful Calcola, m_qc_sv, m_qc_pn, m_qc_it and m_qc_if are parallel to
        ' m_qc: index i in each refers to the same level. The other arrays start empty through
        ' their initializers.
        m_qc = New List(Of MatCoordLim)
        m_nst = 0
        m_nfl = 0
    End Sub

    ''' <summary>
    ''' restituisce il numero di quote
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcNumero() As Integer
        Get
            Return m_qc.Count
        End Get
    End Property

    ''' <summary>
    ''' restituisce la i-esima quota
    ''' </summary>
    ''' <value>indice della quota</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property QcZ(ByVal i As Integer) As MatCoordLim
        Get
            Return m_qc.Item(i)
        End Get
    End Property

    ''' <summary>
    ''' restituisce la sigma v alla i-esima quota
    ''' </summary>
    ''' <value>indice della quota</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcTensSigmav(ByVal i As Integer) As Double
        Get
            Return m_qc_sv(i)
        End Get
    End Property

    ''' <summary>
    ''' restituisce la sigma neutra alla i-esima quota
    ''' </summary>
    ''' <value>indice della quota</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcTensPressNeut(ByVal i As Integer) As Double
        Get
            Return m_qc_pn(i)
        End Get
    End Property

    ''' <summary>
    ''' restituisce l'indice dello strato alla i-esima quota
    ''' </summary>
    ''' <value>indice della quota</value>
    ''' <returns>index dello strato; -1 se non definito</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcStratoInd(ByVal i As Integer) As Integer
        Get
            Return m_qc_it(i)
        End Get
    End Property

    ''' <summary>
    ''' restituisce l'indice della falda alla i-esima quota
    ''' </summary>
    ''' <value>indice della quota</value>
    ''' <returns>index dello strato; -1 se non definito</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property QcFaldaInd(ByVal i As Integer) As Integer
        Get
            Return m_qc_if(i)
        End Get
    End Property

    ''' <summary>
    ''' restituisce il numero degli strati
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StNumero() As Integer
        Get
            Return m_nst
        End Get
    End Property

    ''' <summary>
    ''' restituisce l'id dello strato
    ''' </summary>
    ''' <value>indice dello strato</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StId(ByVal i As Integer) As String
        Get
            Return m_st_id(i)
        End Get
    End Property

    ''' <summary>
    ''' restituisce l'indice della prima quota dello strato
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
    ''' restituisce l'indice dell'ultima quota dello strato
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StQc1(ByVal i As Integer) As Integer
        Get
            Return m_st_i1(i)
        End Get
    End Property

    ''' <summary>
    ''' restituisce il numero delle falde
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FalNumero() As Integer
        Get
            Return m_nfl
        End Get
    End Property

    ''' <summary>
    ''' restituisce l'id della falda
    ''' </summary>
    ''' <value>indice della falda</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FalId(ByVal i As Integer) As String
        Get
            Return m_fl_id(i)
        End Get
    End Property

    ''' <summary>
    ''' restituisce l'indice della prima quota della falda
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
    ''' restituisce l'indice dell'ultima quota della falda
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FalQc1(ByVal i As Integer) As Integer
        Get
            Return m_fl_i1(i)
        End Get
    End Property

    ''' <summary>
    ''' cerca i due indici delle quote che iniziano e finiscono in un intervallo nel quale
    ''' la terna di strati e falde costante.
    ''' </summary>
    ''' <param name="z0"></param>
    ''' <param name="z1"></param>
    ''' <param name="iqc0"></param>
    ''' <param name="iqc1"></param>
    ''' <returns>True se l'intervallo z0 - z1 ha terna costante di strati e falde; False altrimenti</returns>
    ''' <remarks></remarks>
    Public Function CercaIndiciQuote(ByVal z0 As Double, ByVal z1 As Double, ByRef iqc0 As Integer, ByRef iqc1 As Integer) As Boolean
        iqc0 = -1
        iqc1 = -1
        Dim i As Integer
        For i = 0 To m_qc.Count - 1
            ' Coordinates are compared with exact Double equality and only Indipendente
            ' entries match, so z0 and z1 must be the stored values themselves, not recomputed
            ' ones.
            If m_qc(i).Coordinata = z0 Then
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Indipendente Then
                    iqc0 = i
                    Exit For
                End If
            End If
        Next
        If iqc0 < 0 Then Return False

        ' The scan for z1 runs backwards and stops above iqc0, so on True iqc1 is always
        ' greater than iqc0. If z0 and z1 are equal, it finds only a later Indipendente entry
        ' at the same z.
        For i = m_qc.Count - 1 To iqc0 + 1 Step -1
            If m_qc(i).Coordinata = z1 Then
                If m_qc(i).Posizione = MatCoordLim.TipoPosizione.Indipendente Then
                    iqc1 = i
                    Exit For
                End If
            End If
        Next
        If iqc1 < 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' restituisce il valore effettivo della sigma'1v alla quota di indice i 
    ''' </summary>
    ''' <param name="i">indice della quota</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function QcTensSigma1v(ByVal i As Integer) As Double
        ' Effective stress is clamped at zero. With sv = 120 and pn = 40 it gives 80. With sv
        ' = 50 and pn = 70 it gives 0, not -20.
        Return Math.Max(m_qc_sv(i) - m_qc_pn(i), 0)
    End Function

    ''' <summary>
    ''' calcola valore e indice della minima e massima sigma'v
    ''' nell'intervallo fra gli indici iqc0 e iqc1
    ''' </summary>
    ''' <param name="iqc0">indice della quota inferiore dell'intervallo</param>
    ''' <param name="iqc1">indice della quota superiore dell'intervallo</param>
    ''' <param name="sv_min">valore della tensione minima</param>
    ''' <param name="sv_max">valore della tensione massima</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxSigmav(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef sv_min As Double, ByRef sv_max As Double)
        Dim iqc_sv_min, iqc_sv_max As Integer
        Call QcMinMaxSigmav(iqc0, iqc1, sv_min, sv_max, iqc_sv_min, iqc_sv_max)
    End Sub
    ''' <summary>
    ''' calcola valore e indice della minima e massima sigma'v
    ''' nell'intervallo fra gli indici iqc0 e iqc1
    ''' </summary>
    ''' <param name="iqc0">indice della quota inferiore dell'intervallo</param>
    ''' <param name="iqc1">indice della quota superiore dell'intervallo</param>
    ''' <param name="sv_min">valore della tensione minima</param>
    ''' <param name="sv_max">valore della tensione massima</param>
    ''' <param name="iqc_sv_min">indice della quota della tensione minima</param>
    ''' <param name="iqc_sv_max">indice della quota della tensione massima</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxSigmav(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef sv_min As Double, ByRef sv_max As Double, ByRef iqc_sv_min As Integer, ByRef iqc_sv_max As Integer)
        sv_min = 0 : sv_max = 0
        iqc_sv_min = -1 : iqc_sv_max = -1
        ' If either bound is negative, the results stay at 0 with indices -1. If iqc1 is below
        ' iqc0, only the value at iqc0 is returned. An iqc1 at or past the array length
        ' throws.
        If iqc0 >= 0 Then
            If iqc1 < 0 Then Exit Sub
            Dim i As Integer
            sv_min = m_qc_sv(iqc0) : sv_max = m_qc_sv(iqc0)
            iqc_sv_min = iqc0 : iqc_sv_max = iqc0
            For i = iqc0 + 1 To iqc1
                ' Strict comparisons keep the first index on ties.
                If sv_min > m_qc_sv(i) Then sv_min = m_qc_sv(i) : iqc_sv_min = i
                If sv_max < m_qc_sv(i) Then sv_max = m_qc_sv(i) : iqc_sv_max = i
            Next
        End If
    End Sub

    ''' <summary>
    ''' calcola valore e indice della minima e massima pressione neutra
    ''' nell'intervallo fra gli indici iqc0 e iqc1
    ''' </summary>
    ''' <param name="iqc0">indice della quota inferiore dell'intervallo</param>
    ''' <param name="iqc1">indice della quota superiore dell'intervallo</param>
    ''' <param name="pn_min">valore della pressione neutra minima</param>
    ''' <param name="pn_max">valore della pressione neutra massima</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxPressNeut(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef pn_min As Double, ByRef pn_max As Double)
        Dim iqc_pn_min, iqc_pn_max As Integer
        Call QcMinMaxPressNeut(iqc0, iqc1, pn_min, pn_max, iqc_pn_min, iqc_pn_max)
    End Sub
    ''' <summary>
    ''' calcola valore e indice della minima e massima pressione neutra
    ''' nell'intervallo fra gli indici iqc0 e iqc1
    ''' </summary>
    ''' <param name="iqc0">indice della quota inferiore dell'intervallo</param>
    ''' <param name="iqc1">indice della quota superiore dell'intervallo</param>
    ''' <param name="pn_min">valore della pressione neutra minima</param>
    ''' <param name="pn_max">valore della pressione neutra massima</param>
    ''' <param name="iqc_pn_min">indice della quota della pressione neutra minima</param>
    ''' <param name="iqc_pn_max">indice della quota della pressione neutra massima</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxPressNeut(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef pn_min As Double, ByRef pn_max As Double, ByRef iqc_pn_min As Integer, ByRef iqc_pn_max As Integer)
        pn_min = 0 : pn_max = 0
        iqc_pn_min = -1 : iqc_pn_max = -1
        If iqc0 >= 0 Then
            If iqc1 < 0 Then Exit Sub
            Dim i As Integer
            pn_min = m_qc_pn(iqc0) : pn_max = m_qc_pn(iqc0)
            iqc_pn_min = iqc0 : iqc_pn_max = iqc0
            For i = iqc0 + 1 To iqc1
                If pn_min > m_qc_pn(i) Then pn_min = m_qc_pn(i) : iqc_pn_min = i
                If pn_max < m_qc_pn(i) Then pn_max = m_qc_pn(i) : iqc_pn_max = i
            Next
        End If
    End Sub

    ''' <summary>
    ''' calcola valore e indice della minima e massima sigma'1v
    ''' nell'intervallo fra gli indici iqc0 e iqc1
    ''' </summary>
    ''' <param name="iqc0">indice della quota inferiore dell'intervallo</param>
    ''' <param name="iqc1">indice della quota superiore dell'intervallo</param>
    ''' <param name="s1v_min">valore della tensione effettiva minima</param>
    ''' <param name="s1v_max">valore della tensione effettiva massima</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxSigma1v(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef s1v_min As Double, ByRef s1v_max As Double)
        Dim iqc_s1v_min, iqc_s1v_max As Integer
        Call QcMinMaxSigma1v(iqc0, iqc1, s1v_min, s1v_max, iqc_s1v_min, iqc_s1v_max)
    End Sub
    ''' <summary>
    ''' calcola valore e indice della minima e massima sigma'1v
    ''' nell'intervallo fra gli indici iqc0 e iqc1
    ''' </summary>
    ''' <param name="iqc0">indice della quota inferiore dell'intervallo</param>
    ''' <param name="iqc1">indice della quota superiore dell'intervallo</param>
    ''' <param name="s1v_min">valore della tensione effettiva minima</param>
    ''' <param name="s1v_max">valore della tensione effettiva massima</param>
    ''' <param name="iqc_s1v_min">indice della quota della tensione effettiva minima</param>
    ''' <param name="iqc_s1v_max">indice della quota della tensione effettiva massima</param>
    ''' <remarks></remarks>
    Public Sub QcMinMaxSigma1v(ByVal iqc0 As Integer, ByVal iqc1 As Integer, ByRef s1v_min As Double, ByRef s1v_max As Double, ByRef iqc_s1v_min As Integer, ByRef iqc_s1v_max As Integer)
        s1v_min = 0 : s1v_max = 0
        iqc_s1v_min = -1 : iqc_s1v_max = -1
        If iqc0 >= 0 Then
            If iqc1 < 0 Then Exit Sub
            Dim i As Integer
            s1v_min = QcTensSigma1v(iqc0) : s1v_max = QcTensSigma1v(iqc0)
            iqc_s1v_min = iqc0 : iqc_s1v_max = iqc0
            For i = iqc0 + 1 To iqc1
                ' Uses the clamped effective stress, so the minimum never drops below zero.
                If s1v_min > QcTensSigma1v(i) Then s1v_min = QcTensSigma1v(i) : iqc_s1v_min = i
                If s1v_max < QcTensSigma1v(i) Then s1v_max = QcTensSigma1v(i) : iqc_s1v_max = i
            Next
        End If
    End Sub

    ''' <summary>
    ''' analizza i dati di un sondaggio e calcola le molteplicita' delle quote
    ''' </summary>
    ''' <param name="so">sondaggio</param>
    ''' <param name="dzmax">intervallo di calcolo massimo per le tensioni e le pressioni neutre</param>
    ''' <returns>True se il sondaggio è valido; False altrimenti.</returns>
    ''' <remarks></remarks>
    Public Function Calcola(ByVal [so] As IGeoSondaggioVerticale, ByVal dzmax As Double) As Boolean
        ' Order matters: CalcolaValori sizes the value arrays to the final m_qc.Count, so the
        ' spacing refinement must come before it.
        CalcolaQuote(so, dzmax)
        IntervalloMassimo(so, dzmax)

        ' On failure everything is emptied, so a failed calculation never leaves levels from
        ' this call without values.
        If Not CalcolaValori(so) Then Call Svuota() : Return False
        Return True
    End Function

    ''' <summary>
    ''' svuota l'archivio svuotando tutte le quote
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Svuota()
        m_qc.Clear()
        ' ReDim to -1 yields zero-length arrays, the same state as a new instance, so Length
        ' checks and loops treat them as empty.
        ReDim m_qc_sv(-1)
        ReDim m_qc_pn(-1)
        ReDim m_qc_it(-1)
        ReDim m_qc_if(-1)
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
    ''' include le quote principali del sondaggio
    ''' </summary>
    ''' <param name="so"></param>
    ''' <param name="dzmax"></param>
    ''' <remarks></remarks>
    Private Sub CalcolaQuote(ByVal [so] As IGeoSondaggioVerticale, ByVal dzmax As Double)
        m_qc.Clear()
        Dim i As Integer
        Dim z0, z1 As Double
        For i = 0 To [so].NumeroStrati - 1
            [so].ZStratoInd(i, z0, z1)
            ' Every boundary gets three entries at the same z, Inizio, Indipendente and Fine,
            ' so the values just before, at and after it can each be stored.
            m_qc.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Inizio))
            m_qc.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Indipendente))
            m_qc.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Fine))
            m_qc.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Inizio))
            m_qc.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Indipendente))
            m_qc.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Fine))
        Next
        For i = 0 To [so].NumeroFalde - 1
            [so].ZFaldaInd(i, z0, z1)
            m_qc.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Inizio))
            m_qc.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Indipendente))
            m_qc.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.Fine))
            m_qc.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Inizio))
            m_qc.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Indipendente))
            m_qc.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.Fine))
        Next
        ' VetEliminaUgualiConsecutivi only sees consecutive duplicates, so the sort must run
        ' first. A boundary shared by two strata, or by a stratum and a water table, then
        ' keeps one copy of each position.
        m_qc.Sort(New MatCoordLim.ConfrontaDecr)
        VetEliminaUgualiConsecutivi(Of MatCoordLim)(m_qc)
    End Sub

    ''' <summary>
    ''' include le molteplicita' delle quote che garantiscono una distanza massima fra
    ''' le quote stesse, compatibile con la precisione geometrica accettata
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub IntervalloMassimo(ByVal [so] As IGeoSondaggioVerticale, ByVal dzmax As Double)
        ' The count is taken before any insertion, so each original gap is visited exactly
        ' once.
        Dim nqc As Integer = m_qc.Count
        Dim i, j As Integer
        Dim dz As Double
        Dim nf As Double
        Dim NT, Nbis As Integer
        Dim mqc As MatCoordLim
        i = 0
        ' j only counts the nqc - 1 gaps that existed before refinement, while i walks the
        ' list as it grows; reading m_qc.Count in the loop bound instead would also walk the
        ' newly inserted gaps.
        For j = 0 To nqc - 2
            mqc = m_qc.Item(i + 1)
            dz = mqc.Coordinata - m_qc.Item(i).Coordinata
            ' dzmax must be positive. With zero, nf is infinite and Convert.ToInt32 throws an
            ' OverflowException. Coincident entries (dz = 0) never get points.
            If Math.Abs(dz) > dzmax Then
                nf = Math.Abs(dz) / dzmax
                Nbis = 0
                ' Nbis is the number of points to insert so that no sub-gap exceeds dzmax.
                ' With |dz| = 10 and dzmax = 3, nf = 3.33 and Nbis = 3, giving four gaps of
                ' 2.5. With |dz| = 9, nf = 3 exactly and Nbis = 2, giving three gaps of 3, not
                ' four of 2.25.
                If Math.Floor(nf) = nf Then
                    Nbis = Convert.ToInt32(Math.Floor(nf)) - 1
                Else
                    Nbis = Convert.ToInt32(Math.Floor(nf))
                End If
                ' dz keeps its sign, and only Math.Abs is compared with dzmax, so the inserted
                ' points follow the list's order whichever way it is sorted.
                dz = dz / (Nbis + 1)
                For NT = 1 To Nbis
                    ' Item(i) is the start of the gap and is not shifted by inserting after
                    ' it, so every new point is measured from the same origin. The new points
                    ' are Indipendente.
                    m_qc.Insert(i + NT, New MatCoordLim(m_qc.Item(i).Coordinata + NT * dz, MatCoordLim.TipoPosizione.Indipendente))
                Next
                ' Skip the points just inserted; the i + 1 below then lands on the end of the
                ' original gap.
                i = i + Nbis
            End If
            i = i + 1
        Next
    End Sub

    ''' <summary>
    ''' calcola indici e tensioni alle quote
    ''' </summary>
    ''' <param name="so"></param>
    ''' <returns>True se fatto; False al primo errore.</returns>
    ''' <remarks></remarks>
    Private Function CalcolaValori(ByVal [so] As IGeoSondaggioVerticale) As Boolean
        ' Arrays are reallocated only when the length changes. Every element is then
        ' overwritten by the loop below, so old values never survive.
        If m_qc_sv.Length <> m_qc.Count Then ReDim m_qc_sv(m_qc.Count - 1)
        If m_qc_pn.Length <> m_qc.Count Then ReDim m_qc_pn(m_qc.Count - 1)
        If m_qc_it.Length <> m_qc.Count Then ReDim m_qc_it(m_qc.Count - 1)
        If m_qc_if.Length <> m_qc.Count Then ReDim m_qc_if(m_qc.Count - 1)
        Dim i As Integer
        For i = 0 To m_qc.Count - 1
            Dim ifl, ist As Integer
            Dim pn, sv As Double
            [so].DatiQuotaZ(m_qc.Item(i), 1, 1, sv, pn, ist, ifl)
            m_qc_sv(i) = sv
            m_qc_pn(i) = pn
            m_qc_it(i) = ist
            m_qc_if(i) = ifl
        Next

        m_nst = [so].NumeroStrati()
        ' With no strata the result is invalid. Zero water tables is allowed: ReDim to -1
        ' gives empty arrays.
        If m_nst <= 0 Then Return False
        If m_st_i0.Length <> m_nst Then ReDim m_st_i0(m_nst - 1)
        If m_st_i1.Length <> m_nst Then ReDim m_st_i1(m_nst - 1)
        For i = 0 To m_nst - 1
            m_st_i0(i) = -1
            m_st_i1(i) = -1
        Next
        Dim i0, i00, j As Integer
        i0 = -1
        i00 = -1
        ' Each run of consecutive levels with the same stratum index gives that stratum's
        ' first and last level index. A range is written only when the index changes. A
        ' stratum whose range is never written keeps -1. If a stratum shows up in two separate
        ' runs, the later run overwrites the earlier one.
        For i = 0 To m_qc.Count - 1
            ' A level with index -1 counts as having no open run, so the next level starts a
            ' new one.
            If i0 < 0 Then
                i0 = m_qc_it(i)
                i00 = i
            Else
                If m_qc_it(i) <> i0 Then
                    ' Indices coming from DatiQuotaZ must be below NumeroStrati, or this
                    ' assignment throws IndexOutOfRangeException.
                    m_st_i0(i0) = i00
                    m_st_i1(i0) = i - 1
                    i0 = m_qc_it(i)
                    i00 = i
                End If
            End If
        Next
        If m_st_id.Length <> m_nst Then ReDim m_st_id(m_nst - 1)
        For j = 0 To m_nst - 1
            m_st_id(j) = [so].IdStratoInd(j)
        Next

        m_nfl = [so].NumeroFalde()
        If m_fl_i0.Length <> m_nfl Then ReDim m_fl_i0(m_nfl - 1)
        If m_fl_i1.Length <> m_nfl Then ReDim m_fl_i1(m_nfl - 1)
        For i = 0 To m_nfl - 1
            m_fl_i0(i) = -1
            m_fl_i1(i) = -1
        Next
        i0 = -1
        i00 = -1
        For i = 0 To m_qc.Count - 1
            If i0 < 0 Then
                i0 = m_qc_if(i)
                i00 = i
            Else
                If m_qc_if(i) <> i0 Then
                    ' Same run rule as for strata, applied to the water-table indices. These
                    ' must be below NumeroFalde.
                    m_fl_i0(i0) = i00
                    m_fl_i1(i0) = i - 1
                    i0 = m_qc_if(i)
                    i00 = i
                End If
            End If
        Next
        If m_fl_id.Length <> m_nfl Then ReDim m_fl_id(m_nfl - 1)
        For j = 0 To m_nfl - 1
            m_fl_id(j) = [so].IdFaldaInd(j)
        Next

        Return True
    End Function

    ' --------------------------------------------------------------------
    ' GetClone
    '
    'Implementazione ICloneable
    ' --------------------------------------------------------------------
    Private Function GetClone() As Object Implements ICloneable.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' crea una copia del profilo verticale geotecnico
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Clone() As GeoDatiSondaggio
        Return New GeoDatiSondaggio(Me)
    End Function

    ''' <summary>
    ''' crea un GeoDatiSondaggio copia di quello dato
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal o As GeoDatiSondaggio)
        ' Each array is rebuilt as a new array, so resizing or writing into the copy's arrays
        ' leaves the source's arrays untouched.
        m_qc = New List(Of MatCoordLim)(o.m_qc.Count)
        Dim i As Integer
        For i = 0 To o.m_qc.Count - 1
            Me.m_qc.Add(o.m_qc(i))
        Next
        ReDim Me.m_qc_sv(o.m_qc_sv.Length - 1)
        For i = 0 To o.m_qc_sv.Length - 1
            Me.m_qc_sv(i) = o.m_qc_sv(i)
        Next
        ReDim Me.m_qc_pn(o.m_qc_pn.Length - 1)
        For i = 0 To o.m_qc_pn.Length - 1
            Me.m_qc_pn(i) = o.m_qc_pn(i)
        Next
        ReDim Me.m_qc_it(o.m_qc_it.Length - 1)
        For i = 0 To o.m_qc_it.Length - 1
            Me.m_qc_it(i) = o.m_qc_it(i)
        Next
        ReDim Me.m_qc_if(o.m_qc_if.Length - 1)
        For i = 0 To o.m_qc_if.Length - 1
            Me.m_qc_if(i) = o.m_qc_if(i)
        Next
        Me.m_nst = o.m_nst
        ReDim Me.m_st_id(o.m_st_id.Length - 1)
        For i = 0 To o.m_st_id.Length - 1
            Me.m_st_id(i) = o.m_st_id(i)
        Next
        ReDim Me.m_st_i0(o.m_st_i0.Length - 1)
        For i = 0 To o.m_st_i0.Length - 1
            Me.m_st_i0(i) = o.m_st_i0(i)
        Next
        ReDim Me.m_st_i1(o.m_st_i1.Length - 1)
        For i = 0 To o.m_st_i1.Length - 1
            Me.m_st_i1(i) = o.m_st_i1(i)
        Next
        Me.m_nfl = o.m_nfl
        ReDim Me.m_fl_id(o.m_fl_id.Length - 1)
        For i = 0 To o.m_fl_id.Length - 1
            Me.m_fl_id(i) = o.m_fl_id(i)
        Next
        ReDim Me.m_fl_i0(o.m_fl_i0.Length - 1)
        For i = 0 To o.m_fl_i0.Length - 1
            Me.m_fl_i0(i) = o.m_fl_i0(i)
        Next
        ReDim Me.m_fl_i1(o.m_fl_i1.Length - 1)
        For i = 0 To o.m_fl_i1.Length - 1
            Me.m_fl_i1(i) = o.m_fl_i1(i)
        Next

    End Sub

    ''' <summary>
    ''' True se i due GeoDatiSondaggio hanno uguali valori
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False

        ' Se oggetto differente da classe base
        If Not TypeOf obj Is GeoDatiSondaggio Then Return False

        Dim g As GeoDatiSondaggio = CType(obj, GeoDatiSondaggio)

        If m_qc.Count <> g.m_qc.Count Then Return False
        Dim i As Integer

        For i = 0 To m_qc.Count - 1
            ' Levels are compared with the MatCoordLim <> operator, and stresses with exact
            ' Double equality.
            If m_qc(i) <> g.m_qc(i) Then Return False
        Next
        If m_qc_sv.Length <> g.m_qc_sv.Length Then Return False
        For i = 0 To m_qc_sv.Length - 1
            If Me.m_qc_sv(i) <> g.m_qc_sv(i) Then Return False
        Next
        If m_qc_pn.Length <> g.m_qc_pn.Length Then Return False
        For i = 0 To m_qc_pn.Length - 1
            If Me.m_qc_pn(i) <> g.m_qc_pn(i) Then Return False
        Next
        If m_qc_it.Length <> g.m_qc_it.Length Then Return False
        For i = 0 To m_qc_it.Length - 1
            If Me.m_qc_it(i) <> g.m_qc_it(i) Then Return False
        Next
        If m_qc_if.Length <> g.m_qc_if.Length Then Return False
        For i = 0 To m_qc_if.Length - 1
            If Me.m_qc_if(i) <> g.m_qc_if(i) Then Return False
        Next
        If Me.m_nst <> g.m_nst Then Return False
        If m_st_id.Length <> g.m_st_id.Length Then Return False
        For i = 0 To m_st_id.Length - 1
            If Me.m_st_id(i) <> g.m_st_id(i) Then Return False
        Next
        If m_st_i0.Length <> g.m_st_i0.Length Then Return False
        For i = 0 To m_st_i0.Length - 1
            If Me.m_st_i0(i) <> g.m_st_i0(i) Then Return False
        Next
        If m_st_i1.Length <> g.m_st_i1.Length Then Return False
        For i = 0 To m_st_i1.Length - 1
            If Me.m_st_i1(i) <> g.m_st_i1(i) Then Return False
        Next
        If Me.m_nfl <> g.m_nfl Then Return False
        If m_fl_id.Length <> g.m_fl_id.Length Then Return False
        For i = 0 To m_fl_id.Length - 1
            If Me.m_fl_id(i) <> g.m_fl_id(i) Then Return False
        Next
        If m_fl_i0.Length <> g.m_fl_i0.Length Then Return False
        For i = 0 To m_fl_i0.Length - 1
            If Me.m_fl_i0(i) <> g.m_fl_i0(i) Then Return False
        Next
        If m_fl_i1.Length <> g.m_fl_i1.Length Then Return False
        For i = 0 To m_fl_i1.Length - 1
            If Me.m_fl_i1(i) <> g.m_fl_i1(i) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' True se i due GeoDatiSondaggio hanno uguali valori
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="b"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator =(ByVal a As GeoDatiSondaggio, ByVal b As GeoDatiSondaggio) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If a Is Nothing Then Return b Is Nothing

        Return a.Equals(b)
    End Operator

    ''' <summary>
    ''' True se i due GeoDatiSondaggio hanno differenti valori
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="b"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator <>(ByVal a As GeoDatiSondaggio, ByVal b As GeoDatiSondaggio) As Boolean
        Return Not (a = b)
    End Operator

    ''' <summary>
    ''' Children are written in a fixed order that ConvertiDaXml reads back positionally.
    ''' Reordering either side breaks loading.
    ''' </summary>
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        wrt.WriteStartElement("GeoDatiSondaggio", ns_uri)
        ' ConvertiDaXml rejects any value other than "1.0", so the two must change together.
        wrt.WriteAttributeString("versione", ns_uri, "1.0")

        wrt.WriteAttributeString("nst", ns_uri, XmlConvert.ToString(m_nst))
        wrt.WriteAttributeString("nfl", ns_uri, XmlConvert.ToString(m_nfl))

        XmlConv.XmlTCollectionSalva(wrt, ns_uri, m_qc)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, Me.m_qc_sv)
        XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, Me.m_qc_pn)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, Me.m_qc_it)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, Me.m_qc_if)

        XmlConv.XmlArrayStringSalva(wrt, ns_uri, Me.m_st_id)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, Me.m_st_i0)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, Me.m_st_i1)

        XmlConv.XmlArrayStringSalva(wrt, ns_uri, Me.m_fl_id)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, Me.m_fl_i0)
        XmlConv.XmlArrayIntegerSalva(wrt, ns_uri, Me.m_fl_i1)

        wrt.WriteEndElement()
    End Sub
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoDatiSondaggio" Then Throw New ErrXmlConvNomeElementoException("GeoDatiSondaggio", rdr.LocalName)

        ' versione must be the first attribute. nst and nfl may follow in any order, and other
        ' attributes are ignored.
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoDatiSondaggio", "versione")
        If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoDatiSondaggio", rdr.Value)
        Do While rdr.MoveToNextAttribute
            Select Case rdr.LocalName
                Case "nst"
                    ' nst and nfl are taken as written and are not checked against the length
                    ' of the arrays that follow.
                    m_nst = XmlConvert.ToInt32(rdr.Value)
                Case "nfl"
                    m_nfl = XmlConvert.ToInt32(rdr.Value)
            End Select
        Loop
        rdr.MoveToElement()
        Dim quota_significativa As Integer = rdr.Depth

        ' Compare the reader depth with the element's own depth to tell when its content has
        ' ended. An empty element returns here with everything unchanged.
        rdr.Read() ' children
        If rdr.Depth <= quota_significativa Then Exit Sub

        ' Skip whitespace and other non-element nodes between children. If the element ends
        ' early, fields not yet reached keep their previous values.
        While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= quota_significativa Then Exit Sub
        End While

        ' m_qc is cleared only once a first child element is found, so an element with no
        ' children leaves the existing levels in place.
        m_qc.Clear()
        XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_qc)
        While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= quota_significativa Then Exit Sub
        End While

        m_qc_sv = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
        While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= quota_significativa Then Exit Sub
        End While
        m_qc_pn = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
        While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= quota_significativa Then Exit Sub
        End While
        m_qc_it = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
        While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= quota_significativa Then Exit Sub
        End While
        m_qc_if = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)

        While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= quota_significativa Then Exit Sub
        End While
        m_st_id = XmlConv.XmlArrayStringLeggi(rdr, ns_uri)
        While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= quota_significativa Then Exit Sub
        End While
        m_st_i0 = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
        While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= quota_significativa Then Exit Sub
        End While
        m_st_i1 = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)

        While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= quota_significativa Then Exit Sub
        End While
        m_fl_id = XmlConv.XmlArrayStringLeggi(rdr, ns_uri)
        While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= quota_significativa Then Exit Sub
        End While
        m_fl_i0 = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
        While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= quota_significativa Then Exit Sub
        End While
        m_fl_i1 = XmlConv.XmlArrayIntegerLeggi(rdr, ns_uri)
        XmlConv.XmlEsciDaElemento(rdr, quota_significativa)
    End Sub
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        ' With prefix "g" this gives "g:GeoDatiSondaggio". A null or empty prefix gives the
        ' bare name.
        If String.IsNullOrEmpty([ns_prefix]) Then Return "GeoDatiSondaggio"
        Return [ns_prefix] & ":" & "GeoDatiSondaggio"
    End Function
End Class

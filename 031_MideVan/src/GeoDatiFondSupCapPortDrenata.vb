Imports System.Xml

''' <summary>
''' classe dedicata a definire, tramite XmlConvertibile, il risultato di un calcolo di capacità portante
''' in condizioni drenate di una fondazione superficiale con piano di posa rettangolare.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoDatiFondSupCapPortDrenata
    Implements ICloneable, IXmlConvertibile

    ' ------------------------------------------------------------ Interfaccia ICloneable

    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
        Return Clone()
    End Function
    Public Function Clone() As GeoDatiFondSupCapPortDrenata
        Return New GeoDatiFondSupCapPortDrenata(Me)
    End Function

    ' ------------------------------------------------------------ Costruttori

    Public Sub New()
    End Sub
    ''' <summary>
    ''' m_it items are cloned, and m_ptcr is copied into this instance's own array, so the two
    ''' objects never share those arrays.
    ''' </summary>
    Public Sub New(ByVal o As GeoDatiFondSupCapPortDrenata)
        m_cec = o.m_cec
        ReDim m_it(o.m_it.Length - 1)
        For i As Integer = 0 To m_it.Length - 1
            m_it(i) = o.m_it(i).Clone
        Next
        m_fimed = o.m_fimed
        m_coemed = o.m_coemed
        m_g1med = o.m_g1med
        m_mgmed = o.m_mgmed
        m_rqdmed = o.m_rqdmed
        m_alpha = o.m_alpha
        m_acr = o.m_acr
        ' The loop runs over this instance's m_ptcr, which has three elements.
        For i As Integer = 0 To m_ptcr.Length - 1
            m_ptcr(i) = o.m_ptcr(i)
        Next
        m_vsb = o.m_vsb
        m_vsl = o.m_vsl

        m_q1 = o.m_q1
        m_pzir = o.m_pzir
        m_pzirc = o.m_pzirc
        m_pzirs1v0 = o.m_pzirs1v0
        m_rcrqd = o.m_rcrqd

        m_Nq = o.m_Nq
        m_sq = o.m_sq
        m_dq = o.m_dq
        m_ibq = o.m_ibq
        m_ilq = o.m_ilq
        m_bq = o.m_bq
        m_gq = o.m_gq
        m_pq = o.m_pq
        m_hq = o.m_hq

        m_Nc = o.m_Nc
        m_sc = o.m_sc
        m_dc = o.m_dc
        m_ibc = o.m_ibc
        m_ilc = o.m_ilc
        m_bc = o.m_bc
        m_gc = o.m_gc
        m_pc = o.m_pc
        m_hc = o.m_hc

        m_Ng = o.m_Ng
        m_sg = o.m_sg
        m_dg = o.m_dg
        m_ibg = o.m_ibg
        m_ilg = o.m_ilg
        m_bg = o.m_bg
        m_gg = o.m_gg
        m_pg = o.m_pg
        m_hg = o.m_hg

        m_qlimg = o.m_qlimg
        m_qlimc = o.m_qlimc
        m_qlimq = o.m_qlimq
        m_qlim = o.m_qlim

        m_arid = o.m_arid
        m_norlim = o.m_norlim
        m_qapp = o.m_qapp
        m_norapp = o.m_norapp
        m_ok = o.m_ok
        m_fsq = o.m_fsq
    End Sub

    ' ------------------------------------------------------------ Proprieta'

    ''' <summary>
    ''' flag posto a vero in caso di calcolo correttamente eseguito (di default è falso).
    ''' </summary>
    Public ReadOnly Property CalcoloEseguitoCorrettamente() As Boolean
        Get
            ' False until Calcola completes, and also set from XML.
            Return m_cec
        End Get
    End Property

    ''' <summary>
    ''' punti del cuneo che forniscono la dimensione del piano di posa equivalente ('A' è il punto dello spigolo).
    ''' </summary>
    Public ReadOnly Property PuntiCuneo As G3dPunto()
        Get
            ' Returns the internal array itself, so changes made through it reach this
            ' instance. The points are filled only when the wedge search converges.
            Return m_ptcr
        End Get
    End Property

    ''' <summary>
    ''' vettore del semi-lato del piano di posa parallelo alla base.
    ''' </summary>
    Public ReadOnly Property VettoreSemiBase As G3dVettore
        Get
            Return m_vsb
        End Get
    End Property

    ''' <summary>
    ''' vettore del semi-lato del piano di posa parallelo alla lunghezza.
    ''' </summary>
    Public ReadOnly Property VettoreSemiLunghezza As G3dVettore
        Get
            Return m_vsl
        End Get
    End Property

    ''' <summary>
    ''' angolo di resistenza al taglio medio ponderato nel cuneo, in [°].
    ''' </summary>
    Public ReadOnly Property TerFiMedio() As Double
        Get
            Return m_fimed
        End Get
    End Property

    ''' <summary>
    ''' coesione specifica media ponderata nel cuneo, in [kN/m^2].
    ''' </summary>
    Public ReadOnly Property TerCoeMedio() As Double
        Get
            Return m_coemed
        End Get
    End Property

    ''' <summary>
    ''' peso di volume medio ponderato nel cuneo, in [kN/m^3].
    ''' </summary>
    Public ReadOnly Property TerG1Medio() As Double
        Get
            Return m_g1med
        End Get
    End Property

    ''' <summary>
    ''' modulo G dinamico del terreno medio ponderato nel cuneo, in [kN/m^2].
    ''' </summary>
    Public ReadOnly Property TerModGMedio() As Double
        Get
            Return m_mgmed
        End Get
    End Property

    ''' <summary>
    ''' ROCK QUALITY DESIGNATION medio, in [] (se il RQD di uno strato è nullo o superiore al 100%, 
    ''' per quello strato si assume un valore di 1).
    ''' </summary>
    Public ReadOnly Property TerRQDMedio() As Double
        Get
            Return m_rqdmed
        End Get
    End Property

    ''' <summary>
    ''' pressione sovrastante q1, in [kN/m^2].
    ''' </summary>
    Public ReadOnly Property PresQ1() As Double
        Get
            Return m_q1
        End Get
    End Property

    ''' <summary>
    ''' indice di rigidezza (pzir).
    ''' </summary>
    Public ReadOnly Property PunzIr() As Double
        Get
            Return m_pzir
        End Get
    End Property

    ''' <summary>
    ''' indice di rigidezza critico (pzirc).
    ''' </summary>
    Public ReadOnly Property PunzIrCrit() As Double
        Get
            Return m_pzirc
        End Get
    End Property

    ''' <summary>
    ''' tensione verticale efficace (sigma1 v0, riferita al di sotto del piano di posa), in [kN/m^2].
    ''' </summary>
    Public ReadOnly Property PunzS1v0() As Double
        Get
            Return m_pzirs1v0
        End Get
    End Property

    ''' <summary>
    ''' coefficiente di riduzione dovuto al ROCK QUALITY DESIGNATION, in [].
    ''' </summary>
    Public ReadOnly Property RocciaCoefRQD() As Double
        Get
            Return m_rcrqd
        End Get
    End Property

    ''' <summary>
    ''' coefficiente Nq di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefNq() As Double
        Get
            Return m_Nq
        End Get
    End Property

    ''' <summary>
    ''' coefficiente Nc di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefNc() As Double
        Get
            Return m_Nc
        End Get
    End Property

    ''' <summary>
    ''' coefficiente Ngamma di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefNg() As Double
        Get
            Return m_Ng
        End Get
    End Property

    ''' <summary>
    ''' coefficiente sq di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefSq() As Double
        Get
            Return m_sq
        End Get
    End Property

    ''' <summary>
    ''' coefficiente sc di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefSc() As Double
        Get
            Return m_sc
        End Get
    End Property

    ''' <summary>
    ''' coefficiente sgamma di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefSg() As Double
        Get
            Return m_sg
        End Get
    End Property

    ''' <summary>
    ''' coefficiente dq di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefDq() As Double
        Get
            Return m_dq
        End Get
    End Property

    ''' <summary>
    ''' coefficiente dc di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefDc() As Double
        Get
            Return m_dc
        End Get
    End Property

    ''' <summary>
    ''' coefficiente dgamma di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefDg() As Double
        Get
            Return m_dg
        End Get
    End Property

    ''' <summary>
    ''' coefficiente iq di capacità portante (carico inclinato lungo la base).
    ''' </summary>
    Public ReadOnly Property CoefIbq() As Double
        Get
            Return m_ibq
        End Get
    End Property

    ''' <summary>
    ''' coefficiente ic di capacità portante (carico inclinato lungo la base).
    ''' </summary>
    Public ReadOnly Property CoefIbc() As Double
        Get
            Return m_ibc
        End Get
    End Property

    ''' <summary>
    ''' coefficiente igamma di capacità portante (carico inclinato lungo la base).
    ''' </summary>
    Public ReadOnly Property CoefIbg() As Double
        Get
            Return m_ibg
        End Get
    End Property

    ''' <summary>
    ''' coefficiente iq di capacità portante (carico inclinato lungo la lunghezza).
    ''' </summary>
    Public ReadOnly Property CoefIlq() As Double
        Get
            Return m_ilq
        End Get
    End Property

    ''' <summary>
    ''' coefficiente ic di capacità portante (carico inclinato lungo la lunghezza).
    ''' </summary>
    Public ReadOnly Property CoefIlc() As Double
        Get
            Return m_ilc
        End Get
    End Property

    ''' <summary>
    ''' coefficiente igamma di capacità portante (carico inclinato lungo la lunghezza).
    ''' </summary>
    Public ReadOnly Property CoefIlg() As Double
        Get
            Return m_ilg
        End Get
    End Property

    ''' <summary>
    ''' coefficiente bq di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefBq() As Double
        Get
            Return m_bq
        End Get
    End Property

    ''' <summary>
    ''' coefficiente bc di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefBc() As Double
        Get
            Return m_bc
        End Get
    End Property

    ''' <summary>
    ''' coefficiente bgamma di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefBg() As Double
        Get
            Return m_bg
        End Get
    End Property

    ''' <summary>
    ''' coefficiente gq di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefGq() As Double
        Get
            Return m_gq
        End Get
    End Property

    ''' <summary>
    ''' coefficiente gc di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefGc() As Double
        Get
            Return m_gc
        End Get
    End Property

    ''' <summary>
    ''' coefficiente ggamma di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefGg() As Double
        Get
            Return m_gg
        End Get
    End Property

    ''' <summary>
    ''' coefficiente pq di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefPq() As Double
        Get
            Return m_pq
        End Get
    End Property

    ''' <summary>
    ''' coefficiente pc di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefPc() As Double
        Get
            Return m_pc
        End Get
    End Property

    ''' <summary>
    ''' coefficiente pgamma di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefPg() As Double
        Get
            Return m_pg
        End Get
    End Property

    ''' <summary>
    ''' coefficiente hq di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefHq() As Double
        Get
            Return m_hq
        End Get
    End Property

    ''' <summary>
    ''' coefficiente hc di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefHc() As Double
        Get
            Return m_hc
        End Get
    End Property

    ''' <summary>
    ''' coefficiente hgamma di capacità portante.
    ''' </summary>
    Public ReadOnly Property CoefHg() As Double
        Get
            Return m_hg
        End Get
    End Property

    ''' <summary>
    ''' pressione limite relativa ai parametri GAMMA, in [kN/m^2].
    ''' </summary>
    Public ReadOnly Property PresQlimg() As Double
        Get
            Return m_qlimg
        End Get
    End Property

    ''' <summary>
    ''' pressione limite relativa ai parametri C, in [kN/m^2].
    ''' </summary>
    Public ReadOnly Property PresQlimc() As Double
        Get
            Return m_qlimc
        End Get
    End Property

    ''' <summary>
    ''' pressione limite relativa ai parametri Q, in [kN/m^2].
    ''' </summary>
    Public ReadOnly Property PresQlimq() As Double
        Get
            Return m_qlimq
        End Get
    End Property

    ''' <summary>
    ''' pressione limite totale, in [kN/m^2].
    ''' </summary>
    Public ReadOnly Property PresQlim() As Double
        Get
            ' The value after the RQD reduction and the partial resistance factor.
            Return m_qlim
        End Get
    End Property

    ''' <summary>
    ''' area del piano di posa, in [m^2].
    ''' </summary>
    Public ReadOnly Property PresArea() As Double
        Get
            Return m_arid
        End Get
    End Property

    ''' <summary>
    ''' carico normale limite, in [kN].
    ''' </summary>
    Public ReadOnly Property PresNorLim() As Double
        Get
            Return m_norlim
        End Get
    End Property

    ''' <summary>
    ''' pressione di carico normale applicata al piano di posa, in [kN/m^2].
    ''' </summary>
    Public ReadOnly Property PresQapp() As Double
        Get
            Return m_qapp
        End Get
    End Property

    ''' <summary>
    ''' carico normale applicato al piano di posa, in [kN].
    ''' </summary>
    Public ReadOnly Property PresNorApp() As Double
        Get
            Return m_norapp
        End Get
    End Property

    ''' <summary>
    ''' esito della verifica di capacità portante (TRUE se la verifica è positiva).
    ''' </summary>
    Public ReadOnly Property VerOk() As Boolean
        Get
            ' Also True when the applied pressure equals the limit pressure.
            Return m_ok
        End Get
    End Property

    ''' <summary>
    ''' fattore di sicurezza (equilibrio di carico normale).
    ''' </summary>
    Public ReadOnly Property VerFs() As Double
        Get
            ' Set to 1.0 when the applied pressure is zero or negative.
            Return m_fsq
        End Get
    End Property

    ' ----------------------------------------------------------------- SEZIONE IMPLEMENTAZIONE

    Private m_it() As GenTernaStr(Of G3dPunto, Integer, Integer) = New GenTernaStr(Of G3dPunto, Integer, Integer)() {}
    Private m_cec As Boolean = False

    Private m_fimed As Double = 0.0 ' angolo di resistenza al taglio medio nel cuneo.
    Private m_coemed As Double = 0.0 ' coesione specifica media nel cuneo.
    Private m_g1med As Double = 0.0 ' peso di volume medio nel cuneo.
    Private m_mgmed As Double = 0.0 ' modulo G dinamico medio del terreno nel cuneo.
    Private m_rqdmed As Double = 0.0 ' RQD medio nel cuneo.

    ''' <summary>
    ''' The default of 45° matches the first wedge pass, where beta = 0.
    ''' </summary>
    Private m_alpha As Double = 45.0 ' angolo della retta BC, in [°].
    Private m_acr As Double = 0.0 ' dimensione AB=AC, in [m].
    Private m_ptcr(2) As G3dPunto ' punti A, B e C del cuneo.
    Private m_vsb As G3dVettore = G3dVettore.Zero, m_vsl As G3dVettore = G3dVettore.Zero ' vettori dei semi-lati B e L.

    Private m_q1 As Double = 0.0 ' pressione sovrastante q1, in [kN/m^2].
    Private m_pzir As Double = 0.0 ' indice di rigidezza.
    Private m_pzirc As Double = 0.0 ' indice di rigidezza critico.
    Private m_pzirs1v0 As Double = 0.0 ' tensione verticale efficace, in [kN/m^2].
    Private m_rcrqd As Double = 0.0 ' coefficiente di riduzione dovuto al ROCK QUALITY DESIGNATION.

    Private m_Nq As Double = 0.0
    Private m_sq As Double = 0.0
    Private m_dq As Double = 0.0
    Private m_ibq As Double = 0.0
    Private m_ilq As Double = 0.0
    Private m_bq As Double = 0.0
    Private m_gq As Double = 0.0
    Private m_pq As Double = 0.0
    Private m_hq As Double = 0.0

    Private m_Nc As Double = 0.0
    Private m_sc As Double = 0.0
    Private m_dc As Double = 0.0
    Private m_ibc As Double = 0.0
    Private m_ilc As Double = 0.0
    Private m_bc As Double = 0.0
    Private m_gc As Double = 0.0
    Private m_pc As Double = 0.0
    Private m_hc As Double = 0.0

    Private m_Ng As Double = 0.0
    Private m_sg As Double = 0.0
    Private m_dg As Double = 0.0
    Private m_ibg As Double = 0.0
    Private m_ilg As Double = 0.0
    Private m_bg As Double = 0.0
    Private m_gg As Double = 0.0
    Private m_pg As Double = 0.0
    Private m_hg As Double = 0.0

    Private m_qlimg As Double = 0.0
    Private m_qlimc As Double = 0.0
    Private m_qlimq As Double = 0.0
    Private m_qlim As Double = 0.0

    Private m_arid As Double = 0.0
    Private m_norlim As Double = 0.0
    Private m_qapp As Double = 0.0
    Private m_norapp As Double = 0.0

    Private m_ok As Boolean = False
    Private m_fsq As Double = 0.0

    Friend Function Calcola(ByVal pp As GeoDatiFondSupPianoPosaRettangolare, ByVal vdb As G2dVettore, ByVal so As IGeoSondaggioVerticale, ByVal dc As GeoDatiFondSupCasoCarico, ByVal opz As GeoFondSup.OpzCalcolo) As Boolean
        ' Passes Err.PattumieraErroriEsteso as the error listener for callers that supply
        ' none.
        Return Calcola(pp, vdb, so, dc, opz, Err.PattumieraErroriEsteso)
    End Function
    ''' <summary>
    ''' Runs the full drained bearing check and fills every result field. m_cec, m_ok and m_fsq
    ''' are reset first, so after any False return those three show failure. Other fields may
    ''' still hold partial or earlier values.
    ''' </summary>
    Friend Function Calcola(ByVal pp As GeoDatiFondSupPianoPosaRettangolare, ByVal vdb As G2dVettore, ByVal so As IGeoSondaggioVerticale, ByVal dc As GeoDatiFondSupCasoCarico, ByVal opz As GeoFondSup.OpzCalcolo, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        m_cec = False ' calcolo non riuscito.
        m_ok = False
        m_fsq = 0.0
        ' calcola eventuale inclinazione del piano campagna lungo il vettore da base.
        Dim alpha As Double = 0.0
        ' alpha is the angle, in degrees, between the horizontal direction vdb and its
        ' projection on the sloping ground plane. Example: a 10° slope about Y with vdb along
        ' x gives alpha ≈ 10°. The same slope with vdb along y gives 0, because that direction
        ' already lies in the plane.
        If (Math.Abs(opz.InclinazionePianoCampagnaX) > 0) OrElse (Math.Abs(opz.InclinazionePianoCampagnaY) > 0) Then
            Dim vdo As New G3dVettore(vdb.u, vdb.v, 0.0)
            Dim vpn As New G3dVettore(1, 0, -Math.Tan(opz.InclinazionePianoCampagnaY * Math.PI / 180.0))
            Dim vpe As New G3dVettore(0, -1, -Math.Tan(opz.InclinazionePianoCampagnaX * Math.PI / 180.0))
            ' The cross product of the two slope directions is the ground normal, made unit
            ' length before projecting.
            Dim vpc As G3dVettore = vpn.ProdVett(vpe) : vpc.Versore()
            Dim vpp As G3dVettore = G3d.ProiettaVettoreSuPiano(vdo, vpc)
            alpha = Math.Abs(G3d.AngoloMin(vdo, vpp) * 180.0 / Math.PI)
        End If
        ' definisce il cuneo al di sotto del piano di posa necessario per trovare il potenziale volume
        ' di terreno significativo.
        If Not DefinisciCuneo(pp, so, dc, eer) Then Return False
        ' calcola la pressione Q1.
        If Not opz.TrascuraCaricoLaterale Then
            If dc.UsaFsTerreno Then
                ' With soil partial factors, the same GammaGt factor is passed for both weight
                ' arguments.
                m_q1 = so.TensSigma1v(pp.ZMax, dc.FsTerreno.GammaGt, dc.FsTerreno.GammaGt)
            Else
                m_q1 = so.TensSigma1v(pp.ZMax)
            End If

            ' A negative effective overburden stops the calculation instead of entering the Nq
            ' term.
            If (m_q1 < 0) Then
                eer.Errore("GeoDatiFondSupCapPortDrenata: sovraccarico laterale efficace negativo.", Err.LivelloErrore.Errore)
                Return False
            End If

            ' se è necessario proiettare il sovraccarico dovuto al terreno...
            If (alpha > 0.0) Then
                ' Example: alpha = 10° multiplies q1 by cos10° ≈ 0.985.
                m_q1 *= Math.Cos(((alpha * Math.PI) / 180.0))
            End If
        Else
            ' A zero q1 removes the Nq term and also lowers the floor kept by the partial
            ' resistance factor further down.
            m_q1 = 0.0
        End If
        ' calcola gli indici di rigidezza da modulo G1 dinamico.
        If (m_mgmed > 0.0) Then
            ' Needs DefinisciCuneo to have run, since it sets m_mgmed and m_ptcr. The midpoint
            ' of points 1 and 2 is the centre; shifting by −B/2 along the normal samples the
            ' stress half a base width below it. Example: B = 3 m gives 1.5 m.
            Dim p As G3dPunto = G3d.PuntoMedio(m_ptcr(1), m_ptcr(2), 1 / 2.0)
            Dim vvn As G3dVettore = pp.VersoreNormalePianoPosa
            p.Somma(vvn, pp.B * (-1 / 2.0))
            If dc.UsaFsTerreno Then
                m_pzirs1v0 = so.TensSigma1v(p.z, dc.FsTerreno.GammaGt, dc.FsTerreno.GammaGt)
            Else
                m_pzirs1v0 = so.TensSigma1v(p.z)
            End If
            m_pzir = Geo.IrVesic(m_coemed, m_fimed, m_mgmed, m_pzirs1v0)
            m_pzirc = Geo.IrCritVesic(m_fimed, pp.B, pp.L)
        Else
            ' With no G modulus all three are zero, which later keeps the punching factors at
            ' 1.
            m_pzirs1v0 = 0.0
            m_pzir = 0.0
            m_pzirc = 0.0
        End If
        ' calcola la eventuale presenza del ROCK QUALITY DESIGNATION.
        If (m_rqdmed > 0.0) AndAlso (m_rqdmed < 1.0) Then
            m_rcrqd = m_rqdmed * m_rqdmed
        Else
            m_rcrqd = 1.0
        End If

        ' calcola il fattore di capacità portante Nq.
        Select Case opz.McCapPorDren.McNq
            Case Geo.MCalFondSupFattoreNq.Prandtl : m_Nq = Geo.NqPrandtl(m_fimed)
            Case Geo.MCalFondSupFattoreNq.Terzaghi : m_Nq = Geo.NqTerzaghi(m_fimed)
            Case Geo.MCalFondSupFattoreNq.Meyerhof : m_Nq = Geo.NqMeyerhof(m_fimed)
            Case Geo.MCalFondSupFattoreNq.StaggZienkiewicz : m_Nq = Geo.NqStaggZienkiewicz(m_fimed)
            Case Else : m_Nq = 0.0
        End Select
        ' calcola il fattore di capacità portante Nc.
        Select Case opz.McCapPorDren.McNc
            Case Geo.MCalFondSupFattoreNc.Reissner : m_Nc = Geo.NcReissner(m_fimed)
            Case Geo.MCalFondSupFattoreNc.Terzaghi : m_Nc = Geo.NcTerzaghi(m_fimed)
            Case Geo.MCalFondSupFattoreNc.Meyerhof : m_Nc = Geo.NcMeyerhof(m_fimed)
            Case Geo.MCalFondSupFattoreNc.StaggZienkiewicz : m_Nc = Geo.NcStaggZienkiewicz(m_fimed)
            Case Else : m_Nc = 0.0
        End Select
        ' calcola il fattore di capacità portante Ng.
        Select Case opz.McCapPorDren.McNg
            Case Geo.MCalFondSupFattoreNg.Terzaghi : m_Ng = Geo.NgTerzaghi(m_fimed)
            Case Geo.MCalFondSupFattoreNg.Meyerhof : m_Ng = Geo.NgMeyerhof(m_fimed)
            Case Geo.MCalFondSupFattoreNg.Vesic : m_Ng = Geo.NgVesic(m_fimed)
            Case Geo.MCalFondSupFattoreNg.BrinchHansen : m_Ng = Geo.NgBrinchHansen(m_fimed)
            Case Geo.MCalFondSupFattoreNg.StaggZienkiewicz : m_Ng = Geo.NgStaggZienkiewicz(m_fimed)
            Case Else : m_Ng = 0.0
        End Select

        ' calcola i fattori di forma.
        Select Case opz.McCapPorDren.McForma
            Case Geo.MCalFondSupFattoriForma.Terzaghi : Geo.STerzaghi(pp.B, pp.L, m_sq, m_sc, m_sg)
            Case Geo.MCalFondSupFattoriForma.Meyerhof : Geo.SMeyerhof(m_fimed, pp.B, pp.L, m_sq, m_sc, m_sg)
            Case Geo.MCalFondSupFattoriForma.DeBeer : Geo.SDeBeer(m_fimed, pp.B, pp.L, m_Nq, m_Nc, m_sq, m_sc, m_sg)
            Case Else : m_sq = 1.0 : m_sc = 1.0 : m_sg = 1.0
        End Select
        ' calcola i fattori di approfondimento.
        If (pp.D > 0.0) Then
            Select Case opz.McCapPorDren.McApprofondimento
                Case Geo.MCalFondSupFattoriProfondita.Meyerhof : Geo.DMeyerhof(m_fimed, pp.B, pp.D, m_dq, m_dc, m_dg)
                Case Geo.MCalFondSupFattoriProfondita.BrinchHansen : Geo.DBrinchHansen(m_fimed, pp.B, pp.D, m_Nc, m_dq, m_dc, m_dg)
                Case Else : m_dq = 1.0 : m_dc = 1.0 : m_dg = 1.0
            End Select
        Else
            m_dq = 1.0 : m_dc = 1.0 : m_dg = 1.0
        End If
        ' calcola i fattori di inclinazione del carico lungo la base.
        If (pp.Hb <> 0.0) Then
            Select Case opz.McCapPorDren.McInclinazioneCarico
                Case Geo.MCalFondSupFattoriIncliCar.Meyerhof : Geo.IMeyerhof(m_fimed, Math.Abs(pp.V), Math.Abs(pp.Hb), m_ibq, m_ibc, m_ibg)
                Case Geo.MCalFondSupFattoriIncliCar.Vesic : Geo.IbVesic(m_fimed, m_coemed, pp.B, pp.L, Math.Abs(pp.V), Math.Abs(pp.Hb), m_Nc, m_ibq, m_ibc, m_ibg)
                Case Else : m_ibq = 1.0 : m_ibc = 1.0 : m_ibg = 1.0
            End Select
        Else
            m_ibq = 1.0 : m_ibc = 1.0 : m_ibg = 1.0
        End If
        ' calcola i fattori di inclinazione del carico lungo la lunghezza.
        If (pp.Hl <> 0.0) Then
            Select Case opz.McCapPorDren.McInclinazioneCarico
                Case Geo.MCalFondSupFattoriIncliCar.Meyerhof : Geo.IMeyerhof(m_fimed, Math.Abs(pp.V), Math.Abs(pp.Hl), m_ilq, m_ilc, m_ilg)
                Case Geo.MCalFondSupFattoriIncliCar.Vesic : Geo.IlVesic(m_fimed, m_coemed, pp.B, pp.L, Math.Abs(pp.V), Math.Abs(pp.Hl), m_Nc, m_ilq, m_ilc, m_ilg)
                Case Else : m_ilq = 1.0 : m_ilc = 1.0 : m_ilg = 1.0
            End Select
        Else
            m_ilq = 1.0 : m_ilc = 1.0 : m_ilg = 1.0
        End If
        ' calcola i fattori di inclinazione della fondazione.
        If (pp.Ib > 0.0) Then
            Select Case opz.McCapPorDren.McInclinazioneFondazione
                Case Geo.MCalFondSupFattoriIncliFon.BrinchHansen : Geo.BBrinchHansen(m_fimed, pp.Ib, m_bq, m_bc, m_bg)
                Case Geo.MCalFondSupFattoriIncliFon.Vesic : Geo.BVesic(m_fimed, pp.Ib, m_Nc, m_bq, m_bc, m_bg)
                Case Else : m_bq = 1.0 : m_bc = 1.0 : m_bg = 1.0
            End Select
        Else
            m_bq = 1.0 : m_bc = 1.0 : m_bg = 1.0
        End If
        ' calcola i fattori di inclinazione del terreno.
        If (alpha > 0.0) Then
            Select Case opz.McCapPorDren.McInclinazioneTerreno
                Case Geo.MCalFondSupFattoriIncliTer.BrinchHansen : Geo.GBrinchHansen(m_fimed, alpha, m_gq, m_gc, m_gg)
                Case Geo.MCalFondSupFattoriIncliTer.Vesic : Geo.GVesic(m_fimed, alpha, m_Nc, m_gq, m_gc, m_gg)
                Case Else : m_gq = 1.0 : m_gc = 1.0 : m_gg = 1.0
            End Select
        Else
            m_gq = 1.0 : m_gc = 1.0 : m_gg = 1.0
        End If
        ' calcola gli eventuali fattori di punzonamento.
        If (m_pzir > 0.0) AndAlso (m_pzirc > 0.0) AndAlso (m_pzir < m_pzirc) Then
            Geo.PsiVesic(m_coemed, m_fimed, m_mgmed, pp.B, pp.L, m_pzirs1v0, m_Nq, m_pq, m_pc, m_pg)
        Else
            m_pq = 1.0 : m_pc = 1.0 : m_pg = 1.0
        End If

        ' calcola le eventuali correzioni dovute al sisma.
        m_hq = 1.0 : m_hc = 1.0 : m_hg = 1.0
        ' The factors start at 1, so a disabled method, a non-seismic case or no positive
        ' component leaves no reduction. The two horizontal coefficients combine as a vector:
        ' khX = 0.1 and khY = 0.2 give kh ≈ 0.224. Methods not listed leave the factors at 1.
        If (opz.McCapPorDren.McSisma <> Geo.MCalFondSupFattoriSisma.Nessuno) AndAlso (dc.Sisma) Then
            If (dc.SismaKhX > 0.0 OrElse dc.SismaKhY > 0.0) Then
                Dim kh As Double = Math.Sqrt(dc.SismaKhX * dc.SismaKhX + dc.SismaKhY * dc.SismaKhY)
                Select Case opz.McCapPorDren.McSisma
                    Case Geo.MCalFondSupFattoriSisma.PaolucciPecker : Geo.ZPaolucciPecker(m_fimed, kh, m_hq, m_hc, m_hg)
                    Case Geo.MCalFondSupFattoriSisma.MaugeriNovita : Geo.HfMaugeriNovita(m_fimed, kh, m_hq, m_hc, m_hg)
                End Select
            End If
        End If
        ' This runs after the seismic step and overrides it for the q and c terms, so only the
        ' gamma term keeps a seismic reduction.
        If opz.SismaSoloNgamma Then
            m_hq = 1.0 : m_hc = 1.0
        End If

        ' calcola le pressioni limite parziali.
        m_qlimg = 1 / 2.0 * m_g1med * (pp.B) * m_Ng * m_sg * m_dg * m_ibg * m_ilg * m_bg * m_gg * m_pg * m_hg
        ' The gamma term above uses pp.B. Example: γ = 18 kN/m³, B = 2 m, Nγ = 20 and all
        ' factors 1 give 0.5·18·2·20 = 360 kN/m².
        m_qlimc = (m_coemed) * m_Nc * m_sc * m_dc * m_ibc * m_ilc * m_bc * m_gc * m_pc * m_hc
        m_qlimq = (m_q1) * m_Nq * m_sq * m_dq * m_ibq * m_ilq * m_bq * m_gq * m_pq * m_hq
        ' Example: 360 + 0 + 50·18 = 1260 kN/m² with no cohesion, q1 = 50 and Nq = 18.
        m_qlim = m_qlimg + m_qlimc + m_qlimq
        ' applica, se opportuno, il coefficiente di riduzione per il ROCK QUALITY DESIGNATION.
        If (m_rcrqd <> 1.0) Then
            ' The RQD reduction acts on the total, including the q1 term.
            m_qlim *= m_rcrqd
        End If
        ' se è previsto un coefficiente parziale di resistenza, lo applica alla parte di carico limite
        ' eccedente la pressione q1.
        If (dc.UsaFsFondSup AndAlso (m_qlim > (m_q1))) Then
            ' Only the part above q1 is divided by GammaRv, so the result never drops below
            ' q1. Example: q1 = 50, qlim = 450, GammaRv = 2.3 gives 50 + 400/2.3 ≈ 223.9
            ' kN/m². When qlim ≤ q1 the factor is skipped.
            m_qlim = (m_q1) + (m_qlim - (m_q1)) / (dc.FsFondSup.GammaRv)
        End If

        ' calcola l'area del piano di posa.
        m_arid = pp.B * pp.L
        ' calcola le forze normali limite e applicata al piano di posa.
        m_norlim = m_qlim * m_arid
        ' V is negated, so a negative V gives a positive applied force and pressure.
        m_norapp = -(pp.V)
        ' Pressure over the full B·L area.
        m_qapp = m_norapp / m_arid
        ' verifica che la pressione limite sia maggiore della pressione applicata.
        If (m_qapp > m_qlim) Then
            ' An applied pressure equal to qlim still passes.
            m_ok = False
        Else
            m_ok = True
        End If
        ' calcola il fattore di sicurezza.
        If (m_qapp <= 0.0) Then
            ' With no positive applied pressure the safety factor is set to 1 rather than
            ' computed. m_ok comes from the comparison above, independently.
            m_fsq = 1.0
        Else
            ' Example: qlim = 300 and qapp = 120 give 2.5.
            m_fsq = (m_qlim / m_qapp)
        End If

        ' Set only here, so every earlier return leaves it False.
        m_cec = True ' calcolo conclusosi correttamente.

        Return True
    End Function

    Private Function DefinisciCuneo(ByVal pp As GeoDatiFondSupPianoPosaRettangolare, ByVal so As IGeoSondaggioVerticale, ByVal dc As GeoDatiFondSupCasoCarico, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        '       E
        '*--O-O--*
        ' \   |   /
        '  \  |  /
        '   \ | /
        '    \|/
        '     A   
        Dim po As G3dPunto = pp.Centro ' punto centrale del piano di posa.
        Dim vb As G3dVettore = pp.VersoreNormalePianoPosa ' versore normale al piano di posa.
        ' controlla se il piano di posa abbia area nulla.
        If (vb.Modulo2 <= 0.0) Then
            eer.Errore("GeoDatiFondSupCapPortDrenata: il piano di posa ha area nulla (RIBALTAMENTO!).", Err.LivelloErrore.Errore)
            Return False
        End If
        Dim beta As Double = 0.0 ' angolo di resistenza al taglio (variabile di lavoro utilizzata nel calcolo).
        Dim numfor As Integer = 0
        ' Fixed-point search for the wedge angle. The first pass uses beta = 0, so alpha =
        ' 45°. Each later pass sets beta to the weighted friction angle of the previous wedge.
        ' Example with B = 2 m: pass 1 gives LoB = 1·tan45° = 1.00 m. If that wedge averages
        ' fimed = 30°, the new depth is 1·tan60° ≈ 1.73 m, a 73% change, so the loop repeats
        ' with beta = 30°.
        Do While (numfor < 100)
            Dim alpha As Double = (45.0 + beta / 2.0) ' angolo della retta BC.
            Dim tga As Double = Math.Tan((alpha * Math.PI) / 180.0)
            Dim LoB As Double = (1 / 2.0 * pp.B) * tga ' profondità del vertice del cuneo dal centro.
            ' A negative shift along the normal puts the vertex on the soil side. The
            ' stiffness step in Calcola samples stress with the same sign.
            Dim pv As G3dPunto = po.Traslato(vb, -LoB) ' vertice del cuneo di rottura.

            ' calcola le intersezioni del cuneo con il suolo.
            Dim it() As GenTernaStr(Of G3dPunto, Integer, Integer) = Geo.IntersecaSondaggio(so, po, pv)

            ' calcola i parametri medi ponderati del cuneo.
            Dim fimed As Double = 0.0, coemed As Double = 0.0, g1med As Double = 0.0, mgmed As Double = 0.0, rqdmed As Double = 0.0
            If Not CalcolaParametriMediPesati(it, pp.B, tga, so, dc, fimed, coemed, g1med, mgmed, rqdmed, eer) Then Return False

            ' calcola il nuovo angolo del cuneo.
            Dim betan As Double = 45.0 + fimed / 2.0
            Dim tgbn As Double = Math.Tan((betan * Math.PI) / 180.0)
            Dim LnoB As Double = (1 / 2.0 * pp.B) * tgbn ' nuova profondità del vertice.
            ' Relative change of the vertex depth; the loop stops once it is 1% or less. The
            ' stored results belong to the wedge just evaluated, whose angle comes from beta,
            ' not to betan.
            Dim varb As Double = Math.Abs((LoB - LnoB) / LoB) ' calcola l'eventuale variazione relativa.

            ' se opportuno, aggiorna i parametri medi del terreno e il cuneo.
            If varb > 0.01 Then
                beta = fimed
                numfor += 1
            Else
                ' calcolo arrivato a convergenza.
                m_fimed = fimed : m_coemed = coemed : m_g1med = g1med : m_mgmed = mgmed
                m_rqdmed = rqdmed
                ' m_acr receives LoB, the distance of vertex A from the footing centre along
                ' the normal. m_it keeps the intersections of this same wedge; its items hold
                ' a point, a layer index (Ele2) and a water table index (Ele3).
                m_alpha = alpha : m_acr = LoB : m_it = it
                m_vsb = pp.VersoreParalleloBase * 0.5 * pp.B : m_vsl = pp.VersoreParalleloLunghezza * 0.5 * pp.L
                ' Point 0 is the vertex A. Points 1 and 2 are the centre shifted by plus and
                ' minus half the base, so their midpoint is the centre again; Calcola relies
                ' on this.
                m_ptcr(0) = pv : m_ptcr(1) = po.Traslato(m_vsb) : m_ptcr(2) = po.Traslato((-1) * m_vsb)
                Exit Do
            End If
        Loop
        ' Reached only after 100 passes without the change falling to 1%. No wedge or average
        ' is stored in that case, so those fields keep their earlier values.
        If (numfor >= 100) Then
            eer.Errore("GeoDatiFondSupCapPortDrenata: cuneo di rottura non calcolabile.", Err.LivelloErrore.Errore)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Averages friction, cohesion, unit weight, G modulus and RQD over the wedge. Each segment
    ''' between consecutive intersections is weighted by its length times the wedge width at its
    ''' midpoint. At least two points are needed. A segment takes the layer recorded at its
    ''' upper point, and the last point only closes the last segment.
    ''' </summary>
    Private Function CalcolaParametriMediPesati(ByVal it() As GenTernaStr(Of G3dPunto, Integer, Integer), ByVal bcn As Double, ByVal tgacn As Double, ByVal so As IGeoSondaggioVerticale, ByVal dc As GeoDatiFondSupCasoCarico, ByRef fimed As Double, ByRef coemed As Double, ByRef g1med As Double, ByRef mgmed As Double, ByRef rqdmed As Double, ByVal eer As IErrAscoltatoreEsteso) As Boolean
        ' With no intersections there is no segment to average.
        If (it.Length < 1) Then
            eer.Errore("GeoDatiFondSupCapPortDrenata: cuneo di rottura non calcolabile.", Err.LivelloErrore.Errore)
            Return False
        End If

        ' calcola i parametri medi (ponderati) del cuneo.
        fimed = 0.0 : coemed = 0.0 : g1med = 0.0 : mgmed = 0.0 : rqdmed = 0.0
        Dim st As Double = 0.0
        For i As Integer = 0 To it.Length - 2
            ' controlla se il punto di intersezione individua uno strato di terreno.
            If (it(i).Ele2 < 0) Then
                eer.Errore("GeoDatiFondSupCapPortDrenata: terreno assente nel cuneo di rottura.", Err.LivelloErrore.Errore)
                Return False
            End If
            Dim pm As G3dPunto = G3d.PuntoMedio(it(i).Ele1, it(i + 1).Ele1, 0.5) ' trova il punto medio tra i due punti.
            ' Depth is measured from it(0), the top of the wedge. The width that follows is B
            ' − 2·depth/tan(alpha). Example: B = 2 m, tan alpha = 1, midpoint 0.5 m down gives
            ' a width of 2 − 1 = 1 m, so a 1 m segment weighs 1.
            Dim dacentro As Double = G3d.DistanzaPuntoPunto(it(0).Ele1, pm) ' distanza dal centro.
            Dim dl As Double = G3d.DistanzaPuntoPunto(it(i).Ele1, it(i + 1).Ele1) ' distanza tra i due punti.
            ' calcola la larghezza del cuneo alla profondità considerata.
            Dim hm As Double = bcn - 2 * dacentro / tgacn
            ' calcola il contributo al cuneo da parte del tratto preso in considerazione.
            Dim sta As Double = hm * dl : st += sta
            ' calcola i contributi medi pesati.
            Dim fi As Double = so.StratoInd(it(i).Ele2).FiMedio
            Dim coe As Double = so.StratoInd(it(i).Ele2).CoeMedio
            Dim g1 As Double = so.StratoInd(it(i).Ele2).Gd
            ' A non-negative Ele3 indexes a water table, and the segment then uses Gt minus Gw
            ' instead of Gd.
            If it(i).Ele3 >= 0 Then g1 = so.StratoInd(it(i).Ele2).Gt - so.FaldaInd(it(i).Ele3).Gw ' peso di volume immerso.
            Dim mgm As Double = so.StratoInd(it(i).Ele2).ModG1
            Dim rqd As Double = so.StratoInd(it(i).Ele2).RQD ' valore nominale del RQD.
            If (rqd <= 0.0) OrElse (rqd > 1.0) Then rqd = 1.0 ' nei casi in cui il valore del RQD non sia nominale, si assume 
            ' RQD=1 (che non comporta alcuna riduzione).
            If dc.UsaFsTerreno Then
                ' Partial factors act on each layer before averaging, so the means are of
                ' factored values. The G modulus and RQD are never factored.
                fi = dc.FsTerreno.FiCorretto(fi) ' applica coefficiente parziale dell'angolo d'attrito.
                coe = dc.FsTerreno.CoeCorretto(coe) ' applica coefficiente parziale della coesione.
                g1 = dc.FsTerreno.GtCorretto(g1) ' applica coefficiente parziale al peso di volume.
            End If
            fimed += fi * sta
            coemed += coe * sta
            g1med += g1 * sta
            mgmed += mgm * sta
            rqdmed += rqd * sta
        Next
        ' A total weight of zero or less occurs when no segment has positive width times
        ' length. Dividing by it would give no meaningful mean, so the wedge is rejected.
        If st <= 0.0 Then
            eer.Errore("GeoDatiFondSupCapPortDrenata: cuneo di rottura non calcolabile.", Err.LivelloErrore.Errore)
            Return False
        End If
        ' Example: weights 1 and 3 with angles 28° and 32° give (28 + 96)/4 = 31°.
        fimed /= st : coemed /= st : g1med /= st : mgmed /= st : rqdmed /= st
        Return True
    End Function

    ''' <summary>
    ''' Every field is compared exactly, doubles included, so results differing only by rounding
    ''' are unequal. m_it items are compared with Object.Equals.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If Not TypeOf obj Is GeoDatiFondSupCapPortDrenata Then Return False
        Dim o As GeoDatiFondSupCapPortDrenata = obj
        If m_cec <> o.m_cec Then Return False
        If m_it.Length <> o.m_it.Length Then Return False
        For i As Integer = 0 To m_it.Length - 1
            If Not Object.Equals(m_it(i), o.m_it(i)) Then Return False
        Next
        If m_fimed <> o.m_fimed Then Return False
        If m_coemed <> o.m_coemed Then Return False
        If m_g1med <> o.m_g1med Then Return False
        If m_mgmed <> o.m_mgmed Then Return False
        If m_rqdmed <> o.m_rqdmed Then Return False
        If m_alpha <> o.m_alpha Then Return False
        If m_acr <> o.m_acr Then Return False
        If m_ptcr.Length <> o.m_ptcr.Length Then Return False
        For i As Integer = 0 To m_ptcr.Length - 1
            If m_ptcr(i) <> o.m_ptcr(i) Then Return False
        Next
        If m_vsb <> o.m_vsb Then Return False
        If m_vsl <> o.m_vsl Then Return False

        If m_q1 <> o.m_q1 Then Return False
        If m_pzir <> o.m_pzir Then Return False
        If m_pzirc <> o.m_pzirc Then Return False
        If m_pzirs1v0 <> o.m_pzirs1v0 Then Return False
        If m_rcrqd <> o.m_rcrqd Then Return False

        If m_Nq <> o.m_Nq Then Return False
        If m_sq <> o.m_sq Then Return False
        If m_dq <> o.m_dq Then Return False
        If m_ibq <> o.m_ibq Then Return False
        If m_ilq <> o.m_ilq Then Return False
        If m_bq <> o.m_bq Then Return False
        If m_gq <> o.m_gq Then Return False
        If m_pq <> o.m_pq Then Return False
        If m_hq <> o.m_hq Then Return False

        If m_Nc <> o.m_Nc Then Return False
        If m_sc <> o.m_sc Then Return False
        If m_dc <> o.m_dc Then Return False
        If m_ibc <> o.m_ibc Then Return False
        If m_ilc <> o.m_ilc Then Return False
        If m_bc <> o.m_bc Then Return False
        If m_gc <> o.m_gc Then Return False
        If m_pc <> o.m_pc Then Return False
        If m_hc <> o.m_hc Then Return False

        If m_Ng <> o.m_Ng Then Return False
        If m_sg <> o.m_sg Then Return False
        If m_dg <> o.m_dg Then Return False
        If m_ibg <> o.m_ibg Then Return False
        If m_ilg <> o.m_ilg Then Return False
        If m_bg <> o.m_bg Then Return False
        If m_gg <> o.m_gg Then Return False
        If m_pg <> o.m_pg Then Return False
        If m_hg <> o.m_hg Then Return False

        If m_qlimg <> o.m_qlimg Then Return False
        If m_qlimc <> o.m_qlimc Then Return False
        If m_qlimq <> o.m_qlimq Then Return False
        If m_qlim <> o.m_qlim Then Return False

        If m_arid <> o.m_arid Then Return False
        If m_norlim <> o.m_norlim Then Return False
        If m_qapp <> o.m_qapp Then Return False
        If m_norapp <> o.m_norapp Then Return False
        If m_ok <> o.m_ok Then Return False
        If m_fsq <> o.m_fsq Then Return False

        Return True
    End Function

    Public Shared Operator =(ByVal a As GeoDatiFondSupCapPortDrenata, ByVal b As GeoDatiFondSupCapPortDrenata) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator
    Public Shared Operator <>(ByVal a As GeoDatiFondSupCapPortDrenata, ByVal b As GeoDatiFondSupCapPortDrenata) As Boolean
        Return Not (a = b)
    End Operator

    ' ------------------------------------------------------------ Interfaccia IXmlConvertibile

    ''' <summary>
    ''' Converte le informazioni di questa classe in formato Xml.
    ''' </summary>
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        ' Writes the version attribute first, then all values, then children in a fixed order:
        ' the m_it count, each item's point, layer index and water index, then m_ptcr, m_vsb
        ' and m_vsl. ConvertiDaXml reads children in exactly this order, so both must change
        ' together.
        wrt.WriteStartElement("GeoDatiFondSupCapPortDrenata", ns_uri)
        '
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        '
        wrt.WriteAttributeString("cec", ns_uri, XmlConvert.ToString(m_cec))
        wrt.WriteAttributeString("fimed", ns_uri, XmlConvert.ToString(m_fimed))
        wrt.WriteAttributeString("coemed", ns_uri, XmlConvert.ToString(m_coemed))
        wrt.WriteAttributeString("g1med", ns_uri, XmlConvert.ToString(m_g1med))
        wrt.WriteAttributeString("mgmed", ns_uri, XmlConvert.ToString(m_mgmed))
        wrt.WriteAttributeString("rqdmed", ns_uri, XmlConvert.ToString(m_rqdmed))
        wrt.WriteAttributeString("alpha", ns_uri, XmlConvert.ToString(m_alpha))
        wrt.WriteAttributeString("acr", ns_uri, XmlConvert.ToString(m_acr))
        wrt.WriteAttributeString("q1", ns_uri, XmlConvert.ToString(m_q1))
        wrt.WriteAttributeString("pzir", ns_uri, XmlConvert.ToString(m_pzir))
        wrt.WriteAttributeString("pzirc", ns_uri, XmlConvert.ToString(m_pzirc))
        wrt.WriteAttributeString("pzirs1v0", ns_uri, XmlConvert.ToString(m_pzirs1v0))
        wrt.WriteAttributeString("rcrqd", ns_uri, XmlConvert.ToString(m_rcrqd))
        wrt.WriteAttributeString("Nq", ns_uri, XmlConvert.ToString(m_Nq))
        wrt.WriteAttributeString("sq", ns_uri, XmlConvert.ToString(m_sq))
        wrt.WriteAttributeString("dq", ns_uri, XmlConvert.ToString(m_dq))
        wrt.WriteAttributeString("ibq", ns_uri, XmlConvert.ToString(m_ibq))
        wrt.WriteAttributeString("ilq", ns_uri, XmlConvert.ToString(m_ilq))
        wrt.WriteAttributeString("bq", ns_uri, XmlConvert.ToString(m_bq))
        wrt.WriteAttributeString("gq", ns_uri, XmlConvert.ToString(m_gq))
        wrt.WriteAttributeString("pq", ns_uri, XmlConvert.ToString(m_pq))
        wrt.WriteAttributeString("hq", ns_uri, XmlConvert.ToString(m_hq))
        wrt.WriteAttributeString("Nc", ns_uri, XmlConvert.ToString(m_Nc))
        wrt.WriteAttributeString("sc", ns_uri, XmlConvert.ToString(m_sc))
        wrt.WriteAttributeString("dc", ns_uri, XmlConvert.ToString(m_dc))
        wrt.WriteAttributeString("ibc", ns_uri, XmlConvert.ToString(m_ibc))
        wrt.WriteAttributeString("ilc", ns_uri, XmlConvert.ToString(m_ilc))
        wrt.WriteAttributeString("bc", ns_uri, XmlConvert.ToString(m_bc))
        wrt.WriteAttributeString("gc", ns_uri, XmlConvert.ToString(m_gc))
        wrt.WriteAttributeString("pc", ns_uri, XmlConvert.ToString(m_pc))
        wrt.WriteAttributeString("hc", ns_uri, XmlConvert.ToString(m_hc))
        wrt.WriteAttributeString("Ng", ns_uri, XmlConvert.ToString(m_Ng))
        wrt.WriteAttributeString("sg", ns_uri, XmlConvert.ToString(m_sg))
        wrt.WriteAttributeString("dg", ns_uri, XmlConvert.ToString(m_dg))
        wrt.WriteAttributeString("ibg", ns_uri, XmlConvert.ToString(m_ibg))
        wrt.WriteAttributeString("ilg", ns_uri, XmlConvert.ToString(m_ilg))
        wrt.WriteAttributeString("bg", ns_uri, XmlConvert.ToString(m_bg))
        wrt.WriteAttributeString("gg", ns_uri, XmlConvert.ToString(m_gg))
        wrt.WriteAttributeString("pg", ns_uri, XmlConvert.ToString(m_pg))
        wrt.WriteAttributeString("hg", ns_uri, XmlConvert.ToString(m_hg))
        wrt.WriteAttributeString("qlimg", ns_uri, XmlConvert.ToString(m_qlimg))
        wrt.WriteAttributeString("qlimc", ns_uri, XmlConvert.ToString(m_qlimc))
        wrt.WriteAttributeString("qlimq", ns_uri, XmlConvert.ToString(m_qlimq))
        wrt.WriteAttributeString("qlim", ns_uri, XmlConvert.ToString(m_qlim))
        wrt.WriteAttributeString("arid", ns_uri, XmlConvert.ToString(m_arid))
        wrt.WriteAttributeString("norlim", ns_uri, XmlConvert.ToString(m_norlim))
        wrt.WriteAttributeString("qapp", ns_uri, XmlConvert.ToString(m_qapp))
        wrt.WriteAttributeString("norapp", ns_uri, XmlConvert.ToString(m_norapp))
        wrt.WriteAttributeString("ok", ns_uri, XmlConvert.ToString(m_ok))
        wrt.WriteAttributeString("fsq", ns_uri, XmlConvert.ToString(m_fsq))
        '
        XmlConv.XmlEleIntegerSalva(wrt, ns_uri, m_it.Length)
        For i As Integer = 0 To m_it.Length - 1
            m_it(i).Ele1.ConvertiInXml(wrt, ns_uri)
            XmlConv.XmlEleIntegerSalva(wrt, ns_uri, m_it(i).Ele2)
            XmlConv.XmlEleIntegerSalva(wrt, ns_uri, m_it(i).Ele3)
        Next
        XmlConv.XmlTCollectionSalva(wrt, ns_uri, m_ptcr)
        m_vsb.ConvertiInXml(wrt, ns_uri)
        m_vsl.ConvertiInXml(wrt, ns_uri)
        '
        wrt.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Legge le informazioni di questa classe dal flusso in formato Xml.
    ''' </summary>
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        If (rdr.NodeType <> XmlNodeType.Element) OrElse (rdr.LocalName <> "GeoDatiFondSupCapPortDrenata") Then Throw New ErrXmlConvNomeElementoException("GeoDatiFondSupCapPortDrenata", rdr.LocalName)
        ' legge tutti gli attributi presenti.
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoDatiFondSupCapPortDrenata", "versione")
        If (rdr.Value <> "1.0") Then Throw New ErrXmlConvVersioneException("GeoDatiFondSupCapPortDrenata", rdr.Value)

        ' m_dg is set to 1 so that a missing "dg" attribute means no depth correction. Every
        ' other missing attribute keeps the value already in this instance, and unknown names
        ' are ignored.
        m_dg = 1.0 ' valore di default.

        While rdr.MoveToNextAttribute
            Select Case rdr.LocalName
                Case "cec" : m_cec = XmlConvert.ToBoolean(rdr.Value)
                Case "fimed" : m_fimed = XmlConvert.ToDouble(rdr.Value)
                Case "coemed" : m_coemed = XmlConvert.ToDouble(rdr.Value)
                Case "g1med" : m_g1med = XmlConvert.ToDouble(rdr.Value)
                Case "mgmed" : m_mgmed = XmlConvert.ToDouble(rdr.Value)
                Case "rqdmed" : m_rqdmed = XmlConvert.ToDouble(rdr.Value)
                Case "alpha" : m_alpha = XmlConvert.ToDouble(rdr.Value)
                Case "acr" : m_acr = XmlConvert.ToDouble(rdr.Value)

                Case "q1" : m_q1 = XmlConvert.ToDouble(rdr.Value)
                Case "pzir" : m_pzir = XmlConvert.ToDouble(rdr.Value)
                Case "pzirc" : m_pzirc = XmlConvert.ToDouble(rdr.Value)
                Case "pzirs1v0" : m_pzirs1v0 = XmlConvert.ToDouble(rdr.Value)
                Case "rcrqd" : m_rcrqd = XmlConvert.ToDouble(rdr.Value)

                Case "Nq" : m_Nq = XmlConvert.ToDouble(rdr.Value)
                Case "sq" : m_sq = XmlConvert.ToDouble(rdr.Value)
                Case "dq" : m_dq = XmlConvert.ToDouble(rdr.Value)
                Case "ibq" : m_ibq = XmlConvert.ToDouble(rdr.Value)
                Case "ilq" : m_ilq = XmlConvert.ToDouble(rdr.Value)
                Case "bq" : m_bq = XmlConvert.ToDouble(rdr.Value)
                Case "gq" : m_gq = XmlConvert.ToDouble(rdr.Value)
                Case "pq" : m_pq = XmlConvert.ToDouble(rdr.Value)
                Case "hq" : m_hq = XmlConvert.ToDouble(rdr.Value)

                Case "Nc" : m_Nc = XmlConvert.ToDouble(rdr.Value)
                Case "sc" : m_sc = XmlConvert.ToDouble(rdr.Value)
                Case "dc" : m_dc = XmlConvert.ToDouble(rdr.Value)
                Case "ibc" : m_ibc = XmlConvert.ToDouble(rdr.Value)
                Case "ilc" : m_ilc = XmlConvert.ToDouble(rdr.Value)
                Case "bc" : m_bc = XmlConvert.ToDouble(rdr.Value)
                Case "gc" : m_gc = XmlConvert.ToDouble(rdr.Value)
                Case "pc" : m_pc = XmlConvert.ToDouble(rdr.Value)
                Case "hc" : m_hc = XmlConvert.ToDouble(rdr.Value)

                Case "Ng" : m_Ng = XmlConvert.ToDouble(rdr.Value)
                Case "sg" : m_sg = XmlConvert.ToDouble(rdr.Value)
                Case "dg" : m_dg = XmlConvert.ToDouble(rdr.Value)
                Case "ibg" : m_ibg = XmlConvert.ToDouble(rdr.Value)
                Case "ilg" : m_ilg = XmlConvert.ToDouble(rdr.Value)
                Case "bg" : m_bg = XmlConvert.ToDouble(rdr.Value)
                Case "gg" : m_gg = XmlConvert.ToDouble(rdr.Value)
                Case "pg" : m_pg = XmlConvert.ToDouble(rdr.Value)
                Case "hg" : m_hg = XmlConvert.ToDouble(rdr.Value)

                Case "qlimg" : m_qlimg = XmlConvert.ToDouble(rdr.Value)
                Case "qlimc" : m_qlimc = XmlConvert.ToDouble(rdr.Value)
                Case "qlimq" : m_qlimq = XmlConvert.ToDouble(rdr.Value)
                Case "qlim" : m_qlim = XmlConvert.ToDouble(rdr.Value)

                Case "arid" : m_arid = XmlConvert.ToDouble(rdr.Value)
                Case "norlim" : m_norlim = XmlConvert.ToDouble(rdr.Value)
                Case "qapp" : m_qapp = XmlConvert.ToDouble(rdr.Value)
                Case "norapp" : m_norapp = XmlConvert.ToDouble(rdr.Value)
                Case "ok" : m_ok = XmlConvert.ToBoolean(rdr.Value)
                Case "fsq" : m_fsq = XmlConvert.ToDouble(rdr.Value)
            End Select
        End While
        rdr.MoveToElement()
        ' legge tutti gli elementi figli.
        Dim depth As Integer = rdr.Depth
        ' From here each step skips non-element nodes. Returning to the element's own depth
        ' ends the read early and leaves the remaining fields unchanged.
        rdr.Read() ' si posiziona sul primo figlio.
        If (rdr.Depth <= depth) Then Exit Sub ' esce se non ha figli.
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= depth Then Exit Sub
        Loop
        Dim nstr As Integer = XmlConv.XmlEleIntegerLeggi(rdr, ns_uri)
        ' The count comes from the file; a count of 0 gives an empty array.
        ReDim m_it(nstr - 1)
        For i As Integer = 0 To m_it.Length - 1
            m_it(i) = New GenTernaStr(Of G3dPunto, Integer, Integer)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= depth Then Exit Sub
            Loop
            m_it(i).Ele1.ConvertiDaXml(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= depth Then Exit Sub
            Loop
            m_it(i).Ele2 = XmlConv.XmlEleIntegerLeggi(rdr, ns_uri)
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= depth Then Exit Sub
            Loop
            m_it(i).Ele3 = XmlConv.XmlEleIntegerLeggi(rdr, ns_uri)
        Next
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= depth Then Exit Sub
        Loop
        m_ptcr = XmlConv.XmlTCollectionLeggi(Of G3dPunto)(rdr, ns_uri)
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= depth Then Exit Sub
        Loop
        m_vsb.ConvertiDaXml(rdr, ns_uri)
        Do While rdr.NodeType <> XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= depth Then Exit Sub
        Loop
        m_vsl.ConvertiDaXml(rdr, ns_uri)
        XmlConv.XmlEsciDaElemento(rdr, depth)
    End Sub

    ''' <summary>
    ''' Restituisce il nome dell'elemento XML che individua i dati in formato Xml di questa classe,
    ''' aggiungendovi il prefisso specificato.
    ''' </summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        ' With no prefix the bare element name is returned; otherwise it is "prefix:name".
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoDatiFondSupCapPortDrenata"
        Else
            Return ns_prefix & ":" & "GeoDatiFondSupCapPortDrenata"
        End If
    End Function

End Class ' GeoDatiFondSupCapPortDrenata.

' Computes the forces a soil wedge and free groundwater exert on a retaining wall, and samples the
' resulting thrust at points down the wall. DatiSpinta.CalcolaSpinta runs the stages in a fixed
' order: wall/terrain profiles, then sliding surface, then wedge (CalcolaCuneo), then wedge forces
' (DatiForze), then, when the water table is active, a water profile and its pressure forces
' (DatiForzeFalda). A failed stage clears the wedge results to Nothing, and the later stages and
' the resultant methods test for Nothing and skip. DatiForzePressioni repeats the whole DatiSpinta
' computation at each sample point and stores the elevation and resultant force of each, then
' derives pressures from them.
Option Strict On
Option Explicit On

Imports [IS] = Init.System
Imports IG = Init.Grafica
Imports IO = Init.OutBase

Imports Init.Risorse

Imports System.ComponentModel

Partial Public NotInheritable Class GeoMuroSpintaCuneo : Implements IErrAutoDiagnosi

  Partial Public NotInheritable Class DatiForze
    ''' <summary>
    ''' Returns one ForzeMensola per mensola of the wedge. It first fills weight and seismic forces
    ''' for every polygon, then adds each concentrated load and each equivalent point of each
    ''' distributed load to one polygon. That polygon is the one nearest the load point in the first
    ''' mensola whose ContieneCarico accepts the point within prec.
    ''' </summary>
    Private Function CalcolaForzeMensola( _
        ByVal dpro As DatiProfili, _
        ByVal str_ds As List(Of DatiStrato), ByVal str_dr As DatiRiempimento, ByVal fal_df As DatiFalda, _
        ByVal car_co As List(Of DatiCaricoConcentrato), ByVal car_di As List(Of DatiCaricoDistribuito), _
        ByVal daz As DatiAzioni, ByVal dc As DatiCuneo, ByVal osp As OpzioniSpinta, _
        ByVal prof As Double, ByVal prec As Double) As List(Of ForzeMensola)

      ' Entries are added in mensola order, so lfm(im) always corresponds to dc.Mensola(im) in the
      ' loops below.
      Dim lfm As New List(Of ForzeMensola)(dc.NumeroMensole)
      For im As Integer = 0 To dc.NumeroMensole - 1
        lfm.Add(New ForzeMensola(dc.Mensola(im)))
      Next

      For im As Integer = 0 To dc.NumeroMensole - 1
        For iv As Integer = 0 To dc.Mensola(im).NumeroPoligoni - 1
          Dim gd As Double = 0.0
          Dim gt As Double = 0.0
          ' Dry soil contributes only its dry weight. Wet soil adds the surplus Gt−Gd, weighted by
          ' the water coefficient. Any other material is treated as water, with gd = 0 and gt =
          ' Gw. The fill substitutions are evaluated at the x of the mensola's lower-left vertex,
          ' so they apply per mensola, not per polygon.
          Select Case dc.Mensola(im)(iv).Materiale
            Case MaterialePoligono.TerrenoAsciutto
              ' gd
              gd = str_ds(dc.Mensola(im)(iv).IndiceStrato).Gd
              gd = str_dr.SostituisciGd(gd, dc.Mensola(im).VerticeInfSin.x)
              ' gt - gd
              gt = 0.0
            Case MaterialePoligono.TerrenoBagnato
              ' gd
              gd = str_ds(dc.Mensola(im)(iv).IndiceStrato).Gd
              gd = str_dr.SostituisciGd(gd, dc.Mensola(im).VerticeInfSin.x)
              ' gt - gd
              Dim gt0 As Double = str_ds(dc.Mensola(im)(iv).IndiceStrato).Gt
              gt0 = str_dr.SostituisciGt(gt0, dc.Mensola(im).VerticeInfSin.x)
              Dim gd0 As Double = str_ds(dc.Mensola(im)(iv).IndiceStrato).Gd
              gd0 = str_dr.SostituisciGd(gd0, dc.Mensola(im).VerticeInfSin.x)
              ' Example: Gt = 20 and Gd = 16 give gt = 4. The polygon then weighs
              ' area·prof·(16·kTerreno + 4·kFalda).
              gt = gt0 - gd0
            Case Else
              gd = 0.0
              gt = fal_df.Gw
          End Select
          ' area
          Dim pa As Double = dc.Mensola(im)(iv).Area

          ' amplifica suolo e falda
          gd = pa * prof * _
               (gd * daz.CoefficienteTerrenoMensolaStatico + _
                gt * daz.CoefficienteFaldaMensolaStatico)
          ' associazione
          ' peso          
          lfm(im)(iv).PesoY = -gd
          ' carichi
          lfm(im)(iv).CarichiX = 0.0
          ' Loads start at zero here and are accumulated with += in the two load loops below.
          lfm(im)(iv).CarichiY = 0.0
          ' sisma
          lfm(im)(iv).SismaX = 0.0
          lfm(im)(iv).SismaY = 0.0
          ' gd now holds the polygon weight magnitude. Example: area 2, prof 1, Gd 18,
          ' coefficients 1 give PesoY = −36. With Kh = 0.1 that gives SismaX = −3.6, and with Kv =
          ' 0.05 it gives SismaY = 1.8.
          If daz.SismaAttivo Then
            lfm(im)(iv).SismaX = -gd * daz.SismaKh
            lfm(im)(iv).SismaY = gd * daz.SismaKv
          End If
        Next
      Next

      ' conta aggiunta CARICHI CONCENTRATI 
      For ic As Integer = 0 To car_co.Count - 1
        For im As Integer = 0 To dc.NumeroMensole - 1
          ' The Exit For at the end of this block stops the search at the first mensola that
          ' contains the point, so each load is counted at most once.
          Dim contiene_carico As Boolean = dc.Mensola(im).ContieneCarico(car_co(ic).Punto, prec)
          If contiene_carico Then
            ' indice del poligono
            Dim ip As Integer = dc.Mensola(im).PoligonoVicino(car_co(ic).Punto, True)
            ' When no polygon is found, the load is dropped entirely, because Exit For also leaves
            ' the mensola loop.
            If ip < 0 Then Exit For
            ' carichi equivalenti
            ' componente lungo il piano
            Dim cc_stat As Double = car_co(ic).CoefficienteMensolaStatico
            Dim cc_vet As G2dVettore = car_co(ic).Forza
            ' Static components are the load vector scaled by its static mensola coefficient and
            ' by prof.
            lfm(im)(ip).CarichiX += cc_vet.u * cc_stat * prof
            lfm(im)(ip).CarichiY += cc_vet.v * cc_stat * prof
            If daz.SismaAttivo Then
              Dim cc_sism As Double = car_co(ic).CoefficienteMensolaSismico
              ' Both seismic increments are proportional to the load's v component, scaled by the
              ' seismic coefficient, prof, and Kh or Kv.
              lfm(im)(ip).SismaX += cc_vet.v * cc_sism * prof * daz.SismaKh
              lfm(im)(ip).SismaY += -cc_vet.v * cc_sism * prof * daz.SismaKv
            End If
            ' trovato la mensola
            Exit For
          End If
        Next im
      Next ic

      ' conta aggiunta CARICHI DISTRIBUITI 
      For id As Integer = 0 To car_di.Count - 1
        ' Each distributed load is handled through its equivalent point vectors. Every point is
        ' placed independently, exactly as a concentrated load is.
        Dim cc() As G2dVettApp = car_di(id).CarichiEquivalenti
        For i As Integer = 0 To cc.Length - 1
          For im As Integer = 0 To dc.NumeroMensole - 1
            Dim contiene_carico As Boolean = dc.Mensola(im).ContieneCarico(cc(i).Punto, prec)
            If contiene_carico Then
              ' indice del poligono
              Dim ip As Integer = dc.Mensola(im).PoligonoVicino(cc(i).Punto, True)
              If ip < 0 Then Exit For
              ' carichi equivalenti
              ' componente lungo il piano
              Dim cc_stat As Double = car_di(id).CoefficienteMensolaStatico
              Dim cc_vet As G2dVettore = cc(i).Vettore
              lfm(im)(ip).CarichiX += cc_vet.u * cc_stat * prof
              lfm(im)(ip).CarichiY += cc_vet.v * cc_stat * prof
              If daz.SismaAttivo Then
                Dim cc_sism As Double = car_di(id).CoefficienteMensolaSismico
                lfm(im)(ip).SismaX += cc_vet.v * cc_sism * prof * daz.SismaKh
                lfm(im)(ip).SismaY += -cc_vet.v * cc_sism * prof * daz.SismaKv
              End If
              ' trovato la mensola
              Exit For
            End If
          Next im
        Next i
      Next id

      Return lfm

    End Function


  End Class

  ''' <summary>
  ''' Holds the groundwater pressure forces acting along a water profile. There is one force and one
  ''' application point per profile segment.
  ''' </summary>
  Public NotInheritable Class DatiForzeFalda

    ''' <summary>
    ''' Remains Nothing until Calcola runs, so MuroFalda returns Nothing for an object built with
    ''' the parameterless constructor.
    ''' </summary>
    Private m_fmf As ForzeMuroFalda = Nothing

    Friend Sub New()

    End Sub

    Friend Sub New( _
      ByVal dpro As DatiProfiloFalda, ByVal fal_df As DatiFalda, _
      ByVal daz As DatiAzioni, ByVal prof As Double, ByVal prec As Double)

      Me.New()

      ' The parameterised constructor computes the forces immediately.
      Calcola(dpro, fal_df, daz, prof, prec)

    End Sub

    Public ReadOnly Property MuroFalda() As ForzeMuroFalda
      Get
        Return m_fmf
      End Get
    End Property

    ' calcolo
    ' Calcola
    Friend Sub Calcola( _
      ByVal dpro As DatiProfiloFalda, ByVal fal_df As DatiFalda, _
      ByVal daz As DatiAzioni, ByVal prof As Double, ByVal prec As Double)

      ' inizializza
      ' inizializza valori
      m_fmf = New ForzeMuroFalda(dpro)

      ' calcolo
      For i As Integer = 0 To dpro.ProfiloFalda.NumVertici - 2

        ' Vertices are taken in reverse, so each segment runs from vertex i+1 to vertex i. The
        ' direction of the force and the position formula below depend on this order.
        Dim v0 As G2dPunto = dpro.ProfiloFalda.Vertice(i + 1)
        Dim v1 As G2dPunto = dpro.ProfiloFalda.Vertice(i)

        ' Even when the water table is inactive, each segment gets an entry, a zero force at its
        ' midpoint, so the indices stay aligned with the profile segments.
        If Not fal_df.Attiva Then

          m_fmf.Punto(i) = G2d.PuntoMedio(v0, v1, 0.5)
          m_fmf(i) = G2dVettore.Zero

        Else

          Dim gt As Double = fal_df.Gw * daz.CoefficienteFaldaCuneoStatico

          ' Hydrostatic pressure at each end is the scaled water unit weight times the depth below
          ' the water level. Example: Gw 10, coefficient 1, level 5, v0.y = 2 and v1.y = 4 give
          ' pr0 = 30 and pr1 = 10.
          Dim pr0 As Double = gt * (fal_df.Quota(v0.x) - v0.y)
          Dim pr1 As Double = gt * (fal_df.Quota(v1.x) - v1.y)

          ' vettore spinta
          Dim vf As New G2dVettore(v0, v1)
          ' The segment vector is turned by Ruota270a and scaled by the mean end pressure times
          ' prof. The result is the trapezoidal pressure resultant for the segment.
          vf.Ruota270a()
          vf.MoltScal((0.5 * (pr0 + pr1)) * prof)

          m_fmf(i) = vf

          ' posizione spinta
          Dim vp As New G2dVettore(v0, v1)
          ' The application point is the trapezoid centroid, at a fraction
          ' (2·pr1+pr0)/(3·(pr0+pr1)) of the way from v0. With pr0 = 30 and pr1 = 10 this is
          ' 50/120 ≈ 0.417, nearer the high-pressure end. When the pressure sum is within prec,
          ' the midpoint is used instead to avoid dividing by nearly zero.
          If Math.Abs(pr0 + pr1) > prec Then
            vp.MoltScal((2 * pr1 + pr0) / (3 * (pr1 + pr0)))
          Else
            vp.MoltScal(1.0 / 2.0)
          End If
          m_fmf.Punto(i) = v0 + vp

        End If

      Next

    End Sub

  End Class

  ''' <summary>
  ''' Holds one complete thrust calculation: profiles, sliding surface, wedge, wedge forces, and the
  ''' optional free-water profile and forces. Each field depends on the one before it, and Svuota
  ''' resets them all together.
  ''' </summary>
  Public NotInheritable Class DatiSpinta

    ' indici vertice con ordinata minima del profilo del muro di calcolo
    Private m_pc_murc As G2dPunto
    ''' <summary>
    ''' The last vertex of the calculation wall profile (m_pc_murc) and the index of its last
    ''' segment (m_ic_murc). Together they form the starting point handed to the sliding-surface
    ''' search.
    ''' </summary>
    Private m_ic_murc As Integer

    ' dati cuneo
    Private m_dpro As DatiProfili
    Private m_dssc As DatiSuperficieScivolamento
    Private m_dc As DatiCuneo
    ' risultante forze cuneo
    Private m_df As DatiForze

    ' profilo falda esterna libera
    Private m_dprof As DatiProfiloFalda
    ' dati forza falda esterna libera
    Private m_dff As DatiForzeFalda

    ' costruttore
    Public Sub New()

      ' inizializza
      Svuota()

    End Sub

    ' proprieta`
    ' Profili
    Public ReadOnly Property Profili As DatiProfili
      Get
        Return m_dpro
      End Get
    End Property
    ' SuperficieScivolamento
    Public ReadOnly Property SuperficieScivolamento As DatiSuperficieScivolamento
      Get
        Return m_dssc
      End Get
    End Property
    ' Cuneo
    Public ReadOnly Property Cuneo As DatiCuneo
      Get
        Return m_dc
      End Get
    End Property
    ' Forze
    Public ReadOnly Property Forze As DatiForze
      Get
        Return m_df
      End Get
    End Property
    ' ProfiloFaldaLibera
    Public ReadOnly Property ProfiloFaldaLibera() As DatiProfiloFalda
      Get
        Return m_dprof
      End Get
    End Property
    ' ForzeFaldaLibera
    Public ReadOnly Property ForzeFaldaLibera() As DatiForzeFalda
      Get
        Return m_dff
      End Get
    End Property
    ' calcolo
    ' CalcolaCuneo
    Friend Sub CalcolaCuneo( _
      ByVal prf_mur As G2dPolilinea, ByVal prf_ter As G2dPolilinea, _
      ByVal str_ds As List(Of DatiStrato), ByVal str_dr As DatiRiempimento, ByVal fal_df As DatiFalda, _
      ByVal yssc As Double, ByVal osp As OpzioniSpinta, ByVal prec As Double)

      ' calcola
      Dim ipc As Integer
      Dim pc As G2dPunto
      ' Finds where the horizontal line at yssc cuts the wall profile. A negative segment index
      ' means the line does not cut the profile, and all results are cleared.
      IntersecaProfiloMuroConRettaOrizzontale(prf_mur, yssc, pc, ipc, prec)
      If ipc < 0 Then
        Svuota() : Exit Sub
      End If

      ' calcola cuneo
      CalcolaCuneo(prf_mur, prf_ter, str_ds, str_dr, fal_df, pc, ipc, osp, prec)

    End Sub

    ' CalcolaCuneo
    Friend Sub CalcolaCuneo( _
      ByVal prf_mur As G2dPolilinea, ByVal prf_ter As G2dPolilinea, _
      ByVal str_ds As List(Of DatiStrato), ByVal str_dr As DatiRiempimento, ByVal fal_df As DatiFalda, _
      ByVal pc_mur As G2dPunto, ByVal ic_mur As Integer, ByVal osp As OpzioniSpinta, ByVal prec As Double)

      ' inizializza
      ' dati profilo
      m_dpro = New DatiProfili(prf_mur, pc_mur, ic_mur, prf_ter, str_ds, str_dr, osp, prec)
      ' A profile with fewer than two vertices has no segment to start a wedge from.
      If m_dpro.ProfiloMuroCalcolo.NumVertici < 2 Then
        Svuota() : Exit Sub
      End If
      ' memorizza indici vertice con ordinata minima del profilo del muro di calcolo
      m_pc_murc = m_dpro.ProfiloMuroCalcolo.Vertice(m_dpro.ProfiloMuroCalcolo.NumVertici - 1)
      m_ic_murc = m_dpro.ProfiloMuroCalcolo.NumVertici - 2
      ' dati superficie di scivolamento
      m_dssc = New DatiSuperficieScivolamento()
      ' When no sliding surface is found, everything is cleared, so m_dc stays Nothing and callers
      ' detect the failure.
      Dim trov As Boolean = m_dssc.Calcola(m_dpro, m_pc_murc, m_ic_murc, str_ds, str_dr, osp, prec)
      If Not trov Then
        Svuota() : Exit Sub
      End If
      ' dati cuneo
      m_dc = New DatiCuneo(m_dpro, m_dssc, str_ds, fal_df, prec)

    End Sub

    ' calcolo
    ' CalcolaSpinta
    Friend Sub CalcolaSpinta( _
      ByVal prf_mur As G2dPolilinea, ByVal prf_ter As G2dPolilinea, _
      ByVal str_ds As List(Of DatiStrato), ByVal str_dr As DatiRiempimento, ByVal fal_df As DatiFalda, _
      ByVal car_co As List(Of DatiCaricoConcentrato), ByVal car_di As List(Of DatiCaricoDistribuito), _
      ByVal daz As DatiAzioni, _
      ByVal prof As Double, ByVal yssc As Double, _
      ByVal osp As OpzioniSpinta, ByVal prec As Double)

      ' calcola cuneo
      CalcolaCuneo(prf_mur, prf_ter, str_ds, str_dr, fal_df, yssc, osp, prec)
      ' Each failure path in CalcolaCuneo calls Svuota, so a Nothing here means the wedge failed.
      ' In that case errf also leaves m_df Nothing, and the free-water part below still runs.
      If m_dpro Is Nothing OrElse m_dssc Is Nothing OrElse m_dc Is Nothing Then GoTo errf

      ' forze
      m_df = New DatiForze(m_dpro, m_dssc, m_dc, str_ds, str_dr, fal_df, car_co, car_di, daz, osp, prof, prec)

      GoTo finef
errf:
      m_dpro = Nothing
      m_dssc = Nothing
      m_dc = Nothing
      m_df = Nothing
finef:

      ' inizializza
      m_dprof = Nothing
      ' Water results are reset on every call, so results from an earlier call never remain when
      ' the water table is inactive or no profile applies.
      m_dff = Nothing

      ' controlli
      If Not fal_df.Attiva Then Exit Sub

      ' calcola
      ' profilo falda
      If m_dpro IsNot Nothing AndAlso m_dpro.ProfiloMuroCalcolo.NumVertici > 0 Then
        ' se il profilo del muro ha vertici
        ' quota minore
        Dim v As G2dPunto = m_dpro.ProfiloMuroCalcolo.Vertice(0)
        ' A water profile is built from the first vertex of the calculation wall profile, but only
        ' when that vertex lies below the water level at its x.
        If v.y < fal_df.Quota(m_dpro.ProfiloMuroCalcolo.Vertice(0).x) Then
          m_dprof = New DatiProfiloFalda(prf_mur, m_dpro.ProfiloMuroCalcolo.Vertice(0), fal_df, prec)
        End If
      Else
        ' non ha un profilo muro calcolo con vertici
        ' calcola l'intersezione della retta orizzontale ed il profilo del muro
        Dim pc As G2dPunto, ipc As Integer
        ' Without a usable wedge profile, the start point is recomputed from the horizontal line
        ' at yssc. Water forces then apply only if that point is below the water level.
        IntersecaProfiloMuroConRettaOrizzontale(prf_mur, yssc, pc, ipc, prec)
        If ipc < 0 Then Exit Sub
        ' controlli
        If yssc >= fal_df.Quota(pc.x) Then Exit Sub
        ' calcola
        m_dprof = New DatiProfiloFalda(prf_mur, pc, fal_df, prec)
      End If

      ' forza
      If m_dprof IsNot Nothing Then
        ' DatiForzeFalda is created only when a water profile exists. Otherwise m_dff stays
        ' Nothing and the resultant methods skip the water forces.
        m_dff = New DatiForzeFalda( _
          m_dprof, fal_df, _
          daz, prof, prec)
      End If

    End Sub

    ' CalcolaSpinta
    Friend Sub CalcolaSpinta( _
      ByVal prf_mur As G2dPolilinea, ByVal prf_ter As G2dPolilinea, _
      ByVal str_ds As List(Of DatiStrato), ByVal str_dr As DatiRiempimento, ByVal fal_df As DatiFalda, _
      ByVal car_co As List(Of DatiCaricoConcentrato), ByVal car_di As List(Of DatiCaricoDistribuito), _
      ByVal daz As DatiAzioni, ByVal prof As Double, _
      ByVal pc_mur As G2dPunto, ByVal ic_mur As Integer, _
      ByVal osp As OpzioniSpinta, ByVal prec As Double)

      ' calcola cuneo
      CalcolaCuneo(prf_mur, prf_ter, str_ds, str_dr, fal_df, pc_mur, ic_mur, osp, prec)
      ' Unlike the yssc overload, the wedge starts from the given pc_mur and ic_mur. Without a
      ' wedge, the water profile starts from pc_mur itself instead of from a new intersection.
      If m_dpro Is Nothing OrElse m_dssc Is Nothing OrElse m_dc Is Nothing Then GoTo errf

      ' forze
      m_df = New DatiForze(m_dpro, m_dssc, m_dc, str_ds, str_dr, fal_df, car_co, car_di, daz, osp, prof, prec)

      GoTo finef
errf:
      m_dpro = Nothing
      m_dssc = Nothing
      m_dc = Nothing
      m_df = Nothing
finef:

      ' inizializza
      m_dprof = Nothing
      m_dff = Nothing

      ' controlli
      If Not fal_df.Attiva Then Exit Sub

      ' calcola
      ' profilo falda
      If m_dpro IsNot Nothing AndAlso m_dpro.ProfiloMuroCalcolo.NumVertici > 0 Then
        ' se il profilo del muro ha vertici
        ' quota minore
        Dim v As G2dPunto = m_dpro.ProfiloMuroCalcolo.Vertice(0)
        If v.y < fal_df.Quota(m_dpro.ProfiloMuroCalcolo.Vertice(0).x) Then
          m_dprof = New DatiProfiloFalda(prf_mur, m_dpro.ProfiloMuroCalcolo.Vertice(0), fal_df, prec)
        End If
      Else
        ' non ha un profilo muro calcolo con vertici
        ' controlli
        If pc_mur.y >= fal_df.Quota(pc_mur.x) Then Exit Sub
        ' calcola
        m_dprof = New DatiProfiloFalda(prf_mur, pc_mur, fal_df, prec)
      End If

      ' forza
      If m_dprof IsNot Nothing Then
        m_dff = New DatiForzeFalda( _
          m_dprof, fal_df, _
          daz, prof, prec)
      End If

    End Sub

    ' Svuota
    Friend Sub Svuota()

      ' indici vertice con ordinata minima del profilo del muro di calcolo
      m_pc_murc = G2dPunto.Zero
      ' Resets every result to its empty state, so all getters return Nothing until a calculation
      ' succeeds.
      m_ic_murc = 0

      ' dati cuneo
      m_dpro = Nothing    ' profili
      m_dssc = Nothing    ' superficie scivolamento
      m_dc = Nothing      ' cuneo
      m_df = Nothing      ' forze cuneo
      m_dprof = Nothing
      m_dff = Nothing

    End Sub

    ' ForzaRisultante
    Public Function ForzaRisultante() As G2dVettore

      ' inizializza
      Dim ris As G2dVettore = G2dVettore.Zero

      ' controlla
      If m_df Is Nothing Then GoTo altro

      ' conta le forze
      ' forze del muro spinte
      ris += m_df.MuroSpinte.ForzaRisultante
      ' forze del muro mensole
      For i As Integer = 0 To m_df.MuroMensole.Numero - 1
        ' Each mensola force is added on top of the MuroSpinte resultant.
        ris += m_df.MuroMensole(i)
      Next

' Also reached directly when no wedge forces exist, so water forces are still summed after a wedge
' failure.
altro:

      ' controlla
      If m_dff Is Nothing Then GoTo fine

      ' forze del muro falda
      ris += m_dff.MuroFalda.ForzaRisultante

fine:

      ' Returns G2dVettore.Zero when neither wedge nor water forces exist.
      Return ris

    End Function

    ' ForzaRisultante
    Public Function ForzaRisultante( _
      ByVal tde As IEnumerable(Of G2dSegmento), ByVal prec As Double) As G2dVettore

      ' inizializza
      Dim ris As G2dVettore = G2dVettore.Zero

      ' controlla
      If m_df Is Nothing Then GoTo altro

      ' conta le forze
      ' forze del muro spinte
      For i As Integer = 0 To m_df.MuroSpinte.Numero - 1
        ' conta solo se non fa parte del terrapieno
        Dim cont As Boolean = True
        ' A force is excluded when its point lies within prec of any segment in tde. Squared
        ' distances are compared, so prec 0.01 gives a threshold of 0.0001. An empty tde excludes
        ' nothing.
        For Each td As G2dSegmento In tde
          If G2d.DistanzaPuntoSegmento2(m_df.MuroSpinte.Punto(i), td.p0, td.p1) <= (prec * prec) Then
            cont = False
            Exit For
          End If
        Next td
        If cont Then
          ' In this overload, each MuroSpinte point contributes its Reazione plus its own force.
          ris += m_df.MuroSpinte.Reazione(i)
          ris += m_df.MuroSpinte(i)
        End If
      Next
      ' forze del muro mensole
      For i As Integer = 0 To m_df.MuroMensole.Numero - 1
        ' conta solo se non fa parte del terrapieno
        Dim cont As Boolean = True
        For Each td As G2dSegmento In tde
          If G2d.DistanzaPuntoSegmento2(m_df.MuroMensole.Punto(i), td.p0, td.p1) <= (prec * prec) Then
            cont = False
            Exit For
          End If
        Next td
        If cont Then
          ris += m_df.MuroMensole(i)
        End If
      Next

' Water forces are filtered against tde with the same distance test, even when no wedge forces
' exist.
altro:

      ' controlla
      If m_dff Is Nothing Then GoTo fine

      ' forze del muro falda
      For i As Integer = 0 To m_dff.MuroFalda.Numero - 1
        ' conta solo se non fa parte del terrapieno
        Dim cont As Boolean = True
        For Each td As G2dSegmento In tde
          If G2d.DistanzaPuntoSegmento2(m_dff.MuroFalda.Punto(i), td.p0, td.p1) <= (prec * prec) Then
            cont = False
            Exit For
          End If
        Next td
        If cont Then
          ris += m_dff.MuroFalda(i)
        End If
      Next

fine:

      ' Returns zero when nothing is present or everything is excluded.
      Return ris

    End Function

    ' ForzaMensola
    Public Function ForzaMensola(ByVal pm0 As G2dPunto, ByVal pm1 As G2dPunto, ByVal prec As Double) As G2dVettApp

      ' inizializza
      Dim ris As G2dVettApp = G2dVettApp.Zero

      ' controlla
      If m_df Is Nothing Then GoTo altro

      ' conta le forze
      ' forze del muro mensole
      For i As Integer = 0 To m_df.MuroMensole.Numero - 1
        ' conta solo se e' tra i punti della mensola
        If G2d.DistanzaPuntoSegmento2(m_df.MuroMensole.Punto(i), pm0, pm1) <= (prec * prec) Then
          ' Sums, as applied vectors, the mensola and water forces whose points lie within prec of
          ' segment pm0–pm1.
          ris += New G2dVettApp(m_df.MuroMensole.Punto(i), m_df.MuroMensole(i))
        End If
      Next

altro:

      ' controlla
      If m_dff Is Nothing Then GoTo fine

      ' forze del muro falda
      For i As Integer = 0 To m_dff.MuroFalda.Numero - 1
        ' conta solo se e' tra i punti della mensola
        If G2d.DistanzaPuntoSegmento2(m_dff.MuroFalda.Punto(i), pm0, pm1) <= (prec * prec) Then
          ris += New G2dVettApp(m_dff.MuroFalda.Punto(i), m_dff.MuroFalda(i))
        End If
      Next

fine:

      ' Returns G2dVettApp.Zero when no force lies on the segment.
      Return ris

    End Function

  End Class

  Partial Public NotInheritable Class DatiForzePressioni
    ''' <summary>
    ''' Parallel arrays sharing one index: the sample elevation, the resultant force at that
    ''' elevation, and the pressure computed from them.
    ''' </summary>
    Private m_lqy() As Double
    Private m_lfo() As G2dVettore
    Private m_lpr() As G2dVettore

    ''' <summary>
    ''' The arrays stay Nothing until Calcola runs. The MinMax methods check for this, but the
    ''' indexed properties and Numero do not.
    ''' </summary>
    Friend Sub New()
      ' inizializza
      m_lqy = Nothing
      m_lfo = Nothing
      m_lpr = Nothing
    End Sub

    ''' <summary>
    ''' Runs the full sampling immediately.
    ''' </summary>
    Friend Sub New( _
      ByVal prf_mur As G2dPolilinea, ByVal prf_ter As G2dPolilinea, _
      ByVal str_ds As List(Of DatiStrato), ByVal str_dr As DatiRiempimento, ByVal fal_df As DatiFalda, _
      ByVal car_co As List(Of DatiCaricoConcentrato), ByVal car_di As List(Of DatiCaricoDistribuito), _
      ByVal daz As DatiAzioni, ByVal prof As Double, ByVal dmax As Double, _
      ByVal osp As OpzioniSpinta, ByVal prec As Double)

      ' inizializza
      Me.New()

      ' calcola
      Calcola(prf_mur, prf_ter, str_ds, str_dr, fal_df, car_co, car_di, daz, prof, dmax, osp, prec)

    End Sub

    ' proprieta`
    ' Quota
    Default Public ReadOnly Property Quota(ByVal i As Integer) As Double
      Get
        ' The default indexer returns the elevation of sample i.
        Return m_lqy(i)
      End Get
    End Property
    ' ForzaX
    Public ReadOnly Property ForzaX(ByVal i As Integer) As Double
      Get
        Return m_lfo(i).u
      End Get
    End Property
    ' ForzaY
    Public ReadOnly Property ForzaY(ByVal i As Integer) As Double
      Get
        Return m_lfo(i).v
      End Get
    End Property
    ' PressioneX
    Public ReadOnly Property PressioneX(ByVal i As Integer) As Double
      Get
        Return m_lpr(i).u
      End Get
    End Property
    ' PressioneY
    Public ReadOnly Property PressioneY(ByVal i As Integer) As Double
      Get
        Return m_lpr(i).v
      End Get
    End Property
    ' Numero
    Public ReadOnly Property Numero() As Integer
      Get
        ' The number of samples. It equals the number of elevations appended in Calcola.
        Return m_lqy.Length
      End Get
    End Property
    ' ForzaXMinMax
    Public Sub ForzaXMinMax(ByRef fxmin As Double, ByRef fxmax As Double)
      ' inizializza
      fxmin = 0 : fxmax = 0
      ' Returns 0 for both the minimum and maximum when there is no data. Otherwise it scans all
      ' samples, starting from the first value.
      If m_lqy Is Nothing Then Exit Sub
      If m_lfo Is Nothing Then Exit Sub
      If m_lfo.Length <= 0 Then Exit Sub
      ' inizializza
      fxmin = m_lfo(0).u : fxmax = m_lfo(0).u
      For i As Integer = 0 To m_lfo.Length - 1
        fxmin = Math.Min(fxmin, m_lfo(i).u)
        fxmax = Math.Max(fxmax, m_lfo(i).u)
      Next i
    End Sub
    ' ForzaYMinMax
    Public Sub ForzaYMinMax(ByRef fymin As Double, ByRef fymax As Double)
      ' inizializza
      fymin = 0 : fymax = 0
      If m_lqy Is Nothing Then Exit Sub
      If m_lfo Is Nothing Then Exit Sub
      If m_lfo.Length <= 0 Then Exit Sub
      ' inizializza
      fymin = m_lfo(0).v : fymax = m_lfo(0).v
      For i As Integer = 0 To m_lfo.Length - 1
        fymin = Math.Min(fymin, m_lfo(i).v)
        fymax = Math.Max(fymax, m_lfo(i).v)
      Next i
    End Sub
    ' PressioneXMinMax
    Public Sub PressioneXMinMax(ByRef pxmin As Double, ByRef pxmax As Double)
      ' inizializza
      pxmin = 0 : pxmax = 0
      ' Returns zeros when the pressure data is missing or empty.
      If m_lqy Is Nothing Then Exit Sub
      If m_lpr Is Nothing Then Exit Sub
      If m_lpr.Length <= 0 Then Exit Sub
      pxmin = m_lpr(0).u : pxmax = m_lpr(0).u
      For i As Integer = 0 To m_lfo.Length - 1
        pxmin = Math.Min(pxmin, m_lpr(i).u)
        pxmax = Math.Max(pxmax, m_lpr(i).u)
      Next i
    End Sub
    ' PressioneYMinMax
    Public Sub PressioneYMinMax(ByRef pymin As Double, ByRef pymax As Double)
      ' inizializza
      pymin = 0 : pymax = 0
      If m_lqy Is Nothing Then Exit Sub
      If m_lpr Is Nothing Then Exit Sub
      If m_lpr.Length <= 0 Then Exit Sub
      pymin = m_lpr(0).v : pymax = m_lpr(0).v
      For i As Integer = 0 To m_lfo.Length - 1
        pymin = Math.Min(pymin, m_lpr(i).v)
        pymax = Math.Max(pymax, m_lpr(i).v)
      Next i
    End Sub

    ' calcolo
    ' Calcola
    Friend Sub Calcola( _
      ByVal prf_mur As G2dPolilinea, ByVal prf_ter As G2dPolilinea, _
      ByVal str_ds As List(Of DatiStrato), ByVal str_dr As DatiRiempimento, ByVal fal_df As DatiFalda, _
      ByVal car_co As List(Of DatiCaricoConcentrato), ByVal car_di As List(Of DatiCaricoDistribuito), _
      ByVal daz As DatiAzioni, ByVal prof As Double, ByVal dmax As Double, _
      ByVal osp As OpzioniSpinta, ByVal prec As Double)

      ' inizializza 
      ' profili
      Dim dpro As New DatiProfili(prf_mur, prf_mur.Vertice(prf_mur.NumVertici - 1), prf_mur.NumVertici - 2, prf_ter, str_ds, str_dr, osp, prec)
      ' inizializza
      Dim lqy As New List(Of Double)
      ' Filled in step with lqy, so every elevation has exactly one force.
      Dim lfo As New List(Of G2dVettore)

      ' itera i vertici del profilo del muro
      For i As Integer = 0 To dpro.ProfiloMuro.NumVertici - 2

        ' The segment runs from vertex i to vertex i+1, and only segments that descend from v0 to
        ' v1 are sampled.
        Dim v0 As G2dPunto = dpro.ProfiloMuro.Vertice(i)
        Dim v1 As G2dPunto = dpro.ProfiloMuro.Vertice(i + 1)
        ' Horizontal and rising segments add no samples.
        If v0.y <= v1.y Then Continue For

        If lqy.Count > 0 Then
          ' Keeps the elevations strictly non-increasing. A segment lying wholly at or above the
          ' last recorded elevation is skipped, and one that starts above it is cut by
          ' interpolation. Example: last 3, v0 = (0,5), v1 = (1,1) gives v0 = (1,1)+(−1,4)·(2/4) =
          ' (0.5,3).
          If v1.y >= lqy(lqy.Count - 1) Then Continue For
          If v0.y > lqy(lqy.Count - 1) Then v0 = v1 + (v0 - v1) * ((lqy(lqy.Count - 1) - v1.y) / (v0.y - v1.y))
        End If

        ' Segments where the wall is detached get a zero force at both ends and no wedge
        ' calculation.
        If dpro.MaterialeProfiloMuro(i) = MaterialeContatto.MuroDistacco Then
          lqy.Add(v0.y) : lqy.Add(v1.y)
          lfo.Add(G2dVettore.Zero) : lfo.Add(G2dVettore.Zero)
          Continue For
        End If

        ' delta y
        Dim dyl As Double = v0.y - v1.y

        ' numero suddivisioni
        Dim ndv As Integer = 2
        ' By default only the two ends are sampled. Example: dyl 5 and dmax 2 give ndv = 1+3 = 4,
        ' so the samples fall at u = 0, 1/3, 2/3 and 1. A dmax at or below prec disables the
        ' subdivision.
        If dmax > prec AndAlso dyl > dmax Then
          ndv = 1 + CInt(Math.Ceiling(dyl / dmax))
        End If

        ' The first sample of a segment that continues from the previous segment's end repeats the
        ' last elevation, so equal consecutive elevations can occur.
        For iv As Integer = 0 To ndv - 1

          ' punto
          Dim vp As New G2dPunto(0.0, 0.0)
          ' codici
          If iv = 0 Then           ' primo punto
            vp = v0
          ElseIf iv = ndv - 1 Then  ' ultimo punto
            vp = v1
          Else
            ' The / operator here is floating-point division, so u spans 0 to 1 evenly.
            Dim u As Double = iv / (ndv - 1)
            ' punto sul segmento
            vp = G2d.PuntoSuSegmento(v0, v1, u)
          End If

          ' dati spinta 
          ' calcola spinta
          Dim sp As New DatiSpinta()
          ' A new DatiSpinta computes the wedge and water forces starting at vp on wall segment i.
          ' Its ForzaRisultante is recorded alongside vp.y.
          sp.CalcolaSpinta(dpro.ProfiloMuro, dpro.ProfiloTerreno, _
                           str_ds, str_dr, fal_df, car_co, car_di, daz, prof, _
                           vp, i, _
                           osp, prec)

          ' vettore spinta
          ' forze

          lqy.Add(vp.y)
          ' This overload sums the wedge and water forces with no exclusions. If the calculation
          ' fails, it yields zero, so a sample is still recorded.
          Dim vsp As G2dVettore = sp.ForzaRisultante()
          lfo.Add(vsp)

        Next

      Next

      ' calcola pressioni
      CalcolaPressioni(lqy, lfo, prof)

    End Sub

  End Class

End Class

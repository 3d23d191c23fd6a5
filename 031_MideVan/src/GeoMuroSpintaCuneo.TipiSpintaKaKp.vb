' Two pieces of the retaining-wall earth-pressure model live here.
' DatiForzePressioni.CalcolaMinMax walks down the wall profile and samples the worst-case thrust
' at a series of elevations. It then hands the matching elevation and force lists to
' CalcolaPressioni. GeoMuroSpintaKaKp.SpintaRettangolo takes a vertical rectangle in 3D and cuts
' it against a vertical soil sounding. For every interval it gets, it builds drained and
' undrained, active and passive pressure resultants, using Coulomb Ka/Kp, Rankine cohesion terms
' and pore pressures. It then reduces each of the four families to one force applied on the
' rectangle's height axis.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports MideVan.Capolavoro
Imports MideVan.Capolavoro3D

Partial Public NotInheritable Class GeoMuroSpintaCuneo
    Implements IErrAutoDiagnosi

#Region " Tipi e classi pubbliche "
    ''' <summary>
    ''' Thrust regime that CalcolaMinMax passes both to OpzioniSpinta and to every
    ''' CalcolaSpintaPeggiore call.
    ''' </summary>
    Public Enum TipoSpinta
        Attiva
        Passiva
        ''' <summary>Spinta a riposo (usata da 009): calcolata come attiva con l'attrito mobilitato di Jaky (FiMobilitatoRiposo).</summary>
        A_riposo
    End Enum
    Public Enum MaterialePoligono
        TerrenoAsciutto
        TerrenoBagnato
        Acqua
    End Enum
    Public Enum MaterialeContatto
        Terreno
        Muro
        MuroDistacco
        MuroMensola
    End Enum
    Public Enum MaterialeContattoFalda
        Falda
        Muro
        MuroMensola
    End Enum

#End Region

#Region " Classi "
    '''<summary>Struttura dati delle forze e pressioni agenti su un muro a seguito delle spinte del terreno</summary>
    Partial Public NotInheritable Class DatiForzePressioni

        ''' <summary>
        ''' Samples thrust along the wall profile from top to bottom. Only descending segments are
        ''' used, and each contributes at least its two end points. Every sampled elevation is
        ''' appended to lqt, and the resultant of CalcolaSpintaPeggiore at that point is appended to
        ''' fxy at the same index. Both lists go to CalcolaPressioni for the prof depth. dmax sets
        ''' the vertical sampling step and prec is the tolerance below which dmax is ignored.
        ''' </summary>
        Friend Sub CalcolaMinMax(ByVal prf_mur As G2dPolilinea, _
                                 ByVal prf_ter As G2dPolilinea, _
                                 ByVal str_ds As List(Of DatiStrato), _
                                 ByVal str_dr As DatiRiempimento, _
                                 ByVal fal_df As DatiFalda, _
                                 ByVal car_co As List(Of DatiCaricoConcentrato), _
                                 ByVal car_di As List(Of DatiCaricoDistribuito), _
                                 ByVal daz As DatiAzioni, _
                                 ByVal prof As Double, _
                                 ByVal dmax As Double, _
                                 ByVal ts As TipoSpinta, _
                                 ByVal prec As Double)
            Dim prf_mur_mag As DatiProfili
            Dim i As Integer
            Dim d As Double
            Dim qm As Double
            Dim f As Integer
            Dim qp As G2dPunto
            Dim q1 As G2dPunto
            Dim q2 As Double
            Dim sf As DatiSpinta
            Dim dsp As G2dVettore

            Dim lqt As List(Of Double)
            Dim fxy As List(Of G2dVettore)

            ' Working profile data built from the wall polyline, its last vertex and the index of
            ' its second-to-last vertex. All later geometry reads and edits go through
            ' prf_mur_mag.ProfiloMuro, not prf_mur.
            prf_mur_mag = New DatiProfili(prf_mur, prf_mur.Vertice(prf_mur.NumVertici - 1), prf_mur.NumVertici - 2, prf_ter, str_ds, str_dr, New OpzioniSpinta(ts, 0), prec)

            ' lqt and fxy are kept parallel, one entry each per sampled point. Because of the
            ' clipping rule below, lqt is non-increasing.
            lqt = New List(Of Double)()
            fxy = New List(Of G2dVettore)()

            'calcolo spinta nei punti di intersezione tra muro e terreno
            '  ogni volta che la quota di uno dei punti è minore di quella
            '  di un punto intermedio precedente applico la regola di 
            '  accorciamento del terreno al muro
            '  sui segmenti tra punti i-1 e i applico una suddivisione fine
            '   quando la differenza di quota tra i punti i-1 e i supera la
            '   distanza massima (dmax) inserita nella maschera
            For i = 0 To prf_mur_mag.ProfiloMuro.NumVertici - 2
                qm = prf_mur_mag.ProfiloMuro.Vertice(i).y
                qp = prf_mur_mag.ProfiloMuro.Vertice(i + 1)
                ' Segments that rise or stay level are skipped entirely. Only a downward step adds
                ' samples.
                If qp.y < qm Then
                    If lqt.Count > 0 Then
                        'impongo la regola di accorciamento al piano campagna
                        If qp.y >= lqt(lqt.Count - 1) Then Continue For
                        If qm > lqt(lqt.Count - 1) Then
                            'prendo il punto su qm
                            qm = lqt(lqt.Count - 1)
                            ' Moves vertex i down its own segment to the last sampled elevation by
                            ' linear interpolation. Example: vertex (0,10), qp (2,0) and last
                            ' elevation 6 give qp + (-2,10)*6/10 = (0.8,6). The vertex is
                            ' overwritten in the working profile.
                            prf_mur_mag.ProfiloMuro.Vertice(i) = qp + (prf_mur_mag.ProfiloMuro.Vertice(i) - qp) * (qm - qp.y) / (prf_mur_mag.ProfiloMuro.Vertice(i).y - qp.y)
                        End If
                    End If
                    d = prf_mur_mag.ProfiloMuro.Vertice(i).y - qp.y
                    'calcolo il numero di suddivisioni su questo segmento
                    f = 2
                    ' Number of sample points on the segment, end points included. The default of
                    ' 2 is just the ends. Example: d=5 and dmax=2 give 1+Ceiling(2.5) = 4 points,
                    ' at fractions 0, 1/3, 2/3 and 1, so the step is 5/3 and never exceeds dmax.
                    If dmax > prec AndAlso d > dmax Then f = 1 + Convert.ToInt32(Math.Ceiling(d / dmax))
                    ' The first and last points take the exact vertices rather than interpolated
                    ' values, so the ends match the profile without rounding.
                    For j As Integer = 0 To f - 1
                        q1 = New G2dPunto(0, 0)
                        If j = 0 Then
                            q1 = prf_mur_mag.ProfiloMuro.Vertice(i)
                        ElseIf j = f - 1 Then
                            q1 = qp
                        Else
                            q2 = j / (f - 1)
                            q1 = G2d.PuntoSuSegmento(prf_mur_mag.ProfiloMuro.Vertice(i), qp, q2)
                        End If
                        ' The segment index i is passed with the point, so the worst thrust is
                        ' evaluated against that stretch of the (possibly clipped) wall profile.
                        sf = CalcolaSpintaPeggiore(prf_mur_mag.ProfiloMuro, prf_mur_mag.ProfiloTerreno, str_ds, str_dr, fal_df, car_co, car_di, daz, prof, q1, i, ts, prec)
                        lqt.Add(q1.y)
                        dsp = sf.ForzaRisultante
                        fxy.Add(dsp)
                    Next
                End If
            Next

            ' Turns the sampled elevation/force pairs into the pressure data of this object. This
            ' needs lqt and fxy to be the same length.
            CalcolaPressioni(lqt, fxy, prof)

        End Sub


    End Class
#End Region

End Class

<Serializable()> _
Public NotInheritable Class GeoMuroSpintaKaKp

    ''' <summary>
    ''' Earth thrust on one vertical rectangle against a vertical sounding. Set the partial
    ''' coefficients and wall-friction ratios first, then call Calcola. After a True return, the
    ''' eight output properties hold the total drained and undrained resultants, active and passive.
    ''' </summary>
    Public NotInheritable Class SpintaRettangolo
        Private m_cgt As Double
        Private m_cgf As Double
        Private m_gfi As Double
        Private m_gc1 As Double
        Private m_gsu As Double
        Private m_cenr As G3dPunto
        Private m_basr As Double
        Private m_altr As Double
        Private m_vtbas As G3dVettore
        Private m_vtalt As G3dVettore
        Private m_vtspi As G3dVettore
        Private m_beta As Double
        ''' <summary>
        ''' Ground inclination passed to KaCoulomb/KpCoulomb. Nothing in this class sets it to
        ''' anything but 0.
        ''' </summary>
        Private m_ipc As Double

        ''' <summary>
        ''' Wall-friction ratios delta/fi. By default the active ratio is 2/3 and the passive ratio
        ''' is 0, so with default settings passive forces are not rotated.
        ''' </summary>
        Private m_rdfa As Double
        Private m_rdfp As Double
        ''' <summary>
        ''' Per-interval results: application points and forces, active and passive. The d_ fields
        ''' are drained (effective-stress) results and the nd_ fields are undrained (total-stress)
        ''' results. The fields without an index are their reduced totals.
        ''' </summary>
        Private m_d_psa() As G3dPunto = New G3dPunto() {}
        Private m_d_vsa() As G3dVettore = New G3dVettore() {}
        Private m_d_psat As G3dPunto
        Private m_d_vsat As G3dVettore
        Private m_d_psp() As G3dPunto = New G3dPunto() {}
        Private m_d_vsp() As G3dVettore = New G3dVettore() {}
        Private m_d_pspt As G3dPunto
        Private m_d_vspt As G3dVettore
        Private m_nd_psa() As G3dPunto = New G3dPunto() {}
        Private m_nd_vsa() As G3dVettore = New G3dVettore() {}
        Private m_nd_psat As G3dPunto
        Private m_nd_vsat As G3dVettore
        Private m_nd_psp() As G3dPunto = New G3dPunto() {}
        Private m_nd_vsp() As G3dVettore = New G3dVettore() {}
        Private m_nd_pspt As G3dPunto
        Private m_nd_vspt As G3dVettore

        ''' <summary>
        ''' A coefficient of 1 for soil weight, water, friction, cohesion and Su means the values
        ''' are used unfactored.
        ''' </summary>
        Public Sub New()
            Me.New(1, 1, 1, 1, 1)
        End Sub
        Public Sub New(ByVal cgt As Double, ByVal cgf As Double, _
                       ByVal gfi As Double, ByVal gc1 As Double, ByVal gsu As Double)
            Me.m_cgt = cgt
            Me.m_cgf = cgf
            Me.m_gfi = gfi
            Me.m_gc1 = gc1
            Me.m_gsu = gsu
            Me.m_cenr = G3dPunto.Zero
            Me.m_basr = 0
            Me.m_altr = 0
            Me.m_vtbas = G3dVettore.Zero
            Me.m_vtalt = G3dVettore.Zero
            Me.m_vtspi = G3dVettore.Zero
            Me.m_beta = 0
            Me.m_ipc = 0
            Me.m_rdfa = 2 / 3
            Me.m_rdfp = 0
            Me.m_d_psat = G3dPunto.Zero
            Me.m_d_vsat = G3dVettore.Zero
            Me.m_d_pspt = G3dPunto.Zero
            Me.m_d_vspt = G3dVettore.Zero
            Me.m_nd_psat = G3dPunto.Zero
            Me.m_nd_vsat = G3dVettore.Zero
            Me.m_nd_pspt = G3dPunto.Zero
            Me.m_nd_vspt = G3dVettore.Zero
        End Sub

#Region " Inputs "

        ''' <summary>Coefficiente moltiplicativo per il peso del terreno</summary>
        Public Property CoefficienteTerreno() As Double
            Get
                Return Me.m_cgt
            End Get
            Set(ByVal value As Double)
                Me.m_cgt = value
            End Set
        End Property
        ''' <summary>Coefficiente moltiplicativo per le pressioni dell'acqua</summary>
        Public Property CoefficienteFalda() As Double
            Get
                Return Me.m_cgf
            End Get
            Set(ByVal value As Double)
                Me.m_cgf = value
            End Set
        End Property
        ''' <summary>Coefficiente moltiplicativo per l'angolo d'attrito del terreno</summary>
        Public Property GammaFi() As Double
            Get
                Return Me.m_gfi
            End Get
            Set(ByVal value As Double)
                Me.m_gfi = value
            End Set
        End Property
        ''' <summary>Coefficiente moltiplicativo per la coesione del terreno</summary>
        Public Property GammaCoe() As Double
            Get
                Return Me.m_gc1
            End Get
            Set(ByVal value As Double)
                Me.m_gc1 = value
            End Set
        End Property
        ''' <summary>Coefficiente moltiplicativo per la coesione non drenata del terreno</summary>
        Public Property GammaSu() As Double
            Get
                Return Me.m_gsu
            End Get
            Set(ByVal value As Double)
                Me.m_gsu = value
            End Set
        End Property
        ''' <summary>Rapporto tra angolo d'attrito muro-terreno e angolo d'attrito terreno per spinta attiva</summary>
        Public Property DeltaSuFiKa() As Double
            Get
                Return Me.m_rdfa
            End Get
            Set(ByVal value As Double)
                Me.m_rdfa = value
            End Set
        End Property
        ''' <summary>Rapporto tra angolo d'attrito muro-terreno e angolo d'attrito terreno per spinta passiva</summary>
        Public Property DeltaSuFiKp() As Double
            Get
                Return Me.m_rdfp
            End Get
            Set(ByVal value As Double)
                Me.m_rdfp = value
            End Set
        End Property

#End Region

#Region " Outputs "
        ''' <summary>
        ''' Application point of the total drained active force. It lies on the rectangle's height
        ''' axis through the midpoint of the bottom edge. It stays zero if there was no active
        ''' force.
        ''' </summary>
        Public ReadOnly Property PuntoKaDrenTot() As G3dPunto
            Get
                Return Me.m_d_psat
            End Get
        End Property
        Public ReadOnly Property ForzaKaDrenTot() As G3dVettore
            Get
                Return Me.m_d_vsat
            End Get
        End Property
        Public ReadOnly Property PuntoKpDrenTot() As G3dPunto
            Get
                Return Me.m_d_pspt
            End Get
        End Property
        Public ReadOnly Property ForzaKpDrenTot() As G3dVettore
            Get
                Return Me.m_d_vspt
            End Get
        End Property

        Public ReadOnly Property PuntoKaNonDrenTot() As G3dPunto
            Get
                Return Me.m_nd_psat
            End Get
        End Property
        Public ReadOnly Property ForzaKaNonDrenTot() As G3dVettore
            Get
                Return Me.m_nd_vsat
            End Get
        End Property
        Public ReadOnly Property PuntoKpNonDrenTot() As G3dPunto
            Get
                Return Me.m_nd_pspt
            End Get
        End Property
        Public ReadOnly Property ForzaKpNonDrenTot() As G3dVettore
            Get
                Return Me.m_nd_vspt
            End Get
        End Property

#End Region

#Region " Metodi pubblici "

        ''' <summary>
        ''' Convenience overload: takes centre, base and height directions and sizes from the
        ''' rectangular face.
        ''' </summary>
        Public Function Calcola(ByVal son As IGeoSondaggioVerticale, ByVal fr As G3dFacciaRett) As Boolean
            Dim ris As Boolean
            ris = Me.Calcola(son, fr.Centro, fr.VersoreParalleloBase, fr.VersoreParalleloAltezza, fr.Base, fr.Altezza)
            Return ris
        End Function
        ''' <summary>
        ''' Returns False without touching any output if the geometry is invalid or the sounding
        ''' cuts the rectangle in fewer than two points. In that case the outputs keep the results
        ''' of the previous successful call. Each interval between consecutive cut points adds one
        ''' entry to each result list, and the lists are then reduced to totals about the bottom
        ''' edge.
        ''' </summary>
        Public Function Calcola(ByVal son As IGeoSondaggioVerticale, _
                                ByVal cenr As G3dPunto, ByVal vtbas As G3dVettore, ByVal vtalt As G3dVettore, _
                                ByVal basr As Double, ByVal altr As Double) As Boolean
            Dim r() As GenTernaStr(Of G3dPunto, Integer, Integer)

            Dim d_psa As List(Of G3dPunto)
            Dim d_vsa As List(Of G3dVettore)
            Dim d_psp As List(Of G3dPunto)
            Dim d_vsp As List(Of G3dVettore)

            Dim nd_psa As List(Of G3dPunto)
            Dim nd_vsa As List(Of G3dVettore)
            Dim nd_psp As List(Of G3dPunto)
            Dim nd_vsp As List(Of G3dVettore)

            Dim pbas As G3dPunto
            Dim ptes As G3dPunto
            Dim ptf As G3dPunto
            Dim ppm As G3dPunto

            'controllo la validità dei dati inseriti
            If basr <= 0.00000001 Then Return False
            ' Base and height must be positive. The base direction must be horizontal (w = 0), the
            ' height direction must have an upward component, and the two directions must be
            ' perpendicular (zero dot product).
            If altr <= 0.00000001 Then Return False
            If vtbas.Nullo(0.00000001) Then Return False
            If vtbas.Nullo(0.00000001) Then Return False
            If vtalt.Nullo(0.00000001) Then Return False
            If Math.Abs(vtbas.w) > 0.00000001 Then Return False
            If vtalt.w <= 0.00000001 Then Return False
            ' For vectors, * here is the dot product, and it must vanish for the pair to be
            ' orthogonal.
            If Math.Abs(vtbas * vtalt) > 0.00000001 Then Return False

            'qui imposto i dati del rettangolo attivo
            Me.m_cenr = cenr
            Me.m_basr = basr
            Me.m_altr = altr
            Me.m_vtbas = vtbas
            Me.m_vtbas.Versore()
            Me.m_vtalt = vtalt
            Me.m_vtalt.Versore()
            ' The thrust acts along the unit normal of the rectangle, base × height. Its sense
            ' follows the orientation of the two input directions.
            Me.m_vtspi = Me.m_vtbas.ProdVett(Me.m_vtalt)

            ' pbas and ptes are the midpoints of the bottom and top edges. All moments and total
            ' application points refer to pbas.
            pbas = Me.m_cenr - Me.m_vtalt * 0.5 * altr
            ptes = Me.m_cenr + Me.m_vtalt * 0.5 * altr
            r = Geo.IntersecaSondaggio(son, ptes, pbas)
            ' At least two cut points are needed to form one interval.
            If r.Length < 2 Then Return False

            'calcolo angolo di inclinazione della spinta rispetto alla normale
            If Math.Abs(Me.m_vtspi.w) <= 0.00000001 Then
                'caso spirante parallela alla base
                '  l'angolo di spinta coincide con l'angolo del terreno
                Me.m_beta = 0
            ElseIf Math.Abs(Me.m_vtalt.w) <= 0.00000001 Then
                'caso spirante normale alla base
                Me.m_beta = 90
            Else
                'caso spirante spostata di beta rispetto alla normale alla base
                Dim vpr As G3dVettore
                ' Horizontal projection of the thrust direction. beta is measured from this
                ' projection rather than from the inclined normal.
                vpr = New G3dVettore(Me.m_vtspi.u, Me.m_vtspi.v, 0)
                Me.m_beta = G3d.AngoloMin(vpr, Me.m_vtalt)
                ' AngoloMin's result is treated as radians. beta is its complement converted to
                ' degrees, which is the unit KaCoulomb/KpCoulomb receive it in.
                Me.m_beta = (Math.PI / 2 - Me.m_beta) * 180 / Math.PI
            End If

            d_psa = New List(Of G3dPunto)
            d_vsa = New List(Of G3dVettore)
            d_psp = New List(Of G3dPunto)
            d_vsp = New List(Of G3dVettore)
            nd_psa = New List(Of G3dPunto)
            nd_vsa = New List(Of G3dVettore)
            nd_psp = New List(Of G3dPunto)
            nd_vsp = New List(Of G3dVettore)
            ' ppm is the upper end of each interval and ptf the lower end, which is why ptf is
            ' always passed as the inf point to RisultantePressioni.
            For i As Integer = 0 To r.Length - 2
                ppm = r(i).Ele1
                ptf = r(i + 1).Ele1
                ' An interval with no vertical extent carries no pressure.
                If Math.Abs(ppm.z - ptf.z) <= 0.00000001 Then Continue For
                Dim sig1v_ppm As Double
                Dim sig1v_ptf As Double
                Dim sig1a_ppm As Double
                Dim sig1a_ptf As Double
                Dim u_ppm As Double
                Dim u_ptf As Double
                Dim fim As Double
                Dim dst As Double
                ' Ele2 is the index of the stratum below the cut point and Ele3 marks water. With
                ' no stratum, only water pressure can act, and a dry interval adds nothing.
                If r(i).Ele2 < 0 Then
                    'non ho immediatamente sotto uno strato di terreno
                    'posso stare nell'intervallo di fondazione oppure nel tratto nella falda
                    '  Muro - Falda 
                    If r(i).Ele3 >= 0 Then
                        ' Pore-water pressure does not depend on active/passive or
                        ' drained/undrained. The same force and point therefore go into all four
                        ' lists, so their indices stay aligned with the soil intervals.
                        Dim punto As G3dPunto
                        Dim forza As G3dVettore
                        'sotto falda
                        u_ppm = son.TensPressNeut(ppm.z, Me.m_cgt, Me.m_cgf)
                        u_ptf = son.TensPressNeut(ptf.z, Me.m_cgt, Me.m_cgf)
                        'calcolo le distanze
                        dst = G3d.DistanzaPuntoPunto(ppm, ptf)
                        'calcolo la forza in kN e il punto con Archimede
                        Me.RisultantePressioni(u_ptf, u_ppm, ptf, Me.m_vtalt, dst, Me.m_basr, Me.m_vtspi, punto, forza)
                        'aggiungo ai vettori
                        d_psa.Add(punto)
                        d_vsa.Add(forza)
                        d_psp.Add(punto)
                        d_vsp.Add(forza)
                        nd_psa.Add(punto)
                        nd_vsa.Add(forza)
                        nd_psp.Add(punto)
                        nd_vsp.Add(forza)
                    End If
                Else
                    'ho immediatamente sotto uno strato di terreno
                    'calcolo la tensione efficace del terreno
                    sig1v_ppm = son.TensSigma1v(ppm.z, Me.m_cgt, Me.m_cgf)
                    sig1v_ptf = son.TensSigma1v(ptf.z, Me.m_cgt, Me.m_cgf)
                    ' sig1a starts as the effective vertical stress and, under water, becomes
                    ' total stress by adding u. The drained pressures use sig1v and the undrained
                    ' ones use sig1a.
                    sig1a_ppm = sig1v_ppm
                    sig1a_ptf = sig1v_ptf
                    u_ppm = 0
                    u_ptf = 0
                    'aggiorno le pressioni efficaci verticali con quelle
                    '  dovute alla falda se presente
                    If r(i).Ele3 >= 0 Then
                        u_ppm = son.TensPressNeut(ppm.z, Me.m_cgt, Me.m_cgf)
                        u_ptf = son.TensPressNeut(ptf.z, Me.m_cgt, Me.m_cgf)
                        sig1a_ppm = sig1a_ppm + u_ppm
                        sig1a_ptf = sig1a_ptf + u_ptf
                    End If
                    'prendo il coefficiente d'attrito dello strato
                    'ipotesi che lo fi sia lo stesso da monte a valle del rettangolo
                    'altra ipotesi: che il coeff. attrito muro-terreno sia attivo
                    '  per tutta l'altezza e per tutta la profondità del rettangolo
                    fim = son.StratoInd(r(i).Ele2).FiMedio()
                    'prima del calcolo dei ka e kp imposto l'attrito medio
                    If Me.m_gfi <> 1 Then
                        ' The design friction angle comes from tan(fi)/gamma. Example: fi=30° with
                        ' GammaFi=1.25 gives atan(0.577/1.25) ≈ 24.8°. Skipped at 1 to avoid
                        ' round-off.
                        fim = Math.Atan(Math.Tan(fim * Math.PI / 180) / Me.m_gfi) * 180 / Math.PI
                    End If
                    'prima del calcolo di ca e cp impongo la coesione media
                    Dim ca As Double
                    Dim cp As Double
                    Dim c0 As Double
                    ' Cohesion and undrained strength are divided by their partial coefficients.
                    ' With the default of 1 they are unchanged.
                    c0 = son.StratoInd(r(i).Ele2).CoeMedio() / Me.m_gc1
                    Dim su As Double
                    su = son.StratoInd(r(i).Ele2).SuMedio() / Me.m_gsu
                    Dim fiba As Double
                    Dim fibp As Double
                    ' Wall-friction angles in degrees, derived from the design friction angle.
                    ' They are used both in the Coulomb coefficients and to tilt the resultants.
                    fiba = fim * Me.m_rdfa
                    fibp = fim * Me.m_rdfp
                    Dim kxa As Double
                    Dim kxp As Double
                    ' One friction angle and one cohesion are taken per stratum and applied over
                    ' the whole interval, so the pressure varies linearly between the two ends.
                    kxa = Geo.KaCoulomb(fim, Me.m_ipc, fiba, Me.m_beta)
                    kxp = Geo.KpCoulomb(fim, Me.m_ipc, fibp, Me.m_beta)
                    ca = Geo.CaRankine(c0, kxa)
                    cp = Geo.CpRankine(c0, kxp)
                    'calcolo le pressioni nei due punti
                    Dim pa_ppm As Double
                    Dim pa_ptf As Double
                    Dim pp_ppm As Double
                    Dim pp_ptf As Double
                    ' Drained horizontal pressure at each end: effective vertical stress times K
                    ' plus the Rankine cohesion term. A result that is zero or negative is treated
                    ' as no contact by RisultantePressioni.
                    pa_ppm = sig1v_ppm * kxa + ca
                    pp_ppm = sig1v_ppm * kxp + cp
                    pa_ptf = sig1v_ptf * kxa + ca
                    pp_ptf = sig1v_ptf * kxp + cp

                    Dim za_ppm As Double
                    Dim za_ptf As Double
                    Dim zp_ppm As Double
                    Dim zp_ptf As Double
                    'le pressioni verticali comprendono già quelle dovute alla falda
                    za_ppm = sig1a_ppm - 2 * su
                    zp_ppm = sig1a_ppm + 2 * su
                    za_ptf = sig1a_ptf - 2 * su
                    zp_ptf = sig1a_ptf + 2 * su

                    Dim punto As G3dPunto = New G3dPunto
                    Dim forza As G3dVettore = New G3dVettore
                    Dim punto1 As G3dPunto
                    Dim forza1 As G3dVettore
                    Dim punto1_nd As G3dPunto
                    Dim forza1_nd As G3dVettore

                    'calcolo le distanze
                    dst = G3d.DistanzaPuntoPunto(ppm, ptf)
                    'calcolo la forza in kN e il punto con Archimede
                    Me.RisultantePressioni(pa_ptf, pa_ppm, ptf, Me.m_vtalt, dst, Me.m_basr, Me.m_vtspi, punto, forza)
                    'gestisco delta al variare dell'altezza di terreno
                    If fiba > 0.00000001 AndAlso forza.Modulo2 > 0 Then
                        ' Tilts the active resultant by the wall-friction angle about the base
                        ' direction. A zero force is left alone, since rotating it has no effect.
                        forza.Ruota(fiba * Math.PI / 180, Me.m_vtbas)
                    End If
                    d_psa.Add(punto)
                    d_vsa.Add(forza)
                    'calcolo la forza in kN e il punto con Archimede
                    Me.RisultantePressioni(pp_ptf, pp_ppm, ptf, Me.m_vtalt, dst, Me.m_basr, Me.m_vtspi, punto, forza)
                    'gestisco delta al variare dell'altezza di terreno
                    If fibp > 0.00000001 AndAlso forza.Modulo2 > 0 Then
                        ' The passive resultant is tilted the opposite way, because wall friction
                        ' acts in the opposite sense for passive thrust.
                        forza.Ruota(-fibp * Math.PI / 180, Me.m_vtbas)
                    End If
                    'aggiungo ai vettori
                    d_psp.Add(punto)
                    d_vsp.Add(forza)


                    'da qui in avanti correggo le coord di punto a destra del quadrilatero per equilibrare i sistemi di forze creati dall'acqua quando interseca il trapziome - aggiustamento del punto di applicazione delle forze su vettori spirante obliqua
                    If u_ptf > 0.00000001 OrElse u_ppm > 0.00000001 Then
                        ' Under water, the water resultant is added to the last drained active and
                        ' passive entries. The point of each combined force is put on the height
                        ' axis above ptf at the sum of the moment magnitudes about ptf divided by
                        ' the combined force.
                        Dim m1 As Double
                        Dim m2 As Double
                        Dim m3 As Double
                        Dim dza As Double, dzp As Double
                        Dim F_O As G3dVettore
                        Me.RisultantePressioni(u_ptf, u_ppm, ptf, Me.m_vtalt, dst, Me.m_basr, Me.m_vtspi, punto1, forza1)
                        F_O = G3d.MomentoPolare(forza1, punto1, ptf)
                        m1 = F_O.Modulo
                        F_O = G3d.MomentoPolare(d_vsa(d_vsa.Count - 1), d_psa(d_psa.Count - 1), ptf)
                        m2 = F_O.Modulo
                        F_O = G3d.MomentoPolare(d_vsp(d_vsp.Count - 1), d_psp(d_psp.Count - 1), ptf)
                        m3 = F_O.Modulo
                        d_vsa(d_vsa.Count - 1) += forza1
                        ' Example: a water moment of 10, a soil moment of 20 and a combined force
                        ' of 15 put the active point 2 above ptf along the height direction.
                        dza = (m1 + m2) / d_vsa(d_vsa.Count - 1).Modulo
                        d_psa(d_psa.Count - 1) = ptf + Me.m_vtalt * dza
                        d_vsp(d_vsp.Count - 1) += forza1
                        dzp = (m1 + m3) / d_vsp(d_vsp.Count - 1).Modulo
                        d_psp(d_psp.Count - 1) = ptf + Me.m_vtalt * dzp
                    End If

                    'aggiungo ai vettori
                    'calcolo la forza in kN e il punto con Archimede
                    Me.RisultantePressioni(za_ptf, za_ppm, ptf, Me.m_vtalt, dst, Me.m_basr, Me.m_vtspi, punto1_nd, forza1_nd)
                    ' RisultantePressioni reuses punto1_nd and forza1_nd for the passive case, so
                    ' they are added to the lists before the second call.
                    nd_psa.Add(punto1_nd)
                    nd_vsa.Add(forza1_nd)
                    Me.RisultantePressioni(zp_ptf, zp_ppm, ptf, Me.m_vtalt, dst, Me.m_basr, Me.m_vtspi, punto1_nd, forza1_nd)
                    nd_psp.Add(punto1_nd)
                    nd_vsp.Add(forza1_nd)


                End If
            Next
            ' The lists become the stored per-interval results, replacing those of any previous
            ' call.
            Me.m_d_psa = d_psa.ToArray
            Me.m_d_vsa = d_vsa.ToArray
            Me.m_d_psp = d_psp.ToArray
            Me.m_d_vsp = d_vsp.ToArray
            Me.m_nd_psa = nd_psa.ToArray
            Me.m_nd_vsa = nd_vsa.ToArray
            Me.m_nd_psp = nd_psp.ToArray
            Me.m_nd_vsp = nd_vsp.ToArray
            '********************************************
            '  adesso sommo le risultanti sommando i mom e individuando i pti
            Me.m_d_psat = G3dPunto.Zero
            ' Totals are reset so that an empty family ends up as zero rather than keeping old
            ' values.
            Me.m_d_vsat = G3dVettore.Zero
            Me.m_d_pspt = G3dPunto.Zero
            Me.m_d_vspt = G3dVettore.Zero
            Me.m_nd_psat = G3dPunto.Zero
            Me.m_nd_vsat = G3dVettore.Zero
            Me.m_nd_pspt = G3dPunto.Zero
            Me.m_nd_vspt = G3dVettore.Zero
            'distante attivo
            If Me.m_d_psa.Length > 0 Then
                Dim dsm As Double
                Dim dsa As Double
                Dim mom As G3dVettore
                ' Reduction of the drained active family. The forces are summed, the moment
                ' magnitudes about pbas are summed, and the total point is put at moment/force
                ' along the height axis from pbas. Moduli are used, so all moments are assumed to
                ' have the same sense.
                Me.m_d_vsat = Me.m_d_vsa(0)
                mom = G3d.MomentoPolare(Me.m_d_vsa(0), Me.m_d_psa(0), pbas)
                dsm = mom.Modulo
                For j As Integer = 1 To Me.m_d_psa.Length - 1
                    mom = G3d.MomentoPolare(Me.m_d_vsa(j), Me.m_d_psa(j), pbas)
                    dsm += mom.Modulo
                    Me.m_d_vsat += Me.m_d_vsa(j)
                Next
                If Me.m_d_vsat.Modulo > 0 Then
                    ' Example: forces of 30 and 10 with moments 45 and 5 give 50/40 = 1.25 above
                    ' pbas.
                    dsa = dsm / Me.m_d_vsat.Modulo
                    Me.m_d_psat = pbas + Me.m_vtalt * dsa
                End If
            End If
            'distante passivo
            If Me.m_d_psp.Length > 0 Then
                Dim dsm As Double
                Dim dsp As Double
                Dim mom As G3dVettore
                ' Same reduction for the drained passive family.
                Me.m_d_vspt = Me.m_d_vsp(0)
                mom = G3d.MomentoPolare(Me.m_d_vsp(0), Me.m_d_psp(0), pbas)
                dsm = mom.Modulo
                For j As Integer = 1 To Me.m_d_psp.Length - 1
                    mom = G3d.MomentoPolare(Me.m_d_vsp(j), Me.m_d_psp(j), pbas)
                    dsm += mom.Modulo
                    Me.m_d_vspt += Me.m_d_vsp(j)
                Next
                dsp = dsm / Me.m_d_vspt.Modulo
                Me.m_d_pspt = pbas + Me.m_vtalt * dsp
            End If
            'non distante attivo
            If Me.m_nd_psa.Length > 0 Then
                Dim dsm As Double
                Dim dsa As Double
                Dim mom As G3dVettore
                ' Same reduction for the undrained active family.
                Me.m_nd_vsat = Me.m_nd_vsa(0)
                mom = G3d.MomentoPolare(Me.m_nd_vsa(0), Me.m_nd_psa(0), pbas)
                dsm = mom.Modulo
                For j As Integer = 1 To Me.m_nd_psa.Length - 1
                    mom = G3d.MomentoPolare(Me.m_nd_vsa(j), Me.m_nd_psa(j), pbas)
                    dsm += mom.Modulo
                    Me.m_nd_vsat += Me.m_nd_vsa(j)
                Next
                If Me.m_nd_vsat.Modulo > 0 Then
                    dsa = dsm / Me.m_nd_vsat.Modulo
                    Me.m_nd_psat = pbas + Me.m_vtalt * dsa
                End If
            End If
            'non distante passivo
            If Me.m_nd_psp.Length > 0 Then
                Dim dsm As Double
                Dim dsp As Double
                Dim mom As G3dVettore
                ' Same reduction for the undrained passive family.
                Me.m_nd_vspt = Me.m_nd_vsp(0)
                mom = G3d.MomentoPolare(Me.m_nd_vsp(0), Me.m_nd_psp(0), pbas)
                dsm = mom.Modulo
                For j As Integer = 1 To Me.m_nd_psp.Length - 1
                    mom = G3d.MomentoPolare(Me.m_nd_vsp(j), Me.m_nd_psp(j), pbas)
                    dsm += mom.Modulo
                    Me.m_nd_vspt += Me.m_nd_vsp(j)
                Next
                dsp = dsm / Me.m_nd_vspt.Modulo
                Me.m_nd_pspt = pbas + Me.m_vtalt * dsp
            End If
            '********************************************
            Return True
        End Function
#End Region

#Region " Metodi privati "

        ''' <summary>
        ''' Resultant of a linear pressure diagram over a strip of length dist and width basr, with
        ''' pr_inf at pt_inf and pr_sup at dist along vt_alt. Negative pressure is cut off. The
        ''' force acts along vt_spi, and its point is returned through pris.
        ''' </summary>
        Private Sub RisultantePressioni(ByVal pr_inf As Double, ByVal pr_sup As Double, ByVal pt_inf As G3dPunto, _
            ByVal vt_alt As G3dVettore, ByVal dist As Double, ByVal basr As Double, ByVal vt_spi As G3dVettore, _
            ByRef pris As G3dPunto, ByRef ris As G3dVettore)
            ' AndAlso binds tighter than OrElse. This case means both values are non-negative and
            ' at least one is positive, so a full trapezoid or triangle is used.
            If pr_inf >= 0 AndAlso pr_sup > 0 OrElse pr_inf > 0 AndAlso pr_sup >= 0 Then
                Dim dc As Double
                Dim fc As Double
                'trapezio
                G2d.CentroideTrapezioX(dist, pr_inf, pr_sup, dc, fc)
                pris = pt_inf + vt_alt * dc
                ris = vt_spi * (fc * basr)
            ElseIf pr_inf <= 0 AndAlso pr_sup > 0 Then
                'triangolo superiore
                Dim altr As Double
                ' altr is the distance from the lower end to the zero crossing. Example:
                ' pr_inf=-10, pr_sup=30 and dist=4 give altr=1. The point is then at 4-3/3 = 3 and
                ' the force is 0.5·30·3·basr = 45·basr.
                altr = dist * pr_inf / (pr_inf - pr_sup)
                pris = pt_inf + vt_alt * (dist - (dist - altr) / 3)
                ris = vt_spi * (0.5 * pr_sup * (dist - altr) * basr)
            ElseIf pr_inf > 0 AndAlso pr_sup <= 0 Then
                'triangolo inferiore
                Dim altr As Double
                ' Example: pr_inf=20, pr_sup=-5 and dist=5 give altr=4. The point is then 4/3
                ' above pt_inf and the force is 0.5·20·4·basr = 40·basr.
                altr = dist * pr_inf / (pr_inf - pr_sup)
                pris = pt_inf + vt_alt * (altr / 3)
                ris = vt_spi * (0.5 * pr_inf * altr * basr)
            Else
                'non dovrebbe capitare
                pris = pt_inf
                ' Both pressures are zero or negative, so there is no contact. A zero force at the
                ' lower end keeps the list entries aligned.
                ris = G3dVettore.Zero
            End If
        End Sub

#End Region

    End Class

End Class

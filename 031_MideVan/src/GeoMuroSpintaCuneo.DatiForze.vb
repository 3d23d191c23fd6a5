' Computes the forces a soil wedge exerts on the computation profile of a retaining wall: an
' adhesion vector and a reaction vector for each profile segment, forces for each strip of the
' wedge, and resultants on each ledge. Calcola drives the work. It first stores the adhesion and
' midpoint of every segment, then handles the active segments in ascending index, building a
' sub-wedge for each one. Each sub-wedge's strips are solved from the last strip to strip 0, and
' strip 0's equilibrium force becomes that segment's reaction. Strip solutions read the adhesion
' and the lower-segment reactions already stored in m_fms, so this order must be kept. The results
' stay in m_fms, m_fs, m_fe and m_fmm and are exposed through read-only properties.
Option Strict On
Option Explicit On
Option Infer On

Imports MideVan.Extra

Partial Public NotInheritable Class GeoMuroSpintaCuneo
    Implements IErrAutoDiagnosi

    Partial Public NotInheritable Class DatiForze

        ''' <summary>
        ''' Runs the whole computation at construction. The arguments are passed unchanged to
        ''' Calcola, and prof multiplies every force.
        ''' </summary>
        Friend Sub New(dpro As DatiProfili, dssc As DatiSuperficieScivolamento, dc As DatiCuneo, _
                       str_ds As List(Of DatiStrato), str_dr As DatiRiempimento, fal_df As DatiFalda, _
                       car_co As List(Of DatiCaricoConcentrato), car_di As List(Of DatiCaricoDistribuito), _
                       daz As DatiAzioni, osp As OpzioniSpinta, prof As Double, prec As Double)
            Me.New()
            Calcola(dpro, dssc, dc, str_ds, str_dr, fal_df, car_co, car_di, daz, osp, prof, prec)
        End Sub  'New

        Public ReadOnly Property MuroSpinte As ForzeMuroSpinte
            Get
                Return m_fms
            End Get
        End Property

        Public ReadOnly Property MuroMensole As ForzeMuroMensola
            Get
                Return m_fmm
            End Get
        End Property

        ''' <summary>
        ''' m_fs is assigned only inside CalcolaTrattoMuro, when it reaches dssc.IndiceInizio. It
        ''' therefore holds strips only after Calcola has run a loop that includes that index.
        ''' </summary>
        Default Public ReadOnly Property TerrenoStriscia(ind As Integer) As ForzeStriscia
            Get
                Return m_fs(ind)
            End Get
        End Property

        Public ReadOnly Property TerrenoNumeroStrisce As Integer
            Get
                Return m_fs.Count
            End Get
        End Property

        Public ReadOnly Property TerrenoMensola(ind As Integer) As ForzeMensola
            Get
                Return m_fe(ind)
            End Get
        End Property

        Public ReadOnly Property TerrenoNumeroMensole As Integer
            Get
                Return m_fe.Count
            End Get
        End Property

        ''' <summary>
        ''' Results are written in this order: segment adhesion, then segment reactions, then ledge
        ''' forces. A later step reads what an earlier one stored. prec is the geometric tolerance,
        ''' and prof scales every force from per unit length to the given depth.
        ''' </summary>
        Friend Sub Calcola(dpro As DatiProfili, dssc As DatiSuperficieScivolamento, dc As DatiCuneo, _
                           str_ds As List(Of DatiStrato), str_dr As DatiRiempimento, fal_df As DatiFalda, _
                           car_co As List(Of DatiCaricoConcentrato), car_di As List(Of DatiCaricoDistribuito), _
                           daz As DatiAzioni, osp As OpzioniSpinta, prof As Double, prec As Double)

            ' A fresh container is created on each call, so no stale vectors from an earlier
            ' Calcola survive.
            m_fms = New ForzeMuroSpinte(dpro)  'Forze muro-spinta

            'Spinta esterna
            'Calcolo spinta terreno sul muro
            Dim itr_fic As Integer = 0
            ' The first segment that carries forces is 0 when the slip surface ends in soil.
            ' Otherwise it is dssc.IndiceFine, and segments below it get zero adhesion and zero
            ' reaction.
            If dssc.TipoFine <> MaterialeContatto.Terreno Then itr_fic = dssc.IndiceFine
            For ilp As Integer = 0 To dpro.ProfiloMuroCalcolo.NumVertici - 2

                Dim p0 As G2dPunto = dpro.ProfiloMuroCalcolo.Vertice(ilp)
                Dim p1 As G2dPunto = dpro.ProfiloMuroCalcolo.Vertice(ilp + 1)
                ' The segment midpoint is stored for every segment, even an inactive one, and fill
                ' replacement values are looked up at its x.
                m_fms.Punto(ilp) = G2d.PuntoMedio(p0, p1, 0.5)
                ' Only segments from itr_fic to dssc.IndiceInizio inclusive carry adhesion.
                ' Example: with itr_fic 1 and IndiceInizio 3, segments 1, 2 and 3 are computed and
                ' every other segment gets zero.
                If ilp < itr_fic OrElse ilp > dssc.IndiceInizio Then
                    m_fms(ilp) = G2dVettore.Zero
                Else
                    ' The segment vector is scaled, so the adhesion magnitude is adm × segment
                    ' length × prof. Example: adm 5, length 2 and prof 1 give 10.
                    Dim vt As New G2dVettore(p1, p0)
                    Dim adm As Double = 0.0#
                    ' The adhesion value comes from the segment's layer, wall-soil or soil-soil
                    ' depending on the contact material, and can be overridden by the fill at the
                    ' segment midpoint x. Any other material gives no adhesion.
                    Select Case dpro.MaterialeProfiloMuroCalcolo(ilp)
                        Case MaterialeContatto.Muro
                            adm = str_ds(dpro.StratoProfiloMuroCalcolo(ilp)).AdMurTer
                            adm = str_dr.SostituisciAdMurTer(adm, m_fms.Punto(ilp).x)
                        Case MaterialeContatto.Terreno
                            adm = str_ds(dpro.StratoProfiloMuroCalcolo(ilp)).AdTerTer
                            adm = str_dr.SostituisciAdTerTer(adm, m_fms.Punto(ilp).x)
                        Case Else
                            adm = 0.0#
                    End Select
                    ' Passive thrust reverses the adhesion direction, and any other thrust type
                    ' gives none.
                    Select Case osp.Spinta
                        Case TipoSpinta.Attiva
                            vt.MoltScal(adm * prof)
                        Case TipoSpinta.Passiva
                            vt.MoltScal(-adm * prof)
                        Case Else
                            vt = G2dVettore.Zero
                    End Select
                    m_fms(ilp) = vt
                End If

            Next

            'Reazione attiva
            For jlp As Integer = 0 To itr_fic - 1
                ' Segments below itr_fic get no reaction.
                m_fms.Reazione(jlp) = G2dVettore.Zero
            Next
            ' Ascending order matters. The sub-wedge of segment itr sums the reactions of the
            ' lower sides it touches, so those reactions must already be stored. The last call, at
            ' IndiceInizio, fills m_fs.
            For jlp As Integer = itr_fic To dssc.IndiceInizio
                CalcolaTrattoMuro(dpro, dssc, dc, str_ds, str_dr, fal_df, car_co, car_di, daz, osp, prof, jlp, prec)
            Next
            'Reazione inattiva
            For jlp As Integer = dssc.IndiceInizio + 1 To dpro.ProfiloMuroCalcolo.NumVertici - 2
                ' Segments past the slip surface start get no reaction.
                m_fms.Reazione(jlp) = G2dVettore.Zero
            Next

            'Calcolo carico mensola
            m_fmm = New ForzeMuroMensola(dc.NumeroMensole)
            ' The ledge polygon forces are kept in m_fe. Each ledge's resultant is built from them
            ' below.
            m_fe = CalcolaForzeMensola(dpro, str_ds, str_dr, fal_df, car_co, car_di, daz, dc, osp, prof, prec)
            For jlp As Integer = 0 To dc.NumeroMensole - 1
                ' Each polygon contributes a vertical force applied at its barycentre, equal to
                ' the negated total Y force of that polygon. Summing applied vectors keeps both
                ' the resultant and a point on its line of action.
                Dim fpp As G2dVettApp = G2dVettApp.Zero
                For jlq As Integer = 0 To dc.Mensola(jlp).NumeroPoligoni - 1
                    Dim mv As New G2dVettApp(dc.Mensola(jlp)(jlq).Baricentro, 0.0#, -m_fe(jlp)(jlq).ForzaTotaleY())
                    fpp += mv
                Next
                m_fmm(jlp) = fpp.Vettore
                ' The application point defaults to the midpoint of the ledge's side on
                ' ProfiloMuro, not on ProfiloMuroCalcolo.
                Dim pm0 As G2dPunto = dpro.ProfiloMuro.Vertice(dc.Mensola(jlp).IndiceLato)
                Dim pm1 As G2dPunto = dpro.ProfiloMuro.Vertice(dc.Mensola(jlp).IndiceLato + 1)
                Dim pme As G2dPunto = G2dPunto.Zero
                m_fmm.Punto(jlp) = G2d.PuntoMedio(pm0, pm1, 0.5)
                ' Squared lengths are compared so no square root is needed. A resultant no longer
                ' than prec keeps the midpoint.
                If fpp.Vettore.Modulo2 > prec * prec Then
                    ' The line of action is moved onto the ledge side only when the two lines give
                    ' a single intersection, which the return value 1 signals. Otherwise the
                    ' midpoint stays.
                    If G2d.IntersecaRette(pm0, pm1 - pm0, fpp.Punto, fpp.Vettore, pme, prec) = 1 Then
                        m_fmm.Punto(jlp) = pme
                    End If
                End If
            Next

        End Sub  'Calcola

        ''' <summary>
        ''' Computes the reaction of wall segment itr. The segment at the slip surface start uses
        ''' the full wedge. A lower segment gets its own wedge, whose slip surface starts from
        ''' vertex itr+1.
        ''' </summary>
        Private Sub CalcolaTrattoMuro(dpro As DatiProfili, dssc As DatiSuperficieScivolamento, dc As DatiCuneo, _
                                      str_ds As List(Of DatiStrato), str_dr As DatiRiempimento, fal_df As DatiFalda, _
                                      car_co As List(Of DatiCaricoConcentrato), car_di As List(Of DatiCaricoDistribuito), _
                                      daz As DatiAzioni, osp As OpzioniSpinta, prof As Double, itr As Integer, _
                                      prec As Double)

            ' Only here is m_fs set. The full-wedge strip list stays available to the properties.
            If itr = dssc.IndiceInizio Then
                m_fs = CalcolaForzeStriscia(dpro, str_ds, str_dr, fal_df, car_co, car_di, daz, dssc, dc, osp, prof, prec)
                ' Strip 0 is the strip against the wall, and its equilibrium force is the wall
                ' reaction.
                m_fms.Reazione(itr) = m_fs(0).ForzaPerEquilibrio
            Else
                Dim p1 As G2dPunto = dpro.ProfiloMuroCalcolo.Vertice(itr + 1)
                Dim ilp As Integer = itr
                Dim dssc_tr As New DatiSuperficieScivolamento()
                ' If no slip surface can be built from this vertex, the reaction reduces to water
                ' pressure on a detached wall, or to zero.
                If dssc_tr.Calcola(dpro, p1, ilp, str_ds, str_dr, osp, prec) Then
                    Dim dc_tr As New DatiCuneo(dpro, dssc_tr, str_ds, fal_df, prec)
                    Dim fs_tr As List(Of ForzeStriscia) = CalcolaForzeStriscia(dpro, str_ds, str_dr, fal_df, car_co, car_di, daz, dssc_tr, dc_tr, osp, prof, prec)
                    m_fms.Reazione(itr) = fs_tr(0).ForzaPerEquilibrio
                Else
                    ' Where the wall is detached, only groundwater pushes on it, and only when the
                    ' water table is active.
                    If dpro.MaterialeProfiloMuroCalcolo(itr) = MaterialeContatto.MuroDistacco AndAlso fal_df.Attiva Then
                        Dim plf0 As G2dPunto = dpro.ProfiloMuroCalcolo.Vertice(itr + 1)
                        Dim plf1 As G2dPunto = dpro.ProfiloMuroCalcolo.Vertice(itr)
                        ' The segment runs from vertex itr+1 to vertex itr and is clipped in place
                        ' to its part under the water table. False means no part is submerged.
                        Dim bIsFalda As Boolean = IntersecaFaldaConSegmento(plf0, plf1, fal_df, plf0, plf1)
                        If bIsFalda Then
                            Dim pfa As G2dPunto = G2d.PuntoMedio(plf0, plf1, 0.5)
                            Dim gav As Double = fal_df.Gw * daz.CoefficienteFaldaCuneoStatico
                            ' Hydrostatic pressure at the midpoint of the submerged part. Example:
                            ' Gw 10, coefficient 1, water level 5 at that x and midpoint y 3 give
                            ' pav 20. With a 2 m submerged length and prof 1 the force is 40.
                            Dim pav As Double = gav * (fal_df.Quota(pfa.x) - pfa.y)
                            Dim car As New G2dVettore(plf0, plf1)
                            car.MoltScal(pav * prof)
                            ' Rotating the scaled segment vector makes the force normal to the
                            ' segment while keeping its magnitude.
                            car.Ruota270a()
                            m_fms.Reazione(itr) = car
                        Else
                            m_fms.Reazione(itr) = G2dVettore.Zero
                        End If
                    Else
                        m_fms.Reazione(itr) = G2dVettore.Zero
                    End If
                End If
            End If

        End Sub  'CalcolaTrattoMuro

        ''' <summary>
        ''' Solves every strip of one wedge. It first loads each polygon with its weight, seismic
        ''' forces and external loads. It then goes from the last strip to strip 0 and solves each
        ''' strip's equilibrium, using the force handed on by the strip after it. The returned
        ''' list's element 0 carries the wall reaction.
        ''' </summary>
        Private Function CalcolaForzeStriscia(dpro As DatiProfili, str_ds As List(Of DatiStrato), str_dr As DatiRiempimento, _
                                              fal_df As DatiFalda, car_co As List(Of DatiCaricoConcentrato), car_di As List(Of DatiCaricoDistribuito), _
                                              daz As DatiAzioni, dssc_tr As DatiSuperficieScivolamento, _
                                              dc_tr As DatiCuneo, osp As OpzioniSpinta, prof As Double, prec As Double) As List(Of ForzeStriscia)

            ' One ForzeStriscia per strip of the wedge. The list keeps the strip index order of
            ' dc_tr.
            Dim fs_tr As New List(Of ForzeStriscia)(dc_tr.NumeroStrisce)
            For jlp As Integer = 0 To dc_tr.NumeroStrisce - 1
                fs_tr.Add(New ForzeStriscia(dc_tr(jlp)))
            Next

            're4,ga4,area4 e re4x,re4y
            For jlp As Integer = 0 To dc_tr.NumeroStrisce - 1
                For jlq As Integer = 0 To dc_tr(jlp).NumeroPoligoni - 1
                    Dim gd As Double = 0.0#
                    Dim ga As Double = 0.0#
                    ' Unit weights are chosen per polygon. Dry soil uses Gd only. Wet soil uses Gd
                    ' plus a water part Gt − Gd. Any other material is pure water at Gw. Layer
                    ' values can be overridden by the fill at the strip's lower-left vertex x.
                    Select Case dc_tr(jlp)(jlq).Materiale
                        Case MaterialePoligono.TerrenoAsciutto
                            gd = str_ds(dc_tr(jlp)(jlq).IndiceStrato).Gd
                            gd = str_dr.SostituisciGd(gd, dc_tr(jlp).VerticeInfSin.x)
                            ga = 0.0#
                        Case MaterialePoligono.TerrenoBagnato
                            gd = str_ds(dc_tr(jlp)(jlq).IndiceStrato).Gd
                            gd = str_dr.SostituisciGd(gd, dc_tr(jlp).VerticeInfSin.x)
                            Dim gt As Double = str_ds(dc_tr(jlp)(jlq).IndiceStrato).Gt
                            gt = str_dr.SostituisciGt(gt, dc_tr(jlp).VerticeInfSin.x)
                            Dim da As Double = str_ds(dc_tr(jlp)(jlq).IndiceStrato).Gd
                            da = str_dr.SostituisciGd(da, dc_tr(jlp).VerticeInfSin.x)
                            ga = gt - da
                        Case Else
                            gd = 0.0#
                            ga = fal_df.Gw
                    End Select
                    Dim area As Double = dc_tr(jlp)(jlq).Area
                    ' The weight points down, so it is negative. Example: area 2, gd 18, ga 0,
                    ' soil coefficient 1 and prof 1 give PesoY −36. Load and seismic fields are
                    ' reset so the additions below start from zero.
                    fs_tr(jlp)(jlq).PesoY = -area * (gd * daz.CoefficienteTerrenoCuneoStatico + ga * daz.CoefficienteFaldaCuneoStatico) * prof
                    fs_tr(jlp)(jlq).CarichiX = 0.0#
                    fs_tr(jlp)(jlq).CarichiY = 0.0#
                    fs_tr(jlp)(jlq).SismaX = 0.0#
                    fs_tr(jlp)(jlq).SismaY = 0.0#
                    If daz.SismaAttivo Then
                        ' Seismic inertia uses its own soil and water coefficients. The horizontal
                        ' part is negative and proportional to Kh, and the vertical part is
                        ' positive and proportional to Kv.
                        fs_tr(jlp)(jlq).SismaX = -area * (gd * daz.CoefficienteTerrenoCuneoSismico + ga * daz.CoefficienteFaldaCuneoSismico) * prof * daz.SismaKh
                        fs_tr(jlp)(jlq).SismaY = area * (gd * daz.CoefficienteTerrenoCuneoSismico + ga * daz.CoefficienteFaldaCuneoSismico) * prof * daz.SismaKv
                    End If
                Next
            Next

            're4x e re4y dovuta al carico nodale
            For jlp As Integer = 0 To car_co.Count - 1
                For jlq As Integer = 0 To dc_tr.NumeroStrisce - 1
                    ' Only the first strip that contains the load point within prec takes the
                    ' load, so a point on a shared strip boundary is counted once.
                    Dim bssc As Boolean = dc_tr(jlq).ContieneCarico(car_co(jlp).Punto, prec)
                    If bssc Then
                        ' The load goes to the polygon nearest its point. A negative index means
                        ' no polygon was found, and the load is then not added to any strip.
                        Dim iva As Integer = dc_tr(jlq).PoligonoVicino(car_co(jlp).Punto, True)
                        If iva >= 0 Then
                            Dim kdm As Double = car_co(jlp).CoefficienteCuneoStatico
                            Dim car As G2dVettore = car_co(jlp).Forza
                            fs_tr(jlq)(iva).CarichiX += car.u * kdm * prof
                            fs_tr(jlq)(iva).CarichiY += car.v * kdm * prof
                            If daz.SismaAttivo Then
                                Dim kds As Double = car_co(jlp).CoefficienteCuneoSismico
                                ' Both seismic terms come from the load's vertical component v,
                                ' scaled by Kh and by −Kv.
                                fs_tr(jlq)(iva).SismaX += car.v * kds * prof * daz.SismaKh
                                fs_tr(jlq)(iva).SismaY += -car.v * kds * prof * daz.SismaKv
                            End If
                        End If
                        Exit For
                    End If
                Next
            Next

            're4x e re4y dovuta al carico distribuito
            For jlp As Integer = 0 To car_di.Count - 1
                ' A distributed load is handled as an array of equivalent applied point forces,
                ' each placed exactly like a concentrated load.
                Dim crc() As G2dVettApp = car_di(jlp).CarichiEquivalenti
                For jlq As Integer = 0 To crc.Length - 1
                    For jlr As Integer = 0 To dc_tr.NumeroStrisce - 1
                        Dim bssc As Boolean = dc_tr(jlr).ContieneCarico(crc(jlq).Punto, prec)
                        If bssc Then
                            Dim iva As Integer = dc_tr(jlr).PoligonoVicino(crc(jlq).Punto, True)
                            If iva >= 0 Then
                                Dim kdm As Double = car_di(jlp).CoefficienteCuneoStatico
                                Dim car As G2dVettore = crc(jlq).Vettore
                                fs_tr(jlr)(iva).CarichiX += car.u * kdm * prof
                                fs_tr(jlr)(iva).CarichiY += car.v * kdm * prof
                                If daz.SismaAttivo Then
                                    Dim kds As Double = car_di(jlp).CoefficienteCuneoSismico
                                    fs_tr(jlr)(iva).SismaX += car.v * kds * prof * daz.SismaKh
                                    fs_tr(jlr)(iva).SismaY += -car.v * kds * prof * daz.SismaKv
                                End If
                            End If
                            Exit For
                        End If
                    Next
                Next
            Next

            're5x, re5y, re6, ga5, wspl, f5, te5
            For jlp As Integer = dc_tr.NumeroStrisce - 1 To 0 Step -1

                'Punto medio base striscia
                fs_tr(jlp).PuntoMedioBase = G2d.PuntoMedio(dssc_tr.Superficie.Vertice(jlp), dssc_tr.Superficie.Vertice(jlp + 1), 0.5)
                'Forza adiacente da striscia successiva (es)
                Dim es As G2dVettore = G2dVettore.Zero
                ' Strips are solved from the last to the first, so strip jlp+1 is already done.
                ' Its equilibrium force acts on strip jlp with reversed sign. The last strip
                ' receives nothing from outside.
                If jlp <> dc_tr.NumeroStrisce - 1 Then
                    es = -fs_tr(jlp + 1).ForzaPerEquilibrio
                End If
                'Calcolo forza di coesione sulla superficie di scivolamento
                Dim lts As New G2dVettore(dssc_tr.Superficie.Vertice(jlp), dssc_tr.Superficie.Vertice(jlp + 1))
                ' Cohesion along the base uses the layer of that base segment, overridden by the
                ' fill at the base's first vertex x. The scaled base vector gives coe × base
                ' length × prof.
                Dim coe As Double = str_ds(dssc_tr.StratoSuperficie(jlp)).Coe
                coe = str_dr.SostituisciCoe(coe, dssc_tr.Superficie.Vertice(jlp).x)
                Select Case osp.Spinta
                    Case TipoSpinta.Attiva
                        lts.MoltScal(coe * prof)
                    Case TipoSpinta.Passiva
                        lts.MoltScal(-coe * prof)
                    Case Else
                        lts = G2dVettore.Zero
                End Select
                'Punto medio base acqua striscia
                Dim wml As G2dVettore = G2dVettore.Zero
                ' The water application point falls back to the base midpoint when the base has no
                ' submerged part.
                fs_tr(jlp).PuntoFaldaBase = fs_tr(jlp).PuntoMedioBase
                If fal_df.Attiva Then
                    Dim plf0 As G2dPunto = dssc_tr.Superficie.Vertice(jlp)
                    Dim plf1 As G2dPunto = dssc_tr.Superficie.Vertice(jlp + 1)
                    ' The base runs from vertex jlp to vertex jlp+1, and the same clipping gives
                    ' its submerged part.
                    Dim bIsFalda As Boolean = IntersecaFaldaConSegmento(plf0, plf1, fal_df, plf0, plf1)
                    If bIsFalda Then
                        Dim pfa As G2dPunto = G2d.PuntoMedio(plf0, plf1, 0.5)
                        Dim gav As Double = fal_df.Gw * daz.CoefficienteFaldaCuneoStatico
                        Dim pav As Double = gav * (fal_df.Quota(pfa.x) - pfa.y)
                        wml = New G2dVettore(plf0, plf1)
                        wml.MoltScal(pav * prof)
                        ' The base uses a 90° rotation with this point order, while the wall
                        ' segments use the reverse order with a 270° rotation.
                        wml.Ruota90a()
                        fs_tr(jlp).PuntoFaldaBase = pfa
                    End If
                End If
                'Aderenza muro e reazione muro su striscia
                Dim an As G2dVettore = G2dVettore.Zero
                Dim tm As G2dVettore = G2dVettore.Zero
                ' Collects the wall forces on this strip from every wall segment whose side it
                ' touches.
                For jlq As Integer = 0 To dc_tr(jlp).IndiciLati.Count - 1
                    If dpro.MaterialeProfiloMuroCalcolo(dc_tr(jlp).IndiciLati(jlq)) = MaterialeContatto.MuroDistacco Then
                        ' Water on a detached side is skipped at the slip surface start, because
                        ' that segment's reaction is the unknown being solved.
                        If dc_tr(jlp).IndiciLati(jlq) <> dssc_tr.IndiceInizio AndAlso fal_df.Attiva Then
                            Dim plw0 As G2dPunto = dc_tr(jlp).LatoP1(jlq)
                            Dim plw1 As G2dPunto = dc_tr(jlp).LatoP0(jlq)
                            Dim bIsFalda As Boolean = IntersecaFaldaConSegmento(plw0, plw1, fal_df, plw0, plw1)
                            If bIsFalda Then
                                Dim pwa As G2dPunto = G2d.PuntoMedio(plw0, plw1, 0.5)
                                Dim gav As Double = fal_df.Gw * daz.CoefficienteFaldaCuneoStatico
                                Dim pav As Double = gav * (fal_df.Quota(pwa.x) - pwa.y)
                                Dim car As New G2dVettore(plw0, plw1)
                                car.MoltScal(pav * prof)
                                car.Ruota270a()
                                tm += car
                            End If
                        End If
                    Else
                        Dim plp0 As G2dPunto = dpro.ProfiloMuroCalcolo.Vertice(dc_tr(jlp).IndiciLati(jlq))
                        Dim plp1 As G2dPunto = dpro.ProfiloMuroCalcolo.Vertice(dc_tr(jlp).IndiciLati(jlq) + 1)
                        Dim pls0 As G2dPunto = dc_tr(jlp).LatoP0(jlq)
                        Dim pls1 As G2dPunto = dc_tr(jlp).LatoP1(jlq)
                        ' apl is the fraction of the wall segment that lies along this strip, and
                        ' it stays 0 for a zero-length segment. Example: a 4 m segment of which
                        ' the strip covers 1 m gives 0.25 of its adhesion and reaction.
                        Dim apl As Double = G2d.DistanzaPuntoPunto(plp1, plp0)
                        If apl > 0.0# Then apl = G2d.DistanzaPuntoPunto(pls1, pls0) / apl
                        an += m_fms(dc_tr(jlp).IndiciLati(jlq)) * apl
                        ' The reaction of the segment at the slip surface start is the unknown of
                        ' this wedge, so it is left out. Every other touched segment contributes
                        ' its stored reaction.
                        If dc_tr(jlp).IndiciLati(jlq) <> dssc_tr.IndiceInizio Then
                            tm += m_fms.Reazione(dc_tr(jlp).IndiciLati(jlq)) * apl
                        End If
                    End If
                Next
                'Calcolo angolo inclinazione spinta su tratto muro
                Dim be As Double = 0.0#
                ' Only strip 0 touches the wall segment where the slip surface starts. Every other
                ' strip keeps be 0, so tan(be) is 0.
                If jlp = 0 Then
                    ' ab is the angle of that wall segment measured from the vertical unit vector.
                    Dim ds As New G2dVettore(dpro.ProfiloMuroCalcolo.Vertice(dssc_tr.IndiceInizio + 1), dpro.ProfiloMuroCalcolo.Vertice(dssc_tr.IndiceInizio))
                    Dim dy As G2dVettore = G2dVettore.VersoreJy
                    Dim ab As Double = dy.Angolo(ds)
                    Dim de As Double = 0.0#
                    ' The friction angle depends on whether the segment is wall-soil or soil-soil.
                    ' Any other material leaves it 0.
                    If dpro.MaterialeProfiloMuroCalcolo(dssc_tr.IndiceInizio) = MaterialeContatto.Muro Then
                        de = str_ds(dpro.StratoProfiloMuroCalcolo(dssc_tr.IndiceInizio)).DeltaMurTerRadianti()
                        de = str_dr.SostituisciDeltaMurTerRadianti(de, dpro.ProfiloMuroCalcolo.Vertice(dssc_tr.IndiceInizio).x)
                    ElseIf dpro.MaterialeProfiloMuroCalcolo(dssc_tr.IndiceInizio) = MaterialeContatto.Terreno Then
                        de = str_ds(dpro.StratoProfiloMuroCalcolo(dssc_tr.IndiceInizio)).DeltaTerTerRadianti()
                        de = str_dr.SostituisciDeltaTerTerRadianti(de, dpro.ProfiloMuroCalcolo.Vertice(dssc_tr.IndiceInizio).x)
                    End If
                    ' Active thrust tilts by +δ and passive by −δ. Any other type keeps the
                    ' segment angle alone.
                    Select Case osp.Spinta
                        Case TipoSpinta.Attiva
                            be = ab + de
                        Case TipoSpinta.Passiva
                            be = ab - de
                        Case Else
                            be = ab
                    End Select
                End If
                'Calcolo angolo inclinazione spinta su base striscia
                Dim bls As New G2dVettore(dssc_tr.Superficie.Vertice(jlp), dssc_tr.Superficie.Vertice(jlp + 1))
                Dim dy2 As G2dVettore = G2dVettore.VersoreIx
                ' be1 is the inclination of the base measured from the horizontal unit vector.
                Dim be1 As Double = dy2.Angolo(bls)
                'Calcolo angolo resistente base striscia
                Dim ga5 As Double = 0.0#
                ' Base friction is negated for passive thrust and is 0 for any other thrust type.
                ' The fill override is applied in every case.
                Select Case osp.Spinta
                    Case TipoSpinta.Attiva
                        ga5 = str_ds(dssc_tr.StratoSuperficie(jlp)).FiRadianti()
                    Case TipoSpinta.Passiva
                        ga5 = -str_ds(dssc_tr.StratoSuperficie(jlp)).FiRadianti()
                    Case Else
                        'niente
                End Select
                ga5 = str_dr.SostituisciFiRadianti(ga5, dssc_tr.Superficie.Vertice(jlp).x)
                ' te5 combines base friction and base inclination into the single angle whose
                ' tangent enters the equilibrium.
                Dim te5 As Double = ga5 - be1
                'Calcolo forze di equilibrio tra x e y sulla striscia
                Dim ufa As Double = fs_tr(jlp).ForzaTotalePoligoniX() + es.u
                Dim vma As Double = fs_tr(jlp).ForzaTotalePoligoniY() + es.v
                Dim tgte As Double = Math.Tan(te5)
                Dim tgbe As Double = Math.Tan(be)
                Dim frb1 As G2dVettore = G2dVettore.Zero
                Dim feq As G2dVettore = G2dVettore.Zero
                ' Gives the base reaction frb1 and the equilibrium force feq. The same argument
                ' order is used by both cohesion corrections.
                CalcolaIncogniteStriscia(tgte, tgbe, ufa, vma, lts, wml, an, tm, frb1, feq)
                'Calcolo forza di equilibrio tra x e y con coesione ridotta
                If osp.Spinta = TipoSpinta.Attiva Then
                    ' Under active thrust, a negative horizontal equilibrium force or a negative
                    ' vertical base reaction means the cohesion is too large. It is then
                    ' recomputed, but only if there is cohesion to reduce.
                    If feq.u < 0.0# OrElse frb1.v < 0.0# Then
                        If lts.Modulo2 > prec * prec Then
                            ' The first argument receives tan(be1), the base tangent, and the
                            ' third receives tgbe, the wall tangent. The parameter names of
                            ' CorreggiCoesioneStrisciaEqu do not follow this order.
                            Dim tgal As Double = Math.Tan(be1)
                            Dim ccor As G2dVettore = lts
                            CorreggiCoesioneStrisciaEqu(tgal, tgte, tgbe, ufa, vma, wml, an, tm, frb1, feq, ccor)
                            lts = ccor
                        End If
                    End If
                End If

                ' The stored cohesion is the corrected value when a correction took place.
                fs_tr(jlp).ForzaDaStriscia = es
                fs_tr(jlp).ForzaCoesioneBase = lts
                fs_tr(jlp).ForzaFaldaBase = wml
                fs_tr(jlp).ForzaAderenzaMuro = an
                fs_tr(jlp).ForzaReazioneMuro = tm
                fs_tr(jlp).ForzaReazioneBase = frb1
                fs_tr(jlp).ForzaPerEquilibrio = feq
            Next jlp

            ' The list is returned with element 0 holding the equilibrium force taken as the wall
            ' reaction.
            CalcolaForzeStriscia = fs_tr

        End Function  'CalcolaForzeStriscia

        'Correzione coesione iterativa di strisca sul tratto attivo del muro
        Private Sub CorreggiCoesioneStrisciaIter(tan_te As Double, tan_ga As Double, htot As Double, wtot As Double, _
                                                 coe As G2dVettore, ufal As G2dVettore, adm As G2dVettore, fxm As G2dVettore, _
                                                 cc0 As Double, cc1 As Double, _
                                                 ByRef frb As G2dVettore, ByRef feq As G2dVettore, ByRef ccor As G2dVettore)

            ' The range [cc0, cc1] is divided into 10 steps. The cohesion tried is coe multiplied
            ' by a factor from this range.
            Dim ddc As Double = (cc1 - cc0) / 10.0#
            Dim cc As Double
            ' Factors are tried from the largest down, so the first one that passes is the largest
            ' acceptable on this grid.
            For ilp As Integer = 9 To 0 Step -1

                cc = cc0 + ilp * ddc
                ccor = coe * cc
                'Calcola
                CalcolaIncogniteStriscia(tan_te, tan_ga, htot, wtot, ccor, ufal, adm, fxm, frb, feq)

                ' A factor passes when both the horizontal equilibrium force and the vertical base
                ' reaction are non-negative.
                If feq.u >= 0.0# AndAlso frb.v >= 0.0# Then
                    ' Refinement stops once the step is at most 0.0001. Example: starting from [0,
                    ' 1], the steps go 0.1, 0.01, 0.001, 0.0001, so at most four levels are
                    ' needed.
                    If ddc <= 0.0001 Then
                        Exit For
                    Else
                        cc0 = cc
                        cc1 = cc + ddc
                        ' The search recurses into the interval just above the passing factor. If
                        ' no factor passes, ccor, frb and feq keep the results of the cc0 trial.
                        CorreggiCoesioneStrisciaIter(tan_te, tan_ga, htot, wtot, coe, ufal, adm, fxm, cc0, cc1, _
                                                     frb, feq, ccor)
                        Exit For
                    End If
                End If

            Next

        End Sub  'CorreggiCoesioneStrisciaIter

        'Correzione coesione con equazioni di equilibrio rispetto a X e Y sul tratto attivo del muro
        Private Sub CorreggiCoesioneStrisciaEqu(tan_be As Double, tan_te As Double, tan_ga As Double, _
                                                htot As Double, wtot As Double, ufal As G2dVettore, adm As G2dVettore, _
                                                fxm As G2dVettore, ByRef frb As G2dVettore, ByRef feq As G2dVettore, _
                                                ByRef ccor As G2dVettore)

            'CALCOLO CC1 DOPO CORREZIONE
            'CC1 dopo la correzione si calcola sulla base delle equazioni di equilibrio
            'alla traslazione secondo x e secondo y delle forze sulla striscia in modo che
            'soddisfi entrambe le equazioni
            'Calcolo incognita della striscia cc1 in oggetto
            Dim cc1 As Double
            ' e1 and eh are the vertical and horizontal sums of the known strip forces: weight,
            ' water, adhesion and wall reaction.
            Dim e1 As Double = wtot + ufal.v + adm.v + fxm.v
            Dim eh As Double = htot + ufal.u + adm.u + fxm.u
            Dim etan_ga_be1 As Double = tan_ga - tan_be
            cc1 = 0.0#
            ' Both branches give cc1 = −(e1 − eh·tan_ga) / |tan_ga − tan_be|. Equal tangents leave
            ' cc1 at 0.
            If etan_ga_be1 < 0.0# Then
                cc1 = (e1 - eh * tan_ga) / etan_ga_be1
            ElseIf etan_ga_be1 > 0.0# Then
                cc1 = -(e1 - eh * tan_ga) / etan_ga_be1
            End If

            'CALCOLO CC3 DOPO CORREZIONE
            'Cc3 corretta si calcola sulla base delle equazioni di equilibrio
            'alla traslazione secondo x della forza per la striscia.
            'Calcolo incognita cc3
            Dim cc3 As Double
            ' e3 and ed repeat eh and e1. cc3 comes from the x equilibrium alone.
            Dim e3 As Double = htot + ufal.u + adm.u + fxm.u
            Dim ed As Double = wtot + ufal.v + adm.v + fxm.v
            ' A zero denominator leaves cc3 at 0.
            Dim etan_ga_te2 As Double = tan_te * tan_be - 1.0#
            cc3 = 0.0#
            If etan_ga_te2 <> 0.0# Then
                cc3 = (e3 - ed * tan_te) / etan_ga_te2
            End If

            'CALCOLO CC4 DOPO CORREZIONE
            'Cc4 corretta e' il minimo tra cc1 e cc3
            Dim cc4 As Double = Math.Min(cc1, cc3)
            ' The smaller candidate is kept, and a non-positive value removes cohesion entirely.
            If cc4 <= 0.0# Then
                ccor = G2dVettore.Zero
            Else
                ' The cohesion is rebuilt along the base slope: a horizontal part cc4 and a
                ' vertical part cc4·tan_be. Example: cc4 3 and tan_be 0.2 give (3, 0.6). The
                ' original cohesion vector is replaced, not scaled.
                ccor.u = cc4
                ccor.v = cc4 * tan_be
            End If

            'Calcolo della forza in base dopo la correzione
            CalcolaIncogniteStriscia(tan_te, tan_ga, htot, wtot, ccor, ufal, adm, fxm, frb, feq)

        End Sub  'CorreggiCoesioneStrisciaEqu

    End Class  'DatiForze

End Class  'GeoMuroSpintaCuneo

' Builds the polygon geometry of a thrust wedge from the wall profile, the terrain profile and a
' sliding surface, and defines the containers for the forces computed on its pieces. The wedge is
' cut into one strip per sliding-surface segment and one polygon per qualifying wall cantilever
' segment. DatiCuneo.Calcola drives the geometry. For each strip it finds the profile points above
' the two ends of the base segment, walks the terrain or the wall between them, and passes the
' polygon and its marker indices to DatiStriscia; cantilevers are traced the same way and passed
' to DatiMensola. The force classes are sized from the same inputs (wall segments, water-table
' segments, polygons per strip or cantilever), keep zero-filled per-item lists, and report totals
' as plain sums. Two points count as coincident when their squared distance does not exceed prec
' squared.
Partial Public NotInheritable Class GeoMuroSpintaCuneo
    Implements IErrAutoDiagnosi

#Region "CLASSES"
#Region "DATI INPUT"
#Region "DATI STRISCIA"
    ''' <summary>
    ''' Descrizione dei dati di ogni striscia del cuneo di spinta
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public NotInheritable Class DatiCuneo
        ''' <summary>
        ''' Calcola la geometria del cuneo di spinta (sulla base dei dati del profilo del muro e del terreno)
        ''' nella posizione di equilibrio limite verso l'interno (equilibrio attivo)
        ''' o verso l'esterno del muro (equilibrio passivo)
        ''' </summary>
        ''' <param name="dpro">Dati dei profili del muro, del terreno
        ''' e geometria della superficie di scivolamento</param>
        ''' <param name="dssc">Dati della geometria della superficie di scivolamento</param>
        ''' <param name="str_ds">Descrizione degli strati</param>
        ''' <param name="fal_df">Descrizione della falda</param>
        ''' <param name="prec">Precisione del calcolo</param>
        ''' <remarks></remarks>
        Friend Sub Calcola(ByVal dpro As DatiProfili,
                           ByVal dssc As DatiSuperficieScivolamento,
                           ByVal str_ds As List(Of DatiStrato),
                           ByVal fal_df As DatiFalda,
                           ByVal prec As Double)
            ' Calcola rebuilds m_str and m_men from scratch. The *_s variables describe the top
            ' point above the left end of the current strip and the *_t variables the one above
            ' its right end: profile index, point, and whether it lies on terrain or on the wall.
            Dim i As Integer
            Dim c As DatiStriscia
            Dim istr_t As Integer
            Dim pstr_t As G2dPunto
            Dim mstr_t As MaterialeContatto
            Dim istr_s As Integer
            Dim pstr_s As G2dPunto
            Dim mstr_s As MaterialeContatto
            Dim imen_s As Integer
            Dim pmen_s As G2dPunto
            Dim mmen_s As MaterialeContatto
            ' pmns_t and mmns_t hold the top point and material of another cantilever met while
            ' tracing the soil that rests on the current cantilever.
            Dim pmns_t As G2dPunto
            Dim mmns_t As MaterialeContatto
            'pulizia liste dati
            m_str.Clear()
            ' Both lists are emptied before the input checks, so every early return below leaves
            ' them empty rather than holding the results of an earlier call.
            m_men.Clear()
            'controlli di congruenza dei dati
            If dpro.ProfiloMuroCalcolo.NumVertici <= 1 Then Return
            If dpro.ProfiloTerrenoCalcolo.NumVertici <= 1 Then Return
            If dssc.Superficie.NumVertici <= 1 Then Return
            If str_ds.Count <= 0 Then Return

            ' One strip per base segment: a surface with 5 vertices gives strips 0 to 3. Only
            ' strip 0 takes its left top from IndiceInizio, and only the last strip takes its
            ' right top from IndiceFine.
            For i = 0 To dssc.Superficie.NumVertici - 2

                ' Both top points must be found before the polygon is built, because the branch
                ' taken below depends on the two materials these calls return.
                CercaPuntoSommitaStrisciaSx(dpro, dssc, i, istr_s, pstr_s, mstr_s, prec)
                CercaPuntoSommitaStrisciaDx(dpro, dssc, i, istr_t, pstr_t, mstr_t, prec)

                Dim poli_str As New G2dPoligono
                ' Six marker slots start at -1, and isav_str refers to this same array. They
                ' record polygon vertex indices: 0 and 1 are the base ends, 2 is the right top
                ' point, 3 is the last vertex added along the top, 4 is a copy of 2, and 5 is
                ' where the terrain run along the top ends.
                Dim isav(5) As Integer : isav(0) = -1 : isav(1) = -1 : isav(2) = -1 : isav(3) = -1 : isav(4) = -1 : isav(5) = -1
                Dim isav_str As Integer() = isav
                ' Parallel lists: for each wall segment bounding the strip with non-zero length,
                ' they hold the wall segment index and its two end points, clipped at a top point
                ' where the strip starts or ends on that segment.
                Dim ind_lat As New List(Of Integer)
                Dim plp0 As New List(Of G2dPunto)
                Dim plp1 As New List(Of G2dPunto)

                ' The polygon runs from base left to base right, up to the right top point, back
                ' along the top profile, and ends at the left top point above vertex 0.
                poli_str.Aggiungi(dssc.Superficie.Vertice(i)) 'Aggiunge il primo punto della superficie di scivolamento
                poli_str.Aggiungi(dssc.Superficie.Vertice(i + 1)) 'Aggiunge il secondo punto della superficie di scivolamento
                isav_str(0) = 0
                isav_str(1) = 1
                ' Marker 2 defaults to the base end. If the right top point lies within prec of
                ' surface vertex i+1 (for example, prec 0.01 allows a squared distance up to
                ' 0.0001), no vertex is added and the right side has zero height.
                isav_str(2) = isav_str(1)
                'Aggiunge il punto di sommità all'estremo destro della striscia (se non coincide con l'ultimo punto aggiunto)
                If G2d.DistanzaPuntoPunto2(poli_str.Vertice(poli_str.NumVertici - 1), pstr_t) > prec * prec Then
                    poli_str.Aggiungi(pstr_t)
                    isav_str(2) = poli_str.NumVertici - 1
                End If
                ' Markers 3 and 4 start at the right top point, so they still refer to a real
                ' polygon vertex when nothing more is added along the top.
                isav_str(3) = isav_str(2)
                isav_str(4) = isav_str(2)
                ' The walk is chosen by where the two top points landed: both on terrain, right on
                ' terrain with left on the wall, or right on the wall.
                If mstr_t = MaterialeContatto.Terreno Then 'lato dx strisciante sul terreno
                    If mstr_s = MaterialeContatto.Terreno Then 'lato sx strisciante sul terreno
                        'Aggiunge i punti del profilo del terreno che si trovano all'esterno del cuneo di spinta
                        '(partendo dal punto dx e andando verso il punto sx)
                        'e non sono stati ancora aggiunti (quindi quelli nel tratto tra la strisciante dx e la sx)
                        For j As Integer = istr_t To istr_s Step -1
                            ' The terrain is walked from index istr_t down to istr_s. At the final
                            ' step the intersection pstr_s replaces vertex istr_s, so the top
                            ' stops exactly above surface vertex i. With istr_t 5 and istr_s 3,
                            ' terrain vertices 5 and 4 are tried, then pstr_s.
                            Dim pt As G2dPunto = Nothing
                            If j = istr_s Then
                                pt = pstr_s
                            Else
                                pt = dpro.ProfiloTerrenoCalcolo.Vertice(j)
                            End If
                            ' A point is appended only if it differs from the last vertex, and
                            ' marker 3 moves only when a vertex is actually appended.
                            If G2d.DistanzaPuntoPunto2(poli_str.Vertice(poli_str.NumVertici - 1), pt) > prec * prec Then
                                poli_str.Aggiungi(pt)
                                isav_str(3) = poli_str.NumVertici - 1
                            End If
                        Next
                        ' With both ends on terrain, the whole top is terrain, so markers 3 and 5
                        ' coincide.
                        isav_str(5) = isav_str(3)
                    Else 'lato dx strisciante sul terreno e lato sx strisciante sul muro
                        'Aggiunge i punti del profilo del terreno che si trovano all'esterno del cuneo di spinta
                        '(partendo dal punto dx e andando verso il punto del muro con respingente)
                        For j As Integer = istr_t To 0 Step -1
                            ' Here the terrain walk goes all the way down to terrain vertex 0
                            ' before the wall run begins.
                            If G2d.DistanzaPuntoPunto2(poli_str.Vertice(poli_str.NumVertici - 1), dpro.ProfiloTerrenoCalcolo.Vertice(j)) > prec * prec Then
                                poli_str.Aggiungi(dpro.ProfiloTerrenoCalcolo.Vertice(j))
                                isav_str(3) = poli_str.NumVertici - 1
                            End If
                        Next
                        ' Marker 5 is fixed between the two runs, so it separates the terrain part
                        ' of the top from the wall part, whose last vertex marker 3 will hold.
                        isav_str(5) = isav_str(3)
                        'Aggiunge i punti del profilo del muro che si trovano all'esterno del cuneo di spinta
                        '(dal punto del muro con respingente al punto del muro con strisciante)
                        '-------------------------------------------------
                        For j As Integer = 0 To istr_s
                            ' The wall is walked from vertex 0 up to istr_s. The last segment is
                            ' clipped at the left top point (p1 = pstr_s), and each segment of
                            ' non-zero length is also recorded as a wall side of the strip.
                            Dim p0 As G2dPunto = dpro.ProfiloMuroCalcolo.Vertice(j)
                            Dim p1 As G2dPunto = Nothing
                            If j = istr_s Then
                                p1 = pstr_s
                            Else
                                p1 = dpro.ProfiloMuroCalcolo.Vertice(j + 1)
                            End If
                            ' Only the segment start p0 is appended here; the end of the last
                            ' segment, pstr_s, is appended after the branches.
                            If G2d.DistanzaPuntoPunto2(poli_str.Vertice(poli_str.NumVertici - 1), p0) > prec * prec Then
                                poli_str.Aggiungi(dpro.ProfiloMuroCalcolo.Vertice(j))
                                isav_str(3) = poli_str.NumVertici - 1
                            End If
                            If G2d.DistanzaPuntoPunto2(p0, p1) > prec * prec Then
                                ind_lat.Add(j)
                                plp0.Add(p0)
                                plp1.Add(p1)
                            End If
                        Next
                    End If
                Else 'lato dx strisciante sul muro
                    'Aggiunge i punti del profilo del muro che si trovano all'esterno del cuneo di spinta
                    '(partendo dal punto del muro con respingente e andando verso il punto del muro con strisciante)

                    For j As Integer = istr_t To istr_s

                        ' With the right top on the wall, the walk covers wall segments istr_t to
                        ' istr_s, clipping the first at pstr_t and the last at pstr_s. When istr_t
                        ' equals istr_s, the single side is pstr_t to pstr_s.
                        Dim p0 As G2dPunto = Nothing
                        If j = istr_t Then
                            p0 = pstr_t
                        Else
                            p0 = dpro.ProfiloMuroCalcolo.Vertice(j)
                        End If
                        Dim p1 As G2dPunto = Nothing
                        If j = istr_s Then
                            p1 = pstr_s
                        Else
                            p1 = dpro.ProfiloMuroCalcolo.Vertice(j + 1)
                        End If

                        If G2d.DistanzaPuntoPunto2(poli_str.Vertice(poli_str.NumVertici - 1), p0) > prec * prec Then
                            poli_str.Aggiungi(p0)
                            isav_str(3) = poli_str.NumVertici - 1
                        End If
                        If G2d.DistanzaPuntoPunto2(p0, p1) > prec * prec Then
                            ind_lat.Add(j)
                            plp0.Add(p0)
                            plp1.Add(p1)
                        End If
                    Next
                    ' No terrain lies on top of this strip, so marker 5 takes the right top index,
                    ' like marker 4.
                    isav_str(5) = isav_str(4)
                End If

                'Aggiunge il punto di sommità all'estremo sinistro della striscia (se non coincide con l'ultimo punto aggiunto)
                If G2d.DistanzaPuntoPunto2(poli_str.Vertice(poli_str.NumVertici - 1), pstr_s) > prec * prec Then
                    poli_str.Aggiungi(pstr_s)
                End If

                'controllo se devo aggiungere il respingente
                'se non è stato ancora aggiunto
                'Aggiunge il punto del muro con respingente
                If i = 0 AndAlso Not ind_lat.Contains(dssc.IndiceInizio) AndAlso
                    G2d.DistanzaPuntoPunto2(dpro.ProfiloMuroCalcolo.Vertice(dssc.IndiceInizio), dssc.Superficie.Vertice(0)) > prec * prec Then
                    ' Only the first strip adds wall segment IndiceInizio, running from that wall
                    ' vertex to surface vertex 0. It is added only if the walk did not already
                    ' record that index and the two points differ.
                    ind_lat.Add(dssc.IndiceInizio)
                    plp0.Add(dpro.ProfiloMuroCalcolo.Vertice(dssc.IndiceInizio))
                    plp1.Add(dssc.Superficie.Vertice(0))
                End If

                ' The constructor gets only the polygon, markers, strata, water table and
                ' precision; the wall side lists are attached after it returns, so the constructor
                ' cannot use them.
                c = New DatiStriscia(poli_str, isav_str, str_ds, fal_df, prec)
                c.IndiciLati = ind_lat
                c.LatoP0 = plp0
                c.LatoP1 = plp1

                m_str.Add(c)
            Next

            'calcolo profili mensole
            For i = 0 To dpro.ProfiloMuro.NumVertici - 2
                'se il lato i-esimo è una mensola
                If dpro.MaterialeProfiloMuro(i) = MaterialeContatto.MuroMensola Then
                    ' Cantilevers use the full wall profile, but this test compares against vertex
                    ' IndiceFine of the calculation profile. When the sliding surface does not end
                    ' on terrain, a cantilever whose outer end is at or above that vertex is
                    ' skipped. With the end vertex at y 2.0, a cantilever end at y 2.5 is skipped
                    ' and one at y 1.5 is kept.
                    If dssc.TipoFine <> MaterialeContatto.Terreno AndAlso
                            dpro.ProfiloMuro.Vertice(i + 1).y >= dpro.ProfiloMuroCalcolo.Vertice(dssc.IndiceFine).y Then Continue For

                    ' The strip marker layout is reused: 0 and 1 are the lower side of the
                    ' cantilever, 2 is its top point, 3 is the last terrain vertex, 4 is a copy of
                    ' 2, and 5 is the end of the terrain run.
                    Dim poli_men As New G2dPoligono
                    Dim isav(5) As Integer : isav(0) = -1 : isav(1) = -1 : isav(2) = -1 : isav(3) = -1 : isav(4) = -1 : isav(5) = -1
                    Dim isav_men As Integer() = isav

                    'aggiunge il lato inferiore della mensola (proveniente dalla parete)
                    poli_men.Aggiungi(dpro.ProfiloMuro.Vertice(i))
                    poli_men.Aggiungi(dpro.ProfiloMuro.Vertice(i + 1))
                    isav_men(0) = 0
                    isav_men(1) = 1

                    ' The top point is searched above the outer end, vertex i+1, against the
                    ' terrain and against wall segments below index i.
                    CercaPuntoSommitaMensola(dpro.ProfiloMuro, dpro.ProfiloTerreno,
                                             i, dpro.ProfiloMuro.Vertice(i + 1),
                                             imen_s, pmen_s, mmen_s, prec)
                    'salvo il lato destro che proviene dalla mensola
                    isav_men(2) = isav_men(1)
                    'Aggiunge il punto del muro sulla mensola se è esterno rispetto alla superficie di scivolamento
                    If G2d.DistanzaPuntoPunto2(poli_men.Vertice(poli_men.NumVertici - 1), pmen_s) > prec * prec Then
                        poli_men.Aggiungi(pmen_s)
                        isav_men(2) = poli_men.NumVertici - 1
                    End If

                    'calcolo profilo terreno sulla mensola
                    Dim prf_mns As New G2dPolilinea
                    prf_mns.Aggiungi(poli_men.Vertice(0))
                    ' If the top point is on terrain, the walk may reach wall vertex 0 and
                    ' imen_t_v starts at 0. If it is on wall segment imen_s, the walk stops at
                    ' vertex imen_s+1 and imen_t_v starts at -1, meaning no terrain end.
                    Dim istr_s_v As Integer = 0, imen_t_v As Integer = 0
                    If mmen_s <> MaterialeContatto.Terreno Then
                        istr_s_v = imen_s + 1
                        imen_t_v = -1
                    End If
                    ' The walk runs backward from wall vertex i-1; with i = 0 it does not run and
                    ' prf_mns holds only vertex i.
                    For j = i - 1 To istr_s_v Step -1
                        ' Another cantilever met on the way covers the wall behind it, so its top
                        ' point is added instead of that wall.
                        If dpro.MaterialeProfiloMuro(j) = MaterialeContatto.MuroMensola Then
                            Dim imns_t As Integer = Nothing
                            CercaPuntoSommitaMensola(dpro.ProfiloMuro, dpro.ProfiloTerreno,
                                                     j, dpro.ProfiloMuro.Vertice(j + 1),
                                                     imns_t, pmns_t, mmns_t, prec)
                            If G2d.DistanzaPuntoPunto2(prf_mns.Vertice(prf_mns.NumVertici - 1), pmns_t) > prec * prec Then
                                prf_mns.Aggiungi(pmns_t)
                            End If
                            ' A top on terrain ends the walk and keeps its terrain index. A miss
                            ' is also reported as terrain, with index -1, which later excludes
                            ' this cantilever.
                            If mmns_t = MaterialeContatto.Terreno Then imen_t_v = imns_t : Exit For
                            ' A top on a wall segment whose index is below istr_s_v ends the walk,
                            ' so wall indices under that bound are never read.
                            If imns_t < istr_s_v Then Exit For
                            ' Reassigning the loop variable moves the walk: wall vertex imns_t is
                            ' appended just below, then Next steps to imns_t-1.
                            j = imns_t
                        End If
                        If G2d.DistanzaPuntoPunto2(prf_mns.Vertice(prf_mns.NumVertici - 1), dpro.ProfiloMuro.Vertice(j)) > prec * prec Then
                            prf_mns.Aggiungi(dpro.ProfiloMuro.Vertice(j))
                        End If
                    Next

                    'aggiungo l'ultimo  lato
                    isav_men(3) = isav_men(2)
                    isav_men(4) = isav_men(2)
                    isav_men(5) = isav_men(2)
                    ' Only a terrain top closes through the terrain. Terrain vertices from imen_s
                    ' down to imen_t_v are appended, and the last one is replaced by the end of
                    ' prf_mns so the terrain run meets the traced soil profile.
                    If mmen_s = MaterialeContatto.Terreno Then
                        ' Without a usable terrain end the polygon cannot be closed, and the
                        ' cantilever is left out of m_men. For example, a missed top search gives
                        ' imen_s -1, which is below the starting imen_t_v of 0.
                        If imen_t_v < 0 OrElse imen_s < imen_t_v Then Continue For
                        For k = imen_s To imen_t_v Step -1
                            Dim pter_v As G2dPunto = Nothing
                            If k = imen_t_v Then
                                pter_v = prf_mns.Vertice(prf_mns.NumVertici - 1)
                            Else
                                pter_v = dpro.ProfiloTerreno.Vertice(k)
                            End If
                            If G2d.DistanzaPuntoPunto2(poli_men.Vertice(poli_men.NumVertici - 1), pter_v) > prec * prec Then
                                poli_men.Aggiungi(pter_v)
                                isav_men(3) = poli_men.NumVertici - 1
                            End If
                        Next
                        ' Marker 5 ends with the terrain run; when the top is on the wall, markers
                        ' 3 to 5 all stay on the top point.
                        isav_men(5) = isav_men(3)
                    End If
                    'aggiunge il profilo del terreno sulla mensola
                    For j As Integer = prf_mns.NumVertici - 1 To 1 Step -1
                        ' The soil profile is appended in reverse, from its far end back toward
                        ' vertex i. Index 0 is skipped because it is already polygon vertex 0.
                        If G2d.DistanzaPuntoPunto2(poli_men.Vertice(poli_men.NumVertici - 1),
                                                   prf_mns.Vertice(j)) > prec * prec Then
                            poli_men.Aggiungi(prf_mns.Vertice(j))
                        End If
                    Next

                    ' A cantilever also records the wall profile segment it was built from,
                    ' through IndiceLato.
                    Dim dm As New DatiMensola(poli_men, isav_men, str_ds, fal_df, prec)
                    dm.IndiceLato = i
                    m_men.Add(dm)
                End If
            Next
        End Sub

        ''' <summary>
        ''' The first strip starts on the wall at vertex IndiceInizio of the calculation profile,
        ''' which is vertex 0 when IndiceInizio is 0. Every other strip searches above its left
        ''' surface vertex ind.
        ''' </summary>
        Private Sub CercaPuntoSommitaStrisciaSx(ByVal dpro As DatiProfili,
                                                ByVal dssc As DatiSuperficieScivolamento,
                                                ByVal ind As Integer,
                                                ByRef ii As Integer,
                                                ByRef pi As G2dPunto,
                                                ByRef tom As MaterialeContatto,
                                                ByVal prec As Double)
            If ind = 0 Then
                If dssc.IndiceInizio = 0 Then
                    ii = 0
                    pi = dpro.ProfiloMuroCalcolo.Vertice(0)
                    tom = MaterialeContatto.Muro
                Else
                    ii = dssc.IndiceInizio
                    pi = dpro.ProfiloMuroCalcolo.Vertice(ii)
                    tom = MaterialeContatto.Muro
                End If
            Else
                CercaPuntoSommitaStriscia(dpro.ProfiloMuroCalcolo, dpro.ProfiloTerrenoCalcolo,
                                          dssc.Superficie.Vertice(ind), ii, pi, tom, prec)
            End If
        End Sub

        ''' <summary>
        ''' The last strip ends at the final surface vertex, taking IndiceFine and TipoFine from the
        ''' sliding surface data. Other strips search above vertex ind+1, the same point the next
        ''' strip uses for its left top, so neighbouring strips share that top point.
        ''' </summary>
        Private Sub CercaPuntoSommitaStrisciaDx(ByVal dpro As DatiProfili,
                                                ByVal dssc As DatiSuperficieScivolamento,
                                                ByVal ind As Integer,
                                                ByRef ii As Integer,
                                                ByRef pi As G2dPunto,
                                                ByRef tom As MaterialeContatto,
                                                ByVal prec As Double)
            If ind = dssc.Superficie.NumVertici - 2 Then
                ii = dssc.IndiceFine
                pi = dssc.Superficie.Vertice(dssc.Superficie.NumVertici - 1)
                tom = dssc.TipoFine
            Else
                CercaPuntoSommitaStriscia(dpro.ProfiloMuroCalcolo, dpro.ProfiloTerrenoCalcolo,
                                          dssc.Superficie.Vertice(ind + 1), ii, pi, tom, prec)
            End If
        End Sub

        ''' <summary>
        ''' Returns the index, point and material of the first profile point met by a ray from
        ''' pt_ssc along VersoreJy, testing both the terrain and the wall.
        ''' </summary>
        Private Sub CercaPuntoSommitaStriscia(ByVal prf_mur As G2dPolilinea,
                                              ByVal prf_ter As G2dPolilinea,
                                              ByVal pt_ssc As G2dPunto,
                                              ByRef ii As Integer,
                                              ByRef pi As G2dPunto,
                                              ByRef tom As MaterialeContatto,
                                              ByVal prec As Double)
            ' Any negative index means no hit; only indices of zero or more are treated as hits
            ' below.
            Dim ii_ter As Integer = -3
            Dim intersec_ter As G2dPunto = Nothing
            IntersecaProfiloTerrenoConRaggio(prf_ter, pt_ssc, G2dVettore.VersoreJy, intersec_ter, ii_ter, prec)

            Dim ii_mur As Integer = -1
            Dim pi_mur As G2dPunto = Nothing
            ' Wall segments are scanned downward from index NumVertici-3, so segment NumVertici-2
            ' is never tested, and the first hit ends the scan.
            For i As Integer = prf_mur.NumVertici - 3 To 0 Step -1
                ' A segment whose x does not decrease can match only at its end vertex i+1, and
                ' only when that x is within prec of the ray. With prec 0.01, a vertex at x 3.005
                ' matches a ray at x 3.0.
                If prf_mur.Vertice(i).x <= prf_mur.Vertice(i + 1).x Then
                    If Math.Abs(prf_mur.Vertice(i + 1).x - pt_ssc.x) <= prec Then
                        pi_mur = prf_mur.Vertice(i + 1)
                        ii_mur = i
                        Exit For
                    End If
                    Continue For
                End If
                Dim np As Integer = Nothing
                Dim p1 As G2dPunto = Nothing
                Dim p2 As G2dPunto = Nothing
                ' A segment whose x decreases is intersected with the ray, passed reversed from
                ' vertex i+1 to vertex i. When two points come back, the one with the smaller y is
                ' kept.
                np = G2d.IntersecaSegmentoRaggio(prf_mur.Vertice(i + 1),
                                                 prf_mur.Vertice(i), pt_ssc, G2dVettore.VersoreJy, p1, p2, prec)
                If np = 2 Then
                    np = 1
                    If p1.y > p2.y Then p1 = p2
                End If
                If np = 1 Then
                    pi_mur = p1
                    ii_mur = i
                    Exit For
                End If
            Next

            'se ho almeno un'intersezione seleziono quella più bassa
            'altrimenti trovo predendo quella di bordo strisciante
            ii = -1
            ' These defaults stand when neither search hits: index -1, the zero point and Terreno.
            ' Calcola branches on the material, so it treats a miss as terrain.
            pi = G2dPunto.Zero
            tom = MaterialeContatto.Terreno
            ' With two hits, the one nearer pt_ssc by squared distance wins, and a tie goes to the
            ' wall. For pt_ssc (2, 0), a terrain hit at (2, 5) scores 25 and a wall hit at (2, 3)
            ' scores 9, so the wall is chosen.
            If ii_ter >= 0 AndAlso ii_mur >= 0 Then
                If G2d.DistanzaPuntoPunto2(pt_ssc, intersec_ter) < G2d.DistanzaPuntoPunto2(pt_ssc, pi_mur) Then
                    ii = ii_ter
                    pi = intersec_ter
                    tom = MaterialeContatto.Terreno
                Else
                    ii = ii_mur
                    pi = pi_mur
                    tom = MaterialeContatto.Muro
                End If
            ElseIf ii_ter >= 0 Then
                ii = ii_ter
                pi = intersec_ter
                tom = MaterialeContatto.Terreno
            ElseIf ii_mur >= 0 Then
                ii = ii_mur
                pi = pi_mur
                tom = MaterialeContatto.Muro
            End If
        End Sub

        ''' <summary>
        ''' This search differs from the strip search: it starts at a cantilever end, tests only
        ''' wall segments imens-1 down to 0 whose x decreases, and has no end-vertex match case.
        ''' </summary>
        Private Sub CercaPuntoSommitaMensola(ByVal prf_mur As G2dPolilinea,
                                             ByVal prf_ter As G2dPolilinea,
                                             ByVal imens As Integer,
                                             ByVal ptmens As G2dPunto,
                                             ByRef ii As Integer,
                                             ByRef pi As G2dPunto,
                                             ByRef tom As MaterialeContatto,
                                             ByVal prec As Double)
            Dim ii_ter As Integer = -3
            Dim intersec_ter As G2dPunto = Nothing
            IntersecaProfiloTerrenoConRaggio(prf_ter, ptmens, G2dVettore.VersoreJy, intersec_ter, ii_ter, prec)

            Dim ii_mur As Integer = -1
            Dim pi_mur As G2dPunto = Nothing
            For i As Integer = imens - 1 To 0 Step -1
                Dim p0 As G2dPunto = prf_mur.Vertice(i)
                Dim p1 As G2dPunto = prf_mur.Vertice(i + 1)
                If p0.x <= p1.x Then Continue For
                Dim np As Integer = Nothing
                Dim pp0 As G2dPunto = Nothing
                Dim pp1 As G2dPunto = Nothing
                np = G2d.IntersecaSegmentoRaggio(prf_mur.Vertice(i + 1),
                                                 prf_mur.Vertice(i), ptmens, G2dVettore.VersoreJy, pp0, pp1, prec)
                If np = 2 Then
                    np = 1
                    If pp0.y > pp1.y Then pp0 = pp1
                End If
                If np = 1 Then
                    pi_mur = pp0
                    ii_mur = i
                    Exit For
                End If
            Next

            'se ho almeno un'intersezione seleziono quella più bassa
            'altrimenti trovo predendo quella di bordo strisciante
            ii = -1
            pi = G2dPunto.Zero
            tom = MaterialeContatto.Terreno
            ' Selection follows the strip search: the nearest hit wins, ties go to the wall, and a
            ' miss returns Terreno with index -1.
            If ii_ter >= 0 AndAlso ii_mur >= 0 Then
                If G2d.DistanzaPuntoPunto2(ptmens, intersec_ter) < G2d.DistanzaPuntoPunto2(ptmens, pi_mur) Then
                    ii = ii_ter
                    pi = intersec_ter
                    tom = MaterialeContatto.Terreno
                Else
                    ii = ii_mur
                    pi = pi_mur
                    tom = MaterialeContatto.Muro
                End If
            ElseIf ii_ter >= 0 Then
                ii = ii_ter
                pi = intersec_ter
                tom = MaterialeContatto.Terreno
            ElseIf ii_mur >= 0 Then
                ii = ii_mur
                pi = pi_mur
                tom = MaterialeContatto.Muro
            End If
        End Sub
    End Class
#End Region

#Region "DATI FORZE"
    ''' <summary>
    ''' Forze di aderenza e di reazione del muro sui tratti del profilo a contatto con il cuneo di spinta
    ''' </summary>
    ''' <remarks></remarks>
    Public NotInheritable Class ForzeMuroSpinte
        ''' <summary>
        ''' Three parallel lists, one slot per segment of the wall calculation profile, holding the
        ''' adhesion vector, the reaction vector and a point.
        ''' </summary>
        Private m_ta As List(Of G2dVettore)
        Private m_tx As List(Of G2dVettore)
        Private m_tp As List(Of G2dPunto)

        ''' <summary>
        ''' An empty instance: Numero is 0 and the resultant is the zero vector.
        ''' </summary>
        Friend Sub New()
            Me.New(0)
        End Sub

        ''' <summary>
        ''' Each slot is filled with a zero vector or the zero point. Setting a list capacity alone
        ''' adds no elements, so the indexed setters would otherwise throw.
        ''' </summary>
        Private Sub New(ByVal ntr As Integer)
            m_ta = New List(Of G2dVettore)(ntr)
            m_tx = New List(Of G2dVettore)(ntr)
            m_tp = New List(Of G2dPunto)(ntr)
            For i As Integer = 0 To ntr - 1
                m_ta.Add(G2dVettore.Zero)
                m_tx.Add(G2dVettore.Zero)
                m_tp.Add(G2dPunto.Zero)
            Next
        End Sub

        ''' <summary>
        ''' One slot per segment: a calculation profile with 4 vertices gives slots 0 to 2.
        ''' </summary>
        Friend Sub New(ByVal dpro As DatiProfili)
            Me.New(dpro.ProfiloMuroCalcolo.NumVertici - 1)
        End Sub

        ''' <summary>
        ''' As the default property, forces(k) reads the adhesion of segment k. Getters and setters
        ''' throw for an index outside 0 to Numero-1.
        ''' </summary>
        Default Public Property Aderenza(ByVal ind As Integer) As G2dVettore
            Get
                Return m_ta(ind)
            End Get
            Friend Set(ByVal value As G2dVettore)
                m_ta(ind) = value
            End Set
        End Property

        Public Property Reazione(ByVal ind As Integer) As G2dVettore
            Get
                Return m_tx(ind)
            End Get
            Friend Set(ByVal value As G2dVettore)
                m_tx(ind) = value
            End Set
        End Property

        Public Property Punto(ByVal ind As Integer) As G2dPunto
            Get
                Return m_tp(ind)
            End Get
            Friend Set(ByVal value As G2dPunto)
                m_tp(ind) = value
            End Set
        End Property

        ''' <summary>
        ''' Uses the shorter of the adhesion and reaction lists; the point list is not counted.
        ''' </summary>
        Public ReadOnly Property Numero As Integer
            Get
                Return Math.Min(m_ta.Count, m_tx.Count)
            End Get
        End Property

        ''' <summary>
        ''' Somma delle forze di aderenza e di reazione di tutti i tratti
        ''' </summary>
        Public Function ForzaRisultante() As G2dVettore
            ' Both vectors of every segment are accumulated into f through Somma; with no segments
            ' the result is the zero vector.
            Dim n As Integer = Math.Min(m_ta.Count, m_tx.Count)
            Dim f As G2dVettore = New G2dVettore(0.0, 0.0)
            For i As Integer = 0 To n - 1
                f.Somma(m_ta(i))
                f.Somma(m_tx(i))
            Next
            Return f
        End Function
    End Class

    ''' <summary>
    ''' Forze del muro sulle mensole
    ''' </summary>
    ''' <remarks></remarks>
    Public NotInheritable Class ForzeMuroMensola
        ''' <summary>
        ''' Parallel force and point lists, one slot per cantilever; here the count is passed in
        ''' directly.
        ''' </summary>
        Private m_mf As List(Of G2dVettore)
        Private m_mp As List(Of G2dPunto)

        Friend Sub New()
            Me.New(0)
        End Sub

        ''' <summary>
        ''' Every slot is pre-filled with a zero entry so the indexed setters work at once.
        ''' </summary>
        Friend Sub New(ByVal nme As Integer)
            m_mf = New List(Of G2dVettore)(nme)
            m_mp = New List(Of G2dPunto)(nme)
            For i As Integer = 0 To nme - 1
                m_mf.Add(G2dVettore.Zero)
                m_mp.Add(G2dPunto.Zero)
            Next
        End Sub

        Default Public Property Forza(ByVal ind As Integer) As G2dVettore
            Get
                Return m_mf(ind)
            End Get
            Friend Set(ByVal value As G2dVettore)
                m_mf(ind) = value
            End Set
        End Property

        Public Property Punto(ByVal ind As Integer) As G2dPunto
            Get
                Return m_mp(ind)
            End Get
            Friend Set(ByVal value As G2dPunto)
                m_mp(ind) = value
            End Set
        End Property

        Public ReadOnly Property Numero As Integer
            Get
                Return m_mf.Count
            End Get
        End Property

        ''' <summary>
        ''' Somma delle forze su tutte le mensole
        ''' </summary>
        Public Function ForzaRisultante() As G2dVettore
            ' The forces of all cantilevers are accumulated through Somma; with no cantilevers the
            ' result is the zero vector.
            Dim f As G2dVettore = New G2dVettore(0.0, 0.0)
            For i As Integer = 0 To m_mf.Count - 1
                f.Somma(m_mf(i))
            Next
            Return f
        End Function
    End Class

    ''' <summary>
    ''' Forze di reazione della falda sui tratti del profilo della falda
    ''' </summary>
    ''' <remarks></remarks>
    Public NotInheritable Class ForzeMuroFalda
        ''' <summary>
        ''' One reaction vector and one point per segment of the water-table profile.
        ''' </summary>
        Private m_tu As List(Of G2dVettore)
        Private m_tp As List(Of G2dPunto)

        Friend Sub New()
            Me.New(0)
        End Sub

        Private Sub New(ByVal ntr As Integer)
            m_tu = New List(Of G2dVettore)(ntr)
            m_tp = New List(Of G2dPunto)(ntr)
            For i As Integer = 0 To ntr - 1
                m_tu.Add(G2dVettore.Zero)
                m_tp.Add(G2dPunto.Zero)
            Next
        End Sub

        Friend Sub New(ByVal dpro As DatiProfiloFalda)
            ' Math.Max keeps the count at zero for a profile with no vertices, so the lists never
            ' get a capacity of -1.
            Me.New(Math.Max(dpro.ProfiloFalda.NumVertici - 1, 0))
        End Sub

        Default Public Property Reazione(ByVal ind As Integer) As G2dVettore
            Get
                Return m_tu(ind)
            End Get
            Friend Set(ByVal value As G2dVettore)
                m_tu(ind) = value
            End Set
        End Property

        Public Property Punto(ByVal ind As Integer) As G2dPunto
            Get
                Return m_tp(ind)
            End Get
            Friend Set(ByVal value As G2dPunto)
                m_tp(ind) = value
            End Set
        End Property

        Public ReadOnly Property Numero As Integer
            Get
                Return m_tu.Count
            End Get
        End Property

        ''' <summary>
        ''' Somma delle forze di reazione di tutti i tratti
        ''' </summary>
        Public Function ForzaRisultante() As G2dVettore
            ' The reactions of all segments are accumulated; with no segments the result is the
            ' zero vector.
            Dim f As G2dVettore = New G2dVettore(0.0, 0.0)
            For i As Integer = 0 To m_tu.Count - 1
                f.Somma(m_tu(i))
            Next
            Return f
        End Function
    End Class

    ''' <summary>
    ''' Forze agenti su un poligono (peso, carichi e sisma)
    ''' </summary>
    ''' <remarks></remarks>
    Public NotInheritable Class ForzePoligono
        ''' <summary>
        ''' The vertical part has three terms (weight, loads, seismic) and the horizontal part has
        ''' two (loads, seismic); weight has no horizontal term.
        ''' </summary>
        Private m_w_p As Double
        Private m_w_c As Double
        Private m_w_s As Double
        Private m_h_c As Double
        Private m_h_s As Double

        ''' <summary>
        ''' All five terms start at zero, so a new instance adds nothing to any total.
        ''' </summary>
        Friend Sub New()
            m_w_p = 0.0
            m_w_c = 0.0
            m_w_s = 0.0
            m_h_c = 0.0
            m_h_s = 0.0
        End Sub

        Public Property PesoY As Double
            Get
                Return m_w_p
            End Get
            Friend Set(ByVal value As Double)
                m_w_p = value
            End Set
        End Property

        Public Property CarichiY As Double
            Get
                Return m_w_c
            End Get
            Friend Set(ByVal value As Double)
                m_w_c = value
            End Set
        End Property

        Public Property SismaY As Double
            Get
                Return m_w_s
            End Get
            Friend Set(ByVal value As Double)
                m_w_s = value
            End Set
        End Property

        Public Property CarichiX As Double
            Get
                Return m_h_c
            End Get
            Friend Set(ByVal value As Double)
                m_h_c = value
            End Set
        End Property

        Public Property SismaX As Double
            Get
                Return m_h_s
            End Get
            Friend Set(ByVal value As Double)
                m_h_s = value
            End Set
        End Property

        Public Function ForzaTotaleY() As Double
            ' For weight 10, loads 2 and seismic 1, the total is 13.
            Return m_w_p + m_w_s + m_w_c
        End Function

        Public Function ForzaTotaleX() As Double
            ' For loads 2 and seismic 0.5, the total is 2.5; weight does not enter.
            Return m_h_s + m_h_c
        End Function
    End Class

    ''' <summary>
    ''' Forze agenti su una striscia del cuneo di spinta
    ''' </summary>
    ''' <remarks></remarks>
    Public NotInheritable Class ForzeStriscia
        ''' <summary>
        ''' Per-polygon forces, followed by vectors and points that apply to the whole strip: at the
        ''' wall, at the base, and the force for equilibrium.
        ''' </summary>
        Private m_pol As List(Of ForzePoligono)
        Private m_s As G2dVettore
        Private m_ma As G2dVettore
        Private m_mx As G2dVettore
        Private m_bc As G2dVettore
        Private m_bu As G2dVettore
        Private m_bf As G2dVettore
        Private m_bpm As G2dPunto
        Private m_bpf As G2dPunto
        Private m_eq As G2dVettore

        ''' <summary>
        ''' Every vector and point starts at zero and the polygon list starts empty.
        ''' </summary>
        Friend Sub New()
            m_pol = New List(Of ForzePoligono)
            m_s = G2dVettore.Zero
            m_ma = G2dVettore.Zero
            m_mx = G2dVettore.Zero
            m_bc = G2dVettore.Zero
            m_bu = G2dVettore.Zero
            m_bf = G2dVettore.Zero
            m_bpm = G2dPunto.Zero
            m_bpf = G2dPunto.Zero
            m_eq = G2dVettore.Zero
        End Sub

        ''' <summary>
        ''' One zeroed ForzePoligono is created for each polygon of the given strip, so each polygon
        ''' index of the strip has a slot.
        ''' </summary>
        Friend Sub New(ByVal ds As DatiStriscia)
            Me.New()
            For i As Integer = 0 To ds.NumeroPoligoni - 1
                m_pol.Add(New ForzePoligono)
            Next
        End Sub

        ''' <summary>
        ''' The ForzePoligono objects themselves are returned, so their values change through their
        ''' own setters while the list stays fixed.
        ''' </summary>
        Default Public ReadOnly Property Poligono(ByVal ind As Integer) As ForzePoligono
            Get
                Return m_pol(ind)
            End Get
        End Property

        Public ReadOnly Property NumeroPoligoni As Integer
            Get
                Return m_pol.Count
            End Get
        End Property

        Public Property ForzaDaStriscia As G2dVettore
            Get
                Return m_s
            End Get
            Friend Set(ByVal value As G2dVettore)
                m_s = value
            End Set
        End Property

        Public Property ForzaAderenzaMuro As G2dVettore
            Get
                Return m_ma
            End Get
            Friend Set(ByVal value As G2dVettore)
                m_ma = value
            End Set
        End Property

        Public Property ForzaReazioneMuro As G2dVettore
            Get
                Return m_mx
            End Get
            Friend Set(ByVal value As G2dVettore)
                m_mx = value
            End Set
        End Property

        Public Property ForzaCoesioneBase As G2dVettore
            Get
                Return m_bc
            End Get
            Friend Set(ByVal value As G2dVettore)
                m_bc = value
            End Set
        End Property

        Public Property ForzaFaldaBase As G2dVettore
            Get
                Return m_bu
            End Get
            Friend Set(ByVal value As G2dVettore)
                m_bu = value
            End Set
        End Property

        Public Property ForzaReazioneBase As G2dVettore
            Get
                Return m_bf
            End Get
            Friend Set(ByVal value As G2dVettore)
                m_bf = value
            End Set
        End Property

        Public Property PuntoMedioBase As G2dPunto
            Get
                Return m_bpm
            End Get
            Friend Set(ByVal value As G2dPunto)
                m_bpm = value
            End Set
        End Property

        Public Property PuntoFaldaBase As G2dPunto
            Get
                Return m_bpf
            End Get
            Friend Set(ByVal value As G2dPunto)
                m_bpf = value
            End Set
        End Property

        Public Property ForzaPerEquilibrio As G2dVettore
            Get
                Return m_eq
            End Get
            Friend Set(ByVal value As G2dVettore)
                m_eq = value
            End Set
        End Property

        Public Function ForzaTotalePoligoniY() As Double
            ' tot starts at 0, so a strip with no polygons gives 0.
            Dim tot As Double
            For i As Integer = 0 To m_pol.Count - 1
                tot += m_pol(i).ForzaTotaleY()
            Next
            Return tot
        End Function

        Public Function ForzaTotalePoligoniX() As Double
            ' The horizontal totals of all polygons are summed; with no polygons the result is 0.
            Dim tot As Double
            For i As Integer = 0 To m_pol.Count - 1
                tot += m_pol(i).ForzaTotaleX()
            Next
            Return tot
        End Function
    End Class

    ''' <summary>
    ''' Forze agenti sui poligoni di una mensola
    ''' </summary>
    ''' <remarks></remarks>
    Public NotInheritable Class ForzeMensola
        ''' <summary>
        ''' Uses the same per-polygon layout as ForzeStriscia, without the whole-strip forces.
        ''' </summary>
        Private m_pol As List(Of ForzePoligono)

        Friend Sub New()
            m_pol = New List(Of ForzePoligono)
        End Sub

        ''' <summary>
        ''' One zeroed ForzePoligono is created for each polygon of the given cantilever.
        ''' </summary>
        Friend Sub New(ByVal dm As DatiMensola)
            Me.New()
            For i As Integer = 0 To dm.NumeroPoligoni - 1
                m_pol.Add(New ForzePoligono)
            Next
        End Sub

        Default Public ReadOnly Property Poligono(ByVal ind As Integer) As ForzePoligono
            Get
                Return m_pol(ind)
            End Get
        End Property

        Public ReadOnly Property NumeroPoligoni As Integer
            Get
                Return m_pol.Count
            End Get
        End Property

        Public Function ForzaTotalePoligoniY() As Double
            ' The vertical totals of all cantilever polygons are summed; with no polygons the
            ' result is 0.
            Dim tot As Double
            For i As Integer = 0 To m_pol.Count - 1
                tot += m_pol(i).ForzaTotaleY()
            Next
            Return tot
        End Function

        Public Function ForzaTotalePoligoniX() As Double
            Dim tot As Double
            For i As Integer = 0 To m_pol.Count - 1
                tot += m_pol(i).ForzaTotaleX()
            Next
            Return tot
        End Function
    End Class

    ''' <summary>
    ''' Descrizione delle forze agenti sulle strutture e l'interasse delle strisce rispetto al piano passante per i
    ''' vertici della parete
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public NotInheritable Class DatiForze
        'forze del muro sullo spinta
        Private m_fms As ForzeMuroSpinte
        'forze del muro sulle mensole
        Private m_fmm As ForzeMuroMensola
        ''' <summary>
        ''' Lists of force sets, one kind for strips and one for cantilevers.
        ''' </summary>
        Private m_fs As List(Of ForzeStriscia)
        Private m_fe As List(Of ForzeMensola)

        ''' <summary>
        ''' Every reference starts as Nothing, so each must be assigned before any member reads it.
        ''' </summary>
        Friend Sub New()
            m_fms = Nothing
            m_fmm = Nothing
            m_fs = Nothing
            m_fe = Nothing
        End Sub
    End Class
#End Region
#End Region
#End Region

End Class

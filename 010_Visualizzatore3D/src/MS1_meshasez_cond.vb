Imports System.Math
Imports Visualizzatore3D.VarBan.VarieBanali
Imports v2 = Visualizzatore3D.v2d.op_vett_piani_cond
Imports scio = Visualizzatore3D.SezBan.SezBan_cond

''' <summary>
''' Generazione della mesh di una sezione definita da contorni (anche con archi e buchi)
''' Tutte le misure sono espresse in millimetri
''' Gli angoli in radianti
''' </summary>
Public Class MS1_meshasez_cond
    ''' <summary>
    ''' Tolerance for near-zero tests: a radius this small means a straight edge, and it is also
    ''' used for equal coordinates when choosing grid lines, for coincident segment ends and for the
    ''' bounding-box margins when looking for hanging nodes.
    ''' </summary>
    Const NULLOLOC_generico = 0.000001
    ''' <summary>
    ''' Coarser tolerance for geometric coincidence: two mesh points closer than this share one
    ''' coordinate, and the point-on-segment, point-in-region and projection tests use it.
    ''' </summary>
    Const NULLOLOC_geometria = 0.0001
    Const TITOLOLOC = "MESH SEZIONE"
    ''' <summary>
    ''' These three limits are passed to scio.datiArco each time an arc is examined, and they govern
    ''' how finely arcs are split into chords for the service contour.
    ''' </summary>
    Const DISTANZAMAXARCHI = 1 '[mm] distanza massima tra la corda dell'arco ed arco
    Const SUDDMAXARCHI = 20 'massimo numero di suddivisioni degli archi
    Const SUDDMINARCHI = 5 'minimo numero di suddivisioni degli archi

    'STEP 2 =  definizione della sezione
    Dim SE002 As Integer    's2_MAX NUMERO DI CONTORNI
    ''' <summary>
    ''' Each contour keeps two extra wrap-around slots after its last vertex (copies of vertices 0
    ''' and 1), so a contour may hold at most SE003 - 1 vertices.
    ''' </summary>
    Dim SE003 As Integer    's2_maxver MAX NUMERO DI VERTICI DEL SINGOLO CONTORNO
    ''' <summary>
    ''' Capacity of the service contour, which holds one contour after its arcs are split into
    ''' chords, plus its two wrap-around entries.
    ''' </summary>
    Dim SE006 As Integer    'se6_maxver MAX NUMERO DI VERTICI DEL CONTORNO DI SERVIZIO
    Dim MC001 As Integer    'mc1_maxcoor= MESH - MAX NUMERO DI COORDINATE
    Dim MC002 As Integer    'mc1_maxlati= MESH - MAX NUMERO DI LATI
    Dim MC003 As Integer ''MESH - MAX NUMERO DI NODI
    Dim MC004 As Integer ''MESH - MAX NUMERO DI ELEMENTI FINITI
    Const MC005 = 1000 ''MESH - MAX NUMERO DI COPPIE DI PUNTI ANALIZZATI

    'dati della sezione definita dall'utente - step 2
    Dim se2_ncon As Integer ''nro contorni della sezione definita step 2
    ''' <summary>
    ''' Vertex count per contour. Index SE002 of the per-contour arrays is reserved for
    ''' whole-section totals, so the usable contours are 0 to SE002 - 1.
    ''' </summary>
    Dim se2_nver(SE002) As Integer ''nro vertici
    ''' <summary>
    ''' After MS5_inserisci_sezione this flag also states the traversal direction: 1 for
    ''' counterclockwise contours and 0 for clockwise ones, with z across and y up, because contours
    ''' are reversed or the flag is derived so that the two agree.
    ''' </summary>
    Dim se2_buco(SE002) As Integer ''tipo contorno (1=buco, 0=normale)
    Dim se2_zver(SE002, SE003) As Double ''coordinata z 
    Dim se2_yver(SE002, SE003) As Double ''coordinate y
    ''' <summary>
    ''' Entry j belongs to the edge from vertex j to vertex j + 1. A magnitude below
    ''' NULLOLOC_generico means a straight edge, and the sign is flipped when the contour is
    ''' reversed.
    ''' </summary>
    Dim se2_rver(SE002, SE003) As Double ''raggio di curvatura dei lati  <0 concavo - >0 convesso
    'dati per contorni calcolati dal programma
    Public se2_zmin(SE002) As Double ''coordinata z minima del contorno 
    Public se2_ymin(SE002) As Double  ''coordinata y minima del contorno
    Public se2_zmax(SE002) As Double    ''coordinata z massima del contorno 
    Public se2_ymax(SE002) As Double    ''coordinata y massima del contorno
    Public se2_zbar(SE002) As Double    ''coordinata z del baricentro
    Public se2_ybar(SE002) As Double    ''coordinata y del baricentro
    ''' <summary>
    ''' Signed area from the trapezoid sum: positive for clockwise contours and negative for
    ''' counterclockwise ones, so holes subtract from the total stored at index SE002.
    ''' </summary>
    Public se2_Acls(SE002) As Double ''area di un contorno
    Public se2_pcls(SE002) As Double ''perimetro del contorno
    ''' <summary>
    ''' Second moments about the centroidal axes: se2_jzgcls comes from the integral of y squared
    ''' and se2_jygcls from the integral of z squared, each reduced by the area times the squared
    ''' centroid offset.
    ''' </summary>
    Public se2_jzgcls(SE002) As Double ''inerzia strutturale
    Public se2_jygcls(SE002) As Double ''inerzia strutturale
    ''' <summary>
    ''' Index of the smallest enclosing contour, or -1; se3_contornoerede_ walks these links to
    ''' decide nesting.
    ''' </summary>
    Private se2_padre(SE002) As Integer ''definizione di contorni genitore/figlio

    'SETTAGGI PER LA MESH
    ''DEFINIZIONE DEL CONTORNO DI SERVIZIO SE6
    Private se6_nver As Integer
    ''' <summary>
    ''' Service copy of one contour at a time, with arcs replaced by chords. Every call to
    ''' se3_crea_contorno_diservizio overwrites it, so it only describes the contour most recently
    ''' built.
    ''' </summary>
    Private se6_zver(SE006) As Double   'coordinata z del vertice
    Private se6_yver(SE006) As Double  'coordinata y del vertice

    ''' <summary>
    ''' Coordinates are shared: nodes point to them through punnod_mc and edges through p1lato_mc
    ''' and p2lato_mc, so deleting one requires renumbering those references, which
    ''' MS6_EliminaCoordinata does.
    ''' </summary>
    Public nrcoor_mc As Integer  'nro coordinate effettivamente inserite in coor __MESH
    Public xcoor_mc(MC001) As Double 'Coordinata x dell'NON esimo punto
    Public ycoor_mc(MC001) As Double 'Coordinata y dell'NON esimo punto

    ''' <summary>
    ''' Edge list made of pairs of coordinate indices; MS6_OrdinaDataBase checks it for duplicates
    ''' and MS6_EliminaCoordinata renumbers it.
    ''' </summary>
    Public nrlati_mc As Integer 'nro totale di lati presenti __MESH
    Public p1lato_mc(MC002) As Integer 'puntatore alla 1a coordinata di ogni LATO
    Public p2lato_mc(MC002) As Integer 'puntatore alla 2a coordinata di ogni LATO

    ''' <summary>
    ''' Node i sits at coordinate punnod_mc(i) and carries the name nomnod_mc(i). A new node gets
    ''' one more than the largest name found, so names start at 1, and they are not renumbered when
    ''' nodes are deleted.
    ''' </summary>
    Public nrnodi_mc As Integer 'nro NODI
    Public punnod_mc(MC003) As Integer 'puntatore a coor - le coordinate che identificano l'NOD esimo NODO
    Public nomnod_mc(MC003) As Integer 'nome del NON esimo NODO

    ''' <summary>
    ''' Each element lists up to four node indices in order around its boundary; p4ele_mc = -1 marks
    ''' a triangle.
    ''' </summary>
    Public nrelem_mc As Integer   'contatore degli elementi finiti per la mesh
    Public p1ele_mc(MC004) As Integer
    Public p2ele_mc(MC004) As Integer
    Public p3ele_mc(MC004) As Integer
    Public p4ele_mc(MC004) As Integer
    ''' <summary>
    ''' Tag of the element: the contour it belongs to, 0 for fresh grid cells. The value -2 marks an
    ''' element already split or discarded, which later steps skip and MS6_eliminoElementiNulli
    ''' removes.
    ''' </summary>
    Public pdele_mc(MC004) As Integer

    ''' <summary>
    ''' Sizes every array from the limits. Each ReDim bound is the highest index, so every array
    ''' holds one more entry than its limit, and the capacity checks in MS6_aggiungielementofinito
    ''' and MS6_puntanodo_ compare counts against these upper bounds.
    ''' </summary>
    Public Sub New(Optional SezMaxCont As Integer = 5, Optional SezMaxVert As Integer = 50, Optional SezMaxVerEsp As Integer = -1, _
                   Optional MaxCoord As Integer = 5000, Optional MaxLati As Integer = 2, Optional MaxNodi As Integer = 5000, _
                   Optional MaxElem As Integer = 5000)
        SE002 = SezMaxCont
        SE003 = SezMaxVert
        ' -1 asks for the default service capacity of ten times the vertex limit; for example 50
        ' vertices give 500 service points.
        If SezMaxVerEsp = -1 Then SezMaxVerEsp = 10 * SezMaxVert
        SE006 = SezMaxVerEsp
        ReDim se2_nver(SE002), se2_buco(SE002)
        ReDim se2_zver(SE002, SE003), se2_yver(SE002, SE003), se2_rver(SE002, SE003)
        ReDim se2_zmin(SE002), se2_ymin(SE002), se2_zmax(SE002), se2_ymax(SE002)
        ReDim se2_zbar(SE002), se2_ybar(SE002), se2_Acls(SE002), se2_pcls(SE002)
        ReDim se2_jzgcls(SE002), se2_jygcls(SE002), se2_padre(SE002)
        ReDim se6_zver(SE006), se6_yver(SE006)
        MC001 = MaxCoord
        MC002 = MaxLati
        MC003 = MaxNodi
        MC004 = MaxElem
        ReDim xcoor_mc(MC001), ycoor_mc(MC001)
        ReDim p1lato_mc(MC002), p2lato_mc(MC002)
        ReDim punnod_mc(MC003), nomnod_mc(MC003)
        ReDim p1ele_mc(MC004), p2ele_mc(MC004), p3ele_mc(MC004), p4ele_mc(MC004), pdele_mc(MC004)
    End Sub
    ''' <summary>
    ''' Stores nrocon contours, one row of coorZ/coorY per contour with nrover(i) vertices each.
    ''' Radii default to 0, meaning straight edges. When buco is given, each contour is reversed as
    ''' needed so its direction matches its hole flag; without it, the flag is taken from the
    ''' direction. Vertex counts must leave room for the two wrap-around entries.
    ''' </summary>
    Public Sub MS5_inserisci_sezione(nrocon As Integer, nrover() As Integer, coorZ(,) As Double, coorY(,) As Double, Optional rvert(,) As Double = Nothing, Optional buco() As Integer = Nothing)
        ''definizione di un nuovo contorno
        se2_ncon = nrocon

        Dim i1 As Integer, j1 As Integer
        For i1 = 0 To nrocon - 1
            ''definizione dei vertici
            se2_nver(i1) = nrover(i1)
            ''DEFINIZIONE SE IL CONTORNO E' UN BUCO
            If Not buco Is Nothing Then se2_buco(i1) = buco(i1)
            For j1 = 0 To se2_nver(i1) - 1
                ''pone in una matrice le coordinate dei vertici
                se2_zver(i1, j1) = coorZ(i1, j1)
                se2_yver(i1, j1) = coorY(i1, j1)
                ''definizione dell'eventuale raggio di curvatura dopo il vertice
                If Not rvert Is Nothing Then
                    ' rvert(i, j) is the radius of the edge that leaves vertex j and ends at
                    ' vertex j + 1, or at vertex 0 for the last vertex.
                    se2_rver(i1, j1) = rvert(i1, j1)
                Else
                    se2_rver(i1, j1) = 0
                End If
            Next

            ''assegnamento dei punti esterni per il controllo ciclico
            se3_SezioneAssegnaPuntiEsterni(i1)
            '.....genera il contorno di servizio SE6 a partire dal contorno SE2
            Call se3_crea_contorno_diservizio(i1, 0, 0)

            '.....verifica il senso di percorrenza del contorno
            If Not buco Is Nothing Then
                ' The direction test reads the service contour built just above, so it must follow
                ' se3_crea_contorno_diservizio for the same contour. A mismatch between direction
                ' and hole flag reverses the vertex order.
                If se3_con_senso_antiorario_(i1) <> se2_buco(i1) Then
                    ' Reversal moves the vertices, which is why the wrap-around copies are written
                    ' again after this block.
                    se3_con_inverti_vert(i1)
                End If
            Else
                ' Without hole flags, counterclockwise contours become holes and clockwise ones
                ' become solid regions.
                se2_buco(i1) = se3_con_senso_antiorario_(i1)
            End If
            ''ASSEGNAMENTO DEI PUNTI ESTERNI
            se3_SezioneAssegnaPuntiEsterni(i1)
        Next

    End Sub
    ''' <summary>
    ''' Meshes the stored section with quadrilaterals about passoideale wide, refined into triangles
    ''' and quadrilaterals along the contours. puncon limits the mesh to one non-hole contour, plus
    ''' its descendants when configli = 1; -1 meshes everything. ritorno is 1 on success and 0 after
    ''' a capacity message or a rejected contour. The mesh is left in the public arrays.
    ''' </summary>
    Public Sub MS5_mesha(passoideale As Double, Optional puncon As Integer = -1, Optional configli As Integer = 1, Optional ByRef ritorno As Integer = 0)
        Dim contrElemento As Integer 'indica se il nuovo elemento va inserito
        Dim l As Integer, p1 As Integer, p2 As Integer, p3 As Integer
        Dim lImax As Integer, lCmax As Integer 'contatori dei loops principali
        Dim precisione As Double 'precisione dello spostamento sui lati
        Dim nperigrid As Integer
        Dim scarto As Double, dist As Double, npuncon As Integer
        Dim nrp As Integer
        Dim ncor As Integer 'contorno di cui si considerano i limiti
        Dim prec As Double
        Dim zt As Double, yt As Double, puntominzi As Double, puntominyi As Double
        Dim esterno As Integer 'memorizza se il punto è da trattare come interno od esterno, 
        ''se =0 punto interno; se= 1 punto esterno
        Dim xm(1) As Double, xm1(1) As Double, vettd(1) As Double
        ' Flags contour vertices already taken by a grid point, so that two grid points are not
        ' moved onto the same vertex.
        Dim punver1(SE002, SE003) As Integer ''vettore di flag che indica se il punto del vertice è stato già spostato
        ' Sorted grid lines along z and y, filled by MS6_rimpivettoreprogressive; each array has
        ' 1001 entries.
        Dim zprogressiva(1000) As Double, yprogressiva(1000) As Double
        ritorno = 1

        ''verifica che non ci sia il contorno prefissato
        If puncon <> -1 Then
            ' A hole cannot be meshed on its own, so the call stops with ritorno = 0.
            If se2_buco(puncon) = 1 Then
                ritorno = 0
                MsgBox("Contorno non accettabile.", MsgBoxStyle.Information, TITOLOLOC)
                Exit Sub
            End If
            ncor = puncon
        Else
            ' Index SE002 holds the bounds of the whole section.
            ncor = SE002
        End If

        '.....inizializzazione
        Call se3_sezione_limiti()  'definisce per ogni contorno la geometria limite
        ' Limits and parent links must be current: the grid bounds below and the nesting tests in
        ' MS6_puntoesterno_ and MS6_contornodacoordinate_ read them.
        Call MS6_AzzeraDatabase() 'inizializzazione
        ' Snap distances, each reduced by the geometry tolerance so that a point exactly half a
        ' step away is not moved. prec is half a step and is used for vertices; precisione is half
        ' a step divided by the square root of two and is used for edges. With passoideale = 10,
        ' prec = 4.9999 and precisione = 3.5354.
        prec = passoideale / 2 - NULLOLOC_geometria
        precisione = passoideale / 2 / 2 ^ 0.5 - NULLOLOC_geometria

        '====================================================================================
        '.....costruisce i vettori dei punti progressivi lungo z e lungo y da usare per la griglia

        Call MS6_rimpivettoreprogressive(puncon, nrp, zprogressiva, se2_zmin(ncor) - passoideale, _
                                         se2_zmax(ncor) + passoideale, se2_zver, passoideale)
        ' Both grids extend one step past the bounds, so contours on the border still lie inside
        ' grid cells.
        Call MS6_rimpivettoreprogressive(puncon, npuncon, yprogressiva, se2_ymin(ncor) - passoideale, _
                                         se2_ymax(ncor) + passoideale, se2_yver, passoideale)

        ' Cell centres are tested against the contours only when the product of the grid-line
        ' counts exceeds 500. Small grids keep every cell and rely on the later centroid
        ' classification to discard unwanted ones; with 20 lines each way the product is 400, so
        ' no test is made.
        If ((npuncon) * (nrp)) > 500 Then
            esterno = 1 '' verifica dei punti esterni
        Else
            esterno = 0 ''' nessuna verifica
        End If
        ' Each cell spans two consecutive lines in each direction, giving (npuncon - 1) × (nrp -
        ' 1) cells.
        For lCmax = 0 To npuncon - 2
            For lImax = 0 To nrp - 2
                If esterno = 1 Then
                    ' A cell is skipped when its centre lies outside the relevant contours by more
                    ' than two steps. Cells nearer than that are kept, because the later splitting
                    ' may still produce elements inside.
                    If MS6_puntoesterno_(puncon, configli, (zprogressiva(lImax + 1) + zprogressiva(lImax)) / 2,
                                         (yprogressiva(lCmax + 1) + yprogressiva(lCmax)) / 2, _
                                         passoideale * 2) = 1 Then
                        contrElemento = 0
                    Else
                        contrElemento = 1
                    End If
                End If
                If contrElemento = 1 Or esterno = 0 Then
                    ' Corners are given in the order (zi, yj), (zi+1, yj), (zi+1, yj+1), (zi,
                    ' yj+1), which is counterclockwise with z across and y up. The tag 0 is
                    ' replaced later by MS6_associaelementiacontorno, and shared corners reuse
                    ' coordinates and nodes through MS6_puntanodo_.
                    Call MS6_aggiungielementofinito(0, zprogressiva(lImax), yprogressiva(lCmax), _
                                                    zprogressiva(lImax + 1), yprogressiva(lCmax), _
                                                    zprogressiva(lImax + 1), yprogressiva(lCmax + 1), _
                                                    zprogressiva(lImax), yprogressiva(lCmax + 1), 0, ritorno)
                    If ritorno = 0 Then Exit Sub
                End If
            Next lImax
        Next lCmax
        '====================================================================================

        'Azzera il vettore contenente i vertici già spostati
        For p1 = 0 To se2_ncon - 1
            For p2 = 0 To se2_nver(p1) - 1
                punver1(p1, p2) = 0
            Next
        Next
        'sposta i punti della griglia sui vertici dei contorni più vicini
        For l = 0 To nrcoor_mc - 1
            ' For each grid coordinate, in creation order, find the nearest contour vertex that is
            ' not yet claimed and not already occupied by some coordinate.
            dist = 999999 'inizializzo la varibile di appoggio distanza
            p1 = -1
            nperigrid = 0
            For p2 = 0 To se2_ncon - 1
                For p3 = 0 To se2_nver(p2) - 1
                    If punver1(p2, p3) = 0 Then

                        ' A vertex that already coincides with a mesh coordinate is flagged as
                        ' used, so no other point is moved there.
                        If MS6_puntolibero_(se2_zver(p2, p3), se2_yver(p2, p3)) = 1 Then
                            nperigrid = 1
                            scarto = lunghezza_segmento_piano_(se2_zver(p2, p3), se2_yver(p2, p3), xcoor_mc(l), ycoor_mc(l))
                            If dist > scarto Then
                                dist = scarto
                                p1 = p2
                                ' The variable esterno is reused here to hold the index of the
                                ' nearest vertex within its contour.
                                esterno = p3 'memorizza il numero di punto della sezione
                            End If
                        Else
                            punver1(p2, p3) = 1
                        End If
                    End If
                Next p3
            Next p2
            If p1 >= 0 Then
                ' Only a point within half a step moves. The vertex is then claimed, so later
                ' points look for another one.
                If dist <= prec Then
                    punver1(p1, esterno) = 1
                    xcoor_mc(l) = se2_zver(p1, esterno)
                    ycoor_mc(l) = se2_yver(p1, esterno)
                End If
            End If
            ' No free vertex was found in this pass, so the remaining coordinates are not
            ' examined.
            If nperigrid = 0 Then
                Exit For
            End If
        Next 'l

        ' Second pass: move coordinates onto the nearest point of any contour edge, straight or
        ' arc, within precisione. Vertex snapping comes first, and a point already on a contour
        ' projects onto its own position, which is not free, so that projection is skipped.
        For l = 0 To nrcoor_mc - 1
            dist = 999999 'inizializzo la varibile di appoggio distanza
            p1 = -1
            ''SPOSTA I PUNTI SUI LATI DEI CONTORNI
            For p2 = 0 To se2_ncon - 1

                For p3 = 0 To se2_nver(p2) - 1
                    If Abs(se2_rver(p2, p3)) < NULLOLOC_generico Then
                        ' Straight edges use the segment projection from v2. The edge runs from
                        ' vertex p3 to vertex p3 + 1, and the latter is read from the wrap-around
                        ' slot for the last edge.
                        Call v2.proiezione_punto_su_segmento(se2_zver(p2, p3), se2_yver(p2, p3), se2_zver(p2, p3 + 1),
                                                             se2_yver(p2, p3 + 1), xcoor_mc(l), ycoor_mc(l), _
                                                             zt, yt, -99, nperigrid, NULLOLOC_geometria)
                    Else
                        ' Arc edges use MS7_punto_proiettato_su_arco, whose Iinterno output lands
                        ' in nperigrid and tells whether the projection falls inside the arc's
                        ' span.
                        Call MS7_punto_proiettato_su_arco(se2_zver(p2, p3), se2_yver(p2, p3), _
                                                          se2_zver(p2, p3 + 1), se2_yver(p2, p3 + 1), _
                                                          xcoor_mc(l), ycoor_mc(l), se2_rver(p2, p3), zt, yt, _
                                                          NULLOLOC_geometria, 0, nperigrid, 0, 0, 0)
                    End If

                    If nperigrid = 1 Then
                        ' A projection onto a spot that already holds a coordinate is ignored,
                        ' which keeps two points from merging.
                        If MS6_puntolibero_(zt, yt) = 1 Then
                            scarto = lunghezza_segmento_piano_(zt, yt, xcoor_mc(l), ycoor_mc(l))
                            If dist > scarto Then
                                dist = scarto
                                puntominzi = zt
                                puntominyi = yt
                                p1 = p2
                                esterno = p3
                            End If
                        End If
                    End If
                Next p3
            Next p2
            If p1 >= 0 Then
                ' Moving points changes the cells' shape but not their node structure: nodes keep
                ' pointing to the same coordinate indices.
                If dist <= precisione Then
                    xcoor_mc(l) = puntominzi
                    ycoor_mc(l) = puntominyi
                End If
            End If
        Next 'l

        ''spezzo gli elementi attraversati dai lati dei contorni
        For p1 = 0 To se2_ncon - 1
            For p2 = 0 To se2_nver(p1) - 1
                ' Every contour edge, including the closing one read from the wrap-around slot,
                ' splits the quadrilaterals it crosses, and the pieces keep the parent's tag.
                Call MS6_spezzo_gusci_segmmento(se2_zver(p1, p2), se2_yver(p1, p2), _
                                                se2_zver(p1, p2 + 1), se2_yver(p1, p2 + 1), _
                                                se2_rver(p1, p2), ritorno)
                If ritorno = 0 Then Exit Sub
            Next p2
        Next p1

        'spezzo tutti gli elementi che contengono i vertici dei contorni
        Call MS6_spezzo_gusci_con_vert_int(ritorno)
        ' Runs after the edge splits, so that elements still holding a contour vertex are fanned
        ' around it.
        If ritorno = 0 Then Exit Sub

        ' Hanging nodes left on quadrilateral sides by the previous splits are removed by
        ' splitting those quadrilaterals as well.
        Call MS6_spezzo_gusci_con_nodosulato(ritorno) 'inserisce lo spezzamento con nodi su lato
        If ritorno = 0 Then Exit Sub

        ' Every surviving element gets the innermost contour holding its centroid, or -2 when no
        ' contour holds it.
        Call MS6_associaelementiacontorno(-2)
        'associo gli elementi alle varie sezioni
        For p1 = 0 To se2_ncon - 1 'elimino gli elementi che giacciono nel buco o sul contorno interno 
            ' A contour's elements are dropped when the contour is a hole. When a contour was
            ' chosen, they are also dropped when it is neither the chosen contour nor, with
            ' configli = 1, a descendant of it.
            If se2_buco(p1) = 1 Then
                p2 = 1
            ElseIf puncon = -1 Then 'se non c'è il contorno prefissato
                p2 = 0
            ElseIf puncon = p1 Then 'se è il contorno prefissato
                p2 = 0
            ElseIf configli = 0 Then
                p2 = 1
            ElseIf se3_contornoerede_(p1, puncon) > 0 Then
                p2 = 0
            Else
                p2 = 1
            End If
            ' Dropping only marks the elements with -2; MS6_eliminoElementiNulli then removes
            ' every element with a negative tag.
            If p2 = 1 Then 'eliminazione elementi esterni o buco
                For p3 = 0 To nrelem_mc - 1
                    If pdele_mc(p3) = p1 Then pdele_mc(p3) = -2
                Next
            End If
        Next
        Call MS6_eliminoElementiNulli()
        ' Final compaction with eliminaIncroci = 0: it merges coincident coordinates and duplicate
        ' nodes, and drops unused nodes, repeated elements and degenerate elements.
        Call MS6_OrdinaDataBase(0) 'controllo sulla coerenza dei dati del Database
    End Sub
    ''' <summary>
    ''' Builds the sorted grid positions along one axis into zpro, with np returning their count. It
    ''' starts from the two bounds, then adds the value of this coordinate shared by a vertex and
    ''' the vertex that punverCiclico_ pairs with it, then subdivides each interval into near-equal
    ''' parts of about passoideale. prover is the vertex array for that axis, se2_zver or se2_yver.
    ''' </summary>
    Private Sub MS6_rimpivettoreprogressive(puncon As Integer, ByRef np As Integer, zpro() As Double, zmin As Double, zmax As Double, prover(,) As Double, passoideale As Double)
        Dim l As Integer, lc As Integer, npm As Integer, nrlatiC As Integer, k As Integer
        Dim scarto As Double
        np = 2
        zpro(0) = zmin : zpro(1) = zmax
        For l = 0 To se2_ncon - 1
            If puncon = -1 Or puncon = l Then
                For lc = 0 To se2_nver(l) - 1
                    npm = punverCiclico_(lc, se2_nver(l))
                    ' When this vertex and its partner share the coordinate, the shared value
                    ' becomes a grid line, provided it is at least one step away from its
                    ' neighbours in the list.
                    If Abs(prover(l, lc) - prover(l, npm)) < NULLOLOC_generico Then
                        Call MS6_inserisciprogressiva(np, zpro, prover(l, lc), passoideale)
                    End If
                Next lc
            End If
        Next l
        ' Intervals are processed from the last one down, because insertions go after index k and
        ' would otherwise shift intervals that are still to be visited.
        For k = np - 2 To 0 Step -1
            ' CInt rounds to the nearest integer, with halves going to even. An interval of 25
            ' with step 10 gives 2.5, hence 2 parts of 12.5; an interval of 120 gives 12 parts of
            ' 10.
            nrlatiC = CInt((zpro(k + 1) - zpro(k)) / passoideale)
            If nrlatiC > 1 Then
                scarto = (zpro(k + 1) - zpro(k)) / nrlatiC
                For lc = 1 To nrlatiC - 1
                    ' dismin = 0 lets each evenly spaced value in, and each one lands after the
                    ' previous one inside the same interval.
                    Call MS6_inserisciprogressiva(np, zpro, zpro(k) + lc * scarto, 0)
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns 1 when the point is not inside a relevant contour and lies farther than tolleranza
    ''' from all of them; otherwise returns 0. A point in a hole, or in a contour outside the chosen
    ''' one's family, counts as not inside and is then judged by distance alone.
    ''' </summary>
    Private Function MS6_puntoesterno_(puncon As Integer, configli As Integer, zp As Double, yp As Double, tolleranza As Double) As Integer
        'se = 1 è esterno alla sezione il punto prefissato
        'se = 0 è interno alla sezione il punto prefissato
        Dim l As Integer, lc As Integer, puncon1 As Integer
        Dim appdist As Double, distm As Double
        Dim sezi As Integer

        '.,.....Individua se gia il punto cade dentro un contorno
        MS6_puntoesterno_ = 0
        ' Innermost contour containing the point, or -1.
        puncon1 = MS6_contornodacoordinate_(zp, yp) 'puncon1 = Contorno a cui appartiene
        If puncon1 > -1 Then
            If se2_buco(puncon1) = 1 Then
                puncon1 = -1
            ElseIf puncon <> -1 Then
                ' Another contour counts as inside only when configli = 1 and it descends from the
                ' chosen contour.
                If puncon1 <> puncon Then
                    If configli = 1 Then
                        If se3_contornoerede_(puncon1, puncon) <= 0 Then
                            puncon1 = -1
                        End If
                    Else
                        puncon1 = -1
                    End If
                End If
            End If
        End If
        If puncon1 = -1 Then 'non appartiene ad un contorno
            '.....ricerca la distanza minima dai contorni della sezione
            appdist = 999999999
            ' Contours considered for the distance: all of them when none is chosen; otherwise the
            ' chosen one, its direct children and, with configli = 1, its deeper descendants up to
            ' the three levels that se3_contornoerede_ checks.
            For l = 0 To se2_ncon - 1
                puncon1 = 0
                If puncon = -1 Then  'se non c'è il contorno prefissato
                    puncon1 = 1
                ElseIf l = puncon Then 'se è il contorno prefissato
                    puncon1 = 1
                ElseIf se2_padre(l) = puncon Then 'se un contorno interno
                    puncon1 = 1
                ElseIf configli = 1 And se3_contornoerede_(l, puncon) > 0 Then
                    puncon1 = 1
                End If

                If puncon1 = 1 Then
                    sezi = 0
                    ' The distance uses the service contour, so arcs are measured through their
                    ' chords.
                    Call se3_crea_contorno_diservizio(l, sezi, 0)
                    '..ricerca la distanza minima tra i segmenti
                    For lc = 0 To se6_nver - 1

                        ' The service contour's wrap-around slot provides the end of its closing
                        ' chord.
                        distm = v2.distanza_punto_segmento_(se6_zver(lc), se6_yver(lc),
                                                            se6_zver(lc + 1), se6_yver(lc + 1), _
                                                            zp, yp, 0, 0)
                        If appdist > distm Then appdist = distm
                    Next lc
                End If
            Next l
            ' Example with tolleranza 20: a centre 15 away from the nearest chord gives 0 and the
            ' cell is kept, while one 25 away gives 1.
            If appdist > tolleranza Then
                MS6_puntoesterno_ = 1
            Else
                Exit Function 'è interno al contorno
            End If
        Else
            Exit Function       'è interno al contorno
        End If
    End Function
    ''' <summary>
    ''' Returns the index of the node at (xP, yP), creating the coordinate, the node or both if
    ''' needed, and puts the node's name in nomenod. A coordinate within NULLOLOC_geometria is
    ''' reused, so elements sharing a corner share a node. On a capacity limit it shows a message
    ''' and returns 0.
    ''' </summary>
    Private Function MS6_puntanodo_(xP As Double, yP As Double, ByRef nomenod As Integer, ritorno As Integer) As Integer
        'restituisce la posizione nel vettore dei nodi del nodo con le coordinate indicate
        Dim l As Integer, lc As Integer, nrolin As Integer, nrocoor As Integer
        MS6_puntanodo_ = 0
        ''individua una coordinata 
        nrocoor = -1
        ' Linear scan; the first coordinate within tolerance wins.
        For l = 0 To nrcoor_mc - 1
            If lunghezza_segmento_piano_(xP, yP, xcoor_mc(l), ycoor_mc(l)) < NULLOLOC_geometria Then
                nrocoor = l
                Exit For
            End If
        Next l
        If nrocoor = -1 Then ''se il punto non esiste in coordinate devo aggiungerlo
            ' The limits compare counts with the upper bounds, so the last array slot stays
            ' unused.
            If nrcoor_mc >= UBound(xcoor_mc) Then
                MsgBox("E' stato raggiunto il numero massimo di coordinate.", MsgBoxStyle.Exclamation, TITOLOLOC)
                ritorno = 0
                Exit Function
            ElseIf nrnodi_mc >= UBound(nomnod_mc) Then
                MsgBox("E' stato raggiunto il numero massimo di nodi.", MsgBoxStyle.Exclamation, TITOLOLOC)
                ritorno = 0
                Exit Function
            End If
            nrcoor_mc = nrcoor_mc + 1
            nrocoor = nrcoor_mc - 1
            xcoor_mc(nrocoor) = xP
            ycoor_mc(nrocoor) = yP
            'nrocoor diventa il numero della nuova coordinata appena inserita
        End If

        'controlla l'esistenza del nodo indicato con la nuova coordinata
        nomenod = -1
        ' Tracks the largest name among the nodes scanned. When no node points to the coordinate,
        ' the scan covers every node, so the new node gets the largest name plus one; for example
        ' names 1, 2 and 7 give 8.
        nrolin = 0 'memorizza il nodo più grande
        For l = 0 To nrnodi_mc - 1
            If punnod_mc(l) = nrocoor Then
                nomenod = nomnod_mc(l)
                lc = l
                Exit For
            ElseIf nrolin < nomnod_mc(l) Then
                nrolin = nomnod_mc(l)
            End If
        Next l
        If nomenod = -1 Then ''if node doesn't exist, create it
            nrnodi_mc = nrnodi_mc + 1
            punnod_mc(nrnodi_mc - 1) = nrocoor
            nomnod_mc(nrnodi_mc - 1) = nrolin + 1
            nomenod = nomnod_mc(nrnodi_mc - 1)
            lc = nrnodi_mc - 1
        End If
        ' The result is the position in the node arrays, not the node's name.
        MS6_puntanodo_ = lc 'lc = numero nodo nel vettore nomnod
    End Function
    ''' <summary>
    ''' Compacts the mesh in place. It merges coordinates within NULLOLOC_geometria, removes nodes
    ''' that share a coordinate or that no element uses, removes duplicate edges, and removes
    ''' repeated or degenerate elements, turning quadrilaterals with one repeated corner into
    ''' triangles. With eliminaIncroci = 1, overlapping or crossing edges are removed too. Every
    ''' deletion renumbers the references so that indices stay consistent.
    ''' </summary>
    Private Sub MS6_OrdinaDataBase(Optional eliminaIncroci As Integer = 0)
        Dim l As Integer, lc As Integer
        Dim coorlco As Integer 'indice dell'oggetto confrontato con l'oggetto l
        Dim x11 As Double, y11 As Double, x12 As Double, y12 As Double, x21 As Double, y21 As Double
        Dim x22 As Double, y22 As Double, nrointer As Integer
        Dim ner1 As Integer
        Dim app1 As Integer, app2 As Integer
        Dim stringa1 As String, stringa2 As String
        stringa1 = "" : stringa2 = ""

        'elimina le coordinate coincidenti
        l = 0
        ' The bound is read again on every pass, because deletions shrink nrcoor_mc.
        Do While l <= nrcoor_mc - 1
            coorlco = l + 1
            Do While coorlco <= nrcoor_mc - 1
                ''if coordinates are equal then eliminate coordinates
                If lunghezza_segmento_piano_(xcoor_mc(l), ycoor_mc(l), xcoor_mc(coorlco), ycoor_mc(coorlco)) < _
                         NULLOLOC_geometria Then
                    ' References to the later coordinate are redirected to the earlier one, l,
                    ' before the arrays shift down.
                    Call MS6_EliminaCoordinata(coorlco, l)

                    ' The decrement makes the next pass examine the entry that shifted into this
                    ' position.
                    coorlco = coorlco - 1
                End If
                coorlco = coorlco + 1
            Loop
            l = l + 1
        Loop
        '''elimina i nodi doppi
        l = 0
        ' After coordinates merge, two nodes can point to the same coordinate, so the later node
        ' is folded into the earlier one.
        Do While l <= nrnodi_mc - 1
            coorlco = l + 1
            Do While coorlco <= nrnodi_mc - 1
                If punnod_mc(l) = punnod_mc(coorlco) Then
                    Call MS6_EliminaNodo(coorlco, l)
                    coorlco = coorlco - 1
                End If
                coorlco = coorlco + 1
            Loop
            l = l + 1
        Loop

        '..elimina i nodi non utilizzati dagli elementi
        l = 0
        ' A node is kept only if some element lists it. MS6_PunEle_ wraps index 3 of a triangle
        ' back to its first corner, so checking four positions covers both shapes.
        Do While l <= nrnodi_mc - 1
            lc = 0
            For coorlco = 0 To nrelem_mc - 1
                For ner1 = 0 To 3
                    If l = MS6_PunEle_(coorlco, ner1) Then
                        lc = 1
                        Exit For
                    End If
                Next ner1
                If lc = 1 Then Exit For
            Next
            If lc = 0 Then
                ' No element refers to this node, so -1 as the replacement touches nothing. l
                ' stays the same because the next node shifts into place.
                Call MS6_EliminaNodo(l, -1)
            Else
                l = l + 1
            End If
        Loop

        '..elimina i lati doppi o sovrapposti
        l = 0
        ' x11/y11 and x21/y21 are the start and end of edge l; x12/y12 and x22/y22 are the start
        ' and end of edge coorlco.
        Do While l <= nrlati_mc - 1
            If eliminaIncroci = 1 Then
                x11 = xcoor_mc(p1lato_mc(l))
                y11 = ycoor_mc(p1lato_mc(l))
                x21 = xcoor_mc(p2lato_mc(l))
                y21 = ycoor_mc(p2lato_mc(l))
            End If

            coorlco = l + 1
            Do While coorlco <= nrlati_mc - 1
                If eliminaIncroci = 1 Then
                    x12 = xcoor_mc(p1lato_mc(coorlco))
                    y12 = ycoor_mc(p1lato_mc(coorlco))
                    x22 = xcoor_mc(p2lato_mc(coorlco))
                    y22 = ycoor_mc(p2lato_mc(coorlco))
                End If
                '''if lato1 coincide punto a punto con un lato2 eliminalo
                '''  in same direction
                If p1lato_mc(l) = p1lato_mc(coorlco) Then
                    ' Same start and same end: an exact duplicate.
                    If p2lato_mc(l) = p2lato_mc(coorlco) Then
                        'elimina lato2
                        Call MS6_EliminaLinea(coorlco)
                        coorlco = coorlco - 1

                    ElseIf eliminaIncroci = 1 Then

                        ' Same start but different ends: the second edge is dropped when the end
                        ' of either edge lies on the other, meaning the two overlap along a line
                        ' from the shared start.
                        app1 = v2.punto_su_segmento_(x21, y21, x12, y12, x22, y22, NULLOLOC_geometria, -99)
                        app2 = v2.punto_su_segmento_(x22, y22,
                                                    x11, y11, x21, y21, NULLOLOC_geometria, -99)
                        If (app1 = 1) Or (app2 = 1) Then
                            'elimina lato2
                            Call MS6_EliminaLinea(coorlco)
                            coorlco = coorlco - 1
                        End If
                    End If
                    '''' in reverse dir
                ElseIf p1lato_mc(l) = p2lato_mc(coorlco) Then
                    ' The shared points in reverse order: the identical edge traversed backwards.
                    If p2lato_mc(l) = p1lato_mc(coorlco) Then
                        'elimina lato2
                        Call MS6_EliminaLinea(coorlco)
                        coorlco = coorlco - 1

                    ElseIf eliminaIncroci = 1 Then
                        ' Reversed sharing: the second edge is dropped when the end of edge l lies
                        ' on it.
                        app1 = v2.punto_su_segmento_(x21, y21, x12, y12, x22, y22, NULLOLOC_geometria, -99)
                        app2 = v2.punto_su_segmento_(x12, y12, x11, y11, x21, y21, NULLOLOC_geometria, -99)
                        If app1 = 1 Then
                            'elimina lato2
                            Call MS6_EliminaLinea(coorlco)
                            coorlco = coorlco - 1
                        End If
                    End If
                Else
                    'verifica se il lato 2 interseca il lato 1
                    If eliminaIncroci = 1 Then
                        ' No shared endpoint indices: a crossing at a single point between edges
                        ' whose ends do not coincide removes the second edge, while touching at an
                        ' end keeps both.
                        nrointer = MS7_inters_segmenti_(x11, y11, x21, y21, _
                                                       x12, y12, x22, y22, 0, 0, stringa1)
                        If nrointer = 1 Then
                            ''controlla se gli estremi sono coincidenti
                            ner1 = estraistringadatesto_(stringa1, "estremicoincidenti", stringa2, "=", "|", 0)
                            If stringa2 = "0" Then
                                'elimina il lato coorlco
                                Call MS6_EliminaLinea(coorlco)
                                coorlco = coorlco - 1
                            End If
                        ElseIf nrointer = 3 Then
                            'elimina il lato coorlco se sovrapposto con un estremo coincidente
                            If p2lato_mc(l) = p1lato_mc(coorlco) Or p2lato_mc(l) = p2lato_mc(coorlco) Then
                                ' Parallel overlapping edges that share the end of edge l: the
                                ' second edge is dropped if the start of l lies on it.
                                If v2.punto_su_segmento_(x11, y11, x12, y12, x22, y22, NULLOLOC_geometria, -99) = 1 Then
                                    'elimina lato2
                                    Call MS6_EliminaLinea(coorlco)
                                    coorlco = coorlco - 1
                                End If
                            End If
                        End If
                    End If
                End If

                coorlco = coorlco + 1
            Loop
            l = l + 1
        Loop

        '..elimina gli elementi doppi
        l = 0
        ' Repeated elements have the same nodes in the same cyclic order, under any of the four
        ' rotations. A triangle only matches the identical order, because each rotated comparison
        ' would set its -1 against a node index. The reversed order is not treated as a repeat.
        Do While l <= nrelem_mc - 1
            coorlco = l + 1
            Do While coorlco <= nrelem_mc - 1
                If p1ele_mc(l) = p1ele_mc(coorlco) And p2ele_mc(l) = p2ele_mc(coorlco) And _
                   p3ele_mc(l) = p3ele_mc(coorlco) And p4ele_mc(l) = p4ele_mc(coorlco) Then
                    Call MS6_EliminaElemento(coorlco)
                    coorlco = coorlco - 1
                ElseIf p1ele_mc(l) = p2ele_mc(coorlco) And p2ele_mc(l) = p3ele_mc(coorlco) And _
                   p3ele_mc(l) = p4ele_mc(coorlco) And p4ele_mc(l) = p1ele_mc(coorlco) Then
                    Call MS6_EliminaElemento(coorlco)
                    coorlco = coorlco - 1
                ElseIf p1ele_mc(l) = p3ele_mc(coorlco) And p2ele_mc(l) = p4ele_mc(coorlco) And _
                   p3ele_mc(l) = p1ele_mc(coorlco) And p4ele_mc(l) = p2ele_mc(coorlco) Then
                    Call MS6_EliminaElemento(coorlco)
                    coorlco = coorlco - 1
                ElseIf p1ele_mc(l) = p4ele_mc(coorlco) And p2ele_mc(l) = p1ele_mc(coorlco) And _
                   p3ele_mc(l) = p2ele_mc(coorlco) And p4ele_mc(l) = p3ele_mc(coorlco) Then
                    Call MS6_EliminaElemento(coorlco)
                    coorlco = coorlco - 1
                End If
                coorlco = coorlco + 1
            Loop
            l = l + 1
        Loop

        l = 0
        Do While l <= nrelem_mc - 1
            ' A triangle with two equal nodes has no area and is removed; l advances only when
            ' nothing is removed.
            If p4ele_mc(l) = -1 Then
                'elimina gli elementi triangolari con 2 nodi coincidenti
                If p1ele_mc(l) = p2ele_mc(l) Or p1ele_mc(l) = p3ele_mc(l) Or p2ele_mc(l) = p3ele_mc(l) Then
                    Call MS6_EliminaElemento(l)
                Else
                    l = l + 1
                End If
            Else
                ''se l'elemento quadrilatero ha nodi coincidenti
                ''lo trasforma in triangolo se possibile
                If p1ele_mc(l) = p2ele_mc(l) Or p1ele_mc(l) = p3ele_mc(l) Or p1ele_mc(l) = p4ele_mc(l) Or _
                   p2ele_mc(l) = p3ele_mc(l) Or p2ele_mc(l) = p4ele_mc(l) Or p3ele_mc(l) = p4ele_mc(l) Then
                    ' A replacement triangle is appended only when there is room; the degenerate
                    ' quadrilateral is removed in either case.
                    If nrelem_mc < MC004 Then
                        ' And binds tighter than Or, so each condition reads as two alternatives:
                        ' one pair of equal neighbours with the other three corners distinct. For
                        ' example, nodes (5, 5, 7, 9) give the triangle (5, 7, 9), while (5, 5, 7,
                        ' 7) matches no branch and the element is simply removed.
                        If p1ele_mc(l) = p2ele_mc(l) And p2ele_mc(l) <> p3ele_mc(l) And p2ele_mc(l) <> p4ele_mc(l) _
                            And p3ele_mc(l) <> p4ele_mc(l) _
                        Or p1ele_mc(l) = p4ele_mc(l) And p2ele_mc(l) <> p3ele_mc(l) And p2ele_mc(l) <> p4ele_mc(l) _
                            And p3ele_mc(l) <> p4ele_mc(l) Then
                            p1ele_mc(nrelem_mc) = p2ele_mc(l)
                            p2ele_mc(nrelem_mc) = p3ele_mc(l)
                            p3ele_mc(nrelem_mc) = p4ele_mc(l)
                            p4ele_mc(nrelem_mc) = -1
                            pdele_mc(nrelem_mc) = pdele_mc(l)
                            nrelem_mc = nrelem_mc + 1

                        ElseIf p2ele_mc(l) = p3ele_mc(l) And p3ele_mc(l) <> p4ele_mc(l) And p3ele_mc(l) <> p1ele_mc(l) _
                            And p4ele_mc(l) <> p1ele_mc(l) _
                        Or p2ele_mc(l) = p1ele_mc(l) And p3ele_mc(l) <> p4ele_mc(l) And p3ele_mc(l) <> p1ele_mc(l) _
                            And p4ele_mc(l) <> p1ele_mc(l) Then
                            ' An equal pair at corners 2–3 keeps corners 3, 4 and 1.
                            p1ele_mc(nrelem_mc) = p3ele_mc(l)
                            p2ele_mc(nrelem_mc) = p4ele_mc(l)
                            p3ele_mc(nrelem_mc) = p1ele_mc(l)
                            p4ele_mc(nrelem_mc) = -1
                            pdele_mc(nrelem_mc) = pdele_mc(l)
                            nrelem_mc = nrelem_mc + 1

                        ElseIf p3ele_mc(l) = p4ele_mc(l) And p4ele_mc(l) <> p1ele_mc(l) And p4ele_mc(l) <> p2ele_mc(l) _
                            And p1ele_mc(l) <> p2ele_mc(l) _
                        Or p3ele_mc(l) = p2ele_mc(l) And p4ele_mc(l) <> p1ele_mc(l) And p4ele_mc(l) <> p2ele_mc(l) _
                            And p1ele_mc(l) <> p2ele_mc(l) Then
                            ' An equal pair at corners 3–4 keeps corners 4, 1 and 2.
                            p1ele_mc(nrelem_mc) = p4ele_mc(l)
                            p2ele_mc(nrelem_mc) = p1ele_mc(l)
                            p3ele_mc(nrelem_mc) = p2ele_mc(l)
                            p4ele_mc(nrelem_mc) = -1
                            pdele_mc(nrelem_mc) = pdele_mc(l)
                            nrelem_mc = nrelem_mc + 1

                        ElseIf p4ele_mc(l) = p1ele_mc(l) And p1ele_mc(l) <> p2ele_mc(l) And p1ele_mc(l) <> p3ele_mc(l) _
                            And p2ele_mc(l) <> p3ele_mc(l) _
                        Or p4ele_mc(l) = p3ele_mc(l) And p1ele_mc(l) <> p2ele_mc(l) And p1ele_mc(l) <> p3ele_mc(l) _
                            And p2ele_mc(l) <> p3ele_mc(l) Then
                            ' An equal pair at corners 4–1 keeps corners 1, 2 and 3.
                            p1ele_mc(nrelem_mc) = p1ele_mc(l)
                            p2ele_mc(nrelem_mc) = p2ele_mc(l)
                            p3ele_mc(nrelem_mc) = p3ele_mc(l)
                            p4ele_mc(nrelem_mc) = -1
                            pdele_mc(nrelem_mc) = pdele_mc(l)
                            nrelem_mc = nrelem_mc + 1
                        End If
                    End If
                    ' The new triangle sits at the end of the list, so this same loop checks it
                    ' later. l is not advanced because the next element shifts into place.
                    Call MS6_EliminaElemento(l)
                Else
                    l = l + 1
                End If
            End If
        Loop

    End Sub
    ''' <summary>
    ''' Removes element punele by shifting the later ones down; the node references inside the
    ''' elements are not changed.
    ''' </summary>
    Private Sub MS6_EliminaElemento(punele As Integer)
        Dim lc As Integer
        For lc = punele To nrelem_mc - 2
            p1ele_mc(lc) = p1ele_mc(lc + 1)
            p2ele_mc(lc) = p2ele_mc(lc + 1)
            p3ele_mc(lc) = p3ele_mc(lc + 1)
            p4ele_mc(lc) = p4ele_mc(lc + 1)
            pdele_mc(lc) = pdele_mc(lc + 1)
        Next lc
        nrelem_mc = nrelem_mc - 1
    End Sub
    ''' <summary>
    ''' Splits quadrilaterals that have another mesh node on one of their sides, a hanging node, so
    ''' that neighbouring elements share that node. The pieces inherit the tag of the split element,
    ''' which is then marked -2. eletrattati counts the splits. caso4 = 0 makes one triangle plus
    ''' one quadrilateral; any other value makes three triangles.
    ''' </summary>
    Private Sub MS6_spezzo_gusci_con_nodosulato(ByRef ritorno As Integer, Optional ByRef eletrattati As Integer = 0,
                                            Optional caso4 As Integer = 0)
        Dim l As Integer
        Dim le As Integer, ln As Integer, ncl As Integer
        Dim app1 As Integer
        ritorno = 1
        eletrattati = 0
        l = 0
        ' nrelem_mc is read again on each pass, so pieces appended during the loop are examined
        ' too and may be split again.
        Do While l < nrelem_mc
            ' solo gli elementi quadrilateri non eliminati
            If (pdele_mc(l) <> -2) And (p4ele_mc(l) <> -1) Then
                ' Every node is tested against the current element, so the cost grows with nodes
                ' times elements.
                For ln = 0 To nrnodi_mc - 1
                    ncl = MS6_NroLatEle_(l)
                    ' Cheap rejection: a node that lies entirely left, right, below or above all
                    ' corners, by more than NULLOLOC_generico, cannot be on a side, and the empty
                    ' branches skip it.
                    If xcoor_mc(punnod_mc(ln)) < xcoor_mc(punnod_mc(p1ele_mc(l))) - NULLOLOC_generico And _
                       xcoor_mc(punnod_mc(ln)) < xcoor_mc(punnod_mc(p2ele_mc(l))) - NULLOLOC_generico And _
                       xcoor_mc(punnod_mc(ln)) < xcoor_mc(punnod_mc(p3ele_mc(l))) - NULLOLOC_generico And
                             ((ncl = 3) Or _
                             xcoor_mc(punnod_mc(ln)) < xcoor_mc(punnod_mc(p4ele_mc(l))) - NULLOLOC_generico) Then
                    ElseIf xcoor_mc(punnod_mc(ln)) > xcoor_mc(punnod_mc(p1ele_mc(l))) + NULLOLOC_generico And _
                       xcoor_mc(punnod_mc(ln)) > xcoor_mc(punnod_mc(p2ele_mc(l))) + NULLOLOC_generico And _
                       xcoor_mc(punnod_mc(ln)) > xcoor_mc(punnod_mc(p3ele_mc(l))) + NULLOLOC_generico And
                             ((ncl = 3) Or _
                             xcoor_mc(punnod_mc(ln)) > xcoor_mc(punnod_mc(p4ele_mc(l))) + NULLOLOC_generico) Then
                    ElseIf ycoor_mc(punnod_mc(ln)) < ycoor_mc(punnod_mc(p1ele_mc(l))) - NULLOLOC_generico And _
                       ycoor_mc(punnod_mc(ln)) < ycoor_mc(punnod_mc(p2ele_mc(l))) - NULLOLOC_generico And _
                       ycoor_mc(punnod_mc(ln)) < ycoor_mc(punnod_mc(p3ele_mc(l))) - NULLOLOC_generico And
                             ((ncl = 3) Or _
                             ycoor_mc(punnod_mc(ln)) < ycoor_mc(punnod_mc(p4ele_mc(l))) - NULLOLOC_generico) Then
                    ElseIf ycoor_mc(punnod_mc(ln)) > ycoor_mc(punnod_mc(p1ele_mc(l))) + NULLOLOC_generico And _
                       ycoor_mc(punnod_mc(ln)) > ycoor_mc(punnod_mc(p2ele_mc(l))) + NULLOLOC_generico And _
                       ycoor_mc(punnod_mc(ln)) > ycoor_mc(punnod_mc(p3ele_mc(l))) + NULLOLOC_generico And
                             ((ncl = 3) Or _
                              ycoor_mc(punnod_mc(ln)) > ycoor_mc(punnod_mc(p4ele_mc(l))) + NULLOLOC_generico) Then
                    Else '' trova se il punto è su un lato
                        For le = 0 To ncl - 1
                            ' Sides run from corner le to corner le + 1, wrapping through
                            ' MS6_PunEle_. A split is made only when the helper reports the node
                            ' on the side and returns 0 in app1.
                            If v2.punto_su_segmento_(xcoor_mc(punnod_mc(ln)), ycoor_mc(punnod_mc(ln)), _
                                                     xcoor_mc(punnod_mc(MS6_PunEle_(l, le))),
                                                     ycoor_mc(punnod_mc(MS6_PunEle_(l, le))), _
                                                     xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 1))),
                                                     ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 1))), _
                                                     NULLOLOC_geometria, app1) = 1 Then

                                If app1 = 0 Then
                                    eletrattati = eletrattati + 1
                                    If ncl = 3 Then ''elemento triangolare
                                        Call MS6_aggiungielementofinito(pdele_mc(l),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(l, le))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(l, le))),
                                            xcoor_mc(punnod_mc(ln)),
                                            ycoor_mc(punnod_mc(ln)),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                            0, 0, 1, ritorno)
                                        Call MS6_aggiungielementofinito(pdele_mc(l), _
                                            xcoor_mc(punnod_mc(ln)),
                                            ycoor_mc(punnod_mc(ln)),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 1))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 1))),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                            0, 0, 1, ritorno)
                                    ElseIf caso4 = 0 Then ''elemento quadrilatero
                                        ' With node N on side a–b and the other corners c = le + 2
                                        ' and d = le + 3 (the same as le - 1), N is joined to the
                                        ' nearer of d and c. For the unit square a(0,0), b(1,0),
                                        ' c(1,1), d(0,1) with N(0.3,0), N–d ≈ 1.044 and N–c ≈
                                        ' 1.22, so the triangle a-N-d and the quadrilateral
                                        ' N-b-c-d are made.
                                        If lunghezza_segmento_piano_(xcoor_mc(punnod_mc(ln)),
                                            ycoor_mc(punnod_mc(ln)),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(l, le - 1))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(l, le - 1)))) < _
                                            lunghezza_segmento_piano_(xcoor_mc(punnod_mc(ln)),
                                            ycoor_mc(punnod_mc(ln)),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 2)))) Then
                                            Call MS6_aggiungielementofinito(pdele_mc(l), _
                                             xcoor_mc(punnod_mc(MS6_PunEle_(l, le))),
                                             ycoor_mc(punnod_mc(MS6_PunEle_(l, le))),
                                             xcoor_mc(punnod_mc(ln)),
                                             ycoor_mc(punnod_mc(ln)),
                                             xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 3))),
                                             ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 3))),
                                             0, 0, 1, ritorno)
                                            Call MS6_aggiungielementofinito(pdele_mc(l), _
                                             xcoor_mc(punnod_mc(ln)),
                                             ycoor_mc(punnod_mc(ln)),
                                             xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 1))),
                                             ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 1))),
                                             xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                             ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                             xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 3))),
                                             ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 3))),
                                             0, ritorno)
                                        Else
                                            ' N is nearer to c: the triangle N-b-c and the
                                            ' quadrilateral a-N-c-d are made.
                                            Call MS6_aggiungielementofinito(pdele_mc(l), _
                                            xcoor_mc(punnod_mc(ln)),
                                            ycoor_mc(punnod_mc(ln)),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 1))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 1))),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                            0, 0, 1, ritorno)
                                            Call MS6_aggiungielementofinito(pdele_mc(l), _
                                             xcoor_mc(punnod_mc(MS6_PunEle_(l, le))),
                                             ycoor_mc(punnod_mc(MS6_PunEle_(l, le))),
                                             xcoor_mc(punnod_mc(ln)),
                                             ycoor_mc(punnod_mc(ln)),
                                             xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                             ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                             xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 3))),
                                             ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 3))),
                                             0, ritorno)
                                        End If
                                    Else
                                        ' With caso4 other than 0, three triangles a-N-d, N-c-d
                                        ' and N-b-c fan out from the node.
                                        Call MS6_aggiungielementofinito(pdele_mc(l),
                                          xcoor_mc(punnod_mc(MS6_PunEle_(l, le))),
                                          ycoor_mc(punnod_mc(MS6_PunEle_(l, le))),
                                          xcoor_mc(punnod_mc(ln)),
                                          ycoor_mc(punnod_mc(ln)),
                                          xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 3))),
                                          ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 3))),
                                          0, 0, 1, ritorno)
                                        Call MS6_aggiungielementofinito(pdele_mc(l), _
                                       xcoor_mc(punnod_mc(ln)),
                                       ycoor_mc(punnod_mc(ln)),
                                       xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                       ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                       xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 3))),
                                       ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 3))),
                                       0, 0, 1, ritorno)
                                        Call MS6_aggiungielementofinito(pdele_mc(l), _
                                      xcoor_mc(punnod_mc(ln)),
                                      ycoor_mc(punnod_mc(ln)),
                                      xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 1))),
                                      ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 1))),
                                      xcoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                      ycoor_mc(punnod_mc(MS6_PunEle_(l, le + 2))),
                                      0, 0, 1, ritorno)
                                    End If
                                    ' The marked parent is skipped by later steps and removed by
                                    ' MS6_eliminoElementiNulli.
                                    pdele_mc(l) = -2 'segna l'elemento elaborato
                                End If

                            End If
                        Next le
                    End If
                Next ln
            End If
            l = l + 1
        Loop
    End Sub
    ''' <summary>
    ''' Fans every element that holds a contour vertex into triangles around that vertex, so the
    ''' vertex becomes a mesh node. Sides crossed by the two contour edges meeting at the vertex get
    ''' an extra node at the crossing, so those edges become element sides. Only elements present on
    ''' entry are visited; the new triangles inherit the parent's tag and the parent is marked -2.
    ''' </summary>
    Private Sub MS6_spezzo_gusci_con_vert_int(ByRef ritorno As Integer)
        ' Element corners are stored from index 1, with the first corner repeated after the last,
        ' which is the layout passed to RegionMember_; a quadrilateral uses slots 1 to 5.
        Dim se6_xprim(2 + 3) As Double, se6_yprim(2 + 3) As Double
        Dim l As Integer, lp As Integer, le As Integer, lc As Integer, intersezione As Integer
        Dim nrelemtotele1 As Integer, ncl As Integer, lpp As Integer
        Dim xi As Double, yi As Double, xprimpres As Double, yprimpres As Double
        ritorno = 1
        nrelemtotele1 = nrelem_mc 'numero di elementi prima della suddivisione

        For le = 0 To nrelemtotele1 - 1
            If pdele_mc(le) <> -2 Then 'elemento non eliminato
                ncl = MS6_NroLatEle_(le)
                For l = 0 To ncl - 1
                    se6_xprim(l + 1) = xcoor_mc(punnod_mc(MS6_PunEle_(le, l)))
                    se6_yprim(l + 1) = ycoor_mc(punnod_mc(MS6_PunEle_(le, l)))
                Next
                se6_xprim(ncl + 1) = se6_xprim(1)
                se6_yprim(ncl + 1) = se6_yprim(1)
                For l = 0 To se2_ncon - 1
                    For lp = 0 To se2_nver(l) - 1
                        ' lpp, the index punverCiclico_ gives for lp - 1, pairs with lp as the
                        ' incoming edge; the end of the outgoing edge, lp + 1, comes from the
                        ' wrap-around slot.
                        lpp = punverCiclico_(lp - 1, se2_nver(l))
                        ' A contour vertex inside this element, with RegionMember_ = 1, triggers a
                        ' fan: one or two triangles per side, all sharing the vertex.
                        If RegionMember_(se2_zver(l, lp), se2_yver(l, lp), ncl, se6_xprim, se6_yprim, _
                                          NULLOLOC_geometria) = 1 Then
                            For lc = 0 To ncl - 1
                                ' xprimpres is the start of the current fan triangle; it moves to
                                ' the crossing point once the side has been cut.
                                xprimpres = se6_xprim(lc + 1)
                                yprimpres = se6_yprim(lc + 1)
                                ''verifica se il lato della mesh interseca uno dei lati del contorno che concorrono nel vertice
                                If MS7_inters_lato_(se6_xprim(lc + 1), se6_yprim(lc + 1),
                                                    se6_xprim(lc + 2), se6_yprim(lc + 2),
                                                   se2_zver(l, lpp), se2_yver(l, lpp), _
                                                   se2_zver(l, lp), se2_yver(l, lp), _
                                                   se2_rver(l, lpp), xi, yi) = 1 Then
                                    ' The incoming edge is tested first, and only one crossing per
                                    ' side is used.
                                    intersezione = 1
                                ElseIf MS7_inters_lato_(se6_xprim(lc + 1), se6_yprim(lc + 1),
                                                    se6_xprim(lc + 2), se6_yprim(lc + 2),
                                                   se2_zver(l, lp), se2_yver(l, lp), _
                                                   se2_zver(l, lp + 1), se2_yver(l, lp + 1), _
                                                   se2_rver(l, lp), xi, yi) = 1 Then
                                    intersezione = 1
                                Else
                                    intersezione = 0
                                End If

                                If intersezione = 1 Then
                                    ' A crossing within NULLOLOC_generico of a side end adds no
                                    ' node, since the corner already serves as one.
                                    If lunghezza_segmento_piano_(xi, yi, se6_xprim(lc + 1), se6_yprim(lc + 1)) > NULLOLOC_generico And _
                                       lunghezza_segmento_piano_(xi, yi, se6_xprim(lc + 2), se6_yprim(lc + 2)) > NULLOLOC_generico Then

                                        ' The first piece runs from the side start to the crossing
                                        ' and the contour vertex.
                                        Call MS6_aggiungielementofinito(pdele_mc(le),
                                                                        xprimpres, yprimpres, xi, yi,
                                                                        se2_zver(l, lp), se2_yver(l, lp),
                                                                        0, 0, 1, ritorno)
                                        If ritorno = 0 Then Exit Sub
                                        xprimpres = xi : yprimpres = yi
                                    End If
                                End If
                                ' The remaining triangle runs from the current start to the side's
                                ' end and the vertex, so an uncut side gives one triangle. For
                                ' example, a vertex inside a quadrilateral with no crossings
                                ' yields four triangles.
                                Call MS6_aggiungielementofinito(pdele_mc(le),
                                                                  xprimpres, yprimpres,
                                                                   se6_xprim(lc + 2), se6_yprim(lc + 2),
                                                                   se2_zver(l, lp), se2_yver(l, lp),
                                                                   0, 0, 1, ritorno)
                            Next
                            ' Any triangle with two coincident nodes that a fan produces is
                            ' removed later by MS6_OrdinaDataBase.
                            pdele_mc(le) = -2 'segnala elemento eliminato
                        End If
                    Next lp
                Next l
            End If

        Next le
    End Sub
    ''' <summary>
    ''' Splits the quadrilaterals crossed by one contour edge from (z1, y1) to (z2, y2), which is
    ''' straight when raggio is near zero and an arc otherwise. Corners found on the edge decide the
    ''' cut; if there are none, the two crossings with the element's sides decide it. Pieces keep
    ''' the parent's tag and the parent is marked -2. Only elements present on entry are visited.
    ''' </summary>
    Private Sub MS6_spezzo_gusci_segmmento(z1 As Double, y1 As Double, z2 As Double, y2 As Double, raggio As Double, ByRef ritorno As Integer)
        Dim le1 As Integer, le As Integer, r As Integer, nrelemtot As Integer
        Dim zi As Double, yi As Double, zi1 As Double, yi1 As Double
        ritorno = 1
        nrelemtot = nrelem_mc
        For le = 0 To nrelemtot - 1
            If pdele_mc(le) <> -2 Then ' se l'elemento non è stato elaborato
                ' Triangles are left as they are.
                If p4ele_mc(le) = -1 Then
                Else
                    le1 = 0
                    ' ricerca se un vertice dell'elemento cade sul lato
                    For r = 0 To 3
                        ' Corner r lies on the edge; the following tests look at corners r + 1, r
                        ' + 2 and r + 3, with indices wrapping through MS6_PunEle_.
                        If MS6_puntosulato_(xcoor_mc(punnod_mc(MS6_PunEle_(le, r))), _
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                              z1, y1, z2, y2, raggio, NULLOLOC_geometria) = 1 Then
                            ''il punto cade sul lato
                            le1 = 1
                            ' Two adjacent corners on the edge mean the edge runs along a side, so
                            ' no cut is needed.
                            If MS6_puntosulato_(xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                               ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                              z1, y1, z2, y2, raggio, NULLOLOC_geometria) = 1 Then
                                ''anche il punto successivo cade sul lato: l'elemento non va diviso
                                Exit For
                            End If
                            ' Opposite corners r and r + 2 on the edge: cut along that diagonal
                            ' into the triangles r, r+1, r+2 and r+2, r+3, r, where r + 4 wraps to
                            ' r.
                            If MS6_puntosulato_(xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))), _
                                               ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                              z1, y1, z2, y2, raggio, NULLOLOC_geometria) = 1 Then
                                Call MS6_aggiungielementofinito(pdele_mc(le),
                                    xcoor_mc(punnod_mc(MS6_PunEle_(le, r))), ycoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                    xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                    ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                    xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                    ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                    0, 0, 1, ritorno)
                                Call MS6_aggiungielementofinito(pdele_mc(le),
                                    xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                    ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                    xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                    ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                    xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 4))),
                                    ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 4))),
                                    0, 0, 1, ritorno)

                                pdele_mc(le) = -2
                                If ritorno = 0 Then Exit Sub
                                Exit For
                            End If
                            ' Corner r + 3 on the edge means the edge runs along side r+3–r, so
                            ' the element is not cut.
                            If MS6_puntosulato_(xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))), _
                                               ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                              z1, y1, z2, y2, raggio, NULLOLOC_geometria) = 1 Then _
                                    Exit For
                            ' The edge enters at corner r and leaves through side r+1–r+2 at (zi,
                            ' yi): this gives the triangle r, r+1, X and the quadrilateral r, X,
                            ' r+2, r+3.
                            If MS7_inters_lato_(xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))), _
                                                ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                              xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                                ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                               z1, y1, z2, y2, raggio, zi, yi) = 1 Then

                                '''' mesha se l'intersezione è individuata
                                Call MS6_aggiungielementofinito(pdele_mc(le),
                                xcoor_mc(punnod_mc(MS6_PunEle_(le, r))), ycoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))), ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                zi, yi, 0, 0, 1, ritorno)
                                Call MS6_aggiungielementofinito(pdele_mc(le), _
                                xcoor_mc(punnod_mc(MS6_PunEle_(le, r))), ycoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                zi, yi, xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))), ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                                0, ritorno)
                                pdele_mc(le) = -2
                                If ritorno = 0 Then Exit Sub
                            ElseIf MS7_inters_lato_(xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))), _
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))), _
                                                    ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))), _
                                                    z1, y1, z2, y2, raggio, zi, yi) = 1 Then ''se taglia lato 2-3
                                ' The edge leaves through side r+2–r+3 instead: this gives the
                                ' quadrilateral r, r+1, r+2, X and the triangle r, X, r+3.
                                Call MS6_aggiungielementofinito(pdele_mc(le), _
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r))), _
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r))), _
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))), _
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))), _
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))), _
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))), zi, yi, 0, ritorno)
                                Call MS6_aggiungielementofinito(pdele_mc(le), _
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r))), _
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r))), _
                                            zi, yi, xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))), _
                                              0, 0, 1, ritorno)
                                pdele_mc(le) = -2
                                If ritorno = 0 Then Exit Sub
                            End If
                        End If
                    Next r
                    ' No corner lies on the edge, so look for a side r–r+1 crossed at X and a
                    ' second crossing Y on an adjacent or opposite side.
                    If le1 = 0 Then
                        ''nessun vertice sul lato: cerca le intersezioni con i lati dell'elemento
                        For r = 0 To 3
                            If MS7_inters_lato_(xcoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                                ycoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                              xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                                ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                                z1, y1, z2, y2, raggio, zi, yi) = 1 Then

                                ' Crossings on adjacent sides cut off corner r + 1 as the triangle
                                ' X, r+1, Y. The remaining pentagon is split into a quadrilateral
                                ' and a triangle along the diagonal chosen by the distance test
                                ' below.
                                If MS7_inters_lato_(xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                                    ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                                xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                                    ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                                z1, y1, z2, y2, raggio, zi1, yi1) = 1 Then
                                    ' Example: unit square with X(0.8, 0) on side 0–1 and Y(1,
                                    ' 0.3) on side 1–2. Corner 0 to X is 0.8 and corner 2 to Y is
                                    ' 0.7; since 0.8 > 0.7, this gives the quadrilateral X, Y, 2,
                                    ' 3 and the triangle X, 3, 0.
                                    If lunghezza_segmento_piano_(xcoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                        ycoor_mc(punnod_mc(MS6_PunEle_(le, r))), zi, yi) >
                                        lunghezza_segmento_piano_(xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                        ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))), zi1, yi1) Then
                                        Call MS6_aggiungielementofinito(pdele_mc(le),
                                            zi, yi,
                                            zi1, yi1,
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                            0, ritorno)

                                        Call MS6_aggiungielementofinito(pdele_mc(le),
                                            zi, yi,
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                            0, 0, 1, ritorno)
                                    Else
                                        ' Otherwise the pieces are the quadrilateral r, X, Y, r+3
                                        ' and the triangle Y, r+2, r+3.
                                        Call MS6_aggiungielementofinito(pdele_mc(le),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                            zi, yi,
                                            zi1, yi1,
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))), 0, ritorno)
                                        Call MS6_aggiungielementofinito(pdele_mc(le), _
                                            zi1, yi1,
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                            0, 0, 1, ritorno)
                                    End If
                                    Call MS6_aggiungielementofinito(pdele_mc(le),
                                            zi, yi,
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                            zi1, yi1,
                                            0, 0, 1, ritorno)

                                    pdele_mc(le) = -2
                                    If ritorno = 0 Then Exit Sub
                                ElseIf MS7_inters_lato_(xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                                ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                                xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                                    ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                                z1, y1, z2, y2, raggio, zi1, yi1) = 1 Then
                                    ' Crossings on the opposite sides r–r+1 and r+2–r+3 give two
                                    ' quadrilaterals, X, r+1, r+2, Y and X, Y, r+3, r.
                                    Call MS6_aggiungielementofinito(pdele_mc(le),
                                            zi, yi,
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 1))),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 2))),
                                            zi1, yi1,
                                            0, ritorno)

                                    Call MS6_aggiungielementofinito(pdele_mc(le),
                                            zi, yi,
                                            zi1, yi1,
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r + 3))),
                                            xcoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                            ycoor_mc(punnod_mc(MS6_PunEle_(le, r))),
                                            0, ritorno)

                                    pdele_mc(le) = -2
                                    If ritorno = 0 Then Exit Sub
                                End If
                            End If
                        Next r
                    End If
                End If
            End If
        Next le
    End Sub
    ''' <summary>
    ''' Appends an element with corners (x0, y0) to (x3, Y3). tipo = 0 makes a quadrilateral; any
    ''' other value makes a triangle with p4ele_mc = -1 and ignores x3/Y3. puncon is stored as the
    ''' element's tag. Corners become nodes through MS6_puntanodo_, so coincident corners share
    ''' nodes. The capacity checks reserve room for four new nodes and coordinates; on failure
    ''' nothing is added and ritorno = 0.
    ''' </summary>
    Private Sub MS6_aggiungielementofinito(puncon As Integer, x0 As Double, y0 As Double, x1 As Double, y1 As Double, _
                                        x2 As Double, y2 As Double, x3 As Double, Y3 As Double, tipo As Integer, _
                                        ByRef ritorno As Integer)
        ritorno = 1
        ' Counts are compared with the upper bounds, so the last slot of each array is kept free.
        If nrelem_mc >= UBound(p1ele_mc) Then
            MsgBox("E' stato raggiunto il numero massimo di elementi finiti.", MsgBoxStyle.Exclamation, TITOLOLOC)
            ritorno = 0

        ElseIf nrnodi_mc >= UBound(nomnod_mc) - 4 Then
            MsgBox("E' stato raggiunto il numero massimo di nodi.", MsgBoxStyle.Exclamation, TITOLOLOC)
            ritorno = 0
        ElseIf nrcoor_mc >= UBound(xcoor_mc) - 4 Then
            MsgBox("E' stato raggiunto il numero massimo di coordinate.", MsgBoxStyle.Exclamation, TITOLOLOC)
            ritorno = 0
        Else
            nrelem_mc = nrelem_mc + 1
            ' The count is raised first, so the new element's slot is nrelem_mc - 1.
            p1ele_mc(nrelem_mc - 1) = MS6_puntanodo_(x0, y0, 0, ritorno)
            p2ele_mc(nrelem_mc - 1) = MS6_puntanodo_(x1, y1, 0, ritorno)
            p3ele_mc(nrelem_mc - 1) = MS6_puntanodo_(x2, y2, 0, ritorno)
            If tipo = 0 Then
                p4ele_mc(nrelem_mc - 1) = MS6_puntanodo_(x3, Y3, 0, ritorno)
            Else
                p4ele_mc(nrelem_mc - 1) = -1
            End If
            pdele_mc(nrelem_mc - 1) = puncon

        End If
    End Sub
    ''' <summary>
    ''' Returns the innermost contour whose service contour contains (zp, yp), or -1. A later
    ''' contour replaces the current answer only when it descends from it, so the result depends on
    ''' se2_padre from se3_sezione_limiti. For example, a point in hole 1 inside solid 0, with
    ''' se2_padre(1) = 0, gives 1. Holes are returned like any other contour.
    ''' </summary>
    Private Function MS6_contornodacoordinate_(zp As Double, yp As Double) As Integer
        Dim l As Integer, puncon As Integer
        'restituisce il numero del contorno della sezione a cui appartiene il punto zp, yp
        puncon = -1
        ''.......assegnamento del contorno in funzione della geometria
        For l = 0 To se2_ncon - 1
            ' Rebuilding the service contour overwrites the se6 arrays for every contour tested.
            Call se3_crea_contorno_diservizio(l)
            If RegionMember_(zp, yp, se6_nver, se6_zver, se6_yver, NULLOLOC_geometria) = 1 Then
                If puncon = -1 Then
                    puncon = l
                ElseIf se3_contornoerede_(l, puncon) > 0 Then
                    puncon = l
                End If
            End If
        Next l
        MS6_contornodacoordinate_ = puncon
    End Function
    ''' <summary>
    ''' Inserts pro into the sorted list zp(0..np-1) only if it falls inside an interval and at
    ''' least dismin away from both of its ends, with NULLOLOC_generico of slack; otherwise nothing
    ''' changes. With zp = [0, 100] and dismin 10, the value 5 is ignored and 50 gives [0, 50, 100]
    ''' with np = 3. Values outside the first and last entries are ignored.
    ''' </summary>
    Public Sub MS6_inserisciprogressiva(ByRef np As Integer, zp() As Double, pro As Double, dismin As Double)
        'inserisce un valore progressivo nel vettore zp in posizione corretta
        Dim l As Integer, lp As Integer

        For l = 0 To np - 2
            If pro > zp(l) + dismin - NULLOLOC_generico And pro < zp(l + 1) - dismin + NULLOLOC_generico Then
                ' Entries from l + 1 upward move one place up to open the slot, so zp needs room
                ' for np + 1 entries.
                For lp = np To l + 2 Step -1
                    zp(lp) = zp(lp - 1)
                Next
                zp(l + 1) = pro
                np = np + 1
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Empties the mesh by resetting the counts. The arrays keep their old values, which are
    ''' overwritten as items are added.
    ''' </summary>
    Private Sub MS6_AzzeraDatabase()
        nrcoor_mc = 0
        nrlati_mc = 0
        nrnodi_mc = 0
        nrelem_mc = 0
    End Sub
    ''' <summary>
    ''' Returns 1 when no mesh coordinate lies within NULLOLOC_geometria of the point, and 0
    ''' otherwise.
    ''' </summary>
    Private Function MS6_puntolibero_(xP As Double, yP As Double) As Integer
        'se = 1 il punto non coincide con nessuna coordinata della mesh
        'se = 0 il punto coincide con una coordinata della mesh
        Dim l As Integer
        For l = 0 To nrcoor_mc - 1
            If lunghezza_segmento_piano_(xP, yP, xcoor_mc(l), ycoor_mc(l)) < NULLOLOC_geometria Then
                MS6_puntolibero_ = 0
                Exit Function
            End If
        Next l
        MS6_puntolibero_ = 1
    End Function
    ''' <summary>
    ''' Removes edge punlin by shifting the later edges down.
    ''' </summary>
    Private Sub MS6_EliminaLinea(punlin As Integer)
        Dim lc As Integer
        For lc = punlin To nrlati_mc - 2
            p1lato_mc(lc) = p1lato_mc(lc + 1)
            p2lato_mc(lc) = p2lato_mc(lc + 1)
        Next lc
        nrlati_mc = nrlati_mc - 1
    End Sub
    ''' <summary>
    ''' Removes node punnod and points its references at newNod. References above punnod drop by one
    ''' to follow the shift, and so does newNod when it is above punnod: removing node 5 into node 8
    ''' turns references 5 and 8 into 7, and 6 into 5. punnod = newNod does nothing, and newNod = -1
    ''' sets the references to -1. Names in nomnod_mc are kept as they are.
    ''' </summary>
    Private Sub MS6_EliminaNodo(punnod As Integer, newNod As Integer)
        Dim l As Integer, newNodo As Integer
        If punnod > newNod Then
            newNodo = newNod
        ElseIf punnod < newNod Then ''se il newnod > punnod allora uno di meno
            newNodo = newNod - 1
        Else ''se punnodo=newnod 
            Exit Sub
        End If
        For l = 0 To nrelem_mc - 1
            If p1ele_mc(l) = punnod Then
                p1ele_mc(l) = newNodo
            ElseIf p1ele_mc(l) > punnod Then
                p1ele_mc(l) = p1ele_mc(l) - 1
            End If
            If p2ele_mc(l) = punnod Then
                p2ele_mc(l) = newNodo
            ElseIf p2ele_mc(l) > punnod Then
                p2ele_mc(l) = p2ele_mc(l) - 1
            End If
            If p3ele_mc(l) = punnod Then
                p3ele_mc(l) = newNodo
            ElseIf p3ele_mc(l) > punnod Then
                p3ele_mc(l) = p3ele_mc(l) - 1
            End If
            If p4ele_mc(l) = punnod Then
                p4ele_mc(l) = newNodo
            ElseIf p4ele_mc(l) > punnod Then
                p4ele_mc(l) = p4ele_mc(l) - 1
            End If

        Next l
        For l = punnod To nrnodi_mc - 2
            punnod_mc(l) = punnod_mc(l + 1)
            nomnod_mc(l) = nomnod_mc(l + 1)
        Next l
        nrnodi_mc = nrnodi_mc - 1
    End Sub
    ''' <summary>
    ''' Removes coordinate puncor, points the edges and nodes that used it at newCor, and lowers the
    ''' higher indices. newCor is stored as given, so it is right only when it is below puncor, as
    ''' in MS6_OrdinaDataBase.
    ''' </summary>
    Private Sub MS6_EliminaCoordinata(puncor As Integer, newCor As Integer)
        Dim l As Integer
        For l = 0 To nrlati_mc - 1
            If p1lato_mc(l) = puncor Then
                p1lato_mc(l) = newCor
            ElseIf p1lato_mc(l) > puncor Then
                p1lato_mc(l) = p1lato_mc(l) - 1
            End If
            If p2lato_mc(l) = puncor Then
                p2lato_mc(l) = newCor
            ElseIf p2lato_mc(l) > puncor Then
                p2lato_mc(l) = p2lato_mc(l) - 1
            End If
        Next l

        For l = 0 To nrnodi_mc - 1
            If punnod_mc(l) = puncor Then
                punnod_mc(l) = newCor
            ElseIf punnod_mc(l) > puncor Then
                punnod_mc(l) = punnod_mc(l) - 1
            End If

        Next l
        nrcoor_mc = nrcoor_mc - 1
        For l = puncor To nrcoor_mc - 1
            xcoor_mc(l) = xcoor_mc(l + 1)
            ycoor_mc(l) = ycoor_mc(l + 1)
        Next
    End Sub
    ''' <summary>
    ''' Removes every element with a negative tag, -2 from splits or exclusion, compacting in place;
    ''' l advances only when the current element is kept.
    ''' </summary>
    Private Sub MS6_eliminoElementiNulli()
        Dim l As Integer, lc As Integer
        l = 0
        Do While l < nrelem_mc
            If pdele_mc(l) < 0 Then
                For lc = l To nrelem_mc - 2
                    p1ele_mc(lc) = p1ele_mc(lc + 1)
                    p2ele_mc(lc) = p2ele_mc(lc + 1)
                    p3ele_mc(lc) = p3ele_mc(lc + 1)
                    p4ele_mc(lc) = p4ele_mc(lc + 1)
                    pdele_mc(lc) = pdele_mc(lc + 1)
                Next lc
                nrelem_mc = nrelem_mc - 1
            Else
                l = l + 1
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Tags each element not marked -2 with the contour holding its centroid. conest is used when
    ''' no contour holds it; MS5_mesha passes -2, which marks the element for removal.
    ''' </summary>
    Private Sub MS6_associaelementiacontorno(Optional conest As Integer = 0)
        Dim l As Integer, xg As Double, yg As Double
        For l = 0 To nrelem_mc - 1
            If pdele_mc(l) <> -2 Then
                ' The centroid of a convex element lies strictly inside it, away from the corners
                ' and sides that may touch a contour.
                Call MS6_CalcolaCentroideElm(l, xg, yg)
                pdele_mc(l) = MS6_contornodacoordinate_(xg, yg)
                If pdele_mc(l) = -1 Then
                    pdele_mc(l) = conest
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Centroid of element punelm. For a triangle it is the mean of the vertices. For a
    ''' quadrilateral it uses the polygon centroid formula, where a0 is six times the signed area
    ''' (three times the cross product of the diagonals) and each side adds (xi + xi+1)·(xi·yi+1 −
    ''' xi+1·yi). When a0 is 0, xg and yg are left as received.
    ''' </summary>
    Private Sub MS6_CalcolaCentroideElm(punelm As Integer, ByRef xg As Double, ByRef yg As Double)
        Dim a0 As Double, a1 As Double
        If p4ele_mc(punelm) = -1 Then
            xg = (xcoor_mc(punnod_mc(p1ele_mc(punelm))) + xcoor_mc(punnod_mc(p2ele_mc(punelm))) + _
                  xcoor_mc(punnod_mc(p3ele_mc(punelm)))) / 3
            yg = (ycoor_mc(punnod_mc(p1ele_mc(punelm))) + ycoor_mc(punnod_mc(p2ele_mc(punelm))) + _
                  ycoor_mc(punnod_mc(p3ele_mc(punelm)))) / 3
            Exit Sub
        End If

        ' Unit square (0,0), (1,0), (1,1), (0,1): a0 = 3·(1·1 − (−1)·1) = 6, and the side terms
        ' sum to 3 for x and 3 for y, which gives (0.5, 0.5).
        a0 = 3 * ((xcoor_mc(punnod_mc(p3ele_mc(punelm))) - xcoor_mc(punnod_mc(p1ele_mc(punelm)))) *
                  (ycoor_mc(punnod_mc(p4ele_mc(punelm))) - ycoor_mc(punnod_mc(p2ele_mc(punelm)))) - _
                  (xcoor_mc(punnod_mc(p4ele_mc(punelm))) - xcoor_mc(punnod_mc(p2ele_mc(punelm)))) *
                  (ycoor_mc(punnod_mc(p3ele_mc(punelm))) - ycoor_mc(punnod_mc(p1ele_mc(punelm)))))
        If a0 <> 0 Then
            a1 = xcoor_mc(punnod_mc(p1ele_mc(punelm))) * ycoor_mc(punnod_mc(p2ele_mc(punelm))) -
                 xcoor_mc(punnod_mc(p2ele_mc(punelm))) * ycoor_mc(punnod_mc(p1ele_mc(punelm)))
            xg = a1 * (xcoor_mc(punnod_mc(p1ele_mc(punelm))) + xcoor_mc(punnod_mc(p2ele_mc(punelm))))
            yg = a1 * (ycoor_mc(punnod_mc(p1ele_mc(punelm))) + ycoor_mc(punnod_mc(p2ele_mc(punelm))))
            a1 = xcoor_mc(punnod_mc(p2ele_mc(punelm))) * ycoor_mc(punnod_mc(p3ele_mc(punelm))) -
                 xcoor_mc(punnod_mc(p3ele_mc(punelm))) * ycoor_mc(punnod_mc(p2ele_mc(punelm)))
            xg = xg + a1 * (xcoor_mc(punnod_mc(p2ele_mc(punelm))) + xcoor_mc(punnod_mc(p3ele_mc(punelm))))
            yg = yg + a1 * (ycoor_mc(punnod_mc(p2ele_mc(punelm))) + ycoor_mc(punnod_mc(p3ele_mc(punelm))))
            a1 = xcoor_mc(punnod_mc(p3ele_mc(punelm))) * ycoor_mc(punnod_mc(p4ele_mc(punelm))) -
                 xcoor_mc(punnod_mc(p4ele_mc(punelm))) * ycoor_mc(punnod_mc(p3ele_mc(punelm)))
            xg = xg + a1 * (xcoor_mc(punnod_mc(p3ele_mc(punelm))) + xcoor_mc(punnod_mc(p4ele_mc(punelm))))
            yg = yg + a1 * (ycoor_mc(punnod_mc(p3ele_mc(punelm))) + ycoor_mc(punnod_mc(p4ele_mc(punelm))))
            a1 = xcoor_mc(punnod_mc(p4ele_mc(punelm))) * ycoor_mc(punnod_mc(p1ele_mc(punelm))) -
                 xcoor_mc(punnod_mc(p1ele_mc(punelm))) * ycoor_mc(punnod_mc(p4ele_mc(punelm)))
            xg = xg + a1 * (xcoor_mc(punnod_mc(p4ele_mc(punelm))) + xcoor_mc(punnod_mc(p1ele_mc(punelm))))
            yg = yg + a1 * (ycoor_mc(punnod_mc(p4ele_mc(punelm))) + ycoor_mc(punnod_mc(p1ele_mc(punelm))))
            xg = xg / a0
            yg = yg / a0
        End If
    End Sub
    ''' <summary>
    ''' Returns 1 when (xp, yp) lies on the edge from (z1, y1) to (z2, y2) within toll. For a
    ''' straight edge this is the flag reported by the v2 segment projection; for an arc it comes
    ''' from MS7_puntosuarco_2PR_.
    ''' </summary>
    Private Function MS6_puntosulato_(xp As Double, _
                                        yp As Double, _
                                        z1 As Double, _
                                        y1 As Double, _
                                        z2 As Double, _
                                        y2 As Double, _
                                        raggio As Double, _
                                        Optional toll As Double = NULLOLOC_geometria) As Integer
        Dim pres As Integer
        If Abs(raggio) < NULLOLOC_generico Then
            Call v2.proiezione_punto_su_segmento(z1, y1, z2, y2, xp, yp,
                                            0.0, 0.0, pres, -99, toll)
        Else
            pres = MS7_puntosuarco_2PR_(z1, y1, z2, y2, raggio, xp, yp, toll)
        End If
        Return pres

    End Function
    ''' <summary>
    ''' Returns node index vert of element l1, taking vert modulo the element's corner count so that
    ''' negative and overflowing indices wrap. For a triangle, vert 3 gives corner 0 and vert −1
    ''' gives corner 2; for a quadrilateral, vert 5 gives corner 1.
    ''' </summary>
    Private Function MS6_PunEle_(l1 As Integer, vert As Integer) As Integer
        'restituisce il numero del punto all elemento l1 ciclando
        While vert < 0
            vert = vert + MS6_NroLatEle_(l1)
        End While
        While vert > MS6_NroLatEle_(l1) - 1
            vert = vert - MS6_NroLatEle_(l1)
        End While
        If vert = 0 Then
            Return p1ele_mc(l1)
        ElseIf vert = 1 Then
            Return p2ele_mc(l1)
        ElseIf vert = 2 Then
            Return p3ele_mc(l1)
        Else
            Return p4ele_mc(l1)
        End If
    End Function
    ''' <summary>
    ''' Corner count: 3 when the fourth node is −1, otherwise 4.
    ''' </summary>
    Private Function MS6_NroLatEle_(punele As Integer) As Integer
        If p4ele_mc(punele) = -1 Then
            Return 3
        Else
            Return 4
        End If
    End Function
    ''' <summary>
    ''' From each contour's service contour, computes its bounds, perimeter, signed area, centroid
    ''' and centroidal second moments, and the same values for the whole section at index SE002. It
    ''' then sets se2_padre to the smallest containing contour. Area and moments come from integrals
    ''' under each chord, so arcs are measured through their chords. Opzioni may carry a noerrori
    ''' entry; a nonzero value silences the messages.
    ''' </summary>
    Private Sub se3_sezione_limiti(Optional Opzioni As String = "")
        'calcola limiti, aree, baricentri e inerzie dei contorni e definisce i contorni genitore

        Dim yambdac As Double, zambdac As Double
        Dim zValore As Double, yValore As Double
        Dim zPM As Double, yPM As Double 'coefficienti della retta del lato
        Dim zbarcls As Double, yPMBarcls As Double, zP As Double, yP As Double 'momenti del contorno
        Dim zbartot As Double, yPMBartot As Double, zPtot As Double, yPtot As Double 'momenti della sezione
        Dim ycostcls As Double
        Dim contcls As Integer
        Dim idcoin As Integer
        Dim puncon As Integer 'contorno in esame
        Dim contCon1 As Integer
        Dim nverm As Integer
        Dim errgen As String
        Dim k As Integer 'contatore
        Dim zmedio As Double, ymedio As Double
        Dim lgmin As Integer
        Dim zPMV(SE006) As Double
        Dim yPMV(SE006) As Double
        errgen = ""
        Call estraistringadatesto_(Opzioni, "noerrori=", errgen, "=", "|", 0)
        lgmin = CInt(Val(errgen))

        '....inizializzazione della geometria globale
        se2_zmin(SE002) = se2_zver(0, 0)
        se2_ymin(SE002) = se2_yver(0, 0)
        se2_zmax(SE002) = se2_zver(0, 0)
        se2_ymax(SE002) = se2_yver(0, 0)
        se2_pcls(SE002) = 0
        contcls = 0
        se2_Acls(SE002) = 0
        ''''........ricerca i limiti della sezione
        zbartot = 0
        yPMBartot = 0
        zPtot = 0
        yPtot = 0
        For puncon = 0 To se2_ncon - 1
            zbarcls = 0 : yPMBarcls = 0 : zP = 0 : yP = 0
            se2_zmin(puncon) = se2_zver(puncon, 0)
            se2_ymin(puncon) = se2_yver(puncon, 0)
            se2_zmax(puncon) = se2_zver(puncon, 0)
            se2_ymax(puncon) = se2_yver(puncon, 0)
            se2_Acls(puncon) = 0
            se2_pcls(puncon) = 0
            '.....rintraccia la geometria del contorno
            Call se3_crea_contorno_diservizio(puncon, contcls, lgmin)
            '.......individua il massimo e minimo di ogni contorno
            For k = 0 To se6_nver - 1
                ' Each chord runs from vertex k to k + 1, and the wrap-around slot closes the
                ' contour, so the bounds only need the chord ends.
                zValore = se6_zver(k) : yValore = se6_yver(k)
                zambdac = se6_zver(k + 1) : yambdac = se6_yver(k + 1)
                se2_zmin(puncon) = Min(se2_zmin(puncon), zambdac)
                se2_zmax(puncon) = Max(se2_zmax(puncon), zambdac)
                se2_ymin(puncon) = Min(se2_ymin(puncon), yambdac)
                se2_ymax(puncon) = Max(se2_ymax(puncon), yambdac)
                se2_pcls(puncon) = se2_pcls(puncon) + ((yValore - yambdac) * (yValore - yambdac) + _
                                                       (zambdac - zValore) * (zambdac - zValore)) ^ 0.5
                ' Chords parallel to y add nothing to integrals over z, and skipping them avoids
                ' an infinite slope.
                If Abs(zambdac - zValore) < NULLOLOC_generico Then
                Else
                    ' The chord is written as the line y = zPM·z + yPM.
                    zPM = (yambdac - yValore) / (zambdac - zValore)
                    yPM = yValore - zValore * zPM
                    se2_Acls(puncon) = se2_Acls(puncon) + (yValore + yambdac) * (zambdac - zValore) / 2
                    ' Integral of y²/2 over the chord's z span, which is the contribution to the
                    ' first moment about the z axis; divided by the area it gives se2_ybar.
                    zbarcls = zbarcls + (zPM ^ 2 / 3 * (zambdac ^ 3 - zValore ^ 3) + yPM ^ 2 * _
                                (zambdac - zValore) + zPM * yPM * (zambdac ^ 2 - zValore ^ 2)) / 2
                    ' Integral of z·y, the first moment about the y axis, which gives se2_zbar.
                    zP = zP + (zPM / 3 * (zambdac ^ 3 - zValore ^ 3) + yPM / 2 * _
                                (zambdac ^ 2 - zValore ^ 2))
                    ycostcls = zPM ^ 3 / 4 * (zambdac ^ 4 - zValore ^ 4)
                    ' Integral of y³/3, the second moment about the z axis.
                    yPMBarcls = yPMBarcls + (ycostcls + zPM ^ 2 * yPM * (zambdac ^ 3 - zValore ^ 3) + _
                         3 * zPM * yPM ^ 2 / 2 * (zambdac ^ 2 - zValore ^ 2) + yPM ^ 3 * (zambdac - zValore)) / 3
                    ' Integral of z²·y, the second moment about the y axis.
                    yP = yP + (zPM / 4 * (zambdac ^ 4 - zValore ^ 4) + yPM / 3 * (zambdac ^ 3 - zValore ^ 3))
                End If
            Next k
            se2_zmin(SE002) = Min(se2_zmin(SE002), se2_zmin(puncon))
            se2_ymin(SE002) = Min(se2_ymin(SE002), se2_ymin(puncon))
            se2_zmax(SE002) = Max(se2_zmax(SE002), se2_zmax(puncon))
            se2_ymax(SE002) = Max(se2_ymax(SE002), se2_ymax(puncon))
            se2_pcls(SE002) = se2_pcls(SE002) + se2_pcls(puncon)

            ' Zero area: the centroid is set to 0 and the moments are kept about the axes, without
            ' correction.
            If Abs(se2_Acls(puncon)) < NULLOLOC_generico Then
                If lgmin = 0 Then MsgBox("Contorno" & Str(puncon) & " - Area nulla.", MsgBoxStyle.Exclamation, TITOLOLOC)
                se2_ybar(puncon) = 0 : se2_jzgcls(puncon) = yPMBarcls : se2_zbar(puncon) = 0 : se2_jygcls(puncon) = yP
            Else
                ' Parallel-axis shift to the centroid. For the rectangle 0 ≤ z ≤ 2, 0 ≤ y ≤ 3
                ' walked clockwise, the area is 6 and the first moments 9 and 6 give ybar 1.5 and
                ' zbar 1; then 18 − 6·2.25 = 4.5 and 8 − 6·1 = 2.
                se2_ybar(puncon) = zbarcls / se2_Acls(puncon) : se2_jzgcls(puncon) = yPMBarcls - se2_Acls(puncon) * se2_ybar(puncon) * se2_ybar(puncon)
                se2_zbar(puncon) = zP / se2_Acls(puncon) : se2_jygcls(puncon) = yP - se2_Acls(puncon) * se2_zbar(puncon) * se2_zbar(puncon)
            End If
            se2_Acls(SE002) = se2_Acls(SE002) + se2_Acls(puncon)
            zbartot = zbartot + zbarcls
            yPMBartot = yPMBartot + yPMBarcls
            zPtot = zPtot + zP
            yPtot = yPtot + yP
            ' Parent links are reset here, before the containment pass fills them.
            se2_padre(puncon) = -1
        Next puncon

        'definizione dei contorni contenuti in altri contorni
        For puncon = 0 To se2_ncon - 1
            Call se3_crea_contorno_diservizio(puncon, 0, 0)
            nverm = se6_nver
            ' The service contour is copied from index 1, including its first wrap-around slot,
            ' into the layout RegionMember_ reads. A copy is needed because building the other
            ' contour overwrites se6.
            For k = 0 To nverm
                zPMV(k + 1) = se6_zver(k)
                yPMV(k + 1) = se6_yver(k)
            Next
            For contCon1 = 0 To se2_ncon - 1

                If Not puncon = contCon1 Then
                    Call se3_crea_contorno_diservizio(contCon1, 0, 0)
                    idcoin = 0
                    For k = 0 To se6_nver - 1
                        ' contCon1 counts as inside puncon only if all of its service vertices and
                        ' all of its chord midpoints lie in puncon's region; the midpoints catch
                        ' chords that leave and re-enter.
                        If RegionMember_(se6_zver(k), se6_yver(k), nverm, zPMV, yPMV, _
                                          NULLOLOC_geometria) = 0 Then
                            idcoin = 1
                            Exit For
                        Else
                            Call punto_medio_piano(se6_zver(k), se6_yver(k), se6_zver(k + 1), _
                                                   se6_yver(k + 1), zmedio, ymedio)
                            If RegionMember_(zmedio, ymedio, nverm, zPMV, yPMV, NULLOLOC_geometria) = 0 Then
                                idcoin = 1
                                Exit For
                            End If
                        End If

                    Next

                    If idcoin = 0 Then
                        ' The parent is chosen by comparing signed areas. puncon becomes the first
                        ' parent when its area exceeds the child's, and a later contour replaces
                        ' the current parent when its area is smaller than the parent's.
                        If se2_padre(contCon1) = -1 And _
                            se2_Acls(puncon) > se2_Acls(contCon1) Then
                            se2_padre(contCon1) = puncon
                        ElseIf se2_padre(contCon1) <> -1 AndAlso _
                            se2_Acls(puncon) < se2_Acls(se2_padre(contCon1)) Then
                            se2_padre(contCon1) = puncon
                        End If
                    End If

                End If
            Next
        Next
        ' Section totals follow the same rules from the summed integrals; holes subtract because
        ' their area is negative.
        If Abs(se2_Acls(SE002)) < NULLOLOC_generico Then
            se2_ybar(SE002) = 0 : se2_jzgcls(SE002) = yPMBartot : se2_zbar(SE002) = 0 : se2_jygcls(SE002) = yPtot
        Else
            se2_ybar(SE002) = zbartot / se2_Acls(SE002) : se2_jzgcls(SE002) = yPMBartot - _
                se2_Acls(SE002) * se2_ybar(SE002) * se2_ybar(SE002) : se2_zbar(SE002) = zPtot / se2_Acls(SE002)
            se2_jygcls(SE002) = yPtot - se2_Acls(SE002) * se2_zbar(SE002) * se2_zbar(SE002)
        End If

    End Sub
    ''' <summary>
    ''' Copies contour puncon into the se6 service arrays, replacing each arc edge with points along
    ''' it from scio.datiArco and keeping each straight edge as its start vertex, then writes the
    ''' wrap-around slots. An arc whose radius is less than half its chord is impossible: its radius
    ''' is set to 0 in se2_rver for good and compatibilitaraggio is set to 1. A nonzero noerrori
    ''' silences the message.
    ''' </summary>
    Private Sub se3_crea_contorno_diservizio(puncon As Integer, Optional ByRef compatibilitaraggio As Integer = 0, Optional noerrori As Integer = 0)
        'trasferisce nella matrice di servizio se6 il contorno se2 con gli archi suddivisi in segmenti
        Dim puntoarco As Integer, cont1 As Integer
        Dim xc As Double, yc As Double, tetax As Double, dteta As Double, xt As Double, npti As Integer
        Dim zcentro As Double, ycentro As Double, tetaA As Double, tetaB As Double
        se6_nver = 0
        For cont1 = 0 To se2_nver(puncon) - 1
            ''controllo che il raggio dell'arco sia compatibile con la corda
            If Abs(se2_rver(puncon, cont1)) > NULLOLOC_generico And Abs(se2_rver(puncon, cont1)) < _
                     lunghezza_segmento_piano_(se2_zver(puncon, cont1), se2_yver(puncon, cont1), _
                                    se2_zver(puncon, cont1 + 1), se2_yver(puncon, cont1 + 1)) / 2 - NULLOLOC_generico Then
                If noerrori = 0 Then MsgBox("Raggio arco non compatibile " & "- il valore viene azzerato " & _
                                       "(contorno " & Str(puncon + 1) & " - vertice " & Str(cont1 + 1) & ").", _
                                           MsgBoxStyle.Exclamation, TITOLOLOC)
                ' Example: a chord of 10 with a radius of 4 is below the limit of 5, so the edge
                ' becomes straight.
                se2_rver(puncon, cont1) = 0
                compatibilitaraggio = 1
            End If
            Call scio.datiArco(se2_zver(puncon, cont1), se2_yver(puncon, cont1), _
                            se2_zver(puncon, cont1 + 1), _
                            se2_yver(puncon, cont1 + 1), se2_rver(puncon, cont1), zcentro, ycentro, tetaA, tetaB, _
                            1, tetax, dteta, npti, DISTANZAMAXARCHI, SUDDMAXARCHI, SUDDMINARCHI)
            ' npti = 0 from scio.datiArco is treated as a straight edge: only its start vertex is
            ' stored, and the end vertex comes from the next edge.
            If npti = 0 Then
                se6_nver = se6_nver + 1
                se6_zver(se6_nver - 1) = se2_zver(puncon, cont1)
                se6_yver(se6_nver - 1) = se2_yver(puncon, cont1)
            Else
                '.....suddivide l'arco
                xc = zcentro + Abs(se2_rver(puncon, cont1)) * Cos(tetax)
                yc = ycentro + Abs(se2_rver(puncon, cont1)) * Sin(tetax)
                ' Points are placed around the centre at distance |radius|, at angles tetax, tetax
                ' + dteta and so on; with npti = 3 they sit at tetax, tetax + dteta and tetax +
                ' 2·dteta, and the arc's end is left to the next edge.
                For puntoarco = 0 To npti - 1
                    se6_nver = se6_nver + 1
                    se6_zver(se6_nver - 1) = xc
                    se6_yver(se6_nver - 1) = yc
                    xt = tetax + dteta * (puntoarco + 1)
                    xc = zcentro + Abs(se2_rver(puncon, cont1)) * Cos(xt)
                    yc = ycentro + Abs(se2_rver(puncon, cont1)) * Sin(xt)
                Next
            End If
        Next cont1
        ' The wrap-around slots let callers read the chord from k to k + 1 for the last k.
        Call se3_SezServizio_AssegnaPuntiSterni()
    End Sub
    ''' <summary>
    ''' Reverses the traversal direction of contour puncon in the se2 arrays. The wrap-around slots
    ''' are not touched here; MS5_inserisci_sezione rewrites them after this call.
    ''' </summary>
    Private Sub se3_con_inverti_vert(puncon As Integer)
        Dim contver As Integer 'contatore dei vertici
        Dim xap As Double, yap As Double, zap As Double
        ' CInt(nver / 2) rounds halves to even: 5 vertices give 2 swaps (0↔4 and 1↔3), while 7
        ' give 4, the last of which swaps vertex 3 with itself.
        For contver = 0 To CInt(se2_nver(puncon) / 2) - 1
            zap = se2_zver(puncon, contver)
            yap = se2_yver(puncon, contver)
            se2_zver(puncon, contver) = se2_zver(puncon, se2_nver(puncon) - contver - 1)
            se2_yver(puncon, contver) = se2_yver(puncon, se2_nver(puncon) - contver - 1)
            se2_zver(puncon, se2_nver(puncon) - contver - 1) = zap
            se2_yver(puncon, se2_nver(puncon) - contver - 1) = yap
        Next contver
        ' Each radius belongs to an edge: every edge changes direction, and the edges 0..nver-2
        ' are reversed in order while the closing edge nver-1 keeps its place.
        For contver = 0 To se2_nver(puncon) - 1
            se2_rver(puncon, contver) = -se2_rver(puncon, contver)
        Next contver
        ' Example with four vertices: the radii (r0, r1, r2, r3) become (−r2, −r1, −r0, −r3).
        For contver = 0 To (se2_nver(puncon) - 1) \ 2 - 1
            xap = se2_rver(puncon, contver)
            se2_rver(puncon, contver) = se2_rver(puncon, se2_nver(puncon) - contver - 2)
            se2_rver(puncon, se2_nver(puncon) - contver - 2) = xap
        Next contver
    End Sub
    ''' <summary>
    ''' Reads the service contour, so se3_crea_contorno_diservizio must have run for the same
    ''' contour. The sum equals minus the signed area, so a negative sum means counterclockwise with
    ''' z across and y up. For the square (0,0), (1,0), (1,1), (0,1), only the chord from (1,1) to
    ''' (0,1) contributes, −1, so the result is 1.
    ''' </summary>
    Private Function se3_con_senso_antiorario_(puncon As Integer) As Integer
        '.....restituisce 1 se il contorno di servizio è percorso in senso antiorario
        Dim sommario As Double
        Dim contver As Integer 'contatore dei vertici
        sommario = 0
        For contver = 0 To se6_nver - 1
            sommario = sommario + (se6_yver(contver) + se6_yver(contver + 1)) * (se6_zver(contver + 1) - se6_zver(contver)) / 2
        Next contver
        If sommario < 0 Then
            se3_con_senso_antiorario_ = 1
        Else
            se3_con_senso_antiorario_ = 0
        End If

    End Function

    ''' <summary>
    ''' Slots se6_nver and se6_nver + 1 repeat points 0 and 1, so the service arrays need room for
    ''' two entries past the last point.
    ''' </summary>
    Private Sub se3_SezServizio_AssegnaPuntiSterni()
        se6_zver(se6_nver) = se6_zver(0) ''assegna i punti esterni di controllo ciclico
        se6_yver(se6_nver) = se6_yver(0)
        se6_zver(se6_nver + 1) = se6_zver(1)
        se6_yver(se6_nver + 1) = se6_yver(1)
    End Sub
    ''' <summary>
    ''' Slots nver and nver + 1 repeat vertices 0 and 1, radii included, so loops can read vertex p
    ''' + 1 or p + 2 without wrapping. They must be rewritten whenever vertices move.
    ''' </summary>
    Private Sub se3_SezioneAssegnaPuntiEsterni(puncon As Integer)
        se2_zver(puncon, se2_nver(puncon)) = se2_zver(puncon, 0) ''assegna punti esterni alla sezione SE2
        se2_yver(puncon, se2_nver(puncon)) = se2_yver(puncon, 0)
        se2_rver(puncon, se2_nver(puncon)) = se2_rver(puncon, 0)
        se2_zver(puncon, se2_nver(puncon) + 1) = se2_zver(puncon, 1)
        se2_yver(puncon, se2_nver(puncon) + 1) = se2_yver(puncon, 1)
        se2_rver(puncon, se2_nver(puncon) + 1) = se2_rver(puncon, 1)
    End Sub
    ''' <summary>
    ''' Returns k = 1, 2 or 3 when oggetto is the parent, grandparent or great-grandparent of erede;
    ''' −1, −2 or −3 when erede is that ancestor of oggetto; and 0 otherwise, including when oggetto
    ''' is −1. Deeper nesting is not followed. Example: se2_padre(3) = 1 and se2_padre(1) = 0 give 2
    ''' for (3, 0) and −2 for (0, 3).
    ''' </summary>
    Private Function se3_contornoerede_(erede As Integer, oggetto As Integer) As Integer
        Dim ritorno As Integer
        ritorno = 0
        If oggetto = -1 Then
        ElseIf se2_padre(erede) = oggetto Then
            ritorno = 1
        Else
            If se2_padre(erede) <> -1 Then
                If se2_padre(se2_padre(erede)) = oggetto Then
                    Return 2
                End If
                If se2_padre(se2_padre(erede)) <> -1 Then
                    If se2_padre(se2_padre(se2_padre(erede))) = oggetto Then
                        Return 3
                    End If
                End If
            End If
            If se2_padre(oggetto) = erede Then
                ritorno = -1
            ElseIf se2_padre(oggetto) <> -1 Then
                If se2_padre(se2_padre(oggetto)) = erede Then
                    ritorno = -2
                ElseIf se2_padre(se2_padre(oggetto)) <> -1 Then
                    If se2_padre(se2_padre(se2_padre(oggetto))) = erede Then
                        ritorno = -3
                    End If
                End If
            End If
        End If
        Return ritorno
    End Function
    ''' <summary>
    ''' Net solid area. With puncon = −1, it is the areas of the non-hole contours minus the
    ''' absolute area of each contour whose parent is not a hole. For one contour, it is that
    ''' contour's area minus its direct children's absolute areas, or 0 if the contour is a hole.
    ''' </summary>
    Private Function se3_area_sezio_strutturale_(Optional puncon As Integer = -1) As Double
        Dim l As Integer
        Dim areaCer As Double
        areaCer = 0
        If puncon = -1 Then
            For l = 0 To se2_ncon - 1
                If se2_buco(l) = 0 Then areaCer = areaCer + se2_Acls(l)
                If se2_padre(l) <> -1 Then
                    If se2_buco(se2_padre(l)) = 0 Then areaCer = areaCer - Abs(se2_Acls(l))
                End If
            Next l
        Else
            For l = 0 To se2_ncon - 1
                If puncon = l Then
                    If se2_buco(l) = 0 Then
                        areaCer = areaCer + se2_Acls(l)
                    Else
                        areaCer = 0.0
                        Exit For
                    End If
                ElseIf se2_padre(l) = puncon Then
                    areaCer = areaCer - Abs(se2_Acls(l))
                End If
            Next l

        End If

        Return areaCer
    End Function
    ''' <summary>
    ''' Projects (xp, yp) radially onto the arc from (x1, y1) to (x2, y2) with the given radius,
    ''' taking the point at distance |raggio| along the ray from the arc's centre. Returns 1
    ''' normally, and 0 when the radius is near zero or the point is the centre, where there is no
    ''' direction. Example: centre (0,0), radius 5 and point (6,8) give (3,4) with distPI = 5.
    ''' </summary>
    Private Function MS7_punto_proiettato_su_arco(x1 As Double, y1 As Double, x2 As Double, y2 As Double, _
                                                xp As Double, yp As Double, raggio As Double, _
                                                ByRef xi As Double, ByRef yi As Double, _
                                                Optional toll As Double = NULLOLOC_generico, _
                                                Optional ByRef Pinterno As Integer = 0, _
                                                Optional ByRef Iinterno As Integer = 0, _
                                                Optional ByRef Pestremo As Integer = 0, _
                                                Optional ByRef Iestremo As Integer = 0, _
                                                Optional ByRef distPI As Double = 0.0) As Integer
        '''Restituisce 1 se punto va proiettato 
        '''xp, yp: coordinate del punto
        '''xi; yi: coordinate dell'intersezione del punto ad arco
        '''Pinterno; Iinterno: indica che il punto ed il punto di intersezione cadono in un arco interno
        '''Pestremo; Iestremo: indica che il punto o punto di intersezione cadono in un estremo dell'arco
        '''(1=estremo 1; 2=estremo 2; 0=non cade su un estremo)
        '''distPI: è la distanza tra il punto e la sua proiezione sull'arco
        Dim x1arco As Double, y1arco As Double
        Dim errarco As Integer
        Dim vett(1) As Double, tetA As Double, tetB As Double

        ' inizializzazione
        errarco = 1

        '. memorizza l'errore se l'arco è nullo 
        If Abs(raggio) < toll Then
            errarco = 0 : GoTo esterno01
        End If
        'Controlla che il punto non sia già un vertice dell'arco
        If lunghezza_segmento_piano_(x1, y1, xp, yp) < toll Then
            ' A point on an arc end is its own projection; distPI is not updated in this case.
            Pinterno = 1 : Iinterno = 1
            Pestremo = 1 : Iestremo = 1
            xi = x1 : yi = y1
            GoTo fine_puntoprojart
        ElseIf lunghezza_segmento_piano_(x2, y2, xp, yp) < toll Then
            Pinterno = 1 : Iinterno = 1
            Pestremo = 2 : Iestremo = 2
            xi = x2 : yi = y2
            GoTo fine_puntoprojart
        Else
            Pestremo = 0
        End If

        ' Called with 0 where the service builder passes 1; only the centre (x1arco, y1arco) and
        ' the end angles tetA and tetB are used afterwards.
        Call scio.datiArco(x1, y1, x2, y2, raggio, x1arco, y1arco, tetA, tetB, 0, 0, 0, 0, DISTANZAMAXARCHI, SUDDMAXARCHI, SUDDMINARCHI)

        ' verifica se il punto proiettato coincide con il centro dell'arco
        If lunghezza_segmento_piano_(x1arco, y1arco, xp, yp) < toll Then GoTo esterno01
        'proietta il punto dal centro sull'arco
        Call v2.vettore_da_segmento(x1arco, y1arco, xp, yp, vett)
        ' The centre-to-point vector is scaled to length |raggio| and added to the centre.
        Call v2.fissa_lunghezza_vettore(vett, Abs(raggio), 0)
        Call v2.puntopiuvettore(x1arco, y1arco, xi, yi, vett)
        distPI = lunghezza_segmento_piano_(xi, yi, xp, yp)
        ' se il punto d'intersezione coincide con P1 ..........
        If lunghezza_segmento_piano_(x1, y1, xi, yi) < toll Then
            Pinterno = 1 : Iinterno = 1 : Iestremo = 1
            GoTo fine_puntoprojart
        End If
        ' se il punto d'intersezione coincide con P2 ..........
        If lunghezza_segmento_piano_(x2, y2, xi, yi) < toll Then
            Pinterno = 1 : Iinterno = 1 : Iestremo = 2
            GoTo fine_puntoprojart
        Else
            Iestremo = 0
        End If

        ' verifica se il punto d'intersezione è interno all'arco..........
        Dim angv As Double
        angv = v2.angolo_vettore_(vett)
        ' The projection counts as on the arc when its direction lies within the arc's span from
        ' tetA to tetB; the point itself counts as on the arc only when it also coincides with the
        ' projection.
        If v2.vettore_interno_da_angoli_(tetA, tetB, angv) = 1 Then
            Iinterno = 1
            'verifica se il punto coincide con la sua proiezione
            If distPI < toll Then
                Pinterno = 1
            Else
                Pinterno = 0
            End If
        Else
            Iinterno = 0
            Pinterno = 0
        End If
        GoTo fine_puntoprojart

' Shared exit for a near-zero radius or a point at the centre: every flag is cleared and 0 is
' returned.
esterno01:
        errarco = 0
        Pinterno = 0
        Iinterno = 0
        Pestremo = 0
        Iestremo = 0

fine_puntoprojart:
        Return errarco
    End Function
    ''' <summary>
    ''' Intersects segment p1–p2 with segment s1–s2. Returns 1 when the lines meet at a point on
    ''' both segments, 2 when they meet outside at least one of them, 3 when there is no single
    ''' intersection but an end of one segment lies on the other (overlap), and 0 otherwise. Opzioni
    ''' records the first coincident end pair in the order p1–s1, p1–s2, p2–s1, p2–s2 as 1 to 4, or
    ''' 0 if none.
    ''' </summary>
    Private Function MS7_inters_segmenti_(xp1 As Double, yp1 As Double, xp2 As Double, yp2 As Double, _
                                xs1 As Double, ys1 As Double, xs2 As Double, ys2 As Double, _
                                ByRef xi As Double, ByRef yi As Double, _
                                Optional ByRef Opzioni As String = "") As Integer
        '''ritorno =3      'le rette non si intersecano ed i segmenti sono sovrapposti
        '''ritorno =1      'i segmenti si intersecano in un punto
        '''ritorno =0      'le rette non si intersecano ed i segmenti non sono sovrapposti
        '''ritorno =2      'le rette si intersecano fuori da almeno uno dei segmenti
        '''xi,yi intersezione tra le rette alle quali giacciono i 2 segmenti
        '''Opzioni restituisce quali estremi sono coincidenti

        Dim nrointer As Integer ''intersezione fra le rette
        If lunghezza_segmento_piano_(xp1, yp1, xs1, ys1) < NULLOLOC_generico Then
            Opzioni = "|estremicoincidenti=1|"

        ElseIf lunghezza_segmento_piano_(xp1, yp1, xs2, ys2) < NULLOLOC_generico Then
            Opzioni = "|estremicoincidenti=2|"

        ElseIf lunghezza_segmento_piano_(xp2, yp2, xs1, ys1) < NULLOLOC_generico Then
            Opzioni = "|estremicoincidenti=3|"

        ElseIf lunghezza_segmento_piano_(xp2, yp2, xs2, ys2) < NULLOLOC_generico Then
            Opzioni = "|estremicoincidenti=4|"

        Else
            Opzioni = "|estremicoincidenti=0|"
        End If
        ' nrointer = 0 is read as no single intersection and is handled by the overlap tests.
        Call v2.intersezione_rette(xp1, yp1, xp2, yp2, xs1, ys1, xs2, ys2, xi, yi, nrointer)

        If nrointer = 0 Then
            If v2.punto_su_segmento_(xp1, yp1, xs1, ys1, xs2, ys2, NULLOLOC_geometria, -99) = 1 Then
                Return 3
            ElseIf v2.punto_su_segmento_(xp2, yp2, xs1, ys1, xs2, ys2, NULLOLOC_geometria, -99) = 1 Then
                Return 3
            ElseIf v2.punto_su_segmento_(xs1, ys1, xp1, yp1, xp2, yp2, NULLOLOC_geometria, -99) = 1 Then
                Return 3
            ElseIf v2.punto_su_segmento_(xs2, ys2, xp1, yp1, xp2, yp2, NULLOLOC_geometria, -99) = 1 Then
                Return 3
            Else
                Return 0
            End If
        Else
            ' xi and yi hold the line intersection in both the 1 and the 2 cases.
            If v2.punto_su_segmento_(xi, yi, xp1, yp1, xp2, yp2, _
                                     NULLOLOC_geometria, -99) = 1 Then
                If v2.punto_su_segmento_(xi, yi, xs1, ys1, xs2, ys2, NULLOLOC_geometria, -99) = 1 Then
                    Return 1
                End If
            End If
            Return 2
        End If
    End Function
    ''' <summary>
    ''' Returns 1 when (xp, yp) is an arc end or lies on the arc, meaning its angle from the centre
    ''' falls between tetA and tetB and its distance from the centre differs from |raggio| by less
    ''' than precisione.
    ''' </summary>
    Private Function MS7_puntosuarco_2PR_(x1 As Double, y1 As Double, x2 As Double, y2 As Double, raggio As Double, _
                    xp As Double, yp As Double, _
                    Optional precisione As Double = NULLOLOC_generico) As Integer

        '''Restituisce 1 se punto APPARTIENE ARCO
        '''xp, yp : coordinate del punto
        Dim x1arco As Double, y1arco As Double
        Dim vett(1) As Double, tetA As Double, tetB As Double, tetaP As Double

        '.....se coincide con un estremo ritorna 1
        If lunghezza_segmento_piano_(xp, yp, x1, y1) < precisione Then
            Return 1
        ElseIf lunghezza_segmento_piano_(xp, yp, x2, y2) < precisione Then
            Return 1
        End If

        '.....individua la geometria dell'arco
        Call scio.datiArco(x1, y1, x2, y2, raggio, x1arco, y1arco, tetA, tetB, 0, 0, 0, 0, DISTANZAMAXARCHI, SUDDMAXARCHI, SUDDMINARCHI)

        '.......controlla se l'angolo del vettore fra il centro dell'arco ed il punto è interno all'arco
        Call v2.vettore_da_segmento(x1arco, y1arco, xp, yp, vett)
        tetaP = v2.angolo_vettore_(vett)
        ' Unwraps the angles so the span runs upward from tetA. With tetA = 3π/2 and tetB = π/2,
        ' tetB becomes 5π/2; a point at angle 0 becomes 2π and lies inside.
        If tetB <= tetA Then tetB = tetB + 2 * PI
        If tetaP < tetA Then tetaP = tetaP + 2 * PI
        If tetaP >= tetA And tetaP <= tetB Then
            If Abs(Abs(raggio) - Abs(lunghezza_segmento_piano_(x1arco, y1arco, xp, yp))) < precisione Then Return 1
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Returns 1 when segment s1–s2 crosses the contour edge l1–l2, and gives the crossing in (xi,
    ''' yi). Straight edges use v2.intersezione_segmenti_. For arcs, the segment is intersected with
    ''' the full circle, keeping only points within the segment, and the crossing's direction from
    ''' the centre is then checked against the arc's span.
    ''' </summary>
    Private Function MS7_inters_lato_(xs1 As Double, _
                                       ys1 As Double, _
                                       xs2 As Double, _
                                       ys2 As Double, _
                                       zl1 As Double, _
                                       yl1 As Double, _
                                       zl2 As Double, _
                                       yl2 As Double, _
                                       raggio As Double, _
                                       ByRef xi As Double, _
                                       ByRef yi As Double) As Integer
        'restituisce 1 se il segmento interseca il lato (rettilineo o ad arco)
        Dim tetaA As Double, tetaB As Double
        Dim ritorno As Integer, npti As Integer
        Dim angolov As Double, vett(1) As Double
        Dim xc As Double, yc As Double
        If Abs(raggio) < NULLOLOC_generico Then
            Return v2.intersezione_segmenti_(xs1, ys1, xs2, ys2, zl1, yl1, zl2, yl2, xi, yi, 0, 0, NULLOLOC_geometria)
        Else
            ' The circle's radius is taken as the distance from the edge start to the centre
            ' returned here.
            Call scio.datiArco(zl1, yl1, zl2, yl2, raggio, xc, yc, tetaA, tetaB, 0, 0, 0, 0, DISTANZAMAXARCHI, SUDDMAXARCHI, SUDDMINARCHI)
            ' intInterne = 1 keeps only crossings within the segment, and solDoppie = 0 ignores
            ' tangent contacts. Only the first kept crossing is checked against the arc's span.
            Call MS7_inters_cerchio_retta(zl1, yl1, xc, yc, xs1, ys1, xs2, ys2, xi, yi, 0, 0, npti, ritorno, 1, 0)
            If ritorno = 1 And npti > 0 Then
                ''se taglia il cerchio calcola il vettore
                Call v2.vettore_da_segmento(xc, yc, xi, yi, vett)
                angolov = v2.angolo_vettore_(vett)
                If v2.vettore_interno_da_angoli_(tetaA, tetaB, angolov) = 1 Then
                    ''controlla se cade all'interno dell'arco
                    Return 1 ''taglia l'arco
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End If

    End Function
    ''' <summary>
    ''' Intersects the line through (x1s, y1s)–(x2s, y2s) with the circle centred at (xcc, ycc) that
    ''' passes through (x1c, y1c). The line is written as m·x + rq·y + deltas = 0 and substituted
    ''' into the circle equation, giving a quadratic in x or in y. ni returns the number of points,
    ''' 0 to 2, and ritorno is 0 when the line is degenerate or the quadratic cannot be solved.
    ''' </summary>
    Private Sub MS7_inters_cerchio_retta(x1c As Double, y1c As Double, xcc As Double, ycc As Double, _
                                    x1s As Double, y1s As Double, x2s As Double, y2s As Double, _
                                    ByRef x1i As Double, ByRef y1i As Double, _
                                    ByRef x2i As Double, ByRef y2i As Double, _
                                    ByRef ni As Integer, ByRef ritorno As Integer, _
                                    Optional intInterne As Integer = 0, _
                                    Optional ByRef solDoppie As Integer = 1)
        ' ni numero intersezioni trovate
        'intInterne se =1 considera solo le intersezioni interne al segmento
        Dim a As Double, b As Double, c As Double, delta As Double, deltas As Double
        Dim m As Double, rq As Double, rc As Double
        'solDoppie se =1 restituisce anche la soluzione tangente
        'definizione della retta
        m = y2s - y1s : rq = -(x2s - x1s) : deltas = -x1s * (y2s - y1s) + y1s * (x2s - x1s)
        'ricerca delle intersezioni con la retta prolungata ............
        If Abs(rq) > Abs(m) And Abs(rq) > NULLOLOC_generico Then
            ' Solve for x when the line is closer to horizontal (|rq| > |m|), so that dividing by
            ' rq stays well conditioned; otherwise the branch below solves for y.
            rc = lunghezza_segmento_piano_(x1c, y1c, xcc, ycc)
            a = m ^ 2 / rq ^ 2 + 1
            b = -2 * xcc - 2 * (-deltas / rq - ycc) * m / rq
            c = xcc ^ 2 - rc ^ 2 + (-deltas / rq - ycc) ^ 2
            ' Example: centre (0,0), radius 5 and segment (−10,3)–(10,3) give m = 0, rq = −20 and
            ' deltas = 60, so a = 1, b = 0, c = −16 and delta = 64, and the points are (4, 3) and
            ' (−4, 3).
            delta = b ^ 2 - 4 * a * c
            If delta < 0 Then
                ni = 0 : ritorno = 1
            ElseIf delta = 0 Then
                ' An exactly zero discriminant is a tangent, and it counts only when solDoppie =
                ' 1.
                If solDoppie = 1 Then
                    ni = 1
                    If Abs(a) > NULLOLOC_generico Then
                        x1i = (-b + Sqrt(delta)) / (2 * a)
                        y1i = -m / rq * x1i - deltas / rq : ritorno = 1
                    Else
                        ritorno = 0
                    End If
                Else
                    ni = 0
                End If
            ElseIf delta > 0 Then
                ni = 2
                If Abs(a) > NULLOLOC_generico Then
                    x1i = (-b + Sqrt(delta)) / (2 * a) : y1i = -m / rq * x1i - deltas / rq : x2i = (-b - Sqrt(delta)) / (2 * a)
                    y2i = -m / rq * x2i - deltas / rq : ritorno = 1
                Else
                    ritorno = 0
                End If
            End If

            'controlla se i punti d'intersezione sono interni ai segmenti
            If intInterne = 1 Then
                ' Filtering tests only x, which is enough here because x changes along such a
                ' segment, and each test accepts either order of the ends. A rejected second point
                ' lowers ni; a rejected first point is replaced by the second.
                If ni = 2 Then
                    If (x2i < x1s - NULLOLOC_generico Or x2i > x2s + NULLOLOC_generico) And _
                        (x2i > x1s + NULLOLOC_generico Or x2i < x2s - NULLOLOC_generico) Then ni = 1

                End If
                If ni > 0 Then
                    If (x1i < x1s - NULLOLOC_generico Or x1i > x2s + NULLOLOC_generico) And _
                        (x1i > x1s + NULLOLOC_generico Or x1i < x2s - NULLOLOC_generico) Then
                        ni = ni - 1 : x1i = x2i : y1i = y2i
                    End If
                End If
            End If

        ElseIf Abs(m) > NULLOLOC_generico Then
            ' Mirror of the branch above, with the roles of x and y swapped.
            rc = lunghezza_segmento_piano_(x1c, y1c, xcc, ycc)
            a = rq ^ 2 / m ^ 2 + 1
            b = -2 * ycc - 2 * (-deltas / m - xcc) * rq / m
            c = ycc ^ 2 - rc ^ 2 + (-deltas / m - xcc) ^ 2
            delta = b ^ 2 - 4 * a * c
            If delta < 0 Then
                ni = 0 : ritorno = 1
            ElseIf delta = 0 Then
                If solDoppie = 1 Then
                    ni = 1
                    If Abs(a) > NULLOLOC_generico Then
                        y1i = (-b + Sqrt(delta)) / (2 * a) : x1i = -rq / m * y1i - deltas / m : ritorno = 1
                    Else
                        ritorno = 0
                    End If
                Else
                    ni = 0
                End If
            ElseIf delta > 0 Then
                ni = 2
                If Abs(a) > NULLOLOC_generico Then
                    y1i = (-b + Sqrt(delta)) / (2 * a) : x1i = -rq / m * y1i - deltas / m : y2i = (-b - Sqrt(delta)) / (2 * a)
                    x2i = -rq / m * y2i - deltas / m : ritorno = 1
                Else
                    ritorno = 0
                End If
            End If

            'controlla se i punti d'intersezione sono interni ai segmenti
            If intInterne = 1 Then
                If ni = 2 Then
                    If (y2i < y1s - NULLOLOC_generico Or y2i > y2s + NULLOLOC_generico) And _
                        (y2i > y1s + NULLOLOC_generico Or y2i < y2s - NULLOLOC_generico) Then ni = 1

                End If
                If ni > 0 Then
                    If (y1i < y1s - NULLOLOC_generico Or y1i > y2s + NULLOLOC_generico) And _
                        (y1i > y1s + NULLOLOC_generico Or y1i < y2s - NULLOLOC_generico) Then
                        ni = ni - 1 : x1i = x2i : y1i = y2i
                    End If
                End If
            End If
        Else
            ' Both coefficients are near zero: the segment has no length, so no line is defined.
            ritorno = 0
        End If


    End Sub
End Class

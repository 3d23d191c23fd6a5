' Turns the extrusion records in the Vis3d_db_31 tables into one 3D mesh of triangles and lines,
' held in the public Vis3d_mh_31 arrays. vis3d_mh_50_mesha is the entry point. For each extrusion
' it builds a local frame for a straight bar or a circular arc and splits arcs into segments, with
' one frame per station. It then expands the start and end cross-sections into local section
' slots, triangulates each section in 2D by its type, and places the two end caps and the lateral
' quads of every segment in 3D. Every 3D point goes through Vis3d_mh_51_mesh_puncoor_3d_, which
' merges coincident points, so triangles and lines store indices into one coordinate list. The
' section slots, the local 2D mesh and the station frames are module state that each extrusion
' overwrites, so the steps must run in the order mesha calls them.
Imports Visualizzatore3D.v3d
Imports Visualizzatore3D.v2d
Imports Visualizzatore3D.VarBan
Imports Visualizzatore3D.SezBan

Module Vis3d_meshatore_cond
    ''' <summary>
    ''' Used only by the general-section path, to reject an edge shorter than this as zero length;
    ''' point matching uses the larger geometric tolerance below.
    ''' </summary>
    Private Const NULLOLOC_generico As Double = 0.000001 '≤ Abs(x1 - x2) -> uguali
    ''' <summary>
    ''' Tolerance for coincident 3D points in the coordinate merge, for matching raw to expanded
    ''' section vertices, for the degenerate-quad and vertical-edge tests, and for skipping
    ''' negligible end-cut shifts and orientation angles.
    ''' </summary>
    Private Const NULLOLOC_geometria As Double = 0.0001
    ''' <summary>
    ''' Capacity of the shared coordinate list. It also sizes the triangle and line arrays and the
    ''' local 2D mesh, while the triangle and line counts are checked against the two limits below,
    ''' which have the same value.
    ''' </summary>
    Private Const VIS3D_MH_30_MAXCOORDINATE As Integer = 50000
    Private Const VIS3D_MH_30_MAXELEMENTI As Integer = 50000
    Private Const VIS3D_MH_30_MAXLINEE As Integer = 50000

    '' Sezione locale
    Private Const VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI As Integer = 10
    ''' <summary>
    ''' The local section arrays use these as VB upper bounds, so each slot holds indices 0..10 for
    ''' contours and 0..200 for vertices.
    ''' </summary>
    Private Const VIS3D_MH_30_SEZIOLOCALEMAXVERTICI As Integer = 200
    Private Const VIS3D_MH_30_SEZIOLOCALEMAXELEMENTI As Integer = 50000

    '' Sezione tipo
    Private Const VIS3D_MH_30_NUMEROVERTICI_PROFILI_IPE As Integer = 16
    ''' <summary>
    ''' Raw vertex counts that a section record must have before the IPE, L and C triangulations
    ''' run, because those routines address raw corners by fixed index.
    ''' </summary>
    Private Const VIS3D_MH_30_NUMEROVERTICI_PROFILI_LU As Integer = 9
    Private Const VIS3D_MH_30_NUMEROVERTICI_PROFILI_C As Integer = 12

    '' Estruso
    Private Const VIS3D_MH_30_ESTRUSO_MAXCONCI As Integer = 100

    ''' <summary>
    ''' One cross-section held as up to eleven closed contours of (Z, Y) vertices, with a per-vertex
    ''' radius and an integer setting per vertex.
    ''' </summary>
    Private Class Vis3d_mh_20_sezioni_locali
        Public descr As String
        Public tipo As String
        Public nroCon As Integer
        ''' <summary>
        ''' Vertex count of each contour; only the first nroCon entries are meaningful.
        ''' </summary>
        Public nroVer(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI) As Integer
        Public Zver(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, VIS3D_MH_30_SEZIOLOCALEMAXVERTICI) As Double
        Public Yver(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, VIS3D_MH_30_SEZIOLOCALEMAXVERTICI) As Double
        ''' <summary>
        ''' Per-vertex radius, exported with the raw section and filled again by the expansion step;
        ''' the tube branch reads Rver(0,0) of a record as its size.
        ''' </summary>
        Public Rver(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, VIS3D_MH_30_SEZIOLOCALEMAXVERTICI) As Double
        ''' <summary>
        ''' Per-vertex integer set on slot 2 before expansion and passed to
        ''' SezBan_cond.creaSezioneEsplosa.
        ''' </summary>
        Public Nset(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, VIS3D_MH_30_SEZIOLOCALEMAXVERTICI) As Integer
        ''' <summary>
        ''' Signed area of each contour, recomputed by Vis3d_mh_51_sezloc_baricentro each time a
        ''' section is triangulated.
        ''' </summary>
        Public Acon(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI) As Double
    End Class
    ''' <summary>
    ''' Flat 2D triangulation of the section being capped: nroele triangles, each with three (Z, Y)
    ''' corners in columns 0..2.
    ''' </summary>
    Private Class Vis3d_mh_20_mesh_locali
        Public nroele As Integer = 0
        Public Zcoor(VIS3D_MH_30_MAXCOORDINATE, 2) As Double
        Public Ycoor(VIS3D_MH_30_MAXCOORDINATE, 2) As Double
    End Class
    ''' <summary>
    ''' Frame of the current extrusion: three unit axes plus the arc centre and swept angle in
    ''' radians, both zero for a straight extrusion.
    ''' </summary>
    Private Class Vis3d_mh_20_estruso_versori3d
        Public versX(2) As Double, versY(2) As Double, versZ(2) As Double
        Public Pcentro(2) As Double, teta As Double
    End Class
    ''' <summary>
    ''' Output mesh shared with the rest of the program: a deduplicated coordinate list and triangle
    ''' and line lists that index into it. The Y values are negated at the end of each run.
    ''' </summary>
    Public Vis3d_mh_31_nrocor As Integer = 0
    Public Vis3d_mh_31_Xcoord(VIS3D_MH_30_MAXCOORDINATE) As Double
    Public Vis3d_mh_31_Ycoord(VIS3D_MH_30_MAXCOORDINATE) As Double
    Public Vis3d_mh_31_Zcoord(VIS3D_MH_30_MAXCOORDINATE) As Double
    Public Vis3d_mh_31_tri_numero As Integer = 0
    ''' <summary>
    ''' Three indices into the X/Y/Zcoord lists per triangle; the winding is set by the insert
    ''' routines.
    ''' </summary>
    Public Vis3d_mh_31_tri_puncor(VIS3D_MH_30_MAXCOORDINATE, 2) As Integer
    ''' <summary>
    ''' One vector per triangle (three components): the cap direction for cap triangles, or the unit
    ''' face normal for lateral ones.
    ''' </summary>
    Public Vis3d_mh_31_tri_vetluce(VIS3D_MH_30_MAXCOORDINATE, 2) As Double
    Public Vis3d_mh_31_tri_colore(VIS3D_MH_30_MAXCOORDINATE) As Integer
    Public Vis3d_mh_31_tri_info(VIS3D_MH_30_MAXCOORDINATE) As String
    Public Vis3d_mh_31_lin_numero As Integer = 0
    ''' <summary>
    ''' Start and end coordinate index of each line.
    ''' </summary>
    Public Vis3d_mh_31_lin_puncor(VIS3D_MH_30_MAXCOORDINATE, 1) As Integer
    Public Vis3d_mh_31_lin_colore(VIS3D_MH_30_MAXCOORDINATE) As Integer
    Public Vis3d_mh_31_lin_info(VIS3D_MH_30_MAXCOORDINATE) As String


#Region "MESHATURA COMPLETA"
    ''' <summary>
    ''' When 1, every cap triangle also adds its three edges as black lines.
    ''' </summary>
    Public Vis3d_mh_32_lineinternesezione As Integer = 0
    ''' <summary>
    ''' Slots 0 and 1 hold the expanded start and end sections, slot 2 is scratch for the raw
    ''' export, and slots 3 and 4 hold the section at the start and end of the current segment. The
    ''' upper bound 5 gives six entries.
    ''' </summary>
    Private Vis3s_mh_32_seloc(5) As Vis3d_mh_20_sezioni_locali
    ''' <summary>
    ''' Overwritten by every Vis3d_mh_51_meshasezione call, so it holds only the last section
    ''' triangulated.
    ''' </summary>
    Private Vis3s_mh_32_mhloc As New Vis3d_mh_20_mesh_locali
    ''' <summary>
    ''' Filled by Vis3d_mh_51_sistema_locale_estruso_base for the current extrusion; the station
    ''' frames, the radius and the 3D end points all read it afterwards.
    ''' </summary>
    Private Vis3s_mh_32_versoriEstruso As New Vis3d_mh_20_estruso_versori3d
    ''' <summary>
    ''' Number of segments N of the current extrusion; the stations are numbered 0..N.
    ''' </summary>
    Private Vis3s_mh_32_conci_numero As Integer
    ''' <summary>
    ''' Per-station origin (row = station, columns x, y, z); the three arrays below hold that
    ''' station's axes.
    ''' </summary>
    Private Vis3s_mh_32_conci_coord(VIS3D_MH_30_ESTRUSO_MAXCONCI, 2) As Double
    Private Vis3s_mh_32_conci_versX(VIS3D_MH_30_ESTRUSO_MAXCONCI, 2) As Double
    Private Vis3s_mh_32_conci_versY(VIS3D_MH_30_ESTRUSO_MAXCONCI, 2) As Double
    Private Vis3s_mh_32_conci_versZ(VIS3D_MH_30_ESTRUSO_MAXCONCI, 2) As Double

    ''' <summary>
    ''' Rebuilds the whole output mesh from the database. A zero Ere from a section step skips only
    ''' that extrusion, while a zero ritorno from an insert step (a full array) ends the run with
    ''' ritorno = 0.
    ''' </summary>
    Public Sub vis3d_mh_50_mesha(ByRef ritorno As Integer)
        Dim Ere As Integer

        ' Stays 1 unless a cap or lateral insert hits a capacity limit.
        ritorno = 1

        ' Resetting the counts empties the mesh without clearing the arrays; any entry past a
        ' count is stale.
        Vis3d_mh_31_nrocor = 0
        Vis3d_mh_31_tri_numero = 0
        Vis3d_mh_31_lin_numero = 0

        ' Fresh slot objects for each run, so nothing survives from a previous meshing; within a
        ' run the slots are reused across extrusions.
        For ISE As Integer = 0 To UBound(Vis3s_mh_32_seloc) Step 1
            Vis3s_mh_32_seloc(ISE) = New Vis3d_mh_20_sezioni_locali
        Next
        For IES As Integer = 0 To Vis3d_db_31_estrusi_numero - 1
            ' The base frame must come first: the radius and the station frames below both read
            ' the centre, angle and axes it stores.
            Vis3d_mh_51_sistema_locale_estruso_base(IES, Ere)
            If Ere = 0 Then Continue For
            ' A straight extrusion gets a single segment, so stations 0 and 1 are its two ends.
            If Vis3d_db_31_estrusi_tipo(IES) = 0 Then
                Vis3s_mh_32_conci_numero = 1
            Else
                ' Angle that one segment may span so that its arc length is
                ' Vis3d_db_34_curvi_maxdimen; the radius call needs the centre set just above.
                Dim angolo_tra_il_conci_teorico As Double = Vis3d_db_34_curvi_maxdimen / Vis3d_mh_51_raggio_estruso_(IES)
                ' For example, teta = 1.5708 with maxdimen 0.5 and radius 2 gives 0.25 rad per
                ' segment, 1.5708 / 0.25 + 1 = 7.28, and CInt gives 7, which is then clamped
                ' between the minimum and maximum segment counts.
                Vis3s_mh_32_conci_numero = CInt(Vis3s_mh_32_versoriEstruso.teta / angolo_tra_il_conci_teorico + 1)
                Vis3s_mh_32_conci_numero = Math.Max(Vis3s_mh_32_conci_numero, Vis3d_db_34_curvi_minconci)
                Vis3s_mh_32_conci_numero = Math.Min(Vis3s_mh_32_conci_numero, Vis3d_db_34_curvi_maxconci)
            End If
            ' The bound is inclusive: N segments need N + 1 station frames.
            For IC As Integer = 0 To Vis3s_mh_32_conci_numero
                Vis3d_mh_51_sistema_locale_estruso_concio(IES, IC)
            Next
            ' Expands the start section into slot 0; the tube sizing and the expansion settings
            ' are chosen inside.
            Vis3d_mh_51_sezloc_assegna(IES, 0, 0, Ere)
            If Ere = 0 Then Continue For
            ' Triangulates slot 0 here mainly to reject an unknown section type early; the result
            ' in the local mesh is rebuilt later.
            Vis3d_mh_51_meshasezione(IES, 0, Ere)
            If Ere = 0 Then Continue For
            ' With no end section, slot 0 stands in for the end and for both segment slots. The
            ' local mesh still holds section 0, so both caps reuse it without re-meshing.
            If Vis3d_db_31_estrusi_punse2(IES) = -1 Then
                Vis3d_mh_51_sezloc_copia(0, 1)
                Vis3d_mh_51_sezloc_copia(0, 3)
                Vis3d_mh_51_sezloc_copia(0, 4)
            Else
                ' Expands the end section into slot 1 and triangulates it, which overwrites the
                ' local mesh built for slot 0.
                Vis3d_mh_51_sezloc_assegna(IES, 1, 1, Ere)
                If Ere = 0 Then Continue For
                Vis3d_mh_51_meshasezione(IES, 1, Ere)
                If Ere = 0 Then Continue For
            End If

            ' Intermediate sections and lateral quads pair vertices by index, so the two expanded
            ' sections must match contour by contour before any 3D output is made.
            Vis3d_mh_51_controllo_sezioni_iniziale_e_finale(IES, Ere)
            If Ere = 0 Then Continue For
            ' Re-mesh section 0 because the end-section meshing above replaced the local
            ' triangles.
            If Vis3d_db_31_estrusi_punse2(IES) <> -1 Then
                Vis3d_mh_51_meshasezione(IES, 0, Ere)
                If Ere = 0 Then Continue For
            End If
            ' Start cap at station 0. A failure here means an output array is full, so the whole
            ' run stops.
            Vis3d_mh_51_inserisci_mesh_sezione(IES, 0, ritorno)
            If ritorno = 0 Then Exit Sub
            ' The local mesh now holds section 0 again, so the end section has to be triangulated
            ' once more before its cap at station N.
            If Vis3d_db_31_estrusi_punse2(IES) <> -1 Then
                Vis3d_mh_51_meshasezione(IES, 1, Ere)
                If Ere = 0 Then Continue For
            End If
            Vis3d_mh_51_inserisci_mesh_sezione(IES, 1, ritorno)
            If ritorno = 0 Then Exit Sub
            ' One ring of lateral quads per segment, between stations IC and IC + 1.
            For IC As Integer = 0 To Vis3s_mh_32_conci_numero - 1
                If Vis3d_db_31_estrusi_punse2(IES) <> -1 Then
                    ' The / operator gives a Double even with Integer operands. For example N = 4
                    ' and IC = 1 put 0.75 of slot 0 plus 0.25 of slot 1 in slot 3, and half of
                    ' each in slot 4.
                    Vis3d_mh_51_sezloc_intermedia(0, 1, 3, IC / Vis3s_mh_32_conci_numero)
                    Vis3d_mh_51_sezloc_intermedia(0, 1, 4, (IC + 1) / Vis3s_mh_32_conci_numero)
                End If
                Vis3d_mh_51_inserisci_mesh_contorno(IES, IC, ritorno)
                If ritorno = 0 Then Exit Sub
            Next
        Next
        ' Flips Y of every stored point after all meshing. Deduplication compared unflipped
        ' values, so this pass must stay last; triangle vectors are not changed.
        For IC As Integer = 0 To Vis3d_mh_31_nrocor - 1
            Vis3d_mh_31_Ycoord(IC) = -Vis3d_mh_31_Ycoord(IC)
        Next
    End Sub
    ''' <summary>
    ''' Compares the expanded start and end slots; with no end section, slot 1 was never assigned
    ''' here and nothing is checked. A mismatch shows a message and sets ritorno = 0, so mesha skips
    ''' the extrusion.
    ''' </summary>
    Private Sub Vis3d_mh_51_controllo_sezioni_iniziale_e_finale(ByVal punest As Integer, ByRef ritorno As Integer)
        ritorno = 1
        If Vis3d_db_31_estrusi_punse2(punest) <> -1 Then
            If Vis3s_mh_32_seloc(0).nroCon = Vis3s_mh_32_seloc(1).nroCon Then
                For IC As Integer = 0 To Vis3s_mh_32_seloc(0).nroCon - 1
                    If Vis3s_mh_32_seloc(0).nroVer(IC) <> Vis3s_mh_32_seloc(1).nroVer(IC) Then
                        ritorno = 0
                        Exit For
                    End If
                Next
            Else
                ritorno = 0
            End If
            If ritorno = 0 Then MsgBox("Sezione iniziale e finale non compatibili" & Chr(10) & Chr(13) & _
                   "Puntatore a estruso : " & punest, MsgBoxStyle.Exclamation, "CONTROLLO ESTRUSI")
        End If
    End Sub
    ''' <summary>
    ''' Computes the origin and axes of station pconcio and stores them in the station arrays; it
    ''' reads the base frame and Vis3s_mh_32_conci_numero, both set beforehand by mesha.
    ''' </summary>
    Private Sub Vis3d_mh_51_sistema_locale_estruso_concio(ByVal punest As Integer, ByVal pconcio As Integer)
        Dim PE1() As Double, PE2() As Double
        Dim correz As Double
        Dim VetConcio(2) As Double, coord3d(2) As Double, PuntoConcio(2) As Double
        Dim Pestremo() As Double, versEstreX(2) As Double, versEstreY(2) As Double, versEstreZ(2) As Double
        Dim LungConcio As Double, UnitInd As Integer

        Pestremo = {Vis3s_mh_32_versoriEstruso.Pcentro(0), Vis3s_mh_32_versoriEstruso.Pcentro(1), Vis3s_mh_32_versoriEstruso.Pcentro(2)}
        PE1 = {Vis3d_db_31_estrusi_coord1(punest, 0), Vis3d_db_31_estrusi_coord1(punest, 1), Vis3d_db_31_estrusi_coord1(punest, 2)}
        PE2 = {Vis3d_db_31_estrusi_coord2(punest, 0), Vis3d_db_31_estrusi_coord2(punest, 1), Vis3d_db_31_estrusi_coord2(punest, 2)}
        ' Fraction of the extrusion reached at this station, from 0 at station 0 to 1 at station
        ' N.
        correz = pconcio / Vis3s_mh_32_conci_numero
        If Vis3d_db_31_estrusi_tipo(punest) = 0 Then
            Copia(Vis3s_mh_32_versoriEstruso.versX, versEstreX, 0)
            Copia(Vis3s_mh_32_versoriEstruso.versY, versEstreY, 0)
            Copia(Vis3s_mh_32_versoriEstruso.versZ, versEstreZ, 0)
            ' Straight case: the station lies on the segment PE1→PE2 at that fraction. Its axes
            ' are the base ones, so with N = 1 the stations are PE1 and PE2.
            vettore_da_segmento(PE1, PE2, VetConcio)
            LungConcio = correz * modulo_vettore_spazio_(VetConcio)
            UnitInd = 1
            fissa_lunghezza_vettore_spazio(VetConcio, LungConcio, UnitInd)
            puntopiuvettore(PE1, PuntoConcio, VetConcio)
        Else
            ' Arc case: the centre→PE1 vector is rotated about the plane normal by fraction·teta;
            ' with teta = π/2 and N = 2, station 1 sits at π/4 from PE1.
            LungConcio = correz * Vis3s_mh_32_versoriEstruso.teta
            vettore_da_segmento(Pestremo, PE1, VetConcio)
            Copia(Vis3s_mh_32_versoriEstruso.versZ, versEstreZ, 0)
            ruota_vettore_attorno_versore(VetConcio, versEstreZ, LungConcio)
            puntopiuvettore(Pestremo, PuntoConcio, VetConcio)
            ' The Y axis is the radius vector set to length −1, as in the base frame. X = Y × Z is
            ' then perpendicular to both, giving the direction of travel along the arc.
            copia_vettore_e_fissa_lunghezza(VetConcio, versEstreY, -1)
            ProdottoVettoriale(versEstreY, versEstreZ, versEstreX)
            ' A non-negligible orientation, in degrees, turns the section about the travel axis by
            ' rotating Y about X; Z is rebuilt so the axes stay mutually perpendicular.
            If Math.Abs(Vis3d_db_31_estrusi_orient(punest)) > NULLOLOC_geometria Then
                ruota_vettore_attorno_versore(versEstreY, versEstreX, Vis3d_db_31_estrusi_orient(punest) * Math.PI / 180)
                ProdottoVettoriale(versEstreX, versEstreY, versEstreZ)
            End If
        End If
        ' Row pconcio of the station arrays now holds this station; the 3D mapping later reads it
        ' by station index.
        For ID As Integer = 0 To 2
            Vis3s_mh_32_conci_coord(pconcio, ID) = PuntoConcio(ID)
            Vis3s_mh_32_conci_versX(pconcio, ID) = versEstreX(ID)
            Vis3s_mh_32_conci_versY(pconcio, ID) = versEstreY(ID)
            Vis3s_mh_32_conci_versZ(pconcio, ID) = versEstreZ(ID)
        Next
    End Sub
    ''' <summary>
    ''' Arc radius, taken as the distance from the stored centre to the third point. It returns 0
    ''' for straight extrusions and is valid only after the base frame of the same extrusion has
    ''' been computed.
    ''' </summary>
    Private Function Vis3d_mh_51_raggio_estruso_(ByVal punest As Integer) As Double
        Dim Pcentro() As Double, Pestremo() As Double
        If Vis3d_db_31_estrusi_tipo(punest) = 0 Then
            Return 0
        Else
            Pcentro = Vis3s_mh_32_versoriEstruso.Pcentro
            Pestremo = {Vis3d_db_31_estrusi_coord3(punest, 0), Vis3d_db_31_estrusi_coord3(punest, 1), Vis3d_db_31_estrusi_coord3(punest, 2)}
            Return VarieBanali.lunghezza_segmento_spazio_(Pcentro, Pestremo)
        End If
    End Function
    ''' <summary>
    ''' Sets the extrusion's base frame. Straight bars use the shared bar-axis helper; arcs use the
    ''' circle through the three stored points, oriented so that the sweep from PE1 to PE2 passes
    ''' through the third point.
    ''' </summary>
    Private Sub Vis3d_mh_51_sistema_locale_estruso_base(ByVal punest As Integer, ByRef ritorno As Integer)
        Dim PE1(2) As Double, PE2(2) As Double, PCE1(2) As Double, PCC1(2) As Double
        Dim teta12 As Double, pVP() As Double, PV12(2) As Double, PV1C(2) As Double, PVN(2) As Double
        pVP = New Double(2) {}

        ritorno = 1
        PE1(0) = Vis3d_db_31_estrusi_coord1(punest, 0)
        PE1(1) = Vis3d_db_31_estrusi_coord1(punest, 1)
        PE1(2) = Vis3d_db_31_estrusi_coord1(punest, 2)
        PE2(0) = Vis3d_db_31_estrusi_coord2(punest, 0)
        PE2(1) = Vis3d_db_31_estrusi_coord2(punest, 1)
        PE2(2) = Vis3d_db_31_estrusi_coord2(punest, 2)
        PCE1(0) = Vis3d_db_31_estrusi_coord3(punest, 0)
        PCE1(1) = Vis3d_db_31_estrusi_coord3(punest, 1)
        PCE1(2) = Vis3d_db_31_estrusi_coord3(punest, 2)
        ' The centre and angle are zeroed so that nothing left from a previous arc leaks into a
        ' straight extrusion.
        If Vis3d_db_31_estrusi_tipo(punest) = 0 Then
            cad3d_versoriSistemaLocalAsta(PE1, PE2, Vis3d_db_31_estrusi_orient(punest),
                                          Vis3s_mh_32_versoriEstruso.versX, Vis3s_mh_32_versoriEstruso.versY, Vis3s_mh_32_versoriEstruso.versZ)
            Vis3s_mh_32_versoriEstruso.Pcentro(0) = 0
            Vis3s_mh_32_versoriEstruso.Pcentro(1) = 0
            Vis3s_mh_32_versoriEstruso.Pcentro(2) = 0
            Vis3s_mh_32_versoriEstruso.teta = 0
        Else
            ' A failure (for example no circle through the points) returns ritorno = 0, and mesha
            ' skips the extrusion.
            cerchio_per_tre_punti_centro(PE1, PE2, PCE1, PCC1, ritorno)
            If ritorno = 0 Then Exit Sub

            ' All three vectors start at the centre: PV12 reaches PE1, PV1C the third point and
            ' pVP reaches PE2.
            vettore_da_segmento(PCC1, PE1, PV12)
            vettore_da_segmento(PCC1, PCE1, PV1C)
            vettore_da_segmento(PCC1, PE2, pVP)
            ProdottoVettoriale(PV12, PV1C, PVN)
            ' When the third point is in line with the centre and PE1, PV12 × PV1C vanishes, so
            ' the plane normal is taken from PE2 instead.
            If modulo_vettore_spazio_(PVN) < NULLOLOC_geometria Then
                ProdottoVettoriale(PV12, pVP, PVN)
            End If
            ' Y points from PE1 toward the centre (length −1), Z is the unit plane normal, and X =
            ' Y × Z completes the frame.
            copia_vettore_e_fissa_lunghezza(PV12, Vis3s_mh_32_versoriEstruso.versY, -1)
            copia_vettore_e_fissa_lunghezza(PVN, Vis3s_mh_32_versoriEstruso.versZ, 1)
            ProdottoVettoriale(Vis3s_mh_32_versoriEstruso.versY, Vis3s_mh_32_versoriEstruso.versZ, Vis3s_mh_32_versoriEstruso.versX)
            Vis3s_mh_32_versoriEstruso.Pcentro(0) = PCC1(0)
            Vis3s_mh_32_versoriEstruso.Pcentro(1) = PCC1(1)
            Vis3s_mh_32_versoriEstruso.Pcentro(2) = PCC1(2)
            ' Anticlockwise angle about Z from PE1 to PE2, the sweep used for segment counts and
            ' station angles.
            Vis3s_mh_32_versoriEstruso.teta = AngoloTraDueVettorAntiorario_(PV12, pVP, Vis3s_mh_32_versoriEstruso.versZ, ritorno)
            If ritorno = 0 Then Exit Sub
            teta12 = AngoloTraDueVettorAntiorario_(PV12, PV1C, Vis3s_mh_32_versoriEstruso.versZ, ritorno)
            If ritorno = 0 Then Exit Sub
            ' If the third point lies beyond PE2 going anticlockwise, the arc must run the other
            ' way. For example, with PE2 at 90° and the third point at 270°, X and Z are reversed
            ' and teta becomes 2π − π/2 = 3π/2.
            If teta12 > Vis3s_mh_32_versoriEstruso.teta Then
                InvertiVersoVettoreSpazio(Vis3s_mh_32_versoriEstruso.versX)
                InvertiVersoVettoreSpazio(Vis3s_mh_32_versoriEstruso.versZ)
                Vis3s_mh_32_versoriEstruso.teta = 2 * Math.PI - Vis3s_mh_32_versoriEstruso.teta
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills slot punseL with the expanded form of the extrusion's start (posest 0) or end (posest
    ''' 1) section, using slot 2 as scratch for the raw export.
    ''' </summary>
    Private Sub Vis3d_mh_51_sezloc_assegna(ByVal punest As Integer, ByVal posest As Integer, ByVal punseL As Integer, ByRef ritorno As Integer)
        Dim Nvarie As Integer = 0
        Dim IV As Integer
        Dim ID1ex As Integer, ID2ex As Integer
        Dim DimG As Double, DimE As Double
        Dim NmaxElE As Integer
        Dim NmaxColE As Integer
        Dim dimensione_estr As String

        ritorno = 1
        If posest = 0 Then
            ID1ex = Vis3d_db_31_estrusi_punse1(punest)
        Else
            ID1ex = Vis3d_db_31_estrusi_punse2(punest)
        End If
        ' A section index of −1 leaves the slot untouched and still returns ritorno = 1.
        If ID1ex <> -1 Then
            ' Tube sizing applies only when the start is a circular tube and the end is missing or
            ' also a circular tube; the larger Rver(0,0) of the two sets the count.
            If Vis3d_db_31_sezioni_tipo(Vis3d_db_31_estrusi_punse1(punest)) = "TUBO_CIRCOLARE" And
                (Vis3d_db_31_estrusi_punse2(punest) = -1 OrElse Vis3d_db_31_sezioni_tipo(Vis3d_db_31_estrusi_punse2(punest)) = "TUBO_CIRCOLARE") Then
                ID2ex = Vis3d_db_31_estrusi_punse2(punest)
                If ID2ex <> -1 Then
                    DimG = Math.Max(Vis3d_db_31_sezioni_Rver(Vis3d_db_31_estrusi_punse1(punest), 0, 0), Vis3d_db_31_sezioni_Rver(ID2ex, 0, 0))
                Else
                    DimG = Vis3d_db_31_sezioni_Rver(Vis3d_db_31_estrusi_punse1(punest), 0, 0)
                End If
                ' For example DimG = 20 gives DimE = 0.5, π/2 / 0.5 + 1 = 4.14 and CInt 4, raised
                ' to the minimum 5; DimG = 100 gives 16.7, which rounds to 17 and is capped at 10,
                ' the value of the contour constant used here.
                DimE = 10 / DimG
                NmaxElE = CInt(Math.PI / 2 / DimE + 1)
                NmaxElE = Math.Max(Math.Min(NmaxElE, VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI), 5)
                ' Writes the count into vertices 0..3 of contours 0 and 1 of the scratch slot,
                ' which is passed as Nset to the expansion below.
                For ID As Integer = 0 To 1
                    For IV = 0 To 3
                        Vis3s_mh_32_seloc(2).Nset(ID, IV) = NmaxElE 'agisce sui tre set, perchè mesha solo il primoi
                    Next
                Next
                Nvarie = 1
            Else
                ' Outside the tube case, start sections expand with Nvarie 0 and end sections with
                ' 1.
                If posest = 0 Then
                    Nvarie = 0
                Else
                    Nvarie = 1
                End If
            End If

            ' Exports the raw record into slot 2 and writes its type into the target slot, which
            ' the triangulation dispatch later reads.
            NmaxColE = ID1ex
            dimensione_estr = "non_presente"
            Vis3d_db_50_sezione_esporta(NmaxColE, Vis3s_mh_32_seloc(2).nroCon, Vis3s_mh_32_seloc(2).nroVer, Vis3s_mh_32_seloc(2).Zver,
                                        Vis3s_mh_32_seloc(2).Yver, Vis3s_mh_32_seloc(2).Rver, dimensione_estr, Vis3s_mh_32_seloc(punseL).tipo)
            ' Expands slot 2 into slot punseL, replacing its contour count, vertex counts,
            ' coordinates and radii; the profile triangulations later find the raw corners inside
            ' this result by position.
            SezBan_cond.creaSezioneEsplosa(Vis3s_mh_32_seloc(2).nroCon, Vis3s_mh_32_seloc(2).nroVer, Vis3s_mh_32_seloc(2).Zver, Vis3s_mh_32_seloc(2).Yver, Vis3s_mh_32_seloc(2).Rver,
                                           Vis3s_mh_32_seloc(punseL).nroCon, Vis3s_mh_32_seloc(punseL).nroVer, Vis3s_mh_32_seloc(punseL).Zver, Vis3s_mh_32_seloc(punseL).Yver, ritorno,
                                           1, 10, VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, 5, Nvarie, Vis3s_mh_32_seloc(2).Nset, Vis3s_mh_32_seloc(punseL).Rver)
            If ritorno = 0 Then Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Replaces the local 2D mesh with a triangulation of slot punseL, chosen by vertex count first
    ''' and by the slot's type second. An unknown type sets ritorno = 0.
    ''' </summary>
    Private Sub Vis3d_mh_51_meshasezione(ByVal punest As Integer, ByVal punseL As Integer, ByRef ritorno As Integer)
        Dim xG As Double, yG As Double
        Dim i As Integer, j As Integer, k As Integer, IV As Integer

        ' Also refreshes the slot's contour areas; only the POLIGONALE branch uses the centroid
        ' itself.
        Call Vis3d_mh_51_sezloc_baricentro(punseL, xG, yG)
        Vis3s_mh_32_mhloc.nroele = 0

        ' The vertex-count tests come before any type test, so every one-contour section with 3 or
        ' 4 vertices is split here whatever its type.
        If Vis3s_mh_32_seloc(punseL).nroCon = 1 And Vis3s_mh_32_seloc(punseL).nroVer(0) = 3 Then
            Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 0),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 0),
                                                Vis3s_mh_32_seloc(punseL).Zver(0, 1),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 1),
                                                Vis3s_mh_32_seloc(punseL).Zver(0, 2),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 2), ritorno)
            If ritorno = 0 Then Exit Sub
        ElseIf Vis3s_mh_32_seloc(punseL).nroCon = 1 And Vis3s_mh_32_seloc(punseL).nroVer(0) = 4 Then
            ' If vertex 1 lies off the diagonal 0–2, the quad is split along that diagonal.
            ' Otherwise 0, 1 and 2 are in line and that split would give a zero-area triangle, so
            ' the 1–3 diagonal is used instead.
            If (distanza_punto_segmento_(Vis3s_mh_32_seloc(punseL).Zver(0, 0), Vis3s_mh_32_seloc(punseL).Yver(0, 0),
                Vis3s_mh_32_seloc(punseL).Zver(0, 2), Vis3s_mh_32_seloc(punseL).Yver(0, 2),
                Vis3s_mh_32_seloc(punseL).Zver(0, 1), Vis3s_mh_32_seloc(punseL).Yver(0, 1),
                0, 0) > NULLOLOC_geometria) Then
                Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 0),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 0),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, 1),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 1),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, 2),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 2), ritorno)
                If ritorno = 0 Then Exit Sub
                Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 2),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 2),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, 3),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 3),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, 0),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 0), ritorno)
                If ritorno = 0 Then Exit Sub
            Else
                Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 1),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 1),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, 2),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 2),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, 3),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 3), ritorno)
                If ritorno = 0 Then Exit Sub
                Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 3),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 3),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, 0),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 0),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, 1),
                                                    Vis3s_mh_32_seloc(punseL).Yver(0, 1), ritorno)
                If ritorno = 0 Then Exit Sub
            End If
        ElseIf Vis3s_mh_32_seloc(punseL).tipo = "CASSONE" Then
            ' Box section: outer contour 0 and inner contour 1, four vertices each, joined by
            ' eight triangles. Outer vertex k pairs with inner vertex (4 − k) mod 4, so o0 pairs
            ' with i0, o1 with i3, o2 with i2 and o3 with i1.
            Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 0),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 0),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 0),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 0),
                                                Vis3s_mh_32_seloc(punseL).Zver(0, 3),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 3), ritorno)
            If ritorno = 0 Then Exit Sub
            Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 3),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 3),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 0),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 0),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 1),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 1), ritorno)
            If ritorno = 0 Then Exit Sub

            Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 0),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 0),
                                                Vis3s_mh_32_seloc(punseL).Zver(0, 1),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 1),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 3),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 3), ritorno)
            If ritorno = 0 Then Exit Sub
            Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 0),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 0),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 3),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 3),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 0),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 0), ritorno)
            If ritorno = 0 Then Exit Sub

            Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 1),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 1),
                                                Vis3s_mh_32_seloc(punseL).Zver(0, 2),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 2),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 2),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 2), ritorno)
            If ritorno = 0 Then Exit Sub
            Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 1),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 1),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 2),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 2),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 3),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 3), ritorno)
            If ritorno = 0 Then Exit Sub

            Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 2),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 2),
                                                Vis3s_mh_32_seloc(punseL).Zver(0, 3),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 3),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 1),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 1), ritorno)
            If ritorno = 0 Then Exit Sub
            Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 2),
                                                Vis3s_mh_32_seloc(punseL).Yver(0, 2),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 1),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 1),
                                                Vis3s_mh_32_seloc(punseL).Zver(1, 2),
                                                Vis3s_mh_32_seloc(punseL).Yver(1, 2), ritorno)
            If ritorno = 0 Then Exit Sub
        ElseIf Vis3s_mh_32_seloc(punseL).tipo = "POLIGONALE" Then
            ' Fan from the area centroid to every edge of contour 0, with the last vertex wrapping
            ' to vertex 0.
            For IV = 0 To Vis3s_mh_32_seloc(punseL).nroVer(0) - 1
                If IV = Vis3s_mh_32_seloc(punseL).nroVer(0) - 1 Then
                    j = 0
                Else
                    j = IV + 1
                End If
                Vis3d_mh_51_mesh_inseriscitriangolo(xG, yG,
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, IV), Vis3s_mh_32_seloc(punseL).Yver(0, IV),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, j), Vis3s_mh_32_seloc(punseL).Yver(0, j), ritorno)
                If ritorno = 0 Then Exit Sub
            Next
        ElseIf Vis3s_mh_32_seloc(punseL).tipo = "POLIGONO" Or Vis3s_mh_32_seloc(punseL).tipo = "CIRCOLARE" Then
            ' Same fan but from the origin, so these types must be centred on (0, 0) in section
            ' coordinates.
            For IV = 0 To Vis3s_mh_32_seloc(punseL).nroVer(0) - 1
                If IV = Vis3s_mh_32_seloc(punseL).nroVer(0) - 1 Then
                    j = 0
                Else
                    j = IV + 1
                End If
                Vis3d_mh_51_mesh_inseriscitriangolo(0, 0,
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, IV), Vis3s_mh_32_seloc(punseL).Yver(0, IV),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, j), Vis3s_mh_32_seloc(punseL).Yver(0, j), ritorno)
                If ritorno = 0 Then Exit Sub
            Next
        ElseIf Vis3s_mh_32_seloc(punseL).tipo = "TUBO_CIRCOLARE" Then
            ' Ring between outer contour 0 and inner contour 1, which must have the same count,
            ' with the inner one listed in reverse. Each outer edge IV→k gets two triangles
            ' sharing inner vertex j.
            For IV = 0 To Vis3s_mh_32_seloc(punseL).nroVer(0) - 1
                ' For n = 4: IV = 0 gives j = 3, k = 1, i = 2, and IV = 3 gives j = 0, k = 0, i =
                ' 3, so both contours wrap at the ends.
                j = Vis3s_mh_32_seloc(punseL).nroVer(0) - 1 - IV
                If IV = Vis3s_mh_32_seloc(punseL).nroVer(0) - 1 Then
                    k = 0
                    i = Vis3s_mh_32_seloc(punseL).nroVer(0) - 1
                Else
                    k = IV + 1
                    i = j - 1
                End If
                Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(1, j), Vis3s_mh_32_seloc(punseL).Yver(1, j),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, IV), Vis3s_mh_32_seloc(punseL).Yver(0, IV),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, k), Vis3s_mh_32_seloc(punseL).Yver(0, k), ritorno)
                If ritorno = 0 Then Exit Sub
                Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(1, j), Vis3s_mh_32_seloc(punseL).Yver(1, j),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, k), Vis3s_mh_32_seloc(punseL).Yver(0, k),
                                                    Vis3s_mh_32_seloc(punseL).Zver(1, i), Vis3s_mh_32_seloc(punseL).Yver(1, i), ritorno)
                If ritorno = 0 Then Exit Sub
            Next

        ElseIf Vis3s_mh_32_seloc(punseL).tipo = "QUARTODICERCHIO" Or Vis3s_mh_32_seloc(punseL).tipo = "SEMICIRCOLARE" Or
            Vis3s_mh_32_seloc(punseL).tipo = "ARCODICERCHIO" Then
            ' Fan from vertex 0 over each consecutive pair up to n − 1. The closing edge (n − 1,
            ' 0) touches the apex, so it needs no triangle.
            For IV = 0 To Vis3s_mh_32_seloc(punseL).nroVer(0) - 2
                k = IV + 1
                Vis3d_mh_51_mesh_inseriscitriangolo(Vis3s_mh_32_seloc(punseL).Zver(0, 0), Vis3s_mh_32_seloc(punseL).Yver(0, 0),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, IV), Vis3s_mh_32_seloc(punseL).Yver(0, IV),
                                                    Vis3s_mh_32_seloc(punseL).Zver(0, k), Vis3s_mh_32_seloc(punseL).Yver(0, k), ritorno)
                If ritorno = 0 Then Exit Sub
            Next
        ElseIf UCase(Left(Vis3s_mh_32_seloc(punseL).tipo, 5)) = "P_IPE" Or
              UCase(Left(Vis3s_mh_32_seloc(punseL).tipo, 3)) = "P_W" Or
              UCase(Left(Vis3s_mh_32_seloc(punseL).tipo, 3)) = "P_M" Or
              UCase(Left(Vis3s_mh_32_seloc(punseL).tipo, 3)) = "P_D" Or
              UCase(Left(Vis3s_mh_32_seloc(punseL).tipo, 3)) = "P_H" Then
            ' The profile prefixes are compared in upper case, unlike the exact type comparisons
            ' above; the five I-shaped prefixes share one routine.
            Call Vis3d_mh_51_meshasez_IPE_principale(punest, punseL, ritorno)
            If ritorno = 0 Then Exit Sub
        ElseIf UCase(Left(Vis3s_mh_32_seloc(punseL).tipo, 3)) = "P_L" Then 'Profilo a L
            Call Vis3d_mh_51_meshasez_LU_principale(punest, punseL, ritorno)
            If ritorno = 0 Then Exit Sub
        ElseIf UCase(Left(Vis3s_mh_32_seloc(punseL).tipo, 5)) = "P_UPN" Then 'Profilo a C
            Call Vis3d_mh_51_meshasez_C_principale(punest, punseL, ritorno)
            If ritorno = 0 Then Exit Sub
        ElseIf UCase(Left(Vis3s_mh_32_seloc(punseL).tipo, 8)) = "GENERICA" Then
            ' Any section type starting with GENERICA goes to the general mesher.
            Call Vis3d_mh_51_meshasez_generica(punest, punseL, ritorno)
            If ritorno = 0 Then Exit Sub
        Else
            ' An unrecognised type leaves the local mesh empty and makes mesha skip the extrusion.
            MsgBox("Sezione non riconosciuta.", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (9) - SEZIONE")
            ritorno = 0
        End If
    End Sub
    ''' <summary>
    ''' Triangulates an arbitrary multi-contour section with the shared meshgen object and copies
    ''' its elements into the local 2D mesh.
    ''' </summary>
    Sub Vis3d_mh_51_meshasez_generica(ByVal punest As Integer, ByVal punseL As Integer, ByRef ritorno As Integer)
        ' The start value is a large sentinel; it is passed unchanged if the slot has no contours.
        Dim distmin As Double = 9999999, dist As Double, Icon1 As Integer, IV1 As Integer, IVp As Integer
        Dim x1 As Double, y1 As Double, x2 As Double, y2 As Double, x3 As Double, y3 As Double
        With Vis3d_dx_02_Module1.meshgen
            ' Hands every contour of the slot to the mesher before meshing.
            .MS5_inserisci_sezione(Vis3s_mh_32_seloc(punseL).nroCon, Vis3s_mh_32_seloc(punseL).nroVer, Vis3s_mh_32_seloc(punseL).Zver, Vis3s_mh_32_seloc(punseL).Yver, Nothing, Nothing)
            For Icon1 = 0 To Vis3s_mh_32_seloc(punseL).nroCon - 1
                For IV1 = 0 To Vis3s_mh_32_seloc(punseL).nroVer(Icon1) - 1
                    If IV1 = Vis3s_mh_32_seloc(punseL).nroVer(Icon1) - 1 Then
                        IVp = 0
                    Else
                        IVp = IV1 + 1
                    End If
                    dist = VarieBanali.lunghezza_segmento_piano_(Vis3s_mh_32_seloc(punseL).Zver(Icon1, IV1), Vis3s_mh_32_seloc(punseL).Yver(Icon1, IV1),
                                                 Vis3s_mh_32_seloc(punseL).Zver(Icon1, IVp), Vis3s_mh_32_seloc(punseL).Yver(Icon1, IVp))
                    ' A zero-length edge aborts with ritorno = 0 before the mesher is called.
                    If dist < NULLOLOC_generico Then
                        MsgBox("Sezione incoerente (lunghezza lato nulla).", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (14)")
                        ritorno = 0
                        Exit Sub
                    End If
                    distmin = Math.Min(distmin, dist)
                Next
            Next
            ' The shortest edge of the section is passed as the first mesher argument.
            .MS5_mesha(distmin, -1, 1, 0)
            For ie As Integer = 0 To .nrelem_mc - 1
                ' Element corners are node numbers mapped through punnod_mc before their
                ' coordinates are read.
                Icon1 = .punnod_mc(.p1ele_mc(ie))
                x1 = .xcoor_mc(Icon1)
                y1 = .ycoor_mc(Icon1)
                Icon1 = .punnod_mc(.p2ele_mc(ie))
                x2 = .xcoor_mc(Icon1)
                y2 = .ycoor_mc(Icon1)
                Icon1 = .punnod_mc(.p3ele_mc(ie))
                x3 = .xcoor_mc(Icon1)
                y3 = .ycoor_mc(Icon1)

                ' First triangle in the order 3, 2, 1, the reverse of the element's own order.
                Vis3d_mh_51_mesh_inseriscitriangolo(x3, y3, x2, y2, x1, y1, ritorno)
                If ritorno = 0 Then Exit Sub
                ' se il quadrilatero è interpretato da MS6 come triangolo
                ' lui assegna vertici nodo 4 e 1 ex lato 4 (nodi 3 e 4)
                If .p4ele_mc(ie) <> -1 Then
                    ' With a fourth node, the second triangle (1, 4, 3) keeps the same reversed
                    ' sense as (3, 2, 1), so the two together cover quad 1-2-3-4 split along 1–3.
                    Icon1 = .punnod_mc(.p4ele_mc(ie))
                    x2 = .xcoor_mc(Icon1)
                    y2 = .ycoor_mc(Icon1)
                    Vis3d_mh_51_mesh_inseriscitriangolo(x1, y1, x2, y2, x3, y3, ritorno)
                    If ritorno = 0 Then Exit Sub
                Else
                    ' For a triangular element this adds corners 1, 2, 3, so the element is stored in
                    ' both windings.
                    Vis3d_mh_51_mesh_inseriscitriangolo(x1, y1, x2, y2, x3, y3, ritorno)
                    If ritorno = 0 Then Exit Sub
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Triangulates a UPN (C) profile: six fixed triangles over raw corners 0..11 as found in the
    ''' expanded section, plus four fans that fill the corner runs added by the expansion.
    ''' </summary>
    Sub Vis3d_mh_51_meshasez_C_principale(ByVal punest As Integer, ByVal punseL As Integer, ByRef ritorno As Integer)
        Dim k As Integer
        Dim ID1ex As Integer
        Dim nroverest As Integer, nroverint As Integer
        Dim ys1 As Double, zs1 As Double, ys2 As Double, zs2 As Double, ys3 As Double, zs3 As Double
        Dim Ict As Integer

        ID1ex = Vis3d_db_31_estrusi_punse1(punest)
        ' The raw record checked and matched is always the extrusion's start section, punse1,
        ' whichever slot is being meshed.
        If Vis3d_db_31_sezioni_nroVer(ID1ex, 0) <> VIS3D_MH_30_NUMEROVERTICI_PROFILI_C Then
            MsgBox("Sezione tipo C non valida.", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (10) - PROFOLO a C")
            ritorno = 0
            Exit Sub
        End If
        ' Finds how many vertices the expansion inserted between raw corners 3–4 and 5–6, so raw
        ' corner numbers can be mapped into the expanded contour.
        Call Vis3d_mh_51_meshasez_C_sezesplosa_nroverraccordo(ID1ex, punseL, nroverest, nroverint)

        ' The fixed triangles are (1,2,3), (1,4,5), (1,6,0), (0,6,7), (0,8,9) and (0,10,11), all
        ' in raw corner numbers mapped through the index function.
        zs1 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(1, nroverest, nroverint, punseL))
        ys1 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(1, nroverest, nroverint, punseL))
        zs2 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(2, nroverest, nroverint, punseL))
        ys2 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(2, nroverest, nroverint, punseL))
        zs3 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(3, nroverest, nroverint, punseL))
        ys3 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(3, nroverest, nroverint, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zs1, ys1, zs2, ys2, zs3, ys3, ritorno)
        If ritorno = 0 Then Exit Sub
        zs1 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(1, nroverest, nroverint, punseL))
        ys1 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(1, nroverest, nroverint, punseL))
        zs2 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(4, nroverest, nroverint, punseL))
        ys2 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(4, nroverest, nroverint, punseL))
        zs3 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(5, nroverest, nroverint, punseL))
        ys3 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(5, nroverest, nroverint, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zs1, ys1, zs2, ys2, zs3, ys3, ritorno)
        If ritorno = 0 Then Exit Sub
        zs1 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(1, nroverest, nroverint, punseL))
        ys1 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(1, nroverest, nroverint, punseL))
        zs2 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(6, nroverest, nroverint, punseL))
        ys2 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(6, nroverest, nroverint, punseL))
        zs3 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
        ys3 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zs1, ys1, zs2, ys2, zs3, ys3, ritorno)
        If ritorno = 0 Then Exit Sub
        zs1 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
        ys1 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
        zs2 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(6, nroverest, nroverint, punseL))
        ys2 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(6, nroverest, nroverint, punseL))
        zs3 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(7, nroverest, nroverint, punseL))
        ys3 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(7, nroverest, nroverint, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zs1, ys1, zs2, ys2, zs3, ys3, ritorno)
        If ritorno = 0 Then Exit Sub
        zs1 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
        ys1 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
        zs2 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(8, nroverest, nroverint, punseL))
        ys2 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(8, nroverest, nroverint, punseL))
        zs3 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(9, nroverest, nroverint, punseL))
        ys3 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(9, nroverest, nroverint, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zs1, ys1, zs2, ys2, zs3, ys3, ritorno)
        If ritorno = 0 Then Exit Sub
        zs1 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
        ys1 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
        ' The contour constant equals 10 and serves here as raw corner index 10.
        zs2 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, nroverest, nroverint, punseL))
        ys2 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, nroverest, nroverint, punseL))
        zs3 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(11, nroverest, nroverint, punseL))
        ys3 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(11, nroverest, nroverint, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zs1, ys1, zs2, ys2, zs3, ys3, ritorno)
        If ritorno = 0 Then Exit Sub
        '-----------------------------------------------
        Ict = Vis3d_mh_51_meshasez_C_sezesplosa_punver_(3, nroverest, nroverint, punseL)
        ' Fan with apex corner 1 over the run from raw 3 to raw 4. With nroverest = 2 it adds
        ' (4,1,3), (5,1,4) and (6,1,5), ending on corner 4's expanded index 6.
        For k = 0 To nroverest
            zs1 = Vis3s_mh_32_seloc(punseL).Zver(0, Ict + 1)
            ys1 = Vis3s_mh_32_seloc(punseL).Yver(0, Ict + 1)
            zs2 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(1, nroverest, nroverint, punseL))
            ys2 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(1, nroverest, nroverint, punseL))
            zs3 = Vis3s_mh_32_seloc(punseL).Zver(0, Ict)
            ys3 = Vis3s_mh_32_seloc(punseL).Yver(0, Ict)
            Vis3d_mh_51_mesh_inseriscitriangolo(zs1, ys1, zs2, ys2, zs3, ys3, ritorno)
            If ritorno = 0 Then Exit Sub
            Ict = Ict + 1
        Next
        Ict = Vis3d_mh_51_meshasez_C_sezesplosa_punver_(5, nroverest, nroverint, punseL)
        ' Fan with apex corner 1 over the run from raw 5 to raw 6, nroverint + 1 triangles.
        For k = 0 To nroverint
            zs1 = Vis3s_mh_32_seloc(punseL).Zver(0, Ict + 1)
            ys1 = Vis3s_mh_32_seloc(punseL).Yver(0, Ict + 1)
            zs2 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(1, nroverest, nroverint, punseL))
            ys2 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(1, nroverest, nroverint, punseL))
            zs3 = Vis3s_mh_32_seloc(punseL).Zver(0, Ict)
            ys3 = Vis3s_mh_32_seloc(punseL).Yver(0, Ict)
            Vis3d_mh_51_mesh_inseriscitriangolo(zs1, ys1, zs2, ys2, zs3, ys3, ritorno)
            If ritorno = 0 Then Exit Sub
            Ict = Ict + 1
        Next
        '--------------------------------------------
        Ict = Vis3d_mh_51_meshasez_C_sezesplosa_punver_(9, nroverest, nroverint, punseL)
        ' Fan with apex corner 0 over the run from raw 9 to raw 10, which has nroverest extra
        ' vertices like the 3–4 run.
        For k = 0 To nroverest
            zs1 = Vis3s_mh_32_seloc(punseL).Zver(0, Ict + 1)
            ys1 = Vis3s_mh_32_seloc(punseL).Yver(0, Ict + 1)
            zs2 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
            ys2 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
            zs3 = Vis3s_mh_32_seloc(punseL).Zver(0, Ict)
            ys3 = Vis3s_mh_32_seloc(punseL).Yver(0, Ict)
            Vis3d_mh_51_mesh_inseriscitriangolo(zs1, ys1, zs2, ys2, zs3, ys3, ritorno)
            If ritorno = 0 Then Exit Sub
            Ict = Ict + 1
        Next
        ' Fan with apex corner 0 over the run from raw 7 to raw 8, which has nroverint extra
        ' vertices like the 5–6 run.
        Ict = Vis3d_mh_51_meshasez_C_sezesplosa_punver_(7, nroverest, nroverint, punseL)
        For k = 0 To nroverint
            zs1 = Vis3s_mh_32_seloc(punseL).Zver(0, Ict + 1)
            ys1 = Vis3s_mh_32_seloc(punseL).Yver(0, Ict + 1)
            zs2 = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
            ys2 = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_C_sezesplosa_punver_(0, nroverest, nroverint, punseL))
            zs3 = Vis3s_mh_32_seloc(punseL).Zver(0, Ict)
            ys3 = Vis3s_mh_32_seloc(punseL).Yver(0, Ict)
            Vis3d_mh_51_mesh_inseriscitriangolo(zs1, ys1, zs2, ys2, zs3, ys3, ritorno)
            If ritorno = 0 Then Exit Sub
            Ict = Ict + 1
        Next
    End Sub
    ''' <summary>
    ''' Locates raw corners inside the expanded contour by position (within the geometric tolerance)
    ''' and derives each run length from the gap between matched indices. A pair that is never
    ''' matched leaves its output as the caller had it.
    ''' </summary>
    Sub Vis3d_mh_51_meshasez_C_sezesplosa_nroverraccordo(ByVal punsez As Integer, ByVal punseL As Integer, ByRef nroverest As Integer, ByRef nroverint As Integer)
        Dim ivpar As Integer

        For Lo1 As Integer = 0 To Vis3d_db_31_sezioni_nroVer(punsez, 0) - 1
            For j As Integer = 0 To Vis3s_mh_32_seloc(punseL).nroVer(0) - 1
                If VarieBanali.lunghezza_segmento_piano_(Vis3d_db_31_sezioni_Zver(punsez, 0, Lo1), Vis3d_db_31_sezioni_Yver(punsez, 0, Lo1),
                                             Vis3s_mh_32_seloc(punseL).Zver(0, j), Vis3s_mh_32_seloc(punseL).Yver(0, j)) < NULLOLOC_geometria Then
                    ' For example, raw 3 matched at expanded 3 and raw 4 at expanded 6 give
                    ' nroverest = 6 − 3 − 1 = 2; the search returns as soon as raw 6 is matched.
                    If Lo1 = 3 Then
                        ivpar = j
                    ElseIf Lo1 = 4 Then
                        nroverest = j - ivpar - 1
                    End If
                    If Lo1 = 5 Then
                        ivpar = j
                    ElseIf Lo1 = 6 Then
                        nroverint = j - ivpar - 1
                        Exit Sub
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Maps a raw C corner to its expanded index, given the runs added after corners 3 and 9 (nve)
    ''' and after 5 and 7 (nvi). With nve = 2 and nvi = 3: 4→6, 6→11, 8→16, 10→20.
    ''' </summary>
    Function Vis3d_mh_51_meshasez_C_sezesplosa_punver_(ByVal punverbase As Integer, ByVal nve As Integer, ByVal nvi As Integer, ByVal punseL As Integer) As Integer
        If punverbase <= 3 Then
            Return punverbase
        ElseIf punverbase <= 5 Then
            Return punverbase + nve
        ElseIf punverbase <= 7 Then
            Return punverbase + nve + nvi
        ElseIf punverbase <= 9 Then
            Return punverbase + nve + 2 * nvi
        Else
            Return punverbase + 2 * nve + 2 * nvi
        End If
    End Function
    ''' <summary>
    ''' Triangulates an L profile: fixed triangles (0,1,2), (0,3,4), (0,5,6) and (0,7,8) from raw
    ''' corner 0, then fans with apex 0 over the added runs after corners 2, 4 and 6.
    ''' </summary>
    Sub Vis3d_mh_51_meshasez_LU_principale(ByVal punest As Integer, ByVal punseL As Integer, ByRef ritorno As Integer)
        Dim k As Integer, ID1ex As Integer, nrovers As Integer, nroverc As Integer, nroveri As Integer
        Dim zcen As Double, ycen As Double, zext As Double, yext As Double, zint As Double, yint As Double
        Dim Ict As Integer

        ID1ex = Vis3d_db_31_estrusi_punse1(punest)
        ' As with the C profile, the start-section record is checked whichever slot is meshed.
        If Vis3d_db_31_sezioni_nroVer(ID1ex, 0) <> VIS3D_MH_30_NUMEROVERTICI_PROFILI_LU Then
            MsgBox("Sezione tipo L non valida.", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (11) - PROFOLO a L")
            ritorno = 0
            Exit Sub
        End If
        Call Vis3d_mh_51_meshasez_LU_sezesplosa_nroverraccordo(ID1ex, punseL, nrovers, nroverc, nroveri)

        ' Corner 0 is the apex of every L triangle, so each of these groups reads it again through
        ' the index map.
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
        zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(1, nrovers, nroverc, nroveri, punseL))
        yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(1, nrovers, nroverc, nroveri, punseL))
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(2, nrovers, nroverc, nroveri, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(2, nrovers, nroverc, nroveri, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
        zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(3, nrovers, nroverc, nroveri, punseL))
        yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(3, nrovers, nroverc, nroveri, punseL))
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(4, nrovers, nroverc, nroveri, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(4, nrovers, nroverc, nroveri, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
        zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(5, nrovers, nroverc, nroveri, punseL))
        yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(5, nrovers, nroverc, nroveri, punseL))
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(6, nrovers, nroverc, nroveri, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(6, nrovers, nroverc, nroveri, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
        zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(7, nrovers, nroverc, nroveri, punseL))
        yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(7, nrovers, nroverc, nroveri, punseL))
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(8, nrovers, nroverc, nroveri, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(8, nrovers, nroverc, nroveri, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        '-----------------------------------------------
        Ict = Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(2, nrovers, nroverc, nroveri, punseL)
        ' The fan from raw 2 adds nrovers + 1 triangles and ends exactly on raw 3's expanded
        ' index.
        For k = 0 To nrovers
            zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Ict + 1)
            ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Ict + 1)
            zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
            yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
            zint = Vis3s_mh_32_seloc(punseL).Zver(0, Ict)
            yint = Vis3s_mh_32_seloc(punseL).Yver(0, Ict)
            Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
            If ritorno = 0 Then Exit Sub
            Ict = Ict + 1
        Next
        Ict = Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(4, nrovers, nroverc, nroveri, punseL)
        For k = 0 To nroverc
            zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Ict + 1)
            ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Ict + 1)
            zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
            yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
            zint = Vis3s_mh_32_seloc(punseL).Zver(0, Ict)
            yint = Vis3s_mh_32_seloc(punseL).Yver(0, Ict)
            Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
            If ritorno = 0 Then Exit Sub
            Ict = Ict + 1
        Next
        Ict = Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(6, nrovers, nroverc, nroveri, punseL)
        For k = 0 To nroveri
            zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Ict + 1)
            ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Ict + 1)
            zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
            yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(0, nrovers, nroverc, nroveri, punseL))
            zint = Vis3s_mh_32_seloc(punseL).Zver(0, Ict)
            yint = Vis3s_mh_32_seloc(punseL).Yver(0, Ict)
            Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
            If ritorno = 0 Then Exit Sub
            Ict = Ict + 1
        Next
    End Sub
    ''' <summary>
    ''' Same position matching as for the C profile, over the pairs (2,3), (4,5) and (6,7); the
    ''' search returns once raw 7 is found.
    ''' </summary>
    Sub Vis3d_mh_51_meshasez_LU_sezesplosa_nroverraccordo(ByVal punsez As Integer, ByVal punseL As Integer, ByRef nroversup As Integer, ByRef nrovercen As Integer, ByRef nroverinf As Integer)
        Dim ivpar As Integer

        For Lo1 As Integer = 0 To Vis3d_db_31_sezioni_nroVer(punsez, 0) - 1
            For j As Integer = 0 To Vis3s_mh_32_seloc(punseL).nroVer(0) - 1
                If VarieBanali.lunghezza_segmento_piano_(Vis3d_db_31_sezioni_Zver(punsez, 0, Lo1), Vis3d_db_31_sezioni_Yver(punsez, 0, Lo1),
                                             Vis3s_mh_32_seloc(punseL).Zver(0, j), Vis3s_mh_32_seloc(punseL).Yver(0, j)) < NULLOLOC_geometria Then
                    If Lo1 = 2 Then
                        ivpar = j
                    ElseIf Lo1 = 3 Then
                        nroversup = j - ivpar - 1
                    End If
                    If Lo1 = 4 Then
                        ivpar = j
                    ElseIf Lo1 = 5 Then
                        nrovercen = j - ivpar - 1
                    End If
                    If Lo1 = 6 Then
                        ivpar = j
                    ElseIf Lo1 = 7 Then
                        nroverinf = j - ivpar - 1
                        Exit Sub
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Maps a raw L corner to its expanded index. With nvs = 1, nvc = 2 and nvi = 3: 3→4, 5→8,
    ''' 7→13.
    ''' </summary>
    Function Vis3d_mh_51_meshasez_LU_sezesplosa_punver_(ByVal punverbase As Integer, ByVal nvs As Integer, ByVal nvc As Integer, ByVal nvi As Integer, ByVal punseL As Integer) As Integer
        If punverbase <= 2 Then
            Return punverbase
        ElseIf punverbase <= 4 Then
            Return punverbase + nvs
        ElseIf punverbase <= 6 Then
            Return punverbase + nvs + nvc
        Else
            Return punverbase + nvs + nvc + nvi
        End If
    End Function
    ''' <summary>
    ''' Triangulates an I-shaped profile: twelve fixed triangles over raw corners 0..15, using two
    ''' midpoints as extra apexes, plus four fans over runs of equal length that the expansion adds
    ''' after corners 2, 4, 10 and 12.
    ''' </summary>
    Sub Vis3d_mh_51_meshasez_IPE_principale(ByVal punest As Integer, ByVal punseL As Integer, ByRef ritorno As Integer)
        Dim IV As Integer, ID1ex As Integer
        Dim ycen As Double, zcen As Double, zext As Double, yext As Double, zint As Double, yint As Double, zc2 As Double, yc2 As Double, yc3 As Double, zc3 As Double

        ID1ex = Vis3d_db_31_estrusi_punse1(punest)
        If Vis3d_db_31_sezioni_nroVer(ID1ex, 0) <> VIS3D_MH_30_NUMEROVERTICI_PROFILI_IPE Then
            MsgBox("Sezione tipo IPE non valida.", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (12) - SEZIONE IPE")
            ritorno = 0
            Exit Sub
        End If

        ' (zc3, yc3) is the midpoint of raw corners 7 and 8, and (zc2, yc2) the midpoint of
        ' corners 0 and 15; neither point is a section vertex.
        zc3 = (Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(7, punseL)) +
            Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(8, punseL))) / 2
        yc3 = (Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(7, punseL)) +
            Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(8, punseL))) / 2
        zc2 = (Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(0, punseL)) +
            Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(15, punseL))) / 2
        yc2 = (Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(0, punseL)) +
            Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(15, punseL))) / 2

        ' The fixed triangles are (7,5,6), (7,c3,5), (4,c3,11), (10,c3,8), (8,9,10), (4,11,3),
        ' (3,11,12), (0,1,2), (2,c2,0), (12,c2,3), (15,c2,13) and (13,14,15).
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(7, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(7, punseL))
        zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(5, punseL))
        yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(5, punseL))
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(6, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(6, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(7, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(7, punseL))
        zext = zc3
        yext = yc3
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(5, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(5, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(4, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(4, punseL))
        zext = zc3
        yext = yc3
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(11, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(11, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        ' The contour constant equals 10 and serves here as raw corner index 10.
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, punseL))
        zext = zc3
        yext = yc3
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(8, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(8, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(8, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(8, punseL))
        zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(9, punseL))
        yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(9, punseL))
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(4, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(4, punseL))
        zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(11, punseL))
        yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(11, punseL))
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(3, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(3, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(3, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(3, punseL))
        zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(11, punseL))
        yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(11, punseL))
        ' The C vertex-count constant equals 12 and serves here as raw corner index 12.
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(VIS3D_MH_30_NUMEROVERTICI_PROFILI_C, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(VIS3D_MH_30_NUMEROVERTICI_PROFILI_C, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(0, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(0, punseL))
        zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(1, punseL))
        yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(1, punseL))
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(2, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(2, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(2, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(2, punseL))
        zext = zc2
        yext = yc2
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(0, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(0, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(VIS3D_MH_30_NUMEROVERTICI_PROFILI_C, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(VIS3D_MH_30_NUMEROVERTICI_PROFILI_C, punseL))
        zext = zc2
        yext = yc2
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(3, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(3, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(15, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(15, punseL))
        zext = zc2
        yext = yc2
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(13, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(13, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(13, punseL))
        ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(13, punseL))
        zext = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(14, punseL))
        yext = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(14, punseL))
        zint = Vis3s_mh_32_seloc(punseL).Zver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(15, punseL))
        yint = Vis3s_mh_32_seloc(punseL).Yver(0, Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(15, punseL))
        Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
        If ritorno = 0 Then Exit Sub
        '-----------------------------------------------
        Dim Ict As Integer = Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(4, punseL)
        ' Each fan adds run length + 1 triangles: over 4→5 and 10→11 with apex (zc3, yc3), and
        ' over 12→13 and 2→3 with apex (zc2, yc2).
        For IV = 0 To Vis3d_mh_51_meshasez_IPE_sezesplosa_nroverraccordo_(punseL)
            zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Ict + 1)
            ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Ict + 1)
            zext = zc3
            yext = yc3
            zint = Vis3s_mh_32_seloc(punseL).Zver(0, Ict)
            yint = Vis3s_mh_32_seloc(punseL).Yver(0, Ict)
            Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
            If ritorno = 0 Then Exit Sub
            Ict = Ict + 1
        Next

        Ict = Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI, punseL)
        For IV = 0 To Vis3d_mh_51_meshasez_IPE_sezesplosa_nroverraccordo_(punseL)
            zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Ict + 1)
            ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Ict + 1)
            zext = zc3
            yext = yc3
            zint = Vis3s_mh_32_seloc(punseL).Zver(0, Ict)
            yint = Vis3s_mh_32_seloc(punseL).Yver(0, Ict)
            Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
            If ritorno = 0 Then Exit Sub
            Ict = Ict + 1
        Next
        '--------------------------------------------
        Ict = Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(VIS3D_MH_30_NUMEROVERTICI_PROFILI_C, punseL)
        For IV = 0 To Vis3d_mh_51_meshasez_IPE_sezesplosa_nroverraccordo_(punseL)
            zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Ict + 1)
            ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Ict + 1)
            zext = zc2
            yext = yc2
            zint = Vis3s_mh_32_seloc(punseL).Zver(0, Ict)
            yint = Vis3s_mh_32_seloc(punseL).Yver(0, Ict)
            Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
            If ritorno = 0 Then Exit Sub
            Ict = Ict + 1
        Next

        Ict = Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(2, punseL)
        For IV = 0 To Vis3d_mh_51_meshasez_IPE_sezesplosa_nroverraccordo_(punseL)
            zcen = Vis3s_mh_32_seloc(punseL).Zver(0, Ict + 1)
            ycen = Vis3s_mh_32_seloc(punseL).Yver(0, Ict + 1)
            zext = zc2
            yext = yc2
            zint = Vis3s_mh_32_seloc(punseL).Zver(0, Ict)
            yint = Vis3s_mh_32_seloc(punseL).Yver(0, Ict)
            Vis3d_mh_51_mesh_inseriscitriangolo(zcen, ycen, zext, yext, zint, yint, ritorno)
            If ritorno = 0 Then Exit Sub
            Ict = Ict + 1
        Next
    End Sub
    ''' <summary>
    ''' The run length is taken from the expanded vertex count alone, as the extra vertices split
    ''' evenly over four runs: 28 vertices give (28 − 16) / 4 = 3.
    ''' </summary>
    Function Vis3d_mh_51_meshasez_IPE_sezesplosa_nroverraccordo_(ByVal punseL As Integer) As Integer
        Return CInt((Vis3s_mh_32_seloc(punseL).nroVer(0) - VIS3D_MH_30_NUMEROVERTICI_PROFILI_IPE) / 4)
    End Function
    ''' <summary>
    ''' Maps a raw I-profile corner to its expanded index, with n extra vertices after corners 2, 4,
    ''' 10 and 12. With n = 3: 3→6, 7→13, 11→20 and 15→27, the last of 28 vertices.
    ''' </summary>
    Function Vis3d_mh_51_meshasez_IPE_sezesplosa_punver_(ByVal punverbase As Integer, ByVal punseL As Integer) As Integer
        If punverbase <= 2 Then
            Return punverbase
        ElseIf punverbase <= 4 Then
            Return punverbase + Vis3d_mh_51_meshasez_IPE_sezesplosa_nroverraccordo_(punseL)
        ElseIf punverbase <= VIS3D_MH_30_SEZIOLOCALEMAXCONTORNI Then
            Return punverbase + 2 * Vis3d_mh_51_meshasez_IPE_sezesplosa_nroverraccordo_(punseL)
        ElseIf punverbase <= VIS3D_MH_30_NUMEROVERTICI_PROFILI_C Then
            Return punverbase + 3 * Vis3d_mh_51_meshasez_IPE_sezesplosa_nroverraccordo_(punseL)
        Else
            Return punverbase + 4 * Vis3d_mh_51_meshasez_IPE_sezesplosa_nroverraccordo_(punseL)
        End If
    End Function
    ''' <summary>
    ''' Places the current local 2D mesh as an end cap at station 0 (posest 0) or station N, turning
    ''' each corner into a merged 3D point. The local mesh must already hold that end's
    ''' triangulation.
    ''' </summary>
    Public Sub Vis3d_mh_51_inserisci_mesh_sezione(ByVal punest As Integer, ByVal posest As Integer, ByRef ritorno As Integer)
        Dim IVp As Integer, IC As Integer
        Dim Pcon(2) As Double, ColorIndx As Integer, vetluce(2) As Double
        Dim vers() As Double

        ritorno = 1
        ' The start cap's vector is the station X axis at length −1, pointing away from the
        ' extrusion; the end cap's points along X.
        If posest = 0 Then
            ColorIndx = Vis3d_db_31_estrusi_colini(punest)
            IC = 0
            vers = {Vis3s_mh_32_conci_versX(IC, 0), Vis3s_mh_32_conci_versX(IC, 1), Vis3s_mh_32_conci_versX(IC, 2)}
            copia_vettore_e_fissa_lunghezza(vers, vetluce, -1)
        Else
            ColorIndx = Vis3d_db_31_estrusi_colfin(punest)
            IC = Vis3s_mh_32_conci_numero
            vers = {Vis3s_mh_32_conci_versX(IC, 0), Vis3s_mh_32_conci_versX(IC, 1), Vis3s_mh_32_conci_versX(IC, 2)}
            copia_vettore_e_fissa_lunghezza(vers, vetluce, +1)
        End If
        ' A cap colour of 1 means the lateral colour is used, and 2 means no cap, returning with
        ' ritorno = 1 so the caller carries on. Other values are stored as they are.
        If ColorIndx = 1 Then
            ColorIndx = Vis3d_db_31_estrusi_collat(punest)
        ElseIf ColorIndx = 2 Then
            Exit Sub
        End If
        For IE As Integer = 0 To Vis3s_mh_32_mhloc.nroele - 1
            ' The count is raised before the corners are filled, so each failure path below has to
            ' lower it again.
            If Vis3d_mh_31_tri_numero >= VIS3D_MH_30_MAXELEMENTI Then
                MsgBox("E' stato raggiunto il numero massimo di elementi triangolari.", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (1) - ESTRUSI")
                ritorno = 0
                Exit Sub
            Else
                Vis3d_mh_31_tri_numero = Vis3d_mh_31_tri_numero + 1
            End If
            For ID As Integer = 0 To 2
                ' Maps the local corner at the cap's station, including any end-cut shift of a
                ' straight extrusion.
                Vis3d_mh_51_mesh_sezione_coord_concio_3d(punest, IC, Vis3s_mh_32_mhloc.Zcoor(IE, ID), Vis3s_mh_32_mhloc.Ycoor(IE, ID), Pcon)
                Vis3d_mh_31_tri_puncor(Vis3d_mh_31_tri_numero - 1, ID) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon, ritorno)
                ' A full coordinate list undoes the half-built triangle and stops with ritorno =
                ' 0.
                If ritorno = 0 Then
                    Vis3d_mh_31_tri_numero = Vis3d_mh_31_tri_numero - 1
                    ritorno = 0
                    Exit Sub
                End If

                Vis3d_mh_31_tri_vetluce(Vis3d_mh_31_tri_numero - 1, ID) = vetluce(ID)
            Next
            ' Swapping corners 0 and 2 reverses the end cap's winding relative to the start cap,
            ' to match its opposite vector.
            If posest = 1 Then
                ' deve ruotare in senso orario
                VarieBanali.scambio(Vis3d_mh_31_tri_puncor(Vis3d_mh_31_tri_numero - 1, 0), Vis3d_mh_31_tri_puncor(Vis3d_mh_31_tri_numero - 1, 2))
            End If
            Vis3d_mh_31_tri_colore(Vis3d_mh_31_tri_numero - 1) = ColorIndx
            Vis3d_mh_31_tri_info(Vis3d_mh_31_tri_numero - 1) = "non_presente"

            ' Each triangle edge becomes a line in the wrap order 0→1, 1→2, 2→0; shared edges are
            ' added once per triangle.
            If Vis3d_mh_32_lineinternesezione = 1 Then
                For IT As Integer = 0 To 2
                    If IT = 2 Then
                        IVp = 0
                    Else
                        IVp = IT + 1
                    End If
                    If Vis3d_mh_31_lin_numero >= VIS3D_MH_30_MAXLINEE Then
                        MsgBox("E' stato raggiunto il numero massimo di linee.", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (13) - SEZIONE")
                        ritorno = 0
                        Exit Sub
                    Else
                        Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero + 1
                    End If
                    Vis3d_mh_31_lin_puncor(Vis3d_mh_31_lin_numero - 1, 0) = Vis3d_mh_31_tri_puncor(Vis3d_mh_31_tri_numero - 1, IT)
                    Vis3d_mh_31_lin_puncor(Vis3d_mh_31_lin_numero - 1, 1) = Vis3d_mh_31_tri_puncor(Vis3d_mh_31_tri_numero - 1, IVp)
                    Vis3d_mh_31_lin_colore(Vis3d_mh_31_lin_numero - 1) = Color.Black.ToArgb
                    Vis3d_mh_31_lin_info(Vis3d_mh_31_lin_numero - 1) = "non_presente"
                Next
            End If

        Next
    End Sub
    ''' <summary>
    ''' Builds the lateral surface of segment pconcio: every edge of slot 3 at station pconcio and
    ''' the matching edge of slot 4 at station pconcio + 1 form a quad of two triangles, plus
    ''' outline lines.
    ''' </summary>
    Private Sub Vis3d_mh_51_inserisci_mesh_contorno(ByVal punest As Integer, ByVal pconcio As Integer, ByRef ritorno As Integer)
        Dim Pcon0(2) As Double, Pcon1(2) As Double, Pcon2(2) As Double, Pcon3(2) As Double
        Dim vet1(2) As Double, vet2(2) As Double, versorenorm(2) As Double, ColorIndx As Integer
        Dim IVp As Integer

        ritorno = 1
        ColorIndx = Vis3d_db_31_estrusi_collat(punest)
        ' Quads pair vertices by index, so both slots must have equal contour and vertex counts;
        ' otherwise the code jumps to the shared error exit.
        If Vis3s_mh_32_seloc(3).nroCon <> Vis3s_mh_32_seloc(4).nroCon Then
            GoTo errconto
        Else
            For IC As Integer = 0 To Vis3s_mh_32_seloc(3).nroCon - 1
                If Vis3s_mh_32_seloc(3).nroVer(IC) <> Vis3s_mh_32_seloc(4).nroVer(IC) Then
                    GoTo errconto
                End If
                For j As Integer = 0 To Vis3s_mh_32_seloc(3).nroVer(IC) - 1
                    If j = Vis3s_mh_32_seloc(3).nroVer(IC) - 1 Then
                        IVp = 0
                    Else
                        IVp = j + 1
                    End If
                    ' Two triangles are added per edge, hence the limit minus one.
                    If Vis3d_mh_31_tri_numero >= VIS3D_MH_30_MAXELEMENTI - 1 Then
                        MsgBox("E' stato raggiunto il numero massimo di elementi triangolari.", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (2) - ESTRUSI")
                        ritorno = 0
                        Exit Sub

                    Else
                        ' P0 and P1 are the edge ends on the segment's start section, and P2 and
                        ' P3 the same edge on its end section.
                        Vis3d_mh_51_mesh_sezione_coord_concio_3d(punest, pconcio, Vis3s_mh_32_seloc(3).Zver(IC, j), Vis3s_mh_32_seloc(3).Yver(IC, j), Pcon0)
                        Vis3d_mh_51_mesh_sezione_coord_concio_3d(punest, pconcio, Vis3s_mh_32_seloc(3).Zver(IC, IVp), Vis3s_mh_32_seloc(3).Yver(IC, IVp), Pcon1)
                        Vis3d_mh_51_mesh_sezione_coord_concio_3d(punest, pconcio + 1, Vis3s_mh_32_seloc(4).Zver(IC, j), Vis3s_mh_32_seloc(4).Yver(IC, j), Pcon2)
                        Vis3d_mh_51_mesh_sezione_coord_concio_3d(punest, pconcio + 1, Vis3s_mh_32_seloc(4).Zver(IC, IVp), Vis3s_mh_32_seloc(4).Yver(IC, IVp), Pcon3)
                        sottrazione(Pcon1, Pcon0, vet1)
                        sottrazione(Pcon2, Pcon0, vet2)
                        ' The face normal is (P2 − P0) × (P1 − P0), made unit length, and both
                        ' triangles of the quad share it.
                        ProdottoVettoriale(vet2, vet1, versorenorm)
                        VersoreDaVettore(versorenorm)

                        ' The quad is stored as triangles (P2, P1, P0) and (P2, P3, P1), split
                        ' along P1–P2.
                        Vis3d_mh_31_tri_numero = Vis3d_mh_31_tri_numero + 1
                        Vis3d_mh_31_tri_puncor(Vis3d_mh_31_tri_numero - 1, 0) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon2, ritorno)
                        If ritorno = 0 Then
                            Vis3d_mh_31_tri_numero = Vis3d_mh_31_tri_numero - 1
                            ritorno = 0
                            Exit Sub
                        End If
                        Vis3d_mh_31_tri_puncor(Vis3d_mh_31_tri_numero - 1, 1) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon1, ritorno)
                        If ritorno = 0 Then
                            Vis3d_mh_31_tri_numero = Vis3d_mh_31_tri_numero - 1
                            ritorno = 0
                            Exit Sub
                        End If
                        Vis3d_mh_31_tri_puncor(Vis3d_mh_31_tri_numero - 1, 2) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon0, ritorno)
                        If ritorno = 0 Then
                            Vis3d_mh_31_tri_numero = Vis3d_mh_31_tri_numero - 1
                            ritorno = 0
                            Exit Sub
                        End If
                        Vis3d_mh_31_tri_vetluce(Vis3d_mh_31_tri_numero - 1, 0) = versorenorm(0)
                        Vis3d_mh_31_tri_vetluce(Vis3d_mh_31_tri_numero - 1, 1) = versorenorm(1)
                        Vis3d_mh_31_tri_vetluce(Vis3d_mh_31_tri_numero - 1, 2) = versorenorm(2)
                        Vis3d_mh_31_tri_colore(Vis3d_mh_31_tri_numero - 1) = ColorIndx
                        Vis3d_mh_31_tri_info(Vis3d_mh_31_tri_numero - 1) = "non_presente"

                        Vis3d_mh_31_tri_numero = Vis3d_mh_31_tri_numero + 1
                        Vis3d_mh_31_tri_puncor(Vis3d_mh_31_tri_numero - 1, 0) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon2, ritorno)
                        If ritorno = 0 Then
                            Vis3d_mh_31_tri_numero = Vis3d_mh_31_tri_numero - 1
                            ritorno = 0
                            Exit Sub
                        End If
                        Vis3d_mh_31_tri_puncor(Vis3d_mh_31_tri_numero - 1, 1) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon3, ritorno)
                        If ritorno = 0 Then
                            Vis3d_mh_31_tri_numero = Vis3d_mh_31_tri_numero - 1
                            ritorno = 0
                            Exit Sub
                        End If
                        Vis3d_mh_31_tri_puncor(Vis3d_mh_31_tri_numero - 1, 2) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon1, ritorno)
                        If ritorno = 0 Then
                            Vis3d_mh_31_tri_numero = Vis3d_mh_31_tri_numero - 1
                            ritorno = 0
                            Exit Sub
                        End If
                        Vis3d_mh_31_tri_vetluce(Vis3d_mh_31_tri_numero - 1, 0) = versorenorm(0)
                        Vis3d_mh_31_tri_vetluce(Vis3d_mh_31_tri_numero - 1, 1) = versorenorm(1)
                        Vis3d_mh_31_tri_vetluce(Vis3d_mh_31_tri_numero - 1, 2) = versorenorm(2)
                        Vis3d_mh_31_tri_colore(Vis3d_mh_31_tri_numero - 1) = ColorIndx
                        Vis3d_mh_31_tri_info(Vis3d_mh_31_tri_numero - 1) = "non_presente"

                        ' Up to three lines can follow for this edge, hence the limit minus three.
                        If Vis3d_mh_31_lin_numero >= VIS3D_MH_30_MAXLINEE - 3 Then
                            MsgBox("E' stato raggiunto il numero massimo di elementi linea.", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (3) - ESTRUSI")
                            ritorno = 0
                            Exit Sub
                        End If
                        ' A line along the extrusion from vertex j is drawn only where
                        ' SezBan_cond.sezesp_vertice_raccordato_ returns 0 for that vertex.
                        If SezBan_cond.sezesp_vertice_raccordato_(Vis3s_mh_32_seloc(3).nroCon, Vis3s_mh_32_seloc(3).nroVer, Vis3s_mh_32_seloc(3).Rver, IC, j) = 0 Then
                            Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero + 1
                            Vis3d_mh_31_lin_puncor(Vis3d_mh_31_lin_numero - 1, 0) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon0, ritorno)
                            If ritorno = 0 Then
                                Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero - 1
                                ritorno = 0
                                Exit Sub
                            End If
                            Vis3d_mh_31_lin_puncor(Vis3d_mh_31_lin_numero - 1, 1) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon2, ritorno)
                            If ritorno = 0 Then
                                Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero - 1
                                ritorno = 0
                                Exit Sub
                            End If
                            Vis3d_mh_31_lin_colore(Vis3d_mh_31_lin_numero - 1) = Color.Black.ToArgb
                            Vis3d_mh_31_lin_info(Vis3d_mh_31_lin_numero - 1) = "non_presente"
                        End If
                        ' On the first segment only, and only if the start cap is not suppressed
                        ' (colour 2), the edge is outlined on the start section.
                        If Vis3d_db_31_estrusi_colini(punest) <> 2 And pconcio = 0 Then
                            Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero + 1
                            Vis3d_mh_31_lin_puncor(Vis3d_mh_31_lin_numero - 1, 0) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon0, ritorno)
                            If ritorno = 0 Then
                                Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero - 1
                                ritorno = 0
                                Exit Sub
                            End If
                            Vis3d_mh_31_lin_puncor(Vis3d_mh_31_lin_numero - 1, 1) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon1, ritorno)
                            If ritorno = 0 Then
                                Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero - 1
                                ritorno = 0
                                Exit Sub
                            End If
                            Vis3d_mh_31_lin_colore(Vis3d_mh_31_lin_numero - 1) = Color.Black.ToArgb
                            Vis3d_mh_31_lin_info(Vis3d_mh_31_lin_numero - 1) = "non_presente"
                        End If
                        ' Likewise, the last segment outlines the edge on the end section unless
                        ' the end cap is suppressed.
                        If Vis3d_db_31_estrusi_colfin(punest) <> 2 And pconcio = Vis3s_mh_32_conci_numero - 1 Then
                            Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero + 1
                            Vis3d_mh_31_lin_puncor(Vis3d_mh_31_lin_numero - 1, 0) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon2, ritorno)
                            If ritorno = 0 Then
                                Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero - 1
                                ritorno = 0
                                Exit Sub
                            End If
                            Vis3d_mh_31_lin_puncor(Vis3d_mh_31_lin_numero - 1, 1) = Vis3d_mh_51_mesh_puncoor_3d_(Pcon3, ritorno)
                            If ritorno = 0 Then
                                Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero - 1
                                ritorno = 0
                                Exit Sub
                            End If
                            Vis3d_mh_31_lin_colore(Vis3d_mh_31_lin_numero - 1) = Color.Black.ToArgb
                            Vis3d_mh_31_lin_info(Vis3d_mh_31_lin_numero - 1) = "non_presente"
                        End If
                    End If
                Next
            Next
        End If
        Exit Sub
' A count mismatch between slots 3 and 4 ends here with a message and ritorno = 0.
errconto:
        MsgBox("Sezione iniziale non coerente con quella finale.", MsgBoxStyle.Critical, "GENERAZIONE MESH (4) - ESTRUSI")
        ritorno = 0
    End Sub
#End Region


#Region "MESHATURA LINEE LUNGHE"
    ''' <summary>
    ''' Draws one straight line per raw section vertex from the start point to the end point of the
    ''' extrusion, using the base frame and both end cuts.
    ''' </summary>
    Private Sub Vis3d_mh_51_inserisci_mesh_linee_long(ByVal punest As Integer, ByRef ritorno As Integer)
        Dim colore As Integer = System.Drawing.Color.Black.ToArgb
        Dim P0(2) As Double, P1(2) As Double

        ritorno = 1
        Dim puninis As Integer
        Dim punfins As Integer
        puninis = Vis3d_db_31_estrusi_punse1(punest)
        punfins = Vis3d_db_31_estrusi_punse2(punest)
        ' With no end section, the start section supplies both ends.
        If punfins = -1 Then punfins = puninis
        If Vis3d_db_31_sezioni_nroCon(puninis) <> Vis3d_db_31_sezioni_nroCon(punfins) Then
            GoTo errconto
        Else
            For Icn As Integer = 0 To Vis3d_db_31_sezioni_nroCon(puninis) - 1
                If Vis3d_db_31_sezioni_nroVer(puninis, Icn) <> Vis3d_db_31_sezioni_nroVer(punfins, Icn) Then
                    GoTo errconto
                End If
                For Iv As Integer = 0 To Vis3d_db_31_sezioni_nroVer(puninis, Icn) - 1
                    ' VB's And binds tighter than Or, so every vertex of CIRCOLARE and
                    ' TUBO_CIRCOLARE sections is skipped, and for SEMICIRCOLARE only vertices 0
                    ' and 2. The type comes from slot 0.
                    If Not (Vis3s_mh_32_seloc(0).tipo = "CIRCOLARE" Or
                        Vis3s_mh_32_seloc(0).tipo = "TUBO_CIRCOLARE" Or
                        Vis3s_mh_32_seloc(0).tipo = "SEMICIRCOLARE" _
                    And (Iv = 0 Or Iv = 2)) Then
                        If Vis3d_mh_31_lin_numero >= VIS3D_MH_30_MAXLINEE - 1 Then
                            MsgBox("E' stato raggiunto il numero massimo di elementi linea.", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (5) - ESTRUSI")
                            ritorno = 0
                            Exit Sub
                        End If
                        ' Both ends are mapped from the raw record coordinates, not from the
                        ' expanded slots.
                        Vis3d_mh_51_mesh_sezione_coordinate_3d(punest, 0, Vis3d_db_31_sezioni_Zver(puninis, Icn, Iv), Vis3d_db_31_sezioni_Yver(puninis, Icn, Iv), P0)
                        Vis3d_mh_51_mesh_sezione_coordinate_3d(punest, 1, Vis3d_db_31_sezioni_Zver(punfins, Icn, Iv), Vis3d_db_31_sezioni_Yver(punfins, Icn, Iv), P1)
                        Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero + 1
                        Vis3d_mh_31_lin_puncor(Vis3d_mh_31_lin_numero - 1, 0) = Vis3d_mh_51_mesh_puncoor_3d_(P0, ritorno)
                        If ritorno = 0 Then
                            Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero - 1
                            ritorno = 0
                            Exit Sub
                        End If
                        Vis3d_mh_31_lin_puncor(Vis3d_mh_31_lin_numero - 1, 1) = Vis3d_mh_51_mesh_puncoor_3d_(P1, ritorno)
                        If ritorno = 0 Then
                            Vis3d_mh_31_lin_numero = Vis3d_mh_31_lin_numero - 1
                            ritorno = 0
                            Exit Sub
                        End If
                        Vis3d_mh_31_lin_colore(Vis3d_mh_31_lin_numero - 1) = colore
                        Vis3d_mh_31_lin_info(Vis3d_mh_31_lin_numero - 1) = "non_presente"
                    End If
                Next
            Next
        End If
        Exit Sub
errconto:
        MsgBox("Sezione iniziale non coerente con quella finale.", MsgBoxStyle.Critical, "GENERAZIONE MESH (6) - ESTRUSI - LINEE CONTORNO")
        ritorno = 0
    End Sub
#End Region


#Region "SUBROUTINES GERARCHIA BASSA"
    ''' <summary>
    ''' Returns the index of a stored point within the tolerance on each axis separately, or appends
    ''' the point. For example (1, 2, 3.00005) reuses a stored (1, 2, 3). The scan is linear in the
    ''' current count.
    ''' </summary>
    Private Function Vis3d_mh_51_mesh_puncoor_3d_(ByVal p0() As Double, ByRef ritorno As Integer) As Integer
        ritorno = 1
        For IC As Integer = 0 To Vis3d_mh_31_nrocor - 1
            If (Math.Abs(Vis3d_mh_31_Xcoord(IC) - p0(0)) < NULLOLOC_geometria) AndAlso
            (Math.Abs(Vis3d_mh_31_Ycoord(IC) - p0(1)) < NULLOLOC_geometria) AndAlso
            (Math.Abs(Vis3d_mh_31_Zcoord(IC) - p0(2)) < NULLOLOC_geometria) Then
                Return IC
            End If
        Next
        ' A full list returns index 0 with ritorno = 0; callers must check ritorno and not use
        ' that index.
        If Vis3d_mh_31_nrocor >= VIS3D_MH_30_MAXCOORDINATE Then
            MsgBox("E' stato raggiunto il numero massimo di coordinate 3D (" & VIS3D_MH_30_MAXCOORDINATE & ")", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (7) - ESTRUSI")
            ritorno = 0
            Return 0
        End If
        Vis3d_mh_31_nrocor = Vis3d_mh_31_nrocor + 1
        Vis3d_mh_31_Xcoord(Vis3d_mh_31_nrocor - 1) = p0(0)
        Vis3d_mh_31_Ycoord(Vis3d_mh_31_nrocor - 1) = p0(1)
        Vis3d_mh_31_Zcoord(Vis3d_mh_31_nrocor - 1) = p0(2)
        Return Vis3d_mh_31_nrocor - 1
    End Function
    ''' <summary>
    ''' Maps a section point (z, y) to 3D at station pconcio and writes it into P0. Arrays are
    ''' references in VB, so the ByVal P0 is the caller's array.
    ''' </summary>
    Private Sub Vis3d_mh_51_mesh_sezione_coord_concio_3d(ByVal punest As Integer, ByVal pconcio As Integer, ByVal zsez2d As Double, ByVal ysez2d As Double, ByVal P0() As Double)
        Dim coorx As Double = 0, coorz As Double = 0, coory As Double = 0
        Dim vers(2) As Double, vers2(2) As Double, vers3(2) As Double
        Dim versx() As Double, versz() As Double, versy() As Double

        ' The local names are swapped: versz holds the station's Y axis and versy its Z axis.
        ' Section y runs along station Y and section z along station −Z.
        versx = {Vis3s_mh_32_conci_versX(pconcio, 0), Vis3s_mh_32_conci_versX(pconcio, 1), Vis3s_mh_32_conci_versX(pconcio, 2)}
        versz = {Vis3s_mh_32_conci_versY(pconcio, 0), Vis3s_mh_32_conci_versY(pconcio, 1), Vis3s_mh_32_conci_versY(pconcio, 2)}
        versy = {Vis3s_mh_32_conci_versZ(pconcio, 0), Vis3s_mh_32_conci_versZ(pconcio, 1), Vis3s_mh_32_conci_versZ(pconcio, 2)}
        P0(0) = Vis3s_mh_32_conci_coord(pconcio, 0)
        P0(1) = Vis3s_mh_32_conci_coord(pconcio, 1)
        P0(2) = Vis3s_mh_32_conci_coord(pconcio, 2)
        ' End-cut rotations apply only to straight extrusions at stations 0 and N; with N = 1
        ' these are its two ends, and arcs get no cut.
        If Vis3d_db_31_estrusi_tipo(punest) = 0 Then
            If pconcio = 0 Then
                coorz = Vis3d_db_31_estrusi_rotaz1(punest, 0)
                coory = Vis3d_db_31_estrusi_rotaz1(punest, 1)
            ElseIf pconcio = Vis3s_mh_32_conci_numero Then
                coorz = Vis3d_db_31_estrusi_rotaz2(punest, 0)
                coory = Vis3d_db_31_estrusi_rotaz2(punest, 1)
            End If
        End If
        copia_vettore_e_fissa_lunghezza(versz, vers2, ysez2d)
        copia_vettore_e_fissa_lunghezza(versy, vers3, -zsez2d)
        somma(P0, vers2, P0)
        somma(P0, vers3, P0)
        If Vis3d_db_31_estrusi_tipo(punest) = 0 Then
            ' The shift along X is −y·tan(rotation 0) + z·tan(rotation 1), in degrees. For example
            ' y = 10, z = 0 and 45° give −10, moving the point 10 units back along the station's X
            ' axis.
            coorx = (-ysez2d) * Math.Tan(VarieBanali.angoloDaGradiARad_(coorz)) + (zsez2d) * Math.Tan(VarieBanali.angoloDaGradiARad_(coory))

            If Math.Abs(coorx) > NULLOLOC_geometria Then
                copia_vettore_e_fissa_lunghezza(versx, vers, coorx)
                somma(P0, vers, P0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as the station version but from the base frame and the stored end points, and
    ''' the end cut applies to both extrusion types.
    ''' </summary>
    Private Sub Vis3d_mh_51_mesh_sezione_coordinate_3d(ByVal punest As Integer, ByVal posest As Integer, ByVal zsez2d As Double, ByVal ysez2d As Double, ByVal P0() As Double)
        Dim Rotast As Double, Rotse As Double, coorx As Double
        Dim vers(2) As Double, vers2(2) As Double, vers3(2) As Double

        If posest = 0 Then
            P0(0) = Vis3d_db_31_estrusi_coord1(punest, 0)
            P0(1) = Vis3d_db_31_estrusi_coord1(punest, 1)
            P0(2) = Vis3d_db_31_estrusi_coord1(punest, 2)
            Rotast = Vis3d_db_31_estrusi_rotaz1(punest, 0)
            Rotse = Vis3d_db_31_estrusi_rotaz1(punest, 1)
        Else
            P0(0) = Vis3d_db_31_estrusi_coord2(punest, 0)
            P0(1) = Vis3d_db_31_estrusi_coord2(punest, 1)
            P0(2) = Vis3d_db_31_estrusi_coord2(punest, 2)
            Rotast = Vis3d_db_31_estrusi_rotaz2(punest, 0)
            Rotse = Vis3d_db_31_estrusi_rotaz2(punest, 1)
        End If

        copia_vettore_e_fissa_lunghezza(Vis3s_mh_32_versoriEstruso.versY, vers2, ysez2d)
        copia_vettore_e_fissa_lunghezza(Vis3s_mh_32_versoriEstruso.versZ, vers3, -zsez2d)
        somma(P0, vers2, P0)
        somma(P0, vers3, P0)
        coorx = -ysez2d * Math.Tan(VarieBanali.angoloDaGradiARad_(Rotast)) + (zsez2d) * Math.Tan(VarieBanali.angoloDaGradiARad_(Rotse))

        If Math.Abs(coorx) > NULLOLOC_geometria Then
            copia_vettore_e_fissa_lunghezza(Vis3s_mh_32_versoriEstruso.versX, vers, coorx)
            somma(P0, vers, P0)
        End If
    End Sub
    ''' <summary>
    ''' Appends one 2D triangle to the local mesh; a full mesh sets ritorno = 0 and adds nothing.
    ''' </summary>
    Private Sub Vis3d_mh_51_mesh_inseriscitriangolo(ByVal z0 As Double, ByVal y0 As Double, ByVal z1 As Double, ByVal y1 As Double, ByVal z2 As Double, ByVal y2 As Double, ByRef ritorno As Integer)
        ritorno = 1
        If Vis3s_mh_32_mhloc.nroele >= VIS3D_MH_30_MAXCOORDINATE Then
            MsgBox("E' stato raggiunto il numero massimo di elementi triangolari.", MsgBoxStyle.Exclamation, "GENERAZIONE MESH (8) - SEZIONE")
            ritorno = 0
        Else
            Vis3s_mh_32_mhloc.nroele = Vis3s_mh_32_mhloc.nroele + 1
            Vis3s_mh_32_mhloc.Zcoor(Vis3s_mh_32_mhloc.nroele - 1, 0) = z0
            Vis3s_mh_32_mhloc.Zcoor(Vis3s_mh_32_mhloc.nroele - 1, 1) = z1
            Vis3s_mh_32_mhloc.Zcoor(Vis3s_mh_32_mhloc.nroele - 1, 2) = z2
            Vis3s_mh_32_mhloc.Ycoor(Vis3s_mh_32_mhloc.nroele - 1, 0) = y0
            Vis3s_mh_32_mhloc.Ycoor(Vis3s_mh_32_mhloc.nroele - 1, 1) = y1
            Vis3s_mh_32_mhloc.Ycoor(Vis3s_mh_32_mhloc.nroele - 1, 2) = y2
        End If
    End Sub

    ''' <summary>
    ''' Copies the contour count, vertex counts, vertices, radii and areas, but not Nset; entries
    ''' past the source counts keep their old values in the destination.
    ''' </summary>
    Private Sub Vis3d_mh_51_sezloc_copia(ByVal punseL_ori As Integer, ByVal punseL_des As Integer)
        Vis3s_mh_32_seloc(punseL_des).descr = Vis3s_mh_32_seloc(punseL_ori).descr
        Vis3s_mh_32_seloc(punseL_des).tipo = Vis3s_mh_32_seloc(punseL_ori).tipo
        Vis3s_mh_32_seloc(punseL_des).nroCon = Vis3s_mh_32_seloc(punseL_ori).nroCon
        For IC As Integer = 0 To Vis3s_mh_32_seloc(punseL_des).nroCon - 1
            Vis3s_mh_32_seloc(punseL_des).Acon(IC) = Vis3s_mh_32_seloc(punseL_ori).Acon(IC)
            Vis3s_mh_32_seloc(punseL_des).nroVer(IC) = Vis3s_mh_32_seloc(punseL_ori).nroVer(IC)
            For j As Integer = 0 To Vis3s_mh_32_seloc(punseL_des).nroVer(IC) - 1
                Vis3s_mh_32_seloc(punseL_des).Zver(IC, j) = Vis3s_mh_32_seloc(punseL_ori).Zver(IC, j)
                Vis3s_mh_32_seloc(punseL_des).Yver(IC, j) = Vis3s_mh_32_seloc(punseL_ori).Yver(IC, j)
                Vis3s_mh_32_seloc(punseL_des).Rver(IC, j) = Vis3s_mh_32_seloc(punseL_ori).Rver(IC, j)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Linear blend of two slots with the same layout; the type and counts come from the first.
    ''' With weight 0.25, each Z = 0.75·Z1 + 0.25·Z2.
    ''' </summary>
    Private Sub Vis3d_mh_51_sezloc_intermedia(ByVal punseL_or1 As Integer, ByVal punseL_or2 As Integer, ByVal punseL_des As Integer, ByVal peso_or2 As Double)
        Dim peso_or1 As Double = 1 - peso_or2
        Vis3s_mh_32_seloc(punseL_des).descr = Vis3s_mh_32_seloc(punseL_or1).descr
        Vis3s_mh_32_seloc(punseL_des).tipo = Vis3s_mh_32_seloc(punseL_or1).tipo
        Vis3s_mh_32_seloc(punseL_des).nroCon = Vis3s_mh_32_seloc(punseL_or1).nroCon
        For IC As Integer = 0 To Vis3s_mh_32_seloc(punseL_des).nroCon - 1
            Vis3s_mh_32_seloc(punseL_des).Acon(IC) = Vis3s_mh_32_seloc(punseL_or1).Acon(IC) * (peso_or1) + Vis3s_mh_32_seloc(punseL_or2).Acon(IC) * peso_or2
            Vis3s_mh_32_seloc(punseL_des).nroVer(IC) = Vis3s_mh_32_seloc(punseL_or1).nroVer(IC)
            For j As Integer = 0 To Vis3s_mh_32_seloc(punseL_des).nroVer(IC) - 1
                Vis3s_mh_32_seloc(punseL_des).Zver(IC, j) = Vis3s_mh_32_seloc(punseL_or1).Zver(IC, j) * (peso_or1) + Vis3s_mh_32_seloc(punseL_or2).Zver(IC, j) * peso_or2
                Vis3s_mh_32_seloc(punseL_des).Yver(IC, j) = Vis3s_mh_32_seloc(punseL_or1).Yver(IC, j) * (peso_or1) + Vis3s_mh_32_seloc(punseL_or2).Yver(IC, j) * peso_or2
                Vis3s_mh_32_seloc(punseL_des).Rver(IC, j) = Vis3s_mh_32_seloc(punseL_or1).Rver(IC, j) * (peso_or1) + Vis3s_mh_32_seloc(punseL_or2).Rver(IC, j) * peso_or2
            Next
        Next
    End Sub
    ''' <summary>
    ''' Computes contour areas and the section centroid by integrating along each edge, taken as the
    ''' line y = Aa·z + bb. Holes count with the sign given by their vertex order.
    ''' </summary>
    Private Sub Vis3d_mh_51_sezloc_baricentro(ByVal punseL As Integer, ByRef Zbar As Double, ByRef Ybar As Double)
        Dim z2 As Double, y2 As Double
        Dim y3 As Double, z3 As Double, Areadiff As Double, yDiffY As Double, AreaTot As Double, Aa As Double, bb As Double

        Ybar = 0 : Zbar = 0 : AreaTot = 0
        For i As Integer = 0 To Vis3s_mh_32_seloc(punseL).nroCon - 1
            Vis3s_mh_32_seloc(punseL).Acon(i) = 0
            For j As Integer = 0 To Vis3s_mh_32_seloc(punseL).nroVer(i) - 1
                z2 = Vis3s_mh_32_seloc(punseL).Zver(i, j)
                y2 = Vis3s_mh_32_seloc(punseL).Yver(i, j)
                If j = Vis3s_mh_32_seloc(punseL).nroVer(i) - 1 Then
                    z3 = Vis3s_mh_32_seloc(punseL).Zver(i, 0)
                    y3 = Vis3s_mh_32_seloc(punseL).Yver(i, 0)
                Else
                    z3 = Vis3s_mh_32_seloc(punseL).Zver(i, j + 1)
                    y3 = Vis3s_mh_32_seloc(punseL).Yver(i, j + 1)
                End If
                ' Vertical edges add nothing to an integral over dz and would divide by zero, so
                ' they are skipped.
                If Math.Abs(z2 - z3) > NULLOLOC_geometria Then
                    Aa = (y3 - y2) / (z3 - z2)
                    bb = y2 - z2 * Aa
                    ' Per edge it adds ∫y dz to the area, ∫y²/2 dz to the Y moment and ∫z·y dz to
                    ' the Z moment. For the square (0,0), (0,2), (2,2), (2,0) only the top edge
                    ' counts, giving area 4 and both moments 4, so the centroid is (1, 1).
                    Areadiff = Aa * ((z3 ^ 2 - z2 ^ 2) / 2) + bb * (z3 - z2)
                    Vis3s_mh_32_seloc(punseL).Acon(i) = Vis3s_mh_32_seloc(punseL).Acon(i) + Areadiff
                    yDiffY = Aa ^ 2 * ((z3 ^ 3 - z2 ^ 3) / 6) + Aa * bb * ((z3 ^ 2 - z2 ^ 2) / 2) + bb ^ 2 * (z3 - z2) / 2
                    Ybar = Ybar + yDiffY
                    yDiffY = Aa * ((z3 ^ 3 - z2 ^ 3) / 3) + bb * ((z3 ^ 2 - z2 ^ 2) / 2)
                    Zbar = Zbar + yDiffY
                End If
            Next
            AreaTot = AreaTot + Vis3s_mh_32_seloc(punseL).Acon(i)
        Next
        ' The total must be positive: listing the same square in reverse gives −4, and the
        ' centroid then falls back to (0, 0).
        If AreaTot > NULLOLOC_geometria Then
            Zbar = Zbar / AreaTot
            Ybar = Ybar / AreaTot
        Else
            Zbar = 0
            Ybar = 0
        End If
    End Sub
#End Region
End Module

Imports Xunit

''' <summary>
''' Modelli 3D scritti nel formato del file che il visualizzatore legge (fileinp), letti, meshati e
''' passati al vertex buffer come fa il programma.
''' </summary>
Public Class MeshaturaTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own temporary file name, because xUnit builds a new instance of the class
    ''' for every test; Dispose then removes that file.
    ''' </summary>
    Private ReadOnly m_file As String = IO.Path.Combine(IO.Path.GetTempPath(), "vis3d_" & Guid.NewGuid.ToString("N") & ".tmp")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The file is deleted only if it exists, because the triangle test never writes it.
        If IO.File.Exists(m_file) Then IO.File.Delete(m_file)
    End Sub

    ''' <summary>Righe di un estruso: tipo 0 retto, 1 arco per il terzo punto p3.</summary>
    Private Shared Function Estruso(ByVal n As Integer, ByVal tipo As Integer, ByVal punse2 As Integer, ByVal colini As Integer,
                                    ByVal p1() As Double, ByVal p2() As Double, ByVal p3() As Double) As String()
        ' Each key is followed by the item index n, then " = value". Section 0 is set for the
        ' start, and punse2 sets the end section: the tests pass -1 to keep one section and 1 for
        ' the second. With colini 2 the start cap is not drawn.
        Dim righe As New List(Of String) From {
            "estrusi_tipo " & n & " = " & tipo, "estrusi_punse1 " & n & " = 0", "estrusi_punse2 " & n & " = " & punse2,
            "estrusi_orient " & n & " = 0", "estrusi_colini " & n & " = " & colini, "estrusi_colfin " & n & " = 1",
            "estrusi_collat " & n & " = -65536", "estrusi_descri " & n & " = trave"}
        ' Each point is written one component per line, indexed n then 0..2. The third point
        ' matters only for an arc; straight members get the origin.
        For i As Integer = 0 To 2
            righe.Add("estrusi_coord1 " & n & " " & i & " = " & p1(i))
            righe.Add("estrusi_coord2 " & n & " " & i & " = " & p2(i))
            righe.Add("estrusi_coord3 " & n & " " & i & " = " & p3(i))
        Next
        Return righe.ToArray()
    End Function

    ''' <summary>Righe di una sezione rettangolare base x altezza centrata.</summary>
    Private Shared Function Rettangolo(ByVal n As Integer, ByVal b As Double, ByVal h As Double) As String()
        Dim righe As New List(Of String) From {
            "sezioni_descr " & n & " = rett", "sezioni_tipo " & n & " = RETTANGOLARE", "sezioni_nroCon " & n & " = 1", "sezioni_nroVer " & n & " 0 = 4"}
        ' The vertices run top-left, top-right, bottom-right, bottom-left around the centre. For
        ' example, b = 20 and h = 10 give (Z, Y) = (-10, 5), (10, 5), (10, -5), (-10, -5).
        Dim z() As Double = {-b / 2, b / 2, b / 2, -b / 2}, y() As Double = {h / 2, h / 2, -h / 2, -h / 2}
        For i As Integer = 0 To 3
            righe.Add("sezioni_ZVer " & n & " 0 " & i & " = " & z(i))
            righe.Add("sezioni_YVer " & n & " 0 " & i & " = " & y(i))
            righe.Add("sezioni_RVer " & n & " 0 " & i & " = 0")
        Next
        Return righe.ToArray()
    End Function

    ''' <summary>Scrive il file, lo legge e lo mesha.</summary>
    Private Sub Mesha(ByVal estrusi()() As String, ByVal sezioni()() As String)
        ' A header and the three view values come first. Each group of records is preceded by its
        ' count line, estrusi_numero before the extrusions and sezioni_numero before the sections.
        Dim righe As New List(Of String) From {
            "DOLMENWIN [QuestoProgramma=non_presente] [Descrizione=file_vis3d] [Oggetto=non_presente] [ReleasePrinera=16] [ReleaseQuestoFile=1]",
            "visual_alfa = 30", "visual_beta = 45", "visual_dist = 5", "estrusi_numero = " & estrusi.Length}
        For Each e As String() In estrusi : righe.AddRange(e) : Next
        righe.Add("sezioni_numero = " & sezioni.Length)
        For Each s As String() In sezioni : righe.AddRange(s) : Next
        IO.File.WriteAllLines(m_file, righe)
        Dim r As Integer
        ' The file must be read before meshing, since the mesh is built from the database just
        ' loaded. Both calls report success as r = 1.
        vis3d_db_50_leggidatabase(m_file, r, 0)
        Assert.Equal(1, r)
        vis3d_mh_50_mesha(r)
        Assert.Equal(1, r)
    End Sub

    ''' <summary>
    ''' The shared origin is used as a start point and as the unused third point of straight
    ''' members; no shown code writes to it.
    ''' </summary>
    Private Shared ReadOnly O() As Double = {0, 0, 0}

    <Fact>
    Public Sub FileModello_MeshatoNeiTriangoliAttesi()
        ' This is a straight member 100 long on X with a 20 x 10 section at both ends.
        Mesha({Estruso(0, 0, -1, 1, O, {100, 0, 0}, O)}, {Rettangolo(0, 20, 10)})

        ' due triangoli per testata e due per ognuna delle quattro facce, sugli otto spigoli
        Assert.Equal(12, Vis3d_mh_31_tri_numero)
        ' There are four section corners at each end, with no duplicates.
        Assert.Equal(8, Vis3d_mh_31_nrocor)
        ' That is 4 edges of each end cap plus the 4 longitudinal edges.
        Assert.Equal(12, Vis3d_mh_31_lin_numero)
        ' Triangles 0 and 1 lie on the start cap at X = 0, and triangles 2 and 3 on the end cap at
        ' X = 100, so the caps come first.
        For ID As Integer = 0 To 2
            Assert.Equal(0.0, Vis3d_mh_31_Xcoord(Vis3d_mh_31_tri_puncor(0, ID)))
            Assert.Equal(100.0, Vis3d_mh_31_Xcoord(Vis3d_mh_31_tri_puncor(2, ID)))
        Next
        ' The first normal component shows that the start cap faces -X and the end cap faces +X.
        Assert.Equal(-1.0, Vis3d_mh_31_tri_vetluce(0, 0))
        Assert.Equal(1.0, Vis3d_mh_31_tri_vetluce(2, 0))
        Assert.Equal(Color.Red.ToArgb, Vis3d_mh_31_tri_colore(0))

        ' vertex buffer: modello centrato e ridotto a 2.5 sulla dimensione massima, triangoli e poi linee
        Dim mx, my_, mz As Double
        ' The largest dimension, 100 along X, is scaled to 2.5, so mx = 2.5 / 100 = 0.025.
        vis3d_dx_50_calcolamoltiplicatori(mx, my_, mz)
        Assert.Equal(0.025, mx, 10)
        ' The buffer holds 3 vertices per triangle followed by 2 per line: 36 + 24 = 60, so line
        ' vertices start at index 36.
        Dim verts = New Vis3d_dx_20_riempi_directX(CSng(mx), CSng(my_), CSng(mz), Color.SkyBlue).GetVerts
        Assert.Equal(12 * 3 + 12 * 2, verts.Length)
        ' Centring on X = 50 gives (0 - 50) × 0.025 = -1.25. The 20 wide side (model Z ±10)
        ' appears on vertex Y as 0.25, and the 10 high side on vertex Z as 0.125.
        Assert.Equal(-1.25F, verts(0).X, 5)
        Assert.Equal(0.25F, Math.Abs(verts(0).Y), 5)
        Assert.Equal(0.125F, Math.Abs(verts(0).Z), 5)
        Assert.Equal(-1.0F, verts(0).Nx)
        ' The first line vertex, index 36, is checked against the model X of the first line point
        ' times mx, and lines are drawn black.
        Assert.Equal(CSng(Vis3d_mh_31_Xcoord(Vis3d_mh_31_lin_puncor(0, 0)) * mx), verts(36).X, 5)
        Assert.Equal(Color.Black.ToArgb, verts(36).Color)
    End Sub

    <Fact>
    Public Sub ModelloDaProgrammaChiamante_SalvatoERiletto()
        ' come lo prepara il programma chiamante: sezione nel primo posto libero, puntatore, estruso
        Dim r As Integer
        ' The same view values as the written header are used, so the reload check on beta means
        ' something.
        vis3d_db_50_reset(30, 45, 5, "prova")
        ' Inserting an identical rectangle again returns the same pointer and leaves the count at
        ' 1, so duplicates are reused rather than added.
        vis3d_db_50_sezione_inserisci_rettangolo(vis3d_db_31_sezioni_numero, 20, 10, r)
        Dim punse As Integer = vis3d_db_50_sezione_puntatore_(r)
        vis3d_db_50_sezione_inserisci_rettangolo(vis3d_db_31_sezioni_numero, 20, 10, r)
        Assert.Equal(punse, vis3d_db_50_sezione_puntatore_(r))
        Assert.Equal(1, vis3d_db_31_sezioni_numero)
        vis3d_db_50_estruso_inserisci(punse, 0, O, {100, 0, 0}, Color.Red.ToArgb, "trave", r)
        ' The model is saved, the database is cleared with the argument-free reset, and the file
        ' is reread; count, view angle and mesh must all survive.
        vis3d_db_50_salvadatabase(m_file, r, 0)
        Assert.Equal(1, r)

        vis3d_db_50_reset()
        vis3d_db_50_leggidatabase(m_file, r, 0)
        Assert.Equal(1, vis3d_db_31_estrusi_numero)
        Assert.Equal(45.0, vis3d_db_31_visual_beta)
        vis3d_mh_50_mesha(r)
        Assert.Equal(12, Vis3d_mh_31_tri_numero)
        Assert.Equal(8, Vis3d_mh_31_nrocor)
    End Sub

    <Fact>
    Public Sub TriangoloDaProgrammaChiamante_SalvatoConLOrigineScelta()
        Dim r As Integer
        vis3d_db_50_reset(30, 45, 5, "prova")
        ' With origin 0 every vertex is shifted by the first one, (10, 20). The first coordinates
        ' become Z = 0, 30, 0 and the second become Y = 0, 0, 40.
        vis3d_db_50_sezione_inserisci_triangolo(0, {10.0, 20.0}, {40.0, 20.0}, {10.0, 60.0}, 0, r)
        Assert.Equal(1, r)
        ' origine 0: il primo vertice va in (0, 0), gli altri lo seguono
        Assert.Equal({0.0, 30.0, 0.0}, {vis3d_db_31_sezioni_Zver(0, 0, 0), vis3d_db_31_sezioni_Zver(0, 0, 1), vis3d_db_31_sezioni_Zver(0, 0, 2)})
        Assert.Equal({0.0, 0.0, 40.0}, {vis3d_db_31_sezioni_Yver(0, 0, 0), vis3d_db_31_sezioni_Yver(0, 0, 1), vis3d_db_31_sezioni_Yver(0, 0, 2)})
    End Sub

    <Fact>
    Public Sub SezioneFinaleDiversa_OgniTestataConLaSuaSezione()
        ' punse2 = 1 puts the second section, 40 x 20, at the end cap.
        Mesha({Estruso(0, 0, 1, 1, O, {100, 0, 0}, O)}, {Rettangolo(0, 20, 10), Rettangolo(1, 40, 20)})
        ' testata iniziale (triangoli 0 e 1) sulla sezione 20 x 10, finale (2 e 3) sulla 40 x 20
        For IT As Integer = 0 To 3
            ' m is the largest |Y| or |Z| among the triangle's three vertices, which is half the
            ' longer side: 10 for 20 x 10 and 20 for 40 x 20.
            Dim m As Double = 0
            For ID As Integer = 0 To 2
                m = Math.Max(m, Math.Abs(Vis3d_mh_31_Ycoord(Vis3d_mh_31_tri_puncor(IT, ID))))
                m = Math.Max(m, Math.Abs(Vis3d_mh_31_Zcoord(Vis3d_mh_31_tri_puncor(IT, ID))))
            Next
            Assert.Equal(If(IT < 2, 10.0, 20.0), m)
        Next
    End Sub

    ''' <summary>
    ''' Quarto di cerchio: i conci seguono il raggio (10 di arco ciascuno), tra 10 e 50; ogni concio
    ''' dà otto triangoli laterali, più quattro delle testate.
    ''' </summary>
    <Theory>
    <InlineData(20.0, 10)>
    <InlineData(100.0, 17)>
    <InlineData(1000.0, 50)>
    Public Sub Arco_ConciDalRaggioTraMinimoEMassimo(ByVal raggio As Double, ByVal conci As Integer)
        ' c = r / √2 places the third point on the circle midway between (r, 0, 0) and (0, 0, r),
        ' giving a quarter arc in the XZ plane.
        Dim c As Double = raggio / Math.Sqrt(2)
        Mesha({Estruso(0, 1, -1, 1, {raggio, 0, 0}, {0, 0, raggio}, {c, 0, c})}, {Rettangolo(0, 4, 2)})
        ' Each segment adds 4 faces of 2 triangles, and each ring adds 4 corners, with one ring
        ' more than segments. For example, 10 segments give 84 triangles and 44 corners.
        Assert.Equal(4 + conci * 8, Vis3d_mh_31_tri_numero)
        Assert.Equal((conci + 1) * 4, Vis3d_mh_31_nrocor)
    End Sub

    <Fact>
    Public Sub TestataColoreDue_NonDisegnata()
        ' Colour 2 drops the start cap: 10 triangles, 8 lines without its 4 edges, and triangle 0
        ' is now the end cap facing +X.
        Mesha({Estruso(0, 0, -1, 2, O, {100, 0, 0}, O)}, {Rettangolo(0, 20, 10)})
        Assert.Equal(10, Vis3d_mh_31_tri_numero)
        ' né la testata iniziale né il suo contorno
        Assert.Equal(8, Vis3d_mh_31_lin_numero)
        Assert.Equal(1.0, Vis3d_mh_31_tri_vetluce(0, 0))
    End Sub

    <Fact>
    Public Sub AsteConsecutive_SpigoliComuniUniti()
        ' The second member starts where the first ends. Twelve corners instead of sixteen show
        ' that the four shared section corners are merged.
        Mesha({Estruso(0, 0, -1, 1, O, {100, 0, 0}, O), Estruso(1, 0, -1, 1, {100, 0, 0}, {200, 0, 0}, O)}, {Rettangolo(0, 20, 10)})
        Assert.Equal(24, Vis3d_mh_31_tri_numero)
        Assert.Equal(12, Vis3d_mh_31_nrocor)
    End Sub

    <Fact>
    Public Sub ProfiloElencato_LettoEDisegnato()
        ' ogni nome elencato dall'archivio profili si rilegge e si disegna, anche un INP
        IO.File.WriteAllLines(m_file, {"* archivio", "INP 200 33.4 2140 0 0 117 0 0 0 0 6.0 0 0 I 0 0 200 90 7.5 11.3 7.5", "*END*"})
        Dim nomi(9) As String, n As Integer, r As Integer
        ' This returns one name (n = 1) and success (r = 1).
        profili.legProf_cond.leggiNomiProfili(m_file, n, nomi, "", 0, r)
        Assert.Equal({1, 1}, {n, r})
        ' The arrays allow 2 contours of 21 vertices; the profile fills one contour with 16.
        Dim nVert(1) As Integer, xP(1, 20), yP(1, 20), rp(1, 20) As Double, nCont As Integer
        Assert.Empty(Rispondi(Sub() profili.legProf_cond.importaProfilo(m_file, nomi(0), nCont, nVert, xP, yP, rp, r)))
        Assert.Equal({1, 1, 16}, {r, nCont, nVert(0)})
        Assert.Equal(20.0, yP(0, 7), 9)
    End Sub
End Class

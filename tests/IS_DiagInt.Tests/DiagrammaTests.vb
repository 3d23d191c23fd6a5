Imports System.IO
Imports Diagramma_Iterazione
Imports Xunit

' Il programma parte solo con la chiave (livello Cliente): le prove aprono la finestra principale
' direttamente, dietro la verifica, con i dati del programma che Main crea.
Public Class DiagrammaTests

    Public Sub New()
        ' This runs for each test at the Cliente level, and Azzera then clears the shared diagram
        ' state left behind by earlier tests.
        g_dp = New MideVan.EstDatiProgramma("", MideVan.Est.LivelloProtezione.Cliente, "IS DiagInt", "dg", "dgi", "15", _
                                            {MideVan03.Chiave.IndiceModulo.Omnia}, "0001")
        Azzera()
    End Sub

    ''' <summary>
    ''' Counts go to zero, and descriptions and point information go to Nothing. Array.Clear over
    ''' Length covers every element, including those of two-dimensional arrays such as DI1_infpun.
    ''' </summary>
    Private Shared Sub Azzera()
        DI1_numgru = 0
        DI1_numTern = 0
        DI1_numsol = 0
        Array.Clear(DI1_infpun, 0, DI1_infpun.Length)
        Array.Clear(DI1_desgru, 0, DI1_desgru.Length)
    End Sub

    ' Gruppo 0: rettangolo 200 x 100 con un punto interno, uno a metà del lato superiore e un
    ' doppione di un vertice; gruppo 1: quadrato più piccolo.
    Private Shared Function FileDiagramma() As String
        ' Points are (x, y) pairs. Index 5 lies on the top side, and index 6 repeats vertex 2 at
        ' (100, 50).
        Dim p0 As Integer()() = {New Integer() {-100, -50}, New Integer() {100, -50}, New Integer() {100, 50}, New Integer() {-100, 50}, _
                                 New Integer() {0, 0}, New Integer() {0, 50}, New Integer() {100, 50}}
        Dim p1 As Integer()() = {New Integer() {-40, -20}, New Integer() {40, -20}, New Integer() {40, 20}, New Integer() {-40, 20}}
        Dim r As New List(Of String)
        r.Add("IS DiagInt - [RELEASE=15]")
        r.Add("Descrizione_Sezione = Pilastro 30x50")
        r.Add("Tipo_Diagramma = Pressoflessione_retta_totali")
        r.Add("Numero_Gruppi = 2")
        r.Add("Descrizione_Gruppo 0 = Freddo")
        r.Add("Descrizione_Gruppo 1 = Caldo")
        r.Add("Numero_Punti 0 = " & p0.Length)
        r.Add("Numero_Punti 1 = " & p1.Length)
        ' Keys carry the group and point index, as in "Ascissa_Punto 0 3 = -100". Each point's
        ' information text ends with its own index, so later checks can tell points apart after
        ' reloading.
        For Each g As Integer In {0, 1}
            Dim p As Integer()() = If(g = 0, p0, p1)
            For i As Integer = 0 To p.Length - 1
                r.Add(String.Format("Ascissa_Punto {0} {1} = {2}", g, i, p(i)(0)))
                r.Add(String.Format("Ordinata_Punto {0} {1} = {2}", g, i, p(i)(1)))
                r.Add(String.Format("Info_Punto {0} {1} = asse neutro {2}", g, i, i))
            Next
        Next
        r.Add("Numero_Sollecitazioni_Esterne 0 = 1")
        r.Add("Mz_Sollecitazione 0 = 10")
        r.Add("My_Sollecitazione 0 = 0")
        r.Add("N_Sollecitazione 0 = -20")
        ' The caller is responsible for deleting the returned file.
        Dim nf As String = Path.GetTempFileName()
        File.WriteAllLines(nf, r)
        Return nf
    End Function

    <Fact>
    Public Sub Diagramma_TernaContornoSalvatoERiaperto()
        Dim nf As String = FileDiagramma()
        Using f As New Form1
            f.Show()
            f.ApriDiagramma(nf)
            Assert.Equal(2, DI1_numgru)
            Assert.Equal("Caldo", DI1_desgru(1))

            ' il contorno del rettangolo passa per i vertici e il punto sul lato, non per il punto
            ' interno né per il doppione
            Assert.Equal(5, DI1_segnum(0))
            ' The order {0, 3, 5, 2, 1} runs through (-100,-50), (-100,50), (0,50), (100,50) and
            ' (100,-50): up the left side, along the top through the midpoint, then down the right
            ' side. Segment 4 ends at point 0 and closes the bottom, while points 4 and 6 are left
            ' out.
            Assert.Equal({0, 3, 5, 2, 1}, Enumerable.Range(0, 5).Select(Function(k) DI1_segip1(0, k)).ToArray())
            Assert.Equal(0, DI1_segip2(0, 4))
            ' The four-point square needs four segments.
            Assert.Equal(4, DI1_segnum(1))

            ' una terna dell'utente, come la scrive nella finestra delle sollecitazioni
            Using s As New Inserimento_Soll
                s.Show()
                s.txt_val1_soll_.Text = "0"
                s.txt_val2_soll_.Text = "30"
                s.txt_val3_soll_.Text = "-60"
                ' After Button1 and Button2, exactly one triad is stored, holding the second and
                ' third typed values.
                s.Button1.PerformClick()
                s.Button2.PerformClick()
            End Using
            Assert.Equal(1, DI1_numTern)
            Assert.Equal(30.0, DI1_val2ter(0))
            Assert.Equal(-60.0, DI1_val3ter(0))
            ' Disegna(True) has no assertion, so it only has to draw the diagram with the new
            ' triad without throwing.
            f.Disegna(True)

            ' salvati in XML e riaperti: terna, punti e informazioni dei punti restano
            Dim nx As String = Path.GetTempFileName()
            FileSalva(nx)
            ' Calling Azzera between the save and the reopen makes the later checks depend only on
            ' the file.
            Azzera()
            f.ApriDiagrammaXml(nx)
            File.Delete(nx)
            Assert.Equal(2, DI1_numgru)
            Assert.Equal(1, DI1_numTern)
            Assert.Equal(-60.0, DI1_val3ter(0))
            ' Point 2 of group 0 is the vertex (100, 50).
            Assert.Equal(100.0, DI1_ascpun(0, 2))
            Assert.Equal("asse neutro 2", DI1_infpun(0, 2))
            Assert.Equal(5, DI1_segnum(0))

            ' salvati nel file dati e riaperti: le informazioni dei punti restano
            Dim nd As String = Path.GetTempFileName()
            SalvaFile(nd)
            Azzera()
            f.ApriDiagramma(nd)
            File.Delete(nd)
            Assert.Equal(2, DI1_numgru)
            Assert.Equal("Freddo", DI1_desgru(0))
            ' Point 3 of group 1 keeps the text written by FileDiagramma, and -20 is the
            ' N_Sollecitazione value from that file.
            Assert.Equal("asse neutro 3", DI1_infpun(1, 3))
            Assert.Equal(-20.0, DI1_nsoll(0))
            Assert.Equal(4, DI1_segnum(1))
        End Using
        File.Delete(nf)
    End Sub

    <Fact>
    Public Sub Relazione_IntestazioneETitolo()
        ' The report name is unique and ends in .html. The header image is expected beside it,
        ' with the same base name plus "_intestazione.jpg", and the HTML must reference the image
        ' by file name.
        Dim nf As String = Path.Combine(Path.GetTempPath(), "dgi_rel_" & Guid.NewGuid().ToString("N") & ".html")
        CreaRelazioneCompleta(New IS_MideVanBase.RelazioneHTML(nf))
        Dim t As String = File.ReadAllText(nf)
        Dim img As String = Path.Combine(Path.GetDirectoryName(nf), Path.GetFileNameWithoutExtension(nf)) & "_intestazione.jpg"
        Assert.True(File.Exists(img))
        Assert.Contains("Relazione sulle Classificazioni eseguite", t)
        Assert.Contains(Path.GetFileName(img), t)
        File.Delete(img)
        File.Delete(nf)
    End Sub

    <Fact>
    Public Sub PuntoVicino_ScegliePuntoEntroLaTolleranza()
        Dim nf As String = FileDiagramma()
        Using f As New Form1
            ' The form only loads the data and is then disposed, while the points stay in module
            ' state for CercaPuntoVicino.
            f.ApriDiagramma(nf)
        End Using
        File.Delete(nf)
        ' x spans -100 to 100 and y spans -50 to 50, which gives the tolerances 1 and 0.5. (99.2,
        ' -49.6) is 0.8 and 0.4 away from point 1 at (100, -50), inside both tolerances. (98.5,
        ' -50) is 1.5 away in x, so nothing is found and both outputs are -1.
        Dim igr, ipt As Integer
        ' tolleranza: 1/200 dell'intervallo, 1 in ascissa e 0,5 in ordinata
        CercaPuntoVicino(99.2, -49.6, igr, ipt)
        Assert.Equal(0, igr)
        Assert.Equal(1, ipt)
        CercaPuntoVicino(98.5, -50, igr, ipt)
        Assert.Equal(-1, igr)
        Assert.Equal(-1, ipt)
    End Sub

    <Fact>
    Public Sub Intervallo_ArrotondatoSulleTreCifre()
        Dim rit As Integer
        ' 347 and 326 go to the closer multiple of 25 on their three leading digits, 350 and 325.
        ' With the fourth argument 1, 326 goes to 350, the multiple above it. 0.00347 scales the
        ' same way to 0.0035, and -5 comes back unchanged with rit 0.
        Assert.Equal(350.0, arrotondaintervallo_(347, 25, rit), 9)
        Assert.Equal(1, rit)
        Assert.Equal(325.0, arrotondaintervallo_(326, 25, rit), 9)
        Assert.Equal(350.0, arrotondaintervallo_(326, 25, rit, 1), 9)
        Assert.Equal(0.0035, arrotondaintervallo_(0.00347, 25, rit), 12)
        Assert.Equal(-5.0, arrotondaintervallo_(-5, 25, rit))
        Assert.Equal(0, rit)
        ' Con la virgola decimale la mantissa tiene i decimali.
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The thread culture is switched to it-IT and restored in Finally, so later tests on the
        ' same thread keep their own culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Try
            Assert.Equal(350.0, arrotondaintervallo_(347, 25, rit), 9)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

End Class

Imports ImmagRel
Imports Xunit
Imports gest = p_gest.gest

''' <summary>
''' Two pictures handed in by a calling program, one launch each, into the report list of a job
''' folder that the test writes; then moved and deleted from the program's panel.
''' </summary>
Public Class ImmaginiTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own root under the system temp folder, named with a fresh GUID,
    ''' so repeated or parallel runs never share pictures or list files.
    ''' </summary>
    Private ReadOnly m_root As String = IO.Path.Combine(IO.Path.GetTempPath(), "immrel_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_relsup As String

    Public Sub New()
        ' Colore and Elenco read from this RelSup folder, which sits inside the job folder that is
        ' set as dirlav below.
        m_relsup = IO.Path.Combine(m_root, "Lavori", "lavoro1", "RelSup")
        IO.Directory.CreateDirectory(m_relsup)
        IO.Directory.CreateDirectory(IO.Path.Combine(m_root, "Temp"))
        ' These values are global state on gest.Gestionale. Each constructor sets them again
        ' because xUnit creates a new instance for every test.
        gest.Gestionale.ge3_DefinisciGenerali("IMMAGINI PER RELAZIONE", "IR", "17")
        gest.Gestionale.ge2_dir.dirTem = IO.Path.Combine(m_root, "Temp")
        gest.Gestionale.ge2_dir.dirlav = IO.Path.Combine(m_root, "Lavori", "lavoro1")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes the pictures, the input files and immagini.rel written
        ' during the test.
        IO.Directory.Delete(m_root, True)
    End Sub

    ''' <summary>
    ''' The calling program's input (cosafare = 2: add the picture and show the list) and the
    ''' steps of the main form's Load after the folders are set.
    ''' </summary>
    Private Function Lancia(ByVal nomeimm As String, ByVal colore As Color, ByVal data As String, ByVal titolo As String) As IR00_Principale
        ' The 8 x 6 picture is filled with a single colour. Colore reads pixel (0,0) later, so the
        ' two pictures can still be told apart after they are renamed and reordered.
        Using bmp As New Bitmap(8, 6)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(colore)
            End Using
            bmp.Save(IO.Path.Combine(gest.Gestionale.ge2_dir.dirTem, nomeimm), Imaging.ImageFormat.Png)
        End Using
        ' The input file holds "key = value" lines. NomeFileOutput names the list file that Elenco
        ' reads. DataSalvataggio and the Titolo field are stored per picture and checked by index
        ' after the move.
        IO.File.WriteAllLines(IO.Path.Combine(gest.Gestionale.ge2_dir.dirTem, IR02_Module1.INP_NOMEFILEINP), {
            "programmaorigine = Prova", "descrizioneorigine = Telaio", "NomeFileOutput = immagini.rel",
            "DataSalvataggio = " & data, "cosafare = 2", "estensionefileimmagine = png",
            "NomeFileImmagine = " & nomeimm, "NomeMatrice = Rel", "numerocampi = 1",
            "nomecampo 0 = Titolo", "datocampo 0 = " & titolo})

        Dim r, aggiunta As Integer
        Dim f As New IR00_Principale
        ' The form's own picture-box image is written in its RawFormat as the waiting-image file
        ' in Temp. The input is only read after this.
        Using attesa As New IO.FileStream(IO.Path.Combine(gest.Gestionale.ge2_dir.dirTem, IR02_Module1.INP_NOMEFILEIMMATTESA), IO.FileMode.Create)
            f.pb_immagine.Image.Save(attesa, f.pb_immagine.Image.RawFormat)
        End Using
        ' The order follows the Load steps: read the input, read any existing list, check, add the
        ' field data, write the list. The test requires r = 1 after the read and after the write,
        ' and requires aggiunta = 1.
        f.leggi_dati_inp(r)
        Assert.Equal(1, r)
        f.leggi_dati_out(r)
        f.controlla_dati(r)
        f.aggiungi_dato_campo(aggiunta)
        Assert.Equal(1, aggiunta)
        f.scrivi_dati_out(r)
        Assert.Equal(1, r)
        ' The index is the last picture, the one just added. On the second launch
        ' out_numeroimmagini is 2, so index 1 is selected, as the test then asserts.
        f.aggiorna_pannello_nomifile(IR02_Module1.out_numeroimmagini - 1)
        Return f
    End Function

    Private Shared Sub Clic(ByVal f As Form, ByVal gestore As String)
        ' The named non-public instance handler is invoked through reflection with the form as
        ' sender and EventArgs.Empty, as a click would. If the name is wrong, GetMethod returns
        ' Nothing and Invoke throws.
        f.GetType().GetMethod(gestore, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f, EventArgs.Empty})
    End Sub

    Private Function Colore(ByVal nome As String) As Color
        ' Disposing the bitmap before returning releases the file. The delete step and Dispose
        ' then work on it.
        Using bmp As New Bitmap(IO.Path.Combine(m_relsup, nome))
            Return bmp.GetPixel(0, 0)
        End Using
    End Function

    Private Function Elenco() As String()
        Return IO.File.ReadAllLines(IO.Path.Combine(m_relsup, "immagini.rel"))
    End Function

    <Fact>
    Public Sub DueImmaginiAggiunteSpostateEUnaEliminata_ElencoScritto()
        ' The first form is disposed at once, but its picture and list entry stay on disk. This is
        ' why the second launch finds two items.
        Lancia("a.png", Color.Red, "20250101100000", "Pianta").Dispose()
        Using f As IR00_Principale = Lancia("b.png", Color.Blue, "20250102100000", "Sezione")
            Assert.Equal(2, f.lb_nomifileimmagini.Items.Count)
            Assert.Equal(1, f.lb_nomifileimmagini.SelectedIndex)

            ' Moving index 1 up swaps the files and the list entries. rel00.png becomes blue with
            ' the second date, and index 1 now carries the title Pianta.
            Clic(f, "bt_sposta_su_Click")
            Assert.Equal(0, f.lb_nomifileimmagini.SelectedIndex)
            Assert.Equal(Color.Blue.ToArgb(), Colore("rel00.png").ToArgb())
            Assert.Equal(Color.Red.ToArgb(), Colore("rel01.png").ToArgb())
            Assert.Contains("DataSalvataggio 0 = 20250102100000", Elenco())
            Assert.Contains("Titolo 1 = Pianta", Elenco())

            ' The selected picture is deleted. After the move this is index 0, the blue one.
            Clic(f, "bt_elimina_immagine_Click")
            Assert.Equal(1, f.lb_nomifileimmagini.Items.Count)
        End Using
        ' Once the form is disposed, the remaining red picture has been renumbered to index 0. Its
        ' file is rel00.png and rel01.png no longer exists.
        Dim righe() As String = Elenco()
        Assert.Contains("NumeroImmagini = 1", righe)
        Assert.Contains("NomeFileImmagine 0 = rel00.png", righe)
        Assert.Contains("Titolo 0 = Pianta", righe)
        Assert.Equal(Color.Red.ToArgb(), Colore("rel00.png").ToArgb())
        Assert.False(IO.File.Exists(IO.Path.Combine(m_relsup, "rel01.png")))
    End Sub

End Class

Imports DalreZa
Imports Xunit

''' <summary>
''' The program as Main starts it (g_dp at level Libero, data folders under a temporary root),
''' then the main window and each job through its forms and modules.
''' </summary>
Public Class DalreZaTests
    Implements IDisposable

    Private Shared ReadOnly s_root As String = IO.Path.Combine(IO.Path.GetTempPath(), "dalreza_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "dalreza_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        If Module1.g_dp Is Nothing Then
            Module1.g_dp = New MideVan.EstDatiProgramma("|diroot=" & s_root & "|", MideVan.Est.LivelloProtezione.Libero, "IS GeoStrati", "gs", "gst", "", "19", _
                                                        New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.DalreZa}, "0001", Nothing, Nothing, Nothing, Nothing)
            Assert.True(Module1.g_dp.AvvioProgramma())
        End If
        IO.Directory.CreateDirectory(m_dir)
        GeneraDatiEsempio()
        ImpostaUnitaMisura()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(m_dir, True)
    End Sub

    ''' <summary>
    ''' One sand layer (gamma 18, dry) with blow counts of 20 at -1, -2 and -3 m, results every
    ''' metre from the top.
    ''' </summary>
    Private Shared Sub ProfiloSpt()
        gs_nrostr = 1
        gs_quosup(0) = 0
        gs_litolo(0) = "Sabbia fine"
        gs_punret(0) = 37
        gs_gamma(0) = 18
        gs_hultst = 5
        gs_numfal = 0
        gs_punpro = TipoProva.spt
        gs_numspt = 3
        For i As Integer = 0 To 2
            gs_zspt(i) = -(i + 1)
            gs_nspt(i) = 20
        Next
        ' Raw blow counts, without the apparatus corrections.
        gs_puncor = 0
        gs_pundov = 1
        gs_pascal = 1
    End Sub

    ''' <summary>
    ''' Shows Elabora and lets its timer run the calculation until OK is enabled.
    ''' </summary>
    Private Shared Sub Elabora()
        Using f As New Elabora
            f.Show()
            Dim t As Date = Now.AddSeconds(30)
            While Not f.c_ok.Enabled And Now < t
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            Assert.True(f.c_ok.Enabled, "calcolo non terminato")
        End Using
    End Sub

    Private Shared Function IndiceQuota(ByVal z As Double) As Integer
        For i As Integer = 0 To gs_numris - 1
            If Math.Abs(gs_risz(i) - z) < 0.0001 Then Return i
        Next
        Return -1
    End Function

    <Fact>
    Public Sub FinestraPrincipale_ApreMenuEDisegno()
        Using f As New Principale
            f.Show()
            Application.DoEvents()
            Dim menu As New List(Of String)
            For Each it As ToolStripItem In f.MenuStrip1.Items
                menu.Add(it.Text)
            Next
            Assert.Equal(New String() {"&File", "&Dati", "&Interpretazioni", "&Visualizza grafica", "&Classificazione C.P.T.", "&?"}, menu.ToArray())
            Assert.True(f.tsb_elabora.Visible)
            Assert.False(f.m_minicad.CadVuoto)
        End Using
    End Sub

    ''' <summary>
    ''' A colour button shows the new background of the drawing at once.
    ''' </summary>
    <Fact>
    Public Sub PulsanteColore_SfondoSubito()
        Using f As New Principale
            f.Show()
            Dim m As MideVan.CtrMiniCad = f.m_minicad
            Using b As New Bitmap(m.Width, m.Height)
                m.DrawToBitmap(b, m.ClientRectangle)
                f.tsb_verde.PerformClick()
                m.DrawToBitmap(b, m.ClientRectangle)
                Assert.Equal(f.tsb_verde.BackColor.ToArgb(), b.GetPixel(m.Width - 2, m.Height - 2).ToArgb())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' New, Open and Close ask first whether to save the project; Cancel keeps it open.
    ''' </summary>
    <Fact>
    Public Sub NuovoApriChiudi_ChiedonoDiSalvare()
        Using f As New Principale
            f.Show()
            For Each comando As Action In {Sub() f.tsb_nuovo.PerformClick(), Sub() f.tsb_apri.PerformClick(), Sub() f.Close()}
                Assert.StartsWith("Salvare le modifiche", Assert.Single(Rispondi(comando)))
            Next
            Assert.True(f.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Help, Invio file per assistenza: a copy of the project in the temporary folder and 019,
    ''' beside the program, started to send it.
    ''' </summary>
    <Fact>
    Public Sub InvioFilePerAssistenza_Avvia019ConIlProgetto()
        MideVan03.Direttori.ddol.dirpro = IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Principale).Assembly.Location), "..", "..", "..", "..", "030_DalreZa", "src", "bin", "Debug"))
        Dim copia As String = IO.Path.Combine(s_root, "Temp", IO.Path.GetFileName(g_dp.NomeFile))
        Using f As New Principale
            Assert.Empty(Rispondi(Sub() f.InvioFilePerAssistenzaToolStripMenuItem.PerformClick()))
        End Using
        Dim p As Process = Avviato("nomfil=" & copia)
        Assert.NotNull(p)
        p.Kill()
    End Sub

    <Fact>
    Public Sub ProvaSpt_Elabora_DensitaRelativaSkempton()
        ProfiloSpt()
        Elabora()
        Dim i As Integer = IndiceQuota(-2)
        Assert.True(i >= 0)
        ' sigma'v = 36 kPa: Dr = 100 * sqrt(20 * sqrt(98 / 36) / (32 + 0.288 * 36)) = 88 %
        Assert.Equal(88, gs_risspt_dr_skempt(i))
    End Sub

    ''' <summary>
    ''' C.P.T. readings (qc and fs in MPa) whose Begemann ratios qc/fs are 10, 10, 40 and 80.
    ''' </summary>
    Private Shared Sub ProfiloCpt()
        gs_punpro = TipoProva.cpt
        gs_punstru = TipoPenetrometroCPT.meccan
        gs_numcpt = 4
        Dim z() As Double = {0, -0.2, -0.4, -0.6}
        Dim qc() As Double = {1, 1, 4, 8}
        For i As Integer = 0 To 3
            gs_zcpt(i) = z(i)
            gs_qc(i) = qc(i)
            gs_fs(i) = 0.1
        Next
    End Sub

    <Fact>
    Public Sub ClassificazioneBegemann_CreaLaStratigrafia()
        Using p As New Principale
            p.Show()
            ProfiloCpt()
            Using f As New CPTbegemann
                f.Show()
                f.CreaStratigrafia.PerformClick()
                Assert.Equal(DialogResult.OK, f.DialogResult)
            End Using
            ' As the main window does after the classification: the stratigraphy opens and builds
            ' the layers from it.
            p.StratigrafiaToolStripMenuItem.PerformClick()
            Assert.Equal(3, gs_nrostr)
            Assert.Equal(New String() {"Torbe ed argille organiche", "Limi sabbiosi e sabbie limose", "Sabbie e sabbia con ghiaia"}, _
                         New String() {gs_litolo(0), gs_litolo(1), gs_litolo(2)})
            Assert.Equal(-0.4, gs_quosup(1), 6)
            p.of_stratigrafia.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ClassificazioneContinua_SchmertmannPerPuntaMeccanica()
        ProfiloCpt()
        ' 5 MPa is 51 kg/cm2 and fs / qc is 0.8 %: sand on the Schmertmann chart.
        gs_qc(3) = 5
        gs_fs(3) = 0.04
        Using f As New CPTclassificazione
            f.Show()
            Assert.Equal("Sabbia", f.gri_cpt_classificaz.GriValoreStringa(3, 5))
        End Using
    End Sub

    ''' <summary>
    ''' A pasted block with a cell that is not a number is refused whole: the readings stay.
    ''' </summary>
    <Fact>
    Public Sub DatiCpt_IncollaConCellaNonNumerica_LasciaLeLetture()
        ProfiloCpt()
        Clipboard.SetText("-20" & vbTab & "10" & vbTab & "1" & vbLf & "x" & vbTab & "10" & vbTab & "1")
        Using f As New CPTdati2
            f.Show()
            Assert.StartsWith("Errore nella trasposizione", Assert.Single(Rispondi(Sub() f.Incolla.PerformClick())))
        End Using
        Assert.Equal(4, gs_numcpt)
        Assert.Equal(-0.6, gs_zcpt(3), 6)
    End Sub

    ''' <summary>
    ''' qc and fs computed from the forces are undone by Annulla with the forces themselves.
    ''' </summary>
    <Fact>
    Public Sub DatiCptDaForze_AnnullaRipristinaQcFs()
        ProfiloCpt()
        gs_formul = 0
        gs_numfor_cpt = 1
        gs_forza_ass(0) = 200
        Using f As New CPTdatiRicava
            f.Show()
            f.Calcola.PerformClick()
            Assert.Equal(1, gs_numcpt)
            f.Annulla.PerformClick()
        End Using
        Assert.Equal(4, gs_numcpt)
        Assert.Equal(1.0, gs_qc(0))
    End Sub

    <Fact>
    Public Sub FileGst_SalvatoERiaperto()
        ProfiloSpt()
        gs_nomcom = "Comune di prova"
        gs_nspt(1) = 27
        Dim nf As String = IO.Path.Combine(m_dir, "prova.gst")
        FileSalva(nf)
        GeneraDatiEsempio()
        gs_nspt(1) = 0
        FileApri(nf)
        Assert.Equal("Comune di prova", gs_nomcom)
        Assert.Equal(TipoProva.spt, gs_punpro)
        Assert.Equal(3, gs_numspt)
        Assert.Equal(27.0, gs_nspt(1))
        Assert.Equal("Sabbia fine", gs_litolo(0))
    End Sub

    ''' <summary>
    ''' Opening the survey data keeps the stored height as it is, not rounded to the two decimals.
    ''' </summary>
    <Fact>
    Public Sub DatiGenerali_QuotaForoNonArrotondata()
        gs_zinfor = 1234.567
        Using f As New DatiGenerali
            f.Show()
            Assert.Equal(1234.567, gs_zinfor)
        End Using
    End Sub

    <Fact>
    Public Sub Relazione_ProvaSpt()
        Dim nf As String = IO.Path.Combine(m_dir, "relazione.htm")
        Using p As New Principale
            p.Show()
            ProfiloSpt()
            Elabora()
            ' No viewer opens the page here: that is no reason to call it unwritten.
            Assert.DoesNotContain(Rispondi(Sub() p.CreaRelazioneToolStripMenuItem.PerformClick(), nf), Function(m) m.StartsWith("Impossibile scrivere"))
        End Using
        Dim testo As String = IO.File.ReadAllText(nf)
        Assert.Contains("Relazione Prova S.P.T.", testo)
        Assert.Contains("Skempton", testo)
        Assert.True(IO.File.Exists(IO.Path.Combine(m_dir, "relazione_intestazione.jpg")))
    End Sub

    ''' <summary>
    ''' The Kulhawy-Mayne k0, a coefficient with decimals, is written with two of them and no unit.
    ''' </summary>
    <Fact>
    Public Sub Relazione_ProvaCpt_K0ConDueDecimali()
        Dim nf As String = IO.Path.Combine(m_dir, "relazione.htm")
        Using p As New Principale
            p.Show()
            ProfiloSpt()
            gs_punpro = TipoProva.cpt
            gs_punstru = TipoPenetrometroCPT.meccan
            gs_numcpt = 20
            For i As Integer = 0 To gs_numcpt - 1
                gs_zcpt(i) = -0.2 * i
                gs_qc(i) = 1.3
                gs_fs(i) = 0.05
            Next
            gs_cpt_k0_kulmay = True
            Elabora()
            Rispondi(Sub() p.CreaRelazioneToolStripMenuItem.PerformClick(), nf)
        End Using
        Dim k0 As Double = gs_riscpt_k0_kulmay(IndiceQuota(-2))
        Assert.NotEqual(Math.Round(k0), Math.Round(k0, 2))
        Dim testo As String = IO.File.ReadAllText(nf)
        Assert.Contains(String.Format("{0:N2}", k0), testo)
        Assert.Contains("COEFFICIENTE DI SPINTA A RIPOSO [-]", testo)
    End Sub

    <Fact>
    Public Sub GraficoDensitaRelativa_DisegnaLeBarre()
        ProfiloSpt()
        Elabora()
        Dim nf As String = IO.Path.Combine(m_dir, "dr.jpg")
        SalvaDisegnoSptDr(nf, 800, 600)
        ' The Skempton column is drawn in (170, 0, 0): its bars must show in the picture.
        Using b As New Bitmap(nf)
            Dim trovati As Integer = 0
            For x As Integer = 0 To b.Width - 1 Step 2
                For y As Integer = 0 To b.Height - 1 Step 2
                    Dim c As Color = b.GetPixel(x, y)
                    If Math.Abs(c.R - 170) < 20 And c.G < 30 And c.B < 30 Then trovati += 1
                Next
            Next
            Assert.True(trovati > 50, "barre Skempton non disegnate: " & trovati)
        End Using
    End Sub

    <Fact>
    Public Sub PenetrometroUtente_SuggerimentoApplicato()
        ' The suggestions sit in the energy ratio group, enabled in that conversion mode.
        gs_dp_coeff = 1
        Using u As New DPutente
            u.Show()
            u.Button1.PerformClick()
            Dim s As DPsuggerimenti = u.OwnedForms.OfType(Of DPsuggerimenti)().Single()
            s.lb_penetrometri.SelectedIndex = 1
            s.Applica.PerformClick()
            Assert.Equal("DPH", gs_dp_nommag)
            Assert.Equal(50.0, gs_dp_pesmag)
            Assert.Equal(15.0, gs_dp_areaba)
            Assert.Equal("DPH", u.txt_nome.Text)
            Assert.Equal(50.0, u.num_pesomaglio.NumValore, 6)
        End Using
    End Sub

    <Fact>
    Public Sub ModelloSpt_DisegnaStratigrafiaEColpi()
        ProfiloSpt()
        Using f As New ModelloSPT1
            f.Show()
            Application.DoEvents()
            Using b As New Bitmap(f.foglio.Width, f.foglio.Height)
                f.foglio.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
                ' The blow counts are drawn as bars in (148, 21, 232), the column titles and levels
                ' are written in DarkBlue, the software line of the page header in DarkGreen.
                Dim trovati As Integer = 0, titoli As Integer = 0, intestazione As Integer = 0
                For x As Integer = 0 To b.Width - 1
                    For y As Integer = 0 To b.Height - 1
                        Dim c As Color = b.GetPixel(x, y)
                        If Math.Abs(c.R - 148) < 20 And Math.Abs(c.G - 21) < 20 And Math.Abs(c.B - 232) < 20 Then trovati += 1
                        If c.R < 40 And c.G < 40 And c.B > 100 Then titoli += 1
                        If c.R < 40 And c.G > 60 And c.B < 40 Then intestazione += 1
                    Next
                Next
                Assert.True(trovati > 20, "colpi non disegnati: " & trovati)
                Assert.True(titoli > 20, "titoli non scritti: " & titoli)
                Assert.True(intestazione > 20, "intestazione non scritta: " & intestazione)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Zones of the two charts, qc and fs in kg/cm2: the friction ratio 100 fs / qc picks the
    ''' soil family and qc its state; points off the chart are not identified.
    ''' </summary>
    <Theory>
    <InlineData(1.0, 0.1, MideVan.GeoClaSchmertmann78.Litologia.NonIdentificata)>
    <InlineData(100.0, 0.3, MideVan.GeoClaSchmertmann78.Litologia.Sabbie_fossilifere_rocce_carbonatiche)>
    <InlineData(300.0, 2.4, MideVan.GeoClaSchmertmann78.Litologia.Sabbia_densa_o_cementata)>
    <InlineData(20.0, 0.16, MideVan.GeoClaSchmertmann78.Litologia.Sabbia_sciolta)>
    <InlineData(50.0, 1.0, MideVan.GeoClaSchmertmann78.Litologia.Sabbie_argillose_e_limi)>
    <InlineData(4.0, 0.24, MideVan.GeoClaSchmertmann78.Litologia.Argille_organiche_e_terreni_misti)>
    <InlineData(30.0, 1.5, MideVan.GeoClaSchmertmann78.Litologia.Argilla_inorganica_non_sensitiva_non_fessurata_compatta)>
    Public Sub Schmertmann78_ZoneDelGrafico(ByVal qc As Double, ByVal fs As Double, ByVal atteso As MideVan.GeoClaSchmertmann78.Litologia)
        Assert.Equal(atteso, New MideVan.GeoClaSchmertmann78().Identifica(qc, fs))
    End Sub

    <Theory>
    <InlineData(10.0, 0.05, MideVan.GeoClaDouglasOlsen81.Litologia.ArgillaSensitiva)>
    <InlineData(300.0, 1.5, MideVan.GeoClaDouglasOlsen81.Litologia.TerreniNonCoesiviAGranaGrossaSecondoSandellerViggiani)>
    <InlineData(50.0, 0.75, MideVan.GeoClaDouglasOlsen81.Litologia.SM_e_SP_o_ML)>
    <InlineData(50.0, 2.5, MideVan.GeoClaDouglasOlsen81.Litologia.CL_e_CH)>
    <InlineData(50.0, 3.5, MideVan.GeoClaDouglasOlsen81.Litologia.NonIdentificata)>
    Public Sub DouglasOlsen81_ZoneDelGrafico(ByVal qc As Double, ByVal fs As Double, ByVal atteso As MideVan.GeoClaDouglasOlsen81.Litologia)
        Assert.Equal(atteso, New MideVan.GeoClaDouglasOlsen81().Identifica(qc, fs))
    End Sub

    ''' <summary>
    ''' Results at the centre of the layers (gs_pundov = 0): the top and the middle of each layer.
    ''' </summary>
    <Fact>
    Public Sub Elabora_ACentroStrato()
        ProfiloSpt()
        gs_nrostr = 2
        gs_quosup(1) = -2
        gs_litolo(1) = "Sabbia media"
        gs_punret(1) = 44
        gs_gamma(1) = 19
        gs_hultst = 2
        gs_pundov = TipoOrizz.cpass
        Elabora()
        Assert.Equal(4, gs_numris)
        Assert.Equal(New Double() {0, -1, -2, -3}, gs_risz.Take(4).ToArray())
    End Sub

End Class

Imports Legno
Imports Xunit
Imports gest = p_gest.gest

''' <summary>
''' A timber beam 400 cm long, section 10 x 20 cm, in the job folder of a data root that the test
''' writes: one ULS case with N = -2000 daN and Mz = 20000 daNcm at mid-span.
''' </summary>
Public Class VerificaLegnoTests
    Implements IDisposable

    ''' <summary>
    ''' Every test gets a fresh GUID-named root, and Dispose deletes it.
    ''' </summary>
    Private ReadOnly m_root As String = IO.Path.Combine(IO.Path.GetTempPath(), "legno_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_lav As String

    Public Sub New()
        ' ApriPannello passes this root with the job name "trave", so dirlav resolves to this
        ' folder, where the test also reads the reports.
        m_lav = IO.Path.Combine(m_root, "Lavori", "trave")
        IO.Directory.CreateDirectory(m_lav)
        ' The model has two points 400 cm apart, one member, section R 1 20 10 and one load
        ' condition. ClassiDiDurata_DalTipoDiVerificaEDalContenuto rewrites only casi.str before
        ' opening.
        Scrivi("struttur.str",
               "4.01 release",
               "2 coordinate", "0 0 300", "400 0 300",
               "2 nodi", "0 0 1", "1 1 0", "1 0 1", "2 1 0",
               "1 aste", "0 1 0 1", "1 0 0 0 0 0 0",
               "0 gusci",
               "1 sezioni", "R 1 20 10",
               "0", "0",
               "1 condizioni", "Permanenti", "1.0 0 G",
               "0", "0", "0", "0", "0",
               "-", "-", "-", "-", "-", "-", "0",
               "0",
               "0 solai",
               "0", "0",
               "0 campiture")
        Scrivi("material.str", "1", "Legno massiccio")
        Scrivi("desaste.str", "1", "Travi legno")
        Scrivi("instabil.str", "1", "1 1 1 -2 -2 -2")
        ' Two cases are defined: an SLU one and an SLE_RA one, each with its contenuto list. They
        ' become the two items of the case dialog.
        Scrivi("casi.str", "2 2",
               "1 1", "Carichi verticali", "|TIPOVER=SLU|contenuto=(G1)(Q1)|",
               "2 1", "Rara", "|TIPOVER=SLE_RA|contenuto=(G1)(Q1)|")
        ' These are the internal forces of member 1 at three sections. N = -2000 is the same at
        ' each, and Mz = 20000 is present only at the middle one. This matches numero_sezioni_asta
        ' = 3 below.
        Scrivi("solaste.001", "3 3 1",
               "1 0 0 -2000 0 0 0 0 0",
               "1 0 1 -2000 0 0 0 0 20000",
               "1 0 2 -2000 0 0 0 0 0")
        Scrivi("parametrilavoro", "numero_sezioni_asta = 3")
    End Sub

    ''' <summary>
    ''' WriteAllLines overwrites, so a test can replace a file written by the constructor before
    ''' calling ApriPannello.
    ''' </summary>
    Private Sub Scrivi(ByVal nome As String, ByVal ParamArray righe() As String)
        IO.File.WriteAllLines(IO.Path.Combine(m_lav, nome), righe)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(m_root, True)
    End Sub

    ''' <summary>
    ''' What the main form's Load does after the password check: folders of the command line, the
    ''' 3D model, the panel reset and built.
    ''' </summary>
    Private Function ApriPannello() As L00_principale
        ' Each reader overwrites r. The assertion after legIns checks only the value left by the
        ' last call.
        Dim r As Integer
        gest.Gestionale.ge3_DefinisciGenerali("VERIFICA ASTE IN LEGNO", "LE", "17")
        ' The key string uses the |key=value| form, giving the data root and the job name. dirlav
        ' is read back from the settings afterwards.
        gest.Gestionale.ge3_DefinisciCartelleDefault("|diroot=" & m_root & "|lavoro=trave|", r)
        Assert.Equal(1, r)
        Dim dirlav As String = gest.Gestionale.ge2_dir.dirlav
        l32_str3d.legstr(dirlav, "struttur.str", r, 0, 0)
        Assert.Equal(1, r)
        l32_mat3d.legmat(dirlav, r, 0)
        l32_desast3d.legdesast(dirlav, r, 0)
        l32_casi3d.legcas(dirlav, "", r, 0)
        l32_sez3d.legsez(dirlav, r, 0)
        l32_ins3D.legIns(dirlav, r, 0)
        Assert.Equal(1, r)
        Dim f As New L00_principale
        f.l10_reset_database()
        ' On a fresh job le_pannello.lgn is absent and r stays 0, so the material file in dirCus
        ' is read instead. In ImpostazioniDelPannello_SalvateERiaperte the second opening finds
        ' the saved panel file.
        f.l10_fil_aprifile(dirlav & "\le_pannello.lgn", r)
        If r = 0 Then f.l10_fil_mat_aprifile(gest.Gestionale.ge2_dir.dirCus & "\le_material.tx1", r)
        f.l10_pnn2_gestione_pannello(0, 0, 0)
        Return f
    End Function

    Private Shared Sub Clic(ByVal f As Form, ByVal gestore As String)
        f.GetType().GetMethod(gestore, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub TraveC20_ResistenzaEInstabilitaNellaRelazione()
        Using f As L00_principale = ApriPannello()
            Assert.Equal("C20", f.mat_classe_c.Text)
            ' The run writes the summary, the extended report and the .ris file into the job
            ' folder.
            Clic(f, "esegui_c_Click")
        End Using

        ' Worked numbers: σc = 2000 / (10·20) = 10 and σm = 20000 / (10·20²/6) = 30. The design
        ' strengths are 76 and 80 from the Permanente row. This gives 0.0173 + 0.375 = 0.392, and
        ' 10/76/0.1593 + 0.2625 = 1.088.
        Dim sintetica() As String = IO.File.ReadAllLines(IO.Path.Combine(m_lav, "VerAstLegno_Travilegno_sint.txt"))
        ' The row of member 1 begins with "    1|" and its fields are split on "|". Field 4 is the
        ' combined-stress ratio and field 5 the instability ratio, both computed above.
        Dim riga() As String = Array.Find(sintetica, Function(s) s.StartsWith("    1|")).Split("|"c)
        ' pressoflessione: (10/76)^2 + 30/80; instabilita' flessionale: 10/76/kcY + 0.7*30/80, kcY = 0.1593
        Assert.Equal("0.392", Trim(riga(4)))
        Assert.Equal("1.088", Trim(riga(5)))
        Assert.Equal("109", Trim(riga(8)))
        Assert.Equal("no", riga(9))

        Dim estesa As String = IO.File.ReadAllText(IO.Path.Combine(m_lav, "VerAstLegno_Travilegno.txt"))
        ' 138.56 = 400 / (10/√12), the slenderness about Y with the 10 cm side. This row holds kcY
        ' = 0.159, which the 1.088 ratio uses.
        Assert.Contains("| Y| 400.00|138.56| 2.403| 3.598| 0.159|", estesa)
        Assert.Contains("|Permanente      |0.600| 48.00| 76.00| 80.00| 14.40|1 ", estesa)
        Assert.Contains("|  1- 1|    0| 10.0| 30.0|    0|0.392|1.088|0.966|", estesa)
        Assert.True(IO.File.Exists(IO.Path.Combine(m_lav, "VerAstLegno_Travilegno.ris")))
    End Sub

    <Fact>
    Public Sub ClassiDiDurata_DalTipoDiVerificaEDalContenuto()
        ' The five cases mix upper- and lower-case keys. Case 2, with "slu" and "nevemin", still
        ' receives class 3, so the keys are matched regardless of case.
        Scrivi("casi.str", "5 2",
               "1 1", "Sisma", "|TIPOVER=SLU|contenuto=(G1)(SISMAXP)(NEVEMIN)|",
               "2 1", "Neve", "|TIPOVER=slu|contenuto=(G1)(nevemin)|",
               "3 1", "Esercizio", "|TIPOVER=SLE_RA|contenuto=(G1)|",
               "4 1", "Neve alta", "|TIPOVER=SLU|contenuto=(G1)(NEVEMAG)|",
               "5 1", "Altro", "|TIPOVER=SLU|contenuto=(G1)(Q1)|")
        Using f As L00_principale = ApriPannello()
            ' no permanent case: the lowest class present (media, 2) becomes permanent
            Assert.Equal({4, 3, -1, 0, 0}, l31_cas3D_puncladur.Take(5).ToArray())
            ' The class-0 string lists cases 4 and 5. The SLE case 3 has class -1 and is absent
            ' from every string, so class 2 is empty.
            Assert.Equal("4, 5", l11_cas_stringa_(0))
            Assert.Equal("4, 5", f.casi3D0_c.Text)
            Assert.Equal("", l11_cas_stringa_(2))
        End Using
    End Sub

    <Fact>
    Public Sub ClasseDiDurataModificata_NelDialogoCasi()
        Using f As L00_principale = ApriPannello(), d As New L00_modificacasi
            ' Show runs the dialog's Load, which fills the case list. Changing the combo index
            ' writes puncladur for the selected case at once, with no confirm button.
            d.Show()
            Assert.Equal(2, d.lista_casi_c.Items.Count)
            d.lista_casi_c.SelectedIndex = 1
            d.associa_cladur_c.SelectedIndex = 3
            Assert.Equal(3, l31_cas3D_puncladur(1))
            Assert.Contains("Breve durata", CStr(d.lista_casi_c.Items(1)))
            Assert.Equal(1, d.lista_casi_c.SelectedIndex)
            d.reset_casi_c.PerformClick()
            ' Reset puts case 2 back to -1, the same value ApriPannello gives that SLE_RA case.
            Assert.Equal(-1, l31_cas3D_puncladur(1))
        End Using
    End Sub

    <Fact>
    Public Sub ImpostazioniDelPannello_SalvateERiaperte()
        Dim r As Integer
        Using f As L00_principale = ApriPannello()
            f.classeServizio_c.SelectedIndex = 2
            f.ordinaPerSezione_c.Checked = True
            f.mat_fmk_c.Text = "240"
            ' TbValuta is called on the box after its text is set, as its validation would be,
            ' before the settings are saved.
            f.TbValuta(f.mat_fmk_c)
            f.f10_pnn2_salvaimpostazioni(r)
            Assert.Equal(1, r)
        End Using
        ' The second opening reads the saved panel file. Service class 2 gives kmod 0.5 for the
        ' first entry, and the typed fmk and the ordering checkbox come back.
        Using f As L00_principale = ApriPannello()
            Assert.Equal(2, l31_mat_classe_servizio)
            Assert.Equal(0.5, f.l10_mat_kmod_(0))
            Assert.Equal("240", f.mat_fmk_c.Text)
            Assert.True(f.ordinaPerSezione_c.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ClasseDallArchivio_CaricataNelMateriale()
        ' The archive form finds le_mat_EN338.dbs under Custom\legno of the data root.
        Dim dirleg As String = IO.Path.Combine(m_root, "Custom", "legno")
        IO.Directory.CreateDirectory(dirleg)
        IO.File.WriteAllLines(IO.Path.Combine(dirleg, "le_mat_EN338.dbs"), {
            "mat_descriz_norma = Legno massiccio di conifera",
            "mat_norma = UNI EN 338",
            "mat_nroclassi = 2",
            "mat_classe 0 = C20", "mat_tipolegno 0 = massiccio", "mat_fmk 0 = 200", "mat_fc0k 0 = 190",
            "mat_classe 1 = GL24h", "mat_tipolegno 1 = lamellare_incollato", "mat_fmk 1 = 240", "mat_fc0k 1 = 240",
            "mat_E005 1 = 94000", "mat_Rok 1 = 0.00038"})
        Using f As L00_principale = ApriPannello(), a As New L00_archivio
            a.Show()
            Assert.Equal("UNI EN 338", a.norma_c.Text)
            Assert.Equal(2, a.LB_datimateriale_c.Items.Count)
            a.LB_datimateriale_c.SelectedIndex = 1
            ' Loading index 1 copies GL24h into l32_mat, including E005. Its tipolegno
            ' "lamellare_incollato" becomes tipo legno 1.
            a.carica_c.PerformClick()
        End Using
        Assert.Equal("GL24h", l32_mat.classe)
        Assert.Equal(240.0, l32_mat.fmk)
        Assert.Equal(94000.0, l32_mat.E005)
        Assert.Equal("Legno massiccio di conifera", l32_mat.descrizione)
        Assert.Equal(1, l31_mat_tipo_legno)
    End Sub

    <Fact>
    Public Sub ClasseDallArchivio_DensitaColPuntoLetteAncheConLaVirgolaDecimale()
        Dim dirleg As String = IO.Path.Combine(m_root, "Custom", "legno")
        IO.Directory.CreateDirectory(dirleg)
        IO.File.WriteAllLines(IO.Path.Combine(dirleg, "le_mat_EN338.dbs"), {
            "mat_norma = UNI EN 338", "mat_nroclassi = 1", "mat_classe 0 = C24", "mat_tipolegno 0 = massiccio",
            "mat_Rok 0 = 0.00035", "mat_Rom 0 = 0.00042"})
        ' The current culture is saved first and restored in Finally, so later code on this thread
        ' keeps its culture. it-IT uses a decimal comma, yet the densities written with a point
        ' must still read back as 0.00035 and 0.00042.
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Using f As L00_principale = ApriPannello(), a As New L00_archivio
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
            Try
                a.Show()
                a.carica_c.PerformClick()
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = cultura
            End Try
        End Using
        Assert.Equal(0.00035, l32_mat.Rok)
        Assert.Equal(0.00042, l32_mat.Rom)
    End Sub

End Class

Imports System.IO
Imports MideVan
Imports MideVan.ProGeo
Imports Xunit

Public Class ProgrammiTests

    ''' <summary>
    ''' A test with two readings given as depth, qc and fs.
    ''' </summary>
    Private Shared Function ProvaCpt(ByVal nome As String) As CtlProvaCpt
        Dim p As New CtlProvaCpt
        p.Nome = nome
        p.CptAggiungi(-100, 12, 0.3)
        p.CptAggiungi(-300, 25, 0.5)
        Return p
    End Function

    <Fact>
    Public Sub ProveCpt_CopiaDaGlobaleALocale()
        ' Separate global and local folders, so the copy can be checked in both.
        Dim glo As String = CartellaTemp(), loc As String = CartellaTemp()
        Dim a As New CtlArchivio(Of CtlProvaCpt)
        a.Elementi.Add(ProvaCpt("CPT1"))
        a.Elementi.Add(ProvaCpt("CPT2"))
        a.Salva(Path.Combine(glo, EstCtlPredefinite.FILE_PROVE_CPT))

        Using f As New EstFrmCtlProveCptCopia
            f.CtlCartellaPrincipale = glo
            f.CtlCartellaSecondaria = loc
            f.Show()
            ' Selects the second entry (CPT2) of the first list before copying.
            f.c_lis1.SelectedIndex = 1
            f.c_cop12.PerformClick()
        End Using

        ' The local archive must hold only the copied test, with both readings; the global archive
        ' keeps its two tests.
        Dim l As CtlArchivio(Of CtlProvaCpt) = CtlArchivio(Of CtlProvaCpt).Carica(Path.Combine(loc, EstCtlPredefinite.FILE_PROVE_CPT))
        Assert.Equal(1, l.Elementi.Count)
        Assert.Equal("CPT2", l.Elementi(0).Nome)
        Assert.Equal(2, l.Elementi(0).CptNumero)
        ' Dato(1) is the second reading, at -300 with qc = 25.
        Assert.Equal(25.0, l.Elementi(0).Dato(1).Qc)
        Assert.Equal(2, CtlArchivio(Of CtlProvaCpt).Carica(Path.Combine(glo, EstCtlPredefinite.FILE_PROVE_CPT)).Elementi.Count)
    End Sub

    <Fact>
    Public Sub ProveCpt_ProvaPredefinitaLocale_ArrivaAiProgrammi()
        Dim root As String = CartellaTemp()
        Dim dp As EstDatiProgramma = DatiProgramma(root)
        Using f As New EstFrmCtlProveCpt
            f.CtlCartellaDati = dp.DirLavoro
            f.CtlAttivaImportazione = False
            f.Show()
            f.c_nuo.PerformClick()
            f.c_nom.Text = "Sito A"
            ' Rows are entered as depth, qc and fs, in the same order CptAggiungi uses.
            f.c_gri.Rows.Add(-50, 8, 0.2)
            f.c_gri.Rows.Add(-250, 16, 0.4)
            f.c_pre.PerformClick()
            f.c_ok.PerformClick()
        End Using

        ' The test chosen in the form must be readable back from the program data as the local
        ' default.
        Dim p As CtlProvaCpt = dp.CtlProvaCptPredefinitaLocale
        Assert.NotNull(p)
        Assert.Equal("Sito A", p.Nome)
        Assert.Equal(2, p.CptNumero)
        Assert.Equal(-250.0, p.Dato(1).z)
        Dim cg As New ModCedoGran
        ' CedoGran takes over the readings, so index 1 is the second row, with qc = 16.
        cg.Dati.CptCopiaDatiCtl(p)
        Assert.Equal(16.0, cg.Dati.CptQc(1))
    End Sub

    <Fact>
    Public Sub NaviGeo_ElencaEContaIFileDellaCartella()
        Dim root As String = CartellaTemp()
        Dim dp As EstDatiProgramma = DatiProgramma(root)
        Dim dir As String = Path.Combine(dp.DirLavoro, "fondaz")
        Directory.CreateDirectory(dir)
        ' The folder holds two IperFond files, one CedoGran file and one text file. The counts
        ' below expect the text file to be ignored.
        IperFondSabbia().SalvaFile(Path.Combine(dir, "cpo_nodo1.ipf"), dp)
        IperFondSabbia().SalvaFile(Path.Combine(dir, "cpo_nodo2.ipf"), dp)
        Call New DBCedoGran().SalvaFile(Path.Combine(dir, "ced_nodo1.cdg"), dp)
        File.WriteAllText(Path.Combine(dir, "note.txt"), "non sono dati")

        Using f As New Form, nav As New EstCtrNaviGeo
            Dim cambi As Integer = 0
            AddHandler nav.ISDatoCambiato, Sub(s, e) cambi += 1
            nav.NavDatiProgramma = dp
            f.Controls.Add(nav)
            f.Show()
            nav.NavAggiungiFile(dir, False)
            Assert.Equal(2, nav.NavNumeroFileIperFond)
            Assert.Equal(1, nav.NavNumeroFileCedoGran)
            ' No file is checked yet, so the checked-only list is empty.
            Assert.Equal(0, nav.NavFileIperFond(True).Count)

            ' i file entrano in ordine di nome: ced_nodo1, cpo_nodo1, cpo_nodo2
            nav.c_lis.Items(1).Checked = True
            ' Item 1 is cpo_nodo1, the only checked IperFond file.
            Assert.Equal(Path.Combine(dir, "cpo_nodo1.ipf"), nav.NavFileIperFond(True)(0))
            Assert.Equal(0, nav.NavFileCedoGran(True).Count)
            ' The saved IperFondSabbia model shows as verified in the third column.
            Assert.Equal("Verificato", nav.c_lis.Items(1).SubItems(2).Text)

            ' Adding the same folder again must not duplicate the three entries.
            nav.NavAggiungiFile(dir, False)
            Assert.Equal(3, nav.c_lis.Items.Count)
            ' The test expects two change notifications in total.
            Assert.Equal(2, cambi)
        End Using
    End Sub

End Class

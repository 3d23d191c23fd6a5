Imports System.IO
Imports Xunit

Public Class PianoManutenzioneTests

    <Fact>
    Public Sub DueSezioniSpuntate_IlDocumentoLeHaInOrdine_SalvatoERiletto()
        ' Each run gets a random root folder under the temp path, which is passed through the
        ' diroot entry and deleted recursively at the end.
        Dim root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' Dati del programma senza protezione: il modulo si apre direttamente, dietro la verifica.
        g_dp = New MideVan.EstDatiProgramma("|diroot=" & root & "|", MideVan.Est.LivelloProtezione.Nessuna, "IS Pdm", "pm", "pdm", "15",
                                            {MideVan03.Chiave.IndiceModulo.base}, "0001", Nothing, {"Generali"}, Nothing, Nothing)
        ' Start-up must succeed before Form1 is built, and the output file is then placed in the
        ' working directory that g_dp reports.
        Assert.True(g_dp.AvvioProgramma())
        Dim nf As String = Path.Combine(g_dp.DirLavoro, "pdm nuovo.rtf")

        Using f As New Form1
            f.Show()
            ' Section 7 is ticked before section 3, so the later order check shows that the
            ' document follows section order rather than ticking order.
            f.cb_07.Checked = True
            f.cb_03.Checked = True
            f.bt_vis.PerformClick()
            ' Saving to RTF and reloading into a fresh RichTextBox tests the written file, not
            ' only the on-screen control.
            f.RTB_1.SaveFile(nf)
        End Using

        Using rtb As New RichTextBox
            rtb.LoadFile(nf)
            Dim i3 As Integer = rtb.Text.IndexOf("Struttura in c.a. faccia vista")
            Dim i7 As Integer = rtb.Text.IndexOf("Struttura in c.a. fondazioni")
            Assert.True(rtb.Text.IndexOf("Piano di manutenzione") = 0)
            Assert.True(i3 > 0 AndAlso i7 > i3)
            ' Element labels run in document order: 1 comes before the first section header, and 2
            ' lies between the two headers.
            Assert.Contains("[Elemento 1]", rtb.Text.Substring(0, i3))
            Assert.Contains("[Elemento 2]", rtb.Text.Substring(i3, i7 - i3))
            Assert.DoesNotContain("tinteggiata", rtb.Text)
        End Using
        Directory.Delete(root, True)
    End Sub

    <Fact>
    Public Sub DatiGeneraliSpuntati_IlDocumentoNeRiportaICampi()
        Dim root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        g_dp = New MideVan.EstDatiProgramma("|diroot=" & root & "|", MideVan.Est.LivelloProtezione.Nessuna, "IS Pdm", "pm", "pdm", "15",
                                            {MideVan03.Chiave.IndiceModulo.base}, "0001", Nothing, {"Generali"}, Nothing, Nothing)
        Assert.True(g_dp.AvvioProgramma())
        Dim nf As String = Path.Combine(g_dp.DirLavoro, "pdm nuovo.rtf")
        ' Un campo scritto nei dati generali e uno escluso dalla sua casella.
        dg_commit = "Comune di Prova"
        dg_impresa_ok = False

        Using f As New Form1
            f.Show()
            ' With general data and section 3 ticked, the general-data block must sit between the
            ' opening element and section 3.
            f.cb_dg.Checked = True
            f.cb_03.Checked = True
            f.bt_vis.PerformClick()
            f.RTB_1.SaveFile(nf)
        End Using

        Using rtb As New RichTextBox
            rtb.LoadFile(nf)
            Dim idg As Integer = rtb.Text.IndexOf("- Dati generali:")
            Dim i3 As Integer = rtb.Text.IndexOf("Struttura in c.a. faccia vista")
            Assert.True(idg > 0 AndAlso i3 > idg)
            Assert.Contains("[Elemento 1]", rtb.Text.Substring(0, idg))
            ' Each field is written as a label line, a line feed, a tab and the value; the Impresa
            ' field is absent because dg_impresa_ok is False.
            Assert.Contains("- Committente:" & vbLf & vbTab & "Comune di Prova", rtb.Text.Substring(idg, i3 - idg))
            Assert.DoesNotContain("- Impresa:", rtb.Text)
            Assert.Contains("[Elemento 2]", rtb.Text.Substring(idg, i3 - idg))
        End Using
        ' dg_commit and dg_impresa_ok are shared module state, so they are put back to "-" and
        ' True for other tests run in the same process.
        dg_commit = "-"
        dg_impresa_ok = True
        Directory.Delete(root, True)
    End Sub

End Class

Imports MideVan
Imports Xunit

' Finestra principale, salvataggio e riapertura del progetto (.grc) e relazione completa.
Public Class ProgettoTests

    <Fact>
    Public Sub FinestraPrincipale_SiApreConIlRiquadroDeiDati()
        ' dg_impresa is set before the form opens so the header data are present. DrawToBitmap
        ' forces a full paint, so a drawing error fails the test here.
        AvviaDemo()
        dg_impresa = "Impresa di prova"
        Using f As New Form1
            f.Show()
            Assert.Equal(g_dp.IntestazioneProgramma, f.Text)
            Using b As New Bitmap(f.ClientSize.Width, f.ClientSize.Height)
                f.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
            End Using
            ' Only the second-level items of each top menu are collected, because the commands sit
            ' at that level.
            Dim voci As New List(Of String)
            For Each m As ToolStripMenuItem In f.MenuStrip1.Items
                For Each v As ToolStripItem In m.DropDownItems
                    voci.Add(v.Text)
                Next v
            Next m
            Assert.Contains("Classificazioni...", voci)
            Assert.Contains("Cuneo 3D...", voci)
            Assert.Contains("Caduta massi...", voci)
            Assert.Contains("Relazione completa...", voci)
        End Using
    End Sub

    <Fact>
    Public Sub FileGrc_SalvatoERiaperto()
        ' Values from several modules are set so that a single save covers every section of the
        ' .grc file.
        AvviaConChiave()
        gsi_p1_scelto = GSISceltaP1.Tra50E100
        gsi_calcolato = 55
        gsi_compilato = True
        g_numgia = 2
        g_nome(0) = "K1" : g_dip(0) = 35 : g_dipdir(0) = 120
        g_nome(1) = "K2" : g_dip(1) = 70 : g_dipdir(1) = 250
        s_aper = 10
        cm_vrs_VertNum = 3
        cm_vrs_VertX(2) = 1234.5
        cm_bar_num = 2
        cm_bar_desc(1) = "rete"
        stc_H = 2500
        dg_commit = "Comune"
        Dim nf As String = IO.Path.Combine(IO.Path.GetTempPath(), "prova_003.grc")
        FileSalva(nf)
        ' ResetTutto runs between save and open. gsi_compilato being False then proves that the
        ' values asserted later come from the file and not from memory.
        ResetTutto()
        Assert.False(gsi_compilato)
        FileApri(nf)
        ' The file is deleted right after FileApri, so every assert checks only what was loaded.
        IO.File.Delete(nf)
        Assert.Equal(GSISceltaP1.Tra50E100, gsi_p1_scelto)
        Assert.Equal(55, gsi_calcolato)
        Assert.True(gsi_compilato)
        Assert.Equal(2, g_numgia)
        Assert.Equal("K2", g_nome(1))
        Assert.Equal(250.0, g_dipdir(1))
        Assert.Equal(3, cm_vrs_VertNum)
        Assert.Equal(1234.5, cm_vrs_VertX(2))
        Assert.Equal("rete", cm_bar_desc(1))
        Assert.Equal(2500.0, stc_H)
        Assert.Equal("Comune", dg_commit)
        ' La densità dei poli, che il file non conserva, è ricostruita all'apertura.
        Assert.True(giac_densElab)
        Assert.True(s_gden01_max > 0)
    End Sub

    <Fact>
    Public Sub RelazioneCompleta_ClassificazioneEDemo()
        AvviaDemo()
        gsi_p1_scelto = GSISceltaP1.Tra100E250
        ' The expected text is built from GSICalcola, so the check follows the formula and not a
        ' fixed number. AvviaDemo adds the demo marker to the report.
        gsi_calcolato = GSICalcola()
        gsi_compilato = True
        Dim t As String = Testo(CreaRelazioneTotale())
        Assert.Contains("- Relazione -", t)
        Assert.Contains("Versione Demo", t)
        Assert.Contains("indice GSI pari a:  " & gsi_calcolato.ToString, t)
    End Sub

    <Fact>
    Public Sub OpzioniRelazione_CreaLaRelazioneConICapitoliScelti()
        AvviaConChiave()
        gsi_calcolato = GSICalcola()
        gsi_compilato = True
        Dim nf As String = IO.Path.Combine(IO.Path.GetTempPath(), "rel_opz_003.htm")
        ' The old file is deleted first, so reading it later proves that this run wrote it.
        IO.File.Delete(nf)
        Using f As New Form1
            f.Show()
            ' Rispondi's timer calls this handler repeatedly on the topmost visible form. Each
            ' branch recognises its window by type: the options dialog (chapter 6 off, then
            ' confirm), the save dialog, and then any other window. That last window is closed so
            ' the menu command can return.
            Rispondi(f.mnu_relopz, Sub(m As Form)
                                       If TypeOf m Is OpzRelazione Then
                                           Dim o As OpzRelazione = CType(m, OpzRelazione)
                                           o.cb_6.Checked = False       ' senza la caduta massi
                                           o.btn_datiGen_confEsci.PerformClick()
                                       ElseIf m.GetType().Name = "DialogForm" Then
                                           ' Finestra "Salva con nome" di Mono: nome del file e Save.
                                           Controlli(m).OfType(Of ComboBox)().First(Function(c) c.Text.EndsWith(".htm")).Text = nf
                                           Controlli(m).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
                                       ElseIf m IsNot f Then
                                           m.Close()                    ' nessun programma apre la pagina
                                       End If
                                   End Sub)
        End Using
        Dim t As String = IO.File.ReadAllText(nf)
        Assert.Contains("- Relazione -", t)
        Assert.Contains("indice GSI pari a:  " & gsi_calcolato.ToString, t)
        Assert.DoesNotContain("Relazione sulla caduta massi", t)
    End Sub

    ''' <summary>
    ''' Walks the whole control tree depth-first, each control followed by all of its descendants,
    ''' because the dialog's fields sit inside nested containers.
    ''' </summary>
    Private Shared Function Controlli(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Controlli(x)))
    End Function

End Class

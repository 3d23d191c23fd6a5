Imports System.IO
Imports MideVan
Imports Xunit

' Ogni finestra di calcolo si apre come la apre Principale (dopo i dati di esempio), si sceglie
' il dato, si preme Calcola e Conferma; la relazione della finestra deve riportare il risultato.
Public Class DialoghiTests

    Public Sub New()
        ' xUnit creates the class anew for each test, so the example data are regenerated before
        ' every test and results confirmed in one test never reach another.
        GeneraDatiEsempio()
    End Sub

    ''' <summary>
    ''' The report goes to a temporary text file, which is read back and deleted. Assigning to Testo
    ''' sets the return value.
    ''' </summary>
    Private Shared Function Testo(ByVal rel As RelRelazione) As String
        Dim nf As String = Path.GetTempFileName()
        App.RelGeneraTxt(rel, nf, False)
        Testo = File.ReadAllText(nf)
        File.Delete(nf)
    End Function

    <Fact>
    Public Sub MuriNonPortanti_SpessoreDaEI()
        Using f As New MuriNonPortanti
            f.Show()
            f.cb_spessore.SelectedIndex = 2
            f.bt_calcola1.PerformClick()
            ' Index 2 of cb_spessore gives EI 90, and the report below shows that choice as 100
            ' mm.
            Assert.Equal("EI = 90 min", f.txt_rminuti.Text)
            f.Conferma.PerformClick()
        End Using
        Assert.True(murN_fatto)
        ' This second form is never shown, so its report comes only from what Conferma stored in
        ' the murN_* state.
        Using f As New MuriNonPortanti
            Dim t As String = Testo(f.CreaRelazione())
            Assert.Contains("100 mm", t)
            Assert.Contains("90 minuti", t)
        End Using
    End Sub

    <Fact>
    Public Sub MuriPortanti_FattoreESpessoreDannoREI()
        ' Il metodo scelto per i pilastri non conta: il muro segue il proprio murP_calcol.
        pilA_calcol = 2
        Using f As New MuriPortanti
            f.Show()
            f.Calcola_fattore.PerformClick()
            ' With the example data, the utilisation factor comes out as 0.35.
            Assert.Equal(0.35, murP_muutil)
            ' Due lati esposti: la lista passa alla tabella a due lati, e torna a un lato.
            f.rb_duelati.Checked = True
            ' The two-sided table offers five entries.
            Assert.Equal(5, f.cb_smin_a.Items.Count)
            f.rb_solounlato.Checked = True
            ' Back on one exposed side, index 2 gives REI 90.
            f.cb_smin_a.SelectedIndex = 2
            f.bt_calcola1.PerformClick()
            Assert.Equal("REI 90 minuti", f.txt_rminuti.Text)
            f.Conferma.PerformClick()
        End Using
        Assert.True(murP_fatto)
        Using f As New MuriPortanti
            Assert.Contains("90", Testo(f.CreaRelazione()))
        End Using
    End Sub

    <Fact>
    Public Sub Travi_ContinuaDaDimensioniAResistenza()
        ' Righe trovate nel modo 2, poi il modo 1 senza Calcola: nessun risultato da confermare.
        Using f As New Travi
            f.Show()
            ' bt_calcola2 fills cb_dimens_ricav in the dimension mode. Switching to the resistance
            ' mode without pressing bt_calcola1 leaves nothing to confirm, so trav_fatto stays
            ' False.
            f.rb_calcola_dimensioni.Checked = True
            f.bt_calcola2.PerformClick()
            Assert.NotEqual("", f.cb_dimens_ricav.Text)
            f.rb_calcola_resist.Checked = True
            f.Conferma.PerformClick()
        End Using
        Assert.False(trav_fatto)
        Using f As New Travi
            f.Show()
            ' Index 4 of cb_dimensioni gives 90 minutes.
            f.cb_dimensioni.SelectedIndex = 4
            f.bt_calcola1.PerformClick()
            ' Si cambia la descrizione e si lascia la casella: il risultato resta.
            f.txt_descri.Focus()
            ' Moving focus and pumping events with DoEvents lets the focus handlers of txt_descri
            ' run as if the user had left the box, before the result is checked.
            Application.DoEvents()
            f.txt_descri.Text = "Trave 2"
            f.Conferma.Focus()
            Application.DoEvents()
            Assert.Equal("90 minuti", f.txt_rminuti.Text)
            f.Conferma.PerformClick()
        End Using
        Assert.True(trav_fatto)
        Using f As New Travi
            Assert.Contains("90", Testo(f.CreaRelazione()))
        End Using
    End Sub

    <Fact>
    Public Sub Solai_BidirezionaleDaREIAlleDimensioni()
        ' sola_calcol is set before the form opens, so the form starts from that value.
        sola_calcol = 2
        Using f As New Solai
            f.Show()
            f.rb_calcola_dimensioni.Checked = True
            f.cb_rminuti.SelectedIndex = 3
            f.Button3.PerformClick()
            ' Index 3 of cb_rminuti yields the pair 120mm/20mm, and the report must repeat both
            ' numbers.
            Assert.Equal("120mm/20mm", f.txt_dim_arrivo.Text)
            f.Conferma.PerformClick()
        End Using
        Assert.True(sola_fatto)
        Using f As New Solai
            Dim t As String = Testo(f.CreaRelazione())
            Assert.Contains("120", t)
            Assert.Contains("20", t)
        End Using
    End Sub

    <Fact>
    Public Sub PiastrePiane_DimensioniDaREI()
        Using f As New Piastre_piane
            f.Show()
            ' Index 3 of cb_dim_partenza gives 120 minutes.
            f.cb_dim_partenza.SelectedIndex = 3
            f.bt_calcola1.PerformClick()
            Assert.Equal("120 minuti", f.txt_rei_arrivo.Text)
            f.Conferma.PerformClick()
        End Using
        Assert.True(piap_fatto)
        Using f As New Piastre_piane
            Assert.Contains("120", Testo(f.CreaRelazione()))
        End Using
    End Sub

    <Fact>
    Public Sub PiastreNervate_CostolaDannoREI()
        Using f As New PiastreNervate
            f.Show()
            ' Index 5 gives a result whose text contains 90.
            f.cb_dim_partenza.SelectedIndex = 5
            f.bt_calcola1.PerformClick()
            Assert.Contains("90", f.txt_rei_arrivo.Text)
            f.Conferma.PerformClick()
        End Using
        Assert.True(nerv_fatto)
        Using f As New PiastreNervate
            Assert.Contains("90", Testo(f.CreaRelazione()))
        End Using
    End Sub

    <Fact>
    Public Sub PilastriA_TabellaDaFattoreESezione()
        Using f As New PilastriA
            f.Show()
            ' Dati di esempio: 500 / 1000 dà mu = 0.5.
            f.Calcola_fattore.PerformClick()
            ' The comma is replaced so that the check holds under either decimal separator.
            Assert.Equal("0.5", f.txt_mufiutilizzato.Text.Replace(",", "."))
            f.cb_bmin_a.SelectedIndex = 3
            f.bt_calcola1.PerformClick()
            Assert.Equal("90 min", f.txt_rminuti_1.Text)
            f.Conferma.PerformClick()
        End Using
        Assert.True(pilA_fatto)
        ' pilA_tabell is True after a table result, while the formula test further down expects it
        ' to be False.
        Assert.True(pilA_tabell)
        Using f As New PilastriA
            Dim t As String = Testo(f.CreaRelazioneTabella())
            ' The table report must show 300 and the 90 minutes.
            Assert.Contains("300", t)
            Assert.Contains("90", t)
        End Using
        ' Un lato esposto con mu 0,5: vale la tabella a un lato, dove 230/55 dà R 180, anche
        ' riaprendo la finestra e cercando le dimensioni.
        Using f As New PilastriA
            f.Show()
            f.rb_solounlato.Checked = True
            f.cb_bmin_a.SelectedIndex = 2
            f.bt_calcola1.PerformClick()
            Assert.Equal("180 min", f.txt_rminuti_1.Text)
            f.Conferma.PerformClick()
        End Using
        Using f As New PilastriA
            f.Show()
            ' The reopened form restores the last confirmed section, and the dimension search then
            ' finds that same 230/55.
            Assert.Equal("230/55", f.cb_bmin_a.Text)
            f.rb_calcola_dimensioni.Checked = True
            f.bt_calcola2.PerformClick()
            Assert.Equal("230/55", f.cb_bmin_a_ricav.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PilastriA_Tabella07_UltimaSezioneDaR180()
        ' 800 / 1000 dà mu = 0.7 (due lati esposti): l'ultima voce, 450/70, vale R 180.
        pilA_nfuoco = 800
        Using f As New PilastriA
            f.Show()
            f.Calcola_fattore.PerformClick()
            ' Index 8 is the last entry of the table used at mu 0.7.
            f.cb_bmin_a.SelectedIndex = 8
            f.bt_calcola1.PerformClick()
            Assert.Equal("180 min", f.txt_rminuti_1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PilastriA_FormulaNellaRelazioneGenerale()
        Using f As New PilastriA
            f.Show()
            f.Calcola_fattore.PerformClick()
            ' Calcola_fattore has just set mu to 0.5, which is the mu used in the first term of
            ' the trace below.
            f.Formula.PerformClick()
            ' mu1 = 83·(1 - 0,5) = 41,5; copriferro 45: 24; lunghezza 4 m: 9,6; hr = 2·1200·100/700:
            ' 30,9; 8 barre: 12. R = 120·(117,96/120)^1,8 = 116 minuti.
            f.bt_calcola.PerformClick()
            Assert.Equal("116 min", f.txt_rminuti.Text)
            f.Conferma.PerformClick()
        End Using
        Assert.True(pilA_fatto)
        ' After a formula result pilA_tabell is False, and the general report of Principale shows
        ' the 116.
        Assert.False(pilA_tabell)
        Using p As New Principale
            Assert.Contains("La resistenza ottenuta è pari a: 116", Testo(p.CreaRelazione()))
        End Using
    End Sub

    <Fact>
    Public Sub PilastriA_FormulaRiaperta_ClassiUnaVolta()
        Using f As New PilastriA
            f.Show()
            f.Formula.PerformClick()
            ' Formula, Tabella and Formula again switch the panels twice. The last item of
            ' cb_classecls must still give pilA_cls_ec 16, which is read from module state after
            ' the form is disposed.
            f.Tabella.PerformClick()
            f.Formula.PerformClick()
            f.cb_classecls.SelectedIndex = f.cb_classecls.Items.Count - 1
        End Using
        Assert.Equal(16, pilA_cls_ec)
    End Sub

    <Fact>
    Public Sub PilastriB_LivelloDiCaricoEArmaturaDannoREI()
        Using f As New PilastriB
            f.Show()
            ' C45/55 e B450C: n = 50000 / (0,7·(1200·255 + 9,048·3913)) = 0,21 e
            ' omega = 9,048·3913 / (1200·255) = 0,116, cioè la tabella n 0,3 / omega 0,5.
            Assert.Equal(0.3, pilB_nutili)
            Assert.Equal(0.5, pilB_omegau)
            ' Index 3 gives a resistance containing 90, and the table report must name the
            ' concrete class C45/55.
            f.cb_bmin_a.SelectedIndex = 3
            f.bt_calcola_res.PerformClick()
            Assert.Contains("90", f.txt_rminuti.Text)
            f.Conferma.PerformClick()
        End Using
        Assert.True(pilB_fatto)
        Using f As New PilastriB
            Dim t As String = Testo(f.CreaRelazioneTabella())
            Assert.Contains("C45/55", t)
            Assert.Contains("90", t)
        End Using
    End Sub

    <Fact>
    Public Sub PilastriB_DimensioniDaR180_n07Omega1_SoloBOltre600()
        ' n = 300000 / (0,7·(1200·255 + 80·3913)) = 0,69 e omega = 80·3913 / (1200·255) = 1,02: la
        ' tabella n 0.7 / omega 1. Come nel modo 1, R 180 chiede b > 600 mm e nessuna coppia.
        pilB_nfuoco = 300000
        ' These values are set before the form opens, so the form reads them as its starting
        ' state, including the chosen resistance R180.
        pilB_acc_as = 80
        pilB_calcol = 2
        pilB_rminut = Resistenza.R180
        Using f As New PilastriB
            ' La finestra si riapre sulla resistenza scelta.
            f.Show()
            Assert.Equal("180 min", f.cb_rminuti.Text)
            Dim t As String = Testo(f.CreaRelazioneTabella())
            ' The report must state the b > 600 mm requirement and must not contain the pair a =
            ' 75 mm.
            Assert.Contains("> 600 mm", t)
            Assert.DoesNotContain("a = 75 mm", t)
        End Using
    End Sub

    <Fact>
    Public Sub RelazioneGenerale_SoloElementiCalcolati()
        ' g_dp is rebuilt with protection level 0 before the main form opens.
        g_dp = New EstDatiProgramma("", 0, "IS FuocTab", "ft", "fct", "15", _
                                    New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.ISFuoco}, "0001", Nothing, Nothing, Nothing, Nothing)
        Using p As New Principale
            p.Show()
            ' Nessun elemento calcolato: la relazione è vuota.
            Assert.DoesNotContain("minuti", Testo(p.CreaRelazione()))
            ' Results are written straight into module state without the dialogs: one non-bearing
            ' wall and one flat plate, both marked as done.
            murN_spesso = Spess_muri_noport.s150
            murN_fatto = True
            piap_hs_a = piapiane_hs_a.hs200_a45
            piap_rminut = Resistenza.R180
            piap_fatto = True
            Dim t As String = Testo(p.CreaRelazione())
            Assert.Contains("muro non portante", t)
            Assert.Contains("150 mm", t)
            Assert.Contains("180 minuti", t)
            ' Lower-casing the text makes the check reject "trave" in any letter case, since no
            ' beam was calculated.
            Assert.DoesNotContain("trave", t.ToLower())
        End Using
    End Sub

End Class

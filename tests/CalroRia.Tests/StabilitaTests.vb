Imports MideVan
Imports Xunit

' Test di Markland, frana planare, cuneo 3D e coefficienti sismici nelle finestre che li calcolano.
Public Class StabilitaTests

    <Fact>
    Public Sub Markland_GiacitureScritte_NellaRelazioneEDisegnate()
        AvviaConChiave()
        ' Each Scrivi moves the focus to another box so the typed value is committed. c_attr
        ' serves as the neutral target, and c_markl_dip1 serves as the target when c_attr itself
        ' is written.
        Using f As New Form6
            f.Show()
            f.TabControl1.SelectedIndex = 3
            Application.DoEvents()
            f.cb_fronte.Checked = True
            Scrivi(f.c_dip_fronte, f.c_attr, "60")
            Scrivi(f.c_dipdir_fronte, f.c_attr, "180")
            Scrivi(f.c_markl_dip1, f.c_attr, "40")
            Scrivi(f.c_markl_dipdir1, f.c_attr, "175")
            Scrivi(f.c_markl_dip2, f.c_attr, "70")
            Scrivi(f.c_markl_dipdir2, f.c_attr, "300")
            Scrivi(f.c_attr, f.c_markl_dip1, "30")
            ' Fuori intervallo: resta il valore di prima.
            Scrivi(f.c_markl_dip1, f.c_attr, "95")
        End Using
        ' Because 95 was rejected, the first test keeps dip 40.
        Assert.Equal(40.0, g_dip_markI_1(0))
        Dim t As String = Testo(CreaRelazioneMarkland())
        Assert.Contains("Fronte: dip (inclinazione) = 60° ; dipdir (immersione) = 180°", t)
        Assert.Contains("prima discontinuità: dip = 40° ; dip-dir = 175°", t)
        Assert.Contains("angolo di attrito medio fra le discontinuità meccaniche = 30°", t)
        ' Nel disegno la prima discontinuità è rossa e il cerchio dell'attrito arancio.
        Dim nf As String = IO.Path.GetTempFileName()
        ' The drawing is saved at 300 × 300. Sampling every second pixel is enough to find
        ' coloured lines and circles.
        SalvaDisegnoMarkland(nf, 300, 300, 0)
        Using b As New Bitmap(nf)
            Dim rosso As Boolean = False, arancio As Boolean = False
            For x As Integer = 0 To b.Width - 1 Step 2
                For y As Integer = 0 To b.Height - 1 Step 2
                    Dim c As Color = b.GetPixel(x, y)
                    ' Red needs a strong R with weak G and B. Orange needs G between 120 and 190,
                    ' so a pure red pixel never counts as orange.
                    If c.R > 200 AndAlso c.G < 60 AndAlso c.B < 60 Then rosso = True
                    If c.R > 200 AndAlso c.G > 120 AndAlso c.G < 190 AndAlso c.B < 60 Then arancio = True
                Next y
            Next x
            Assert.True(rosso)
            Assert.True(arancio)
        End Using
        IO.File.Delete(nf)
    End Sub

    <Fact>
    Public Sub Markland_ApreIlCuneo3DConIlTestEneRiprendeIValori()
        AvviaConChiave()
        ' Two Markland tests are preset, and only the first has a friction of 30. The later
        ' asserts use this to show which test receives the value from the wedge.
        fronte_ok = True : g_dip_fronte = 60 : g_dipdir_fronte = 180
        g_dip_markI_num = 2
        g_dip_markI_1(0) = 45 : g_dipdir_markI_1(0) = 105
        g_dip_markI_2(0) = 70 : g_dipdir_markI_2(0) = 235
        g_attrito_markI(0) = 30
        Dim giaciture As String = "", prima As Form = Nothing, seconda As Form = Nothing
        Using f As New Form1
            f.Show()
            ' The expected sequence has three steps. First, the first Form6 goes to tab 3, selects
            ' test 0 and opens the wedge with Button5. Next, the Cuneo3D branch records the seven
            ' values it received, switches to the simplified method, sets phi to 35 and closes.
            ' Last, the reopened Form6, told apart from the first by reference, is checked and
            ' closed so the command returns.
            Rispondi(f.mnu_giac, Sub(m As Form)
                                     If TypeOf m Is Form6 AndAlso prima Is Nothing Then
                                         prima = m
                                         Dim g As Form6 = CType(m, Form6)
                                         g.TabControl1.SelectedIndex = 3
                                         Application.DoEvents()
                                         g.cm_test.SelectedIndex = 0
                                         g.Button5.PerformClick()
                                     ElseIf TypeOf m Is Cuneo3D Then
                                         Dim c As Cuneo3D = CType(m, Cuneo3D)
                                         giaciture = String.Join(" ", c.c_jfr_dip.NumValore, c.c_jfr_dipdir.NumValore, c.c_j1_dip.NumValore, _
                                                                 c.c_j1_dipdir.NumValore, c.c_j2_dip.NumValore, c.c_j2_dipdir.NumValore, c.c_phi.NumValore)
                                         c.rb_semplificato.Checked = True
                                         Scrivi(c.c_phi, c.c_H, "35")
                                         c.bt_chiudi.PerformClick()
                                     ElseIf TypeOf m Is Form6 AndAlso m IsNot prima AndAlso seconda Is Nothing Then
                                         ' Form6 riaperta sul test di Markland.
                                         seconda = m
                                         Assert.Equal(3, CType(m, Form6).TabControl1.SelectedIndex)
                                         m.Close()
                                     End If
                                 End Sub)
        End Using
        Assert.NotNull(seconda)
        ' The wedge received the front, both joints and the friction of test 0, in that order.
        Assert.Equal("60 180 45 105 70 235 30", giaciture)
        ' L'attrito cambiato nel cuneo torna al primo test, non all'ultimo.
        Assert.Equal(35.0, g_attrito_markI(0))
        ' Test 1 stays at 0, so only the source test is updated.
        Assert.Equal(0.0, g_attrito_markI(1))
    End Sub

    <Fact>
    Public Sub Giaciture_SiEliminaLaRigaSelezionata()
        AvviaConChiave()
        g_numgia = 3
        g_nome(0) = "K1" : g_nome(1) = "K2" : g_nome(2) = "K3"
        Using f As New Form6
            f.Show()
            ' Deleting row 0 of three moves K2 and K3 up and lowers the count to 2.
            f.CtrGri_Giaciture.GriAttivaRiga(0)
            f.bt_elim_giac.PerformClick()
        End Using
        Assert.Equal(2, g_numgia)
        Assert.Equal("K2", g_nome(0))
        Assert.Equal("K3", g_nome(1))
    End Sub

    <Fact>
    Public Sub FranaPlanare_FattoreDiSicurezza_LacquaLoRiduce()
        AvviaConChiave()
        Using f As New Stab_2D
            f.Show()
            ' Fronte 60°, piano di scivolamento 45°, H 10 m, giunto di trazione 2 m pieno d'acqua.
            Assert.Equal(0.899, Math.Round(st2d_fs, 3))
            Assert.Equal("fs = 0.899", f.lb_fs.Text.Replace(",", "."))
            Assert.Equal(Color.Red, f.lb_fs.ForeColor)
            ' Setting Zw to 0 empties the tension crack, removes its water pressure and raises fs
            ' to 1.183.
            Scrivi(f.c_Zw, f.c_H, "0")
            Assert.Equal(1.183, Math.Round(st2d_fs, 3))
        End Using
    End Sub

    <Fact>
    Public Sub FranaPlanare_LaSpintaSismicaOrizzontaleRiduceIlCaricoNormale()
        AvviaConChiave()
        Using f As New Stab_2D
            f.Show()
            ' The seismic coefficients are set straight into the globals, without going through
            ' the form, so calcolaFS has to be called by hand to recompute.
            SSm1_kh = 0.1
            SSm1_kv = 0
            calcolaFS()
            ' kh W spinge il blocco verso il fronte: toglie kh W sin(psi) al carico normale.
            Assert.Equal(0.758, Math.Round(st2d_fs_ssm_kvGiu, 3))
        End Using
    End Sub

    <Fact>
    Public Sub Cuneo3D_MetodoSemplificatoECompleto()
        AvviaConChiave()
        Using f As New Cuneo3D
            f.Show()
            f.bt_esempio.PerformClick()
            ' Hoek e Bray: sin(beta) / sin(xsi / 2) * tan(phi) / tan(psi).
            Dim beta, xsi, psi As Double
            ' AngoliCuneo returns the three angles from the example data through its ByRef
            ' arguments.
            Cuneo3D.AngoliCuneo(beta, xsi, psi)
            Assert.Equal(31.2, psi, 1)
            Assert.Equal(1.435, Math.Round(stc_fs_sempl, 3))
            ' The label is formatted in the current culture, so the expected decimal separator is
            ' taken from that culture.
            Assert.Contains("FS (semplificato) = 1" & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & "435", f.lb_risultati.Text)
            f.rb_completo.Checked = True
            ' Con la pressione dell'acqua (caso 2) il cuneo è meno stabile che asciutto (caso 3).
            Assert.Equal(1.655, stc_fs_compl_3)
            Assert.True(stc_fs_compl_2 < stc_fs_compl_3)
            Assert.Equal("J1J2", stc_fs_compl_3_ok_tipo)
            ' The weight is 2.6 times the volume, in the units of the example.
            Assert.Equal(2.6 * stc_volume, stc_peso, 3)
            ' Resistenze e forze nella finestra che il cuneo apre: l'attrito su J1 ridotto a
            ' 10° ricalcola il cuneo.
            f.bt_resistenze.PerformClick()
            ' The resistance window is owned by the wedge form, so it is found in OwnedForms.
            ' DoEvents lets it fill its boxes first.
            Dim fin As Cuneo3D_fin = f.OwnedForms.OfType(Of Cuneo3D_fin)().Single()
            Application.DoEvents()
            Assert.Equal("1" & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & "655", fin.tx_fs_3.Text)
            Scrivi(fin.c_phi_j1, fin.c_coe_j1, "10")
            ' Committing the new J1 friction recomputes the complete method at once, so the FS
            ' drops below the previous 1.655.
            Assert.Equal(10.0, stc_j1_phi)
            Assert.True(stc_fs_compl_3 < 1.655)
            ' La finestra aperta segue il cuneo ricalcolato nella principale.
            Scrivi(f.c_H, f.c_D, "20")
            ' The open window refreshes its volume and FS after a change in the main form. The
            ' volume uses the same two-decimal rounding.
            Assert.Equal(Math.Round(stc_volume, 2).ToString, fin.tx_vol.Text)
            Assert.Equal(stc_fs_compl_3.ToString, fin.tx_fs_3.Text)
            fin.Close()
            ' Il giunto di trazione più vicino al ciglio riduce il cuneo.
            Dim v As Double = stc_volume
            Scrivi(f.c_D, f.c_H, "6")
            Assert.True(stc_volume < v)
        End Using
    End Sub

    <Fact>
    Public Sub RelazioneCompleta_ConLeVisteDelCuneo()
        AvviaConChiave()
        For Each n As String In {"IS_Gr_3D", "IS_Gr_Fronte", "IS_Gr_Lato", "IS_Gr_Sopra"}
            ' The four view images are deleted first, so the report can only include views written
            ' when this wedge window closes.
            IO.File.Delete(IO.Path.Combine(g_dp.DirLavoro, n & ".jpg.tmp"))
        Next n
        ' Chiusa, la finestra del cuneo lascia le viste per la relazione.
        Using f As New Cuneo3D
            f.Show()
            f.bt_esempio.PerformClick()
            f.Close()
        End Using
        ' rel_5 turns on the wedge chapter in the full report.
        rel_5 = True
        Dim nf As String = IO.Path.Combine(IO.Path.GetTempPath(), "rel_cuneo_003.htm")
        CreaRelazioneTotale().Esegui(New RelScrittoreHtml(nf))
        Assert.Contains("Cuneo di Roccia", IO.File.ReadAllText(nf))
    End Sub

    <Fact>
    Public Sub Sisma_KhKvDaAgEFo_BetaConAgInG()
        AvviaConChiave()
        Using f As New Sisma
            f.Show()
            ' The subsoil and topography categories are chosen before ag so that kh is derived
            ' with rock values.
            f.Cb_sisma_si.Checked = True
            f.cb_catsot.SelectedIndex = 0        ' A, roccia
            f.cb_cattop.SelectedIndex = 0        ' T1
            Scrivi(f.c_fo, f.c_ag, "2.5")
            Scrivi(f.c_ag, f.c_fo, "2.4525")     ' 0.25 g
            ' beta 0.30 per roccia e ag > 0.2 g: kh = 0.3 * 2.4525 / 9.81
            Assert.Equal(0.075, SSm1_kh, 6)
            ' kv is half of kh: 0.075 / 2 = 0.0375.
            Assert.Equal(0.0375, SSm1_kv, 6)
            Assert.Equal(0.075, f.c_kh.NumValore)
            ' 0.15 g: beta 0.27 in roccia; su sottosuolo B anche SS = 1.2 e beta 0.24.
            Scrivi(f.c_ag, f.c_fo, "1.4715")
            ' Trace: 0.27 × 1.4715 / 9.81 = 0.0405.
            Assert.Equal(0.0405, SSm1_kh, 6)
            f.cb_catsot.SelectedIndex = 1
            ' Changing the subsoil category recomputes kh at once: 0.24 × 1.2 × 1.4715 / 9.81 ≈
            ' 0.0432.
            Assert.Equal(0.24 * 1.2 * 1.4715 / 9.81, SSm1_kh, 6)
            ' Button1 confirms the data, and the globals checked after closing keep the seismic
            ' switch and ag.
            f.Button1.PerformClick()
        End Using
        Assert.True(SSM1_Si)
        Assert.Equal(1.4715, SSM1_ag)
    End Sub

End Class

Imports System.IO
Imports CalreNo
Imports MideVan
Imports Xunit

' Senza chiave il programma parte in versione dimostrativa: le prove aprono la finestra
' principale direttamente, dietro la verifica, con i dati del programma senza protezione e i suoi
' parametri; i dati si scrivono nelle griglie come li scrive l'utente.
Public Class PlintoTests

    Private Shared ReadOnly s_root As String = Path.Combine(Path.GetTempPath(), "calreno_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        If g_dp Is Nothing Then
            g_dp = New EstDatiProgramma("|diroot=" & s_root & "|", Est.LivelloProtezione.Nessuna, "IS Plinti", "pl", "plt", "16", _
                                        {MideVan03.Chiave.IndiceModulo.CalreNo}, "0001", AddressOf CreaParametriDefault, _
                                        {"Generali", "Relazione"}, Nothing, Nothing)
            Assert.True(g_dp.AvvioProgramma())
        End If
        NuovoLavoro()
    End Sub

    Private Shared Sub Riga(ByVal dgv As DataGridView, ByVal ParamArray v() As Object)
        dgv.Rows.Add(v)
    End Sub

    ' Plinto quadrato 200 x 200 x 60 cm con pilastro 40 x 40 al centro, base a -100 cm, magrone
    ' di 10 cm sporgente 10 cm, 10 ø14 per direzione con 5 cm di copriferro; sabbia dal piano
    ' campagna (0) con una prova SPT; un caso SLU con N = 50000 daN su ogni punto maglia.
    Private Shared Sub DatiPlintoQuadrato(ByVal f As Principale, ByVal lato As String)
        Riga(f.dgv_pilastri, "quadrato", "40", "")
        Riga(f.dgv_plinti, "quadrato", lato, "", "60", "", "", "", "", "10", "10", "5", "5", "10", "14", "10", "14", "", "")
        Riga(f.dgv_punti, "0", "0", "-100", "quadrato", "1", "quadrato", "1", "1")
        Riga(f.dgv_terreni, "Sabbia", "non coesivo", "0.0018", "0.002", "30", "0", "0", "0")
        Riga(f.dgv_stratigrafie, "no", "0", "SPT", "1")
        Riga(f.dgv_strati, "1", "0", "1", "Sabbia")
        Riga(f.dgv_prove, "SPT", "1", "-100", "15", "")
        Riga(f.dgv_prove, "SPT", "1", "-300", "20", "")
        Riga(f.dgv_prove, "SPT", "1", "-600", "25", "")
        f.LeggiDati()
        Using c As New CasiCaricoAuto
            c.FormPrincipale = f
            c.Show()
            c.Button2.PerformClick()
            c.c_coeff.NumValore = 1
            c.c_N.NumValore = 50000
            c.cb_N.Checked = True
            c.rb_sollTuttiSVR.Checked = True
            c.bt_assegnaSoll.PerformClick()
        End Using
    End Sub

    Private Shared Function Testo(ByVal rl As RelRelazione) As String
        Dim nr As String = Path.GetTempFileName()
        App.RelGeneraTxt(rl, nr, False)
        Dim t As String = File.ReadAllText(nr)
        File.Delete(nr)
        Return t
    End Function

    <Fact>
    Public Sub PlintoQuadrato_CapacitaCedimentoFlessionePunzonamentoERelazione()
        Using f As New Principale
            f.Show()
            DatiPlintoQuadrato(f, "200")
            Assert.Equal(50000.0, PL2_cascar_N(0, 0, 0))

            VerificheStrGeo.EseguiAnalisi(New MsgEsecuzionePattumiera)
            Assert.True(AnalisiGeoOK)
            Assert.True(AnalisiStrOK)

            Dim v As VerifichePuntoMaglia = PL9_ver(0)
            ' sul magrone 220 x 220 il carico con i pesi di plinto (6000), magrone (1210) e
            ' rinterro sopra il plinto (2764,8): 59974,8 / 48400 daN/cm²
            Assert.Equal(59974.8 / 48400, v.cp_q_app, 6)
            Assert.InRange(v.cp_fs, 1.0, 10.0)
            Assert.True(v.ced_calcolati)
            Assert.InRange(v.ced_cedim, 0.01, PL11_ozpC_maxCed)
            ' flessione al filo del pilastro: pressione (58764,8 / 40000) su 80 cm di mensola con
            ' braccio 40, meno la parte dei pesi di plinto e rinterro sulla mensola
            Assert.Equal(800000.0, v.momag_x_sx, 0)
            Assert.Equal(-20.0, v.xsez_x_sxMom, 6)
            Assert.True(v.flex_mom_fs_x_sx > 1)
            Assert.True(v.punz_ec_ok)
            Assert.Equal(110.0, v.punz_l, 6)

            Dim t As String = Testo(ModuloRelazione.CreaRelazione())
            Assert.Contains("Capacità portante e scorrimento", t)
            Assert.Contains("4.84", t)
            Assert.Contains("- tipo : Normale", t)
            Assert.Contains("spessore = 10 cm, fuoriuscita = 10 cm", t)
            Assert.Contains("Cedimenti su ogni punto maglia", t)
            Assert.Contains("800000", t)
            Assert.Contains("Verifica a Punzonamento Plinto", t)
        End Using
    End Sub

    <Fact>
    Public Sub RiassuntoVerifiche_PlintoVerificato()
        Using f As New Principale
            f.Show()
            DatiPlintoQuadrato(f, "200")
            VerificheStrGeo.EseguiAnalisi(New MsgEsecuzionePattumiera)
            Using iv As New InfoVer
                iv.Show()
                ' riga della capacità portante: colonna dei punti maglia verificati
                Assert.Equal("- Capacità Portante", iv.CtrGri_infoVer.GriValoreStringa(0, 0))
                Assert.Equal("1", iv.CtrGri_infoVer.GriValoreStringa(0, 1))
                ' tensioni sul magrone e sul terreno entro i limiti (le compressioni sono negative)
                Assert.Equal("1", iv.CtrGri_infoVer.GriValoreStringa(3, 1))
                Assert.Equal("1", iv.CtrGri_infoVer.GriValoreStringa(4, 1))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CapacitaPortante_BaseNellUltimoStratoCoesivo_NonDrenata()
        Using f As New Principale
            f.Show()
            DatiPlintoQuadrato(f, "200")
            ' sotto 50 cm di sabbia l'argilla (cu = 0,5 daN/cm²), ultimo strato: la base a -100 vi sta dentro
            Riga(f.dgv_terreni, "Argilla", "coesivo", "0.0019", "0.002", "0", "0", "0.5", "0")
            Riga(f.dgv_strati, "1", "-50", "2", "Argilla")
            f.LeggiDati()
            VerificheStrGeo.EseguiAnalisi(New MsgEsecuzionePattumiera)
            Assert.True(capor_VerCoe(0))
        End Using
    End Sub

    <Fact>
    Public Sub RiassuntoVerifiche_TaglioNonVerificatoSuUnLato()
        Using f As New Principale
            f.Show()
            DatiPlintoQuadrato(f, "200")
            VerificheStrGeo.EseguiAnalisi(New MsgEsecuzionePattumiera)
            ' un lato senza taglio (fattore infinito), un altro con fattore 0,5
            PL9_ver(0).flex_tag_fs_x_sx = Double.PositiveInfinity
            PL9_ver(0).flex_tag_fs_y_dx = 0.5
            Using iv As New InfoVer
                iv.Show()
                Assert.Equal("- verif. Taglio PLINTO", iv.CtrGri_infoVer.GriValoreStringa(6, 0))
                Assert.Equal("", iv.CtrGri_infoVer.GriValoreStringa(6, 1))
                Assert.Equal("1", iv.CtrGri_infoVer.GriValoreStringa(6, 2))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TensioniSulTerreno_ComputoEOpzioni()
        Using f As New Principale
            f.Show()
            DatiPlintoQuadrato(f, "200")
            VerificheStrGeo.EseguiAnalisi(New MsgEsecuzionePattumiera)

            ' i casi SLU nella relazione delle tensioni, con le tensioni ai vertici del magrone
            Using o As New OpzRelSigma
                o.Show()
                o.cb_2.Checked = True
                o.btn_datiGen_confEsci.PerformClick()
            End Using
            Assert.True(rel_sig_cb_2)
            Dim t As String = Testo(ModuloRelazione.Relazione_SigmaTutti())
            Assert.Contains(" SLU;", t)
            Assert.Contains("110 ; 110", t)

            ' computo: 2,4 mc di plinto, 0,484 di magrone, 20 ø14 lunghi 190 cm (peso in daN al
            ' centesimo: si arrotonda il totale, non il peso di ogni plinto)
            Dim c As String = Testo(f.RelazioneComputo())
            Assert.Equal(2.4, cmp_v_pl, 6)
            Assert.Equal(0.48, cmp_v_mgr, 6)
            Assert.Equal(Math.Round(20 * 190 * Math.PI * 1.4 ^ 2 / 4 * 0.00785, 2), cmp_p_acc_pl, 6)
            Assert.Contains("Computo metrico", c)
        End Using
    End Sub

    <Fact>
    Public Sub CasiCombinatiETamponature_SommanoISestetti()
        Using f As New Principale
            f.Show()
            DatiPlintoQuadrato(f, "200")
            ' secondo caso: 1,5 volte il primo
            Using m As New CasiCaricoMan
                m.Show()
                m.dgv_casi.Rows(0).Cells(1).Value = "1.5"
                m.bt_ok.PerformClick()
                Assert.Equal(DialogResult.OK, m.DialogResult)
            End Using
            Assert.Equal(2, PL2_cascar_num)
            Assert.Equal(75000.0, PL2_cascar_N(1, 0, 0), 6)

            ' tamponature sul punto maglia, moltiplicate per il coefficiente del caso
            Using tp As New CasiCarico_Tamp
                tp.Show()
                tp.dgv_tamp.Rows(0).Cells(0).Value = "1000"
                tp.bt_ok.PerformClick()
            End Using
            PL2_cascar_tamp_usa = True
            PL2_coeffMolt(1) = 1.3
            Dim n, mx, my, tx, ty As Double
            SollTotali(1, 0, 0, 1, n, mx, my, tx, ty)
            Assert.Equal(75000.0 + 1300.0, n, 6)
            ' alla base del magrone anche i pesi, per lo stesso coefficiente
            SollTotali(1, 0, 0, 3, n, mx, my, tx, ty)
            Assert.Equal(75000.0 + 1.3 * (1000.0 + 6000.0 + 1210.0 + 2764.8), n, 6)

            ' tolto il secondo caso, la relazione delle tamponature dà il coefficiente dell'unico
            ' caso rimasto, non quello (1,3) del caso tolto
            EliminaCasoCarico(1)
            Dim rl As New RelRelazione
            ModuloRelazione.Capitolo_6(rl)
            Dim t As String = Testo(rl)
            Assert.DoesNotContain("Rinterro = " & (1.3).ToString, t)
            Assert.Contains("Caso 1 : coeff. moltiplicatore peso proprio Plinti, Magrone, Rinterro = 1", t)
        End Using
    End Sub

    <Fact>
    Public Sub CasiDiCarico_SenzaCasoScelto_AssegnaNonTocca()
        Using f As New Principale
            f.Show()
            DatiPlintoQuadrato(f, "200")
            ' finestra riaperta: nessun caso scelto ("Nessuno"), sblocca e assegna N = 1
            Using c As New CasiCaricoAuto
                c.FormPrincipale = f
                c.Show()
                c.cb_casi_blocca.Checked = False
                c.c_coeff.NumValore = 1
                c.c_N.NumValore = 1
                c.cb_N.Checked = True
                c.rb_sollTuttiSVR.Checked = True
                c.bt_assegnaSoll.PerformClick()
            End Using
            Assert.Equal(50000.0, PL2_cascar_N(0, 0, 0))
        End Using
    End Sub

    <Fact>
    Public Sub PerimetroDiPunzonamento_InternoAlPlinto()
        Using f As New Principale
            f.Show()
            ' plinto di 600 cm: il perimetro a 2d (l = 110) dal pilastro 40 x 40 sta tutto dentro
            DatiPlintoQuadrato(f, "600")
            VerificheStrGeo.VerificheDati(New MsgEsecuzionePattumiera)
            VerificheStrGeo.VerificaPunzArea(Nothing)
            Dim l As Double = 110
            Assert.Equal(40.0 * 40 + 4 * 40 * l + Math.PI * l * l, PL9_ver(0).punz_Acri, 6)
            Assert.Equal(4 * 40 + 2 * Math.PI * l, PL9_ver(0).punz_Pcri, 6)
            Assert.True(PL9_ver(0).punz_Pucr.Contiene(New G2dPunto(0, 125)))
            Assert.False(PL9_ver(0).punz_Pucr.Contiene(New G2dPunto(140, 140)))
        End Using
    End Sub

    <Fact>
    Public Sub TraveDiCollegamento_SismaNTC_ArmaturaERelazione()
        Using f As New Principale
            f.Show()
            ' secondo plinto a 5 m dal primo, collegato da una trave 30 x 40; sisma NTC in zona 2,
            ' terreno B, topografia T1, ag = 2,5 m/s², Fo = 2,5
            Riga(f.dgv_punti, "500", "0", "-100", "quadrato", "1", "quadrato", "1", "1")
            Riga(f.dgv_tipitrave, "rettangolare", "30", "40")
            Riga(f.dgv_travi, "1", "2", "rettangolare", "1")
            f.ck_sisma.Checked = True
            f.cb_zona.SelectedIndex = 1
            f.cb_sottosuolo.SelectedIndex = 2
            f.cb_ctop.SelectedIndex = 1
            f.txt_ag.Text = "250"
            f.txt_fo.Text = "2.5"
            DatiPlintoQuadrato(f, "200")
            Assert.Equal(2, PL1_n_plinti)
            Assert.Equal(1, TraviUtilizzate())
            ' il caso SLU ripetuto come combinazione sismica
            Using m As New CasiCaricoMan
                m.Show()
                m.dgv_casi.Rows(0).Cells(1).Value = "1"
                m.ck_sisma.Checked = True
                m.bt_ok.PerformClick()
            End Using
            ' un secondo sestetto della combinazione sismica, più carico, sul primo plinto
            PL2_cascar_numQuint(1) = 2
            PL2_cascar_N(1, 1, 0) = 60000

            VerificheStrGeo.EseguiAnalisi(New MsgEsecuzionePattumiera)
            Assert.True(RelazioneOk)

            ' NTC 7.2.5, terreno B: N = 0,3 · Nmax · amax / g, amax = Ss · ag con
            ' Ss = 1,4 - 0,4 · Fo · ag / g; barre per N / fyd, staffe al passo min(0,8 · 40, 33)
            Dim ss As Double = 1.4 - 0.4 * 2.5 * 2.5 / 9.81
            Dim n As Double = 0.3 * 60000 * ss * 2.5 / 9.81
            Assert.Equal(n, PL9_tra(0).travi_NmaxNTC, 6)
            Assert.Equal(n / (4500 / 1.15), PL9_tra(0).travi_Afr, 6)
            Assert.Equal(32.0, PL9_tra(0).travi_passoS, 6)
            Assert.Equal(1.5 * 400 / 100 * 32 / 100, PL9_tra(0).travi_Afstaf, 6)

            Dim t As String = Testo(ModuloRelazione.CreaRelazione())
            Assert.Contains("Tipologie Travi", t)
            Assert.Contains("Verifica Travi di collegamento", t)
            Assert.Contains("1(1-2)", t)
            Assert.Contains(String.Format("{0:0}", n), t)
        End Using
    End Sub

    <Fact>
    Public Sub SenzaNorma_AnalisiInterrotta()
        Using f As New Principale
            f.Show()
            DatiPlintoQuadrato(f, "200")
            PL5_NTC_ok = False
            PL5_EC_ok = False
            PL5_DM_ok = False
            VerificheStrGeo.EseguiAnalisi(New MsgEsecuzionePattumiera)
            Assert.False(AnalisiGeoOK)
            Assert.False(AnalisiStrOK)
            Assert.False(PL9_ver(0).cp_calcolata)
        End Using
    End Sub

End Class

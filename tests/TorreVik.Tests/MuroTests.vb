Imports System.IO
Imports MideVan
Imports TorreVik
Imports Xunit

' Il programma parte dietro la verifica della chiave come in Main (livello Nessuna); i dati del
' muro si scrivono nel modello prima di aprire la finestra principale, che li mostra e calcola.
' Unità del programma: cm, daN.
Public Class MuroTests

    Private Const GAMMA As Double = 0.0018
    Private Const KA As Double = 1.0 / 3.0

    Public Sub New()
        g_dp = New EstDatiProgramma("", Est.LivelloProtezione.Nessuna, "IS Muri", "mr", "mur", "16",
                                    New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.TorreVik}, "0001",
                                    New App.GeneraParametriDefault(AddressOf CreaParametriDefault), New String() {"Generali", "Relazione"}, Nothing, Nothing)
        Assert.True(g_dp.AvvioProgramma())
    End Sub

    ' Muro a mensola di spessore costante t senza attrito muro-terreno e senza sovraccarico.
    Private Shared Sub MuroSemplice(ByVal h As Double, ByVal t As Double, ByVal suolaValle As Double, ByVal suolaMonte As Double)
        Principale.NuovoMuro()
        ESG1_elev_conc_h(0) = h
        se3_imposta_rettangolare(0, ESG1_intmod_val, t)
        se3_imposta_rettangolare(1, ESG1_intmod_val, t)
        ESG1_mensF_1_e = suolaValle : ESG1_mensF_1_c = suolaMonte : ESG1_mensF_1_h = 50
        FEM_temp_AttrMT = 0
        CAR1_Tnas_si = False : CAR1_Tnas_num = 0
        Principale.ArmaturaDefault()
        ImpostaCasiDefault()
    End Sub

    Private Shared Function Caso(ByVal tipo As tipo_cas) As Integer
        For i As Integer = 0 To CAS1_num - 1
            If CAS1_tipo(i) = tipo Then Return i
        Next
        Throw New InvalidOperationException("caso assente: " & tipo.ToString)
    End Function

    Private Shared Function Calcola() As Principale
        Dim f As New Principale
        f.Show()
        Assert.True(f.Calcola())
        Return f
    End Function

    <Fact>
    Public Sub Fusto_MomentoAlPiedeComeACalcolo()
        MuroSemplice(400, 40, 60, 140)
        Using f As Principale = Calcola()
            Dim ic As Integer = Caso(tipo_cas.Caratteristica)
            Dim i As Integer = Array.FindIndex(RIS_quo_elv, Function(z) Math.Abs(z + 400) < 0.001)
            ' spinta di Rankine (φ 30°, δ 0): M = Ka γ H³ / 6 per il modulo di 100 cm, tende il lato di monte
            Dim atteso As Double = KA * GAMMA * 400 ^ 3 / 6 * 100
            Assert.Equal(640000, atteso, 6)
            Assert.Equal(1, RIS_sol_elv_Mom(i, ic) / atteso, 2)
            ' a metà altezza il momento è un ottavo
            Dim j As Integer = Array.FindIndex(RIS_quo_elv, Function(z) Math.Abs(z + 200) < 1)
            If j >= 0 Then Assert.Equal(1, RIS_sol_elv_Mom(j, ic) / (atteso * (-RIS_quo_elv(j) / 400) ^ 3), 2)
        End Using
    End Sub

    <Fact>
    Public Sub MuroAElle_RibaltamentoEScorrimentoComeACalcolo()
        ' solo suola di valle: spinta di Rankine su tutta l'altezza di 450 cm
        MuroSemplice(400, 40, 250, 0)
        Using f As Principale = Calcola()
            Dim gcls As Double = MAT1_NTC_cls_gamma
            Dim wFusto As Double = 40 * 400 * 100 * gcls, wFond As Double = 290 * 50 * 100 * gcls
            Dim ms As Double = wFusto * (250 + 20) + wFond * 145
            Dim spinta As Double = KA * GAMMA * 450 ^ 2 / 2 * 100
            Dim mr As Double = spinta * 450 / 3

            ' ribaltamento (EQU, NTC08 6.5.3.1.1): peso proprio per 0,9, terreno spingente per 1,1,
            ' spinta con i parametri M2 (tan φ / 1,25)
            Dim ic As Integer = Caso(tipo_cas.SLU_EQU)
            Dim fmin, fmax As Double
            Dim phiM2 As Double = Math.Atan(Math.Tan(Math.PI / 6) / 1.25)
            Dim kaM2 As Double = (1 - Math.Sin(phiM2)) / (1 + Math.Sin(phiM2))
            Assert.Equal(RisultatoVerificaMuro.Superata, RisultatiPerCaso(TipoVerificaMuro.GeoRibaltamento, ic, -1, fmin, fmax))
            Assert.Equal(0.9 * ms / (1.1 * mr * kaM2 / KA), fmin, 2)

            ' scorrimento (combinazione caratteristica): N tanφ / spinta
            ic = Caso(tipo_cas.Caratteristica)
            RisultatiPerCaso(TipoVerificaMuro.GeoScorrimentoDrenato, ic, -1, fmin, fmax)
            Assert.Equal((wFusto + wFond) * Math.Tan(Math.PI / 6) / spinta, fmin, 2)
            Assert.Equal(spinta, RIS_Sc_VappD(ic), 0)
        End Using
    End Sub

    <Fact>
    Public Sub CapacitaPortante_CaricoVerticaleCentratoComeBrinchHansen()
        MuroSemplice(400, 40, 250, 0)
        Using f As Principale = Calcola()
            Dim ic As Integer = Caso(tipo_cas.Caratteristica)
            ' base B = 290 cm, piano di posa 50 cm sotto il terreno di valle (sulla suola)
            Dim B As Double = 290, D As Double = 50, L As Double = ESG1_intmod_val
            RIS_ReazVert_F(ic) = 10000 : RIS_ReazOriz_F(ic) = 0 : RIS_ReazVert_X(ic) = cp2_cx(3, 0) + B / 2
            VerificaCapPortanteScivolamento(ic)
            ' φ 30°, c 0: qlim = q Nq dq + γ B Nγ / 2 (Prandtl, Brinch Hansen), nessuna inclinazione
            Dim phi As Double = Math.PI / 6, tf As Double = Math.Tan(phi)
            Dim nq As Double = Math.Exp(Math.PI * tf) * Math.Tan(Math.PI / 4 + phi / 2) ^ 2
            Dim ng As Double = 1.5 * (nq - 1) * tf
            Dim dq As Double = 1 + 2 * tf * (1 - Math.Sin(phi)) ^ 2 * D / B
            Dim qlim As Double = GAMMA * D * nq * dq + 0.5 * GAMMA * B * ng
            Assert.Equal(B, RIS_Cp_BridD(ic), 6)
            Assert.Equal(1, RIS_Cp_QlimD(ic) / qlim, 6)
            Assert.Equal(10000 / (B * L), RIS_Cp_QappD(ic), 9)
            Assert.Equal(qlim * B * L / 10000, RIS_Cp_Fs_d(ic), 6)
            ' senza azione orizzontale lo scorrimento non ha fattore
            Assert.Equal(Double.PositiveInfinity, RIS_Sc_Fs_d(ic))
            ' l'eccentricità e riduce la base a B - 2e (Meyerhof)
            RIS_ReazVert_X(ic) += 30
            VerificaCapPortanteScivolamento(ic)
            Assert.Equal(B - 60, RIS_Cp_BridD(ic), 6)
        End Using
    End Sub

    <Fact>
    Public Sub StabilitaGlobale_ArgillaFelleniusComeBishopEProporzionaleAllaCoesione()
        MuroSemplice(400, 40, 60, 140)
        TRF1_ter_tipo(0) = Tipo_Ter.coesivo : TRF1_ter_coe_si(0) = True
        TRF1_ter_phi(0) = 0 : TRF1_ter_coe(0) = 0.5
        Using f As Principale = Calcola()
            Dim ic As Integer = Caso(tipo_cas.Caratteristica)
            Dim fs1 As Double = RIS_Sp_FsCen(ic, RIS_Sp_Ic(ic))
            Assert.True(fs1 > 0)
            Dim ep As GeoStabilitaPendioStrisce = StabPen.ImpostaDatiPendio(ic, False)
            Dim da As GeoStabilitaPendioStrisce.DatiAnalisi = ep.CalcolaFattoriSicurezza(Geo.MCalPendioEquLimite.Fellenius, Geo.MCalPendioEquLimite.Bishop)
            Dim confrontate As Integer = 0
            For s As Integer = 0 To da.NumeroSuperfici - 1
                Dim fe As GeoStabilitaPendioStrisce.ForzeIncogniteSuperficie = da.DatiSuperficie(s).ForzeIncognite(Geo.MCalPendioEquLimite.Fellenius)
                If fe.EsitoAnalisi <> GeoStabilitaPendioStrisce.EsitoAnalisiSuperficie.OK Then Continue For
                ' con φ nullo la resistenza è c l in entrambi i metodi
                Assert.Equal(fe.FattoreDiSicurezza, da.DatiSuperficie(s).ForzeIncognite(Geo.MCalPendioEquLimite.Bishop).FattoreDiSicurezza, 6)
                confrontate += 1
            Next
            Assert.True(confrontate > 0)
            ' coesione doppia, fattore doppio
            TRF1_ter_coe(0) = 1.0
            StabPen.CalcolaStabilitaPendio(ic)
            Assert.Equal(2 * fs1, RIS_Sp_FsCen(ic, RIS_Sp_Ic(ic)), 6)
        End Using
    End Sub

    ' Argilla (φ 0, c 0,5) e un solo centro (100; 300) con sei raggi: il fattore scende dal primo
    ' raggio valido ai successivi, e la superficie critica memorizzata (metodo e punti) resta quella
    ' del fattore minimo.
    <Fact>
    Public Sub StabilitaGlobale_SuperficieCriticaDelFattoreMinimo()
        Principale.NuovoMuro()
        TRF1_ter_tipo(0) = Tipo_Ter.coesivo : TRF1_ter_coe_si(0) = True
        TRF1_ter_phi(0) = 0 : TRF1_ter_coe(0) = 0.5
        STB1_Ctr_num = 1 : STB1_Ctr_x(0) = 100 : STB1_Ctr_z(0) = 300 : STB1_Ctr_rg_num = 6
        Using f As Principale = Calcola()
            Dim ic As Integer = Caso(tipo_cas.Caratteristica)
            Dim met() As Geo.MCalPendioEquLimite = {Geo.MCalPendioEquLimite.Fellenius, Geo.MCalPendioEquLimite.Bishop}
            Dim da As GeoStabilitaPendioStrisce.DatiAnalisi = StabPen.ImpostaDatiPendio(ic, CAS1_Ssm_SI(ic)).CalcolaFattoriSicurezza(met)
            Dim smin As Integer = -1, mmin As Geo.MCalPendioEquLimite, fmin As Double
            For s As Integer = 0 To da.NumeroSuperfici - 1
                If da.DatiPendio.Superficie(s).Origine <> GeoStabilitaPendioStrisce.OrigineSuperficie.OrigineCentroMaglia Then Continue For
                For Each m As Geo.MCalPendioEquLimite In met
                    Dim fe As GeoStabilitaPendioStrisce.ForzeIncogniteSuperficie = da.DatiSuperficie(s).ForzeIncognite(m)
                    If fe Is Nothing OrElse fe.EsitoAnalisi <> GeoStabilitaPendioStrisce.EsitoAnalisiSuperficie.OK Then Continue For
                    If smin < 0 OrElse fe.FattoreDiSicurezza < fmin Then smin = s : mmin = m : fmin = fe.FattoreDiSicurezza
                Next
            Next
            Assert.Equal(fmin, RIS_Sp_FsCen(ic, RIS_Sp_Ic(ic)), 6)
            Assert.Equal(mmin, RIS_Sp_Mc(ic))
            Dim n As Integer = RIS_Sp_spnpt(ic) \ 2
            Assert.Equal(da.DatiPendio.SuperficieNumeroStrisce(smin) + 1, RIS_Sp_spnpt(ic))
            Assert.Equal(da.DatiPendio.SuperficiePuntoInf0(smin, n).x, RIS_Sp_spcx(ic, n), 6)
            Assert.Equal(da.DatiPendio.SuperficiePuntoInf0(smin, n).y, RIS_Sp_spcz(ic, n), 6)
        End Using
    End Sub

    <Fact>
    Public Sub Relazione_RiportaIFattoriDiSicurezza()
        MuroSemplice(400, 40, 250, 0)
        FEM_temp_AdeTT = 0.25
        Using f As Principale = Calcola()
            Dim nf As String = Path.Combine(Path.GetTempPath(), "muro_" & Guid.NewGuid.ToString("N") & ".htm")
            CreaRelazione().Esegui(New RelScrittoreHtml(nf))
            Dim testo As String = File.ReadAllText(nf)
            Dim fmin, fmax As Double
            RisultatiPerCaso(TipoVerificaMuro.GeoRibaltamento, Caso(tipo_cas.SLU_EQU), -1, fmin, fmax)
            Assert.Contains(">" & Math.Round(fmin, 2).ToString & "<", testo)
            Dim icg As Integer = Caso(tipo_cas.SLU_GEO)
            RisultatiPerCaso(TipoVerificaMuro.GeoScorrimentoDrenato, icg, -1, fmin, fmax)
            Assert.Contains("fs = " & Math.Round(fmin, 2).ToString, testo)
            Assert.Contains(". fs = " & Math.Round(RIS_Sp_FsCen(icg, RIS_Sp_Ic(icg)), 2).ToString, testo)
            Assert.Contains("Aderenza terreno terreno / c&#39; = " & (0.25).ToString, testo)
        End Using
    End Sub

    ' Le opzioni scelte nella finestra (relazione in inglese, paragrafi a 14 punti) arrivano alla
    ' relazione; poi la finestra le reimposta, come erano.
    <Fact>
    Public Sub OpzioniRelazione_LinguaEAltezzaNellaRelazione()
        MuroSemplice(400, 40, 250, 0)
        Using f As Principale = Calcola()
            Using o As New OpzioniRelazione
                o.Show()
                o.c_is0.SelectedIndex = 2
                o.c_i0.Value = 14
                o.c_bt_ok.PerformClick()
            End Using
            Dim nf As String = Path.Combine(Path.GetTempPath(), "muro_" & Guid.NewGuid.ToString("N") & ".htm")
            CreaRelazione().Esegui(New RelScrittoreHtml(nf))
            Dim testo As String = File.ReadAllText(nf)
            File.Delete(nf)
            Using o As New OpzioniRelazione
                o.Show()
                o.c_bt_re.PerformClick()
                o.c_bt_ok.PerformClick()
            End Using
            Assert.Contains("RETAINING WALL", testo)
            Assert.Contains("font-size: 14pt", testo)
        End Using
    End Sub

    ' L'altezza del fusto scritta nella tabella dei dati (400 -> 600 cm): i ferri del fusto arrivano
    ' alla nuova base e la verifica a flessione al piede li conta (Mrd >= As fyd 0,9 d).
    <Fact>
    Public Sub Dati_IFerriDelFustoSeguonoLAltezzaScritta()
        Principale.NuovoMuro()
        Using f As New Principale
            f.Show()
            f.gri_dati.CurrentCell = f.gri_dati.Rows(2).Cells(2)
            f.gri_dati.BeginEdit(True)
            f.gri_dati.EditingControl.Text = "600"
            Assert.True(f.Calcola())
            Assert.Equal(600, ESG1_elev_conc_h(0))
            Assert.True(fe1_Zfor(0, 1) < -600 AndAlso fe1_Zfor(1, 1) < -600)
            Dim i As Integer = Array.FindIndex(RIS_quo_elv, Function(z) Math.Abs(z + 600) < 0.001)
            Dim d As Double = 50 - cp1_Cprf - 0.7
            Assert.True(RIS_sol_elv_SMomResPos(i, Caso(tipo_cas.SLU)) >= 5 * Math.PI * 1.4 ^ 2 / 4 * MAT1_NTC_acc_fyd * 0.9 * d)
        End Using
    End Sub

    ' Computo dell'armatura orizzontale in due tratti di 200 cm: ogni tratto conta le sue barre
    ' (200/20 + 200/40 e 200/25 + 200/50), lunghe quanto il modulo.
    <Fact>
    Public Sub Computo_ArmaturaOrizzontaleATratti()
        MuroSemplice(400, 40, 60, 140)
        fe_armT_si = True : fe_armT_numTratti = 2
        fe_armT_altTratti(0) = 200 : fe_armT_M_passoT(0) = 20 : fe_armT_V_passoT(0) = 40
        fe_armT_altTratti(1) = 200 : fe_armT_M_passoT(1) = 25 : fe_armT_V_passoT(1) = 50
        For q As Integer = 0 To 1
            fe_armT_M_diamT(q) = 1.2 : fe_armT_V_diamT(q) = 1.0
        Next
        Dim lun As Double
        Using f As Principale = Calcola()
            lun = RIS_LunFustoAcc_trv
        End Using
        fe_armT_si = False : fe_armT_numTratti = 0
        Assert.Equal(Math.Round(ESG1_intmod_val * (10 + 5 + 8 + 4) / 100, 1), lun)
    End Sub

    <Fact>
    Public Sub CasiPredefinitiNTC_CoefficientiDelleTabelle()
        Principale.NuovoMuro()
        CAR1_Tnas_tipo(0) = Tipo_CarT.variabile_Categoria_A
        ImpostaCasiDefault()
        ' approccio 1: STR (A1), GEO (A2), EQU e le tre combinazioni di esercizio
        Assert.Equal(6, CAS1_num)
        Dim str As Integer = Caso(tipo_cas.SLU), geo As Integer = Caso(tipo_cas.SLU_GEO), equ As Integer = Caso(tipo_cas.SLU_EQU)
        Assert.Equal(1.3, CAS1_cM_terC(str)) : Assert.Equal(1.0, CAS1_cM_terM(str)) : Assert.Equal(1.5, CAS1_C_ter_nas(str, 0))
        Assert.Equal(1.0, CAS1_cM_terC(geo)) : Assert.Equal(1.3, CAS1_C_ter_nas(geo, 0))
        Assert.Equal(0.9, CAS1_cM_pp(equ)) : Assert.Equal(1.1, CAS1_cM_terC(equ))
        ' esercizio: frequente con ψ1, quasi permanente con ψ2 (categoria A: 0.5 e 0.3)
        Assert.Equal(0.5, CAS1_C_ter_nas(Caso(tipo_cas.Frequente), 0))
        Assert.Equal(0.3, CAS1_C_ter_nas(Caso(tipo_cas.Quasi_Perm), 0))
        ' il terreno usa M2 solo nella combinazione geotecnica
        Dim cc, cphi, csu, cqu As Double
        SpinTer.ImpostaDatiSpinteCoefTerreno(geo, cc, cphi, csu, cqu)
        Assert.Equal(1.25, cphi) : Assert.Equal(1.4, csu)
        SpinTer.ImpostaDatiSpinteCoefTerreno(str, cc, cphi, csu, cqu)
        Assert.Equal(1.0, cphi)
        ' eliminando un caso i successivi scalano
        Dim nome As String = CAS1_nome(geo + 1)
        EliminaCasoCarico(geo)
        Assert.Equal(5, CAS1_num)
        Assert.Equal(nome, CAS1_nome(geo))
    End Sub

    <Fact>
    Public Sub StratigrafiaEProvaSpt_EsportateEReimportateDallaFinestra()
        Principale.NuovoMuro()
        TRF1_ter_phi(0) = 32
        ESG1_spt_num = 2 : ESG1_spt_quota(0) = -100 : ESG1_spt_val(0) = 12 : ESG1_spt_quota(1) = -300 : ESG1_spt_val(1) = 20
        Using f As New Principale
            f.Show()
            f.m_esporta_strat.PerformClick()
            Assert.Equal(1, f.ctr_strat.CtlDati.StrNumero)
            Assert.Equal(32, f.ctr_strat.CtlDati.Strato(0).Fi)
            f.ctr_strat.CtlDati.Strato(0).Fi = 28
            f.m_importa_strat.PerformClick()
            Assert.Equal(28, TRF1_ter_phi(TRF1_str_punter(0)))

            f.m_esporta_spt.PerformClick()
            Assert.Equal(20.0, CDbl(f.gri_spt.Rows(1).Cells(1).Value))
            f.gri_spt.Rows(1).Cells(1).Value = 25.0
            f.m_importa_spt.PerformClick()
            Assert.Equal(2, ESG1_spt_num)
            Assert.Equal(25, ESG1_spt_val(1))
        End Using
    End Sub

    <Fact>
    Public Sub Materiali_LaClasseDelCalcestruzzoCambiaIlModello()
        Principale.NuovoMuro()
        Dim nf As String = Path.Combine(Path.GetDirectoryName(GetType(Principale).Assembly.Location), Principale.ASSEMBLY_MATERIALI)
        Dim t As Type = Reflection.Assembly.LoadFrom(nf).GetType("TorreVik.Materiali")
        Using f As Form = CType(Activator.CreateInstance(t), Form)
            f.Show()
            Dim cb As ComboBox = CType(t.GetField("cb_cls_NTC_tipo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), ComboBox)
            Assert.Equal(MAT1_NTC_cls_tipoCls, cb.SelectedIndex)
            ' C28/35: fck 280 daN/cm2, fcd = 0.85 fck / 1.5
            cb.SelectedIndex = NorNTC14gen08.ClasseCLS.C28_35 - 1
            Assert.Equal(280, MAT1_NTC_cls_fck)
            Assert.Equal(0.85 * 280 / 1.5, MAT1_NTC_cls_fcd, 6)
        End Using
    End Sub

    ' La classe del calcestruzzo (fusto e fondazione) e l'acciaio scelti arrivano alle verifiche a
    ' flessione e delle tensioni. Fondazione a x = -100 (N = 0), C25/30: a mano, con parabola-rettangolo
    ' e acciaio incrudente fino a eud (asse neutro a 3,85 cm), MRd = 1 449 299 daN cm.
    <Fact>
    Public Sub Materiali_ClasseEAcciaioScelti_ArrivanoAlleVerifiche()
        Principale.NuovoMuro()
        Dim ic As Integer = Caso(tipo_cas.SLU), iq As Integer = Caso(tipo_cas.Quasi_Perm)
        Dim leggi = Function() As Double()
                        Using f As Principale = Calcola()
                            Dim i As Integer = Array.FindIndex(RIS_quo_elv, Function(z) Math.Abs(z + 400) < 0.001)
                            Dim j As Integer = Array.FindIndex(RIS_quo_fnd, Function(x) Math.Abs(x + 100) < 0.001)
                            Return {RIS_sol_elv_SMomResPos(i, ic), RIS_sol_fnd_SMomResPos(j, ic), RIS_sol_elv_S_Mom_fs(i, iq)}
                        End Using
                    End Function
        Dim c25() As Double = leggi()
        Assert.Equal(1, c25(1) / 1449299, 4)
        Module1.CalcolaValoriCls(NorNTC14gen08.ClasseCLS.C32_40 - 1)
        Module1.CalcolaValoriCls_fnd(NorNTC14gen08.ClasseCLS.C32_40 - 1)
        Dim c32() As Double = leggi()
        For k As Integer = 0 To 2
            Assert.True(c32(k) > c25(k))
        Next
        ' acciaio dell'utente con fyk 3800 daN/cm2
        MAT1_NTC_acc_fyk = 3800 : Module1.CalcolaValoriAcc(0)
        Dim acc() As Double = leggi()
        Assert.True(acc(0) < c32(0) AndAlso acc(1) < c32(1))
    End Sub

    ' L'altezza del fusto scritta nella tabella dei dati (400 -> 600 cm): i centri e i raggi della
    ' stabilità globale seguono il muro, un cerchio passa sotto la fondazione e la verifica si esegue;
    ' quelli del muro di esempio restano (fs 1,03).
    <Fact>
    Public Sub Dati_ICerchiDellaStabilitaGlobaleSeguonoLAltezzaScritta()
        Principale.NuovoMuro()
        Using f As New Principale
            f.Show()
            Assert.True(f.Calcola())
            Dim icg As Integer = Caso(tipo_cas.SLU_GEO)
            Assert.Equal(1.03, Math.Round(RIS_Sp_FsCen(icg, RIS_Sp_Ic(icg)), 2))
            f.gri_dati.CurrentCell = f.gri_dati.Rows(2).Cells(2)
            f.gri_dati.BeginEdit(True)
            f.gri_dati.EditingControl.Text = "600"
            Assert.True(f.Calcola())
            Dim rmax As Double = STB1_Ctr_rg_ini + (STB1_Ctr_rg_num - 1) * STB1_Ctr_rg_pas
            Assert.True(STB1_Ctr_z(0) - rmax < cp2_cz(3, 0))
            Assert.True(RIS_Sp_FsCen(icg, RIS_Sp_Ic(icg)) > 0)
        End Using
    End Sub

    ' La quota di valle scritta nella tabella (-350, piede interrato di 50 cm) stende il
    ' piano di valle quanto quello non scritto, 3 (H + fondazione) + 1000 cm oltre il paramento;
    ' la stabilità globale resta 1,15.
    <Fact>
    Public Sub Dati_LaQuotaDiValleScrittaTieneLEstensioneDelPianoDiValle()
        Principale.NuovoMuro()
        Using f As New Principale
            f.Show()
            f.gri_dati.CurrentCell = f.gri_dati.Rows(10).Cells(2)
            f.gri_dati.BeginEdit(True)
            f.gri_dati.EditingControl.Text = "-350"
            Assert.True(f.Calcola())
            Dim xv As Double = poldb_prfV.Vertice(0).x - (3 * 450 + 1000)
            Assert.Equal(xv, TRF1_prf_V_x(0), 6)
            Assert.Equal(xv, poldb_prfV.Vertice(poldb_prfV.NumVertici - 1).x, 6)
            Dim icg As Integer = Caso(tipo_cas.SLU_GEO)
            Assert.Equal(1.15, Math.Round(RIS_Sp_FsCen(icg, RIS_Sp_Ic(icg)), 2))
        End Using
    End Sub

End Class

Namespace TorreVik
''' <summary>
''' Finestra principale di IS Muri: dati del muro, dei terreni e dei carichi, casi di carico,
''' stratigrafia e prova SPT, calcolo, risultati con i diagrammi, relazione, materiali e opzioni.
''' </summary>
Partial Class Principale

    ''' <summary>Ultima funzione eseguita dalla finestra.</summary>
    Public Enum NumeroFunzione
        ''' <summary>
        ''' Value kept in ult_funatt: the constructor starts at Nessuna, Calcola sets Calcolo, and
        ''' the report command sets Relazione once the save dialog has closed.
        ''' </summary>
        Nessuna
        Calcolo
        Relazione
    End Enum

    ''' <summary>Dato della tabella dei dati: gruppo, descrizione, lettura e scrittura del valore.</summary>
    Private Class Campo
        ''' <summary>
        ''' The group text also drives behaviour: gri_dati_CellEndEdit compares it with "Geometria"
        ''' to rebuild the bars and slip circles, so renaming that group string changes what an edit
        ''' triggers.
        ''' </summary>
        Public Gruppo As String
        Public Nome As String
        ''' <summary>
        ''' Called for every row on each grid refresh, so it must only read the model; its result is
        ''' shown through ToString.
        ''' </summary>
        Public Leggi As Func(Of Double)
        ''' <summary>
        ''' Nothing marks a read-only datum: its grid row is locked and gri_dati_CellEndEdit ignores
        ''' edits to it.
        ''' </summary>
        Public Scrivi As Action(Of Double)
    End Class

    ''' <summary>
    ''' Row i of gri_dati is m_campi(i): CellEndEdit indexes this list by RowIndex, so grid rows
    ''' must stay in the order in which PreparaCampi added them.
    ''' </summary>
    Private m_campi As New List(Of Campo)
    ''' <summary>
    ''' True while AggiornaControlli rebuilds the grids, so the CellEndEdit and combo-box handlers
    ''' ignore the events raised by clearing and refilling them.
    ''' </summary>
    Private m_aggiorna As Boolean

    ''' <summary>Nome dell'assembly del dialogo dei materiali (progetto C# accanto al programma).</summary>
    Friend Const ASSEMBLY_MATERIALI As String = "TorreVik.Materiali.dll"

    ''' <summary>
    ''' A new model is created only when no stem segment exists, so a model already in memory is
    ''' kept; PreparaCampi must run before AggiornaControlli, which fills the data grid from
    ''' m_campi.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ult_funatt = NumeroFunzione.Nessuna
        If ESG1_elev_conc_num = 0 Then NuovoMuro()
        PreparaCampi()
        Text = g_dp.IntestazioneProgramma(False)
        AggiornaControlli()
    End Sub

#Region " Dati "

    ''' <summary>Muro a mensola in c.a. di esempio: fusto alto 4 m su terreno incoerente, casi NTC.</summary>
    Friend Shared Sub NuovoMuro()
        ' Rewrites the shared model from scratch in this order: code choice, geometry, soil,
        ' analysis parameters, materials and loads, then bars, slip circles and default cases,
        ' which read the geometry written before them.
        NOR_nor = NormativaUsata.NTC
        valori_default_parametriNTC08(0)
        valori_default_parametriEC()
        ESG1_tipo = Tipo_Muro.a_ca
        ESG1_intmod_val = 100
        ' One stem segment 400 cm high; the constructor checks this count for zero to decide
        ' whether to build this sample.
        ESG1_elev_conc_num = 1
        ESG1_elev_conc_h(0) = 400
        ESG1_elev_filo_tipo = Tipo_Filo.a_monte
        ESG1_elev_filo_deltay = 0
        ' Two sections in a 100 cm strip, index 0 of 30 cm and index 1 of 50 cm; the next line
        ' makes section 0 the top of the segment and section 1 its foot.
        se2_nro = 2
        se3_imposta_rettangolare(0, ESG1_intmod_val, 30)
        se3_imposta_rettangolare(1, ESG1_intmod_val, 50)
        ESG1_elev_punSez_sup(0) = 0 : ESG1_elev_punSez_inf(0) = 1
        ESG1_mensF_tipo = 1
        ' Following the grid labels: 60 cm downslope toe, 140 cm upslope heel and a 50 cm thick
        ' footing.
        ESG1_mensF_1_e = 60 : ESG1_mensF_1_c = 140 : ESG1_mensF_1_h = 50
        ESG1_pali_si = False : ESG1_tirt_si = False : ESG1_dent_si = False : ESG1_riv_si = False : VINC1_Si = False
        cp1_Cprf = 4

        ' One soil and one layer that points to soil 0 through TRF1_str_punter; there are no
        ' profile points and no water table.
        TRF1_ter_num = 1
        TRF1_ter_desc(0) = "Terreno di riempimento" : TRF1_ter_tipo(0) = Tipo_Ter.non_coesivo
        TRF1_ter_g_d(0) = 0.0018 : TRF1_ter_g_s(0) = 0.002 : TRF1_ter_phi(0) = 30 : TRF1_ter_coe(0) = 0 : TRF1_ter_su(0) = 0
        TRF1_ter_coe_si(0) = True : TRF1_ter_su_si(0) = False : TRF1_ter_qu_si(0) = False
        TRF1_ter_G(0) = 300 : TRF1_ter_p(0) = 0.0018 : TRF1_ter_col(0) = Color.Tan
        TRF1_str_num = 1 : TRF1_str_h(0) = 0 : TRF1_str_punter(0) = 0 : TRF1_str_des(0) = "Strato 1"
        TRF1_prf_M_num = 0 : TRF1_prf_V_num = 0
        TRF1_fld_si = False : TRF1_fld_g_w = 0.000981

        ' From the grid labels: Winkler constant 5 daN/cm3, wall-soil friction 0.67 of Ø',
        ' foundation-soil friction 1 of Ø', active thrust on.
        FEM_temp_Winkler = 5 : FEM_TEMP_scorfon = 0
        FEM_temp_AttrMT = 0.67 : FEM_temp_AttrTT = 1 : FEM_temp_AttrFT = 1 : FEM_temp_AttrSG = 1
        FEM_temp_AdeMT = 0 : FEM_temp_AdeTT = 0 : FEM_temp_coefFilt = 1
        FEM_temp_ka = True : FEM_temp_scivPegg = True : FEM_temp_fndbloc = False

        ' Stem and foundation concrete get the same partial factors, each set followed by its own
        ' Module1 call with class index 4; the steel factor is then followed by the steel call
        ' with index 1.
        MAT1_NTC_cls_gammac = 1.5 : MAT1_NTC_cls_alfacc = 0.85 : MAT1_NTC_cls_gamma = 0.0025
        MAT1_EC_cls_gammac = 1.5 : MAT1_EC_cls_alfacc = 0.85
        Module1.CalcolaValoriCls(4)
        MAT1_NTC_cls_gammac_fnd = 1.5 : MAT1_NTC_cls_alfacc_fnd = 0.85 : MAT1_NTC_cls_gamma_fnd = 0.0025
        MAT1_EC_cls_gammac_fnd = 1.5 : MAT1_EC_cls_alfacc_fnd = 0.85
        Module1.CalcolaValoriCls_fnd(4)
        MAT1_NTC_acc_gammaS = 1.15 : MAT1_EC_acc_gammaS = 1.15
        Module1.CalcolaValoriAcc(1)
        MAT1_NTC_tirt_Tmax_usato = 0 : MAT1_EC_tirt_Tmax_usato = 0

        ' A single uniform variable surcharge of 0.1 daN/cm2 from x 0 to 1000 cm; head loads,
        ' point loads and seismic action are off.
        CAR1_Tnas_si = True : CAR1_Tnas_num = 1
        CAR1_Tnas_tipo(0) = Tipo_CarT.variabile : CAR1_Tnas_desc(0) = "Sovraccarico"
        CAR1_Tnas_z_tipo(0) = 0 : CAR1_Tnas_prz(0) = 0 : CAR1_Tnas_rett(0) = True
        CAR1_Tnas_xi(0) = 0 : CAR1_Tnas_xf(0) = 1000 : CAR1_Tnas_int0(0) = 0.1 : CAR1_Tnas_int1(0) = 0.1
        CAR1_Tpun_si = False : CAR1_Spun_si = False
        CAR1_Tst_si = False : CAR1_Tst_1_si = False : CAR1_Tst_2_si = False : CAR1_Tst_3_si = False
        SSM1_Si = False

        ' Bars and circles are derived from the sample geometry set above, and ArmaturaDefault
        ' refreshes that geometry itself before reading it.
        ArmaturaDefault()
        CerchiDefault()
        STB1_Ctr_sd_lm = 50
        STB1_Ctr_met_fel = 1 : STB1_Ctr_met_bis = 1

        ' With CAS1_auto True, Calcola regenerates the default cases on every run rather than
        ' keeping the ones made here.
        Module1.AggiornaGeometria()
        CAS1_auto = True
        ImpostaCasiDefault()
    End Sub

    ''' <summary>
    ''' Ferri verticali sui due paramenti (Ø14/20) e ferri della fondazione sopra e sotto (Ø14/20), dalla
    ''' geometria; come nel dialogo dei materiali, il muro in muratura non ne ha e il fusto in muratura
    ''' tiene solo quelli della fondazione.
    ''' </summary>
    Friend Shared Sub ArmaturaDefault()
        ' The geometry is rebuilt first because the wall profiles and cp2 coordinates read below
        ' come from it.
        Module1.AggiornaGeometria()
        Dim H As Double = co3_h_tot_()
        ' The bar axis sits inside the concrete by the cover plus 0.7 cm, half of the 1.4 cm
        ' diameter; with the sample cover, 4 + 0.7 = 4.7 cm.
        Dim c As Double = cp1_Cprf + 0.7
        fe1_nrofor = 4
        ' Each row of forme is start x, start z, end x, end z of a two-vertex bar; zb, the z of
        ' cp2 point (3,0), gives the lower end of the stem bars and the level of the upper footing
        ' bars.
        Dim xb As Double = poldb_prfM_muro.Vertice(0).x, xfv As Double = poldb_prfV_muro.Vertice(0).x
        Dim zb As Double = cp2_cz(3, 0)
        ' paramento di monte e di valle fino alla base, bordo superiore e inferiore della fondazione
        Dim forme(,) As Double = {{xb - c, -c, AscissaMonte(-H) - c, zb + c},
                                  {xfv + c, -c, Module1.CalcolaXprfV(-H) + c, zb + c},
                                  {cp2_cx(3, 0) + c, -H - c, cp2_cx(2, 0) - c, -H - c},
                                  {cp2_cx(3, 0) + c, zb + c, cp2_cx(2, 0) - c, zb + c}}
        ' The bar count is the strip width over the 20 cm spacing, rounded by CInt: 100 cm gives 5
        ' bars, matching the Ø14/20 label.
        For f As Integer = 0 To 3
            fe1_nrover(f) = 2
            fe1_Xfor(f, 0) = forme(f, 0) : fe1_Zfor(f, 0) = forme(f, 1)
            fe1_Xfor(f, 1) = forme(f, 2) : fe1_Zfor(f, 1) = forme(f, 3)
            fe1_diamet(f) = 1.4 : fe1_nrofer(f) = CInt(ESG1_intmod_val / 20)
            fe1_tipfer(f) = If(f < 2, "ferrifusto", "ferrifond")
            fe1_etiche(f) = "Ø14/20"
        Next
        ' A masonry wall only gets its bar count set to zero; the data written above remains in
        ' the arrays.
        If ESG1_tipo = Tipo_Muro.a_muratura Then fe1_nrofor = 0
        ' Removing index 0 twice removes the two stem bars and keeps the two footing bars, as the
        ' summary states.
        If ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then Module1.Elimina_Ferro(0) : Module1.Elimina_Ferro(0)
    End Sub

    ''' <summary>
    ''' Scans the upslope profile for the first segment whose vertices span z (a above b) and
    ''' interpolates linearly, e.g. from (0, 0) to (10, -400) at z -200 gives x 5. A horizontal
    ''' segment returns a.x; if no segment spans z, the first vertex x is returned.
    ''' </summary>
    Private Shared Function AscissaMonte(ByVal z As Double) As Double
        For i As Integer = 0 To poldb_prfM_muro.NumVertici - 2
            Dim a As G2dPunto = poldb_prfM_muro.Vertice(i), b As G2dPunto = poldb_prfM_muro.Vertice(i + 1)
            If z <= a.y AndAlso z >= b.y Then Return If(Math.Abs(b.y - a.y) < 0.000001, a.x, a.x + (b.x - a.x) * (z - a.y) / (b.y - a.y))
        Next
        Return poldb_prfM_muro.Vertice(0).x
    End Function

    ''' <summary>
    ''' Centri (maglia 3 x 3) e raggi della stabilità globale in proporzione all'altezza del muro
    ''' con la fondazione, come quelli del muro di esempio alto 450 cm, così che i cerchi passino
    ''' sotto la fondazione.
    ''' </summary>
    Friend Shared Sub CerchiDefault()
        ' k scales the 450 cm sample pattern to the depth of cp2 point (3,0): at 900 cm, k is 2,
        ' giving centres from (-200, 600) at 200 cm spacing and four radii of 1000, 1200, 1400 and
        ' 1600 cm.
        Dim k As Double = -cp2_cz(3, 0) / 450
        CentriDefault(Math.Round(-100 * k), Math.Round(300 * k), Math.Round(100 * k), 3)
        STB1_Ctr_rg_ini = Math.Round(500 * k) : STB1_Ctr_rg_pas = Math.Round(100 * k) : STB1_Ctr_rg_num = 4
    End Sub

    ''' <summary>Maglia n x n di centri a partire da (x0, z0) con passo p.</summary>
    Friend Shared Sub CentriDefault(ByVal x0 As Double, ByVal z0 As Double, ByVal p As Double, ByVal n As Integer)
        ' Overwrites the list from index 0, with x in the outer loop: for n 3 the first three
        ' centres share x0 at z0, z0 + p and z0 + 2p, and the count ends at 9.
        STB1_Ctr_num = 0
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                STB1_Ctr_x(STB1_Ctr_num) = x0 + i * p
                STB1_Ctr_z(STB1_Ctr_num) = z0 + j * p
                STB1_Ctr_num += 1
            Next
        Next
    End Sub

    Private Sub Aggiungi(ByVal gruppo As String, ByVal nome As String, ByVal leggi As Func(Of Double), ByVal scrivi As Action(Of Double))
        m_campi.Add(New Campo With {.Gruppo = gruppo, .Nome = nome, .Leggi = leggi, .Scrivi = scrivi})
    End Sub

    ''' <summary>
    ''' The stem-thickness rows read the thickness as the y extent of section s at index 0.
    ''' </summary>
    Private Shared Function Spessore(ByVal s As Integer) As Double
        Return se2_ymax(s, 0) - se2_ymin(s, 0)
    End Function

    ''' <summary>Dati della tabella dei dati, con la loro lettura e scrittura nel modello.</summary>
    Private Sub PreparaCampi()
        ' Every row pairs a getter and a setter over the shared globals. Enum and flag data travel
        ' as numbers: they are written through CInt and CType, and flags read back as 1 or 0, with
        ' any nonzero value meaning on.
        Dim g As String = "Geometria"
        Aggiungi(g, "Tipo di muro (0 c.a., 1 muratura, 2 fusto in muratura)", Function() ESG1_tipo, Sub(v) ESG1_tipo = CType(CInt(v), Tipo_Muro))
        Aggiungi(g, "Larghezza del modulo di calcolo [cm]", Function() ESG1_intmod_val, Sub(v) ESG1_intmod_val = v)
        Aggiungi(g, "Altezza del fusto [cm]", Function() ESG1_elev_conc_h(0), Sub(v) ESG1_elev_conc_h(0) = v)
        Aggiungi(g, "Spessore del fusto in testa [cm]", Function() Spessore(0), Sub(v) se3_imposta_rettangolare(0, ESG1_intmod_val, v))
        Aggiungi(g, "Spessore del fusto al piede [cm]", Function() Spessore(1), Sub(v) se3_imposta_rettangolare(1, ESG1_intmod_val, v))
        Aggiungi(g, "Paramento allineato (0 a valle, 1 a monte)", Function() ESG1_elev_filo_tipo, Sub(v) ESG1_elev_filo_tipo = CType(CInt(v), Tipo_Filo))
        Aggiungi(g, "Suola di valle [cm]", Function() ESG1_mensF_1_e, Sub(v) ESG1_mensF_1_e = v)
        Aggiungi(g, "Suola di monte [cm]", Function() ESG1_mensF_1_c, Sub(v) ESG1_mensF_1_c = v)
        ' One value sets both foundation thickness fields, and reading shows the _1_h one.
        Aggiungi(g, "Spessore della fondazione [cm]", Function() ESG1_mensF_1_h, Sub(v)
                     ESG1_mensF_1_h = v
                     ESG1_mensF_0_h = v
                 End Sub)
        Aggiungi(g, "Copriferro [cm]", Function() cp1_Cprf, Sub(v) cp1_Cprf = v)
        g = "Terreno"
        ' With no downslope profile point the row shows minus the total height; writing replaces
        ' the profile with a single point at level v.
        Aggiungi(g, "Quota del piano di valle [cm]", Function() If(TRF1_prf_V_num > 0, TRF1_prf_V_z(0), -co3_h_tot_()),
                 Sub(v)
                     ' il piano di valle scritto si estende quanto quello non scritto: 3 (H + fondazione) + 1000 cm
                     TRF1_prf_V_num = 1 : TRF1_prf_V_z(0) = v : TRF1_prf_V_x(0) = Module1.CalcolaXprfV(v) + 3 * cp2_cz(3, 0) - 1000
                 End Sub)
        Aggiungi(g, "Falda (0 assente, 1 presente)", Function() If(TRF1_fld_si, 1, 0), Sub(v) TRF1_fld_si = (v <> 0))
        ' One value sets both the upslope and downslope water levels, and reading shows only the
        ' upslope one.
        Aggiungi(g, "Quota della falda [cm]", Function() TRF1_fld_h_M, Sub(v)
                     TRF1_fld_h_M = v
                     TRF1_fld_h_V = v
                 End Sub)
        Aggiungi(g, "Costante di Winkler [daN/cm3]", Function() FEM_temp_Winkler, Sub(v) FEM_temp_Winkler = v)
        Aggiungi(g, "Spinta (1 attiva, 0 a riposo)", Function() If(FEM_temp_ka, 1, 0), Sub(v) FEM_temp_ka = (v <> 0))
        Aggiungi(g, "Attrito muro-terreno / Ø'", Function() FEM_temp_AttrMT, Sub(v) FEM_temp_AttrMT = v)
        Aggiungi(g, "Attrito fondazione-terreno / Ø'", Function() FEM_temp_AttrFT, Sub(v) FEM_temp_AttrFT = v)
        g = "Carichi"
        ' Reads 0 whenever the surcharge is off. Writing 0 switches it off and sets the count to
        ' 0; any other value becomes one uniform strip from x 0 to 100000 cm, replacing the
        ' sample's 1000 cm strip.
        Aggiungi(g, "Sovraccarico a monte [daN/cm2]", Function() If(CAR1_Tnas_si, CAR1_Tnas_int0(0), 0),
                 Sub(v)
                     CAR1_Tnas_si = (v <> 0) : CAR1_Tnas_num = If(v <> 0, 1, 0)
                     CAR1_Tnas_int0(0) = v : CAR1_Tnas_int1(0) = v : CAR1_Tnas_rett(0) = True
                     CAR1_Tnas_xi(0) = 0 : CAR1_Tnas_xf(0) = 100000
                 End Sub)
        ' Each of N, T and M stores its value, then AttivaCaricoTesta recomputes the activation
        ' flags from all three.
        Aggiungi(g, "Carico in testa N [daN]", Function() CAR1_Tst_N, Sub(v)
                     CAR1_Tst_N = v
                     AttivaCaricoTesta()
                 End Sub)
        Aggiungi(g, "Carico in testa T [daN]", Function() CAR1_Tst_T, Sub(v)
                     CAR1_Tst_T = v
                     AttivaCaricoTesta()
                 End Sub)
        Aggiungi(g, "Carico in testa M [daN cm]", Function() CAR1_Tst_M, Sub(v)
                     CAR1_Tst_M = v
                     AttivaCaricoTesta()
                 End Sub)
        g = "Sisma e normativa"
        Aggiungi(g, "Normativa (0 NTC, 1 Eurocodice)", Function() NOR_nor, Sub(v) NOR_nor = CType(CInt(v), NormativaUsata))
        Aggiungi(g, "Approccio NTC (0 approccio 1, 1 approccio 2)", Function() NOR_NTC_appro, Sub(v) NOR_NTC_appro = CType(CInt(v), ApprocciNTC))
        Aggiungi(g, "Sisma (0 assente, 1 presente)", Function() If(SSM1_Si, 1, 0), Sub(v) SSM1_Si = (v <> 0))
        Aggiungi(g, "ag [m/s2]", Function() SSM1_ag, Sub(v) SSM1_ag = v)
        Aggiungi(g, "Fo", Function() SSM1_Fo, Sub(v) SSM1_Fo = v)
        g = "Stabilità globale"
        ' Read-only because CentriDefault derives it; every edit in the Geometria group rebuilds
        ' the 3 x 3 grid, so it returns to 9.
        Aggiungi(g, "Numero dei centri", Function() STB1_Ctr_num, Nothing)
        Aggiungi(g, "Raggio iniziale [cm]", Function() STB1_Ctr_rg_ini, Sub(v) STB1_Ctr_rg_ini = v)
        Aggiungi(g, "Incremento dei raggi [cm]", Function() STB1_Ctr_rg_pas, Sub(v) STB1_Ctr_rg_pas = v)
        ' CInt rounds, with halves going to even, so 3.5 becomes 4 and 2.5 becomes 2.
        Aggiungi(g, "Numero dei raggi", Function() STB1_Ctr_rg_num, Sub(v) STB1_Ctr_rg_num = CInt(v))
        Aggiungi(g, "Larghezza massima delle strisce [cm]", Function() STB1_Ctr_sd_lm, Sub(v) STB1_Ctr_sd_lm = v)
        Aggiungi(g, "Metodo di Fellenius (0 no, 1 sì)", Function() STB1_Ctr_met_fel, Sub(v) STB1_Ctr_met_fel = CInt(v))
        Aggiungi(g, "Metodo di Bishop (0 no, 1 sì)", Function() STB1_Ctr_met_bis, Sub(v) STB1_Ctr_met_bis = CInt(v))
    End Sub

    ''' <summary>
    ''' The head load is on when any of N, T or M is nonzero; the first head sub-case follows that
    ''' flag, and the load type is always set to variable.
    ''' </summary>
    Private Shared Sub AttivaCaricoTesta()
        CAR1_Tst_si = (CAR1_Tst_N <> 0 OrElse CAR1_Tst_T <> 0 OrElse CAR1_Tst_M <> 0)
        CAR1_Tst_1_si = CAR1_Tst_si
        CAR1_Tst_tipo = Tipo_CarT.variabile
    End Sub

    ''' <summary>Riporta i dati del modello in tutte le tabelle.</summary>
    Friend Sub AggiornaControlli()
        ' m_aggiorna stays True for the whole rebuild and is cleared only once AggiornaCasi has
        ' returned.
        m_aggiorna = True
        ' Clearing the columns of a DataGridView also removes its rows, so each call rebuilds the
        ' grid from m_campi.
        gri_dati.Columns.Clear()
        gri_dati.Columns.Add("gruppo", "Gruppo")
        gri_dati.Columns.Add("dato", "Dato")
        gri_dati.Columns.Add("valore", "Valore")
        gri_dati.Columns(0).ReadOnly = True : gri_dati.Columns(1).ReadOnly = True
        For Each c As Campo In m_campi
            ' Values are shown with ToString and read back by Numero with Double.TryParse, both in
            ' the current culture.
            Dim r As Integer = gri_dati.Rows.Add(c.Gruppo, c.Nome, c.Leggi().ToString)
            If c.Scrivi Is Nothing Then gri_dati.Rows(r).ReadOnly = True
        Next

        gri_terreni.Columns.Clear()
        For Each t As String In {"Descrizione", "Tipo (0 coesivo, 1 incoerente, 2 roccia)", "Gamma [daN/cm3]", "Gamma saturo [daN/cm3]", "Ø' [°]", "c' [daN/cm2]", "cu [daN/cm2]", "Sommità dello strato [cm]"}
            gri_terreni.Columns.Add(t, t)
        Next
        gri_terreni.AllowUserToAddRows = True
        ' One row per layer, showing the soil that layer points to; LeggiTerreni reads the rows
        ' back as one soil per layer, so two layers sharing a soil become two soils.
        For i As Integer = 0 To TRF1_str_num - 1
            Dim k As Integer = TRF1_str_punter(i)
            gri_terreni.Rows.Add(TRF1_ter_desc(k), CInt(TRF1_ter_tipo(k)), TRF1_ter_g_d(k), TRF1_ter_g_s(k), TRF1_ter_phi(k), TRF1_ter_coe(k), TRF1_ter_su(k), TRF1_str_h(i))
        Next

        gri_spt.Columns.Clear()
        gri_spt.Columns.Add("z", "z [cm]")
        gri_spt.Columns.Add("n", "Nspt")
        gri_spt.AllowUserToAddRows = True
        For i As Integer = 0 To ESG1_spt_num - 1
            gri_spt.Rows.Add(ESG1_spt_quota(i), ESG1_spt_val(i))
        Next

        AggiornaCasi()
        m_aggiorna = False
    End Sub

    ''' <summary>
    ''' Rebuilds the case grid and case combo. The diagram list is filled only on the first call,
    ''' since it does not depend on the model. Setting SelectedIndex raises
    ''' cb_caso_SelectedIndexChanged, which redraws the results unless m_aggiorna is set.
    ''' </summary>
    Private Sub AggiornaCasi()
        gri_casi.Columns.Clear()
        For Each t As String In {"Caso", "Descrizione", "Tipo", "Peso proprio", "Terreno (cuneo)", "Terreno (suola)", "Sisma"}
            gri_casi.Columns.Add(t, t)
        Next
        cb_caso.Items.Clear()
        For i As Integer = 0 To CAS1_num - 1
            gri_casi.Rows.Add(CAS1_nome(i), CAS1_desc(i), CAS1_tipo(i).ToString, CAS1_cM_pp(i), CAS1_cM_terC(i), CAS1_cM_terM(i), If(CAS1_Ssm_SI(i), "sì", "no"))
            cb_caso.Items.Add((i + 1).ToString & " - " & CAS1_desc(i))
        Next
        If cb_caso.Items.Count > 0 Then cb_caso.SelectedIndex = 0
        If cb_diagramma.Items.Count = 0 Then
            cb_diagramma.Items.AddRange(New Object() {"Geometria", "Fusto: momento", "Fusto: taglio", "Fusto: pressioni del terreno",
                                                      "Fusto: sforzo normale", "Spinta", "Fondazione: pressioni", "Fondazione: momento",
                                                      "Fondazione: taglio", "Stabilità globale"})
            cb_diagramma.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Nothing, empty or unparsable text gives 0 rather than an error, so every setter receives 0
    ''' for bad input.
    ''' </summary>
    Private Shared Function Numero(ByVal o As Object) As Double
        Dim v As Double
        If o Is Nothing OrElse Not Double.TryParse(o.ToString, v) Then Return 0
        Return v
    End Function

    Private Sub gri_dati_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gri_dati.CellEndEdit
        ' Only edits of the value column are handled, and none while the grids are being refilled.
        If m_aggiorna OrElse e.RowIndex < 0 OrElse e.ColumnIndex <> 2 Then Return
        Dim c As Campo = m_campi(e.RowIndex)
        If c.Scrivi Is Nothing Then Return
        c.Scrivi(Numero(gri_dati.Rows(e.RowIndex).Cells(2).Value))
        ' i ferri e i cerchi della stabilità globale seguono la geometria scritta
        If c.Gruppo = "Geometria" Then ArmaturaDefault() : CerchiDefault()
        ' i dati che ne seguono (quota di valle dall'altezza, ...) si mostrano di nuovo
        For i As Integer = 0 To m_campi.Count - 1
            ' Setting Value from code does not raise CellEndEdit, so refreshing every row here
            ' does not re-enter this handler.
            gri_dati.Rows(i).Cells(2).Value = m_campi(i).Leggi().ToString
        Next
    End Sub

    ''' <summary>Terreni e strati dalla tabella: un terreno per strato, nell'ordine delle righe.</summary>
    Friend Sub LeggiTerreni()
        ' Soils and layers are rebuilt one to one, with each layer pointing to the soil of the
        ' same index. A colour already in the slot is kept, and Tan is used only when it is empty.
        Dim n As Integer = 0
        For Each r As DataGridViewRow In gri_terreni.Rows
            If r.IsNewRow Then Continue For
            TRF1_ter_desc(n) = If(r.Cells(0).Value, "").ToString
            TRF1_ter_tipo(n) = CType(CInt(Numero(r.Cells(1).Value)), Tipo_Ter)
            TRF1_ter_g_d(n) = Numero(r.Cells(2).Value) : TRF1_ter_g_s(n) = Numero(r.Cells(3).Value)
            TRF1_ter_phi(n) = Numero(r.Cells(4).Value) : TRF1_ter_coe(n) = Numero(r.Cells(5).Value) : TRF1_ter_su(n) = Numero(r.Cells(6).Value)
            ' A cohesive soil with cu 0.5 gets su_si True and coe_si False; a cohesive soil with
            ' cu 0, or any other type, uses c' only.
            TRF1_ter_coe_si(n) = (TRF1_ter_tipo(n) <> Tipo_Ter.coesivo OrElse TRF1_ter_su(n) = 0)
            TRF1_ter_su_si(n) = (TRF1_ter_tipo(n) = Tipo_Ter.coesivo AndAlso TRF1_ter_su(n) > 0)
            TRF1_ter_qu_si(n) = False
            If TRF1_ter_col(n).IsEmpty Then TRF1_ter_col(n) = Color.Tan
            TRF1_str_h(n) = Numero(r.Cells(7).Value) : TRF1_str_punter(n) = n
            n += 1
            ' n is checked after it is incremented, so at most 11 rows are read and any further
            ' rows are ignored.
            If n > 10 Then Exit For
        Next
        ' An empty table leaves zero soils and zero layers.
        TRF1_ter_num = n : TRF1_str_num = n
    End Sub

    ''' <summary>Prova SPT della tabella.</summary>
    Friend Function ProvaSptDaTabella() As CtlProvaSpt
        ' Rows are read through Numero, so an unreadable depth or N value enters as 0; the
        ' placeholder new row is skipped.
        Dim s As New CtlProvaSpt
        For Each r As DataGridViewRow In gri_spt.Rows
            If r.IsNewRow Then Continue For
            s.SptAggiungi(Numero(r.Cells(0).Value), Numero(r.Cells(1).Value))
        Next
        Return s
    End Function

#End Region

#Region " Comandi "

    ''' <summary>
    ''' Clearing AnalisiGiaFatta stops AggiornaRisultati from drawing results of the previous
    ''' analysis.
    ''' </summary>
    Private Sub m_nuovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_nuovo.Click
        NuovoMuro()
        AnalisiGiaFatta = False
        AggiornaControlli()
        pb_disegno.Image = Nothing
        tb_verifiche.Text = ""
    End Sub

    Private Sub m_esci_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_esci.Click
        Close()
    End Sub

    ''' <summary>Calcolo: geometria, casi predefiniti (se automatici), analisi e verifiche di tutti i casi.</summary>
    Friend Function Calcola() As Boolean
        ' EndEdit commits a cell still being edited and raises CellEndEdit, so the last typed
        ' value reaches the model before the terrain and geometry are read.
        gri_dati.EndEdit()
        LeggiTerreni()
        Module1.AggiornaGeometria()
        ' Cases are regenerated when automatic, or when none exist, so the analysis always has at
        ' least one case.
        If CAS1_auto OrElse CAS1_num = 0 Then ImpostaCasiDefault()
        lb_aspetta.Visible = True
        lb_aspetta.Refresh()
        ' AnalisiGiaFatta becomes True only when ritorno is nonzero after the call; if the call
        ' throws, Finally hides the label and the flag keeps its previous value.
        Dim ritorno As Integer = 1
        Try
            fe3_CalcolaFem(True, ritorno)
        Finally
            lb_aspetta.Visible = False
        End Try
        AnalisiGiaFatta = (ritorno <> 0)
        ult_funatt = NumeroFunzione.Calcolo
        ' The case list is refreshed before the drawing, because its selection also triggers
        ' AggiornaRisultati.
        AggiornaCasi()
        AggiornaRisultati()
        Return AnalisiGiaFatta
    End Function

    Private Sub m_calcola_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_calcola.Click
        Calcola()
        ' The results tab is shown even when the analysis did not succeed.
        tab.SelectedTab = tp_risultati
    End Sub

    Private Sub m_casi_default_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_casi_default.Click
        CAS1_auto = True
        ImpostaCasiDefault()
        AggiornaCasi()
    End Sub

    Private Sub m_elimina_caso_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_elimina_caso.Click
        ' At least one case is always kept. Deleting one switches automatic cases off, so Calcola
        ' does not regenerate the list and undo the deletion.
        If gri_casi.CurrentRow Is Nothing OrElse CAS1_num <= 1 Then Return
        CAS1_auto = False
        EliminaCasoCarico(gri_casi.CurrentRow.Index)
        AggiornaCasi()
    End Sub

    Private Sub m_importa_strat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_importa_strat.Click
        ' Without stratigraphy data in the control, the model is left unchanged.
        If ctr_strat.CtlDati Is Nothing Then Return
        ImportaStratigrafia(ctr_strat.CtlDati)
        AggiornaControlli()
    End Sub

    Private Sub m_esporta_strat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_esporta_strat.Click
        ' The terrain table and geometry are read first, so the exported stratigraphy matches what
        ' the grid shows.
        LeggiTerreni()
        Module1.AggiornaGeometria()
        ctr_strat.CtlDati = EsportaStratigrafia(False, 0)
        tab.SelectedTab = tp_strat
    End Sub

    Private Sub m_importa_spt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_importa_spt.Click
        ' Moves the table into the model; the grids are not refreshed.
        ImportaProvaSPT(ProvaSptDaTabella())
    End Sub

    Private Sub m_esporta_spt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_esporta_spt.Click
        Dim s As CtlProvaSpt = EsportaProvaSPT()
        ' The table is replaced by the model's SPT values and not merged with the rows already
        ' there.
        gri_spt.Rows.Clear()
        For i As Integer = 0 To s.SptNumero - 1
            gri_spt.Rows.Add(s.Dato(i).z, s.Dato(i).Nspt)
        Next
        tab.SelectedTab = tp_strat
    End Sub

    Private Sub m_crea_relazione_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_crea_relazione.Click
        ' An analysis runs first when none is stored, and the report is abandoned if it fails.
        If Not AnalisiGiaFatta AndAlso Not Calcola() Then Return
        Using dlg As New SaveFileDialog
            g_dp.ProgSalvaRelazione(dlg, AddressOf CreaRelazione, False, True, "")
        End Using
        ult_funatt = NumeroFunzione.Relazione
    End Sub

    Private Sub m_opzioni_relazione_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_opzioni_relazione.Click
        Using f As New OpzioniRelazione
            f.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Dialogo dei materiali (assembly C# accanto al programma, che legge lo stato del programma).</summary>
    Private Sub m_materiali_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_materiali.Click
        ' Both the file path and the type name are fixed. LoadFrom throws if the file is missing;
        ' if the type is not found, GetType returns Nothing and CreateInstance throws. Neither
        ' exception is caught here.
        Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(Application.StartupPath, ASSEMBLY_MATERIALI))
        Using f As Form = CType(Activator.CreateInstance(asm.GetType("TorreVik.Materiali")), Form)
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub m_parametri_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_parametri.Click
        g_dp.ApriGestioneParametriGlobali("Generali", Me, Nothing)
    End Sub

#End Region

#Region " Risultati "

    ''' <summary>
    ''' One handler serves both combos, so changing either the case or the diagram redraws the view.
    ''' </summary>
    Private Sub cb_caso_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cb_caso.SelectedIndexChanged, cb_diagramma.SelectedIndexChanged
        If Not m_aggiorna Then AggiornaRisultati()
    End Sub

    ''' <summary>Diagramma scelto del caso scelto e riepilogo delle verifiche di tutti i casi.</summary>
    Friend Sub AggiornaRisultati()
        ' Nothing is drawn before a successful analysis or while no case is selected.
        If Not AnalisiGiaFatta OrElse cb_caso.SelectedIndex < 0 Then Return
        Dim ic As Integer = cb_caso.SelectedIndex
        RIS_CasSel = ic
        Dim lc As String = g_dp.CodiceLingua
        Dim dcd As New CadDisegno
        ' Same scale as the default scala_dis of OpzioniDisegno.
        dcd.ImpostaScala(0.05, 0, 0)
        Disegni.PreparaTuttiILayerDelMinicad(dcd)
        ' The indices follow the order of the cb_diagramma items: 1 to 5 are stem diagrams placed
        ' at x cp2_cx(3,0), 6 to 8 are foundation diagrams 50 cm below cp2_cz(3,0), and 0 adds
        ' nothing in this block.
        Select Case cb_diagramma.SelectedIndex
            Case 1 : Disegni.DisegnaSollecitazioni_elv_Mom(dcd, ic, cp2_cx(3, 0), lc)
            Case 2 : Disegni.DisegnaSollecitazioni_elv_Tag(dcd, ic, cp2_cx(3, 0), lc)
            Case 3 : Disegni.DisegnaSollecitazioni_elv_Pre(dcd, ic, cp2_cx(3, 0), lc)
            Case 4 : Disegni.DisegnaSollecitazioni_elv_Nor(dcd, ic, cp2_cx(3, 0), lc)
            Case 5 : Disegni.DisegnaSollecitazioni_elv_For(dcd, ic, cp2_cx(3, 0), lc)
            Case 6 : Disegni.DisegnaSollecitazioni_fnd_Pre(dcd, ic, cp2_cz(3, 0) - 50, lc)
            Case 7 : Disegni.DisegnaSollecitazioni_fnd_Mom(dcd, ic, cp2_cz(3, 0) - 50, lc)
            Case 8 : Disegni.DisegnaSollecitazioni_fnd_Tag(dcd, ic, cp2_cz(3, 0) - 50, True, lc)
            Case 9
                Dim ep As GeoStabilitaPendioStrisce = StabPen.ImpostaDatiPendio(ic, CAS1_Ssm_SI(ic))
                ' Bishop is used whenever its flag is nonzero, otherwise Fellenius; the Fellenius
                ' flag is not read here.
                Dim mcp As Geo.MCalPendioEquLimite = If(STB1_Ctr_met_bis <> 0, Geo.MCalPendioEquLimite.Bishop, Geo.MCalPendioEquLimite.Fellenius)
                Disegni.DisegnaTerreno(dcd, True, True, False, False, True, True, lc, -1)
                Disegni.DisegnaStabilitaPendio(dcd, ic, ep, ep.CalcolaFattoriSicurezza(mcp), False, False, True, False, mcp, lc)
        End Select
        ' Only the geometry view adds the terrain, the last argument of the segment and foundation
        ' drawings, and the loads.
        If cb_diagramma.SelectedIndex = 0 Then Disegni.DisegnaTerreno(dcd, True, True, False, False, True, True, lc, -1)
        For i As Integer = 0 To ESG1_elev_conc_num - 1
            Disegni.DisegnaConcio(dcd, i, Disegni.Tipo_Disegno.Standard, False, False, cb_diagramma.SelectedIndex = 0)
        Next
        Disegni.DisegnaFondazione(dcd, Disegni.Tipo_Disegno.Standard, False, False, cb_diagramma.SelectedIndex = 0, "")
        If cb_diagramma.SelectedIndex = 0 Then Disegni.DisegnaCarichi(dcd, True, lc)
        Try
            ' The bitmap is at least 400 px wide; any drawing failure empties the picture instead
            ' of propagating.
            pb_disegno.Image = Cad.ImmagineBitmap(dcd, Math.Max(pb_disegno.Width, 400))
        Catch ex As Exception
            pb_disegno.Image = Nothing
        End Try
        ' The summary covers every case, not only the selected one.
        tb_verifiche.Text = RiepilogoVerifiche()
    End Sub

    ''' <summary>Fattori di sicurezza minimi delle verifiche principali per ogni caso.</summary>
    Friend Shared Function RiepilogoVerifiche() As String
        ' For each case, prints the minimum safety factor of six checks with two decimals and its
        ' outcome; checks that return Nessuno are left out.
        Dim sb As New System.Text.StringBuilder
        Dim ver() As TipoVerificaMuro = {TipoVerificaMuro.FustoPressoFlessione, TipoVerificaMuro.FustoTaglio, TipoVerificaMuro.GeoRibaltamento,
                                         TipoVerificaMuro.GeoScorrimentoDrenato, TipoVerificaMuro.GeoCapacitaPortanteDrenata, TipoVerificaMuro.GeoStabilitaGlobale}
        For ic As Integer = 0 To CAS1_num - 1
            sb.AppendLine((ic + 1).ToString & " - " & CAS1_desc(ic))
            For Each t As TipoVerificaMuro In ver
                Dim fmin, fmax As Double
                Dim r As RisultatoVerificaMuro = RisultatiPerCaso(t, ic, -1, fmin, fmax)
                If r = RisultatoVerificaMuro.Nessuno Then Continue For
                sb.AppendLine(String.Format("   {0}: fs = {1:N2} ({2})", t, fmin, If(r = RisultatoVerificaMuro.Superata, "verificata", "non verificata")))
            Next
        Next
        Return sb.ToString
    End Function

#End Region

End Class
End Namespace

Imports MideVan

Partial Public Module Module1_plt

#Region "Avvio"
    ''' <summary>
    ''' Avvio di IS Plinti: dati del programma e verifica della chiave (senza chiave valida il
    ''' programma parte in versione dimostrativa), lavoro nuovo e finestra principale.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Dim ind() As MideVan03.Chiave.IndiceModulo = {MideVan03.Chiave.IndiceModulo.CalreNo}

        g_dp = New EstDatiProgramma("", Est.LivelloProtezione.Demo, "IS Plinti", "pl", "plt", varGlo.pino_cond.RELEASE_CORRENTE, ind, "0001", _
                                    AddressOf CreaParametriDefault, New String() {"Generali", "Relazione"}, Nothing, Nothing)
        If Not g_dp.AvvioProgramma Then Return

        NuovoLavoro()

        Application.EnableVisualStyles()
        Application.Run(Principale)
    End Sub

    ''' <summary>
    ''' Parametri globali predefiniti della categoria: "Generali" (nessuno) e "Relazione" (immagini
    ''' e caratteri della relazione).
    ''' </summary>
    Public Function CreaParametriDefault(ByVal nomcat As String) As PrmParametri
        Select Case nomcat
            Case "Generali"
                Return New PrmParametri("Opzioni Plinti - Generali")
            Case "Relazione"
                Dim par As New PrmParametri("Opzioni Plinti - Relazione")
                Dim c As PrmParCartella = par.AggiungiRamo("Compilazione della Relazione").AggiungiCartella("Generale")
                c.AggiungiParDoubleConvalidaMinMax(0, "Massima larghezza in cm di un'immagine.", UMis.Dimensione.Adimensionale, 16.5, 5.0, 16.5)
                c.AggiungiParDoubleConvalidaMinMax(1, "Massima altezza in cm di un'immagine.", UMis.Dimensione.Adimensionale, 10.0, 5.0, 24.0)
                c.AggiungiParIntegerConvalidaMinMax(0, "Altezza carattere per i paragrafi.", UMis.Dimensione.Adimensionale, 12, 4, 16)
                c.AggiungiParIntegerConvalidaMinMax(1, "Altezza carattere per le tabelle numeriche.", UMis.Dimensione.Adimensionale, 8, 4, 16)
                c.AggiungiParIntegerConvalidaMinMax(2, "Altezza carattere per le didascalie.", UMis.Dimensione.Adimensionale, 8, 4, 16)
                c.AggiungiParIntegerConvalidaMinMax(3, "Massima dimensione in pixel di un'immagine.", UMis.Dimensione.Adimensionale, 800, 100, 1600)
                c.AggiungiParString(0, "Nome del font da utilizzare per la relazione.", "Times New Roman")
                Return par
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Lavoro vuoto: nessun punto maglia, tipo, terreno o caso di carico; norma NTC 08 con i
    ''' materiali, i coefficienti parziali e le opzioni predefinite; capitoli della relazione
    ''' predefiniti.
    ''' </summary>
    Public Sub NuovoLavoro()
        PL1_n_plinti = 0
        PL1_n_travi = 0
        PL1_pl_quad_numero = 0
        PL1_pl_rett_numero = 0
        PL1_pil_quad_numero = 0
        PL1_pil_rett_numero = 0
        PL1_pil_circ_numero = 0
        PL1_pil_flib_numFormeLibere = 0
        PL1_bc_rastr_numero = 0
        PL1_tr_rett_numero = 0
        PL1_tr_aT_numero = 0
        PL1_bc_arm_coeff = 1
        PL1_NomeRifAssoluto = String.Empty
        PL2_cascar_num = 0
        PL2_cascar_tamp_usa = False
        PL2_cascar_tamp_desc = String.Empty
        PL3_tr_num = 0
        PL3_str_numStg = 0
        PL3_spt_numProve = 0
        PL3_cpt_numProve = 0
        PL10_pal_num = 0
        imp_dw_nodobase = -1

        ' diametri delle barre [cm]
        Dim fer() As Double = {0.8, 1.0, 1.2, 1.4, 1.6, 1.8, 2.0, 2.2, 2.4, 2.6, 2.8, 3.0}
        PL8_fer_num = fer.Length
        For i As Integer = 0 To fer.Length - 1
            PL8_fer_phi(i) = fer(i)
        Next
        PL6_tra_phi = 1.6
        PL6_tra_staf_phi = 0.8

        ' norma: NTC 08, approccio 2
        PL5_DM_ok = False
        PL5_EC_ok = False
        PL5_NTC_ok = True
        PL4_DM_TA_ok = False
        PL4_DM_SLU_ok = False
        PL5_NTC_appro = ApprocciNTC.approccio2
        PL5_appro = ApprocciEC.approccio1
        PL5_combi = "1"
        PL5_NTC_M1_phi = 1 : PL5_NTC_M1_c = 1 : PL5_NTC_M1_su = 1
        PL5_NTC_M2_phi = 1.25 : PL5_NTC_M2_c = 1.25 : PL5_NTC_M2_su = 1.4
        PL5_NTC_R1_v = 1 : PL5_NTC_R1_h = 1
        PL5_NTC_R2_v = 1.8 : PL5_NTC_R2_h = 1.1
        PL5_NTC_R3_v = 2.3 : PL5_NTC_R3_h = 1.1
        PL5_gammafi = 1.25 : PL5_gammaCu = 1.4 : PL5_gammac = 1.25 : PL5_gammaRv = 1

        ' calcestruzzo (0 plinto, 1 magrone, 2 bicchiere e travi) e acciaio [daN, cm]
        PL4_clsUguale = True
        For k As Integer = 0 To 2
            PL4_DM_cls_descr(k) = "Rck 300" : PL4_DM_cls_Rck(k) = 300 : PL4_DM_cls_fck(k) = 249
            PL4_DM_cls_gammac(k) = 1.6 : PL4_DM_cls_fcd(k) = 0.85 * 249 / 1.6 : PL4_DM_cls_alfacc(k) = 0.85
            PL4_DM_cls_fctd(k) = 0.7 * 0.27 * Math.Pow(30, 2.0 / 3.0) / 1.6 * 10
            PL4_DM_cls_sigmaAmm(k) = 97.5 : PL4_DM_cls_tauC0(k) = 6 : PL4_DM_cls_tauC1(k) = 18.3
            PL4_DM_cls_E(k) = 285000 : PL4_DM_cls_gamma(k) = 0.0025 : PL4_DM_cls_alphaT(k) = 0.00001
            PL4_DM_cls_epsilonC2(k) = 0.002 : PL4_DM_cls_epsilonCu2(k) = 0.0035

            PL4_EC_cls_descr(k) = "C25/30" : PL4_EC_cls_fck(k) = 250 : PL4_EC_cls_gammac(k) = 1.5
            PL4_EC_cls_fcd(k) = 0.85 * 250 / 1.5 : PL4_EC_cls_alfacc(k) = 0.85 : PL4_EC_cls_gamma(k) = 0.0025
            PL4_EC_cls_alphaT(k) = 0.00001 : PL4_EC_cls_epsilonC2(k) = 0.002 : PL4_EC_cls_epsilonCu2(k) = 0.0035

            PL4_NTC_cls_descr(k) = "C25/30" : PL4_NTC_cls_tipoCls(k) = 0 : PL4_NTC_cls_fck(k) = 250
            PL4_NTC_cls_gammac(k) = 1.5 : PL4_NTC_cls_fcd(k) = 0.85 * 250 / 1.5 : PL4_NTC_cls_alfacc(k) = 0.85
            PL4_NTC_cls_gamma(k) = 0.0025 : PL4_NTC_cls_alphaT(k) = 0.00001
            PL4_NTC_cls_epsilonC2(k) = 0.002 : PL4_NTC_cls_epsilonCu2(k) = 0.0035
        Next
        PL4_DM_acc_descr = "FeB44k" : PL4_DM_acc_tipoAcc = 0 : PL4_DM_acc_fyk = 4300 : PL4_DM_acc_ftk = 5400
        PL4_DM_acc_gammaS = 1.15 : PL4_DM_acc_fyd = 4300 / 1.15 : PL4_DM_acc_fud = 5400 / 1.15 : PL4_DM_acc_E = 2060000
        PL4_DM_acc_epsilonYD = 4300 / 1.15 / 2060000 : PL4_DM_acc_epsilonUD = 0.01 : PL4_DM_acc_sigmaAmm = 2550 : PL4_DM_acc_nOmol = 15
        PL4_EC_acc_descr = "B450C" : PL4_EC_acc_tipoAcc = 0 : PL4_EC_acc_fyk = 4500 : PL4_EC_acc_ftk = 5400
        PL4_EC_acc_gammaS = 1.15 : PL4_EC_acc_fyd = 4500 / 1.15 : PL4_EC_acc_fud = 5400 / 1.15 : PL4_EC_acc_E = 2000000
        PL4_EC_acc_epsilonYD = 4500 / 1.15 / 2000000 : PL4_EC_acc_epsilonUD = 0.0675
        PL4_NTC_acc_descr = "B450C" : PL4_NTC_acc_tipoAcc = 0 : PL4_NTC_acc_fyk = 4500 : PL4_NTC_acc_ftk = 5400
        PL4_NTC_acc_gammaS = 1.15 : PL4_NTC_acc_fyd = 4500 / 1.15 : PL4_NTC_acc_fud = 5400 / 1.15 : PL4_NTC_acc_E = 2000000
        PL4_NTC_acc_epsilonYD = 4500 / 1.15 / 2000000 : PL4_NTC_acc_epsilonUD = 0.0675
        PL4_NTC_punz_pmc = 0 : PL4_NTC_punz_p1n = 2

        ' opzioni di calcolo
        PL11_ConsideraPPcls = True
        PL11_ConsideraPPmagr = True
        PL11_ConsideraPPreinterro = True
        PL11_ConsideraPPreinterro_gd = 0.0018
        PL11_ConsideraPPbicchiere = True
        PL11_ConsideraPPbicchierePieno = False
        PL11_ConsideraTerLatCport = True
        PL11_GerFon = False
        PL11_CapPort_verForzate = False
        PL11_CapPort_verDren = False
        PL11_CapPort_verNonDren = False
        PL11_Scorr_coeFi = 1
        PL11_Scorr_coeCoe = 0
        PL11_ozpC_maxCed = 2.5
        ' tensioni massime sul magrone e sul terreno: compressioni negative, come le tensioni calcolate
        PL11_ozpC_maxSig_mgr = -10
        PL11_ozpC_maxSig_ter = -3
        PL11_ozpC_rappPliToz = 2
        PL11_ozpC_ridTagApp = 1
        PL11_BicchResAgg = False
        PL11_Sisma_DM_OK = False : PL11_Sisma_DM_Grado = Sisma_DM_grado.grado_9
        PL11_Sisma_EC_OK = False : PL11_Sisma_EC_Zona = Sisma_EC_zona.zona_3
        PL11_Sisma_NTC_OK = False : PL11_Sisma_NTC_Zona = Sisma_NTC_zona.zona_3
        PL11_Sisma_NTC_Ttipo = Sisma_NTC_tipo.non_def : PL11_Sisma_NTC_Ctop = Sisma_NTC_Ctop.non_def
        PL11_Sisma_NTC_Ag = 0 : PL11_Sisma_NTC_Fo = 2.5

        SptInterpola = False
        MetaAltPunz = False
        armOk = True
        valori_default_rel()
        rel_sig_cb_1 = True : rel_sig_cb_2 = True : rel_sig_cb_3 = True : rel_sig_cb_4 = True
        rel_sig_cb_5 = True : rel_sig_cb_6 = True : rel_sig_cb_7 = True : rel_sig_cb_8 = True
        rel_sig_cb_9 = True : rel_sig_cb_10 = True : rel_sig_cb_11 = True : rel_sig_cb_12 = True

        CancellaRisultati()
    End Sub

    ''' <summary>
    ''' Capitoli della relazione predefiniti: tutti.
    ''' </summary>
    Public Sub valori_default_rel()
        rel_cb_1 = True : rel_cb_2 = True : rel_cb_3 = True : rel_cb_4 = True : rel_cb_5 = True
        rel_cb_6 = True : rel_cb_7 = True : rel_cb_8 = True : rel_cb_9 = True : rel_cb_10 = True
        rel_cb_11 = True : rel_cb_11b = True : rel_cb_12 = True : rel_cb_13 = True : rel_cb_14 = True
        rel_cb_15 = True : rel_cb_16 = True : rel_cb_17 = True : rel_cb_18 = True : rel_cb_19 = True
        rel_cb_20 = True : rel_cb_21 = True : rel_cb_22 = True : rel_cb_23 = True : rel_cb_24 = True
    End Sub

    ''' <summary>
    ''' Toglie i risultati delle analisi: verifiche dei punti maglia, delle travi e dei pali.
    ''' </summary>
    Public Sub CancellaRisultati()
        Dim i, j As Integer
        For i = 0 To MAX_PM
            PL9_ver(i) = New VerifichePuntoMaglia
            PL9_Volum(i) = New VolumiPuntoMaglia
            capor_VerCoe(i) = False
            For j = 0 To MAX_PALI
                ris_cp_pal_Fs(i, j) = -1
                ris_cp_pal_N(i, j) = -1
                ris_cp_pal_Qc(i, j) = -1
                ris_cp_pal_Qt(i, j) = -1
                ris_cp_pal_ic(i, j) = -1
                ris_cp_pal_is(i, j) = -1
            Next
        Next
        For i = 0 To MAX_TRAVI
            PL9_tra(i) = New VerificheTrave
        Next
        AnalisiGeoOK = False
        AnalisiStrOK = False
        RelazioneOk = False
    End Sub
#End Region

#Region "Geometria dei punti maglia"
    ' Dimensioni del plinto del punto maglia: lati A (lungo y) e B (lungo x), altezza H e
    ' distanze c, d, e, f del pilastro dai bordi (c verso -x, d verso +x, e verso +y, f verso -y);
    ' falso per un punto maglia senza plinto quadrato o rettangolare.
    Private Function DimensioniPlinto(ByVal ipm As Integer, ByRef a As Double, ByRef b As Double, ByRef h As Double, _
                                      ByRef c As Double, ByRef d As Double, ByRef e As Double, ByRef f As Double) As Boolean
        Dim s As Integer = PL1_puntat_plinto(ipm)
        Select Case PL1_tipo_plinto(ipm)
            Case tipo_plinto.quadrato
                a = PL1_pl_quad_A(s) : b = PL1_pl_quad_A(s) : h = PL1_pl_quad_H(s)
                c = PL1_pl_quad_c(s) : d = PL1_pl_quad_d(s) : e = PL1_pl_quad_e(s) : f = PL1_pl_quad_f(s)
            Case tipo_plinto.rettangolare
                a = PL1_pl_rett_A(s) : b = PL1_pl_rett_B(s) : h = PL1_pl_rett_H(s)
                c = PL1_pl_rett_c(s) : d = PL1_pl_rett_d(s) : e = PL1_pl_rett_e(s) : f = PL1_pl_rett_f(s)
            Case Else
                Return False
        End Select
        Return True
    End Function

    ' Sporgenza e spessore del magrone del punto maglia; con reale falso la sporgenza del magrone
    ' normale conta solo fino al suo spessore (diffusione a 45°).
    Private Sub DimensioniMagrone(ByVal ipm As Integer, ByVal reale As Boolean, ByRef sporg As Double, ByRef spess As Double)
        Dim s As Integer = PL1_puntat_plinto(ipm)
        sporg = 0 : spess = 0
        Select Case PL1_tipo_plinto(ipm)
            Case tipo_plinto.quadrato
                If PL1_pl_quad_magr(s) Then
                    spess = PL1_pl_quad_magr_spess(s)
                    sporg = If(reale, PL1_pl_quad_magr_largh(s), Math.Min(PL1_pl_quad_magr_largh(s), spess))
                Else
                    spess = PL1_pl_quad_magrS_spess(s)
                    sporg = PL1_pl_quad_magrS_largh(s)
                End If
            Case tipo_plinto.rettangolare
                If PL1_pl_rett_magr(s) Then
                    spess = PL1_pl_rett_magr_spess(s)
                    sporg = If(reale, PL1_pl_rett_magr_largh(s), Math.Min(PL1_pl_rett_magr_largh(s), spess))
                Else
                    spess = PL1_pl_rett_magrS_spess(s)
                    sporg = PL1_pl_rett_magrS_largh(s)
                End If
        End Select
    End Sub

    ''' <summary>Area in pianta del plinto del punto maglia.</summary>
    Public Function AreaPlinto(ByVal ipm As Integer) As Double
        Dim a, b, h, c, d, e, f As Double
        If Not DimensioniPlinto(ipm, a, b, h, c, d, e, f) Then Return 0
        Return a * b
    End Function

    ''' <summary>Area in pianta del magrone del punto maglia, con la sua sporgenza efficace.</summary>
    Public Function AreaPlinto_Magr(ByVal ipm As Integer) As Double
        Dim a, b, h, c, d, e, f, sp, ss As Double
        If Not DimensioniPlinto(ipm, a, b, h, c, d, e, f) Then Return 0
        DimensioniMagrone(ipm, False, sp, ss)
        Return (a + 2 * sp) * (b + 2 * sp)
    End Function

    ''' <summary>Perimetro del plinto del punto maglia.</summary>
    Public Function PerimetroPlinto(ByVal ipm As Integer) As Double
        Dim a, b, h, c, d, e, f As Double
        If Not DimensioniPlinto(ipm, a, b, h, c, d, e, f) Then Return 0
        Return 2 * (a + b)
    End Function

    ''' <summary>Altezza del plinto del punto maglia.</summary>
    Public Function AltezzaPlinto(ByVal ipm As Integer) As Double
        Dim a, b, h, c, d, e, f As Double
        If Not DimensioniPlinto(ipm, a, b, h, c, d, e, f) Then Return 0
        Return h
    End Function

    ''' <summary>
    ''' Posizione del centro del plinto rispetto al pilastro del punto maglia.
    ''' </summary>
    Public Sub TraslaCentro(ByVal ipm As Integer, ByRef xcen As Double, ByRef ycen As Double)
        Dim a, b, h, c, d, e, f As Double
        xcen = 0 : ycen = 0
        If Not DimensioniPlinto(ipm, a, b, h, c, d, e, f) Then Return
        xcen = 0.5 * (d - c)
        ycen = 0.5 * (e - f)
    End Sub

    ''' <summary>
    ''' Vertici del plinto in senso antiorario, rispetto al pilastro se locale, altrimenti nella
    ''' posizione del punto maglia.
    ''' </summary>
    Public Function VerticiPlinto(ByVal ipm As Integer, ByVal locale As Boolean) As G2dPunto()
        Dim a, b, h, c, d, e, f As Double
        If Not DimensioniPlinto(ipm, a, b, h, c, d, e, f) Then Return New G2dPunto() {}
        Return Rettangolo(ipm, locale, -c, d, -f, e)
    End Function

    ''' <summary>
    ''' Vertici del magrone in senso antiorario: con reale la sua impronta, altrimenti quella del
    ''' perimetro a cui si diffonde il carico (sporgenza fino allo spessore del magrone normale).
    ''' </summary>
    Public Function VerticiPlinto_Magrone(ByVal ipm As Integer, ByVal locale As Boolean, ByVal reale As Boolean) As G2dPunto()
        Dim a, b, h, c, d, e, f, sp, ss As Double
        If Not DimensioniPlinto(ipm, a, b, h, c, d, e, f) Then Return New G2dPunto() {}
        DimensioniMagrone(ipm, reale, sp, ss)
        Return Rettangolo(ipm, locale, -c - sp, d + sp, -f - sp, e + sp)
    End Function

    Private Function Rettangolo(ByVal ipm As Integer, ByVal locale As Boolean, ByVal x0 As Double, ByVal x1 As Double, ByVal y0 As Double, ByVal y1 As Double) As G2dPunto()
        Dim ox As Double = If(locale, 0.0, PL1_x_plinto(ipm))
        Dim oy As Double = If(locale, 0.0, PL1_y_plinto(ipm))
        Return New G2dPunto() {New G2dPunto(ox + x0, oy + y0), New G2dPunto(ox + x1, oy + y0), _
                               New G2dPunto(ox + x1, oy + y1), New G2dPunto(ox + x0, oy + y1)}
    End Function

    ''' <summary>Centri dei pali del punto maglia, nella sua posizione.</summary>
    Public Function CentriPali(ByVal ipm As Integer) As G2dPunto()
        Dim s As Integer = PL1_puntat_plinto(ipm)
        Dim xcen, ycen As Double
        Dim c As New List(Of G2dPunto)
        TraslaCentro(ipm, xcen, ycen)
        Select Case PL1_tipo_plinto(ipm)
            Case tipo_plinto.quadrato
                For k As Integer = 0 To PL10_quad_num_paliplinto(s) - 1
                    c.Add(New G2dPunto(PL1_x_plinto(ipm) + xcen + PL10_quad_x_palo(s, k), PL1_y_plinto(ipm) + ycen + PL10_quad_y_palo(s, k)))
                Next
            Case tipo_plinto.rettangolare
                For k As Integer = 0 To PL10_rett_num_paliplinto(s) - 1
                    c.Add(New G2dPunto(PL1_x_plinto(ipm) + xcen + PL10_rett_x_palo(s, k), PL1_y_plinto(ipm) + ycen + PL10_rett_y_palo(s, k)))
                Next
        End Select
        Return c.ToArray()
    End Function

    ''' <summary>Vero per il punto maglia con un plinto su pali.</summary>
    Public Function PuntoMagliaSuPali(ByVal ipm As Integer) As Boolean
        Select Case PL1_tipo_plinto(ipm)
            Case tipo_plinto.quadrato
                Return PL10_quad_num_paliplinto(PL1_puntat_plinto(ipm)) > 0
            Case tipo_plinto.rettangolare
                Return PL10_rett_num_paliplinto(PL1_puntat_plinto(ipm)) > 0
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Dimensioni per le verifiche del plinto: sul punto maglia ipm o, con ipm = -1, sul tipo di
    ''' plinto. Gli argomenti che seguono ipm danno la quota delle sollecitazioni (per l'altezza da
    ''' lì alla base del plinto). Restituisce la posizione del centro del plinto rispetto al
    ''' pilastro (px, py), i lati (bx, by), lo spessore e la sporgenza del magrone e l'altezza.
    ''' </summary>
    Public Sub InfoGeomPlinto(ByVal ipm As Integer, ByRef px As Double, ByRef py As Double, ByRef bx As Double, ByRef by As Double, _
                              ByRef spmagr As Double, ByRef sporgmagr As Double, ByRef h As Double, _
                              ByVal qts As QuotaTipoSoll, ByVal quota As Double)
        Dim a, b, hp, c, d, e, f As Double
        px = 0 : py = 0 : bx = 0 : by = 0 : spmagr = 0 : sporgmagr = 0 : h = 0
        If Not DimensioniPlinto(ipm, a, b, hp, c, d, e, f) Then Return
        TraslaCentro(ipm, px, py)
        bx = b
        by = a
        DimensioniMagrone(ipm, True, sporgmagr, spmagr)
        Select Case qts
            Case QuotaTipoSoll.b_centro
                h = 0.5 * hp
            Case QuotaTipoSoll.c_sotto
                h = 0
            Case QuotaTipoSoll.d_quota
                h = Math.Max(hp - quota, 0)
            Case Else
                h = hp
        End Select
    End Sub
#End Region

#Region "Pesi"
    ' Peso di volume del calcestruzzo del plinto (0), del magrone (1) e del bicchiere (2)
    ' secondo la norma scelta [daN/cm³].
    Private Function PesoVolumeCls(ByVal k As Integer) As Double
        Dim g As Double
        If PL5_DM_ok Then
            g = PL4_DM_cls_gamma(k)
        ElseIf PL5_EC_ok Then
            g = PL4_EC_cls_gamma(k)
        Else
            g = PL4_NTC_cls_gamma(k)
        End If
        If g <= 0 Then g = 0.0025
        Return g
    End Function

    ''' <summary>
    ''' Peso del plinto del punto maglia ipm o, con ipm = -1, del tipo di plinto itipo; nullo se
    ''' non va considerato.
    ''' </summary>
    Public Function PesoPlinto(ByVal ipm As Integer, ByVal considera As Boolean, Optional ByVal itipo As Integer = -1, _
                               Optional ByVal tipo As tipo_plinto = tipo_plinto.nessuno, Optional ByVal quota As Double = 0) As Double
        If Not considera Then Return 0
        If ipm >= 0 Then
            tipo = PL1_tipo_plinto(ipm)
            itipo = PL1_puntat_plinto(ipm)
        End If
        If itipo < 0 Then Return 0
        Dim v, la, lb, lh As Double
        VerificheStrGeo.CalcoloVolumeQuadRett(itipo, tipo, v, la, lb, lh)
        Return Math.Round(v * PesoVolumeCls(0), 2)
    End Function

    ''' <summary>Peso del magrone del punto maglia; nullo se non va considerato.</summary>
    Public Function PesoMagrone(ByVal ipm As Integer, ByVal considera As Boolean, Optional ByVal quota As Double = 0) As Double
        If Not considera Then Return 0
        Dim a, b, h, c, d, e, f, sp, ss As Double
        If Not DimensioniPlinto(ipm, a, b, h, c, d, e, f) Then Return 0
        DimensioniMagrone(ipm, True, sp, ss)
        Return Math.Round((a + 2 * sp) * (b + 2 * sp) * ss * PesoVolumeCls(1), 2)
    End Function

    ''' <summary>
    ''' Peso del terreno di rinterro sopra il plinto del punto maglia, dalla sua sommità al piano
    ''' campagna, tolto il pilastro; nullo se non va considerato.
    ''' </summary>
    Public Function PesoReinterro(ByVal ipm As Integer, ByVal considera As Boolean) As Double
        If Not considera Then Return 0
        Dim a, b, h, c, d, e, f As Double
        If Not DimensioniPlinto(ipm, a, b, h, c, d, e, f) Then Return 0
        Dim pc As Double = PL3_str_quota(0, PL1_puntat_stra(ipm))
        Dim hr As Double = pc - (PL1_z_plinto(ipm) + h)
        If hr <= 0 Then Return 0
        Dim ap As Double = Math.Min(AreaPilastro(PL1_tipo_bicch(ipm), PL1_puntat_bicch(ipm)), a * b)
        Return Math.Round((a * b - ap) * hr * PL11_ConsideraPPreinterro_gd, 2)
    End Function

    ''' <summary>
    ''' Peso del bicchiere rastremato del punto maglia ipm o, con ipm = -1, del tipo itipo: il
    ''' pozzetto è vuoto, o pieno con PL11_ConsideraPPbicchierePieno; nullo se non va considerato.
    ''' </summary>
    Public Function PesoBicchiere(ByVal ipm As Integer, ByVal considera As Boolean, Optional ByVal itipo As Integer = -1) As Double
        If Not considera Then Return 0
        If ipm >= 0 Then
            If PL1_tipo_bicch(ipm) <> tipo_bicch.rastremato Then Return 0
            itipo = PL1_puntat_bicch(ipm)
        End If
        If itipo < 0 Then Return 0
        Dim e As Double = PL1_bc_rastr_e(itipo), f As Double = PL1_bc_rastr_f(itipo)
        Dim o As Double = PL1_bc_rastr_o(itipo), s As Double = PL1_bc_rastr_s(itipo)
        Dim v As Double = e * f * o
        If Not PL11_ConsideraPPbicchierePieno Then
            v -= Math.Max(e - 2 * s, 0) * Math.Max(f - 2 * s, 0) * Math.Min(PL1_bc_rastr_d(itipo), o)
        End If
        Return Math.Round(v * PesoVolumeCls(2), 2)
    End Function

    ''' <summary>Area dell'impronta del pilastro o del bicchiere di tipo tb e indice ib.</summary>
    Public Function AreaPilastro(ByVal tb As tipo_bicch, ByVal ib As Integer) As Double
        If ib < 0 Then Return 0
        Select Case tb
            Case tipo_bicch.pil_quadrato
                Return PL1_pil_quad_A(ib) ^ 2
            Case tipo_bicch.pil_rettangolare
                Return PL1_pil_rett_A(ib) * PL1_pil_rett_B(ib)
            Case tipo_bicch.pil_circolare
                Return 0.25 * Math.PI * PL1_pil_circ_A(ib) ^ 2
            Case tipo_bicch.pil_formaLibera
                Return PL1_pil_flib_bas(ib) * PL1_pil_flib_alt(ib)
            Case tipo_bicch.rastremato
                Return PL1_bc_rastr_e(ib) * PL1_bc_rastr_f(ib)
        End Select
        Return 0
    End Function
#End Region

#Region "Sollecitazioni"
    ''' <summary>
    ''' Sollecitazioni del caso icas, sestetto ises, sul punto maglia ipm, con i carichi verticali
    ''' sommati fino alla quota data: 1 la base del pilastro (sestetto e tamponature), 2 la base
    ''' del plinto (con i pesi di plinto, bicchiere e rinterro), 3 la base del magrone (con il suo
    ''' peso). I pesi contano secondo le opzioni PL11_ConsideraPP* e per il coefficiente del caso.
    ''' </summary>
    Public Sub SollTotali(ByVal icas As Integer, ByVal ises As Integer, ByVal ipm As Integer, ByVal quota As Integer, _
                          ByRef Nor As Double, ByRef Momx As Double, ByRef Momy As Double, ByRef Tagx As Double, ByRef Tagy As Double)
        Dim cm As Double = PL2_coeffMolt(icas)
        Nor = PL2_cascar_N(icas, ises, ipm)
        Momx = PL2_cascar_Mx(icas, ises, ipm)
        Momy = PL2_cascar_My(icas, ises, ipm)
        Tagx = PL2_cascar_Tx(icas, ises, ipm)
        Tagy = PL2_cascar_Ty(icas, ises, ipm)
        If PL2_cascar_tamp_usa Then
            Nor += PL2_cascar_tamp_N(ipm) * cm
            Momx += PL2_cascar_tamp_Mx(ipm) * cm
            Momy += PL2_cascar_tamp_My(ipm) * cm
            Tagx += PL2_cascar_tamp_Tx(ipm) * cm
            Tagy += PL2_cascar_tamp_Ty(ipm) * cm
        End If
        If quota >= 2 Then
            Nor += (PesoPlinto(ipm, PL11_ConsideraPPcls) + PesoBicchiere(ipm, PL11_ConsideraPPbicchiere) + _
                    PesoReinterro(ipm, PL11_ConsideraPPreinterro)) * cm
        End If
        If quota >= 3 Then
            Nor += PesoMagrone(ipm, PL11_ConsideraPPmagr) * cm
        End If
    End Sub

    ''' <summary>Numero dei sestetti di tutti i casi di carico.</summary>
    Public Function NumeroQuintettiTotale() As Integer
        Dim n As Integer = 0
        For i As Integer = 0 To PL2_cascar_num - 1
            n += PL2_cascar_numQuint(i)
        Next
        Return n
    End Function

    ''' <summary>
    ''' Vero per i casi del tipo scelto per la relazione delle tensioni sul terreno (OpzRelSigma).
    ''' </summary>
    Public Function CaricoOk(ByVal tc As tipo_cas) As Boolean
        Select Case tc
            Case tipo_cas.Tens_Amm : Return rel_sig_cb_1
            Case tipo_cas.SLU : Return rel_sig_cb_2
            Case tipo_cas.Rara : Return rel_sig_cb_3
            Case tipo_cas.Frequente : Return rel_sig_cb_4
            Case tipo_cas.Quasi_Perm : Return rel_sig_cb_5
            Case tipo_cas.SLD : Return rel_sig_cb_6
            Case tipo_cas.Non_Utiliz : Return rel_sig_cb_7
            Case tipo_cas.Spo_Sis : Return rel_sig_cb_8
            Case tipo_cas.SLU_TU_GeoA1 : Return rel_sig_cb_9
            Case tipo_cas.SLU_TU_GeoA2 : Return rel_sig_cb_10
            Case tipo_cas.SLU_GEO : Return rel_sig_cb_11
            Case tipo_cas.SLU_EQU : Return rel_sig_cb_12
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Assegna (assegna vero) o somma a tutti i sestetti di tutti i punti maglia del caso icas le
    ''' sollecitazioni date, moltiplicate per coeff; solo quelle abilitate.
    ''' </summary>
    Public Sub AssegnaValoriCaso(ByVal icas As Integer, ByVal coeff As Double, ByVal assegna As Boolean, _
                                 ByVal N As Double, ByVal usaN As Boolean, ByVal Mx As Double, ByVal usaMx As Boolean, _
                                 ByVal My As Double, ByVal usaMy As Boolean, ByVal Tx As Double, ByVal usaTx As Boolean, _
                                 ByVal Ty As Double, ByVal usaTy As Boolean)
        Dim i, j As Integer
        For i = 0 To PL1_n_plinti - 1
            For j = 0 To PL2_cascar_numQuint(icas) - 1
                If usaN Then PL2_cascar_N(icas, j, i) = If(assegna, 0, PL2_cascar_N(icas, j, i)) + N * coeff
                If usaMx Then PL2_cascar_Mx(icas, j, i) = If(assegna, 0, PL2_cascar_Mx(icas, j, i)) + Mx * coeff
                If usaMy Then PL2_cascar_My(icas, j, i) = If(assegna, 0, PL2_cascar_My(icas, j, i)) + My * coeff
                If usaTx Then PL2_cascar_Tx(icas, j, i) = If(assegna, 0, PL2_cascar_Tx(icas, j, i)) + Tx * coeff
                If usaTy Then PL2_cascar_Ty(icas, j, i) = If(assegna, 0, PL2_cascar_Ty(icas, j, i)) + Ty * coeff
            Next
        Next
    End Sub

    ''' <summary>Elimina il caso di carico icas; i successivi scalano di una posizione.</summary>
    Public Sub EliminaCasoCarico(ByVal icas As Integer)
        Dim i, j, k As Integer
        If icas < 0 OrElse icas >= PL2_cascar_num Then Return
        For i = icas To PL2_cascar_num - 2
            PL2_cascar_nome(i) = PL2_cascar_nome(i + 1)
            PL2_cascar_desc(i) = PL2_cascar_desc(i + 1)
            PL2_cascar_tipo(i) = PL2_cascar_tipo(i + 1)
            PL2_coeffMolt(i) = PL2_coeffMolt(i + 1)
            PL2_sism(i) = PL2_sism(i + 1)
            PL2_cascar_numQuint(i) = PL2_cascar_numQuint(i + 1)
            For j = 0 To PL2_cascar_numQuint(i) - 1
                PL2_cascar_descQuint(i, j) = PL2_cascar_descQuint(i + 1, j)
                For k = 0 To PL1_n_plinti - 1
                    PL2_cascar_N(i, j, k) = PL2_cascar_N(i + 1, j, k)
                    PL2_cascar_Mx(i, j, k) = PL2_cascar_Mx(i + 1, j, k)
                    PL2_cascar_My(i, j, k) = PL2_cascar_My(i + 1, j, k)
                    PL2_cascar_Tx(i, j, k) = PL2_cascar_Tx(i + 1, j, k)
                    PL2_cascar_Ty(i, j, k) = PL2_cascar_Ty(i + 1, j, k)
                Next
            Next
        Next
        PL2_cascar_num -= 1
        RelazioneOk = False
    End Sub

    ''' <summary>Elimina tutti i casi di carico.</summary>
    Public Sub EliminaTuttiCasiCarico()
        PL2_cascar_num = 0
        RelazioneOk = False
    End Sub
#End Region

#Region "Tipi utilizzati ed etichette"
    ''' <summary>
    ''' Nome del punto maglia, con il tipo di plinto, il pilastro e la posizione se richiesti.
    ''' </summary>
    Public Function NomePuntoMaglia(ByVal ipm As Integer, Optional ByVal plinto As Boolean = False, _
                                    Optional ByVal pilastro As Boolean = False, Optional ByVal posizione As Boolean = False) As String
        Dim s As String = "Punto " & (ipm + 1).ToString
        If plinto Then s &= " " & EtichettaPlinto(ipm)
        If pilastro Then s &= " " & EtichettaBicchiere(ipm)
        If posizione Then s &= String.Format(" ({0:0.##}; {1:0.##})", PL1_x_plinto(ipm), PL1_y_plinto(ipm))
        Return s
    End Function

    ''' <summary>Etichetta del tipo di plinto del punto maglia.</summary>
    Public Function EtichettaPlinto(ByVal ipm As Integer) As String
        Return EtichettaPlinto(PL1_tipo_plinto(ipm), PL1_puntat_plinto(ipm))
    End Function

    ''' <summary>Etichetta del tipo di plinto: forma e numero del tipo.</summary>
    Public Function EtichettaPlinto(ByVal tp As tipo_plinto, ByVal itipo As Integer) As String
        Select Case tp
            Case tipo_plinto.quadrato : Return "Quad." & (itipo + 1).ToString
            Case tipo_plinto.rettangolare : Return "Rett." & (itipo + 1).ToString
            Case tipo_plinto.nessuno : Return "nessuno"
        End Select
        Return tp.ToString & " " & (itipo + 1).ToString
    End Function

    ''' <summary>Etichetta del pilastro o del bicchiere del punto maglia.</summary>
    Public Function EtichettaBicchiere(ByVal ipm As Integer) As String
        Return EtichettaBicchiere(PL1_tipo_bicch(ipm), PL1_puntat_bicch(ipm))
    End Function

    ''' <summary>Etichetta del tipo di pilastro o di bicchiere: forma e numero del tipo.</summary>
    Public Function EtichettaBicchiere(ByVal tb As tipo_bicch, ByVal itipo As Integer) As String
        Select Case tb
            Case tipo_bicch.pil_quadrato : Return "Pil.Quad." & (itipo + 1).ToString
            Case tipo_bicch.pil_rettangolare : Return "Pil.Rett." & (itipo + 1).ToString
            Case tipo_bicch.pil_circolare : Return "Pil.Circ." & (itipo + 1).ToString
            Case tipo_bicch.pil_formaLibera : Return "Pil.F.Lib." & (itipo + 1).ToString
            Case tipo_bicch.rastremato : Return "Bicch.Rastr." & (itipo + 1).ToString
        End Select
        Return "nessuno"
    End Function

    ''' <summary>Etichetta del tipo di trave: sezione e numero del tipo.</summary>
    Public Function EtichettaTrave(ByVal tt As tipo_trave, ByVal itipo As Integer) As String
        Select Case tt
            Case tipo_trave.rettangolare : Return "Trave Rett." & (itipo + 1).ToString
            Case tipo_trave.aT : Return "Trave a T " & (itipo + 1).ToString
        End Select
        Return "nessuna"
    End Function

    ''' <summary>Etichetta della trave con i punti maglia che collega, per esempio "1(2-3)".</summary>
    Public Function EtichettaTraveIndici(ByVal it As Integer) As String
        Return String.Format("{0}({1}-{2})", it + 1, PL1_p0_trave(it) + 1, PL1_p1_trave(it) + 1)
    End Function

    ''' <summary>Vero se il tipo di plinto è usato da un punto maglia, a partire da dapm.</summary>
    Public Function TipoPlintoUtilizzato(ByVal tp As tipo_plinto, ByVal itipo As Integer, Optional ByVal dapm As Integer = 0) As Boolean
        For i As Integer = Math.Max(dapm, 0) To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) = tp AndAlso PL1_puntat_plinto(i) = itipo Then Return True
        Next
        Return False
    End Function

    ''' <summary>Vero se il tipo di pilastro o di bicchiere è usato da un punto maglia con plinto.</summary>
    Public Function TipoPilastroUtilizzato(ByVal tb As tipo_bicch, ByVal itipo As Integer) As Boolean
        For i As Integer = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) <> tipo_plinto.nessuno AndAlso PL1_tipo_bicch(i) = tb AndAlso PL1_puntat_bicch(i) = itipo Then Return True
        Next
        Return False
    End Function

    ''' <summary>Vero se il tipo di trave è usato da una trave.</summary>
    Public Function TipoTraviUtilizzato(ByVal tt As tipo_trave, ByVal itipo As Integer) As Boolean
        For i As Integer = 0 To PL1_n_travi - 1
            If PL1_tipo_trave(i) = tt AndAlso PL1_puntat_trave(i) = itipo Then Return True
        Next
        Return False
    End Function

    ''' <summary>Numero delle travi di collegamento presenti.</summary>
    Public Function TraviUtilizzate() As Integer
        Dim n As Integer = 0
        For i As Integer = 0 To PL1_n_travi - 1
            If PL1_tipo_trave(i) <> tipo_trave.nessuno Then n += 1
        Next
        Return n
    End Function

    ''' <summary>Vero se il tipo di palo ipal è usato dal tipo di plinto.</summary>
    Public Function TipoPaloUtilizzatoSuTipoPlinto(ByVal tp As tipo_plinto, ByVal itipo As Integer, ByVal tpal As tipo_pali, ByVal ipal As Integer) As Boolean
        Select Case tp
            Case tipo_plinto.quadrato
                For k As Integer = 0 To PL10_quad_num_paliplinto(itipo) - 1
                    If PL10_quad_puntat_palo(itipo, k) = ipal Then Return True
                Next
            Case tipo_plinto.rettangolare
                For k As Integer = 0 To PL10_rett_num_paliplinto(itipo) - 1
                    If PL10_rett_puntat_palo(itipo, k) = ipal Then Return True
                Next
        End Select
        Return False
    End Function

    ''' <summary>Vero se il tipo di palo è usato da un punto maglia su pali.</summary>
    Public Function PaloUtilizzato(ByVal ipal As Integer) As Boolean
        For i As Integer = 0 To PL1_n_plinti - 1
            If PuntoMagliaSuPali(i) AndAlso TipoPaloUtilizzatoSuTipoPlinto(PL1_tipo_plinto(i), PL1_puntat_plinto(i), tipo_pali.circolare, ipal) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Pilastro o bicchiere di massimo ingombro tra quelli dei punti maglia con il tipo di plinto
    ''' dato (nessuno se il tipo non è usato).
    ''' </summary>
    Public Sub TipoPilastroSuTipoPlinto(ByVal tp As tipo_plinto, ByVal itipo As Integer, ByRef tb As tipo_bicch, ByRef ib As Integer)
        Dim amax As Double = -1
        tb = tipo_bicch.nessuno
        ib = -1
        For i As Integer = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) = tp AndAlso PL1_puntat_plinto(i) = itipo AndAlso PL1_tipo_bicch(i) <> tipo_bicch.nessuno Then
                Dim a As Double = AreaPilastro(PL1_tipo_bicch(i), PL1_puntat_bicch(i))
                If a > amax Then
                    amax = a
                    tb = PL1_tipo_bicch(i)
                    ib = PL1_puntat_bicch(i)
                End If
            End If
        Next
    End Sub

    ''' <summary>Punti maglia con il tipo di plinto dato, per la relazione.</summary>
    Public Function TipoPlintoStringaPlinti(ByVal tp As tipo_plinto, ByVal itipo As Integer) As String
        Dim l As New List(Of Integer)
        For i As Integer = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) = tp AndAlso PL1_puntat_plinto(i) = itipo Then l.Add(i + 1)
        Next
        Return "Punti maglia: " & Util.StringaDaElencoInteriOrdinato(l.ToArray(), ",", "-", True)
    End Function

    ''' <summary>Punti maglia con il tipo di pilastro o di bicchiere dato, per la relazione.</summary>
    Public Function TipoPilastroStringaPilastro(ByVal tb As tipo_bicch, ByVal itipo As Integer) As String
        Dim l As New List(Of Integer)
        For i As Integer = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) <> tipo_plinto.nessuno AndAlso PL1_tipo_bicch(i) = tb AndAlso PL1_puntat_bicch(i) = itipo Then l.Add(i + 1)
        Next
        Return "Punti maglia: " & Util.StringaDaElencoInteriOrdinato(l.ToArray(), ",", "-", True)
    End Function

    ''' <summary>Travi con il tipo dato, per la relazione.</summary>
    Public Function TipoTraveStringaTrave(ByVal tt As tipo_trave, ByVal itipo As Integer) As String
        Dim l As New List(Of Integer)
        For i As Integer = 0 To PL1_n_travi - 1
            If PL1_tipo_trave(i) = tt AndAlso PL1_puntat_trave(i) = itipo Then l.Add(i + 1)
        Next
        Return "Travi: " & Util.StringaDaElencoInteriOrdinato(l.ToArray(), ",", "-", True)
    End Function
#End Region

#Region "Prove penetrometriche"
    ''' <summary>Indice nella sua tabella della prova associata a una stratigrafia.</summary>
    Public Function IndiceProvaDaInd(ByVal ind As Integer) As Integer
        Return ind
    End Function

    ''' <summary>Copia la prova SPT ip nel modello dei cedimenti.</summary>
    Public Sub CopiaProvaSPT(ByVal cg As MideVan.ProGeo.ModCedoGran, ByVal ip As Integer)
        cg.Dati.SptNum = PL3_spt_numSpt(ip)
        For i As Integer = 0 To PL3_spt_numSpt(ip) - 1
            cg.Dati.SptZ(i) = PL3_spt_quota(ip, i)
            cg.Dati.SptN(i) = PL3_spt_Nspt(ip, i)
        Next
    End Sub

    ''' <summary>Copia la prova CPT ip nel modello dei cedimenti.</summary>
    Public Sub CopiaProvaCPT(ByVal cg As MideVan.ProGeo.ModCedoGran, ByVal ip As Integer)
        cg.Dati.CptNum = PL3_cpt_numCpt(ip)
        For i As Integer = 0 To PL3_cpt_numCpt(ip) - 1
            cg.Dati.CptZ(i) = PL3_cpt_quota(ip, i)
            cg.Dati.CptQc(i) = PL3_cpt_qc(ip, i)
        Next
    End Sub
#End Region

#Region "Unità di misura della relazione"
    ''' <summary>Unità di misura di una grandezza: la grandezza e l'indice della sua unità (UMis).</summary>
    Public Structure UnitaMisura
        Public Grandezza As UMisGrandezza
        Public Indice As Integer

        Public Sub New(ByVal g As UMisGrandezza, ByVal i As Integer)
            Grandezza = g
            Indice = i
        End Sub
    End Structure

    ''' <summary>Unità delle dimensioni di barre, pali e copriferri (cm).</summary>
    Public Function UM_barre_section() As UnitaMisura
        Return New UnitaMisura(UMisGrandezza.Lunghezza, UMis.UnitaLunghezza.cm)
    End Function

    ''' <summary>Unità degli angoli (gradi).</summary>
    Public Function UM_angle() As UnitaMisura
        Return New UnitaMisura(UMisGrandezza.AngoloPiano, 1)
    End Function

    ''' <summary>Unità delle forze dei carichi (daN).</summary>
    Public Function UM_CDC_load_force() As UnitaMisura
        Return New UnitaMisura(UMisGrandezza.Forza, 2)
    End Function

    ''' <summary>Simbolo dell'unità di misura.</summary>
    Public Function UnToStr(ByVal u As UnitaMisura) As String
        Return UMis.SimboloUnita(u.Grandezza, u.Indice)
    End Function

    ''' <summary>Unità e opzioni dei testi numerici con cui la relazione scrive i valori.</summary>
    Public UMisRelazione As UMisConvenzioni = UMisConvenzioni.Predefinito
    Public OpzTestoRelazione As UMis.OpzTesto = UMis.OpzTesto.Predefinito

    ''' <summary>Imposta le unità e le opzioni dei testi numerici della relazione.</summary>
    Public Sub UnVisRelSalva(ByVal um As UMisConvenzioni, ByVal opz As UMis.OpzTesto)
        UMisRelazione = um
        OpzTestoRelazione = opz
    End Sub
#End Region

#Region "Tabella dei pali della relazione"
    ''' <summary>
    ''' Voce della tabella delle sollecitazioni estreme di un tipo di palo: punto maglia, caso,
    ''' sestetto e palo, con le etichette delle sollecitazioni estreme che vi si trovano.
    ''' </summary>
    Public Class OrdineTabellaPali
        Public IndicePuntoMaglia As Integer
        Public IndiceCaso As Integer
        Public IndiceSestetto As Integer
        Public IndicePalo As Integer
        Public Testo As String

        Public Sub New(ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, ByVal ipal As Integer, ByVal testo As String)
            IndicePuntoMaglia = ipm
            IndiceCaso = icas
            IndiceSestetto = ises
            IndicePalo = ipal
            Me.Testo = testo
        End Sub

        ''' <summary>Stesso punto maglia, caso, sestetto e palo.</summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim o As OrdineTabellaPali = TryCast(obj, OrdineTabellaPali)
            If o Is Nothing Then Return False
            Return o.IndicePuntoMaglia = IndicePuntoMaglia AndAlso o.IndiceCaso = IndiceCaso AndAlso _
                   o.IndiceSestetto = IndiceSestetto AndAlso o.IndicePalo = IndicePalo
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return ((IndicePuntoMaglia * 397 Xor IndiceCaso) * 397 Xor IndiceSestetto) * 397 Xor IndicePalo
        End Function

        ''' <summary>Aggiunge le etichette della voce uguale o.</summary>
        Public Sub Fondi(ByVal o As OrdineTabellaPali)
            Testo &= ", " & o.Testo
        End Sub

        ''' <summary>Ordine per punto maglia, caso, sestetto e palo.</summary>
        Public Class Ordina
            Implements IComparer(Of OrdineTabellaPali)

            Public Function Compare(ByVal x As OrdineTabellaPali, ByVal y As OrdineTabellaPali) As Integer Implements IComparer(Of OrdineTabellaPali).Compare
                If x.IndicePuntoMaglia <> y.IndicePuntoMaglia Then Return x.IndicePuntoMaglia.CompareTo(y.IndicePuntoMaglia)
                If x.IndiceCaso <> y.IndiceCaso Then Return x.IndiceCaso.CompareTo(y.IndiceCaso)
                If x.IndiceSestetto <> y.IndiceSestetto Then Return x.IndiceSestetto.CompareTo(y.IndiceSestetto)
                Return x.IndicePalo.CompareTo(y.IndicePalo)
            End Function
        End Class
    End Class
#End Region

End Module

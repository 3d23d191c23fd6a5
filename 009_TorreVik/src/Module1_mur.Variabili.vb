Imports MideVan.Math
Imports MideVan.Geo
Imports MideVan
Namespace TorreVik
''' <summary>
''' Codice
''' </summary>
Partial Module Module1_mur

#Region "elevazione"

    ''' <summary>
    ''' A bound of 15 gives 16 slots, 0..15. Every array in this module has one more slot per
    ''' dimension than its declared bound.
    ''' </summary>
    Public ESG1_elev_conc_h(15) As Double ' altezza muri
    Public ESG1_elev_conc_y1(15) As Double ' sezione inferiore muro
    Public ESG1_elev_conc_y2(15) As Double ' sezione superiore muro
    Public ESG1_elev_punSez_inf(15) As Integer 'indica il punto della sezione inferiore che si lega con la superiore
    Public ESG1_elev_punSez_sup(15) As Integer 'indica il punto della sezione superiore per le verifiche
    Public ESG1_elev_verMonte(15) As Integer 'indica il punto della sezione superiore per le verifiche a monte
    Public ESG1_elev_verValle(15) As Integer 'indica il punto della sezione superiore per le verifiche a Valle


#End Region
#Region "sezione"

    '==============================================
    '         SEZIONI MURO    2
    '=============================================
    Public se2_tipo(21) As FormaSezione 'forma della sezione
    Public se2_descr(21) As String 'discrizione
    Public se2_ncon(21) As Integer 'numero di contorni
    ''' <summary>
    ''' Indexed by section (0..21), then contour (0..20). The vertex arrays below add a third index,
    ''' 0..50.
    ''' </summary>
    Public se2_tcon(21, 20) As FormaContorno 'Descrizione formale
    Public se2_pmat(21, 20) As TipoMaterialeContorno 'mas o fori
    ''' <summary>
    ''' Vertex slots run 0..50, so a contour can hold at most 51 vertices.
    ''' </summary>
    Public se2_nver(21, 20) As Integer 'numero di vertici
    Public se2_zver(21, 20, 50) As Double 'derinizione dei vertici
    Public se2_yver(21, 20, 50) As Double
    Public se2_rver(21, 20, 50) As Double 'raggio per gli archi dei vertici 
    ''' <summary>
    ''' larghezza media della sezione
    ''' </summary>
    Public se2_bw(21) As Double
    'Proprieta geometriche
    Public se2_zmin(21, 20) As Double 'minimo Z 
    Public se2_ymin(21, 20) As Double ' minimo Y sezione
    Public se2_zmax(21, 20) As Double 'massimo Z
    Public se2_ymax(21, 20) As Double 'massimo Y
    Public se2_Acls(21, 20) As Double 'Area 
    Public se2_pcls(21, 20) As Double 'perimetro
    Public se2_jzgcls(21, 20) As Double 'momento di inerzia Z
    Public se2_jygcls(21, 20) As Double 'momento di inerzia Y
    Public se2_zbar(21, 20) As Double 'baricentro Z
    Public se2_ybar(21, 20) As Double 'baricentro Y
    ''' <summary>
    ''' Read by se3_contornoerede_, where -1 means no parent.
    ''' </summary>
    Public se2_padre(21, 20) As Integer ' padre della sezione
    'Proprietà dell'intera sezione
    Public se2_zmiG(21) As Double 'minimo Z 
    Public se2_ymiG(21) As Double ' minimo Y sezione
    Public se2_zmaG(21) As Double 'massimo Z
    Public se2_ymaG(21) As Double 'massimo Y
    Public se2_AclG(21) As Double 'Area 
    Public se2_pclG(21) As Double 'perimetro
    Public se2_jzgclG(21) As Double 'momento di inerzia Z
    Public se2_jygclG(21) As Double 'momento di inerzia Y
    Public se2_zbaG(21) As Double 'baricentro Z
    Public se2_ybaG(21) As Double 'baricentro Y
    ''' <summary>
    ''' indica il grado di parentela tra due contorni:
    ''' positivo se oggetto è antenato di erede,
    ''' negativo se erede è antenato di oggetto,
    ''' 0 altro
    ''' </summary>
    Public Function se3_contornoerede_(ByVal punsez As Integer, ByVal erede As Integer, ByVal oggetto As Integer) As Integer
        'analizzo solo i contorni
        se3_contornoerede_ = 0
        ' Walks at most three parent links in each direction. It returns 1, 2 or 3 when oggetto is
        ' the parent, grandparent or great-grandparent of erede. It returns -1, -2 or -3 when
        ' erede is that ancestor of oggetto. Example: if padre(4)=2 and padre(2)=0, then erede=4
        ' with oggetto=0 returns 2, and erede=0 with oggetto=4 returns -2.
        If se2_padre(punsez, erede) = oggetto Then
            'è figlio
            se3_contornoerede_ = 1
            Return se3_contornoerede_
        End If
        ' A parent of -1 marks a contour with no parent. This check stops the walk before -1 is
        ' used as an index, which would throw. se2_padre slots start at 0, so a contour whose
        ' parent was never set reads as a child of contour 0, not as a top-level one.
        If se2_padre(punsez, erede) <> -1 Then
            'analizzo la eredità superiore
            If se2_padre(punsez, se2_padre(punsez, erede)) = oggetto Then
                'è figlio
                se3_contornoerede_ = 2
                Return se3_contornoerede_
            End If
            If se2_padre(punsez, se2_padre(punsez, erede)) <> -1 Then
                'analizzo la eredità superiore
                If se2_padre(punsez, se2_padre(punsez, se2_padre(punsez, erede))) = oggetto Then
                    'è figlio
                    se3_contornoerede_ = 3
                    Return se3_contornoerede_
                End If
            End If
        End If
        ' Reached only when oggetto is not within three levels above erede, so a positive result
        ' always wins over the reverse search.
        If se2_padre(punsez, oggetto) = erede Then
            'è figlio
            se3_contornoerede_ = -1
            ' Exit Function returns the value already held in se3_contornoerede_, the same as the
            ' Return statements above.
            Exit Function
        End If
        If se2_padre(punsez, oggetto) <> -1 Then
            'analizzo la eredità superiore
            If se2_padre(punsez, se2_padre(punsez, oggetto)) = erede Then
                'è figlio
                se3_contornoerede_ = -2
                Exit Function
            End If
            If se2_padre(punsez, se2_padre(punsez, oggetto)) <> -1 Then
                'analizzo la eredità superiore
                If se2_padre(punsez, se2_padre(punsez, se2_padre(punsez, oggetto))) = erede Then
                    'è figlio
                    se3_contornoerede_ = -3
                    Exit Function
                End If
            End If
        End If
        ' A result of 0 covers unrelated contours and also ancestry deeper than three levels,
        ' which is never detected.
        Return se3_contornoerede_
    End Function

#End Region

#Region "FEM 1D > elevazione"

    Public fe1_nrofor As Integer = 0 ' numero di fori sulla elevazione
    Public fe1_nrover(20) As Integer ' numero di vertici per foro
    Public fe1_Xfor(20, 20) As Double ' Coordinata X
    Public fe1_Yfor(20, 20) As Double ' coordinata Y
    Public fe1_Zfor(20, 20) As Double ' Coordinata Z
    Public fe1_diamet(20) As Double ' diamentro del filo
    Public fe1_nrofer(20) As Integer ' numero di fili per foro
    Public fe1_Xfin(20) As Double ' Coordinata X fine elemento
    Public fe1_Yfin(20) As Double ' coordinata Y fine elemento
    Public fe1_Zfin(20) As Double ' Coordinata Z fine elemento
    Public fe1_regcaI(20) As Integer ' regola caricamento inizio
    Public fe1_regcaF(20) As Integer ' regola caricamento fine
    Public fe1_contin(20) As Integer ' contiene al foro
    Public fe1_gruppo(20) As Integer ' gruppo dell'elemento
    Public fe1_tipfer(20) As String ' tipologia del filo
    Public fe1_etiche(20) As String ' etichetta del filo
    Public fe1_Xesp(20) As Double ' coordinata X espansa solo per visualizzare
    Public fe1_Zesp(20) As Double ' coordinata Z espansa solo per visualizzare

    ''' <summary>
    ''' Six slots, 0..5.
    ''' </summary>
    Public fe_stf_altTratti(5) As Double ' altezza del tratto (3 valori)
    Public fe_stf_numB_T(5) As Double ' numero di barre in sezione trasversale tratto per ogni tratto
    Public fe_stf_pasS_T(5) As Double ' passo di barre in sezione trasversale tratto per ogni tratto
    Public fe_stf_diam_T(5) As Double ' diamentro barre

    'armature trasversali
    Public fe_armT_altTratti(5) As Double ' altezza del tratto (3 valori)
    Public fe_armT_V_passoT(5) As Double ' passo delle spine a taglio
    Public fe_armT_V_diamT(5) As Double ' diametro delle spine per il taglio
    Public fe_armT_M_passoT(5) As Double ' passo delle spine a momento
    Public fe_armT_M_diamT(5) As Double ' diametro delle spine per il momento

    ' verifiche automatiche in presenza di aperture
    Public fe_atf_numB(1) As Double ' numero di barre affiancate sopra e sotto a foro
    Public fe_atf_pasS(1) As Double ' passo delle barre affiancate
    Public fe_atf_diam(1) As Double ' diametro di barre affiancate
#End Region

#Region "Esploso Geometrico: altreopere()"

    'variabili archivio dati : tratto misure manuali 
    Public ESG1_mensM_NaM(20) As Integer ' archivio delle quantita
    Public ESG1_mensM_z_0(20) As Double ' archivio della quota in primo punto
    Public ESG1_mensM_h_0(20) As Double ' archivio dell'altezza in primo punto
    Public ESG1_mensM_z_1(20) As Double ' archivio della quota in primo punto
    Public ESG1_mensM_h_1(20) As Double ' archivio dell'altezza in primo punto
    Public ESG1_mensM_sps(20) As Double ' archivio dello spessore
    Public ESG1_mensM_lun(20) As Double ' archivio della lunghezza per unita

    'variabili archivio dati : tratto misure verticali
    Public ESG1_mensV_NaM(20) As Integer ' archivio delle quantita
    Public ESG1_mensV_z_0(20) As Double ' archivio della quota in primo punto
    Public ESG1_mensV_h_0(20) As Double ' archivio dell'altezza in primo punto
    Public ESG1_mensV_z_1(20) As Double ' archivio della quota in primo punto
    Public ESG1_mensV_h_1(20) As Double ' archivio dell'altezza in primo punto
    Public ESG1_mensV_sps(20) As Double ' archivio dello spessore
    Public ESG1_mensV_lun(20) As Double ' archivio della lunghezza per unita

    'variabili archivio dati : tratto dei Pali
    Public ESG1_pali_dst_P(20) As Double ' distanza dal punto sezione successiva 0
    Public ESG1_pali_lung(20) As Double ' lunghezza
    Public ESG1_pali_scos(20) As Double ' dist tra assi
    Public ESG1_pali_incl(20) As Double ' inclinazione
    Public ESG1_pali_dst_F(20) As Double ' distanza dal precedente 
    Public ESG1_pali_tipo(20) As Tipo_Palo
    Public ESG1_pali_cern(20) As Boolean
    Public ESG1_pali_cls_diam(20) As Double ' diametro
    Public ESG1_pali_micro_dI(20) As Double ' diametro interno
    Public ESG1_pali_micro_dE(20) As Double ' diametro esterno
    Public ESG1_pali_micro_dB(20) As Double ' diametro bulbo

    'variabili archivio dati : tratto di risposte discrete delle sottofondazioni
    Public ESG1_spt_quota(DIM023 - 1) As Double ' archivio della quantita
    Public ESG1_spt_val(DIM023 - 1) As Double ' archivio dell'altezza in primo punto

    'variabili archivio dati : tratto di tiranti
    Public ESG1_tirt_desc(20) As String ' con puntamento
    Public ESG1_tirt_dst_T(20) As Double ' distanza della testa dal mio punto
    Public ESG1_tirt_z(20) As Double ' quota del centro della piastra
    Public ESG1_tirt_incl(20) As Double
    Public ESG1_tirt_Llib(20) As Double
    Public ESG1_tirt_Lsig(20) As Double
    Public ESG1_tirt_scos(20) As Double
    Public ESG1_tirt_Area(20) As Double
    Public ESG1_tirt_PreT(20) As Double
    Public ESG1_tirt_diam_B_(20) As Double
    Public ESG1_tirt_indB(20) As Integer

    'variabili tratto dei bulbi
    Public ESG1_bulb_tsusva(20) As BustDoixTipoSuolo
    Public ESG1_bulb_tivsva(20) As BustDoixTipoIniezione
    Public ESG1_bulb_tstsva(20) As BustDoixTipoAncoraggio
    Public ESG1_bulb_dutsva(20) As BustDoixDurata
    Public ESG1_bulb_dpesva(20) As Double
    Public ESG1_bulb_alfsva(20) As Double
    Public ESG1_bulb_trmsva(20) As Integer
    Public ESG1_bulb_sptTipo(20) As Integer
    Public ESG1_bulb_sptsva(20) As Integer
    Public ESG1_bulb_sptMin(20) As Integer
    Public ESG1_bulb_sptMed(20) As Integer
    Public ESG1_bulb_sptNum(20) As Integer
    Public ESG1_bulb_plTipo(20) As Integer
    Public ESG1_bulb_plsva(20) As Integer
    Public ESG1_bulb_plMin(20) As Integer
    Public ESG1_bulb_plMed(20) As Integer
    Public ESG1_bulb_plNum(20) As Integer
    Public ESG1_bulb_lesva(20) As Integer
    Public ESG1_bulb_vssva(20) As Integer

#End Region

#Region "Carichi 1:  Carichi variazione quota(tNas), punti di applicazione (tPun), carichi su Muro (sMur), o su mensole (sMen)"

    ' archivio Tratti di Applicazione
    Public CAR1_Tnas_z_tipo(20) As Integer ' punto o sezione
    Public CAR1_Tnas_z(20) As Double ' quota di applicazione
    Public CAR1_Tnas_prz(20) As Integer ' progressivo quota
    Public CAR1_Tnas_xi(20) As Double ' coordinata Z iniziale
    Public CAR1_Tnas_xf(20) As Double ' coordinata Z Finale
    Public CAR1_Tnas_rett(20) As Boolean ' rettangolare
    Public CAR1_Tnas_int0(20) As Double ' intensita 0
    Public CAR1_Tnas_int1(20) As Double ' intensita 0
    Public CAR1_Tnas_desc(20) As String ' descrizione
    Public CAR1_Tnas_tipo(20) As Tipo_CarT ' tipologia
    Public CAR1_Tnas_modo(20) As Integer ' modello reologico del carico

    ' archivio Punti di Applicazione finale (non toccare proprieta)
    Public CAR1_Tpun_z_tipo(20) As Integer ' punto o sezione
    Public CAR1_Tpun_X(20) As Double ' Coordinata X
    Public CAR1_Tpun_Z(20) As Double ' coordinata Z
    Public CAR1_Tpun_N(20) As Double ' area di applicazione
    Public CAR1_Tpun_desc(20) As String ' descrizione
    Public CAR1_Tpun_tipo(20) As Tipo_CarT ' tipologia


    ' archivio Punti di Applicazione sul muro (gestione proprieta)
    Public CAR1_Spun_pos(40) As Integer ' punto o sezione
    Public CAR1_Spun_x_tipo(40) As Integer ' stessa tipologia
    Public CAR1_Spun_X(40) As Double ' Coordinata X
    Public CAR1_Spun_N(40) As Double ' area di applicazione
    Public CAR1_Spun_T(40) As Double ' spessore zona di applicazione 
    Public CAR1_Spun_M(40) As Double ' modulo Elastico 
    Public CAR1_Spun_desc(40) As String ' descrizione
    Public CAR1_Spun_tipo(40) As Tipo_CarT ' tipologia

#End Region
#Region "Carichi 2:  Casi di Carico"

    ' Archivio in archivio CASI di CARICHI
    Public CAS1_nome(50) As String 's=nome
    Public CAS1_desc(50) As String
    Public CAS1_tipo(50) As tipo_cas ' carichi di colore
    ' carichi propri
    Public CAS1_cM_pp(50) As Double ' peso proprio materiale
    Public CAS1_cM_terM(50) As Double ' carichi terreni materiale
    Public CAS1_cM_fldM(50) As Double ' carichi falda materiale
    Public CAS1_cM_terC(50) As Double ' carichi terreni calcestruzzo
    Public CAS1_cM_fldC(50) As Double ' carichi falda calcestruzzo
    Public CAS1_Ssm_SI(50) As Boolean ' sisma attivo
    Public CAS1_Ssm_SI_sg(50) As Integer ' sisma attivo
    Public CAS1_casVer(50) As Boolean ' in verifica
    ' Carichi terreni
    Public CAS1_C_ter_nas(50, 20) As Double
    Public CAS1_C_ter_pun(50, 20) As Double
    ' Carichi struttura
    Public CAS1_C_str_nas(50, 20) As Double
    ''' <summary>
    ''' The second bound of 40 matches the CAR1_Spun_* arrays.
    ''' </summary>
    Public CAS1_C_str_pun(50, 40) As Double
    Public CAS1_C_str_T(50) As Double ' carico di trazione
    Public CAS1_C_str_2_T(50) As Double ' carico trazzo
    Public CAS1_C_str_3_T(50) As Double ' carico trazzo

    ' sisma
    Public CAS1_C_ter_nas_sism(50, 20) As Double ' carichi terreni sotto sisma DA NON USARE
    Public CAS1_C_ter_pun_sism(50, 20) As Double ' carichi terreni sotto sisma DA NON USARE
    Public CAS1_C_str_nas_sism(50, 20) As Double ' carichi struttura sotto sisma
    Public CAS1_C_str_pun_sism(50, 40) As Double ' carichi struttura sotto sisma
    Public CAS1_C_str_T_sism(50) As Double ' carico di trazione
    Public CAS1_C_str_2_T_sism(50) As Double ' carico trazzo
    Public CAS1_C_str_3_T_sism(50) As Double ' carico trazzo

#End Region

#Region "Vincoli 1.3 (VINC1_)"

    ' Archivio dei Punti di Partenza
    Public VINC1_tp_Rotaz(10) As Integer ' tipo di rotazione attorno ad Z 
    Public VINC1_tp_Rotaz_imp(10) As Double ' coeff rotazione attorno ad Z per trasl
    Public VINC1_tp_Trasl(10) As Integer ' tipo trasl y e z
    Public VINC1_tp_Trasl_imp(10) As Double ' coeff rotazione attorno ad Z per trasl
    Public VINC1_tp_Trasl_rig(10) As Double ' rigidezza della traslazione 
    Public VINC1_quota(10) As Double ' quota del vincolo
    Public VINC1_desc(10) As String ' descrizione

#End Region

#Region "tirante 1"

    Public TRF1_prf_M_x(20) As Double
    Public TRF1_prf_M_z(20) As Double
    Public TRF1_prf_V_x(20) As Double
    Public TRF1_prf_V_z(20) As Double
    Public TRF1_str_des(10) As String 'disegno della struttura
    Public TRF1_str_h(10) As Double ' quota di applicazione 
    Public TRF1_str_im(10) As Double 'inclinazione della normale alla trasversale del muro (in gradi sess)
    Public TRF1_str_iv(10) As Double 'inclinazione della verticale alla trasversale del muro (in gradi sess)
    Public TRF1_str_punter(10) As Integer 'puntamento degli elementi 
#End Region
#Region "Terreni  2.3"

    ''' <summary>
    ''' descrizione dello strato
    ''' </summary>
    Public TRF1_ter_col(15) As Color
    Public TRF1_ter_desc(15) As String
    Public TRF1_ter_tipo(15) As Tipo_Ter
    Public TRF1_ter_coe(15) As Double
    Public TRF1_ter_phi(15) As Double
    Public TRF1_ter_su(15) As Double
    Public TRF1_ter_g_d(15) As Double
    Public TRF1_ter_g_s(15) As Double
    Public TRF1_ter_K(15) As Double
    Public TRF1_ter_qu(15) As Double
    Public TRF1_ter_G(15) As Double
    Public TRF1_ter_p(15) As Double
    Public TRF1_ter_k0(15) As Double
    Public TRF1_ter_coe_si(15) As Boolean
    Public TRF1_ter_su_si(15) As Boolean
    Public TRF1_ter_qu_si(15) As Boolean

#End Region
#Region "variabili per la Stabilita"
    ''' <summary>
    ''' numero di archi da disegnare
    ''' </summary>
    Public STB1_Ctr_x(150) As Double
    Public STB1_Ctr_z(150) As Double
#End Region

#Region "Varibili per i risultati in quota"
    ''' <summary>
    ''' quota di riferimento per colcolare le sollecitazioni
    ''' </summary>
    Public RIS_quo_elv(200) As Double ' quota di esame
    Public RIS_sol_elv_PDo(200) As Integer ' punto dello svattere
    ''' <summary>
    ''' Rows follow RIS_quo_elv, with 201 slots. The second bound of 50 gives 51 columns, the same
    ''' count as the CAS1_* arrays.
    ''' </summary>
    Public RIS_sol_elv_Nor(200, 50) As Double
    Public RIS_sol_elv_Mom(200, 50) As Double
    Public RIS_sol_elv_Tag(200, 50) As Double
    Public RIS_sol_elv_SMomResPos(200, 50) As Double
    Public RIS_sol_elv_SMomResNeg(200, 50) As Double
    Public RIS_sol_elv_S_Mom_fs(200, 50) As Double
    Public RIS_sol_elv_STagRes(200, 50) As Double
    Public RIS_sol_elv_STagVrcd(200, 50) As Double
    Public RIS_sol_elv_STagVrsd(200, 50) As Double
    Public RIS_sol_elv_S_Tag_fs(200, 50) As Double
    Public RIS_sol_elv_STagInVrdi(200, 50) As Double
    Public RIS_sol_elv_S_TagIn_fs(200, 50) As Double
    Public RIS_sol_elv_TensClsMax(200, 50) As Double
    Public RIS_sol_elv_TensCls_fs(200, 50) As Double
    Public RIS_sol_elv_TensAccMax(200, 50) As Double
    Public RIS_sol_elv_TensAcc_fs(200, 50) As Double
    Public RIS_sol_elv_Tens_AF_val(200, 50) As Double
    Public RIS_sol_elv_Tens_AF_fs(200, 50) As Double

    'allineata
    Public RIS_sol_Ali_Ma_est(200, 50) As Double
    Public RIS_sol_Ali_Ma_int(200, 50) As Double
    Public RIS_sol_Ali_Mr_est(200, 50) As Double
    Public RIS_sol_Ali_Mr_int(200, 50) As Double
    Public RIS_sol_Ali_Mom_FS(200, 50) As Double
    Public RIS_sol_Ali_Tag_FS(200, 50) As Double
    Public RIS_sol_Ali_Tag_ag(200, 50) As Double
    Public RIS_sol_Ali_Tag_res(200, 50) As Double
    Public RIS_sol_Ali_fv_ric(200, 50) As Double
    Public RIS_sol_Ali_fm_ric(200, 50) As Double
    Public RIS_sol_Ali_TensClsMax(200, 50) As Double
    Public RIS_sol_Ali_TensCls_fs(200, 50) As Double
    Public RIS_sol_Ali_TensAccMax(200, 50) As Double
    Public RIS_sol_Ali_TensAcc_fs(200, 50) As Double
    Public RIS_sol_Ali_Tens_AF_val(200, 50) As Double
    Public RIS_sol_Ali_Tens_AF_fs(200, 50) As Double

    'verifice di tipo elementare
    Public RIS_AreaRic(200) As Double
    Public RIS_sol_elv_S_Tag_passo_(200, 50) As Double
    Public RIS_sol_elv_S_Tag_phiR_(200, 50) As Double
    Public RIS_sol_elv_mex(200, 50) As String

    'sollecitazioni fondazioni
    Public RIS_quo_fnd(250) As Double ' quota di riferimento delle fondazioni
    Public RIS_sol_fnd_PDo(250) As Integer ' punto dello svattere

    'sollecitazioni fondazioni
    Public RIS_sol_fnd_Nor(250, 50) As Double ' norme combianzoni D o ND
    Public RIS_sol_fnd_Mom(250, 50) As Double ' momento 
    Public RIS_sol_fnd_Tag(250, 50) As Double ' TAGLIO sou D o ND
    Public RIS_sol_fnd_Pre(250, 50) As Double ' pressione pressione
    Public RIS_sol_fnd_SottPre(250, 50) As Double ' pressione su sottofondazione
    ''' <summary>
    ''' These three have only the 0..50 index, with no level index.
    ''' </summary>
    Public RIS_sol_fnd_daSupFnd_dist(50) As Double ' distanza
    Public RIS_sol_fnd_daSupFnd_H(50) As Double ' carichi a monte
    Public RIS_sol_fnd_daSupFnd_N(50) As Double ' carichi a valle
    Public RIS_sol_fnd_SMomResPos(250, 50) As Double
    Public RIS_sol_fnd_SMomResNeg(250, 50) As Double
    Public RIS_sol_fnd_S_Mom_fs(250, 50) As Double
    Public RIS_sol_fnd_STagRes(250, 50) As Double
    Public RIS_sol_fnd_S_Tag_fs(250, 50) As Double
    Public RIS_sol_fnd_mex(250, 50) As String

    Public RIS_sol_fnd_TensClsMax(250, 50) As Double
    Public RIS_sol_fnd_TensCls_fs(250, 50) As Double
    Public RIS_sol_fnd_TensAccMax(250, 50) As Double
    Public RIS_sol_fnd_TensAcc_fs(250, 50) As Double
    Public RIS_sol_fnd_Tens_AF_val(250, 50) As Double
    Public RIS_sol_fnd_Tens_AF_fs(250, 50) As Double


    ' riultati dei risultati
    Public RIS_def_Max(50) As Double ' deformazione massima
    ''' <summary>
    ''' 251 rows, matching RIS_quo_fnd.
    ''' </summary>
    Public RIS_def_Ver(250, 50) As Double ' deformata verticale
    Public RIS_def_Ori(250, 50) As Double ' deformata orizzontale
    Public RIS_ReazVert_F(50) As Double ' reazione verticale nell'ingranaggio
    Public RIS_ReazOriz_F(50) As Double ' reazione orizzontale
    Public RIS_ReazVert_X(50) As Double ' coordinata X della reazione verticale nell'ingranaggio
    Public RIS_ReazOriz_Y(50) As Double ' coordinata X della reazione Orizzontale

    ' variabili di calcolo dei momenti
    Public RIS_Vin_reaz_h(10, 50) As Double ' momento impresso orizzontale
    Public RIS_Vin_reaz_m(10, 50) As Double ' momento impresso orizzontale
    ''' <summary>
    ''' Rows 0..20 match the ESG1_tirt_* arrays.
    ''' </summary>
    Public RIS_Tir_lef(20, 50) As Double : Public RIS_Tir_tma(20, 50) As Double : Public RIS_Tir_nor(20, 50) As Double : Public RIS_Tir_ds(20, 50) As Double : Public RIS_Tir_Qs(20, 50) As Double
    ''' <summary>
    ''' Rows 0..20 match the ESG1_pali_* arrays.
    ''' </summary>
    Public RIS_Pal_N(20, 50) As Double : Public RIS_Pal_M(20, 50) As Double : Public RIS_Pal_T(20, 50) As Double

    Public RIS_AFis_tspt(50) As Double ' tensione del suolo imposta della struttur sottile
    Public RIS_AFis_arm_a_r1(50) As Double ' quantita di forza per sopportare al struttura
    Public RIS_AFis_arm_a_r2(50) As Double ' quantita di forza per sopportare al struttura
    Public RIS_AFis_arm_a_Fstr(50) As Double ' quantita di forza per sopportare al struttura

    Public RIS_AFis_ttag(50) As Double ' tensione del suolo per far accadere lo scivolamento

    Public RIS_AFis_arm_b_rt(50) As Double ' forza trasversale nella struttura sottile alla base
    Public RIS_AFis_arm_b_dft(50) As Double ' quantita di forza per sopportare al struttura
    Public RIS_AFis_arm_b_rft(50) As Double ' quantita di forza per sopportare al struttura
    Public RIS_AFis_arm_b_Fstr(50) As Double ' quantita di forza per sopportare al struttura

#End Region

#Region "risultati: Rettangolari fattore di forma"
    Public ris_Z(200) As Double
    Public ris_FT_V(200, 50) As Double
    Public ris_FT_H(200, 50) As Double
    ''' <summary>
    ''' Rows 0..20, unlike ris_Z and ris_FT_*, which have 201 rows.
    ''' </summary>
    Public ris_FM_P(20, 50) As G2dPunto
    Public ris_FM_V(20, 50) As Double
    Public ris_FC_P(15, 50) As G2dPunto
    Public ris_FC_V(15, 50) As Double
    Public ris_FF_P(50) As G2dPunto
    Public ris_FF_V(50) As Double
    Public ris_FF_X0(50) As Double
    Public ris_FF_X1(50) As Double

    Public RIS_FT_att_H(50) As Double
    Public RIS_FT_att_V(50) As Double
    Public RIS_FT_ppb_H(50) As Double
    Public RIS_FT_ppb_V(50) As Double
#End Region
#Region "Varbiaili risultati in quota "
    Public ris_P_V(200, 50) As Double
    Public ris_P_H(200, 50) As Double
#End Region

#Region "variabili di visualizzazione"

    'opzioni dei testi
    Public opz_h_txt_str As Single = 0.6 ' dimensione dei testi della struttura
    Public opz_h_txt_prf_vert As Single = 0.6 ' dimensione dei testi delle linee guida
    Public opz_h_txt_quote As Single = 0.5 ' dimensione testo delle quote
    Public opz_h_txt_sp_etich As Single = 0.3 ' dimensione testo delle quote
    Public opz_h_txt_sp_vett As Single = 0.3 ' dimensione testo delle quote

    Public opz_larg_grafici As Double = 100 ' larghezza  dei grafici
    Public opz_dist_grafici As Double = 50 ' distanza dei grafici 
    Public opz_trappola As Double = 2 ' dato utilizzato per ottenere pic di collisione

#End Region

#Region "varibili di verifica"
    Public AnalisiGiaFatta As Boolean = False
    Public att_info_quote_ As Boolean = False
    Public tempVer_vis_sp_Etichette As Boolean = False
    Public tempVer_vis_sp_Vettori As Boolean = True
    Public tempVer_vis_sp_resCoe As Boolean = True
    Public tempVer_vis_sp_resAtr As Boolean = True
    Public tempVer_vis_sp_ris As Boolean = True
    ''' <summary>
    ''' Starts equal to timer_defo_da, the lower end of the 10..100 range.
    ''' </summary>
    Public timer_defo_val As Double = 10
    Public timer_defo_da As Double = 10
    Public timer_defo_a As Double = 100
    Public timer_defo_tempo As Double = 5

#End Region

#Region "rel_cb opzioni per la  realizzazione dei tasti per la generazione delel Auto CAD"

    Public rel_cb_1 As Boolean = True 'Geometria dei contorni della sezione muro
    Public rel_cb_2 As Boolean = True 'geometria della sagoma prospettica
    Public rel_cb_3 As Boolean = True 'geometria delle armature di Progetto
    Public rel_cb_3_1 As Boolean = True 'come reale del minimo
    Public rel_cb_3_2 As Boolean = True 'come minima 4B14
    Public rel_cb_4 As Boolean = True 'gemtria fondazione
    Public rel_cb_5 As Boolean = True 'geometria delle armature di Progetto 5A14s30
    Public rel_cb_6 As Boolean = True 'Risoluzione della parte in calcestruzzo e acciaio 
    Public rel_cb_7 As Boolean = True 'Risoluzione della parete gemZ nelle parete 1 e 3 
    Public rel_cb_8 As Boolean = True 'Risoluzione della parete gemY nelle parete 1 e 3 
    Public rel_cb_9 As Boolean = True 'disegnoo punti=
    Public rel_cb_10 As Boolean = True 'indicazione clas acciaio
    Public rel_cb_11 As Boolean = True 'devezione y singola del palo
    Public rel_cb_12 As Boolean = True 'punto gem im palo in 3D
    Public rel_cb_13 As Boolean = True 'gemtry 
    Public rel_cb_14 As Boolean = True 'geometria dei materiali incrementale
    Public rel_cb_15 As Boolean = True 'disegna i tiranti incrementali
    Public rel_cb_16 As Boolean = True 'disega le spine
    Public rel_cb_17 As Boolean = True 'spine orizzontali mensola
    Public rel_cb_17_1 As Boolean = True 'carichi su di esse
    Public rel_cb_18 As Boolean = True 'rinforzo mensole
    Public rel_cb_19 As Boolean = True 'str tipo T
    Public rel_cb_20 As Boolean = True 'riste elevazione 
    Public rel_cb_21 As Boolean = True 'forzi spirante
    Public rel_cb_22 As Boolean = True 'disegnoo farlda
    Public rel_cb_22_1 As Boolean = True 'disegno pressione idrostatica
    Public rel_cb_22_2 As Boolean = True 'disegno pressione idrostatica
    Public rel_cb_22_d As Boolean = True 'disegno pressione idrostatica
    Public rel_cb_23 As Boolean = True 'disegno momento per foto
    Public rel_cb_24 As Boolean = True 'disegno momento per foto
    Public rel_cb_25 As Boolean = True 'disegno ovomi iniziale
#End Region
#Region "variabili tirante Tipo 1: rotocalchi"
    'le coordinate sono prese secondo il sistema 
    '     _
    '      +-->  Y
    '      |
    '      V
    '      Z
    Public cp1_Cprf As Double = 0
    Public cp1_nv(16, 20) As Integer 'numero di vertici
    ''' <summary>
    ''' The second index only takes 0 or 1.
    ''' </summary>
    Public cp1_cx(16, 1, 20, 50) As Double
    Public cp1_cy(16, 1, 20, 50) As Double
    Public cp1_cz(16, 1, 20, 50) As Double
    Public cp1_fx(16, 1, 20, 50) As Double
    Public cp1_fy(16, 1, 20, 50) As Double
    Public cp1_fz(16, 1, 20, 50) As Double
#End Region
#Region "variabili tirante Tipo 2: rotocalchi"
    'le coordinate sono prese secondo il sistema 
    '     _
    '      +-->  Y
    '      |
    '      V
    '      Z
    Public cp2_cx(20, 1) As Double
    Public cp2_cy(20, 1) As Double
    Public cp2_cz(20, 1) As Double
    Public cp2_fx(20, 1) As Double
    Public cp2_fy(20, 1) As Double
    Public cp2_fz(20, 1) As Double
    Public cp2_mgr_cx(6) As Double
    Public cp2_mgr_cz(6) As Double
    Public cpD_fx(3) As Double
    Public cpD_fy(3) As Double
    Public cpD_fz(3) As Double
#End Region

#Region "fondazioni"
    'variabili per la gestione della fondazione
    Public fe_selezionato As Integer = -1
    Public fe_vert As Boolean = False
    ''' <summary>
    ''' Starts at -1, outside any valid index.
    ''' </summary>
    Public fe_i_vert As Integer = -1
    Public fe_allineaAuto As Boolean = False
#End Region
#Region "Profili"
    'variabili per la gestione della fondazione
    Public prfM_i_vert As Integer = -1
    Public prfV_i_vert As Integer = -1


#End Region

#Region "Variabili carciche in fonzione dello Scivolamento"

    ''' <summary>
    ''' Slots are created in Sub New only up to CAR1_Tpun_num - 1.
    ''' </summary>
    Public polfr_P_fr(20) As G2dPoligono ' carichi di partenza
    ''' <summary>
    ''' Created at declaration, so these two exist even before Sub New runs.
    ''' </summary>
    Public polfr_tst_Ma As New G2dPoligono 'ponda di partenza
    Public polfr_tst_Mo As New G2dPoligono 'ponda di partenza


    ''' <summary>
    ''' These six arrays are not filled in Sub New, so every slot is Nothing until assigned. Their
    ''' bound of 40 matches the CAR1_Spun_* arrays.
    ''' </summary>
    Public polfr_pun_su(40) As G2dPoligono 'ponda di partenza
    Public polfr_pun_giu(40) As G2dPoligono 'ponda di partenza
    Public polfr_pun_sx(40) As G2dPoligono 'ponda di partenza
    Public polfr_pun_dx(40) As G2dPoligono 'ponda di partenza
    Public polfr_pun_Ma(40) As G2dPoligono 'ponda di partenza
    Public polfr_pun_Mo(40) As G2dPoligono 'ponda di partenza

    Public polfr_N_numfr(20) As Integer  'numero di archivi su ciascun carico
    ' matrice triangolare indicante i carici che devono mano a mano precedere quelli della verifica
    Public polfr_N_fri(20) As G2dPoligono
    Public polfr_N_frf(20) As G2dPoligono
    Public polfr_N_fr_i(20, 200) As G2dPoligono
#End Region

    ''' <summary>
    ''' In a Module, Sub New is the shared initializer. It runs once, before the first use of any
    ''' member, so the polygon slots below exist before any caller reaches them. If it throws, every
    ''' later access to the module fails with TypeInitializationException.
    ''' </summary>
    Sub New()
        ' The strdb_* arrays filled here must have an upper bound of at least 10, or this loop
        ' throws on first access to the module.
        For i As Integer = 0 To 10
            strdb_p2me(i) = New InfoPuntoIntersezione
            strdb_p1mi(i) = New InfoPuntoIntersezione
            strdb_p1vi(i) = New InfoPuntoIntersezione
            strdb_p2ve(i) = New InfoPuntoIntersezione
        Next
        ' poldb_str_n and strdb_pint also need an upper bound of at least 10.
        For i As Integer = 0 To 10
            poldb_str_n(i) = 0
            strdb_pint(i) = New SDaTVector(Of InfoPuntoIntersezione)
        Next
        ' Fills poldb_str and poldb_str_pt over 0..20 by 0..10, so their bounds must be at least
        ' 20 and 10.
        For i As Integer = 0 To 20
            For j As Integer = 0 To 10
                poldb_str(i, j) = New G2dPoligono
                poldb_str_pt(i, j) = G2dPunto.Zero
            Next
        Next
        poldb_zona1_n = 0
        ' poldb_zona1 and poldb_zona2 need an upper bound of at least 20. Their counters start at
        ' 0.
        For i As Integer = 0 To 20
            poldb_zona1(i) = New G2dPoligono
        Next
        poldb_zona2_n = 0
        For i As Integer = 0 To 20
            poldb_zona2(i) = New G2dPoligono
        Next
        poldb_falda = New G2dPoligono
        ' CAR1_Tpun_num may be at most 21, the slot count of polfr_P_fr, polfr_N_fri and
        ' polfr_N_frf. Slots from CAR1_Tpun_num upward stay Nothing.
        For i As Integer = 0 To CAR1_Tpun_num - 1
            polfr_P_fr(i) = New G2dPoligono
        Next
        For i As Integer = 0 To CAR1_Tpun_num - 1
            polfr_N_fri(i) = New G2dPoligono
            polfr_N_frf(i) = New G2dPoligono
            ' Only columns 0..100 are filled. Columns 101..200 of polfr_N_fr_i stay Nothing until
            ' assigned.
            For j As Integer = 0 To 100
                polfr_N_fr_i(i, j) = New G2dPoligono
            Next
        Next
    End Sub

End Module
End Namespace

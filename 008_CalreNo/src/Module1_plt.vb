''' <summary>
''' Dati del lavoro di IS Plinti: i punti maglia (plinti) con i loro tipi di plinto, pilastro,
''' bicchiere e pali, le travi di collegamento, il terreno, i casi di carico, i materiali, la norma
''' e le opzioni di calcolo (PL1..PL11), e i risultati delle verifiche (PL9). Gli indici partono da
''' 0; ogni elenco ha il suo numero di elementi (PL1_n_plinti, PL2_cascar_num, ...).
''' </summary>
Public Module Module1_plt

    ''' <summary>
    ''' Visible across the whole assembly but not outside it (Friend). Nothing in this module
    ''' assigns it, so it holds Nothing until some caller sets it, and any member access before then
    ''' throws NullReferenceException.
    ''' </summary>
    Friend g_dp As MideVan.EstDatiProgramma

#Region "Dimensioni"
    ''' <summary>Punti maglia (plinti).</summary>
    Public Const MAX_PM As Integer = 100
    ''' <summary>Tipi di plinto, di pilastro, di bicchiere, di trave e di palo.</summary>
    Public Const MAX_TIPI As Integer = 50
    ''' <summary>Travi di collegamento.</summary>
    Public Const MAX_TRAVI As Integer = 200
    ''' <summary>Casi di carico (CasiCaricoAuto ne crea al più 150).</summary>
    Public Const MAX_CASI As Integer = 150
    ''' <summary>Sestetti di un caso di carico (i risultati dei pali ne tengono 128).</summary>
    Public Const MAX_SEST As Integer = 128
    ''' <summary>Stratigrafie e strati di una stratigrafia.</summary>
    Public Const MAX_STG As Integer = 20
    ''' <summary>
    ''' Each MAX_ constant is used as an array upper bound, and a Visual Basic bound is inclusive.
    ''' An array declared (MAX_STRATI) therefore has 21 slots, 0 through 20, and
    ''' PL3_str_nome(MAX_STRATI, MAX_STG) has 21 × 21 = 441 cells.
    ''' </summary>
    Public Const MAX_STRATI As Integer = 20
    ''' <summary>Tipi di terreno.</summary>
    Public Const MAX_TERRENI As Integer = 50
    ''' <summary>Prove SPT o CPT e misure di una prova.</summary>
    Public Const MAX_PROVE As Integer = 20
    ''' <summary>
    ''' Every SPT and CPT array is sized (MAX_PROVE, MAX_MISURE), which is 21 × 201 = 4221 cells.
    ''' PL3_spt_numSpt and PL3_cpt_numCpt hold, per test, how many readings along the second index
    ''' are counted.
    ''' </summary>
    Public Const MAX_MISURE As Integer = 200
    ''' <summary>Pali di un tipo di plinto.</summary>
    Public Const MAX_PALI As Integer = 50
    ''' <summary>Campi di armatura di uno strato e direzione.</summary>
    Public Const MAX_CAMPI As Integer = 10
    ''' <summary>Diametri delle barre.</summary>
    Public Const MAX_FERRI As Integer = 20
    ''' <summary>Contorni e vertici delle forme libere dei pilastri.</summary>
    Public Const MAX_CONTORNI As Integer = 10
    ''' <summary>
    ''' Free-form outlines live in PL1_pil_flib_X and PL1_pil_flib_Y (MAX_TIPI, MAX_CONTORNI,
    ''' MAX_VERTICI), which is 51 × 11 × 101 = 56,661 Doubles each. Raising any of these three
    ''' bounds multiplies the size of both arrays.
    ''' </summary>
    Public Const MAX_VERTICI As Integer = 100
#End Region

#Region "Enumerazioni"
    ''' <summary>Tipi di caso di carico; l'ordine fino ad altro è quello dell'elenco di CasiCaricoAuto.</summary>
    Public Enum tipo_cas
        ''' <summary>
        ''' Every member has an explicit value, so reordering the source lines does not change any
        ''' number. The two SLU_TU_Geo kinds take 11 and 12, after altro. A PL2_cascar_tipo element
        ''' that was never set reads Tens_Amm, because that member is 0.
        ''' </summary>
        Tens_Amm = 0
        SLU = 1
        Rara = 2
        Frequente = 3
        Quasi_Perm = 4
        SLD = 5
        Non_Utiliz = 6
        Spo_Sis = 7
        SLU_GEO = 8
        SLU_EQU = 9
        altro = 10
        SLU_TU_GeoA1 = 11
        SLU_TU_GeoA2 = 12
    End Enum

    ''' <summary>
    ''' Zero is nessuno, the value of any PL1_tipo_plinto element never assigned. In this module
    ''' only quadrato and rettangolare have dimension arrays of their own: PL1_pl_quad_* and
    ''' PL1_pl_rett_*, with matching PL6, PL7 and PL10 groups.
    ''' </summary>
    Public Enum tipo_plinto
        nessuno = 0
        quadrato = 1
        rettangolare = 2
        circolare = 3
        triangolare = 4
        pentagonale = 5
        esagonale = 6
        ottagonale = 7
    End Enum

    ''' <summary>Pilastro o bicchiere che il plinto porta.</summary>
    Public Enum tipo_bicch
        ''' <summary>
        ''' Zero (nessuno) is what an unset PL1_tipo_bicch element holds. The column and socket
        ''' dimensions come in separate PL1 groups, each with its own _numero count: pil_quad,
        ''' pil_rett, pil_circ, pil_flib and bc_rastr.
        ''' </summary>
        nessuno = 0
        pil_quadrato = 1
        pil_rettangolare = 2
        pil_circolare = 3
        pil_formaLibera = 4
        rastremato = 5
    End Enum

    ''' <summary>
    ''' A fresh PL1_tipo_trave element reads nessuno. Section sizes for the other two kinds sit in
    ''' PL1_tr_rett_* and PL1_tr_aT_*, and each group is counted by its own _numero field.
    ''' </summary>
    Public Enum tipo_trave
        nessuno = 0
        rettangolare = 1
        aT = 2
    End Enum

    ''' <summary>
    ''' Because coesivo is 0, an unset PL3_tr_tipo entry or pm_tr_tipo field reads as coesivo rather
    ''' than as an undefined soil.
    ''' </summary>
    Public Enum tipo_terreno
        coesivo = 0
        non_coesivo = 1
        roccia = 2
    End Enum

    ''' <summary>Prova penetrometrica associata a una stratigrafia.</summary>
    Public Enum tipo_prova
        ''' <summary>
        ''' Nessuno is 0, so PL3_str_tipopr and pm_prv_tip read Nessuno until they are set. SPT
        ''' readings and CPT readings are kept in two separate array groups, PL3_spt_* and
        ''' PL3_cpt_*.
        ''' </summary>
        Nessuno = 0
        SPT = 1
        CPT = 2
    End Enum

    ''' <summary>Quota a cui sono date le sollecitazioni del plinto.</summary>
    Public Enum QuotaTipoSoll
        ''' <summary>
        ''' Chosen per plate type through PL1_pl_quad_QTpSoll and PL1_pl_rett_QTpSoll, which sit
        ''' beside the QuotaSl height arrays. A type that was never set reads a_sopra (0).
        ''' </summary>
        a_sopra = 0
        b_centro = 1
        c_sotto = 2
        d_quota = 3
        e_bicchiereCima = 4
    End Enum

    ''' <summary>
    ''' This enum starts at nessuno (0), while tipo_ferro_inf starts at dritto (0). An unset
    ''' PL6_*_tipoSup therefore means no top bars, but an unset PL6_*_tipoInf means straight bottom
    ''' bars.
    ''' </summary>
    Public Enum tipo_ferro_sup
        nessuno = 0
        dritto = 1
        un_piego = 2
    End Enum

    Public Enum tipo_ferro_inf
        dritto = 0
        un_piego = 1
        due_pieghi = 2
    End Enum

    ''' <summary>
    ''' Only one member, circolare (0), exists, so any variable of this type defaults to it.
    ''' </summary>
    Public Enum tipo_pali
        circolare = 0
    End Enum

    ''' <summary>
    ''' PL10_pal_cls_tipo holds one of these values per pile type. An entry never set reads
    ''' trivellato (0).
    ''' </summary>
    Public Enum Tipo_Palo
        trivellato = 0
        infisso = 1
        elica_continua = 2
        micropalo = 3
    End Enum

    ''' <summary>Categoria di sottosuolo NTC 08 (valori di NorNTC14gen08.CategoriaSottosuolo).</summary>
    Public Enum Sisma_NTC_tipo
        ''' <summary>
        ''' non_def is 0, so PL11_Sisma_NTC_Ttipo reads non_def until a category is assigned.
        ''' </summary>
        non_def = 0
        tipo_A = 1
        tipo_B = 2
        tipo_C = 3
        tipo_D = 4
    End Enum

    ''' <summary>Categoria topografica NTC 08 (valori di NorNTC14gen08.CategoriaTopografica).</summary>
    Public Enum Sisma_NTC_Ctop
        ''' <summary>
        ''' PL11_Sisma_NTC_Ctop defaults to 0, which is non_def here.
        ''' </summary>
        non_def = 0
        tipo_1 = 1
        tipo_2 = 2
        tipo_3 = 3
        tipo_4 = 4
    End Enum

    ''' <summary>
    ''' No member is 0, so PL11_Sisma_NTC_Zona starts at a value that names no zone. Before it is
    ''' assigned, ToString gives "0" and no Case on a member matches.
    ''' </summary>
    Public Enum Sisma_NTC_zona
        zona_1 = 1
        zona_2 = 2
        zona_3 = 3
        zona_4 = 4
    End Enum

    ''' <summary>
    ''' Numbering starts at 1 here too, so PL11_Sisma_EC_Zona defaults to the unnamed value 0.
    ''' </summary>
    Public Enum Sisma_EC_zona
        zona_1 = 1
        zona_2 = 2
        zona_3 = 3
        zona_4 = 4
    End Enum

    ''' <summary>Grado di sismicità S del DM.</summary>
    Public Enum Sisma_DM_grado
        ''' <summary>
        ''' Each member equals the grade number itself, so CInt of a member gives 6, 9 or 12
        ''' directly. PL11_Sisma_DM_Grado starts at 0, which is none of these.
        ''' </summary>
        grado_6 = 6
        grado_9 = 9
        grado_12 = 12
    End Enum

    ''' <summary>
    ''' The only member is 1, so PL5_appro defaults to 0, a value with no name.
    ''' </summary>
    Public Enum ApprocciEC
        approccio1 = 1
    End Enum

    ''' <summary>
    ''' PL5_NTC_appro likewise defaults to 0 until it is set to 1 or 2.
    ''' </summary>
    Public Enum ApprocciNTC
        approccio1 = 1
        approccio2 = 2
    End Enum

    ''' <summary>
    ''' Comportamento del terreno nelle verifiche geotecniche di un caso (bit di
    ''' MideVan.Geo.Comportamento): a lungo termine (drenato) e a breve termine (non drenato).
    ''' </summary>
    <Flags()> Public Enum TipoCombTrave1
        ''' <summary>
        ''' Each member takes its value from MideVan.Geo.Comportamento, so a TipoCombTrave1 converts
        ''' to that enum and back with a plain cast. The Flags attribute makes ToString name every
        ''' member present in a combined value.
        ''' </summary>
        CarCompLung = MideVan.Geo.Comportamento.Drenato
        CarCompNonLung = MideVan.Geo.Comportamento.NonDrenato
    End Enum
#End Region

#Region "Tipi"
    ''' <summary>Risultati delle verifiche di un punto maglia.</summary>
    Public Structure VerifichePuntoMaglia
        ''' <summary>
        ''' This is a value type. PL9_ver(i).field = v writes straight into the array element.
        ''' Assigning PL9_ver(i) to a local variable copies the scalar fields, so changes made to
        ''' the copy are lost. The array fields inside are references and stay shared between the
        ''' element and the copy.
        ''' </summary>
        Public areaAccLungX_magr As Double
        Public areaAccLungXinf As Double
        Public areaAccLungXsup As Double
        Public areaAccLungY_magr As Double
        Public areaAccLungYinf As Double
        Public areaAccLungYsup As Double
        Public bc_ver_Cer_Fs_x As Double
        Public bc_ver_Cer_Fs_y As Double
        ''' <summary>
        ''' Every _ic/_is Integer defaults to 0, which is also a valid array index, so a zero does
        ''' not mark an empty result. Where a group has a Boolean named _calcolata, _calcolato or
        ''' _calcolati, that flag sits next to the indices.
        ''' </summary>
        Public bc_ver_Cer_ic_x As Integer
        Public bc_ver_Cer_ic_y As Integer
        Public bc_ver_Cer_is_x As Integer
        Public bc_ver_Cer_is_y As Integer
        Public bc_ver_Cer_MomAg_x As Double
        Public bc_ver_Cer_MomAg_y As Double
        Public bc_ver_Cer_MomRes_x As Double
        Public bc_ver_Cer_MomRes_y As Double
        Public bc_ver_pil_aferminpil As Double
        Public bc_ver_pil_aferminpil_ic As Integer
        Public bc_ver_pil_aferminpil_is As Integer
        Public bc_ver_pil_aferminpil_ok As Boolean
        Public bc_verPr_ic_x As Integer
        Public bc_verPr_ic_y As Integer
        Public bc_verPr_is_x As Integer
        Public bc_verPr_is_y As Integer
        Public bc_verPr_NcRd_x As Double
        Public bc_verPr_NcRd_y As Double
        Public bc_verPr_NcSd_x As Double
        Public bc_verPr_NcSd_y As Double
        Public bc_verPr_NsRd_x As Double
        Public bc_verPr_NsRd_y As Double
        Public bc_verPr_NsSd_x As Double
        Public bc_verPr_NsSd_y As Double
        ''' <summary>
        ''' The bc_verPr and bc_verTr groups keep a Boolean and an index pair for x and another for
        ''' y. The two directions are therefore stored independently of each other.
        ''' </summary>
        Public bc_verPr_x As Boolean
        Public bc_verPr_y As Boolean
        Public bc_verTr_Af_ef_circ_fl_x As Double
        Public bc_verTr_Af_ef_circ_fl_y As Double
        Public bc_verTr_Af_ef_circ_tr_ric_x As Double
        Public bc_verTr_Af_ef_circ_tr_ric_y As Double
        Public bc_verTr_Af_ef_circ_tr_x As Double
        Public bc_verTr_Af_ef_circ_tr_y As Double
        Public bc_verTr_Af_ef_pil_x As Double
        Public bc_verTr_Af_ef_pil_y As Double
        Public bc_verTr_F1rd_x As Double
        Public bc_verTr_F1rd_y As Double
        Public bc_verTr_F1sd_x As Double
        Public bc_verTr_F1sd_y As Double
        Public bc_verTr_Frd_x As Double
        Public bc_verTr_Frd_y As Double
        Public bc_verTr_Fsd_x As Double
        Public bc_verTr_Fsd_y As Double
        Public bc_verTr_ic_x As Integer
        Public bc_verTr_ic_y As Integer
        Public bc_verTr_is_x As Integer
        Public bc_verTr_is_y As Integer
        Public bc_verTr_x As Boolean
        Public bc_verTr_y As Boolean
        Public ced_bas As Double
        Public ced_calcolati As Boolean
        Public ced_cedim As Double
        Public ced_cedimlt As Double
        Public ced_ic As Integer
        Public ced_interp As Boolean
        Public ced_is As Integer
        Public ced_lun As Double
        Public ced_tclt As Double
        Public con_calcolata As Boolean
        Public con_calcolata_magr As Boolean
        Public con_calcolata_magr_geo As Boolean
        ''' <summary>
        ''' Array fields of a structure are Nothing in every PL9_ver element until they are sized
        ''' with ReDim or assigned. Indexing one before that throws NullReferenceException.
        ''' </summary>
        Public con_pl_def() As Double
        Public con_pl_ic As Integer
        Public con_pl_ic_magr As Integer
        Public con_pl_ic_magr_geo As Integer
        Public con_pl_is As Integer
        Public con_pl_is_magr As Integer
        Public con_pl_is_magr_geo As Integer
        Public con_pl_sig() As Double
        Public con_pl_sig_magr() As Double
        Public con_pl_sig_magr_geo() As Double
        ''' <summary>
        ''' Holds InfoSigmaVertice references, so even after ReDim every element is Nothing until
        ''' New is called on it. Each object then needs NumeroSestetti for a case before w_vi_ic is
        ''' used with that case.
        ''' </summary>
        Public con_pl_sig_magr_TC() As InfoSigmaVertice
        Public con_pl_stab As Boolean
        Public con_pl_stab_magr As Boolean
        Public con_pl_stab_magr_geo As Boolean
        Public cp_altr As Double
        Public cp_Arid As Double
        Public cp_basr As Double
        Public cp_calcolata As Boolean
        Public cp_fs As Double
        Public cp_ic As Integer
        Public cp_is As Integer
        Public cp_q_app As Double
        Public cp_q_lim_d As Double
        Public cp_q_lim_nd As Double
        Public flex_calcolata As Boolean
        ''' <summary>
        ''' Fields ending in _x_dx, _x_sx, _y_dx and _y_sx come in sets of four. The momres fields
        ''' add _pos, _neg and _magr variants, and several other groups add a _magr set. A change to
        ''' one member of a set usually applies to all four.
        ''' </summary>
        Public flex_ic_x_dx As Integer
        Public flex_ic_x_sx As Integer
        Public flex_ic_y_dx As Integer
        Public flex_ic_y_sx As Integer
        Public flex_is_x_dx As Integer
        Public flex_is_x_sx As Integer
        Public flex_is_y_dx As Integer
        Public flex_is_y_sx As Integer
        Public flex_mom_fs_x_dx As Double
        Public flex_mom_fs_x_dx_magr As Double
        Public flex_mom_fs_x_sx As Double
        Public flex_mom_fs_x_sx_magr As Double
        Public flex_mom_fs_y_dx As Double
        Public flex_mom_fs_y_dx_magr As Double
        Public flex_mom_fs_y_sx As Double
        Public flex_mom_fs_y_sx_magr As Double
        Public flex_tag_fs_x_dx As Double
        Public flex_tag_fs_x_sx As Double
        Public flex_tag_fs_y_dx As Double
        Public flex_tag_fs_y_sx As Double
        Public momag_x_dx As Double
        Public momag_x_dx_magr As Double
        Public momag_x_sx As Double
        Public momag_x_sx_magr As Double
        Public momag_y_dx As Double
        Public momag_y_dx_magr As Double
        Public momag_y_sx As Double
        Public momag_y_sx_magr As Double
        Public momres_x_dx_magr As Double
        Public momres_x_dx_neg As Double
        Public momres_x_dx_pos As Double
        Public momres_x_sx_magr As Double
        Public momres_x_sx_neg As Double
        Public momres_x_sx_pos As Double
        Public momres_y_dx_magr As Double
        Public momres_y_dx_neg As Double
        Public momres_y_dx_pos As Double
        Public momres_y_sx_magr As Double
        Public momres_y_sx_neg As Double
        Public momres_y_sx_pos As Double
        Public pali_calc(,,) As Boolean
        Public pali_ced_vert() As Double
        Public pali_Momx(,,) As Double
        Public pali_Momy(,,) As Double
        Public pali_MxMax_rx(,) As Double
        Public pali_Mxmin_rx(,) As Double
        Public pali_MyMax_ry(,) As Double
        Public pali_Mymin_ry(,) As Double
        Public pali_NMax_sz(,) As Double
        Public pali_Nmin_sz(,) As Double
        Public pali_Norm(,,) As Double
        Public pali_Tagx(,,) As Double
        Public pali_Tagy(,,) As Double
        Public pali_TxMax_sx(,) As Double
        Public pali_Txmin_sx(,) As Double
        Public pali_TyMax_sy(,) As Double
        Public pali_Tymin_sy(,) As Double
        Public pb_altr As Double
        Public pb_Arid As Double
        Public pb_basr As Double
        Public pb_calcolata As Boolean
        Public pb_ic As Integer
        Public pb_is As Integer
        Public pb_q_app As Double
        Public pm_Aeff As Double
        Public pm_Aeff_cp As Double
        Public pm_Aeff_Magr As Double
        Public pm_b_x As Double
        Public pm_b_x_cp As Double
        Public pm_b_x_magr As Double
        Public pm_b_Y As Double
        Public pm_b_y_cp As Double
        Public pm_b_Y_magr As Double
        Public pm_calcolato As Boolean
        Public pm_coe As Double
        Public pm_d As Double
        Public pm_fald As Boolean
        Public pm_faldz As Double
        Public pm_fi As Double
        Public pm_gd As Double
        Public pm_gt As Double
        Public pm_H As Double
        Public pm_H_magr As Double
        Public pm_instab_ic As Integer
        Public pm_instab_is As Integer
        Public pm_prv_ind As Integer
        Public pm_prv_tip As tipo_prova
        Public pm_qpc As Double
        Public pm_qpp As Double
        Public pm_su As Double
        Public pm_tr_tipo As tipo_terreno
        Public pm_vp() As MideVan.G2dPunto
        Public pm_vp_magr() As MideVan.G2dPunto
        Public pm_vp_pali() As MideVan.G2dPunto
        Public primoCasoUtileGeo As Integer
        Public primoCasoUtileStr As Integer
        Public punz_Acri As Double
        Public punz_dm_Fcls As Double
        Public punz_dm_Fpunz As Double
        Public punz_dm_fs As Double
        Public punz_ec_beta As Double
        Public punz_ec_ok As Boolean
        Public punz_ec_Vpd As Double
        Public punz_ec_Vpu As Double
        Public punz_ic As Integer
        Public punz_is As Integer
        Public punz_l As Double
        Public punz_Pcri As Double
        Public punz_Pucr As MideVan.G2dPoligono
        Public sc_calcolati As Boolean
        Public sc_fs As Double
        Public sc_Happ As Double
        Public sc_Hlim As Double
        Public sc_ic As Integer
        Public sc_is As Integer
        Public tagag_rid_x_dx As Double
        Public tagag_rid_x_sx As Double
        Public tagag_rid_y_dx As Double
        Public tagag_rid_y_sx As Double
        Public tagag_x_dx As Double
        Public tagag_x_sx As Double
        Public tagag_y_dx As Double
        Public tagag_y_sx As Double
        Public tagres_nrid_x_dx As Double
        Public tagres_nrid_x_sx As Double
        Public tagres_nrid_y_dx As Double
        Public tagres_nrid_y_sx As Double
        Public tagres_x_dx As Double
        Public tagres_x_sx As Double
        Public tagres_y_dx As Double
        Public tagres_y_sx As Double
        Public tos_x_dx As Boolean
        Public tos_x_sx As Boolean
        Public tos_y_dx As Boolean
        Public tos_y_sx As Boolean
        Public xsez_x_dxMom As Double
        Public xsez_x_dxTag As Double
        Public xsez_x_sxMom As Double
        Public xsez_x_sxTag As Double
        Public xsez_y_dxMom As Double
        Public xsez_y_dxTag As Double
        Public xsez_y_sxMom As Double
        Public xsez_y_sxTag As Double
        ''' <summary>
        ''' Each z_pali_ quantity is a triple: a Double array plus _c and _s Integer arrays with the
        ''' same stem. Sizing all three alike keeps one index pointing at the same entry in each.
        ''' </summary>
        Public z_pali_MXmax() As Double
        Public z_pali_MXmax_c() As Integer
        Public z_pali_MXmax_s() As Integer
        Public z_pali_MXmin() As Double
        Public z_pali_MXmin_c() As Integer
        Public z_pali_MXmin_s() As Integer
        Public z_pali_MYmax() As Double
        Public z_pali_MYmax_c() As Integer
        Public z_pali_MYmax_s() As Integer
        Public z_pali_MYmin() As Double
        Public z_pali_MYmin_c() As Integer
        Public z_pali_MYmin_s() As Integer
        Public z_pali_Nmax() As Double
        Public z_pali_Nmax_c() As Integer
        Public z_pali_Nmax_s() As Integer
        Public z_pali_Nmin() As Double
        Public z_pali_Nmin_c() As Integer
        Public z_pali_Nmin_s() As Integer
        Public z_pali_TXmax() As Double
        Public z_pali_TXmax_c() As Integer
        Public z_pali_TXmax_s() As Integer
        Public z_pali_TXmin() As Double
        Public z_pali_TXmin_c() As Integer
        Public z_pali_TXmin_s() As Integer
        Public z_pali_TYmax() As Double
        Public z_pali_TYmax_c() As Integer
        Public z_pali_TYmax_s() As Integer
        Public z_pali_TYmin() As Double
        Public z_pali_TYmin_c() As Integer
        Public z_pali_TYmin_s() As Integer
    End Structure

    ''' <summary>Risultati delle verifiche di una trave di collegamento.</summary>
    Public Structure VerificheTrave
        ''' <summary>
        ''' Stored one per connecting beam in PL9_tra(MAX_TRAVI), which has 201 slots. All six
        ''' fields are Double and start at 0.
        ''' </summary>
        Public travi_Afr As Double
        Public travi_Afstaf As Double
        Public travi_Nmax As Double
        Public travi_NmaxNTC As Double
        Public travi_passoS As Double
        Public travi_Tmax As Double
    End Structure

    ''' <summary>Armatura minima del plinto di un punto maglia per il computo.</summary>
    Public Structure VolumiPuntoMaglia
        ''' <summary>
        ''' Stored one per point in PL9_Volum. All four fields are Double and start at 0.
        ''' </summary>
        Public arminXferInf As Double
        Public arminXferSup As Double
        Public arminYferInf As Double
        Public arminYferSup As Double
    End Structure

    ''' <summary>Colori delle intestazioni delle tabelle del terreno nella relazione.</summary>
    Public Structure ColoriIntestazioni
        ''' <summary>
        ''' Five Color arrays, each Nothing until sized. The module keeps a single instance of this
        ''' structure in PL3_clr.
        ''' </summary>
        Public PL3_intest() As Color
        Public PL3_intest_sd() As Color
        Public PL3_intest_sn() As Color
        Public PL3_intest_start() As Color
        Public PL3_intest_std() As Color
    End Structure

    ''' <summary>
    ''' Barre di uno strato di armatura tagliate da una sezione del plinto: numero, area e quota
    ''' media dal lembo più vicino.
    ''' </summary>
    Public Class PL9_info_fer
        ''' <summary>
        ''' This is a class, not a structure, so every variable holding an instance refers to the
        ''' same object. A method that receives one can change the caller's counts. Fields start at
        ''' 0.
        ''' </summary>
        Public m_nfer As Integer
        Public m_afer As Double
        Public m_zmed As Double
    End Class

    ''' <summary>
    ''' Pressione in un vertice del plinto per ogni caso di carico e sestetto.
    ''' </summary>
    Public Class InfoSigmaVertice
        ''' <summary>
        ''' A jagged array. The outer level is sized by the constructor, one slot per case. Each
        ''' inner level is created separately by NumeroSestetti, so different cases may hold
        ''' different numbers of sestetti.
        ''' </summary>
        Private m_v()() As Double

        Public Sub New(ByVal ncasi As Integer)
            ' Math.Max keeps at least one slot. For example, ncasi = 0 gives ReDim m_v(0), one
            ' case, and ncasi = 3 gives bound 2, cases 0..2. Every inner array stays Nothing at
            ' this point.
            ReDim m_v(Math.Max(ncasi, 1) - 1)
        End Sub

        ''' <summary>Fissa il numero di sestetti del caso ic.</summary>
        Public Sub NumeroSestetti(ByVal ic As Integer, ByVal nses As Integer)
            ' There is no Preserve, so calling this again for the same ic drops every value stored
            ' for that case. An ic outside the outer bounds throws IndexOutOfRangeException. For
            ' example, nses = 0 still gives one slot, and nses = 4 gives indices 0..3.
            ReDim m_v(ic)(Math.Max(nses, 1) - 1)
        End Sub

        ''' <summary>
        ''' Reads and writes one value. Both directions need NumeroSestetti to have run for ic;
        ''' otherwise m_v(ic) is Nothing and the access throws NullReferenceException.
        ''' </summary>
        Public Property w_vi_ic(ByVal ic As Integer, ByVal ise As Integer) As Double
            Get
                Return m_v(ic)(ise)
            End Get
            Set(ByVal value As Double)
                m_v(ic)(ise) = value
            End Set
        End Property

        ''' <summary>
        ''' As the default property, it lets an instance v be read as v(ic, ise). It has no setter,
        ''' so writes must go through w_vi_ic.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal ic As Integer, ByVal ise As Integer) As Double
            Get
                Return m_v(ic)(ise)
            End Get
        End Property
    End Class
#End Region

#Region "Dati"

    ' PL1 - geometria: punti maglia (plinti), tipi di plinto, pilastri, bicchieri e travi di collegamento
    Public PL1_bc_arm_coeff As Double
    ''' <summary>
    ''' Every per-type array is declared (MAX_TIPI), giving 51 slots, indices 0..50. A type index
    ''' held elsewhere must stay within that range, and each group's _numero field gives its count.
    ''' </summary>
    Public PL1_bc_arm_coprif(MAX_TIPI) As Double
    Public PL1_bc_arm_nCer_fl(MAX_TIPI) As Integer
    Public PL1_bc_arm_nCer_tr(MAX_TIPI) As Integer
    Public PL1_bc_arm_nPil_tr(MAX_TIPI) As Integer
    Public PL1_bc_arm_phi(MAX_TIPI) As Double
    Public PL1_bc_arm_phi_pil(MAX_TIPI) As Double
    Public PL1_bc_rastr_A(MAX_TIPI) As Double
    Public PL1_bc_rastr_B(MAX_TIPI) As Double
    Public PL1_bc_rastr_d(MAX_TIPI) As Double
    Public PL1_bc_rastr_e(MAX_TIPI) As Double
    Public PL1_bc_rastr_f(MAX_TIPI) As Double
    ''' <summary>
    ''' Count for the PL1_bc_rastr_* arrays. Slots at this index and above are not counted.
    ''' </summary>
    Public PL1_bc_rastr_numero As Integer
    Public PL1_bc_rastr_o(MAX_TIPI) As Double
    Public PL1_bc_rastr_s(MAX_TIPI) As Double
    ''' <summary>
    ''' Count for the per-point arrays sized (MAX_PM). For example, with PL1_n_plinti = 3,
    ''' PL1_x_plinto(0) to PL1_x_plinto(2) are counted and the other 98 of the 101 slots fall
    ''' outside the count.
    ''' </summary>
    Public PL1_n_plinti As Integer
    Public PL1_n_travi As Integer
    Public PL1_NomeRifAssoluto As String
    ''' <summary>
    ''' An Integer pair per beam, read at the same beam index as PL1_tipo_trave and
    ''' PL1_puntat_trave.
    ''' </summary>
    Public PL1_p0_trave(MAX_TRAVI) As Integer
    Public PL1_p1_trave(MAX_TRAVI) As Integer
    Public PL1_pil_circ_A(MAX_TIPI) As Double
    Public PL1_pil_circ_numero As Integer
    Public PL1_pil_flib_alt(MAX_TIPI) As Double
    Public PL1_pil_flib_bas(MAX_TIPI) As Double
    Public PL1_pil_flib_numContorni(MAX_TIPI) As Integer
    Public PL1_pil_flib_numFormeLibere As Integer
    ''' <summary>
    ''' PL1_pil_flib_numContorni(t) counts the contours of free shape t. numVert(t, c) counts the
    ''' vertices of contour c, which bounds the third index of PL1_pil_flib_X and PL1_pil_flib_Y.
    ''' </summary>
    Public PL1_pil_flib_numVert(MAX_TIPI, MAX_CONTORNI) As Integer
    Public PL1_pil_flib_X(MAX_TIPI, MAX_CONTORNI, MAX_VERTICI) As Double
    Public PL1_pil_flib_Y(MAX_TIPI, MAX_CONTORNI, MAX_VERTICI) As Double
    Public PL1_pil_quad_A(MAX_TIPI) As Double
    Public PL1_pil_quad_numero As Integer
    Public PL1_pil_rett_A(MAX_TIPI) As Double
    Public PL1_pil_rett_B(MAX_TIPI) As Double
    Public PL1_pil_rett_numero As Integer
    Public PL1_pl_quad_A(MAX_TIPI) As Double
    Public PL1_pl_quad_B(MAX_TIPI) As Double
    Public PL1_pl_quad_c(MAX_TIPI) As Double
    Public PL1_pl_quad_d(MAX_TIPI) As Double
    Public PL1_pl_quad_e(MAX_TIPI) As Double
    Public PL1_pl_quad_f(MAX_TIPI) As Double
    Public PL1_pl_quad_H(MAX_TIPI) As Double
    ''' <summary>
    ''' The quad and rett plate groups carry the same field set: sizes, H, the magr and magrS
    ''' options, and the QTpSoll/QuotaSl pair. A change to one group usually needs the same change
    ''' in the other.
    ''' </summary>
    Public PL1_pl_quad_magr(MAX_TIPI) As Boolean
    Public PL1_pl_quad_magr_largh(MAX_TIPI) As Double
    Public PL1_pl_quad_magr_spess(MAX_TIPI) As Double
    Public PL1_pl_quad_magrS(MAX_TIPI) As Boolean
    Public PL1_pl_quad_magrS_largh(MAX_TIPI) As Double
    Public PL1_pl_quad_magrS_nX(MAX_TIPI) As Integer
    Public PL1_pl_quad_magrS_nY(MAX_TIPI) As Integer
    Public PL1_pl_quad_magrS_phi(MAX_TIPI) As Double
    Public PL1_pl_quad_magrS_spess(MAX_TIPI) As Double
    Public PL1_pl_quad_numero As Integer
    Public PL1_pl_quad_QTpSoll(MAX_TIPI) As QuotaTipoSoll
    Public PL1_pl_quad_QuotaSl(MAX_TIPI) As Double
    Public PL1_pl_rett_A(MAX_TIPI) As Double
    Public PL1_pl_rett_B(MAX_TIPI) As Double
    Public PL1_pl_rett_c(MAX_TIPI) As Double
    Public PL1_pl_rett_d(MAX_TIPI) As Double
    Public PL1_pl_rett_e(MAX_TIPI) As Double
    Public PL1_pl_rett_f(MAX_TIPI) As Double
    Public PL1_pl_rett_H(MAX_TIPI) As Double
    Public PL1_pl_rett_magr(MAX_TIPI) As Boolean
    Public PL1_pl_rett_magr_largh(MAX_TIPI) As Double
    Public PL1_pl_rett_magr_spess(MAX_TIPI) As Double
    Public PL1_pl_rett_magrS(MAX_TIPI) As Boolean
    Public PL1_pl_rett_magrS_largh(MAX_TIPI) As Double
    Public PL1_pl_rett_magrS_nX(MAX_TIPI) As Integer
    Public PL1_pl_rett_magrS_nY(MAX_TIPI) As Integer
    Public PL1_pl_rett_magrS_phi(MAX_TIPI) As Double
    Public PL1_pl_rett_magrS_spess(MAX_TIPI) As Double
    Public PL1_pl_rett_numero As Integer
    Public PL1_pl_rett_QTpSoll(MAX_TIPI) As QuotaTipoSoll
    Public PL1_pl_rett_QuotaSl(MAX_TIPI) As Double
    Public PL1_puntat_bicch(MAX_PM) As Integer
    Public PL1_puntat_plinto(MAX_PM) As Integer
    Public PL1_puntat_stra(MAX_PM) As Integer
    Public PL1_puntat_trave(MAX_TRAVI) As Integer
    Public PL1_rotaz_bicch(MAX_PM) As Double
    Public PL1_rotaz_plinto(MAX_PM) As Double
    Public PL1_tipo_bicch(MAX_PM) As tipo_bicch
    Public PL1_tipo_plinto(MAX_PM) As tipo_plinto
    Public PL1_tipo_trave(MAX_TRAVI) As tipo_trave
    Public PL1_tr_aT_A(MAX_TIPI) As Double
    Public PL1_tr_aT_d(MAX_TIPI) As Double
    Public PL1_tr_aT_numero As Integer
    Public PL1_tr_rett_A(MAX_TIPI) As Double
    Public PL1_tr_rett_B(MAX_TIPI) As Double
    Public PL1_tr_rett_numero As Integer
    ''' <summary>
    ''' The coordinates share their point index with every other MAX_PM array, including PL9_ver and
    ''' the last index of the PL2_cascar_* arrays.
    ''' </summary>
    Public PL1_x_plinto(MAX_PM) As Double
    Public PL1_y_plinto(MAX_PM) As Double
    Public PL1_z_plinto(MAX_PM) As Double

    ' PL2 - casi di carico e sestetti di sollecitazione (N, Mx, My, Tx, Ty) per caso, sestetto e punto maglia
    Public PL2_cascar_desc(MAX_CASI) As String
    ''' <summary>
    ''' A String array, so each of its 151 × 129 cells is Nothing until set.
    ''' </summary>
    Public PL2_cascar_descQuint(MAX_CASI, MAX_SEST) As String
    ''' <summary>
    ''' Each of the five PL2 arrays N, Mx, My, Tx and Ty is (MAX_CASI, MAX_SEST, MAX_PM). That is
    ''' 151 × 129 × 101 = 1,967,379 Doubles, about 15.7 MB per array and about 78.7 MB together, all
    ''' allocated when the module is first used.
    ''' </summary>
    Public PL2_cascar_Mx(MAX_CASI, MAX_SEST, MAX_PM) As Double
    Public PL2_cascar_My(MAX_CASI, MAX_SEST, MAX_PM) As Double
    Public PL2_cascar_N(MAX_CASI, MAX_SEST, MAX_PM) As Double
    Public PL2_cascar_nome(MAX_CASI) As String
    ''' <summary>
    ''' Number of cases in use. For each case ic below this count, PL2_cascar_numQuint(ic) says how
    ''' many sestetti of that case are filled.
    ''' </summary>
    Public PL2_cascar_num As Integer
    Public PL2_cascar_numQuint(MAX_CASI) As Integer
    ''' <summary>
    ''' The tamp fields form one extra set of N, Mx, My, Tx and Ty per point, not per case and
    ''' sestetto. They sit next to the PL2_cascar_tamp_usa flag.
    ''' </summary>
    Public PL2_cascar_tamp_desc As String
    Public PL2_cascar_tamp_Mx(MAX_PM) As Double
    Public PL2_cascar_tamp_My(MAX_PM) As Double
    Public PL2_cascar_tamp_N(MAX_PM) As Double
    Public PL2_cascar_tamp_Tx(MAX_PM) As Double
    Public PL2_cascar_tamp_Ty(MAX_PM) As Double
    Public PL2_cascar_tamp_usa As Boolean
    Public PL2_cascar_tipo(MAX_CASI) As tipo_cas
    Public PL2_cascar_Tx(MAX_CASI, MAX_SEST, MAX_PM) As Double
    Public PL2_cascar_Ty(MAX_CASI, MAX_SEST, MAX_PM) As Double
    ''' <summary>
    ''' Declared without an initial value, so each coefficient starts at 0, not 1, until it is set.
    ''' </summary>
    Public PL2_coeffMolt(MAX_CASI) As Double
    ''' <summary>
    ''' One Boolean per case; cases never set read False.
    ''' </summary>
    Public PL2_sism(MAX_CASI) As Boolean

    ' PL3 - terreno: tipi di terreno, stratigrafie e prove penetrometriche SPT e CPT
    Public PL3_cpt_fs(MAX_PROVE, MAX_MISURE) As Double
    ''' <summary>
    ''' Name arrays start as Nothing, unlike the report heading strings, which start as
    ''' String.Empty.
    ''' </summary>
    Public PL3_cpt_nome(MAX_PROVE) As String
    Public PL3_cpt_numCpt(MAX_PROVE) As Integer
    ''' <summary>
    ''' The two test families are counted separately: PL3_cpt_numProve for CPT tests and
    ''' PL3_spt_numProve for SPT tests.
    ''' </summary>
    Public PL3_cpt_numProve As Integer
    Public PL3_cpt_qc(MAX_PROVE, MAX_MISURE) As Double
    Public PL3_cpt_quota(MAX_PROVE, MAX_MISURE) As Double
    Public PL3_spt_nome(MAX_PROVE) As String
    Public PL3_spt_Nspt(MAX_PROVE, MAX_MISURE) As Double
    Public PL3_spt_numProve As Integer
    Public PL3_spt_numSpt(MAX_PROVE) As Integer
    Public PL3_spt_quota(MAX_PROVE, MAX_MISURE) As Double
    Public PL3_str_colore(MAX_STG) As Color
    Public PL3_str_Falda(MAX_STG) As Boolean
    ''' <summary>
    ''' The strata arrays put the stratum index first and the stratigraphy index second.
    ''' PL3_str_num(s) counts the strata of stratigraphy s.
    ''' </summary>
    Public PL3_str_nome(MAX_STRATI, MAX_STG) As String
    Public PL3_str_num(MAX_STG) As Integer
    Public PL3_str_numStg As Integer
    Public PL3_str_punter(MAX_STRATI, MAX_STG) As Integer
    Public PL3_str_puntpr(MAX_STG) As Integer
    Public PL3_str_quota(MAX_STRATI, MAX_STG) As Double
    Public PL3_str_quotaFalda(MAX_STG) As Double
    Public PL3_str_tipopr(MAX_STG) As tipo_prova
    Public PL3_tr_angAttr(MAX_TERRENI) As Double
    Public PL3_tr_coes(MAX_TERRENI) As Double
    Public PL3_tr_ModTaglio(MAX_TERRENI) As Double
    Public PL3_tr_nome(MAX_TERRENI) As String
    ''' <summary>
    ''' Number of soil types in use in the PL3_tr_* arrays, each of which has 51 slots.
    ''' </summary>
    Public PL3_tr_num As Integer
    Public PL3_tr_pesoVol(MAX_TERRENI) As Double
    Public PL3_tr_pesoVolSat(MAX_TERRENI) As Double
    Public PL3_tr_poisson(MAX_TERRENI) As Double
    Public PL3_tr_resTaglio(MAX_TERRENI) As Double
    Public PL3_tr_rqd(MAX_TERRENI) As Double
    Public PL3_tr_tipo(MAX_TERRENI) As tipo_terreno

    ' PL4 - materiali: calcestruzzo (0 plinto, 1 bicchiere, 2 travi) e acciaio secondo DM, EC e NTC
    Public PL4_clsUguale As Boolean
    Public PL4_DM_acc_descr As String
    Public PL4_DM_acc_E As Double
    Public PL4_DM_acc_epsilonUD As Double
    Public PL4_DM_acc_epsilonYD As Double
    Public PL4_DM_acc_ftk As Double
    Public PL4_DM_acc_fud As Double
    Public PL4_DM_acc_fyd As Double
    Public PL4_DM_acc_fyk As Double
    Public PL4_DM_acc_gammaS As Double
    Public PL4_DM_acc_nOmol As Double
    Public PL4_DM_acc_sigmaAmm As Double
    Public PL4_DM_acc_tipoAcc As Integer
    ''' <summary>
    ''' Each (2) array holds three entries, indexed 0, 1 and 2. The DM, EC and NTC groups keep
    ''' separate copies of the concrete and steel data, and nothing here copies values between them,
    ''' so each group is filled on its own.
    ''' </summary>
    Public PL4_DM_cls_alfacc(2) As Double
    Public PL4_DM_cls_alphaT(2) As Double
    Public PL4_DM_cls_descr(2) As String
    Public PL4_DM_cls_E(2) As Double
    Public PL4_DM_cls_epsilonC2(2) As Double
    Public PL4_DM_cls_epsilonCu2(2) As Double
    Public PL4_DM_cls_fcd(2) As Double
    Public PL4_DM_cls_fck(2) As Double
    Public PL4_DM_cls_fctd(2) As Double
    Public PL4_DM_cls_gamma(2) As Double
    Public PL4_DM_cls_gammac(2) As Double
    Public PL4_DM_cls_Rck(2) As Double
    Public PL4_DM_cls_sigmaAmm(2) As Double
    Public PL4_DM_cls_tauC0(2) As Double
    Public PL4_DM_cls_tauC1(2) As Double
    Public PL4_DM_SLU_ok As Boolean
    Public PL4_DM_TA_ok As Boolean
    Public PL4_EC_acc_descr As String
    Public PL4_EC_acc_E As Double
    Public PL4_EC_acc_epsilonUD As Double
    Public PL4_EC_acc_epsilonYD As Double
    Public PL4_EC_acc_ftk As Double
    Public PL4_EC_acc_fud As Double
    Public PL4_EC_acc_fyd As Double
    Public PL4_EC_acc_fyk As Double
    Public PL4_EC_acc_gammaS As Double
    Public PL4_EC_acc_tipoAcc As Integer
    Public PL4_EC_cls_alfacc(2) As Double
    Public PL4_EC_cls_alphaT(2) As Double
    Public PL4_EC_cls_descr(2) As String
    Public PL4_EC_cls_epsilonC2(2) As Double
    Public PL4_EC_cls_epsilonCu2(2) As Double
    Public PL4_EC_cls_fcd(2) As Double
    Public PL4_EC_cls_fck(2) As Double
    Public PL4_EC_cls_gamma(2) As Double
    Public PL4_EC_cls_gammac(2) As Double
    Public PL4_NTC_acc_descr As String
    Public PL4_NTC_acc_E As Double
    Public PL4_NTC_acc_epsilonUD As Double
    Public PL4_NTC_acc_epsilonYD As Double
    Public PL4_NTC_acc_ftk As Double
    Public PL4_NTC_acc_fud As Double
    Public PL4_NTC_acc_fyd As Double
    Public PL4_NTC_acc_fyk As Double
    Public PL4_NTC_acc_gammaS As Double
    Public PL4_NTC_acc_tipoAcc As Integer
    Public PL4_NTC_cls_alfacc(2) As Double
    Public PL4_NTC_cls_alphaT(2) As Double
    Public PL4_NTC_cls_descr(2) As String
    Public PL4_NTC_cls_epsilonC2(2) As Double
    Public PL4_NTC_cls_epsilonCu2(2) As Double
    Public PL4_NTC_cls_fcd(2) As Double
    Public PL4_NTC_cls_fck(2) As Double
    Public PL4_NTC_cls_gamma(2) As Double
    Public PL4_NTC_cls_gammac(2) As Double
    Public PL4_NTC_cls_tipoCls(2) As Integer
    Public PL4_NTC_punz_p1n As Double
    Public PL4_NTC_punz_pmc As Integer

    ' PL5 - norma di verifica e coefficienti parziali
    Public PL5_appro As ApprocciEC
    Public PL5_combi As String
    ''' <summary>
    ''' PL5_DM_ok, PL5_EC_ok and PL5_NTC_ok are three independent Booleans. Nothing in this module
    ''' stops more than one of them, or none, from being True.
    ''' </summary>
    Public PL5_DM_ok As Boolean
    Public PL5_EC_ok As Boolean
    Public PL5_gammac As Double
    Public PL5_gammaCu As Double
    Public PL5_gammafi As Double
    Public PL5_gammaRv As Double
    Public PL5_NTC_appro As ApprocciNTC
    ''' <summary>
    ''' The M1/M2 and R1–R3 factors default to 0, not 1. A product using one before it is set gives
    ''' 0, and dividing by one gives Infinity, or NaN when the numerator is also 0.
    ''' </summary>
    Public PL5_NTC_M1_c As Double
    Public PL5_NTC_M1_phi As Double
    Public PL5_NTC_M1_su As Double
    Public PL5_NTC_M2_c As Double
    Public PL5_NTC_M2_phi As Double
    Public PL5_NTC_M2_su As Double
    Public PL5_NTC_ok As Boolean
    Public PL5_NTC_R1_h As Double
    Public PL5_NTC_R1_v As Double
    Public PL5_NTC_R2_h As Double
    Public PL5_NTC_R2_v As Double
    Public PL5_NTC_R3_h As Double
    Public PL5_NTC_R3_v As Double

    ' PL6 - armatura dei plinti e delle travi
    Public PL6_quad_distr(MAX_TIPI) As Integer
    Public PL6_quad_distrCono_p1(MAX_TIPI) As Double
    Public PL6_quad_distrCono_sup(MAX_TIPI) As Boolean
    Public PL6_quad_distrPali_p1(MAX_TIPI) As Double
    Public PL6_quad_inf_r1(MAX_TIPI) As Double
    Public PL6_quad_inf_r2(MAX_TIPI) As Double
    Public PL6_quad_sup_r1(MAX_TIPI) As Double
    Public PL6_quad_sup_r2(MAX_TIPI) As Double
    Public PL6_quad_tipoInf(MAX_TIPI) As tipo_ferro_inf
    Public PL6_quad_tipoSup(MAX_TIPI) As tipo_ferro_sup
    Public PL6_rett_distr(MAX_TIPI) As Integer
    Public PL6_rett_distrCono_p1(MAX_TIPI) As Double
    Public PL6_rett_distrCono_sup(MAX_TIPI) As Boolean
    Public PL6_rett_distrPali_p1(MAX_TIPI) As Double
    Public PL6_rett_inf_r1(MAX_TIPI) As Double
    Public PL6_rett_inf_r2(MAX_TIPI) As Double
    Public PL6_rett_sup_r1(MAX_TIPI) As Double
    Public PL6_rett_sup_r2(MAX_TIPI) As Double
    Public PL6_rett_tipoInf(MAX_TIPI) As tipo_ferro_inf
    Public PL6_rett_tipoSup(MAX_TIPI) As tipo_ferro_sup
    ''' <summary>
    ''' A single bar diameter for all connecting beams and a single one for their stirrups, rather
    ''' than one per beam type.
    ''' </summary>
    Public PL6_tra_phi As Double
    Public PL6_tra_staf_phi As Double

    ' PL7 - campi di armatura dei tipi di plinto (tipo, inferiore/superiore, direzione x/y, campo)
    Public PL7_quad_camp_numCam(MAX_TIPI, 1, 1) As Integer
    Public PL7_quad_camp_numFer(MAX_TIPI, 1, 1, MAX_CAMPI) As Integer
    Public PL7_quad_camp_puntatF(MAX_TIPI, 1, 1, MAX_CAMPI) As Integer
    Public PL7_rett_camp_numCam(MAX_TIPI, 1, 1) As Integer
    Public PL7_rett_camp_numFer(MAX_TIPI, 1, 1, MAX_CAMPI) As Integer
    Public PL7_rett_camp_puntatF(MAX_TIPI, 1, 1, MAX_CAMPI) As Integer

    ' PL8 - elenco dei diametri delle barre
    Public PL8_fer_num As Integer
    Public PL8_fer_phi(MAX_FERRI) As Double

    ' PL10 - pali: tipi di palo e disposizione dei pali nei tipi di plinto
    Public PL10_pal_acc_copr(MAX_TIPI) As Double
    Public PL10_pal_acc_L_fi(MAX_TIPI) As Double
    Public PL10_pal_acc_LanP(MAX_TIPI) As Double
    Public PL10_pal_acc_Lnum(MAX_TIPI) As Integer
    Public PL10_pal_acc_S_fi(MAX_TIPI) As Double
    Public PL10_pal_acc_Spas(MAX_TIPI) As Double
    Public PL10_pal_cls_diam(MAX_TIPI) As Double
    Public PL10_pal_cls_lung(MAX_TIPI) As Double
    Public PL10_pal_cls_tipo(MAX_TIPI) As Tipo_Palo
    Public PL10_pal_num As Integer
    Public PL10_quad_beta_palo(MAX_TIPI, MAX_PALI) As Double
    Public PL10_quad_cern_palo(MAX_TIPI, MAX_PALI) As Boolean
    Public PL10_quad_lung_palo(MAX_TIPI, MAX_PALI) As Double
    ''' <summary>
    ''' For plate type t, PL10_quad_num_paliplinto(t) gives how many entries along the second index
    ''' of the PL10_quad_*_palo arrays are counted, out of 51 slots.
    ''' </summary>
    Public PL10_quad_num_paliplinto(MAX_TIPI) As Integer
    Public PL10_quad_puntat_palo(MAX_TIPI, MAX_PALI) As Integer
    Public PL10_quad_teta_palo(MAX_TIPI, MAX_PALI) As Double
    Public PL10_quad_x_palo(MAX_TIPI, MAX_PALI) As Double
    Public PL10_quad_y_palo(MAX_TIPI, MAX_PALI) As Double
    Public PL10_rett_beta_palo(MAX_TIPI, MAX_PALI) As Double
    Public PL10_rett_cern_palo(MAX_TIPI, MAX_PALI) As Boolean
    Public PL10_rett_lung_palo(MAX_TIPI, MAX_PALI) As Double
    Public PL10_rett_num_paliplinto(MAX_TIPI) As Integer
    Public PL10_rett_puntat_palo(MAX_TIPI, MAX_PALI) As Integer
    Public PL10_rett_teta_palo(MAX_TIPI, MAX_PALI) As Double
    Public PL10_rett_x_palo(MAX_TIPI, MAX_PALI) As Double
    Public PL10_rett_y_palo(MAX_TIPI, MAX_PALI) As Double

    ' PL11 - opzioni di calcolo e azione sismica
    Public PL11_BicchResAgg As Boolean
    Public PL11_BicchResAgg_fctdMan As Boolean
    Public PL11_BicchResAgg_fctdMan_val As Double
    Public PL11_BicchResAgg_Up As Boolean
    ''' <summary>
    ''' Most PL11 options are single values for the whole job, but this array holds one value per
    ''' point.
    ''' </summary>
    Public PL11_BicchResAgg_val(MAX_PM) As Double
    Public PL11_CapPort_verDren As Boolean
    Public PL11_CapPort_verForzate As Boolean
    Public PL11_CapPort_verNonDren As Boolean
    Public PL11_ConsideraPPbicchiere As Boolean
    Public PL11_ConsideraPPbicchierePieno As Boolean
    Public PL11_ConsideraPPcls As Boolean
    Public PL11_ConsideraPPmagr As Boolean
    Public PL11_ConsideraPPreinterro As Boolean
    Public PL11_ConsideraPPreinterro_gd As Double
    Public PL11_ConsideraTerLatCport As Boolean
    Public PL11_GerFon As Boolean
    Public PL11_ozpC_maxCed As Double
    Public PL11_ozpC_maxSig_mgr As Double
    Public PL11_ozpC_maxSig_ter As Double
    Public PL11_ozpC_rappPliToz As Double
    ''' <summary>
    ''' This option is an Integer rather than a Boolean or Double, and it starts at 0.
    ''' </summary>
    Public PL11_ozpC_ridTagApp As Integer
    Public PL11_Scorr_coeCoe As Double
    Public PL11_Scorr_coeFi As Double
    ''' <summary>
    ''' Defaults to 0, which is none of grado_6, grado_9 or grado_12.
    ''' </summary>
    Public PL11_Sisma_DM_Grado As Sisma_DM_grado
    Public PL11_Sisma_DM_OK As Boolean
    Public PL11_Sisma_EC_OK As Boolean
    Public PL11_Sisma_EC_Zona As Sisma_EC_zona
    Public PL11_Sisma_NTC_Ag As Double
    Public PL11_Sisma_NTC_Ctop As Sisma_NTC_Ctop
    Public PL11_Sisma_NTC_Fo As Double
    Public PL11_Sisma_NTC_OK As Boolean
    Public PL11_Sisma_NTC_Ttipo As Sisma_NTC_tipo
    Public PL11_Sisma_NTC_Zona As Sisma_NTC_zona

    ''' <summary>
    ''' A single structure whose Color arrays start as Nothing.
    ''' </summary>
    Public PL3_clr As ColoriIntestazioni
    ''' <summary>
    ''' Indexed by point like the PL1 point arrays, with 101 slots. Each element's array fields
    ''' start as Nothing.
    ''' </summary>
    Public PL9_ver(MAX_PM) As VerifichePuntoMaglia
    ''' <summary>
    ''' One VerificheTrave per beam, indexed like PL1_tipo_trave.
    ''' </summary>
    Public PL9_tra(MAX_TRAVI) As VerificheTrave
    Public PL9_Volum(MAX_PM) As VolumiPuntoMaglia
#End Region

#Region "Stato del lavoro e opzioni"
    ' stato delle analisi e della relazione
    Public RelazioneOk As Boolean
    Public AnalisiGeoOK As Boolean
    Public AnalisiStrOK As Boolean
    ''' <summary>Vero quando l'armatura dei plinti è definita (le verifiche strutturali la richiedono).</summary>
    Public armOk As Boolean = True
    ''' <summary>Perimetro di punzonamento DM a metà altezza (45°) invece che all'altezza utile.</summary>
    Public MetaAltPunz As Boolean
    ''' <summary>Interpolazione dei dati delle prove penetrometriche nei cedimenti.</summary>
    Public SptInterpola As Boolean
    ''' <summary>Vero mentre si disegna la distinta delle armature.</summary>
    Public Distinta As Boolean
    ''' <summary>Punto maglia con terreno coesivo sotto la fondazione (capacità portante anche non drenata).</summary>
    Public capor_VerCoe(MAX_PM) As Boolean
    ''' <summary>Nodo base del modello da cui sono stati importati i sestetti (-1: nessuna importazione).</summary>
    Public imp_dw_nodobase As Integer = -1

    ' intestazione della relazione
    Public pl_filogo As String = String.Empty
    ''' <summary>
    ''' The heading strings start as String.Empty, so concatenation and .Length work on them without
    ''' a Nothing check.
    ''' </summary>
    Public pl_commit As String = String.Empty
    Public pl_descprg As String = String.Empty
    Public pl_dirlav As String = String.Empty
    Public pl_impresa As String = String.Empty
    Public pl_locsito As String = String.Empty
    Public pl_proget As String = String.Empty

    ' computo metrico: costi unitari (cls a mc, acciaio a daN) e risultati
    Public pl1_cmp_cuCls As Double
    ''' <summary>
    ''' Unit costs default to 0, so any total computed from them reads 0 until the costs are set.
    ''' </summary>
    Public pl1_cmp_cuClsMgr As Double
    Public pl1_cmp_cuAcc As Double
    ''' <summary>
    ''' One As clause applies to every name in its list, so all six here are Double, as are the
    ''' names on the next two lines.
    ''' </summary>
    Public cmp_v_pl, cmp_p_pl, cmp_v_mgr, cmp_p_mgr, cmp_v_tot, cmp_p_tot As Double
    Public cmp_p_acc_pl, cmp_p_acc_mgr, cmp_p_acc_tot As Double
    Public cmp_c_cls_tot, cmp_c_clsmgr_tot, cmp_c_acc_tot, cmp_c_tot As Double

    ' capitoli della relazione (OpzRelazione) e casi della relazione delle tensioni (OpzRelSigma)
    Public rel_cb_1, rel_cb_2, rel_cb_3, rel_cb_4, rel_cb_5, rel_cb_6, rel_cb_7, rel_cb_8, rel_cb_9, rel_cb_10 As Boolean
    ''' <summary>
    ''' rel_cb_11b is a separate flag sitting between rel_cb_11 and rel_cb_12. Every flag in these
    ''' lists starts False.
    ''' </summary>
    Public rel_cb_11, rel_cb_11b, rel_cb_12, rel_cb_13, rel_cb_14, rel_cb_15, rel_cb_16, rel_cb_17, rel_cb_18 As Boolean
    Public rel_cb_19, rel_cb_20, rel_cb_21, rel_cb_22, rel_cb_23, rel_cb_24 As Boolean
    ''' <summary>
    ''' Twelve Booleans across these two lines, all False until set.
    ''' </summary>
    Public rel_sig_cb_1, rel_sig_cb_2, rel_sig_cb_3, rel_sig_cb_4, rel_sig_cb_5, rel_sig_cb_6 As Boolean
    Public rel_sig_cb_7, rel_sig_cb_8, rel_sig_cb_9, rel_sig_cb_10, rel_sig_cb_11, rel_sig_cb_12 As Boolean

    ' tabella riassuntiva delle verifiche nella relazione: nomi delle verifiche e colori
    Public tabvertot_nomi As Boolean = True
    ''' <summary>
    ''' Initialized at declaration, so these six colours are in place before any code changes them.
    ''' Color here is the System.Drawing structure.
    ''' </summary>
    Public tmp_col1 As Color = Color.Green
    Public tmp_col2 As Color = Color.Red
    Public tmp_col3 As Color = Color.Orange
    Public tmp_col4 As Color = Color.Gray
    Public tmp_col5 As Color = Color.Black
    Public tmp_col6 As Color = Color.White
#End Region

#Region "Risultati dei pali"
    ' capacità portante di ogni palo dei punti maglia: fattore di sicurezza, sforzo normale,
    ' portate a compressione e a trazione, caso e sestetto
    Public ris_cp_pal_Fs(MAX_PM, MAX_PALI) As Double
    ''' <summary>
    ''' Each (MAX_PM, MAX_PALI) array has 101 × 51 = 5151 cells, indexed by point first and pile
    ''' second.
    ''' </summary>
    Public ris_cp_pal_N(MAX_PM, MAX_PALI) As Double
    Public ris_cp_pal_Qc(MAX_PM, MAX_PALI) As Double
    Public ris_cp_pal_Qt(MAX_PM, MAX_PALI) As Double
    Public ris_cp_pal_ic(MAX_PM, MAX_PALI) As Integer
    Public ris_cp_pal_is(MAX_PM, MAX_PALI) As Integer

    ' sollecitazioni massime e minime per tipo di palo: punto maglia, caso, sestetto e palo
    ' (-1: nessuno)
    Public SMTP_NorMax_ipm(MAX_TIPI), SMTP_NorMax_icas(MAX_TIPI), SMTP_NorMax_ises(MAX_TIPI), SMTP_NorMax_ipal(MAX_TIPI) As Integer
    ''' <summary>
    ''' One declaration line can hold several arrays, each with its own bound, and all four here are
    ''' Integer with 51 slots. A new array's elements are 0, which is a valid index, so the -1
    ''' marker holds only after code stores it.
    ''' </summary>
    Public SMTP_NorMin_ipm(MAX_TIPI), SMTP_NorMin_icas(MAX_TIPI), SMTP_NorMin_ises(MAX_TIPI), SMTP_NorMin_ipal(MAX_TIPI) As Integer
    Public SMTP_MomXMax_ipm(MAX_TIPI), SMTP_MomXMax_icas(MAX_TIPI), SMTP_MomXMax_ises(MAX_TIPI), SMTP_MomXMax_ipal(MAX_TIPI) As Integer
    Public SMTP_MomXMin_ipm(MAX_TIPI), SMTP_MomXMin_icas(MAX_TIPI), SMTP_MomXMin_ises(MAX_TIPI), SMTP_MomXMin_ipal(MAX_TIPI) As Integer
    Public SMTP_MomYMax_ipm(MAX_TIPI), SMTP_MomYMax_icas(MAX_TIPI), SMTP_MomYMax_ises(MAX_TIPI), SMTP_MomYMax_ipal(MAX_TIPI) As Integer
    Public SMTP_MomYMin_ipm(MAX_TIPI), SMTP_MomYMin_icas(MAX_TIPI), SMTP_MomYMin_ises(MAX_TIPI), SMTP_MomYMin_ipal(MAX_TIPI) As Integer
    Public SMTP_TagXMax_ipm(MAX_TIPI), SMTP_TagXMax_icas(MAX_TIPI), SMTP_TagXMax_ises(MAX_TIPI), SMTP_TagXMax_ipal(MAX_TIPI) As Integer
    Public SMTP_TagXMin_ipm(MAX_TIPI), SMTP_TagXMin_icas(MAX_TIPI), SMTP_TagXMin_ises(MAX_TIPI), SMTP_TagXMin_ipal(MAX_TIPI) As Integer
    Public SMTP_TagYMax_ipm(MAX_TIPI), SMTP_TagYMax_icas(MAX_TIPI), SMTP_TagYMax_ises(MAX_TIPI), SMTP_TagYMax_ipal(MAX_TIPI) As Integer
    Public SMTP_TagYMin_ipm(MAX_TIPI), SMTP_TagYMin_icas(MAX_TIPI), SMTP_TagYMin_ises(MAX_TIPI), SMTP_TagYMin_ipal(MAX_TIPI) As Integer
#End Region

End Module

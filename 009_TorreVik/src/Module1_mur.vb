Imports MideVan.Costanti
Imports MideVan.Utility
Imports MideVan.Geo
Imports MideVan

Namespace TorreVik
Partial Module Module1_mur

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'RIFERIMENTI

    'ESG1 
    'caratteristiche geometriche
    'CAR1
    'carichi
    'CAS1 
    'casi di carico semplice
    'SSM1 
    'Sisma
    '               VINC1 
    'vincoli
    'TRF1 Terreno 
    'materiale di riempimento
    'NTC
    'NOR        
    'Normative

    'RIS
    'risultati
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Friend g_dp As EstDatiProgramma
    ''' <summary>
    ''' g_fp and g_dp above are Nothing until assigned. Any member access through them before that
    ''' throws NullReferenceException.
    ''' </summary>
    Friend g_fp As Principale

    ''' <summary>
    ''' Members of a module are promoted to the enclosing namespace, so code in TorreVik can use them
    ''' unqualified. The module has no access modifier and is therefore Friend, so Public here
    ''' reaches no further than this assembly. Const values are substituted into each use when it is
    ''' compiled.
    ''' </summary>
    Public Const NULLO As Double = 0.000001
    ''' <summary>
    ''' NULLO_POLIGONINI is 0.01, ten thousand times NULLO (0.000001). Like any Double literal with
    ''' a decimal fraction, 0.01 has no exact binary form, so the stored value is the nearest
    ''' Double.
    ''' </summary>
    Public Const NULLO_POLIGONINI As Double = 0.01
    ''' <summary>
    ''' NULLO_SOLLECITAZIONI has the same value as NULLO_POLIGONINI, 0.01, but it is a separate
    ''' Const. Each use keeps the value of the name it spells.
    ''' </summary>
    Public Const NULLO_SOLLECITAZIONI As Double = 0.01
    ''' <summary>
    ''' NULLO_DIFFER_SOLLEC is 0.1, ten times NULLO_SOLLECITAZIONI. Only these two literals fix that
    ''' ratio, so editing either one changes it.
    ''' </summary>
    Public Const NULLO_DIFFER_SOLLEC As Double = 0.1
    ''' <summary>
    ''' As a Const, NCS_DA_DXF can also appear inside other constant expressions, such as NCS_DA_DXF
    ''' + 1, and each one is folded into a literal when compiled.
    ''' </summary>
    Public Const NCS_DA_DXF As Integer = 2
    ''' <summary>
    ''' NCS_DA_MOUSE and NCS_DA_DXF are both 2, but they are independent. A change to one does not
    ''' carry over to the other.
    ''' </summary>
    Public Const NCS_DA_MOUSE As Integer = 2
    ''' <summary>
    ''' NULLO_DA_DXF has the same value as NULLO but is its own constant. Changing either one leaves
    ''' the other as it is.
    ''' </summary>
    Public Const NULLO_DA_DXF As Double = 0.000001
    ''' <summary>
    ''' DISTANZAMAXARCHI is an Integer Const. In a Double expression it widens to 1.0 with no loss.
    ''' </summary>
    Public Const DISTANZAMAXARCHI As Integer = 1
    ''' <summary>
    ''' As declared, SUDDMAXARCHI (20) is four times SUDDMINARCHI (5). They are two independent
    ''' Consts, and nothing in this module ties them together.
    ''' </summary>
    Public Const SUDDMAXARCHI As Integer = 20
    Public Const SUDDMINARCHI As Integer = 5
    ''' <summary>
    ''' Each DIMnnn is a separate constant even where values repeat, as most do at 20. Edit the
    ''' constant a given use names, not every constant that shares its value.
    ''' </summary>
    Public Const DIM001 As Integer = 15
    ''' <summary>
    ''' Most DIMnnn are 20. The other values are 4, 5, 10, 15, 40, 50, 100, 101, 150, 200, 250, 500
    ''' and 750, running from DIM025 at 4 up to DIM032 at 750.
    ''' </summary>
    Public Const DIM002 As Integer = 20
    ''' <summary>
    ''' The DIMnnn are not declared in numeric order, so DIM042 sits between DIM002 and DIM036. Look
    ''' one up by its name, not by its position.
    ''' </summary>
    Public Const DIM042 As Integer = 10
    Public Const DIM036 As Integer = 20
    Public Const DIM003 As Integer = 20
    Public Const DIM004 As Integer = 20
    Public Const DIM005 As Integer = 20
    Public Const DIM016 As Integer = 20
    Public Const DIM017 As Integer = 50
    Public Const DIM018 As Integer = 20
    Public Const DIM014 As Integer = 20
    Public Const DIM006 As Integer = 20
    Public Const DIM008 As Integer = 20
    Public Const DIM011 As Integer = 20
    Public Const DIM013 As Integer = 40
    Public Const DIM010 As Integer = 10
    Public Const DIM021 As Integer = 15
    Public Const DIM012 As Integer = 20
    Public Const DIM015 As Integer = 20
    Public Const DIM019 As Integer = 20
    Public Const DIM020 As Integer = 20
    Public Const DIM022 As Integer = 20
    ''' <summary>
    ''' DIM023 is 101, the only odd value above 100 among the DIMnnn. Every other value of 100 or
    ''' more is a multiple of 50.
    ''' </summary>
    Public Const DIM023 As Integer = 101
    Public Const DIM024 As Integer = 50
    Public Const DIM025 As Integer = 4
    Public Const DIM026 As Integer = 200
    Public Const DIM009 As Integer = 50
    Public Const DIM007 As Integer = 200
    Public Const DIM028 As Integer = 200
    Public Const DIM029 As Integer = 250
    Public Const DIM037 As Integer = 100
    Public Const DIM030 As Integer = 250
    Public Const DIM031 As Integer = 250
    Public Const DIM032 As Integer = 750
    Public Const DIM033 As Integer = 100
    Public Const DIM034 As Integer = 150
    Public Const DIM035 As Integer = 100
    Public Const DIM038 As Integer = 5
    Public Const DIM039 As Integer = 5
    Public Const DIM040 As Integer = 150
    Public Const DIM041 As Integer = 500

    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. Comparing with = "" is True for
    ''' Nothing, but calling a member such as .Length on it throws.
    ''' </summary>
    Public DG1_descprg As String
    ''' <summary>
    ''' Joining a Nothing String with &amp; gives just the other operand. Text built from these
    ''' fields before they are assigned therefore raises no error but leaves the field's part out.
    ''' </summary>
    Public DG1_commit As String
    Public DG1_locsito As String
    Public DG1_proget As String
    Public DG1_dirlav As String
    Public DG1_impresa As String
    Public DG1_filogo As String

    ''' <summary>
    ''' Enum-typed fields such as ESG1_tipo start at the enum's zero value until assigned.
    ''' </summary>
    Public ESG1_tipo As Tipo_Muro
    ''' <summary>
    ''' ESG1_intmod, ESG1_intmod_val and ESG1_intmod_nv are three separate fields of type Integer,
    ''' Double and Integer. Assigning one does not update the others, so code that reads them
    ''' together depends on its writers keeping them in step.
    ''' </summary>
    Public ESG1_intmod As Integer
    Public ESG1_intmod_val As Double
    Public ESG1_intmod_nv As Integer
    ''' <summary>
    ''' ESG1_lngMur is Integer while ESG1_lngMur_val is Double. Under Option Strict Off, assigning a
    ''' Double to the Integer rounds it to the nearest whole number, and halves go to the even
    ''' neighbour, so 2.5 becomes 2.
    ''' </summary>
    Public ESG1_lngMur As Integer
    Public ESG1_lngMur_val As Double

    ''' <summary>
    ''' ESG1_elev_conc_num is an Integer count that starts at 0. A loop such as For i = 1 To
    ''' ESG1_elev_conc_num runs zero times until the count is set.
    ''' </summary>
    Public ESG1_elev_conc_num As Integer
    Public ESG1_elev_conc_z_pf As Double

    ''' <summary>
    ''' ESG1_elev_filo_tipo is typed by the Tipo_Filo enum, while ESG1_elev_filo_deltay next to it
    ''' is a plain Double that starts at 0.0.
    ''' </summary>
    Public ESG1_elev_filo_tipo As Tipo_Filo
    Public ESG1_elev_filo_deltay As Double

    '''''''''''''''''''''''''
    Public se2_nro As Integer

    Public fe1_dxOferriMuro As Double
    Public fe1_dzOferriFond As Double

    ''' <summary>
    ''' feD_diam is Double and feD_num is Integer, so a product such as feD_num * feD_diam is
    ''' computed in Double. While either field is still at its default, that product is 0.
    ''' </summary>
    Public feD_diam As Double
    Public feD_num As Integer

    ''' <summary>
    ''' fe_stf_si, like every Boolean flag in this module, starts False. The numeric fields beside
    ''' it, such as fe_stf_numTratti, keep their own values whatever the flag holds.
    ''' </summary>
    Public fe_stf_si As Boolean
    Public fe_stf_numTratti As Integer

    ''' <summary>
    ''' The fe_stf_intcls_ block mixes types: _si and _sb are Boolean and the other five are Double.
    ''' The _sb flag and the _bi value sit side by side but are stored separately.
    ''' </summary>
    Public fe_stf_intcls_si As Boolean
    Public fe_stf_intcls_cc As Double
    Public fe_stf_intcls_mc As Double
    Public fe_stf_intcls_ct As Double
    Public fe_stf_intcls_mt As Double
    Public fe_stf_intcls_sb As Boolean
    Public fe_stf_intcls_bi As Double

    ''' <summary>
    ''' fe_armT_cprf is Double and fe_armT_numTratti is Integer. They start at 0.0 and 0 whatever
    ''' fe_armT_si holds.
    ''' </summary>
    Public fe_armT_si As Boolean
    Public fe_armT_cprf As Double
    Public fe_armT_numTratti As Integer

    Public fe_atf_si As Boolean

    ''' <summary>
    ''' The fe_armF_anccos_ flags nest: anccos_si, then arm_a_si and arm_b_si, then alfa_si and
    ''' beta_si under arm_a, each of those two followed by its Double. Every flag and value is a
    ''' plain field, so a value keeps whatever was last written to it, whatever its flag holds.
    ''' </summary>
    Public fe_armF_anccos_si As Boolean
    Public fe_armF_anccos_arm_a_si As Boolean
    Public fe_armF_anccos_arm_a_alfa_si As Boolean
    Public fe_armF_anccos_arm_a_alfa As Double
    Public fe_armF_anccos_arm_a_beta_si As Boolean
    Public fe_armF_anccos_arm_a_beta As Double
    ''' <summary>
    ''' arm_a keeps two count-and-diameter pairs, nb0 with db0 and nb1 with db1. Each count is
    ''' Integer and each diameter is Double.
    ''' </summary>
    Public fe_armF_anccos_arm_a_nb0 As Integer
    Public fe_armF_anccos_arm_a_db0 As Double
    Public fe_armF_anccos_arm_a_nb1 As Integer
    Public fe_armF_anccos_arm_a_db1 As Double
    Public fe_armF_anccos_arm_b_si As Boolean
    ''' <summary>
    ''' arm_b keeps two sets, indexed 0 and 1, and each set has the same five fields: nb, ps, ds, bw
    ''' and d. In each set nb is Integer and the other four are Double.
    ''' </summary>
    Public fe_armF_anccos_arm_b_nb0 As Integer
    Public fe_armF_anccos_arm_b_ps0 As Double
    Public fe_armF_anccos_arm_b_ds0 As Double
    Public fe_armF_anccos_arm_b_bw0 As Double
    Public fe_armF_anccos_arm_b_d0 As Double
    Public fe_armF_anccos_arm_b_nb1 As Integer
    Public fe_armF_anccos_arm_b_ps1 As Double
    Public fe_armF_anccos_arm_b_ds1 As Double
    Public fe_armF_anccos_arm_b_bw1 As Double
    Public fe_armF_anccos_arm_b_d1 As Double
    ''''''''''''''
    Public ESG1_mensF_tipo As Integer

    ''' <summary>
    ''' ESG1_mensF_tipo above is an Integer, not an enum, so any Integer can be stored in it. The _0
    ''' set declares only four fields: ls, c, g and h.
    ''' </summary>
    Public ESG1_mensF_0_ls As Double
    Public ESG1_mensF_0_c As Double
    Public ESG1_mensF_0_g As Double
    Public ESG1_mensF_0_h As Double

    ''' <summary>
    ''' Counting the fields declared further down, the _1 and _2 sets end up with the same eleven
    ''' suffixes: c, d, e, f, g, h, ls, dmv, im, is and iv.
    ''' </summary>
    Public ESG1_mensF_1_c As Double
    Public ESG1_mensF_1_d As Double
    Public ESG1_mensF_1_g As Double
    Public ESG1_mensF_1_h As Double
    Public ESG1_mensF_1_ls As Double
    Public ESG1_mensF_1_e As Double
    Public ESG1_mensF_1_f As Double
    Public ESG1_mensF_1_dmv As Double

    Public ESG1_mensF_2_c As Double
    Public ESG1_mensF_2_g As Double
    Public ESG1_mensF_2_h As Double
    Public ESG1_mensF_2_ls As Double
    Public ESG1_mensF_2_e As Double
    Public ESG1_mensF_2_im As Double
    Public ESG1_mensF_2_is As Double
    Public ESG1_mensF_2_iv As Double

    ''' <summary>
    ''' ESG1_magr_spes and ESG1_magr_fuor are Doubles and keep their values whatever ESG1_magr_si
    ''' holds.
    ''' </summary>
    Public ESG1_magr_si As Boolean
    Public ESG1_magr_spes As Double
    Public ESG1_magr_fuor As Double

    ''' <summary>
    ''' The mensM, mensV, pali and tirt blocks each pair a Boolean flag with an Integer count, and
    ''' each count is set apart from its flag. ESG1_spt_num and ESG1_bulb_nrosva are counts with no
    ''' flag beside them.
    ''' </summary>
    Public ESG1_mensM_si As Boolean
    Public ESG1_mensM_num As Integer

    Public ESG1_mensV_si As Boolean
    Public ESG1_mensV_num As Integer

    Public ESG1_pali_si As Boolean
    Public ESG1_pali_num As Integer

    Public ESG1_spt_num As Integer
    Public ESG1_tirt_si As Boolean
    Public ESG1_tirt_num As Integer

    Public ESG1_bulb_nrosva As Integer



    ''' <summary>
    ''' ESG1_dent_fmonte is a Boolean placed among the Doubles of the dent block, and it starts
    ''' False.
    ''' </summary>
    Public ESG1_dent_si As Boolean
    Public ESG1_dent_dist As Double
    Public ESG1_dent_fmonte As Boolean
    Public ESG1_dent_alt As Double
    Public ESG1_dent_bas As Double
    ''' <summary>
    ''' ESG1_riv_descr is the only String among the ESG1_ geometry fields, and it starts as Nothing.
    ''' </summary>
    Public ESG1_riv_si As Boolean
    Public ESG1_riv_ps As Double
    Public ESG1_riv_spess As Double
    Public ESG1_riv_descr As String
    '''''''''''''''''''''

    ''''''''''''''''''''''
    ''''''''''''''''''''''
    Public CAR1_Tnas_si As Boolean
    ''' <summary>
    ''' The four CAR1_ groups, Tnas, Tpun, Snas and Spun, each hold one Boolean flag and one Integer
    ''' count.
    ''' </summary>
    Public CAR1_Tnas_num As Integer
    Public CAR1_Tpun_si As Boolean
    Public CAR1_Tpun_num As Integer

    Public CAR1_Snas_si As Boolean
    Public CAR1_Snas_num As Integer
    Public CAR1_Spun_si As Boolean
    Public CAR1_Spun_num As Integer

    ''' <summary>
    ''' CAR1_Tst_si and CAR1_Tst_1_si are two different flags. The first set's values carry no
    ''' number (CAR1_Tst_N, _T, _M, _desc, _tipo), while the second and third sets are named with
    ''' _2_ and _3_, as in CAR1_Tst_2_N.
    ''' </summary>
    Public CAR1_Tst_si As Boolean
    Public CAR1_Tst_1_si As Boolean
    Public CAR1_Tst_N As Double
    Public CAR1_Tst_T As Double
    Public CAR1_Tst_M As Double
    Public CAR1_Tst_desc As String
    ''' <summary>
    ''' The three CAR1_Tst tipo fields use Tipo_CarT, while CAR1_opzCar_tipo uses a different enum,
    ''' Tipo_CarP. Under Option Strict On, a value of one enum cannot be assigned to the other
    ''' without an explicit conversion.
    ''' </summary>
    Public CAR1_Tst_tipo As Tipo_CarT

    Public CAR1_Tst_2_si As Boolean
    Public CAR1_Tst_2_N As Double
    Public CAR1_Tst_2_T As Double
    Public CAR1_Tst_2_M As Double
    Public CAR1_Tst_2_desc As String
    Public CAR1_Tst_2_tipo As Tipo_CarT

    Public CAR1_Tst_3_si As Boolean
    Public CAR1_Tst_3_N As Double
    Public CAR1_Tst_3_T As Double
    Public CAR1_Tst_3_M As Double
    Public CAR1_Tst_3_desc As String
    Public CAR1_Tst_3_tipo As Tipo_CarT

    Public CAR1_opzCar_tipo As Tipo_CarP

    '''''''''''''''''''''''
    '''''''''''''''''''''''
    Public CAS1_auto As Boolean
    Public CAS1_num As Integer

    '''''''''''''
    Public SSM1_Si As Boolean
    Public SSM1_CatTopo As Sisma_CatTopo
    Public SSM1_CatSott As Sisma_CatSott
    Public SSM1_desloc As String
    Public SSM1_desvno As String
    Public SSM1_descus As String
    Public SSM1_desslu As String
    Public SSM1_Fo As Double
    Public SSM1_ag As Double
    Public SSm1_kh As Double
    Public SSm1_kv As Double
    Public SSm1_kh_sg As Double
    Public SSm1_kv_sg As Double

    ''' <summary>
    ''' SSm1_k_manI is Integer, while the k-values around it are Double. A Double assigned to it
    ''' must be converted, and an implicit conversion rounds.
    ''' </summary>
    Public SSm1_k_manI As Integer

    ''' <summary>
    ''' The _ec fields form a second seismic set beside the first, each with its own flag, SSM1_Si
    ''' and SSM1_Si_ec. Writing SSM1_ag leaves SSM1_ag_ec as it was.
    ''' </summary>
    Public SSM1_Si_ec As Boolean
    Public SSM1_desloc_ec As String

    Public SSM1_tipo_spe_ec As Sisma_TipoSpettroEC
    ''' <summary>
    ''' SSM1_coe_ter_ec is the enum Sisma_CoeTerrEC, but SSM1_coe_top_ec on the next line is a
    ''' Double. The first set, by contrast, stores topography as the enum SSM1_CatTopo.
    ''' </summary>
    Public SSM1_coe_ter_ec As Sisma_CoeTerrEC

    Public SSM1_coe_top_ec As Double
    Public SSM1_ag_ec As Double
    Public SSM1_avg_ec As Double
    Public SSM1_r_ec As Double
    Public SSm1_kh_ec As Double
    Public SSm1_kv_ec As Double
    Public SSm1_kh_sg_ec As Double
    Public SSm1_kv_sg_ec As Double

    Public SSm1_k_manI_ec As Integer


    '''''''''''''''''''''''''
    Public VINC1_Si As Boolean
    Public VINC1_num As Integer
    '''''''''''''''''''''''''''''''
    Public TRF1_ptAncrg_M As Integer

    Public TRF1_ptAncrg_M_v As G2dPunto
    Public TRF1_ptAncrg_M_n As G2dPunto

    Public TRF1_ptAncrg_V As Integer
    Public TRF1_ptAncrg_V_v As G2dPunto
    Public TRF1_ptAncrg_V_n As G2dPunto

    Public TRF1_mrg_Mon As Double
    Public TRF1_mrg_Val As Double
    Public TRF1_mrg_Inf As Double

    Public TRF1_prf_M_num As Integer
    Public TRF1_prf_V_num As Integer

    Public TRF1_str_num As Integer

    ''' <summary>
    ''' Zona1 and zona2 share one layout: a Boolean flag, an Integer named punter and three G2dPunto
    ''' fields, p0, p1 and p2. Writing zona1 leaves zona2 unchanged.
    ''' </summary>
    Public TRF1_zona1_si As Boolean
    Public TRF1_zona1_punter As Integer
    Public TRF1_zona1_p0 As G2dPunto
    Public TRF1_zona1_p1 As G2dPunto
    Public TRF1_zona1_p2 As G2dPunto

    Public TRF1_zona2_si As Boolean
    Public TRF1_zona2_punter As Integer
    Public TRF1_zona2_p0 As G2dPunto
    Public TRF1_zona2_p1 As G2dPunto
    Public TRF1_zona2_p2 As G2dPunto

    Public TRF1_ter_num As Integer
    '
    'pseudo statico
    '------------

    '
    'booleani
    '--------------------------------------------------------------------------
    '
    'falda
    '-----------------------------------------------------------------------------------------
    Public TRF1_fld_si As Boolean
    Public TRF1_fld_g_w As Double
    Public TRF1_fld_h_V As Double
    Public TRF1_fld_h_M As Double
    Public TRF1_fld_i_V As Double
    Public TRF1_fld_i_M As Double
    Public TRF1_fld_h_I As Double
    Public TRF1_fld_grd As Boolean
    Public TRF1_fld_hi_tipo As Integer
    '''''''''''''
    'PER TUTTE LE NORMATIVE
    Public NOR_nor As NormativaUsata
    'NTC
    Public MAT1_NTC_cls_tipoCls As Integer
    Public MAT1_NTC_cls_fck As Double
    Public MAT1_NTC_cls_descr As String
    Public MAT1_NTC_cls_gamma As Double
    Public MAT1_NTC_cls_gammac As Double
    Public MAT1_NTC_cls_fcd As Double
    Public MAT1_NTC_cls_E As Double
    Public MAT1_NTC_cls_alfacc As Double
    Public MAT1_NTC_cls_taurd As Double
    Public MAT1_NTC_cls_epsilonC2 As Double
    Public MAT1_NTC_cls_epsilonCu2 As Double

    ''' <summary>
    ''' MAT1_NTC_cls_usa_fnd is a Boolean that sits beside a full _fnd copy of the concrete fields.
    ''' That copy starts at its defaults and is written separately from the plain set.
    ''' </summary>
    Public MAT1_NTC_cls_usa_fnd As Boolean
    Public MAT1_NTC_cls_tipoCls_fnd As Integer
    Public MAT1_NTC_cls_fck_fnd As Double
    Public MAT1_NTC_cls_descr_fnd As String
    Public MAT1_NTC_cls_gamma_fnd As Double
    Public MAT1_NTC_cls_gammac_fnd As Double
    Public MAT1_NTC_cls_fcd_fnd As Double
    Public MAT1_NTC_cls_E_fnd As Double
    Public MAT1_NTC_cls_alfacc_fnd As Double
    Public MAT1_NTC_cls_taurd_fnd As Double
    Public MAT1_NTC_cls_epsilonC2_fnd As Double
    Public MAT1_NTC_cls_epsilonCu2_fnd As Double

    ''' <summary>
    ''' The steel block pairs an Integer, tipoAcc, with a String, descr, followed by eight Doubles.
    ''' </summary>
    Public MAT1_NTC_acc_tipoAcc As Integer
    Public MAT1_NTC_acc_descr As String
    Public MAT1_NTC_acc_E As Double
    Public MAT1_NTC_acc_fyk As Double
    Public MAT1_NTC_acc_ftk As Double
    Public MAT1_NTC_acc_gammaS As Double
    Public MAT1_NTC_acc_epsilonYD As Double
    Public MAT1_NTC_acc_epsilonUD As Double
    Public MAT1_NTC_acc_fyd As Double
    Public MAT1_NTC_acc_fud As Double

    ''' <summary>
    ''' The tirt group holds five Doubles: Tmax, Tmax_usato, Tmax_usato_ind, Tmax_usato_molt and E.
    ''' None of them is computed from another in this module.
    ''' </summary>
    Public MAT1_NTC_tirt_Tmax As Double
    Public MAT1_NTC_tirt_Tmax_usato As Double
    Public MAT1_NTC_tirt_Tmax_usato_ind As Double
    Public MAT1_NTC_tirt_Tmax_usato_molt As Double
    Public MAT1_NTC_tirt_E As Double

    ''' <summary>
    ''' The plain pie set has two pairs, fvk0i with mui and fvk0e with mue. The _fnd set below has
    ''' just one of each, fvk0_fnd and mu_fnd.
    ''' </summary>
    Public MAT1_NTC_pie_descr As String
    Public MAT1_NTC_pie_fk As Double
    Public MAT1_NTC_pie_fvk0i As Double
    Public MAT1_NTC_pie_mui As Double
    Public MAT1_NTC_pie_fvk0e As Double
    Public MAT1_NTC_pie_mue As Double
    Public MAT1_NTC_pie_E As Double
    Public MAT1_NTC_pie_gamma As Double
    Public MAT1_NTC_pie_gammaM As Double
    Public MAT1_NTC_pie_gammaMs As Double

    Public MAT1_NTC_pie_usa_fnd As Boolean
    Public MAT1_NTC_pie_descr_fnd As String
    Public MAT1_NTC_pie_fk_fnd As Double
    Public MAT1_NTC_pie_fvk0_fnd As Double
    Public MAT1_NTC_pie_mu_fnd As Double
    Public MAT1_NTC_pie_E_fnd As Double
    Public MAT1_NTC_pie_gamma_fnd As Double
    Public MAT1_NTC_pie_gammaM_fnd As Double
    Public MAT1_NTC_pie_gammaMs_fnd As Double

    ''' <summary>
    ''' The three Cond_Amb enum fields, _fv, _fm and _fo, are independent, and each starts at the
    ''' enum's zero value.
    ''' </summary>
    Public MAT1_NTC_gen_CondAmb_fv As Cond_Amb
    Public MAT1_NTC_gen_CondAmb_fm As Cond_Amb
    Public MAT1_NTC_gen_CondAmb_fo As Cond_Amb

    ''' <summary>
    ''' NOR_NTC_appro uses the ApprocciNTC enum, while NOR_NTC_combi is a plain Integer.
    ''' </summary>
    Public NOR_NTC_appro As ApprocciNTC
    Public NOR_NTC_combi As Integer

    ''' <summary>
    ''' Every factor field starts at 0 until something assigns it. A product with an unloaded factor
    ''' quietly comes out 0 and raises no error.
    ''' </summary>
    Public NOR_NTC_equ_g1f As Double
    ''' <summary>
    ''' The 24 NTC load factors form a grid: the groups equ, A1 and A2, each with g1, g2, q and qt,
    ''' and each of those in an f and an s version, as in NOR_NTC_A1_qf and NOR_NTC_A1_qs.
    ''' </summary>
    Public NOR_NTC_equ_g2f As Double
    Public NOR_NTC_equ_qf As Double
    Public NOR_NTC_equ_qtf As Double
    Public NOR_NTC_A1_g1f As Double
    Public NOR_NTC_A1_g2f As Double
    Public NOR_NTC_A1_qf As Double
    Public NOR_NTC_A1_qtf As Double
    Public NOR_NTC_A2_g1f As Double
    Public NOR_NTC_A2_g2f As Double
    Public NOR_NTC_A2_qf As Double
    Public NOR_NTC_A2_qtf As Double
    Public NOR_NTC_equ_g1s As Double
    Public NOR_NTC_equ_g2s As Double
    Public NOR_NTC_equ_qs As Double
    Public NOR_NTC_equ_qts As Double
    Public NOR_NTC_A1_g1s As Double
    Public NOR_NTC_A1_g2s As Double
    Public NOR_NTC_A1_qs As Double
    Public NOR_NTC_A1_qts As Double
    Public NOR_NTC_A2_g1s As Double
    Public NOR_NTC_A2_g2s As Double
    Public NOR_NTC_A2_qs As Double
    Public NOR_NTC_A2_qts As Double

    ''' <summary>
    ''' The NTC soil factors are eight Doubles: M1 and M2, each with c, phi, su and k0.
    ''' </summary>
    Public NOR_NTC_M1_c As Double
    Public NOR_NTC_M1_phi As Double
    Public NOR_NTC_M1_su As Double
    Public NOR_NTC_M1_k0 As Double
    Public NOR_NTC_M2_c As Double
    Public NOR_NTC_M2_phi As Double
    Public NOR_NTC_M2_su As Double
    Public NOR_NTC_M2_k0 As Double

    ''' <summary>
    ''' These factors are Double and start at 0. Dividing by one never loaded gives Infinity, or NaN
    ''' for 0/0, rather than raising an exception.
    ''' </summary>
    Public NOR_NTC_R1_cap As Double
    ''' <summary>
    ''' Across R1 to R3 the NTC set declares cap, sco and rta, and it declares sg only for R2, as
    ''' NOR_NTC_R2_sg.
    ''' </summary>
    Public NOR_NTC_R2_cap As Double
    Public NOR_NTC_R3_cap As Double
    Public NOR_NTC_R1_sco As Double
    Public NOR_NTC_R2_sco As Double
    Public NOR_NTC_R3_sco As Double
    Public NOR_NTC_R1_rta As Double
    Public NOR_NTC_R2_rta As Double
    Public NOR_NTC_R3_rta As Double
    Public NOR_NTC_R3_apr As Double
    Public NOR_NTC_R3_ape As Double
    Public NOR_NTC_R2_sg As Double

    ''' <summary>
    ''' The pain, patr and paec groups each hold nine Doubles, R1 to R3 by b, sc and st. pa_tr holds
    ''' three, one for each R.
    ''' </summary>
    Public NOR_NTC_R1_pain_b As Double
    Public NOR_NTC_R1_pain_sc As Double
    Public NOR_NTC_R1_pain_st As Double
    Public NOR_NTC_R2_pain_b As Double
    Public NOR_NTC_R2_pain_sc As Double
    Public NOR_NTC_R2_pain_st As Double
    Public NOR_NTC_R3_pain_b As Double
    Public NOR_NTC_R3_pain_sc As Double
    Public NOR_NTC_R3_pain_st As Double

    Public NOR_NTC_R1_patr_b As Double
    Public NOR_NTC_R1_patr_sc As Double
    Public NOR_NTC_R1_patr_st As Double
    Public NOR_NTC_R2_patr_b As Double
    Public NOR_NTC_R2_patr_sc As Double
    Public NOR_NTC_R2_patr_st As Double
    Public NOR_NTC_R3_patr_b As Double
    Public NOR_NTC_R3_patr_sc As Double
    Public NOR_NTC_R3_patr_st As Double

    Public NOR_NTC_R1_paec_b As Double
    Public NOR_NTC_R1_paec_sc As Double
    Public NOR_NTC_R1_paec_st As Double
    Public NOR_NTC_R2_paec_b As Double
    Public NOR_NTC_R2_paec_sc As Double
    Public NOR_NTC_R2_paec_st As Double
    Public NOR_NTC_R3_paec_b As Double
    Public NOR_NTC_R3_paec_sc As Double
    Public NOR_NTC_R3_paec_st As Double

    Public NOR_NTC_R1_pa_tr As Double
    Public NOR_NTC_R2_pa_tr As Double
    Public NOR_NTC_R3_pa_tr As Double

    ''' <summary>
    ''' csi3 and csi4 come in six pairs, for pa and for a1 to a5, twelve fields in all.
    ''' </summary>
    Public NOR_NTC_csi3_pa As Double
    Public NOR_NTC_csi4_pa As Double
    Public NOR_NTC_csi3_a1 As Double
    Public NOR_NTC_csi4_a1 As Double
    Public NOR_NTC_csi3_a2 As Double
    Public NOR_NTC_csi4_a2 As Double
    Public NOR_NTC_csi3_a3 As Double
    Public NOR_NTC_csi4_a3 As Double
    Public NOR_NTC_csi3_a4 As Double
    Public NOR_NTC_csi4_a4 As Double
    Public NOR_NTC_csi3_a5 As Double
    Public NOR_NTC_csi4_a5 As Double

    ''' <summary>
    ''' Psi0, Psi1 and Psi2 each have the same fifteen suffixes: Categoria_A to Categoria_H, Vento,
    ''' the two Neve fields, Variazioni_Termiche and the three traffico fields.
    ''' </summary>
    Public NOR_NTC_Psi0_Categoria_A As Double
    Public NOR_NTC_Psi0_Categoria_B As Double
    Public NOR_NTC_Psi0_Categoria_C As Double
    Public NOR_NTC_Psi0_Categoria_D As Double
    Public NOR_NTC_Psi0_Categoria_E As Double
    Public NOR_NTC_Psi0_Categoria_F As Double
    Public NOR_NTC_Psi0_Categoria_G As Double
    Public NOR_NTC_Psi0_Categoria_H As Double
    Public NOR_NTC_Psi0_Vento As Double
    Public NOR_NTC_Psi0_Neve_min_1000m As Double
    Public NOR_NTC_Psi0_Neve_mag_1000m As Double
    Public NOR_NTC_Psi0_Variazioni_Termiche As Double
    Public NOR_NTC_Psi0_variabili_da_traffico_tandem As Double
    Public NOR_NTC_Psi0_variabili_da_traffico_distribuiti As Double
    Public NOR_NTC_Psi0_variabili_da_traffico_folla As Double

    Public NOR_NTC_Psi1_Categoria_A As Double
    Public NOR_NTC_Psi1_Categoria_B As Double
    Public NOR_NTC_Psi1_Categoria_C As Double
    Public NOR_NTC_Psi1_Categoria_D As Double
    Public NOR_NTC_Psi1_Categoria_E As Double
    Public NOR_NTC_Psi1_Categoria_F As Double
    Public NOR_NTC_Psi1_Categoria_G As Double
    Public NOR_NTC_Psi1_Categoria_H As Double
    Public NOR_NTC_Psi1_Vento As Double
    Public NOR_NTC_Psi1_Neve_min_1000m As Double
    Public NOR_NTC_Psi1_Neve_mag_1000m As Double
    Public NOR_NTC_Psi1_Variazioni_Termiche As Double
    Public NOR_NTC_Psi1_variabili_da_traffico_tandem As Double
    Public NOR_NTC_Psi1_variabili_da_traffico_distribuiti As Double
    Public NOR_NTC_Psi1_variabili_da_traffico_folla As Double

    Public NOR_NTC_Psi2_Categoria_A As Double
    Public NOR_NTC_Psi2_Categoria_B As Double
    Public NOR_NTC_Psi2_Categoria_C As Double
    Public NOR_NTC_Psi2_Categoria_D As Double
    Public NOR_NTC_Psi2_Categoria_E As Double
    Public NOR_NTC_Psi2_Categoria_F As Double
    Public NOR_NTC_Psi2_Categoria_G As Double
    Public NOR_NTC_Psi2_Categoria_H As Double
    Public NOR_NTC_Psi2_Vento As Double
    Public NOR_NTC_Psi2_Neve_min_1000m As Double
    Public NOR_NTC_Psi2_Neve_mag_1000m As Double
    Public NOR_NTC_Psi2_Variazioni_Termiche As Double
    Public NOR_NTC_Psi2_variabili_da_traffico_tandem As Double
    Public NOR_NTC_Psi2_variabili_da_traffico_distribuiti As Double
    Public NOR_NTC_Psi2_variabili_da_traffico_folla As Double

    ''' <summary>
    ''' ltenc_k1 to ltenc_k3 and the six fessl fields, a freq and a qper for each of ordi, aggr and
    ''' moag, are independent Doubles.
    ''' </summary>
    Public NOR_NTC_ltenc_k1 As Double
    Public NOR_NTC_ltenc_k2 As Double
    Public NOR_NTC_ltenc_k3 As Double

    Public NOR_NTC_fessl_ordi_freq As Double
    Public NOR_NTC_fessl_ordi_qper As Double
    Public NOR_NTC_fessl_aggr_freq As Double
    Public NOR_NTC_fessl_aggr_qper As Double
    Public NOR_NTC_fessl_moag_freq As Double
    Public NOR_NTC_fessl_moag_qper As Double


    'EUROCODICI
    Public MAT1_EC_cls_tipoCls As Integer
    ''' <summary>
    ''' The MAT1_EC_* fields share suffixes with the MAT1_NTC_* set but are separate storage.
    ''' Writing one set leaves the other unchanged.
    ''' </summary>
    Public MAT1_EC_cls_fck As Double
    ''' <summary>
    ''' MAT1_EC_cls_descr is a String that starts as Nothing, like its NTC counterpart.
    ''' </summary>
    Public MAT1_EC_cls_descr As String
    Public MAT1_EC_cls_gamma As Double
    Public MAT1_EC_cls_gammac As Double
    Public MAT1_EC_cls_fcd As Double
    Public MAT1_EC_cls_E As Double
    Public MAT1_EC_cls_alfacc As Double
    Public MAT1_EC_cls_taurd As Double
    Public MAT1_EC_cls_epsilonC2 As Double
    Public MAT1_EC_cls_epsilonCu2 As Double

    ''' <summary>
    ''' The EC concrete set has its own usa_fnd flag and its own _fnd copy, both separate from
    ''' MAT1_NTC_cls_usa_fnd.
    ''' </summary>
    Public MAT1_EC_cls_usa_fnd As Boolean
    Public MAT1_EC_cls_tipoCls_fnd As Integer
    Public MAT1_EC_cls_fck_fnd As Double
    Public MAT1_EC_cls_descr_fnd As String
    Public MAT1_EC_cls_gamma_fnd As Double
    Public MAT1_EC_cls_gammac_fnd As Double
    Public MAT1_EC_cls_fcd_fnd As Double
    Public MAT1_EC_cls_E_fnd As Double
    Public MAT1_EC_cls_alfacc_fnd As Double
    Public MAT1_EC_cls_taurd_fnd As Double
    Public MAT1_EC_cls_epsilonC2_fnd As Double
    Public MAT1_EC_cls_epsilonCu2_fnd As Double

    Public MAT1_EC_acc_tipoAcc As Integer
    Public MAT1_EC_acc_descr As String
    Public MAT1_EC_acc_E As Double
    Public MAT1_EC_acc_fyk As Double
    Public MAT1_EC_acc_ftk As Double
    Public MAT1_EC_acc_gammaS As Double
    Public MAT1_EC_acc_epsilonYD As Double
    Public MAT1_EC_acc_epsilonUD As Double
    Public MAT1_EC_acc_fyd As Double
    Public MAT1_EC_acc_fud As Double

    Public MAT1_EC_tirt_Tmax As Double
    Public MAT1_EC_tirt_Tmax_usato As Double
    Public MAT1_EC_tirt_Tmax_usato_ind As Double
    Public MAT1_EC_tirt_Tmax_usato_molt As Double
    Public MAT1_EC_tirt_E As Double

    ''' <summary>
    ''' The EC pie fields follow the NTC layout: fvk0i with mui and fvk0e with mue in the plain set,
    ''' and a single fvk0_fnd and mu_fnd in the _fnd set.
    ''' </summary>
    Public MAT1_EC_pie_descr As String
    Public MAT1_EC_pie_fk As Double
    Public MAT1_EC_pie_fvk0i As Double
    Public MAT1_EC_pie_mui As Double
    Public MAT1_EC_pie_fvk0e As Double
    Public MAT1_EC_pie_mue As Double
    Public MAT1_EC_pie_E As Double
    Public MAT1_EC_pie_gamma As Double
    Public MAT1_EC_pie_gammaM As Double
    Public MAT1_EC_pie_gammaMs As Double

    Public MAT1_EC_pie_usa_fnd As Boolean
    Public MAT1_EC_pie_descr_fnd As String
    Public MAT1_EC_pie_fk_fnd As Double
    Public MAT1_EC_pie_fvk0_fnd As Double
    Public MAT1_EC_pie_mu_fnd As Double
    Public MAT1_EC_pie_E_fnd As Double
    Public MAT1_EC_pie_gamma_fnd As Double
    Public MAT1_EC_pie_gammaM_fnd As Double
    Public MAT1_EC_pie_gammaMs_fnd As Double

    Public MAT1_EC_gen_CondAmb_fv As Cond_Amb
    Public MAT1_EC_gen_CondAmb_fm As Cond_Amb
    Public MAT1_EC_gen_CondAmb_fo As Cond_Amb

    ''' <summary>
    ''' NOR_EC_appro uses ApprocciEC, a different enum from ApprocciNTC. Under Option Strict On,
    ''' copying NOR_NTC_appro into it needs an explicit conversion.
    ''' </summary>
    Public NOR_EC_appro As ApprocciEC
    Public NOR_EC_combi As Integer

    ''' <summary>
    ''' The NOR_EC_* factors are held apart from the NOR_NTC_* factors of the same suffix. Each set
    ''' must be loaded on its own.
    ''' </summary>
    Public NOR_EC_equ_g1f As Double
    Public NOR_EC_equ_g2f As Double
    Public NOR_EC_equ_qf As Double
    Public NOR_EC_equ_qtf As Double
    Public NOR_EC_A1_g1f As Double
    Public NOR_EC_A1_g2f As Double
    Public NOR_EC_A1_qf As Double
    Public NOR_EC_A1_qtf As Double
    Public NOR_EC_A2_g1f As Double
    Public NOR_EC_A2_g2f As Double
    Public NOR_EC_A2_qf As Double
    Public NOR_EC_A2_qtf As Double

    ''' <summary>
    ''' The EC load factors use the same 24-field grid as the NTC set: equ, A1 and A2, by g1, g2, q
    ''' and qt, in f and s versions.
    ''' </summary>
    Public NOR_EC_equ_g1s As Double
    Public NOR_EC_equ_g2s As Double
    Public NOR_EC_equ_qs As Double
    Public NOR_EC_equ_qts As Double
    Public NOR_EC_A1_g1s As Double
    Public NOR_EC_A1_g2s As Double
    Public NOR_EC_A1_qs As Double
    Public NOR_EC_A1_qts As Double
    Public NOR_EC_A2_g1s As Double
    Public NOR_EC_A2_g2s As Double
    Public NOR_EC_A2_qs As Double
    Public NOR_EC_A2_qts As Double


    ''' <summary>
    ''' The equ_c, equ_phi, equ_su and equ_k0 factors exist only in the EC set. The NTC set declares
    ''' M1 and M2 values alone.
    ''' </summary>
    Public NOR_EC_equ_c As Double
    Public NOR_EC_equ_phi As Double
    Public NOR_EC_equ_su As Double
    Public NOR_EC_equ_k0 As Double
    Public NOR_EC_M1_c As Double
    Public NOR_EC_M1_phi As Double
    Public NOR_EC_M1_su As Double
    Public NOR_EC_M1_k0 As Double
    Public NOR_EC_M2_c As Double
    Public NOR_EC_M2_phi As Double
    Public NOR_EC_M2_su As Double
    Public NOR_EC_M2_k0 As Double

    Public NOR_EC_R1_cap As Double
    Public NOR_EC_R2_cap As Double
    Public NOR_EC_R3_cap As Double
    Public NOR_EC_R1_sco As Double
    Public NOR_EC_R2_sco As Double
    Public NOR_EC_R3_sco As Double
    Public NOR_EC_R1_rta As Double
    Public NOR_EC_R2_rta As Double
    Public NOR_EC_R3_rta As Double
    ''' <summary>
    ''' The EC set declares apr and ape for R1 to R4, and pain, patr, paec and pa_tr also run to R4.
    ''' The NTC set stops at R3 and declares apr and ape only for R3.
    ''' </summary>
    Public NOR_EC_R1_apr As Double
    Public NOR_EC_R2_apr As Double
    Public NOR_EC_R3_apr As Double
    Public NOR_EC_R4_apr As Double
    Public NOR_EC_R1_ape As Double
    Public NOR_EC_R2_ape As Double
    Public NOR_EC_R3_ape As Double
    Public NOR_EC_R4_ape As Double

    ''' <summary>
    ''' The EC set declares sg for R1, R2 and R3.
    ''' </summary>
    Public NOR_EC_R1_sg As Double
    Public NOR_EC_R2_sg As Double
    Public NOR_EC_R3_sg As Double

    ''' <summary>
    ''' Because they run to R4, the EC pain, patr and paec groups each have twelve fields, R1 to R4
    ''' by b, sc and st.
    ''' </summary>
    Public NOR_EC_R1_pain_b As Double
    Public NOR_EC_R1_pain_sc As Double
    Public NOR_EC_R1_pain_st As Double
    Public NOR_EC_R2_pain_b As Double
    Public NOR_EC_R2_pain_sc As Double
    Public NOR_EC_R2_pain_st As Double
    Public NOR_EC_R3_pain_b As Double
    Public NOR_EC_R3_pain_sc As Double
    Public NOR_EC_R3_pain_st As Double
    Public NOR_EC_R4_pain_b As Double
    Public NOR_EC_R4_pain_sc As Double
    Public NOR_EC_R4_pain_st As Double

    Public NOR_EC_R1_patr_b As Double
    Public NOR_EC_R1_patr_sc As Double
    Public NOR_EC_R1_patr_st As Double
    Public NOR_EC_R2_patr_b As Double
    Public NOR_EC_R2_patr_sc As Double
    Public NOR_EC_R2_patr_st As Double
    Public NOR_EC_R3_patr_b As Double
    Public NOR_EC_R3_patr_sc As Double
    Public NOR_EC_R3_patr_st As Double
    Public NOR_EC_R4_patr_b As Double
    Public NOR_EC_R4_patr_sc As Double
    Public NOR_EC_R4_patr_st As Double

    Public NOR_EC_R1_paec_b As Double
    Public NOR_EC_R1_paec_sc As Double
    Public NOR_EC_R1_paec_st As Double
    Public NOR_EC_R2_paec_b As Double
    Public NOR_EC_R2_paec_sc As Double
    Public NOR_EC_R2_paec_st As Double
    Public NOR_EC_R3_paec_b As Double
    Public NOR_EC_R3_paec_sc As Double
    Public NOR_EC_R3_paec_st As Double
    Public NOR_EC_R4_paec_b As Double
    Public NOR_EC_R4_paec_sc As Double
    Public NOR_EC_R4_paec_st As Double

    Public NOR_EC_R1_pa_tr As Double
    Public NOR_EC_R2_pa_tr As Double
    Public NOR_EC_R3_pa_tr As Double
    Public NOR_EC_R4_pa_tr As Double

    ''' <summary>
    ''' The EC csi and Psi groups repeat the NTC shapes, twelve csi fields and fifteen fields in
    ''' each Psi group, but in storage of their own.
    ''' </summary>
    Public NOR_EC_csi3_pa As Double
    Public NOR_EC_csi4_pa As Double
    Public NOR_EC_csi3_a1 As Double
    Public NOR_EC_csi4_a1 As Double
    Public NOR_EC_csi3_a2 As Double
    Public NOR_EC_csi4_a2 As Double
    Public NOR_EC_csi3_a3 As Double
    Public NOR_EC_csi4_a3 As Double
    Public NOR_EC_csi3_a4 As Double
    Public NOR_EC_csi4_a4 As Double
    Public NOR_EC_csi3_a5 As Double
    Public NOR_EC_csi4_a5 As Double

    Public NOR_EC_Psi0_Categoria_A As Double
    Public NOR_EC_Psi0_Categoria_B As Double
    Public NOR_EC_Psi0_Categoria_C As Double
    Public NOR_EC_Psi0_Categoria_D As Double
    Public NOR_EC_Psi0_Categoria_E As Double
    Public NOR_EC_Psi0_Categoria_F As Double
    Public NOR_EC_Psi0_Categoria_G As Double
    Public NOR_EC_Psi0_Categoria_H As Double
    Public NOR_EC_Psi0_Vento As Double
    Public NOR_EC_Psi0_Neve_min_1000m As Double
    Public NOR_EC_Psi0_Neve_mag_1000m As Double
    Public NOR_EC_Psi0_Variazioni_Termiche As Double
    Public NOR_EC_Psi0_variabili_da_traffico_tandem As Double
    Public NOR_EC_Psi0_variabili_da_traffico_distribuiti As Double
    Public NOR_EC_Psi0_variabili_da_traffico_folla As Double

    Public NOR_EC_Psi1_Categoria_A As Double
    Public NOR_EC_Psi1_Categoria_B As Double
    Public NOR_EC_Psi1_Categoria_C As Double
    Public NOR_EC_Psi1_Categoria_D As Double
    Public NOR_EC_Psi1_Categoria_E As Double
    Public NOR_EC_Psi1_Categoria_F As Double
    Public NOR_EC_Psi1_Categoria_G As Double
    Public NOR_EC_Psi1_Categoria_H As Double
    Public NOR_EC_Psi1_Vento As Double
    Public NOR_EC_Psi1_Neve_min_1000m As Double
    Public NOR_EC_Psi1_Neve_mag_1000m As Double
    Public NOR_EC_Psi1_Variazioni_Termiche As Double
    Public NOR_EC_Psi1_variabili_da_traffico_tandem As Double
    Public NOR_EC_Psi1_variabili_da_traffico_distribuiti As Double
    Public NOR_EC_Psi1_variabili_da_traffico_folla As Double

    Public NOR_EC_Psi2_Categoria_A As Double
    Public NOR_EC_Psi2_Categoria_B As Double
    Public NOR_EC_Psi2_Categoria_C As Double
    Public NOR_EC_Psi2_Categoria_D As Double
    Public NOR_EC_Psi2_Categoria_E As Double
    Public NOR_EC_Psi2_Categoria_F As Double
    Public NOR_EC_Psi2_Categoria_G As Double
    Public NOR_EC_Psi2_Categoria_H As Double
    Public NOR_EC_Psi2_Vento As Double
    Public NOR_EC_Psi2_Neve_min_1000m As Double
    Public NOR_EC_Psi2_Neve_mag_1000m As Double
    Public NOR_EC_Psi2_Variazioni_Termiche As Double
    Public NOR_EC_Psi2_variabili_da_traffico_tandem As Double
    Public NOR_EC_Psi2_variabili_da_traffico_distribuiti As Double
    Public NOR_EC_Psi2_variabili_da_traffico_folla As Double

    Public NOR_EC_ltenc_k1 As Double
    Public NOR_EC_ltenc_k2 As Double
    Public NOR_EC_ltenc_k3 As Double

    Public NOR_EC_fessl_ordi_freq As Double
    Public NOR_EC_fessl_ordi_qper As Double
    Public NOR_EC_fessl_aggr_freq As Double
    Public NOR_EC_fessl_aggr_qper As Double
    Public NOR_EC_fessl_moag_freq As Double
    Public NOR_EC_fessl_moag_qper As Double

    '''''''''''''''''
    'stability
    Public STB1_Ctr_num As Integer
    Public STB1_Ctr_rg_num As Integer
    Public STB1_Ctr_rg_ini As Double
    Public STB1_Ctr_rg_pas As Double
    Public STB1_Ctr_sd_lm As Double
    Public STB1_Ctr_met_fel As Integer
    Public STB1_Ctr_met_bis As Integer
    '


    Public RIS_CasSel As Integer
    Public RIS_num_elv As Integer

    'FONDAZIONE ALLINEATA


    '''''''''''

    Public RIS_num_fnd As Integer



    '''''''''''

    '''''''''''''''''
    'valori ausiliari per i pesi
    Public RIS_PesFustoMuro As Double
    Public RIS_PesFustoMuro_x As Double
    Public RIS_PesFustoMuro_z As Double
    Public RIS_PesRivestimento As Double
    Public RIS_PesRivestimento_x As Double
    Public RIS_PesRivestimento_z As Double
    Public RIS_PesFondazMuro As Double
    Public RIS_PesFondazMuro_x As Double
    Public RIS_PesFondazMuro_z As Double
    Public RIS_PesTotaleMuro As Double
    Public RIS_VolFustoMuro As Double
    Public RIS_VolFondazMuro As Double
    Public RIS_VolTotaleMuro As Double
    Public RIS_C_u_cls As Double
    Public RIS_C_t_cls As Double
    ''' <summary>
    ''' The steel weights and lengths run in parallel, RIS_PesFustoAcc with RIS_LunFustoAcc and so
    ''' on through the _stf, _trv, _atf, _l and _t variants. Each is a separate field.
    ''' </summary>
    Public RIS_PesFustoAcc As Double
    Public RIS_PesFondazAcc As Double
    Public RIS_PesFustoAcc_stf As Double
    Public RIS_PesFustoAcc_trv As Double
    Public RIS_PesFondAcc_atf As Double
    Public RIS_PesTotaleAcc_l As Double
    Public RIS_PesTotaleAcc_t As Double
    Public RIS_PesTotaleAcc As Double
    Public RIS_LunFustoAcc As Double
    Public RIS_LunFondazAcc As Double
    Public RIS_LunFustoAcc_stf As Double
    Public RIS_LunFustoAcc_trv As Double
    Public RIS_LunFondAcc_atf As Double
    Public RIS_LunTotaleAcc_l As Double
    Public RIS_LunTotaleAcc_t As Double
    Public RIS_LunTotaleAcc As Double
    Public RIS_C_u_acc As Double
    Public RIS_C_t_acc As Double
    Public RIS_C_muro As Double


    ''' <summary>
    ''' Because Visual Basic ignores case, ris_Z_num is the same identifier whether it is written
    ''' with ris_ or RIS_.
    ''' </summary>
    Public ris_Z_num As Integer
    Public ris_FM_num As Integer
    Public ris_FC_num As Integer
    '
    '
    '-------------------------------------------------------------------------------------------------------------
    '-                                      STATICO                                                              -
    '-------------------------------------------------------------------------------------------------------------
    '
    Public RIS_D_Ma(50) As Double
    Public RIS_D_Na(50) As Double
    Public RIS_D_Ta(50) As Double
    Public RIS_D_Mr(50) As Double
    Public RIS_D_Nr(50) As Double
    Public RIS_D_Tr(50) As Double
    Public RIS_D_FS(50) As Double
    '
    Public RIS_Cp_QappD(50) As Double
    Public RIS_Cp_QappND(50) As Double
    Public RIS_Cp_QlimD(50) As Double
    Public RIS_Cp_QlimND(50) As Double
    Public RIS_Cp_BridD(50) As Double
    Public RIS_Cp_BridND(50) As Double
    Public RIS_Cp_NlimD(50) As Double
    Public RIS_Cp_NlimND(50) As Double
    Public RIS_Cp_Fs_d(50) As Double
    Public RIS_Cp_Fs_nd(50) As Double
    ''' <summary>
    ''' Each two-dimensional (50, 20) array holds 51 by 21, or 1,071, Doubles. The first index runs
    ''' from 0 to 50 and the second from 0 to 20.
    ''' </summary>
    Public RIS_Cp_pal_Fsc(50, 20) As Double
    Public RIS_Cp_pal_Fst(50, 20) As Double
    Public RIS_Cp_pal_N(50, 20) As Double
    Public RIS_Cp_pal_NTot(50) As Double
    Public RIS_Cp_pal_Qc(50, 20) As Double
    Public RIS_Cp_pal_Qt(50, 20) As Double
    Public RIS_Cp_pal_QcTot(50) As Double
    Public RIS_Cp_pal_QtTot(50) As Double
    Public RIS_Cp_pal_Fstr(50, 20) As Double
    Public RIS_Cp_pal_T(50, 20) As Double
    Public RIS_Cp_pal_Tr(50, 20) As Double
    Public RIS_Cp_fpp_NTot(50) As Double
    Public RIS_Cp_fpp_NlimD(50) As Double
    Public RIS_Cp_fpp_NlimND(50) As Double
    Public RIS_Cp_fpp_Fs_d(50) As Double
    Public RIS_Cp_fpp_Fs_nd(50) As Double
    '
    Public RIS_Sc_VappD(50) As Double
    Public RIS_Sc_VappND(50) As Double
    Public RIS_Sc_VlimND(50) As Double
    Public RIS_Sc_VlimD(50) As Double
    Public RIS_Sc_Fs_d(50) As Double
    Public RIS_Sc_Fs_nd(50) As Double
    '
    Public RIS_ER_fs(50) As Double
    Public RIS_ER_Mmom_pp_s(50) As Double
    Public RIS_ER_Mmom_pt_s(50) As Double
    Public RIS_ER_Mmom_am_s(50) As Double
    Public RIS_ER_Mmom_am_r(50) As Double
    Public RIS_ER_Mmom_an_s(50) As Double
    Public RIS_ER_Mmom_st_s(50) As Double
    Public RIS_ER_Mmom_st_r(50) As Double
    Public RIS_ER_Mmom_s(50) As Double
    Public RIS_ER_Mmom_r(50) As Double
    ''' <summary>
    ''' RIS_Sp_FsCen(50, 150) holds 51 by 151, or 7,701, Doubles. RIS_Sp_Ic is a one-dimensional
    ''' Integer array of 51 elements.
    ''' </summary>
    Public RIS_Sp_FsCen(50, 150) As Double
    Public RIS_Sp_Ic(50) As Integer
    '
    Public RIS_Sp_Mc(50) As MCalPendioEquLimite
    '
    Public RIS_Sp_spnpt(50) As Integer
    Public RIS_Sp_spcx(50, 500) As Double
    Public RIS_Sp_spcz(50, 500) As Double

    Public dxfl As DXFLettoreGeometria

    ''''''''''''''''''''''''''''''''
    Public cad_gri_oX As Double    'x origine
    Public cad_gri_oY As Double    'y origine
    Public cad_gri_dX As Double    'distanza in x
    Public cad_gri_dY As Double    'distanza in y

    ''' <summary>
    ''' tmp_dis_assi and tmp_dis_grad are Booleans that start False.
    ''' </summary>
    Public tmp_dis_assi As Boolean
    Public tmp_dis_grad As Boolean
    '
    Public opz_etich_stringate As Boolean    'true=stringate false=distese

    ' comandi
    '---------------------------------------------------------------------------

    Public ESG1_mensF_1_im As Double          'inclinazione
    Public ESG1_mensF_1_is As Double          'inclinazione
    Public ESG1_mensF_1_iv As Double          'inclinazione
    ''' <summary>
    ''' ESG1_mensF_2_d, _f and _dmv, and the ESG1_mensF_1 inclinations above, are declared apart
    ''' from their blocks. Position in the module has no effect on their storage or defaults.
    ''' </summary>
    Public ESG1_mensF_2_d As Double
    Public ESG1_mensF_2_f As Double
    Public ESG1_mensF_2_dmv As Double

    Public tempVer_vis_spintaM As Boolean
    Public tempVer_vis_press As Boolean
    Public SpProva_Z As Double
    Public SpProva_Z_sudd As Double
    '------------------------------
    Public timer_zoom_piu As Boolean
    Public timer_zoom_piu_X As Double
    Public timer_zoom_piu_Y As Double
    Public timer_zoom_meno As Boolean
    Public timer_zoom_meno_X As Double
    Public timer_zoom_meno_Y As Double
    Public timer_panVista As Boolean
    Public timer_panOpzioni As Boolean
    Public timer_panVarie As Boolean
    Public timer_defo As Boolean
    ''' <summary>
    ''' timer_defo_passo is a Double that starts at 0.0. timer_defo and timer_defo_1pas are separate
    ''' Booleans.
    ''' </summary>
    Public timer_defo_passo As Double
    Public timer_defo_1pas As Boolean
    ''' <summary>
    ''' Principale.NumeroFunzione is nested in Principale, and this field starts at that enum's zero
    ''' value.
    ''' </summary>
    Public ult_funatt As Principale.NumeroFunzione
    ''' <summary>
    ''' ult_funatt_str is a separate String, not derived from ult_funatt, and it stays Nothing until
    ''' written.
    ''' </summary>
    Public ult_funatt_str As String

    ''' <summary>
    ''' The four polfr_tst_ polygons, su, giu, sx and dx, are independent fields.
    ''' </summary>
    Public polfr_tst_su As G2dPoligono
    Public polfr_tst_giu As G2dPoligono
    Public polfr_tst_sx As G2dPoligono
    Public polfr_tst_dx As G2dPoligono

    Public poldb_prfM As G2dPolilinea
    Public poldb_prfV As G2dPolilinea
    Public poldb_prfM_muro As G2dPolilinea
    Public poldb_prfV_muro As G2dPolilinea
    ''' <summary>
    ''' poldb_prf_baseF is the only G2dSegmento here. All the other poldb_prf fields are
    ''' G2dPolilinea.
    ''' </summary>
    Public poldb_prf_baseF As G2dSegmento
    Public poldb_prfMi_muro As G2dPolilinea
    Public poldb_prfVi_muro As G2dPolilinea

    Public poldb_muro As G2dPoligono
    ''' <summary>
    ''' strdb_pint, strdb_pm and the four strdb_p arrays all have upper bound 10, so each holds 11
    ''' elements.
    ''' </summary>
    Public strdb_pint(10) As SDaTVector(Of InfoPuntoIntersezione)
    Public strdb_pm(10) As G2dPunto
    Public strdb_p1mi(10) As InfoPuntoIntersezione
    Public strdb_p2me(10) As InfoPuntoIntersezione
    Public strdb_p1vi(10) As InfoPuntoIntersezione
    Public strdb_p2ve(10) As InfoPuntoIntersezione
    ''' <summary>
    ''' poldb_str and poldb_str_pt are both (20, 10), that is 21 by 11, or 231, elements.
    ''' poldb_str_n has 11 elements, the same count as their second index.
    ''' </summary>
    Public poldb_str(20, 10) As G2dPoligono
    Public poldb_str_n(10) As Integer
    Public poldb_str_pt(20, 10) As G2dPunto
    Public strdb_f1mi As G2dPunto
    Public strdb_f2me As G2dPunto
    Public strdb_f1vi As G2dPunto
    Public strdb_f2ve As G2dPunto

    Public poldb_falda As G2dPoligono
    ''' <summary>
    ''' poldb_zona1 and poldb_zona2 each hold 21 polygons, indexed 0 to 20. Each has an Integer
    ''' count beside it that starts at 0.
    ''' </summary>
    Public poldb_zona1(20) As G2dPoligono
    Public poldb_zona1_n As Integer
    Public poldb_zona2(20) As G2dPoligono
    Public poldb_zona2_n As Integer

    ''' <summary>
    ''' f2d stays Nothing until an instance is assigned, so each member call through it needs that
    ''' assignment first.
    ''' </summary>
    Public f2d As MideVan2.fem2d
    ''' <summary>
    ''' The FEM_p arrays hold one node index per concio, anchor, load, restraint or pile. Their
    ''' Integer elements start at 0, and FEM_pFc and the other scalar FEM_p fields also start at 0
    ''' until assigned.
    ''' </summary>
    Public FEM_pSup(16) As Integer
    ''' <summary>
    ''' FEM_pInf matches FEM_pSup with upper bound 16, so each has 17 elements. FEM_pTir and
    ''' FEM_pTi2 have 21 each, FEM_pCsc 41, FEM_pVin 11 and FEM_pPal 21.
    ''' </summary>
    Public FEM_pInf(16) As Integer
    Public FEM_pTir(20) As Integer
    Public FEM_pTi2(20) As Integer
    Public FEM_pCsc(40) As Integer
    Public FEM_pVin(10) As Integer
    Public FEM_pFc As Integer
    ''' <summary>
    ''' FEM_pFdx0, FEM_pFdx1, FEM_pFsx0 and FEM_pFsx1 are four scalar Integers, not an array.
    ''' </summary>
    Public FEM_pFdx0 As Integer
    Public FEM_pFdx1 As Integer

    Public FEM_pFsx0 As Integer
    Public FEM_pFsx1 As Integer
    Public FEM_pPal(20) As Integer
    Public FEM_pDnt_S As Integer
    Public FEM_pDnt_I As Integer

    ''' <summary>
    ''' FEM_TEMP_scorfon is Integer but FEM_TEMP_scorfon_rig is Double. Because Visual Basic ignores
    ''' case, the TEMP and temp spellings in these names are one and the same prefix.
    ''' </summary>
    Public FEM_temp_Winkler As Double
    Public FEM_TEMP_scorfon As Integer
    Public FEM_TEMP_scorfon_rig As Double
    Public FEM_temp_AttrMT As Double
    Public FEM_temp_AttrTT As Double
    Public FEM_temp_AttrFT As Double
    Public FEM_temp_AttrSG As Double
    Public FEM_temp_coefFilt As Double
    Public FEM_temp_AdeMT As Double
    Public FEM_temp_AdeTT As Double
    ''' <summary>
    ''' FEM_temp_ka is a Boolean and FEM_temp_ka_sis an Integer. FEM_temp_k0_puro, FEM_temp_fndbloc
    ''' and FEM_temp_scivPegg are further Booleans that start False.
    ''' </summary>
    Public FEM_temp_ka As Boolean
    Public FEM_temp_ka_sis As Integer
    Public FEM_temp_k0_puro As Boolean
    Public FEM_temp_fndbloc As Boolean
    Public FEM_temp_scivPegg As Boolean

    Public FEM_G_pc_passo_elv As Double
    Public FEM_G_pc_passo_fnd As Double

    Public bk_c_5_B As Double
    Public bk_c_5_h0 As Double
    Public bk_c_5_h1 As Double

    ''' <summary>
    ''' The bk_c_5_ group has sixteen Doubles: B, h0 and h1 above, then A0 and the 2 and 3 series
    ''' here. None of them is computed from another in this module.
    ''' </summary>
    Public bk_c_5_A0 As Double
    Public bk_c_5_A2 As Double
    Public bk_c_5_C2 As Double
    Public bk_c_5_D2 As Double
    Public bk_c_5_F2 As Double
    Public bk_c_5_G2 As Double
    Public bk_c_5_H2 As Double
    Public bk_c_5_A3 As Double
    Public bk_c_5_C3 As Double
    Public bk_c_5_D3 As Double
    Public bk_c_5_F3 As Double
    Public bk_c_5_G3 As Double
    Public bk_c_5_H3 As Double

    ''' <summary>
    ''' bk_c_icl, bk_c_perc, bk_c_Cicl and bk_c_Cperc are four independent Doubles, each starting at
    ''' 0.0.
    ''' </summary>
    Public bk_c_icl As Double
    Public bk_c_perc As Double
    Public bk_c_Cicl As Double
    Public bk_c_Cperc As Double

End Module
End Namespace

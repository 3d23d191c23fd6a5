' Holds the whole working state of a stratigraphic and penetration-test program in module-level
' variables, starts the application, and supplies the layer, water-table and stress helpers that
' read that state. Main builds the framework object g_dp and opens the main form only if its
' start-up check passes. GeneraDatiEsempio fills every input array with sample values, taking a
' larger set when g_dp reports demo mode, and ends by calling AzzeraRisultati so no earlier
' results survive. Layers and water tables are parallel fixed-size arrays paired with a count, and
' the insert and delete routines shift every per-layer array together so indices stay aligned. The
' stress routines chain StratoQuota, FaldaQuota, PuntoFraFalde and FaldaPressione to turn an
' elevation into total stress, pore pressure and effective stress. The pattern routines map one
' pattern index to an embedded image, a soil class and a drawing colour.
Imports MideVan

Public Module Module1

#Region "Definizioni"

    ''' <summary>
    ''' Framework object created in Main before any form exists. GeneraDatiEsempio reads its demo
    ''' flag and ImpostaUnitaMisura reads its unit settings, so calling either before Main has
    ''' assigned it fails with a null reference.
    ''' </summary>
    Friend g_dp As EstDatiProgramma

    ''' <summary>
    ''' Delimits the tooltip text of a grid title (Descrizione), as in "|Profondità sondaggio|".
    ''' </summary>
    Public Const cg_a As String = "|"

#End Region

#Region "Dimensionamenti"

    ''' <summary>
    ''' Array bounds. In VB a declaration arr(N) gives N as the upper bound, so each array sized
    ''' with one of these constants has N + 1 slots, indices 0 to N. The counts gs_nrostr,
    ''' gs_numspt, gs_numdp, gs_numcpt and gs_numfal must stay within those bounds, and the shift
    ''' routines below do not check them, so going past a bound raises an index error.
    ''' </summary>
    Public Const DIM001 = 100 'strati litologici falde
    Public Const DIM003 = 500 'spt
    ''' <summary>
    ''' One bound shared by the DP and CPT reading arrays. The demo sample uses 52 DP readings and
    ''' 67 CPT readings, far below it.
    ''' </summary>
    Public Const DIM004 = 2000   'dp,cpt,vs
    Public Const DIM005 = 2000   'risultati
    ''' <summary>
    ''' Bound for the water-table arrays gs_ysfald, gs_yifald, gs_zpiez and gs_hpiez.
    ''' </summary>
    Public Const DIM006 = 50
    ''' <summary>
    ''' Bound for the by-depth result arrays. AzzeraRisultati clears indices 0 to DIM007 - 1 of each
    ''' array sized with it.
    ''' </summary>
    Public Const DIM007 = 1000
    Public Const DIM0FI = 1000

#End Region

#Region "Costanti e variabili globali generali"

    ''' <summary>
    ''' Name of the current data file. GeneraDatiEsempio resets it to a fixed default name when it
    ''' builds a new document.
    ''' </summary>
    Public gs_filenome As String

    Public gs_nomimp As String 'Impresa
    Public gs_nomcom As String 'Committente
    ''' <summary>
    ''' Report header fields for place, date, instrument, operator, test number and position.
    ''' GeneraDatiEsempio fills them with placeholder text and puts the current time in gs_dataes.
    ''' </summary>
    Public gs_luoges As String
    Public gs_dataes As Date
    Public gs_strume As String
    Public gs_nomope As String
    Public gs_nprova As String
    Public gs_posiz As String
    Public gs_zinfor As Double
    Public gs_pcampa As Double
    Public gs_filogo As String

#End Region

#Region "Costanti e variabili globali per archivio spt"

    ''' <summary>
    ''' Number of layers in use. Only indices 0 to gs_nrostr - 1 of the per-layer arrays are
    ''' meaningful. Slots past the count keep whatever was last stored there, because EliminaStrato
    ''' shifts entries down without clearing the slot it frees.
    ''' </summary>
    Public gs_nrostr As Integer
    ''' <summary>
    ''' Top elevation of each layer, falling with depth (0, -1.8, -2.9 and so on in the demo set).
    ''' StratoQuota, StratoAltezza and CalcTensTot rely on that descending order. The bottom of
    ''' layer i is the top of layer i + 1; the last layer has no stored bottom and is given one from
    ''' gs_hultst.
    ''' </summary>
    Public gs_quosup(DIM001) As Double
    Public gs_litolo(DIM001) As String
    ''' <summary>
    ''' Pattern index per layer, valid from 0 to 63. It feeds RetinoNome2, RetinoClassificazione2,
    ''' StratoColore and StratoSpessoreTratto. A value outside that range makes the first two throw.
    ''' </summary>
    Public gs_punret(DIM001) As Integer
    ''' <summary>
    ''' Unit weight per layer, multiplied by thickness in CalcTensTot to build total stress.
    ''' CalcTensEff subtracts pore pressures built from the factor 9.81 in FaldaPressione, so gamma
    ''' must be in the same unit system as that factor.
    ''' </summary>
    Public gs_gamma(DIM001) As Double
    Public gs_OCR(DIM001) As Double
    ''' <summary>
    ''' Moved together with the other per-layer arrays by EliminaStrato and AggiungiStrato, so each
    ''' entry stays with its layer.
    ''' </summary>
    Public gs_straip(DIM001) As Double
    ''' <summary>
    ''' Thickness given to the last layer, which has no stored bottom. StratoAltezza,
    ''' StratoQuotaInferiore and StratiAltezzaTotale all use it. Example with the demo set: last top
    ''' -16 and gs_hultst 4 give StratiAltezzaTotale = 0 - (-16) + 4 = 20.
    ''' </summary>
    Public gs_hultst As Double
    Public gs_indstr_clic As Integer

    Public gs_cpt_ip As Boolean  'chiantore penetrometrico, fa parte I prove penetrometriche
    Public gs_diamco As Double  'spt,dp
    Public gs_pesmag As Double 'spt,dp,cpt
    Public gs_altcad As Double 'spt,dp,cpt
    Public gs_lunast As Double 'spt

    Public gs_campio As Integer
    Public gs_penetr As Double

    Public gs_puncor As Integer
    Public gs_rappen As Double
    ''' <summary>
    ''' CPT instrument type, one of the TipoPenetrometroCPT members. GeneraDatiEsempio starts with
    ''' meccan.
    ''' </summary>
    Public gs_punstru As TipoPenetrometroCPT
    Public gs_diamet As Double
    Public gs_areapu As Double
    Public gs_supman As Double
    Public gs_aperpu As Integer
    Public gs_veloc As Double
    Public gs_coetra As Double

    Public gs_formul As Integer

    ''' <summary>
    ''' DP rig type chosen from TipoDP. GeneraDatiEsempio picks dpsh and also fills the whole
    ''' gs_dp_* group below with a complete set of rig figures.
    ''' </summary>
    Public gs_pundp As TipoDP
    Public gs_erdpsh As Integer
    Public gs_ermeardi As Integer

    Public gs_dp_utente_ok As Boolean
    ''' <summary>
    ''' Coefficients for gravels, sands, silts and clays, plus one for all soils. All four start at
    ''' 1 in GeneraDatiEsempio.
    ''' </summary>
    Public gs_dp_coef_ghiaie As Double, gs_dp_coef_sabbie As Double, gs_dp_coef_limarg As Double, gs_dp_coef_tutti As Double
    Public gs_dp_nommag As String
    Public gs_dp_pesmag As Double
    Public gs_dp_caduta As Double
    Public gs_dp_massa As Double
    Public gs_dp_areaba As Double
    Public gs_dp_luncil As Double
    Public gs_dp_altcon As Double
    Public gs_dp_masast As Double
    Public gs_dp_diaast As Double
    Public gs_dp_passo As Double
    Public gs_dp_coeff As Integer

    ''' <summary>
    ''' Number of SPT readings. Entries 0 to gs_numspt - 1 of gs_zspt, gs_nspt, gs_d50 and gs_fc
    ''' form one reading each. In the sample data they are listed by elevation from the top down
    ''' (-1.5, -3.5 and so on).
    ''' </summary>
    Public gs_numspt As Integer
    Public gs_zspt(DIM003) As Double
    Public gs_nspt(DIM003) As Double
    Public gs_d50(DIM003) As Double
    Public gs_fc(DIM003) As Double
    ''' <summary>
    ''' Switch the d50 and fines columns on or off. Both start True.
    ''' </summary>
    Public gs_spt_attd50 As Boolean
    Public gs_spt_attfc As Boolean

    ''' <summary>
    ''' Number of DP readings. The demo set has one reading every 0.5 of elevation from 0 down to
    ''' -25.5 (52 entries); otherwise it has a single reading at 0.
    ''' </summary>
    Public gs_numdp As Integer
    Public gs_ndp(DIM004) As Integer
    Public gs_zdp(DIM004) As Double
    Public gs_uc(DIM004) As Integer
    Public gs_n(DIM004) As Integer

    ''' <summary>
    ''' CPT reading count and rod-force reading count. Force elevations in gs_zforz_cpt are indexed
    ''' apart from cone elevations in gs_zcpt, so the two counts need not match; the demo set uses
    ''' 67 and 1.
    ''' </summary>
    Public gs_numcpt As Integer
    Public gs_numfor_cpt As Integer
    Public gs_zforz_cpt(DIM004) As Double
    Public gs_zcpt(DIM004) As Double
    Public gs_forza_ass(DIM004) As Double
    Public gs_forza_att(DIM004) As Double
    Public gs_qc(DIM004) As Double
    ''' <summary>
    ''' Sleeve value per CPT reading. After loading the sample, GeneraDatiEsempio divides entries 0
    ''' to gs_numcpt - 1 by 5, so the stored figures are one fifth of the literals assigned there.
    ''' </summary>
    Public gs_fs(DIM004) As Double
    Public gs_u1(DIM004) As Double
    Public gs_u2(DIM004) As Double
    Public gs_u3(DIM004) As Double
    Public gs_cpt_attfs As Boolean

    ''' <summary>
    ''' Number of water tables. gs_ysfald and gs_yifald are top and bottom elevations, with the top
    ''' at or above the bottom. FaldaQuota tests them inclusively. PuntoFraFalde expects each entry
    ''' to lie wholly below the one before it.
    ''' </summary>
    Public gs_numfal As Integer
    Public gs_ysfald(DIM006) As Double
    Public gs_yifald(DIM006) As Double
    ''' <summary>
    ''' Piezometric data per water table. When both values are 0, FaldaPressione uses a hydrostatic
    ''' column from the water-table top. Otherwise it takes gs_zpiez - z + gs_hpiez as the water
    ''' height.
    ''' </summary>
    Public gs_zpiez(DIM006) As Double
    Public gs_hpiez(DIM006) As Double

#End Region

#Region "Costanti e variabili globali risultati statistici e grafici"

    ''' <summary>
    ''' Label and scale factors set by ImpostaUnitaMisura. moltMPa turns a stress in MPa into the
    ''' chosen unit. moltkPa is one thousandth of moltMPa and turns a stress in kPa into the same
    ''' unit.
    ''' </summary>
    Public umis_tens_scritta As String, umis_tens_moltMPa As Double, umis_tens_moltkPa As Double
    ''' <summary>
    ''' Label and factor for unit weights. The factor turns a value in kN/mc into the chosen unit,
    ''' which is why kN/mc maps to 1.
    ''' </summary>
    Public umis_pesv_scritta As String, umis_pesv_moltipl As Double

    Public gs_pasprv As Double
    ''' <summary>
    ''' Test family the results summary works on. GeneraDatiEsempio starts with spt.
    ''' </summary>
    Public gs_punpro As TipoProva
    Public gs_pundov As Integer
    Public gs_pascal As Double  'valore unico sempre 1
    Public gs_numris As Integer  'valore unico, sempre 0

    Public gs_zultim As Double
    Public gs_risz(DIM007) As Double

    ''' <summary>
    ''' Declared with upper bound 4, so it holds five flags. GeneraDatiEsempio and AzzeraRisultati
    ''' set indices 0 to 3 to False.
    ''' </summary>
    Public gs_spt_siargilla(4) As Boolean

    ''' <summary>
    ''' Geological age per layer. GeneraDatiEsempio sets every active layer to olocene, and the
    ''' layer insert and delete routines shift it along with the other per-layer arrays.
    ''' </summary>
    Public gs_spt_vs_etageo(DIM001) As SvEtaSpt

    Public gs_spt_eta As Boolean
    Public gs_spt_vs_ohtgot As Boolean
    Public gs_spt_vsog_silit As Boolean
    Public gs_spt_vs_yosmot As Boolean

    ''' <summary>
    ''' Per-layer method choices, set to nessun for every active layer in GeneraDatiEsempio. The
    ''' gs_spt_dr_* Booleans below are single switches, not per layer: the sample data turns all six
    ''' on and gs_spt_dr_scelta names skempt.
    ''' </summary>
    Public gs_spt_dr(DIM001) As DrCorrelSPT

    Public gs_spt_dr_skempt As Boolean 'skempt, vanno cos attaccati
    Public gs_spt_dr_gibhol As Boolean
    Public gs_spt_dr_meyerh As Boolean
    Public gs_spt_dr_bazara As Boolean
    Public gs_spt_dr_cubish As Boolean
    Public gs_spt_dr_scmeze As Boolean
    ''' <summary>
    ''' The *_sisab, *_siint, *_silit and *_siarg flags in these groups are all reset to False by
    ''' AzzeraRisultati together with the numeric results, so they follow the result state rather
    ''' than the input.
    ''' </summary>
    Public gs_spt_drskempt_sisab As Boolean
    Public gs_spt_drscmeze_sisab As Boolean
    Public gs_spt_dr_scelta As DrCorrelSPT

    Public gs_spt_fi(DIM001) As FiCorrelSPT

    Public gs_spt_fi_shifukrbs As Boolean 'Shifu e Krbs, vanno cos attaccati
    Public gs_spt_fi_shifukjnr As Boolean
    Public gs_spt_fi_demello As Boolean
    Public gs_spt_fi_peckhan As Boolean
    Public gs_spt_fi_mitchel As Boolean
    Public gs_spt_fi_hatuch As Boolean
    Public gs_spt_fi_schmer75 As Boolean
    Public gs_spt_fi_schmer78 As Boolean
    Public gs_spt_fi_scuro As Boolean
    Public gs_pundr As DrCorrelSPT
    Public gs_spt_fi_owaiwa As Boolean
    Public gs_spt_fi_sowers As Boolean
    Public gs_spt_fi_malcev As Boolean
    Public gs_spt_fi_meyer1 As Boolean
    Public gs_spt_fi_meyer2 As Boolean
    Public gs_spt_fischm78_sisab As Boolean
    Public gs_spt_fiowaiwa_sisab As Boolean
    Public gs_spt_fisowers_sisab As Boolean
    Public gs_spt_fimalcev_sisab As Boolean
    Public gs_spt_fimeyer1_sisab As Boolean
    Public gs_spt_fimeyer2_sisab As Boolean
    Public gs_spt_fimitche_siint As Boolean
    ''' <summary>
    ''' Chosen SPT friction-angle method. GeneraDatiEsempio sets it to shifukRBS after turning on
    ''' every gs_spt_fi_* switch.
    ''' </summary>
    Public gs_spt_fi_scelta As FiCorrelSPT

    Public gs_spt_e(DIM001) As ECorrelSPT

    Public gs_spt_e_stroud As Boolean 'stroud, vanno cos attaccati
    Public gs_spt_e_burbur As Boolean
    Public gs_spt_e_jamiol As Boolean
    Public gs_pundr2 As DrCorrelSPT
    Public gs_spt_e_tornag As Boolean
    Public gs_spt_e_schmer As Boolean
    Public gs_spt_e_dapoll As Boolean
    Public gs_spt_e_scmenz As Boolean
    Public gs_spt_e_webb As Boolean
    Public gs_spt_ejamiol_sisab As Boolean
    Public gs_spt_etornag_sisab As Boolean
    Public gs_spt_eschmer_sisab As Boolean
    Public gs_spt_edapoll_sisab As Boolean
    Public gs_spt_escmenz_sisab As Boolean
    Public gs_spt_ewebb_sisab As Boolean
    Public gs_spt_eu_stroud As Boolean 'Modulo di deformazione

    ''' <summary>
    ''' Per-layer choice for undrained modulus. Its enum has just one method plus nessun, matching
    ''' the single switch gs_spt_eu_stroud.
    ''' </summary>
    Public gs_spt_eu(DIM001) As EuCorrelSPT

    Public gs_spt_g(DIM001) As GCorrelSPT

    Public gs_spt_g_othagoto As Boolean
    Public gs_spt_g_ohsaiwas As Boolean
    Public gs_spt_g_crespvan As Boolean
    Public gs_spt_g_scelta As GCorrelSPT
    Public gs_spt_gohsaiw_sisab As Boolean
    Public gs_spt_gothago_sisab As Boolean 'stime da sola figura
    Public gs_spt_gcrespv_sisab As Boolean

    Public gs_spt_cu(DIM001) As CuCorrelSPT

    Public gs_spt_cu_terpeck As Boolean 'coesione non drenata Su
    Public gs_spt_cu_dm7 As Boolean
    Public gs_spt_cu_sanglerat As Boolean
    Public gs_spt_cu_shioifu As Boolean

    Public gs_spt_m(DIM001) As MCorrelSPT

    Public gs_spt_m_farrent As Boolean 'modulo di Winkler
    Public gs_spt_m_menzmal As Boolean
    Public gs_spt_mfarren_sisab As Boolean
    Public gs_spt_mmenzma_sisab As Boolean

    Public gs_spt_vs(DIM001) As VsCorrelSPT

    ''' <summary>
    ''' Per-layer liquefaction method choice, reset to nessun like the other per-layer arrays and
    ''' shifted by the layer insert and delete routines.
    ''' </summary>
    Public gs_spt_liq(DIM001) As LiqCorrelSPT

    ''' <summary>
    ''' Liquefaction inputs. GeneraDatiEsempio sets gs_liq_ag to 0.15, gs_liq_amax to 0.35,
    ''' gs_liq_magn to 4, the zone to zona1, and turns on all four method switches below.
    ''' </summary>
    Public gs_liq_dfn As Double
    Public gs_liq_ag As Double
    Public gs_liq_zona As Zone
    Public gs_liq_uten As Boolean

    Public gs_spt_liq_sid As Boolean 'step verso forze resistenti fi
    Public gs_spt_liq_iwa As Boolean
    Public gs_spt_liq_see As Boolean
    Public gs_spt_liq_tok As Boolean
    Public gs_liqsid_silit As Boolean
    Public gs_liqiwa_silit As Boolean
    Public gs_liqsee_silit As Boolean
    Public gs_liqtok_silit As Boolean
    Public gs_liq_amax As Double
    Public gs_liq_magn As Double

    ''' <summary>
    ''' CPT results by depth. These Su arrays hold Double values, while several result arrays below
    ''' are Integer. Assigning a Double to an Integer element rounds it to a whole number, so
    ''' changing an array's type changes the precision that gets stored.
    ''' </summary>
    Public gs_riscpt_Sumin_levbal(DIM007) As Double 'cu CPT
    Public gs_riscpt_Sumin_agi77(DIM007) As Double 'uguale al successivo
    Public gs_riscpt_Sumax_levbal(DIM007) As Double
    Public gs_riscpt_Sumax_agi77(DIM007) As Double
    Public gs_riscpt_Su_lumeid(DIM007) As Double
    Public gs_riscpt_Su_medio(DIM007) As Double

    ''' <summary>
    ''' Integer arrays, so any fractional G value written into them is rounded.
    ''' </summary>
    Public gs_riscpt_G_mayrix(DIM007) As Integer
    Public gs_riscpt_G_imatom(DIM007) As Integer
    Public gs_riscpt_G_medio(DIM007) As Integer

    Public gs_riscpt_M_mitgard(DIM007) As Integer
    Public gs_riscpt_M_lumnchri(DIM007) As Integer
    Public gs_riscpt_M_medio(DIM007) As Integer

    Public gs_riscpt_ocr_sully(DIM007) As Double
    Public gs_riscpt_ocr_mayhol(DIM007) As Double
    Public gs_riscpt_ocr_medio(DIM007) As Double


    Public gs_riscpt_k0_kulmay(DIM007) As Double

    ''' <summary>
    ''' Friction angles per depth for the four liquefaction methods and their mean, cleared by
    ''' AzzeraRisultati in the same loop as the SPT and CPT results.
    ''' </summary>
    Public gs_liq_fi_sid(DIM007) As Double 'angoli forze resistenti
    Public gs_liq_fi_iwa(DIM007) As Double 'angoli forze resistenti
    Public gs_liq_fi_see(DIM007) As Double 'angoli forze resistenti
    Public gs_liq_fi_tok(DIM007) As Double 'angoli forze resistenti
    Public gs_liq_fi_med(DIM007) As Double 'angoli forze resistenti


    ''' <summary>
    ''' Per-layer CPT method choices. They follow the same reset and shift rules as the SPT
    ''' per-layer arrays.
    ''' </summary>
    Public gs_cpt_dr(DIM001) As DrCorrelCPT

    Public gs_cpt_dr_baldi As Boolean 'baldi, vanno cosattaccati
    Public gs_cpt_dr_jamiol As Boolean
    Public gs_cpt_dr_harman As Boolean
    Public gs_cpt_dr_schmer As Boolean
    Public gs_cpt_dr_lancel As Boolean
    Public gs_cpt_drbaldi_sisab As Boolean
    Public gs_cpt_drharman_sisab As Boolean
    Public gs_cpt_drbaldi_sigraf As Boolean
    Public gs_cpt_dr_scelta As DrCorrelCPT

    Public gs_cpt_fi(DIM001) As FiCorrelCPT

    Public gs_cpt_fi_schmert As Boolean 'schmertmann, vanno cosattaccati
    ''' <summary>
    ''' Each CPT fi switch is followed by a paired Dr selection (gs_cptdr, gs_cptdr2, gs_cptdr3).
    ''' GeneraDatiEsempio sets all three to jamiol.
    ''' </summary>
    Public gs_cptdr As DrCorrelCPT
    Public gs_cpt_fi_kleven As Boolean
    Public gs_cptdr2 As DrCorrelCPT
    Public gs_cpt_fi_robcam As Boolean
    Public gs_cptdr3 As DrCorrelCPT
    Public gs_cpt_fi_durmit As Boolean
    Public gs_cpt_fi_caquot As Boolean
    Public gs_cpt_fi_koppej As Boolean
    Public gs_cpt_fi_debeer As Boolean
    Public gs_cpt_firobcam_sisab As Boolean
    Public gs_cpt_firobcam_sigra As Boolean
    Public gs_cpt_fidurmit_sisab As Boolean
    Public gs_cpt_ficaquot_sisab As Boolean
    Public gs_cpt_fikoppej_sisab As Boolean
    Public gs_cpt_fidebeer_sisab As Boolean
    Public gs_cpt_fi_scelta As FiCorrelCPT

    Public gs_cpt_e(DIM001) As ECorrelCPT

    Public gs_cpt_E_schmert As Boolean 'schmertman, vanno cos attaccati
    Public gs_cpt_E_jamiol As Boolean
    Public gs_cpt_E_debeer As Boolean
    Public gs_cpt_E_bowles As Boolean
    ''' <summary>
    ''' Dr selection paired with the CPT E switches, set to jamiol in the sample data.
    ''' </summary>
    Public gs_cptdrE As DrCorrelCPT
    Public gs_cpt_Ejamiol_sisab As Boolean
    Public gs_cpt_Edebeer_sisab As Boolean 'esiste ma venia non la scrivo
    Public gs_cpt_Ebowles_sisab As Boolean 'cobrabuini alla fine

    Public gs_cpt_su(DIM001) As SuCorrelCPT

    Public gs_cpt_Su_levbal As Boolean 'Su Levbal, fine archiv, indip dai rimanenti
    Public gs_cpt_su_agi77 As Boolean 'agi77, controlla gs_cpt_dr
    Public gs_cpt_Sulevbal_siarg As Boolean
    Public gs_cpt_suagi77_siarg As Boolean
    Public gs_cpt_su_lumeid As Boolean
    Public gs_cpt_sulumeid_siarg As Boolean

    Public gs_cpt_g(DIM001) As GCorrelCPT

    Public gs_cpt_G_mayrix As Boolean 'modulo di deformazione G
    Public gs_cpt_G_imatom As Boolean

    Public gs_cpt_m(DIM001) As MCorrelCPT

    Public gs_cpt_M_mitgard As Boolean 'coeffic. Compressi. Volume
    Public gs_cpt_M_lumnchri As Boolean
    Public gs_cpt_Mmitgar_silit As Boolean
    Public gs_cpt_Mlumnch_sisab As Boolean

    Public gs_cpt_ocr(DIM001) As OCRCorrelCPT

    Public gs_cpt_ocr_sully As Boolean
    Public gs_cpt_ocr_mayhol As Boolean

    Public gs_cpt_k0(DIM001) As KoCorrelCPT

    Public gs_cpt_k0_kulmay As Boolean

    ''' <summary>
    ''' Per-layer DP method choices. GeneraDatiEsempio resets them to nessun, and EliminaStrato and
    ''' AggiungiStrato shift them along with the SPT and CPT choices.
    ''' </summary>
    Public gs_dp_dr(DIM001) As DrCorrelDP
    Public gs_dp_fi(DIM001) As FiCorrelDP
    Public gs_dp_e(DIM001) As ECorrelDP
    Public gs_dp_cu(DIM001) As CuCorrelDP
    Public gs_dp_m(DIM001) As MCorrelDP
    Public gs_dp_g(DIM001) As GCorrelDP
    Public gs_dp_eu(DIM001) As EuCorrelDP
    Public gs_dp_vs(DIM001) As VsCorrelDP

    ''' <summary>
    ''' Integer result arrays, so relative density and the friction angles that follow are stored
    ''' per depth as whole numbers.
    ''' </summary>
    Public gs_riscpt_dr_baldi(DIM007) As Integer 'intr relativa
    Public gs_riscpt_dr_jamiol(DIM007) As Integer
    Public gs_riscpt_dr_harman(DIM007) As Integer
    Public gs_riscpt_dr_schmer(DIM007) As Integer
    Public gs_riscpt_dr_lancel(DIM007) As Integer
    Public gs_riscpt_dr_medio(DIM007) As Integer

    Public gs_riscpt_fi_schmert(DIM007) As Integer 'angolo pkk
    Public gs_riscpt_fi_kleven(DIM007) As Integer
    Public gs_riscpt_fi_robcam(DIM007) As Integer
    Public gs_riscpt_fi_durmit(DIM007) As Integer
    Public gs_riscpt_fi_caquot(DIM007) As Integer
    Public gs_riscpt_fi_koppej(DIM007) As Integer
    Public gs_riscpt_fi_debeer(DIM007) As Integer
    Public gs_riscpt_fi_medio(DIM007) As Integer

    Public gs_riscpt_E_schmert(DIM007) As Double 'moduli deformaz.
    Public gs_riscpt_Emin_jamiol(DIM007) As Double
    Public gs_riscpt_Emax_jamiol(DIM007) As Double
    Public gs_riscpt_E_debeer(DIM007) As Double
    Public gs_riscpt_Emin_bowles(DIM007) As Double
    Public gs_riscpt_Emax_bowles(DIM007) As Double
    Public gs_riscpt_E_medio(DIM007) As Double

    ''' <summary>
    ''' A pointer and index pair for each CPT classification chart. GeneraDatiEsempio zeroes all ten
    ''' after its per-layer reset.
    ''' </summary>
    Public gs_pun_begemann As Integer
    Public gs_ind_begemann As Integer
    Public gs_pun_schmertm As Integer
    Public gs_ind_schmertm As Integer
    Public gs_pun_douglas As Integer
    Public gs_ind_douglas As Integer
    Public gs_pun_rober86 As Integer
    Public gs_ind_rober86 As Integer
    Public gs_pun_rober90 As Integer
    Public gs_ind_rober90 As Integer

    Public gs_classif As Boolean
    ''' <summary>
    ''' Chosen CPT classification chart, from CPTclassificazione, whose first member nessuno is its
    ''' zero value.
    ''' </summary>
    Public gs_punclass As CPTclassificazione

    ''' <summary>
    ''' SPT results per depth. Every array from here to gs_risspt_m_medio is Integer apart from the
    ''' cu group, which is Double.
    ''' </summary>
    Public gs_risspt_dr_skempt(DIM007) As Integer 'dens relative
    Public gs_risspt_dr_gibhol(DIM007) As Integer
    Public gs_risspt_dr_meyerh(DIM007) As Integer
    Public gs_risspt_dr_bazara(DIM007) As Integer
    Public gs_risspt_dr_cubish(DIM007) As Integer
    Public gs_risspt_dr_scmeze(DIM007) As Integer
    Public gs_risspt_dr_medio(DIM007) As Integer

    Public gs_risspt_fi_shifukrbs(DIM007) As Integer 'angolo pkk
    Public gs_risspt_fi_shifukjnr(DIM007) As Integer
    Public gs_risspt_fi_demello(DIM007) As Integer
    Public gs_risspt_fi_peckhan(DIM007) As Integer
    Public gs_risspt_fi_mitchel(DIM007) As Integer
    Public gs_risspt_fi_hatuch(DIM007) As Integer
    Public gs_risspt_fi_schmer75(DIM007) As Integer
    Public gs_risspt_fi_schmer78(DIM007) As Integer
    Public gs_risspt_fi_medio(DIM007) As Integer
    Public gs_risspt_fi_owaiwa(DIM007) As Integer
    Public gs_risspt_fi_sowers(DIM007) As Integer
    Public gs_risspt_fi_malcev(DIM007) As Integer
    Public gs_risspt_fi_meyer1(DIM007) As Integer
    Public gs_risspt_fi_meyer2(DIM007) As Integer

    Public gs_risspt_emin_stroud(DIM007) As Integer 'moduli deformazion
    Public gs_risspt_emax_stroud(DIM007) As Integer
    Public gs_risspt_emin_burbur(DIM007) As Integer
    Public gs_risspt_emax_burbur(DIM007) As Integer
    Public gs_risspt_e_jamiol(DIM007) As Integer
    Public gs_risspt_e_tornag(DIM007) As Integer
    Public gs_risspt_e_schmer(DIM007) As Integer
    Public gs_risspt_e_dapoll(DIM007) As Integer
    Public gs_risspt_e_scmenz(DIM007) As Integer
    Public gs_risspt_e_webb(DIM007) As Integer
    Public gs_risspt_e_medio(DIM007) As Integer

    Public gs_risspt_eumin_stroud(DIM007) As Integer 'moduli di deformazion non drenata
    Public gs_risspt_eumax_stroud(DIM007) As Integer

    Public gs_risspt_g_othagoto(DIM007) As Integer
    Public gs_risspt_g_ohsaiwas(DIM007) As Integer
    Public gs_risspt_g_crespvan(DIM007) As Integer
    Public gs_risspt_g_medio(DIM007) As Integer

    ''' <summary>
    ''' Double arrays, unlike the neighbouring SPT result groups, so cu values keep their fractions.
    ''' </summary>
    Public gs_risspt_cu_terpeck(DIM007) As Double 'coesione non drenata
    Public gs_risspt_cu_dm7(DIM007) As Double
    Public gs_risspt_cu_sanglerat(DIM007) As Double
    Public gs_risspt_cu_shioifu(DIM007) As Double
    Public gs_risspt_cu_medio(DIM007) As Double

    Public gs_risspt_m_farrent(DIM007) As Integer
    Public gs_risspt_m_menzmal(DIM007) As Integer
    Public gs_risspt_m_medio(DIM007) As Integer

    Public gs_risspt_vs_ohtgot(DIM007) As Double
    Public gs_risspt_vs_yosmot(DIM007) As Double
    Public gs_risspt_vs_medio(DIM007) As Double

    ''' <summary>
    ''' One String per depth, so it is not cleared by the zeroing loop in AzzeraRisultati.
    ''' </summary>
    Public gs_risspt_addens(DIM007) As String
    Public gs_risdp_dr(DIM007) As Integer

    Public gs_scala As Double

    ''' <summary>
    ''' Strata column drawing settings. GeneraDatiEsempio uses text heights 4 and 3 at scale
    ''' unoacento in demo mode, and 6 and 4 at unoacinquanta otherwise.
    ''' </summary>
    Public gs_automat As Boolean
    Public gs_htesti As Double
    Public gs_hquote As Double
    ''' <summary>
    ''' Soil-group colours read by StratoColore: sand, gravel, the clay/silt/earth group, and rock.
    ''' </summary>
    Public gs_col_sab As Color
    Public gs_col_ghi As Color
    Public gs_col_arg As Color
    Public gs_col_roc As Color
    Public gs_scala_strat As Scala
    ''' <summary>
    ''' Diagram and numeric-data panel settings. Both panels start visible with spacing 0.6 and
    ''' height 4.
    ''' </summary>
    Public gs_spebord As Double
    Public gs_diagr_vis As Boolean
    Public gs_spediag As Double
    Public gs_hpress As Double
    Public gs_col_u As Color
    Public gs_col_sv As Color
    Public gs_col_s1v As Color
    Public gs_dati_vis As Boolean
    Public gs_spedati As Double
    Public gs_hdati As Double
    Public gs_col_dat As Color

#End Region

#Region "Generazione del programma"

    ''' <summary>
    ''' Entry point. It builds g_dp from fixed arguments, then calls AvvioProgramma. A False result
    ''' returns at once, so the program ends without any form having been created.
    ''' </summary>
    Public Sub Main()
        Dim fPrinc As Principale

        '   Inizializza variabili del framework
        g_dp = New EstDatiProgramma(
            "",
            MideVan.Est.LivelloProtezione.Libero,
            "IS GeoStrati",
            "gs",
            "gst",
            "",
            "19",
            New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.DalreZa},
            "0001",
            Nothing,
            Nothing,
            Nothing,
            Nothing)

        '   Inizializza IS - Framework
        If Not g_dp.AvvioProgramma Then Return

        ' Visual styles have to be turned on before the first control is created, so this call
        ' comes before New Principale. DoEvents then processes any window messages already queued.
        Call Application.EnableVisualStyles()
        System.Windows.Forms.Application.DoEvents()

        fPrinc = New Principale
        Try
            ' Application.Run blocks until the main form closes, and that ends the program.
            Application.Run(fPrinc)
        Catch ex As Exception
            ' An exception that escapes the message loop lands here and is shown in a message box
            ' titled with the program title from g_dp.
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "Dati di ingresso"
    ''' <summary>
    ''' Resets every input to a new-document state. Each count is set first and only the slots below
    ''' it are written, so the arrays can still hold older values past the count. Demo mode loads
    ''' fuller sample sets of layers, water tables and readings; otherwise there is one reading per
    ''' test and no water table. The per-layer loops further down use the new gs_nrostr, so they
    ''' must run after the layer block.
    ''' </summary>
    Public Sub GeneraDatiEsempio()
        Dim i As Integer

        gs_filenome = "gs_nuovo.gst"
        ' input dati generali
        gs_nomimp = "Impresa"
        gs_nomcom = "Committente"
        gs_luoges = "Località"
        gs_dataes = Now
        gs_strume = "Strumento"
        gs_nomope = "Nome Operatore"
        gs_nprova = "N°1"
        gs_posiz = "x,y"
        gs_zinfor = 0
        gs_pcampa = 0
        gs_filogo = ""
        '   input strati
        If g_dp.DemoAttiva Then
            gs_nrostr = 8
            ' The top layer starts at elevation 0, so the levels below are negative and
            ' StratoApprofondimento returns depth as a positive number.
            gs_quosup(0) = 0
            gs_litolo(0) = "Sabbia fine"
            gs_punret(0) = 37
            gs_gamma(0) = 18
            gs_OCR(0) = 1
            gs_quosup(1) = -1.8
            gs_litolo(1) = "Limo sabbioso"
            gs_punret(1) = 18
            gs_gamma(1) = 18.5
            gs_OCR(1) = 1
            gs_quosup(2) = -2.9
            gs_litolo(2) = "Sabbia media"
            gs_punret(2) = 44
            gs_gamma(2) = 19
            gs_OCR(2) = 1
            gs_quosup(3) = -5
            gs_litolo(3) = "Limo argilloso"
            gs_punret(3) = 20
            gs_gamma(3) = 18
            gs_OCR(3) = 1
            gs_quosup(4) = -7.2
            gs_litolo(4) = "Limo"
            gs_punret(4) = 17
            gs_gamma(4) = 18
            gs_OCR(4) = 1
            gs_quosup(5) = -8.5
            gs_litolo(5) = "Sabbia media"
            gs_punret(5) = 46
            gs_gamma(5) = 20
            gs_OCR(5) = 1
            gs_quosup(6) = -13.6
            gs_litolo(6) = "Sabbia limosa"
            gs_punret(6) = 43
            gs_gamma(6) = 19.5
            gs_OCR(6) = 1
            gs_quosup(7) = -16
            gs_litolo(7) = "Ghiaia"
            gs_punret(7) = 10
            gs_gamma(7) = 21
            gs_OCR(7) = 1
            ' Last top -16 plus this thickness makes the demo column reach -20.
            gs_hultst = 4
        Else
            gs_nrostr = 4
            gs_quosup(0) = 0
            gs_litolo(0) = "Limo sabbioso"
            gs_punret(0) = 18
            gs_gamma(0) = 18
            gs_OCR(0) = 1
            gs_quosup(1) = -3
            gs_litolo(1) = "Sabbia fine"
            gs_punret(1) = 39
            gs_gamma(1) = 18.5
            gs_OCR(1) = 1
            gs_quosup(2) = -6
            gs_litolo(2) = "Sabbia media"
            gs_punret(2) = 46
            gs_gamma(2) = 19
            gs_OCR(2) = 1
            gs_quosup(3) = -9
            gs_litolo(3) = "Sabbia grossa"
            gs_punret(3) = 40
            gs_gamma(3) = 20
            gs_OCR(3) = 1
            ' Non-demo last top -9 plus thickness 1 gives a column of total height 10.
            gs_hultst = 1
        End If
        ' input falde
        If g_dp.DemoAttiva Then
            ' Falda 0 spans -2 to -8 with both piezometric values 0, so its pressure is
            ' hydrostatic from -2. Falda 1 spans -16 to -20 with piezometric data. CalcPressNeutra
            ' fills the gap between them by linear interpolation.
            gs_numfal = 2
            gs_ysfald(0) = -2
            gs_yifald(0) = -8
            gs_zpiez(0) = 0
            gs_hpiez(0) = 0
            gs_ysfald(1) = -16
            gs_yifald(1) = -20
            gs_zpiez(1) = -18
            gs_hpiez(1) = 20
        Else
            ' With no water table, CalcPressNeutra returns 0 at every elevation, so effective
            ' stress equals total stress.
            gs_numfal = 0
        End If
        ' input apparati sondaggi
        gs_diamco = 5.1 'spt,dp
        gs_pesmag = 63.5 'spt,dp,cpt
        gs_altcad = 76 'spt,dp,cpt
        gs_penetr = 30
        gs_rappen = 60
        gs_diamet = 150
        gs_lunast = 5
        gs_campio = 0
        gs_puncor = 1

        gs_cpt_attfs = True

        ' Starts with the dpsh rig and both rig efficiencies at 60.
        gs_pundp = TipoDP.dpsh
        gs_erdpsh = 60
        gs_ermeardi = 60
        gs_dp_utente_ok = False
        gs_dp_coef_ghiaie = 1
        gs_dp_coef_sabbie = 1 : gs_dp_coef_limarg = 1 : gs_dp_coef_tutti = 1
        gs_dp_nommag = "Utente"
        gs_dp_pesmag = 63.5
        gs_dp_caduta = 75
        gs_dp_massa = 2
        gs_dp_areaba = 20.43
        gs_dp_luncil = 6
        gs_dp_altcon = 2.3
        gs_dp_masast = 7
        gs_dp_diaast = 3.3
        gs_dp_passo = 20
        gs_dp_coeff = 0

        gs_areapu = 10
        gs_supman = 150
        gs_aperpu = 60
        gs_veloc = 20
        gs_coetra = 10
        ' Starts with the mechanical cone, first member of TipoPenetrometroCPT.
        gs_punstru = TipoPenetrometroCPT.meccan
        gs_scala = 5

        gs_zultim = -5
        ' input prove spt
        If g_dp.DemoAttiva Then
            ' Ten demo SPT readings every 2 of elevation, from -1.5 to -19.5, each with its d50
            ' and fines values.
            gs_numspt = 10
            gs_zspt(0) = -1.5
            gs_nspt(0) = 16
            gs_d50(0) = 0.4
            gs_fc(0) = 4
            gs_zspt(1) = -3.5
            gs_nspt(1) = 18
            gs_d50(1) = 0.4
            gs_fc(1) = 4
            gs_zspt(2) = -5.5
            gs_nspt(2) = 20
            gs_d50(2) = 0.3
            gs_fc(2) = 3
            gs_zspt(3) = -7.5
            gs_nspt(3) = 16
            gs_d50(3) = 0.3
            gs_fc(3) = 3
            gs_zspt(4) = -9.5
            gs_nspt(4) = 12
            gs_d50(4) = 0.4
            gs_fc(4) = 3
            gs_zspt(5) = -11.5
            gs_nspt(5) = 23
            gs_d50(5) = 0.25
            gs_fc(5) = 2
            gs_zspt(6) = -13.5
            gs_nspt(6) = 33
            gs_d50(6) = 0.25
            gs_fc(6) = 3
            gs_zspt(7) = -15.5
            gs_nspt(7) = 42
            gs_d50(7) = 0.3
            gs_fc(7) = 2
            gs_zspt(8) = -17.5
            gs_nspt(8) = 46
            gs_d50(8) = 0.3
            gs_fc(8) = 4
            gs_zspt(9) = -19.5
            gs_nspt(9) = 56
            gs_d50(9) = 0.25
            gs_fc(9) = 4
        Else
            ' A single SPT reading, so the arrays past index 0 keep whatever was there before.
            gs_numspt = 1
            gs_zspt(0) = -1.5
            gs_nspt(0) = 16
            gs_d50(0) = 0.4
            gs_fc(0) = 4
        End If
        gs_spt_attd50 = True
        gs_spt_attfc = True
        ' input prove dp
        If g_dp.DemoAttiva Then
            ' 52 demo DP readings from 0 to -25.5 in steps of 0.5. gs_ndp and gs_uc hold two
            ' integer values per reading.
            gs_numdp = 52
            gs_zdp(0) = -0
            gs_ndp(0) = 0
            gs_uc(0) = 2
            gs_zdp(1) = -0.5
            gs_ndp(1) = 10
            gs_uc(1) = 2
            gs_zdp(2) = -1
            gs_ndp(2) = 12
            gs_uc(2) = 3
            gs_zdp(3) = -1.5
            gs_ndp(3) = 11
            gs_uc(3) = 2
            gs_zdp(4) = -2
            gs_ndp(4) = 10
            gs_uc(4) = 2
            gs_zdp(5) = -2.5
            gs_ndp(5) = 12
            gs_uc(5) = 3
            gs_zdp(6) = -3
            gs_ndp(6) = 13
            gs_uc(6) = 2
            gs_zdp(7) = -3.5
            gs_ndp(7) = 9
            gs_uc(7) = 2
            gs_zdp(8) = -4
            gs_ndp(8) = 12
            gs_uc(8) = 3
            gs_zdp(9) = -4.5
            gs_ndp(9) = 9
            gs_uc(9) = 2
            gs_zdp(10) = -5
            gs_ndp(10) = 9
            gs_uc(10) = 2

            gs_zdp(11) = -5.5
            gs_ndp(11) = 10
            gs_uc(11) = 3
            gs_zdp(12) = -6
            gs_ndp(12) = 10
            gs_uc(12) = 2
            gs_zdp(13) = -6.5
            gs_ndp(13) = 15
            gs_uc(13) = 1
            gs_zdp(14) = -7
            gs_ndp(14) = 16
            gs_uc(14) = 2
            gs_zdp(15) = -7.5
            gs_ndp(15) = 8
            gs_uc(15) = 1
            gs_zdp(16) = -8
            gs_ndp(16) = 12
            gs_uc(16) = 2
            gs_zdp(17) = -8.5
            gs_ndp(17) = 9
            gs_uc(17) = 2
            gs_zdp(18) = -9
            gs_ndp(18) = 14
            gs_uc(18) = 3
            gs_zdp(19) = -9.5
            gs_ndp(19) = 6
            gs_uc(19) = 2
            gs_zdp(20) = -10
            gs_ndp(20) = 8
            gs_uc(20) = 1

            gs_zdp(21) = -10.5
            gs_ndp(21) = 9
            gs_uc(21) = 2
            gs_zdp(22) = -11
            gs_ndp(22) = 12
            gs_uc(22) = 3
            gs_zdp(23) = -11.5
            gs_ndp(23) = 11
            gs_uc(23) = 3
            gs_zdp(24) = -12
            gs_ndp(24) = 12
            gs_uc(24) = 3
            gs_zdp(25) = -12.5
            gs_ndp(25) = 14
            gs_uc(25) = 6
            gs_zdp(26) = -13
            gs_ndp(26) = 15
            gs_uc(26) = 3
            gs_zdp(27) = -13.5
            gs_ndp(27) = 16
            gs_uc(27) = 3
            gs_zdp(28) = -14
            gs_ndp(28) = 15
            gs_uc(28) = 3
            gs_zdp(29) = -14.5
            gs_ndp(29) = 16
            gs_uc(29) = 6
            gs_zdp(30) = -15
            gs_ndp(30) = 14
            gs_uc(30) = 6
            gs_zdp(31) = -15.5
            gs_ndp(31) = 21
            gs_uc(31) = 3
            gs_zdp(32) = -16
            gs_ndp(32) = 20
            gs_uc(32) = 6
            gs_zdp(33) = -16.5
            gs_ndp(33) = 18
            gs_uc(33) = 7
            gs_zdp(34) = -17
            gs_ndp(34) = 19
            gs_uc(34) = 8
            gs_zdp(35) = -17.5
            gs_ndp(35) = 23
            gs_uc(35) = 7
            gs_zdp(36) = -18
            gs_ndp(36) = 22
            gs_uc(36) = 8
            gs_zdp(37) = -18.5
            gs_ndp(37) = 19
            gs_uc(37) = 6
            gs_zdp(38) = -19
            gs_ndp(38) = 19
            gs_uc(38) = 6
            gs_zdp(39) = -19.5
            gs_ndp(39) = 28
            gs_uc(39) = 2
            gs_zdp(40) = -20
            gs_ndp(40) = 27
            gs_uc(40) = 3

            gs_zdp(41) = -20.5
            gs_ndp(41) = 27
            gs_uc(41) = 3
            gs_zdp(42) = -21
            gs_ndp(42) = 26
            gs_uc(42) = 3
            gs_zdp(43) = -21.5
            gs_ndp(43) = 25
            gs_uc(43) = 2
            gs_zdp(44) = -22
            gs_ndp(44) = 26
            gs_uc(44) = 2
            gs_zdp(45) = -22.5
            gs_ndp(45) = 25
            gs_uc(45) = 3
            gs_zdp(46) = -23
            gs_ndp(46) = 25
            gs_uc(46) = 3
            gs_zdp(47) = -23.5
            gs_ndp(47) = 24
            gs_uc(47) = 3
            gs_zdp(48) = -24
            gs_ndp(48) = 25
            gs_uc(48) = 3
            gs_zdp(49) = -24.5
            gs_ndp(49) = 24
            gs_uc(49) = 3
            gs_zdp(50) = -25
            gs_ndp(50) = 26
            gs_uc(50) = 2
            gs_zdp(51) = -25.5
            gs_ndp(51) = 27
            gs_uc(51) = 1
        Else
            ' A single DP reading at 0 with value 0.
            gs_numdp = 1
            gs_zdp(0) = -0
            gs_ndp(0) = 0
            gs_uc(0) = 2
        End If

        ' input prove cpt
        If g_dp.DemoAttiva Then
            ' 67 demo cone readings at indices 0 to 66 plus one rod-force reading at -0.2. Index 0
            ' sits at the surface with zero cone and force values and small u values.
            gs_numcpt = 67
            gs_numfor_cpt = 1
            gs_zforz_cpt(0) = -0.2
            gs_zcpt(0) = 0
            gs_qc(0) = 0
            gs_fs(0) = 0
            gs_forza_ass(0) = 0
            gs_forza_att(0) = 0

            gs_u1(0) = 0.1
            gs_u2(0) = 0.1
            gs_u3(0) = 0.2

            gs_zcpt(1) = -0.4
            gs_qc(1) = 2
            gs_fs(1) = 0.2
            gs_forza_ass(1) = 200
            gs_forza_att(1) = 60

            gs_u1(1) = 0.2
            gs_u2(1) = 0.2
            gs_u3(1) = 0.1

            gs_zcpt(2) = -0.6
            gs_qc(2) = 2
            gs_fs(2) = 0.2
            gs_forza_ass(2) = 200
            gs_forza_att(2) = 60

            gs_u1(2) = 0.1
            gs_u2(2) = 0.1
            gs_u3(2) = 0.15

            gs_zcpt(3) = -1
            gs_qc(3) = 4
            gs_fs(3) = 0.4
            gs_forza_ass(3) = 400
            gs_forza_att(3) = 120

            gs_u1(3) = 0.3
            gs_u2(3) = 0.2
            gs_u3(3) = 0.23

            gs_zcpt(4) = -1.2
            gs_qc(4) = 3
            gs_fs(4) = 0.3
            gs_forza_ass(4) = 300
            gs_forza_att(4) = 90

            gs_u1(4) = 0.2
            gs_u2(4) = 0.2
            gs_u3(4) = 0.28

            gs_zcpt(5) = -1.4
            gs_qc(5) = 3
            gs_fs(5) = 0.3
            gs_forza_ass(5) = 300
            gs_forza_att(5) = 90

            gs_u1(5) = 0.3
            gs_u2(5) = 0.15
            gs_u3(5) = 0.19

            gs_zcpt(6) = -1.8
            gs_qc(6) = 2
            gs_fs(6) = 0.4
            gs_forza_ass(6) = 200
            gs_forza_att(6) = 120

            gs_u1(6) = 0.15
            gs_u2(6) = 0.15
            gs_u3(6) = 0.15

            gs_zcpt(7) = -2
            gs_qc(7) = 2
            gs_fs(7) = 0.4
            gs_forza_ass(7) = 200
            gs_forza_att(7) = 120

            gs_u1(7) = 0.15
            gs_u2(7) = 0.2
            gs_u3(7) = 0.1

            gs_zcpt(8) = -2.2
            gs_qc(8) = 3
            gs_fs(8) = 0.4
            gs_forza_ass(8) = 300
            gs_forza_att(8) = 120

            gs_u1(8) = 0.35
            gs_u2(8) = 0.25
            gs_u3(8) = 0.2

            gs_zcpt(9) = -2.4
            gs_qc(9) = 3
            gs_fs(9) = 0.3
            gs_forza_ass(9) = 300
            gs_forza_att(9) = 90

            gs_u1(9) = 0.3
            gs_u2(9) = 0.1
            gs_u3(9) = 0.25

            gs_zcpt(10) = -2.6
            gs_qc(10) = 2
            gs_fs(10) = 0.2
            gs_forza_ass(10) = 200
            gs_forza_att(10) = 60

            gs_u1(10) = 0.2
            gs_u2(10) = 0.1
            gs_u3(10) = 0.3

            gs_zcpt(11) = -2.8
            gs_qc(11) = 3
            gs_fs(11) = 0.2
            gs_forza_ass(11) = 300
            gs_forza_att(11) = 60

            gs_u1(11) = 0.4
            gs_u2(11) = 0.2
            gs_u3(11) = 0.35

            gs_zcpt(12) = -3
            gs_qc(12) = 2
            gs_fs(12) = 0.2
            gs_forza_ass(12) = 200
            gs_forza_att(12) = 60

            gs_u1(12) = 0.5
            gs_u2(12) = 0.3
            gs_u3(12) = 0.3

            gs_zcpt(13) = -3.5
            gs_qc(13) = 3
            gs_fs(13) = 0.2
            gs_forza_ass(13) = 300
            gs_forza_att(13) = 60

            gs_u1(13) = 0.45
            gs_u2(13) = 0.25
            gs_u3(13) = 0.27

            gs_zcpt(14) = -3.7
            gs_qc(14) = 3
            gs_fs(14) = 0.2
            gs_forza_ass(14) = 300
            gs_forza_att(14) = 60

            gs_u1(14) = 0.55
            gs_u2(14) = 0.22
            gs_u3(14) = 0.21

            gs_zcpt(15) = -4.2
            gs_qc(15) = 1.5
            gs_fs(15) = 0.2
            gs_forza_ass(15) = 150
            gs_forza_att(15) = 60

            gs_u1(15) = 0.45
            gs_u2(15) = 0.18
            gs_u3(15) = 0.19

            gs_zcpt(16) = -4.4
            gs_qc(16) = 2
            gs_fs(16) = 0.2
            gs_forza_ass(16) = 100
            gs_forza_att(16) = 30

            gs_u1(16) = 0.5
            gs_u2(16) = 0.18
            gs_u3(16) = 0.15

            gs_zcpt(17) = -4.6
            gs_qc(17) = 1
            gs_fs(17) = 0.1
            gs_forza_ass(17) = 100
            gs_forza_att(17) = 30

            gs_u1(17) = 0.45
            gs_u2(17) = 0.34
            gs_u3(17) = 0.2

            gs_zcpt(18) = -5
            gs_qc(18) = 1
            gs_fs(18) = 0.1
            gs_forza_ass(18) = 150
            gs_forza_att(18) = 30

            gs_u1(18) = 0.3
            gs_u2(18) = 0.24
            gs_u3(18) = 0.1

            gs_zcpt(19) = -5.2
            gs_qc(19) = 1.5
            gs_fs(19) = 0.1
            gs_forza_ass(19) = 150
            gs_forza_att(19) = 30

            gs_u1(19) = 0.4
            gs_u2(19) = 0.16
            gs_u3(19) = 0.1

            gs_zcpt(20) = -5.4
            gs_qc(20) = 1.5
            gs_fs(20) = 0.1
            gs_forza_ass(20) = 100
            gs_forza_att(20) = 30

            gs_u1(20) = 0.2
            gs_u2(20) = 0.11
            gs_u3(20) = 0.15

            gs_zcpt(21) = -5.8
            gs_qc(21) = 1
            gs_fs(21) = 0.1
            gs_forza_ass(21) = 150
            gs_forza_att(21) = 30

            gs_u1(21) = 0.2
            gs_u2(21) = 0.12
            gs_u3(21) = 0.2

            gs_zcpt(22) = -6
            gs_qc(22) = 1.5
            gs_fs(22) = 0.1
            gs_forza_ass(22) = 150
            gs_forza_att(22) = 30

            gs_u1(22) = 0.3
            gs_u2(22) = 0.07
            gs_u3(22) = 0.25

            gs_zcpt(23) = -6.6
            gs_qc(23) = 1.5
            gs_fs(23) = 0.1
            gs_forza_ass(23) = 100
            gs_forza_att(23) = 30

            gs_u1(23) = 0.4
            gs_u2(23) = 0.08
            gs_u3(23) = 0.2

            gs_zcpt(24) = -6.8
            gs_qc(24) = 1
            gs_fs(24) = 0.1
            gs_forza_ass(24) = 100
            gs_forza_att(24) = 30

            gs_u1(24) = 0.11
            gs_u2(24) = 0.1
            gs_u3(24) = 0.1

            gs_zcpt(25) = -7.2
            gs_qc(25) = 1
            gs_fs(25) = 0.1
            gs_forza_ass(25) = 150
            gs_forza_att(25) = 39

            gs_u1(25) = 0.21
            gs_u2(25) = 0.09
            gs_u3(25) = 0.08

            gs_zcpt(26) = -7.6
            gs_qc(26) = 1.5
            gs_fs(26) = 0.13
            gs_forza_ass(26) = 400
            gs_forza_att(26) = 120

            gs_u1(26) = 0.08
            gs_u2(26) = 0.09
            gs_u3(26) = 0.05

            gs_zcpt(27) = -7.8
            gs_qc(27) = 4
            gs_fs(27) = 0.4
            gs_forza_ass(27) = 550
            gs_forza_att(27) = 150

            gs_u1(27) = 0
            gs_u2(27) = 0.09
            gs_u3(27) = 0.1

            gs_zcpt(28) = -8
            gs_qc(28) = 5.5
            gs_fs(28) = 0.5
            gs_forza_ass(28) = 400
            gs_forza_att(28) = 120

            gs_u1(28) = 0.08
            gs_u2(28) = 0.19
            gs_u3(28) = 0.12

            gs_zcpt(29) = -8.2
            gs_qc(29) = 4
            gs_fs(29) = 0.4
            gs_forza_ass(29) = 600
            gs_forza_att(29) = 165

            gs_u1(29) = 0.08
            gs_u2(29) = 0.09
            gs_u3(29) = 0.15

            gs_zcpt(30) = -8.4
            gs_qc(30) = 6
            gs_fs(30) = 0.55
            gs_forza_ass(30) = 550
            gs_forza_att(30) = 150

            gs_u1(30) = 0.2
            gs_u2(30) = 0.2
            gs_u3(30) = 0.22

            gs_zcpt(31) = -8.6
            gs_qc(31) = 5.5
            gs_fs(31) = 0.5
            gs_forza_ass(31) = 350
            gs_forza_att(31) = 90

            gs_u1(31) = 0.09
            gs_u2(31) = 0.3
            gs_u3(31) = 0.2

            gs_zcpt(32) = -8.8
            gs_qc(32) = 3.5
            gs_fs(32) = 0.3
            gs_forza_ass(32) = 350
            gs_forza_att(32) = 90

            gs_u1(32) = 0.1
            gs_u2(32) = 0.2
            gs_u3(32) = 0.05

            gs_zcpt(33) = -9.2
            gs_qc(33) = 3.5
            gs_fs(33) = 0.3
            gs_forza_ass(33) = 350
            gs_forza_att(33) = 90

            gs_u1(33) = 0.09
            gs_u2(33) = 0.1
            gs_u3(33) = 0.09

            gs_zcpt(34) = -9.4
            gs_qc(34) = 5
            gs_fs(34) = 0.5
            gs_forza_ass(34) = 500
            gs_forza_att(34) = 150

            gs_u1(34) = 0.09
            gs_u2(34) = 0.09
            gs_u3(34) = 0.1

            gs_zcpt(35) = -9.6
            gs_qc(35) = 4
            gs_fs(35) = 0.4
            gs_forza_ass(35) = 500
            gs_forza_att(35) = 150

            gs_u1(35) = 0
            gs_u2(35) = 0.29
            gs_u3(35) = 0.2

            gs_zcpt(36) = -9.8
            gs_qc(36) = 5
            gs_fs(36) = 0.5
            gs_forza_ass(36) = 400
            gs_forza_att(36) = 120

            gs_u1(36) = 0.19
            gs_u2(36) = 0.19
            gs_u3(36) = 0.15

            gs_zcpt(37) = -10
            gs_qc(37) = 4.5
            gs_fs(37) = 0.4
            gs_forza_ass(37) = 500
            gs_forza_att(37) = 150

            gs_u1(37) = 0.29
            gs_u2(37) = 0.1
            gs_u3(37) = 0.12

            gs_zcpt(38) = -10.3
            gs_qc(38) = 4
            gs_fs(38) = 0.4
            gs_forza_ass(38) = 450
            gs_forza_att(38) = 120

            gs_u1(38) = 0.3
            gs_u2(38) = 0.12
            gs_u3(38) = 0.16

            gs_zcpt(39) = -10.6
            gs_qc(39) = 1
            gs_fs(39) = 0.1
            gs_forza_ass(39) = 400
            gs_forza_att(39) = 120

            gs_u1(39) = 0.09
            gs_u2(39) = 0.29
            gs_u3(39) = 0.2

            gs_zcpt(40) = -10.8
            gs_qc(40) = 5
            gs_fs(40) = 0.5
            gs_forza_ass(40) = 100
            gs_forza_att(40) = 30

            gs_u1(40) = 0.29
            gs_u2(40) = 0.42
            gs_u3(40) = 0.3

            gs_zcpt(41) = -11
            gs_qc(41) = 5
            gs_fs(41) = 0.5
            gs_forza_ass(41) = 500
            gs_forza_att(41) = 150

            gs_u1(41) = 0.4
            gs_u2(41) = 0.11
            gs_u3(41) = 0.35

            gs_zcpt(42) = -11.4
            gs_qc(42) = 8
            gs_fs(42) = 0.8
            gs_forza_ass(42) = 500
            gs_forza_att(42) = 150

            gs_u1(42) = 0.4
            gs_u2(42) = 0.11
            gs_u3(42) = 0.29

            gs_zcpt(43) = -11.6
            gs_qc(43) = 7
            gs_fs(43) = 0.7
            gs_forza_ass(43) = 800
            gs_forza_att(43) = 240

            gs_u1(43) = 0.3
            gs_u2(43) = 0.09
            gs_u3(43) = 0.32

            gs_zcpt(44) = -11.8
            gs_qc(44) = 5
            gs_fs(44) = 0.5
            gs_forza_ass(44) = 700
            gs_forza_att(44) = 210

            gs_u1(44) = 0.28
            gs_u2(44) = 0.09
            gs_u3(44) = 0.3

            gs_zcpt(45) = -12
            gs_qc(45) = 7
            gs_fs(45) = 0.7
            gs_forza_ass(45) = 500
            gs_forza_att(45) = 150

            gs_u1(45) = 0.2
            gs_u2(45) = 0.1
            gs_u3(45) = 0.3

            gs_zcpt(46) = -12.2
            gs_qc(46) = 14
            gs_fs(46) = 0.15
            gs_forza_ass(46) = 700
            gs_forza_att(46) = 210

            gs_u1(46) = 0.18
            gs_u2(46) = 0.09
            gs_u3(46) = 0.2

            gs_zcpt(47) = -12.4
            gs_qc(47) = 8
            gs_fs(47) = 0
            gs_forza_ass(47) = 1400
            gs_forza_att(47) = 45

            gs_u1(47) = 0.08
            gs_u2(47) = 0.08
            gs_u3(47) = 0.22

            gs_zcpt(48) = -12.6
            gs_qc(48) = 8.5
            gs_fs(48) = 0.8
            gs_forza_ass(48) = 800
            gs_forza_att(48) = 30

            gs_u1(48) = 0.08
            gs_u2(48) = 0.07
            gs_u3(48) = 0.2

            gs_zcpt(49) = -13
            gs_qc(49) = 8.5
            gs_fs(49) = 0.8
            gs_forza_ass(49) = 850
            gs_forza_att(49) = 240

            gs_u1(49) = 0.1
            gs_u2(49) = 0.09
            gs_u3(49) = 0.18

            gs_zcpt(50) = -13.2
            gs_qc(50) = 6.5
            gs_fs(50) = 0.6
            gs_forza_ass(50) = 850
            gs_forza_att(50) = 240

            gs_u1(50) = 0.09
            gs_u2(50) = 0.1
            gs_u3(50) = 0.14

            gs_zcpt(51) = -13.4
            gs_qc(51) = 14
            gs_fs(51) = 1.4
            gs_forza_ass(51) = 650
            gs_forza_att(51) = 180

            gs_u1(51) = 0.09
            gs_u2(51) = 0.11
            gs_u3(51) = 0.1

            gs_zcpt(52) = -13.6
            gs_qc(52) = 10
            gs_fs(52) = 1
            gs_forza_ass(52) = 1400
            gs_forza_att(52) = 420

            gs_u1(52) = 0.1
            gs_u2(52) = 0.12
            gs_u3(52) = 0.08

            gs_zcpt(53) = -13.8
            gs_qc(53) = 12
            gs_fs(53) = 1.2
            gs_forza_ass(53) = 1000
            gs_forza_att(53) = 300

            gs_u1(53) = 0.12
            gs_u2(53) = 0.12
            gs_u3(53) = 0.12

            gs_zcpt(54) = -14
            gs_qc(54) = 2.5
            gs_fs(54) = 0.2
            gs_forza_ass(54) = 1200
            gs_forza_att(54) = 360

            gs_u1(54) = 0.09
            gs_u2(54) = 0.12
            gs_u3(54) = 0.13

            gs_zcpt(55) = -14.4
            gs_qc(55) = 2.5
            gs_fs(55) = 0.2
            gs_forza_ass(55) = 250
            gs_forza_att(55) = 60

            gs_u1(55) = 0.1
            gs_u2(55) = 0.11
            gs_u3(55) = 0

            gs_zcpt(56) = -14.8
            gs_qc(56) = 2
            gs_fs(56) = 0.2
            gs_forza_ass(56) = 250
            gs_forza_att(56) = 60

            gs_u1(56) = 0.15
            gs_u2(56) = 0.09
            gs_u3(56) = 0.16

            gs_zcpt(57) = -15
            gs_qc(57) = 3
            gs_fs(57) = 0.3
            gs_forza_ass(57) = 200
            gs_forza_att(57) = 60

            gs_u1(57) = 0.2
            gs_u2(57) = 0.09
            gs_u3(57) = 0

            gs_zcpt(58) = -15.2
            gs_qc(58) = 7
            gs_fs(58) = 0.7
            gs_forza_ass(58) = 300
            gs_forza_att(58) = 90

            gs_u1(58) = 0.21
            gs_u2(58) = 0.1
            gs_u3(58) = 0.21

            gs_zcpt(59) = -15.4
            gs_qc(59) = 6
            gs_fs(59) = 0.6
            gs_forza_ass(59) = 700
            gs_forza_att(59) = 210

            gs_u1(59) = 0.24
            gs_u2(59) = 0.09
            gs_u3(59) = 0.2

            gs_zcpt(60) = -15.6
            gs_qc(60) = 6.5
            gs_fs(60) = 0.6
            gs_forza_ass(60) = 600
            gs_forza_att(60) = 180

            gs_u1(60) = 0.26
            gs_u2(60) = 0.08
            gs_u3(60) = 0.17

            gs_zcpt(61) = -16
            gs_qc(61) = 21
            gs_fs(61) = 2
            gs_forza_ass(61) = 650
            gs_forza_att(61) = 180

            gs_u1(61) = 0.25
            gs_u2(61) = 0.12
            gs_u3(61) = 0.16

            gs_zcpt(62) = -16.2
            gs_qc(62) = 17
            gs_fs(62) = 1.7
            gs_forza_ass(62) = 2100
            gs_forza_att(62) = 600

            gs_u1(62) = 0.24
            gs_u2(62) = 0.11
            gs_u3(62) = 0.1

            gs_zcpt(63) = -16.4
            gs_qc(63) = 24
            gs_fs(63) = 2.4
            gs_forza_ass(63) = 1700
            gs_forza_att(63) = 510

            gs_u1(63) = 0.2
            gs_u2(63) = 0.11
            gs_u3(63) = 0.2

            gs_zcpt(64) = -16.8
            gs_qc(64) = 22
            gs_fs(64) = 2.2
            gs_forza_ass(64) = 2400
            gs_forza_att(64) = 720

            gs_u1(64) = 0.1
            gs_u2(64) = 0.1
            gs_u3(64) = 0.25

            gs_zcpt(65) = -17
            gs_qc(65) = 23
            gs_fs(65) = 2.3
            gs_forza_ass(65) = 2200
            gs_forza_att(65) = 660

            gs_u1(65) = 0.4
            gs_u2(65) = 0.1
            gs_u3(65) = 0.2

            gs_zcpt(66) = -18
            gs_qc(66) = 58
            gs_fs(66) = 5.8
            gs_forza_ass(66) = 2300
            gs_forza_att(66) = 690

            gs_u1(66) = 0.09
            gs_u2(66) = 0.1
            gs_u3(66) = 0.1
        Else
            ' A single CPT reading at -0.4 and a single force reading at -0.2.
            gs_numcpt = 1
            gs_numfor_cpt = 1
            gs_zforz_cpt(0) = -0.2
            gs_zcpt(0) = -0.4
            gs_qc(0) = 2
            gs_fs(0) = 0.2
            gs_forza_ass(0) = 200
            gs_forza_att(0) = 60

            gs_u1(0) = 0.2
            gs_u2(0) = 0.2
            gs_u3(0) = 0.1
        End If
        'le cpt italiane sono tutte a kPa
        For i = 0 To gs_numcpt - 1
            ' Runs after either sample set is loaded. Example: demo index 66 goes from 5.8 to
            ' 1.16. A later call reassigns the literals before this loop runs again, so values are
            ' never divided twice.
            gs_fs(i) = gs_fs(i) / 5
        Next
        'input riassunto resistenze
        gs_punpro = TipoProva.spt
        ' gs_pundov 1 is not cpass, so results are placed at the constant step gs_pascal, which is
        ' 1 here.
        gs_pundov = 1
        gs_pascal = 1
        gs_numris = 0
        gs_pasprv = 1
        gs_spt_eta = False
        ' Gives every active layer the same age. It uses the gs_nrostr just set above, so layers
        ' past the count keep their earlier age.
        For i = 0 To gs_nrostr - 1
            gs_spt_vs_etageo(i) = SvEtaSpt.olocene
        Next i

        ' Turns on all six SPT relative-density methods and names skempt as the chosen one.
        gs_spt_dr_skempt = True : gs_spt_dr_gibhol = True : gs_spt_dr_meyerh = True : gs_spt_dr_bazara = True : gs_spt_dr_cubish = True : gs_spt_dr_scmeze = True
        gs_spt_drskempt_sisab = False : gs_spt_drscmeze_sisab = False
        gs_spt_dr_scelta = DrCorrelSPT.skempt

        ' Turns on every SPT friction-angle switch across the two lines, then names shifukRBS as
        ' the chosen method.
        gs_spt_fi_shifukrbs = True : gs_spt_fi_shifukjnr = True : gs_spt_fi_demello = True : gs_spt_fi_peckhan = True : gs_spt_fi_mitchel = True : gs_spt_fi_hatuch = True : gs_spt_fi_schmer75 = True : gs_spt_fi_schmer78 = True
        gs_spt_fi_owaiwa = True : gs_spt_fi_sowers = True : gs_spt_fi_malcev = True : gs_spt_fi_meyer1 = True : gs_spt_fi_meyer2 = True : gs_spt_fi_scuro = True
        gs_spt_fischm78_sisab = False : gs_spt_fimitche_siint = False
        gs_spt_fi_scelta = FiCorrelSPT.shifukRBS

        ' Turns on all eight SPT E methods and clears their result flags; the undrained modulus
        ' switch is on too.
        gs_spt_e_stroud = True : gs_spt_e_burbur = True : gs_spt_e_jamiol = True : gs_spt_e_tornag = True : gs_spt_e_schmer = True : gs_spt_e_dapoll = True : gs_spt_e_scmenz = True : gs_spt_e_webb = True
        gs_spt_ejamiol_sisab = False : gs_spt_etornag_sisab = False : gs_spt_eschmer_sisab = False : gs_spt_edapoll_sisab = False : gs_spt_escmenz_sisab = False : gs_spt_ewebb_sisab = False
        gs_spt_eu_stroud = True

        ' Turns on the three SPT G methods and chooses ohtagoto.
        gs_spt_g_othagoto = True : gs_spt_g_ohsaiwas = True : gs_spt_g_crespvan = True : gs_spt_g_scelta = GCorrelSPT.ohtagoto
        gs_spt_gohsaiw_sisab = False : gs_spt_gothago_sisab = False : gs_spt_gcrespv_sisab = False

        gs_spt_cu_terpeck = True : gs_spt_cu_dm7 = True : gs_spt_cu_sanglerat = True : gs_spt_cu_shioifu = True
        ' Clears flags 0 to 3; AzzeraRisultati does the same later.
        For i = 0 To 3
            gs_spt_siargilla(i) = False
        Next

        gs_spt_m_farrent = True : gs_spt_m_menzmal = True
        gs_spt_mfarren_sisab = False : gs_spt_mmenzma_sisab = False

        ' The SPT shear-wave velocity methods start off, unlike the other SPT groups.
        gs_spt_vs_ohtgot = False : gs_spt_vs_yosmot = False

        ' ******************************** input prove CPT
        gs_cpt_dr_baldi = True : gs_cpt_dr_jamiol = True : gs_cpt_dr_harman = True : gs_cpt_dr_schmer = True : gs_cpt_dr_lancel = True
        gs_cpt_drbaldi_sisab = False : gs_cpt_drharman_sisab = False
        ' Turns on all five CPT relative-density methods and chooses jamiol.
        gs_cpt_dr_scelta = DrCorrelCPT.jamiol

        ' Each CPT fi method is paired with a Dr selection, and all three pairs point to jamiol;
        ' gs_cpt_fi_scelta then picks kleven.
        gs_cpt_fi_schmert = True : gs_cptdr = DrCorrelCPT.jamiol : gs_cpt_fi_kleven = True : gs_cptdr2 = DrCorrelCPT.jamiol : gs_cpt_fi_robcam = True : gs_cptdr3 = DrCorrelCPT.jamiol
        gs_cpt_fi_durmit = True : gs_cpt_fi_caquot = True : gs_cpt_fi_koppej = True : gs_cpt_fi_debeer = True
        gs_cpt_firobcam_sisab = False : gs_cpt_fidurmit_sisab = False : gs_cpt_ficaquot_sisab = False : gs_cpt_fikoppej_sisab = False : gs_cpt_fidebeer_sisab = False
        gs_cpt_fi_scelta = FiCorrelCPT.kleven

        ' CPT E: three methods are switched on and their paired Dr selection is jamiol.
        gs_cpt_E_schmert = True : gs_cpt_E_jamiol = True : gs_cpt_E_debeer = True : gs_cptdrE = DrCorrelCPT.jamiol
        gs_cpt_Ejamiol_sisab = False : gs_cpt_Edebeer_sisab = False

        gs_cpt_Su_levbal = True : gs_cpt_su_agi77 = True

        gs_cpt_G_mayrix = True : gs_cpt_G_imatom = True

        gs_cpt_M_mitgard = True : gs_cpt_M_lumnchri = True
        gs_cpt_Mlumnch_sisab = False

        gs_cpt_ocr_sully = True : gs_cpt_ocr_mayhol = True
        'dati OCR
        gs_cpt_k0_kulmay = True
        'dati K0

        gs_cpt_Sulevbal_siarg = False
        '***** variabili liquefazione
        gs_liq_dfn = 3       'dat finanuik/cedimenti
        ' Liquefaction figures; gs_liq_uten True and all four SPT liquefaction methods switched
        ' on.
        gs_liq_ag = 0.15     'accelerazione orizzontale cedimenti
        gs_liq_zona = Zone.zona1
        gs_liq_uten = True
        gs_spt_liq_sid = True : gs_spt_liq_iwa = True : gs_spt_liq_see = True : gs_spt_liq_tok = True
        gs_liq_amax = 0.35 'accelerazione orizzontale liq
        gs_liq_magn = 4

        ' Sets every SPT, CPT and DP per-layer method choice to nessun for active layers only.
        ' This is needed because a new array's elements are 0, which is the first method in each
        ' enum, not nessun. EliminaStrato and AggiungiStrato shift the same set of arrays, so a
        ' new per-layer array must be added in all three places.
        For i = 0 To gs_nrostr - 1
            gs_spt_dr(i) = DrCorrelSPT.nessun
            gs_spt_fi(i) = FiCorrelSPT.nessun
            gs_spt_e(i) = ECorrelSPT.nessun
            gs_spt_cu(i) = CuCorrelSPT.nessun
            gs_spt_m(i) = MCorrelSPT.nessun
            gs_spt_g(i) = GCorrelSPT.nessun
            gs_spt_liq(i) = LiqCorrelSPT.nessun
            gs_spt_eu(i) = EuCorrelSPT.nessun
            gs_spt_vs(i) = VsCorrelSPT.nessun
            gs_cpt_dr(i) = DrCorrelCPT.nessun
            gs_cpt_fi(i) = FiCorrelCPT.nessun
            gs_cpt_e(i) = ECorrelCPT.nessun
            gs_cpt_su(i) = SuCorrelCPT.nessun
            gs_cpt_m(i) = MCorrelCPT.nessun
            gs_cpt_g(i) = GCorrelCPT.nessun
            gs_cpt_ocr(i) = OCRCorrelCPT.nessun
            gs_cpt_k0(i) = KoCorrelCPT.nessun

            gs_dp_dr(i) = DrCorrelDP.nessun
            gs_dp_fi(i) = FiCorrelDP.nessun
            gs_dp_e(i) = ECorrelDP.nessun
            gs_dp_cu(i) = CuCorrelDP.nessun
            gs_dp_m(i) = MCorrelDP.nessun
            gs_dp_g(i) = GCorrelDP.nessun
            gs_dp_eu(i) = EuCorrelDP.nessun
            gs_dp_vs(i) = VsCorrelDP.nessun
        Next i
        ' Zeroes the pointer and index pairs of all five CPT classification charts.
        gs_pun_begemann = 0
        gs_ind_begemann = 0
        gs_pun_schmertm = 0
        gs_ind_schmertm = 0
        gs_pun_douglas = 0
        gs_ind_douglas = 0
        gs_pun_rober86 = 0
        gs_ind_rober86 = 0
        gs_pun_rober90 = 0
        gs_ind_rober90 = 0

        ' variabili di archivio stratigrafia
        If g_dp.DemoAttiva Then
            ' Demo mode uses smaller text and the unoacento scale; the full mode uses larger text
            ' at unoacinquanta.
            gs_htesti = 4
            gs_hquote = 3
            gs_scala_strat = Scala.unoacento
        Else
            gs_htesti = 6
            gs_hquote = 4
            gs_scala_strat = Scala.unoacinquanta
        End If
        gs_automat = True
        ' variabili di archivio diagrammi
        gs_spebord = 0.5
        gs_diagr_vis = True
        gs_spediag = 0.6
        gs_hpress = 4
        ' variabili di archivio dati numerici
        gs_dati_vis = True
        gs_spedati = 0.6
        gs_hdati = 4

        ' definizione colori
        gs_col_sab = Color.Brown
        gs_col_ghi = Color.Orange
        gs_col_arg = Color.Green
        ' Rock colour is a grey with all three channels equal to DIM001, which is 100, so changing
        ' that bound also changes the colour.
        gs_col_roc = Color.FromArgb(DIM001, DIM001, DIM001)
        gs_col_u = Color.CornflowerBlue
        gs_col_sv = Color.Red
        gs_col_s1v = Color.Lime
        gs_col_dat = Color.Pink

        ' Runs last so that numeric results and result flags from any earlier document are
        ' cleared.
        AzzeraRisultati()
    End Sub
    ''' <summary>
    ''' Clears the result state: gs_numris, every result flag of the *_sisab, *_siint, *_silit and
    ''' *_siarg kinds, and the numeric result arrays. Inputs and method selections are left as they
    ''' are.
    ''' </summary>
    Public Sub AzzeraRisultati()
        Dim i As Integer

        gs_numris = 0

        gs_spt_drskempt_sisab = False
        gs_spt_drscmeze_sisab = False
        gs_spt_fischm78_sisab = False
        gs_spt_fiowaiwa_sisab = False
        gs_spt_fisowers_sisab = False
        gs_spt_fimalcev_sisab = False
        gs_spt_fimeyer1_sisab = False
        gs_spt_fimeyer2_sisab = False
        gs_spt_fimitche_siint = False
        gs_spt_etornag_sisab = False
        gs_spt_eschmer_sisab = False
        gs_spt_edapoll_sisab = False
        gs_spt_ewebb_sisab = False
        gs_spt_ejamiol_sisab = False
        gs_spt_escmenz_sisab = False
        gs_spt_gohsaiw_sisab = False
        gs_spt_gothago_sisab = False
        gs_spt_gcrespv_sisab = False
        gs_spt_mfarren_sisab = False
        gs_spt_mmenzma_sisab = False
        gs_liqsid_silit = False
        gs_liqiwa_silit = False
        gs_liqsee_silit = False
        gs_liqtok_silit = False
        gs_spt_vsog_silit = False
        ' Clears flags 0 to 3 of gs_spt_siargilla, the same range GeneraDatiEsempio sets.
        For i = 0 To 3 : gs_spt_siargilla(i) = False : Next
        gs_cpt_drbaldi_sisab = False
        gs_cpt_drbaldi_sigraf = False
        gs_cpt_drharman_sisab = False
        gs_cpt_firobcam_sisab = False
        gs_cpt_firobcam_sigra = False
        gs_cpt_fidurmit_sisab = False
        gs_cpt_ficaquot_sisab = False
        gs_cpt_fikoppej_sisab = False
        gs_cpt_fidebeer_sisab = False
        gs_cpt_Ejamiol_sisab = False
        gs_cpt_Edebeer_sisab = False
        gs_cpt_Mlumnch_sisab = False
        gs_cpt_Mmitgar_silit = False
        gs_cpt_Sulevbal_siarg = False
        gs_cpt_suagi77_siarg = False
        gs_cpt_sulumeid_siarg = False

        ' Clears indices 0 to DIM007 - 1 of every SPT, liquefaction and CPT result array in one
        ' pass. A new result array has to be added here too, or it keeps values from an earlier
        ' run.
        For i = 0 To DIM007 - 1
            gs_risspt_dr_skempt(i) = 0
            gs_risspt_dr_gibhol(i) = 0
            gs_risspt_dr_meyerh(i) = 0
            gs_risspt_dr_bazara(i) = 0
            gs_risspt_dr_cubish(i) = 0
            gs_risspt_dr_scmeze(i) = 0
            gs_risspt_dr_medio(i) = 0
            gs_risspt_fi_shifukrbs(i) = 0
            gs_risspt_fi_shifukjnr(i) = 0
            gs_risspt_fi_demello(i) = 0
            gs_risspt_fi_peckhan(i) = 0
            gs_risspt_fi_mitchel(i) = 0
            gs_risspt_fi_hatuch(i) = 0
            gs_risspt_fi_schmer75(i) = 0
            gs_risspt_fi_schmer78(i) = 0
            gs_risspt_fi_owaiwa(i) = 0
            gs_risspt_fi_sowers(i) = 0
            gs_risspt_fi_malcev(i) = 0
            gs_risspt_fi_meyer1(i) = 0
            gs_risspt_fi_meyer2(i) = 0
            gs_risspt_fi_medio(i) = 0
            gs_risspt_emin_stroud(i) = 0
            gs_risspt_emax_stroud(i) = 0
            gs_risspt_emin_burbur(i) = 0
            gs_risspt_emax_burbur(i) = 0
            gs_risspt_e_jamiol(i) = 0
            gs_risspt_e_tornag(i) = 0
            gs_risspt_e_schmer(i) = 0
            gs_risspt_e_dapoll(i) = 0
            gs_risspt_e_scmenz(i) = 0
            gs_risspt_e_webb(i) = 0
            gs_risspt_e_medio(i) = 0
            gs_risspt_eumin_stroud(i) = 0
            gs_risspt_eumax_stroud(i) = 0
            gs_risspt_g_othagoto(i) = 0
            gs_risspt_g_ohsaiwas(i) = 0
            gs_risspt_g_crespvan(i) = 0
            gs_risspt_g_medio(i) = 0
            gs_risspt_cu_terpeck(i) = 0
            gs_risspt_cu_dm7(i) = 0
            gs_risspt_cu_sanglerat(i) = 0
            gs_risspt_cu_shioifu(i) = 0
            gs_risspt_cu_medio(i) = 0
            gs_risspt_m_farrent(i) = 0
            gs_risspt_m_menzmal(i) = 0
            gs_risspt_m_medio(i) = 0
            gs_risspt_vs_ohtgot(i) = 0
            gs_risspt_vs_yosmot(i) = 0
            gs_risspt_vs_medio(i) = 0

            gs_liq_fi_sid(i) = 0
            gs_liq_fi_iwa(i) = 0
            gs_liq_fi_see(i) = 0
            gs_liq_fi_tok(i) = 0
            gs_liq_fi_med(i) = 0

            gs_riscpt_dr_baldi(i) = 0
            gs_riscpt_dr_jamiol(i) = 0
            gs_riscpt_dr_harman(i) = 0
            gs_riscpt_dr_schmer(i) = 0
            gs_riscpt_dr_lancel(i) = 0
            gs_riscpt_dr_medio(i) = 0
            gs_riscpt_fi_schmert(i) = 0
            gs_riscpt_fi_kleven(i) = 0
            gs_riscpt_fi_robcam(i) = 0
            gs_riscpt_fi_durmit(i) = 0
            gs_riscpt_fi_caquot(i) = 0
            gs_riscpt_fi_koppej(i) = 0
            gs_riscpt_fi_debeer(i) = 0
            gs_riscpt_fi_medio(i) = 0
            gs_riscpt_E_schmert(i) = 0
            gs_riscpt_Emin_jamiol(i) = 0
            gs_riscpt_Emax_jamiol(i) = 0
            gs_riscpt_E_debeer(i) = 0
            gs_riscpt_Emin_bowles(i) = 0
            gs_riscpt_Emax_bowles(i) = 0
            gs_riscpt_E_medio(i) = 0
            gs_riscpt_Sumin_levbal(i) = 0
            gs_riscpt_Sumax_levbal(i) = 0
            gs_riscpt_Sumin_agi77(i) = 0
            gs_riscpt_Sumax_agi77(i) = 0
            gs_riscpt_Su_lumeid(i) = 0
            gs_riscpt_Su_medio(i) = 0
            gs_riscpt_G_mayrix(i) = 0
            gs_riscpt_G_imatom(i) = 0
            gs_riscpt_G_medio(i) = 0
            gs_riscpt_M_mitgard(i) = 0
            gs_riscpt_M_lumnchri(i) = 0
            gs_riscpt_M_medio(i) = 0
            gs_riscpt_ocr_sully(i) = 0
            gs_riscpt_ocr_mayhol(i) = 0
            gs_riscpt_ocr_medio(i) = 0
            gs_riscpt_k0_kulmay(i) = 0
        Next i
    End Sub

#End Region

#Region "unità di misura"

    ''' <summary>
    ''' Reads the units chosen in g_dp.UnitaMisura and sets the label and factor pairs. Stress
    ''' factors convert from MPa: 1 MPa is 10 daN/cmq, 0.1 daN/mmq, about 10.197 kgf/cmq, or 1000
    ''' kPa. A unit that matches no branch leaves the earlier label and factor in place.
    ''' </summary>
    Public Sub ImpostaUnitaMisura()

        ' ****************************************  impostazione unità di misura
        ' unità di misura tensioni
        If g_dp.UnitaMisura.UMTensioni = MideVan.UMis.UnitaPressione.daN_cmq Then
            umis_tens_scritta = "[daN/cmq]" : umis_tens_moltMPa = 10.0#
        ElseIf g_dp.UnitaMisura.UMTensioni = MideVan.UMis.UnitaPressione.daN_mmq Then
            umis_tens_scritta = "[daN/mmq]" : umis_tens_moltMPa = 0.1
        ElseIf g_dp.UnitaMisura.UMTensioni = MideVan.UMis.UnitaPressione.kg_cmq Then
            umis_tens_scritta = "[kgf/cmq]" : umis_tens_moltMPa = 10.197162
        ElseIf g_dp.UnitaMisura.UMTensioni = MideVan.UMis.UnitaPressione.kPa Then
            umis_tens_scritta = "[kPa]" : umis_tens_moltMPa = 1000.0#
        ElseIf g_dp.UnitaMisura.UMTensioni = MideVan.UMis.UnitaPressione.MPa Then
            umis_tens_scritta = "[MPa]" : umis_tens_moltMPa = 1.0#
        ElseIf g_dp.UnitaMisura.UMTensioni = MideVan.UMis.UnitaPressione.N_mmq Then
            umis_tens_scritta = "[N/mmq]" : umis_tens_moltMPa = 1.0#
        End If
        ' Computed after the branches so every stress unit gets a matching kPa factor. For kPa,
        ' 1000 / 1000 gives 1; for daN/cmq, 10 / 1000 gives 0.01.
        umis_tens_moltkPa = umis_tens_moltMPa / 1000.0#
        ' unità di misura pesi di volume
        If g_dp.UnitaMisura.UMPesiDiVolume = MideVan.UMis.UnitaPesoDiVolume.daN_cmc Then
            ' Unit-weight factors convert from kN/mc. 1 kN/mc is 100 daN/mc or 1000 N/mc, and with
            ' 1,000,000 cmc in a mc it is 100 / 1,000,000 = 0.0001 daN/cmc.
            umis_pesv_scritta = "[daN/cmc]" : umis_pesv_moltipl = 0.0001
        ElseIf g_dp.UnitaMisura.UMPesiDiVolume = MideVan.UMis.UnitaPesoDiVolume.daN_mc Then
            umis_pesv_scritta = "[daN/mc]" : umis_pesv_moltipl = 100.0#
        ElseIf g_dp.UnitaMisura.UMPesiDiVolume = MideVan.UMis.UnitaPesoDiVolume.N_mc Then
            umis_pesv_scritta = "[N/mc]" : umis_pesv_moltipl = 1000.0#
        ElseIf g_dp.UnitaMisura.UMPesiDiVolume = MideVan.UMis.UnitaPesoDiVolume.kN_mc Then
            umis_pesv_scritta = "[kN/mc]" : umis_pesv_moltipl = 1.0#
        ElseIf g_dp.UnitaMisura.UMPesiDiVolume = MideVan.UMis.UnitaPesoDiVolume.kg_mc Then
            ' 1 kN is 1000 / 9.80665, about 101.97 kgf, and a tonne-force is a thousand kgf, which
            ' gives the 0.10197 factor below.
            umis_pesv_scritta = "[kgf/mc]" : umis_pesv_moltipl = 101.97162
        ElseIf g_dp.UnitaMisura.UMPesiDiVolume = MideVan.UMis.UnitaPesoDiVolume.t_mc Then
            umis_pesv_scritta = "[tf/mc]" : umis_pesv_moltipl = 0.10197162
        End If
    End Sub
#End Region

#Region "Creazione struttura stratigrafica"

    ''' <summary>
    ''' Removes layer ind by shifting every per-layer array down one slot. ind must be between 0 and
    ''' gs_nrostr - 1; it is not checked.
    ''' </summary>
    Public Sub EliminaStrato(ind As Integer)
        Dim i As Integer

        ' The count drops first, so the loop copies from index i + 1 up to the old last layer.
        ' Example: with 4 layers and ind 1, layers 2 and 3 move to slots 1 and 2, and slot 3 keeps
        ' a stale copy of the old layer 3.
        gs_nrostr = gs_nrostr - 1
        For i = ind To gs_nrostr - 1
            gs_quosup(i) = gs_quosup(i + 1)
            gs_litolo(i) = gs_litolo(i + 1)
            gs_punret(i) = gs_punret(i + 1)
            gs_gamma(i) = gs_gamma(i + 1)
            gs_OCR(i) = gs_OCR(i + 1)
            gs_straip(i) = gs_straip(i + 1)
            gs_spt_vs_etageo(i) = gs_spt_vs_etageo(i + 1)
            gs_spt_dr(i) = gs_spt_dr(i + 1)
            gs_spt_fi(i) = gs_spt_fi(i + 1)
            gs_spt_e(i) = gs_spt_e(i + 1)
            gs_spt_eu(i) = gs_spt_eu(i + 1)
            gs_spt_g(i) = gs_spt_g(i + 1)
            gs_spt_cu(i) = gs_spt_cu(i + 1)
            gs_spt_m(i) = gs_spt_m(i + 1)
            gs_spt_vs(i) = gs_spt_vs(i + 1)
            gs_spt_liq(i) = gs_spt_liq(i + 1)
            gs_cpt_dr(i) = gs_cpt_dr(i + 1)
            gs_cpt_fi(i) = gs_cpt_fi(i + 1)
            gs_cpt_e(i) = gs_cpt_e(i + 1)
            gs_cpt_su(i) = gs_cpt_su(i + 1)
            gs_cpt_g(i) = gs_cpt_g(i + 1)
            gs_cpt_m(i) = gs_cpt_m(i + 1)
            gs_cpt_ocr(i) = gs_cpt_ocr(i + 1)
            gs_cpt_k0(i) = gs_cpt_k0(i + 1)
            gs_dp_dr(i) = gs_dp_dr(i + 1)
            gs_dp_fi(i) = gs_dp_fi(i + 1)
            gs_dp_e(i) = gs_dp_e(i + 1)
            gs_dp_cu(i) = gs_dp_cu(i + 1)
            gs_dp_m(i) = gs_dp_m(i + 1)
            gs_dp_g(i) = gs_dp_g(i + 1)
            gs_dp_eu(i) = gs_dp_eu(i + 1)
            gs_dp_vs(i) = gs_dp_vs(i + 1)
        Next i
        ' Removing the top layer makes the old second layer the first, and its top is reset to 0
        ' so that 0 remains the surface elevation.
        If ind = 0 Then gs_quosup(0) = 0
    End Sub
    ''' <summary>
    ''' Inserts a layer at ind by duplicating layer ind one slot up and then moving the top of slot
    ''' ind. The new layer inherits every property and method choice of the layer that was there.
    ''' </summary>
    Public Sub AggiungiStrato(ind As Integer)
        Dim i As Integer

        gs_nrostr = gs_nrostr + 1
        ' The loop runs from the new last slot down to ind + 1, so each copy reads a slot that has
        ' not yet been overwritten. Running upward would copy the same entry into every slot.
        For i = gs_nrostr - 1 To ind + 1 Step -1
            gs_quosup(i) = gs_quosup(i - 1)
            gs_litolo(i) = gs_litolo(i - 1)
            gs_punret(i) = gs_punret(i - 1)
            gs_gamma(i) = gs_gamma(i - 1)
            gs_OCR(i) = gs_OCR(i - 1)
            gs_straip(i) = gs_straip(i - 1)
            gs_spt_vs_etageo(i) = gs_spt_vs_etageo(i - 1)
            gs_spt_dr(i) = gs_spt_dr(i - 1)
            gs_spt_fi(i) = gs_spt_fi(i - 1)
            gs_spt_e(i) = gs_spt_e(i - 1)
            gs_spt_eu(i) = gs_spt_eu(i - 1)
            gs_spt_g(i) = gs_spt_g(i - 1)
            gs_spt_cu(i) = gs_spt_cu(i - 1)
            gs_spt_m(i) = gs_spt_m(i - 1)
            gs_spt_vs(i) = gs_spt_vs(i - 1)
            gs_spt_liq(i) = gs_spt_liq(i - 1)
            gs_cpt_dr(i) = gs_cpt_dr(i - 1)
            gs_cpt_fi(i) = gs_cpt_fi(i - 1)
            gs_cpt_e(i) = gs_cpt_e(i - 1)
            gs_cpt_su(i) = gs_cpt_su(i - 1)
            gs_cpt_g(i) = gs_cpt_g(i - 1)
            gs_cpt_m(i) = gs_cpt_m(i - 1)
            gs_cpt_ocr(i) = gs_cpt_ocr(i - 1)
            gs_cpt_k0(i) = gs_cpt_k0(i - 1)
            gs_dp_dr(i) = gs_dp_dr(i - 1)
            gs_dp_fi(i) = gs_dp_fi(i - 1)
            gs_dp_e(i) = gs_dp_e(i - 1)
            gs_dp_cu(i) = gs_dp_cu(i - 1)
            gs_dp_m(i) = gs_dp_m(i - 1)
            gs_dp_g(i) = gs_dp_g(i - 1)
            gs_dp_eu(i) = gs_dp_eu(i - 1)
            gs_dp_vs(i) = gs_dp_vs(i - 1)
        Next i
        If ind = 0 Then
            ' Inserting at the top raises the new first layer by 3. Example: tops 0, -3 become 3,
            ' 0, -3, so the new layer spans 3 to 0 and the old surface layer keeps 0 as its top.
            gs_quosup(ind) = gs_quosup(ind) + 3
        Else
            ' Puts the new top at the midpoint of the layer above. Example: tops 0, -3, -6 with
            ' ind 1 become 0, -3, -3, -6 after the shift and then 0, -1.5, -3, -6. Layer 0 now
            ' ends at -1.5 and the new layer spans -1.5 to -3.
            gs_quosup(ind) = 0.5 * (gs_quosup(ind) + gs_quosup(ind - 1))
        End If
        gs_litolo(ind) = gs_litolo(ind)
        gs_punret(ind) = gs_punret(ind)
        gs_gamma(ind) = gs_gamma(ind)
        gs_OCR(ind) = gs_OCR(ind)
    End Sub
    ''' <summary>
    ''' Removes water table ind by shifting the four water-table arrays down one slot. The slot it
    ''' frees keeps a stale copy, and no elevation is adjusted afterwards.
    ''' </summary>
    Public Sub EliminaFalda(ind As Integer)
        Dim i As Integer

        gs_numfal = gs_numfal - 1
        For i = ind To gs_numfal - 1
            gs_ysfald(i) = gs_ysfald(i + 1)
            gs_yifald(i) = gs_yifald(i + 1)
            gs_zpiez(i) = gs_zpiez(i + 1)
            gs_hpiez(i) = gs_hpiez(i + 1)
        Next i
    End Sub
    ''' <summary>
    ''' Inserts a water table at ind by duplicating entry ind one slot up, then placing the new
    ''' entry in the gap above it and clearing its piezometric values.
    ''' </summary>
    Public Sub AggiungiFalda(ind As Integer)
        Dim i As Integer

        gs_numfal = gs_numfal + 1
        For i = gs_numfal - 1 To ind + 1 Step -1
            gs_ysfald(i) = gs_ysfald(i - 1)
            gs_yifald(i) = gs_yifald(i - 1)
            gs_zpiez(i) = gs_zpiez(i - 1)
            gs_hpiez(i) = gs_hpiez(i - 1)
        Next i
        If ind = 0 Then
            ' Inserting at the top puts the new entry 3 above the old top and gives it a thickness
            ' of 1. Example: old top -2 gives a new entry from 1 down to 0.
            gs_ysfald(ind) = gs_ysfald(ind) + 3
            gs_yifald(ind) = gs_ysfald(ind) - 1
            gs_zpiez(ind) = 0
            gs_zpiez(ind) = 0
        Else
            ' Places the new entry inside the gap. Example with the demo water tables (-2 to -8)
            ' and (-16 to -20), ind 1: the new top is 0.5 * (-16 + -8) = -12 and the new bottom is
            ' 0.5 * (-12 + -16) = -14.
            gs_ysfald(ind) = 0.5 * (gs_ysfald(ind) + gs_yifald(ind - 1))
            gs_yifald(ind) = 0.5 * (gs_ysfald(ind) + gs_ysfald(ind + 1))
        End If
        ' Zero piezometric values make FaldaPressione treat the new entry as hydrostatic from its
        ' own top.
        gs_zpiez(ind) = 0
        gs_hpiez(ind) = 0
    End Sub
    ''' <summary>
    ''' Thickness of layer i: the gap between its top and the next layer's top. The last layer
    ''' reaches down to zmin but is never thinner than gs_hultst. Example: last top -16, gs_hultst
    ''' 4, zmin -18 gives Max(2, 4) = 4.
    ''' </summary>
    Function StratoAltezza(ByVal i As Integer, ByVal zmin As Double) As Double
        Dim hmin As Double

        hmin = gs_hultst
        If i = gs_nrostr - 1 Then
            StratoAltezza = Math.Max(gs_quosup(i) - zmin, hmin)
        Else
            StratoAltezza = gs_quosup(i) - gs_quosup(i + 1)
        End If
    End Function
    ''' <summary>
    ''' Bottom elevation of layer i. For the last layer it is the lower of zmin and its top minus
    ''' gs_hultst. Example: top -16, gs_hultst 4 and zmin -25 give Min(-20, -25) = -25.
    ''' </summary>
    Function StratoQuotaInferiore(ByVal i As Integer, ByVal zmin As Double) As Double
        Dim hmin As Double

        hmin = gs_hultst
        If i = gs_nrostr - 1 Then
            StratoQuotaInferiore = Math.Min(gs_quosup(i) - hmin, zmin)
        Else
            StratoQuotaInferiore = gs_quosup(i + 1)
        End If
    End Function
    ''' <summary>
    ''' Depth of the top of layer i below the top of layer 0. Example with the demo set: layer 5
    ''' gives 0 - (-8.5) = 8.5.
    ''' </summary>
    Function StratoApprofondimento(ByVal i As Integer) As Double
        StratoApprofondimento = gs_quosup(0) - gs_quosup(i)
    End Function
    ''' <summary>
    ''' Line width for drawing a layer, chosen by pattern-index band: 0 to 8 gives 0.6, 9 to 18
    ''' gives 0.5, 19 to 25 gives 0.6, 26 to 35 gives 0.5, and anything else, negative values
    ''' included, gives 0.5. Example: index 37 gives 0.5.
    ''' </summary>
    Public Function StratoSpessoreTratto(ByVal i As Integer) As Single
        StratoSpessoreTratto = 0.6
        If gs_punret(i) >= 0 And gs_punret(i) <= 8 Then
            StratoSpessoreTratto = 0.6
        ElseIf gs_punret(i) > 8 And gs_punret(i) <= 18 Then
            StratoSpessoreTratto = 0.5
        ElseIf gs_punret(i) > 18 And gs_punret(i) <= 25 Then
            StratoSpessoreTratto = 0.6
        ElseIf gs_punret(i) > 25 And gs_punret(i) <= 35 Then
            StratoSpessoreTratto = 0.5
        Else
            StratoSpessoreTratto = 0.5
        End If
    End Function
    ''' <summary>
    ''' Full column height: from the first top down to the last top, plus gs_hultst for the last
    ''' layer. With no layers it returns 0 rather than reading gs_quosup(-1).
    ''' </summary>
    Function StratiAltezzaTotale() As Double
        Dim hmin As Double

        hmin = gs_hultst
        If gs_nrostr = 0 Then
            StratiAltezzaTotale = 0
        Else
            StratiAltezzaTotale = gs_quosup(0) - gs_quosup(gs_nrostr - 1) + hmin
        End If
    End Function
    ''' <summary>
    ''' Thickness of water table i. Example: demo entry 0 gives -2 - (-8) = 6.
    ''' </summary>
    Function FaldaAltezza(ByVal i As Integer) As Double
        FaldaAltezza = gs_ysfald(i) - gs_yifald(i)
    End Function
    ''' <summary>
    ''' Depth of water table i's top below the top of layer 0. Example: demo entry 0 gives 0 - (-2)
    ''' = 2. Inserting a layer at index 0 raises that reference by 3, so the result changes with it.
    ''' </summary>
    Function FaldaApprofondimento(ByVal i As Integer) As Double
        FaldaApprofondimento = gs_quosup(0) - gs_ysfald(i)
    End Function
#End Region

#Region "retini dei litotipi"

    ''' <summary>
    ''' Maps a pattern index 0 to 63 to the file name of its embedded image. Indices must stay
    ''' aligned with RetinoClassificazione2 and with the count in RetinoNumero.
    ''' </summary>
    Function RetinoNome2(ByVal i As Integer) As String
        Select Case i
            Case 0
                RetinoNome2 = "arenarie.gif"
            Case 1
                RetinoNome2 = "argilla_altapl.gif"
            Case 2
                RetinoNome2 = "argilla_baspl.gif"
            Case 3
                RetinoNome2 = "argilla_limosa.gif"
            Case 4
                RetinoNome2 = "argilla_marnosa.gif"
            Case 5
                RetinoNome2 = "argilla_medpl.gif"
            Case 6
                RetinoNome2 = "argilla_sabbiosa.gif"
            Case 7
                RetinoNome2 = "argilliti.gif"
            Case 8
                RetinoNome2 = "argilliti_scagliose.gif"
            Case 9
                RetinoNome2 = "fossili.gif"
            Case 10, 11, 12, 13, 14
                ' Patterns in a group share a base name and a suffix counting from 1: i - 9 gives
                ' 1 for index 10 and 5 for index 14, so index 12 gives ghiaia3.gif. The other
                ' groups subtract the index just before their first member in the same way.
                RetinoNome2 = "ghiaia" + (i - 9).ToString + ".gif"
            Case 15, 16
                RetinoNome2 = "ghiaiaeterometrica" + (i - 14).ToString + ".gif"
            Case 17
                RetinoNome2 = "limo.gif"
            Case 18, 19
                RetinoNome2 = "limo_sabbioso_" + (i - 17).ToString + ".gif"
            Case 20
                RetinoNome2 = "limoargilloso.gif"
            Case 21
                RetinoNome2 = "marna.gif"
            Case 22
                RetinoNome2 = "marna_argillosa.gif"
            Case 23
                RetinoNome2 = "marna_calcarea.gif"
            Case 24, 25, 26, 27, 28, 29
                RetinoNome2 = "roccia" + (i - 23).ToString + ".gif"
            Case 30
                RetinoNome2 = "rocciacalcarea.gif"
            Case 31, 32
                RetinoNome2 = "rocciaignea" + (i - 30).ToString + ".gif"
            Case 33
                RetinoNome2 = "rocciascistosa.gif"
            Case 34
                RetinoNome2 = "rocciascistosa_2.gif"
            Case 35
                RetinoNome2 = "sabbia_argillosa.gif"
            Case 36
                RetinoNome2 = "sabbiaeghiaia.gif"
            Case 37, 38, 39
                RetinoNome2 = "sabbiafine" + (i - 36).ToString + ".gif"
            Case 40, 41, 42
                RetinoNome2 = "sabbiagrossa" + (i - 39).ToString + ".gif"
            Case 43
                RetinoNome2 = "sabbialimosa.gif"
            Case 44, 45, 46
                RetinoNome2 = "sabbiamedia" + (i - 43).ToString + ".gif"
            Case 47
                RetinoNome2 = "sabConFinePlast.gif"
            Case 48, 49, 50, 51, 52
                RetinoNome2 = "terra" + (i - 47).ToString + ".gif"
            Case 53
                RetinoNome2 = "terrapiroclastica.gif"
            Case 54
                RetinoNome2 = "terrariporto.gif"
            Case 55
                RetinoNome2 = "terrariporto_2.gif"
            Case 56
                RetinoNome2 = "terravegetale.gif"
            Case 57
                RetinoNome2 = "terravegetale_2.gif"
            Case 58
                RetinoNome2 = "terrenoorganico.gif"
            Case 59, 60
                RetinoNome2 = "torba" + (i - 58).ToString + ".gif"
            Case 61
                RetinoNome2 = "travertino.gif"
            Case 62, 63
                RetinoNome2 = "tufovulcanico_" + (i - 61).ToString + ".gif"
            ' Any index outside 0 to 63 throws, so every caller must pass a valid gs_punret value.
            Case Else
                Throw New Exception("Indice di retino non corretto.")
        End Select
    End Function
    ''' <summary>
    ''' Maps the same pattern indices to a soil class. StratoColore depends on it, and an index
    ''' outside 0 to 63 throws as in RetinoNome2.
    ''' </summary>
    Function RetinoClassificazione2(ByVal i As Integer) As Litologia
        Select Case i
            Case 0 : RetinoClassificazione2 = Litologia.Roccia
            Case 1 : RetinoClassificazione2 = Litologia.ArgillaAltPl
            Case 2 : RetinoClassificazione2 = Litologia.ArgillaBasPl
            Case 3 : RetinoClassificazione2 = Litologia.ArgillaLimosa
            Case 4 : RetinoClassificazione2 = Litologia.ArgillaMarnosa
            Case 5 : RetinoClassificazione2 = Litologia.ArgillaMedPl
            Case 6 : RetinoClassificazione2 = Litologia.ArgillaSabbiosa
            Case 7 : RetinoClassificazione2 = Litologia.Argilliti
            Case 8 : RetinoClassificazione2 = Litologia.Argilliti ' aggiunto argilliti
            Case 9 : RetinoClassificazione2 = Litologia.Terra ' agg fossili
            Case 10, 11, 12, 13, 14 : RetinoClassificazione2 = Litologia.Ghiaia
            Case 15, 16 : RetinoClassificazione2 = Litologia.Ghiaia
            Case 17 : RetinoClassificazione2 = Litologia.Limo
            Case 18, 19 : RetinoClassificazione2 = Litologia.LimoSabbioso
            Case 20 : RetinoClassificazione2 = Litologia.LimoArgilloso
            Case 21 : RetinoClassificazione2 = Litologia.Roccia
            Case 22 : RetinoClassificazione2 = Litologia.Roccia
            Case 23 : RetinoClassificazione2 = Litologia.Roccia
            Case 24, 25, 26, 27, 28, 29 : RetinoClassificazione2 = Litologia.Roccia
            Case 30 : RetinoClassificazione2 = Litologia.Roccia
            Case 31, 32 : RetinoClassificazione2 = Litologia.Roccia
            Case 33 : RetinoClassificazione2 = Litologia.Roccia
            Case 34 : RetinoClassificazione2 = Litologia.Roccia
            Case 35 : RetinoClassificazione2 = Litologia.SabbiaArgillosa
            Case 36 : RetinoClassificazione2 = Litologia.SabbiaGhiaia
            Case 37, 38, 39 : RetinoClassificazione2 = Litologia.SabbiaFine
            Case 40, 41, 42 : RetinoClassificazione2 = Litologia.SabbiaGrossa
            Case 43 : RetinoClassificazione2 = Litologia.SabbiaLimosa
            Case 44, 45, 46 : RetinoClassificazione2 = Litologia.SabbiaMedia
            Case 47 : RetinoClassificazione2 = Litologia.SabbiaConFinePlastico
            Case 48, 49, 50, 51, 52 : RetinoClassificazione2 = Litologia.Terra
            Case 53 : RetinoClassificazione2 = Litologia.Terra
            Case 54 : RetinoClassificazione2 = Litologia.Terra
            Case 55 : RetinoClassificazione2 = Litologia.Terra
            Case 56 : RetinoClassificazione2 = Litologia.Terra
            Case 57 : RetinoClassificazione2 = Litologia.Terra
            Case 58 : RetinoClassificazione2 = Litologia.Terra
            Case 59, 60 : RetinoClassificazione2 = Litologia.Terra
            Case 61 : RetinoClassificazione2 = Litologia.Roccia
            Case 62, 63 : RetinoClassificazione2 = Litologia.Roccia
            Case Else : Throw New Exception("Indice di retino non corretto.")
        End Select
    End Function
    ''' <summary>
    ''' Number of patterns. It equals the 64 indices, 0 to 63, handled by both Select Case blocks. A
    ''' larger value would allow an index that throws.
    ''' </summary>
    Function RetinoNumero() As Integer
        RetinoNumero = 64
    End Function

#End Region

    ''' <summary>
    ''' Colour for layer i, from its soil class. Gravels and sand with gravel take the gravel
    ''' colour; silts, earths and clays share the clay colour; silty sand and all sands take the
    ''' sand colour. Black is used only for a class not listed. A bad pattern index throws from
    ''' RetinoClassificazione2.
    ''' </summary>
    Public Function StratoColore(ByVal i As Integer) As System.Drawing.Color
        Select Case RetinoClassificazione2(gs_punret(i))
            Case Litologia.Roccia : StratoColore = gs_col_roc
            Case Litologia.Ghiaia, Litologia.Ghiaietto, Litologia.SabbiaGhiaia : StratoColore = gs_col_ghi
            Case Litologia.Limo, Litologia.LimoArgilloso, Litologia.Terra,
            Litologia.ArgillaBasPl, Litologia.ArgillaSabbiosa, Litologia.ArgillaLimosa,
            Litologia.ArgillaMedPl, Litologia.ArgillaAltPl, Litologia.ArgillaMarnosa, Litologia.Argilliti : StratoColore = gs_col_arg
            Case Litologia.LimoSabbioso, Litologia.SabbiaArgillosa, Litologia.SabbiaConFinePlastico,
            Litologia.SabbiaFine, Litologia.SabbiaLimosa, Litologia.SabbiaMedia, Litologia.SabbiaGrossa : StratoColore = gs_col_sab
            Case Else : StratoColore = Drawing.Color.Black
        End Select
    End Function

    ''' <summary>
    ''' Loads the pattern image for index i from the resources embedded in the running assembly and
    ''' returns a new Image on each call.
    ''' </summary>
    Public Function RetinoImmagine(ByVal i As Integer) As System.Drawing.Image
        Dim asm As System.Reflection.Assembly
        Dim lr As String
        Dim s As System.IO.Stream
        Dim img As System.Drawing.Image

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        ' The resource name is the fixed prefix followed by the pattern file name, and it must
        ' match the embedded name exactly. If no resource has that name, GetManifestResourceStream
        ' returns Nothing and the image cannot be loaded.
        lr = "DalreZa." + RetinoNome2(i)

        s = asm.GetManifestResourceStream(lr)
        ' The stream is left open. Image.FromStream needs its stream to stay open for the image's
        ' lifetime, so disposing s here would break later drawing.
        img = System.Drawing.Image.FromStream(s, True)

        RetinoImmagine = img
    End Function
    ''' <summary>
    ''' Loads a fixed embedded image in the same way as RetinoImmagine, returning a new Image each
    ''' time.
    ''' </summary>
    Public Function SPTimmagine() As System.Drawing.Image
        Dim asm As System.Reflection.Assembly
        Dim lr As String
        Dim s As System.IO.Stream
        Dim img As System.Drawing.Image

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        lr = "DalreZa.SPT.jpg"

        s = asm.GetManifestResourceStream(lr)
        img = System.Drawing.Image.FromStream(s, True)

        SPTimmagine = img
    End Function
    Public Function CPTimmagine() As System.Drawing.Image
        Dim asm As System.Reflection.Assembly
        Dim lr As String
        Dim s As System.IO.Stream
        Dim img As System.Drawing.Image

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        lr = "DalreZa.CPT.gif"

        s = asm.GetManifestResourceStream(lr)
        img = System.Drawing.Image.FromStream(s, True)

        CPTimmagine = img
    End Function
    Public Function CPT1immagine() As System.Drawing.Image
        Dim asm As System.Reflection.Assembly
        Dim lr As String
        Dim s As System.IO.Stream
        Dim img As System.Drawing.Image

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        lr = "DalreZa.CPT1.gif"

        s = asm.GetManifestResourceStream(lr)
        img = System.Drawing.Image.FromStream(s, True)

        CPT1immagine = img
    End Function
    Public Function CPT2immagine() As System.Drawing.Image
        Dim asm As System.Reflection.Assembly
        Dim lr As String
        Dim s As System.IO.Stream
        Dim img As System.Drawing.Image

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        lr = "DalreZa.CPT2.gif"

        s = asm.GetManifestResourceStream(lr)
        img = System.Drawing.Image.FromStream(s, True)

        CPT2immagine = img
    End Function
    Public Function CPT3immagine() As System.Drawing.Image
        Dim asm As System.Reflection.Assembly
        Dim lr As String
        Dim s As System.IO.Stream
        Dim img As System.Drawing.Image

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        lr = "DalreZa.CPT3.gif"

        s = asm.GetManifestResourceStream(lr)
        img = System.Drawing.Image.FromStream(s, True)

        CPT3immagine = img
    End Function
    Public Function CPT4immagine() As System.Drawing.Image
        Dim asm As System.Reflection.Assembly
        Dim lr As String
        Dim s As System.IO.Stream
        Dim img As System.Drawing.Image

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        ' This resource name contains a plus sign, and it must match the embedded name character
        ' for character.
        lr = "DalreZa.CPT4+prova.gif"

        s = asm.GetManifestResourceStream(lr)
        img = System.Drawing.Image.FromStream(s, True)

        CPT4immagine = img
    End Function
    Public Function CPT5immagine() As System.Drawing.Image
        Dim asm As System.Reflection.Assembly
        Dim lr As String
        Dim s As System.IO.Stream
        Dim img As System.Drawing.Image

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        lr = "DalreZa.CPT5+prova.gif"

        s = asm.GetManifestResourceStream(lr)
        img = System.Drawing.Image.FromStream(s, True)

        CPT5immagine = img
    End Function
    Public Function DPimmagine() As System.Drawing.Image
        Dim asm As System.Reflection.Assembly
        Dim lr As String
        Dim s As System.IO.Stream
        Dim img As System.Drawing.Image

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        lr = "DalreZa.DP.jpg"

        s = asm.GetManifestResourceStream(lr)
        img = System.Drawing.Image.FromStream(s, True)

        DPimmagine = img
    End Function
    Public Function LogoOmnia() As System.Drawing.Image
        Dim asm As System.Reflection.Assembly
        Dim lr As String
        Dim s As System.IO.Stream
        Dim img As System.Drawing.Image

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        'changed the logo to an embedded resource, rather than the more trouble-
        'some approach of reading it from a file on disk.
        lr = "DalreZa.LogoMideVan.jpg"

        s = asm.GetManifestResourceStream(lr)
        'load the logo into a new Image instance.
        img = System.Drawing.Image.FromStream(s, True)

        LogoOmnia = img
    End Function
    Public Function LogoOmniaPiccolo() As System.Drawing.Image
        Dim asm As System.Reflection.Assembly
        Dim lr As String
        Dim s As System.IO.Stream
        Dim img As System.Drawing.Image

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        'changed the logo to an embedded resource, rather than the more trouble-
        'some approach of reading it from a file on disk.
        lr = "DalreZa.LogoMideVan3.jpg"

        s = asm.GetManifestResourceStream(lr)
        'load the logo into a new Image instance.
        img = System.Drawing.Image.FromStream(s, True)

        LogoOmniaPiccolo = img
    End Function
    ''' <summary>
    ''' Draws img as large as fits inside ret while keeping its aspect ratio, centred on both axes.
    ''' Image size is converted to millimetres (25.4 times pixels over dpi), so ret is taken in
    ''' millimetres. Images smaller than ret are enlarged.
    ''' </summary>
    Public Sub DisegnaImmagineCentrata(ByVal g As System.Drawing.Graphics, ByVal img As System.Drawing.Image,
                                       ByVal ret As System.Drawing.RectangleF)
        Dim rfloat As Single, rin As System.Drawing.RectangleF
        Dim rfloatimg As Single, rfloatimgl As Single

        ' Ratio of image height in mm to the box height; the next line does the same for width.
        rfloatimg = 25.4 * img.Height / img.VerticalResolution / (ret.Height)
        rfloatimgl = 25.4 * img.Width / img.HorizontalResolution / (ret.Width)
        ' The larger ratio decides the scale so that both sides fit. Example: a 200 by 100 px
        ' image at 100 dpi is 50.8 by 25.4 mm. In a 100 by 100 mm box the ratios are 0.254 and
        ' 0.508, so it is drawn 100 by 50 mm, offset 25 mm down.
        rfloat = Math.Max(rfloatimg, rfloatimgl)
        rin = New RectangleF(ret.X, ret.Y, ret.Width, ret.Height)
        rin.Width = 25.4 * img.Width / img.HorizontalResolution / rfloat
        rin.X = rin.X + 0.5 * (ret.Width - rin.Width)
        rin.Height = 25.4 * img.Height / img.VerticalResolution / rfloat
        rin.Y = rin.Y + 0.5 * (ret.Height - rin.Height)
        g.DrawImage(img, rin)
    End Sub
    ''' <summary>
    ''' Same fitting in pixel units, with no resolution involved. Example: a 200 by 100 px image in
    ''' a 100 by 100 box gives ratio 2, so it is drawn 100 by 50 with a vertical offset of 25.
    ''' </summary>
    Public Sub DisegnaImmagineCentrata(ByVal g As System.Drawing.Graphics, ByVal img As System.Drawing.Image,
                                       ByVal ret As System.Drawing.Rectangle)
        Dim rfloat As Single, rin As System.Drawing.RectangleF
        Dim rfloatimg As Single, rfloatimgl As Single

        rfloatimg = img.Height / ret.Height
        rfloatimgl = img.Width / ret.Width
        rfloat = Math.Max(rfloatimg, rfloatimgl)
        rin = New RectangleF(ret.X, ret.Y, ret.Width, ret.Height)
        rin.Width = img.Width / rfloat
        rin.X = rin.X + 0.5 * (ret.Width - rin.Width)
        rin.Height = img.Height / rfloat
        rin.Y = rin.Y + 0.5 * (ret.Height - rin.Height)
        g.DrawImage(img, rin)
    End Sub

#Region "processo di interpolazione"

    ''' <summary>
    ''' Index of the first water table whose top and bottom enclose z, with both ends inclusive, or
    ''' -1 if none does. Where entries overlap, the lower index wins.
    ''' </summary>
    Public Function FaldaQuota(ByVal z As Double) As Integer
        Dim i As Integer

        For i = 0 To gs_numfal - 1
            If gs_ysfald(i) >= z And gs_yifald(i) <= z Then Return i
        Next i
        Return -1
    End Function
    ''' <summary>
    ''' Pore pressure at z inside water table pf as 9.81 times a water height. Hydrostatic case,
    ''' example: top -2 and z -5 give 9.81 * 3 = 29.43. Piezometric case, example with demo entry 1:
    ''' z -17 gives (-18 + 17 + 20) * 9.81 = 186.39.
    ''' </summary>
    Public Function FaldaPressione(ByVal pf As Integer, ByVal z As Double) As Double
        If gs_zpiez(pf) = 0 And gs_hpiez(pf) = 0 Then
            FaldaPressione = 9.81 * (gs_ysfald(pf) - z)
        Else
            FaldaPressione = (gs_zpiez(pf) - z + gs_hpiez(pf)) * 9.81
        End If
    End Function
    ''' <summary>
    ''' True when z lies strictly between the bottom of entry i - 1 and the top of entry i,
    ''' returning those two indices. It relies on the water tables being listed from the top down.
    ''' With fewer than two entries it returns False with both indices -1.
    ''' </summary>
    Public Function PuntoFraFalde(ByVal z As Double,
                                  ByRef pfsup As Integer, ByRef pfinf As Integer) As Boolean
        Dim i As Integer

        PuntoFraFalde = False
        pfsup = -1
        pfinf = -1
        If gs_numfal < 2 Then Exit Function
        For i = 1 To gs_numfal - 1
            If gs_yifald(i - 1) > z And gs_ysfald(i) < z Then
                pfsup = i - 1
                pfinf = i
                PuntoFraFalde = True
                Exit Function
            End If
        Next i
    End Function
    ''' <summary>
    ''' Index of the layer containing z, or -1 above the first top. A point exactly on a boundary
    ''' belongs to the layer below, because the test is strictly less than. Example with the demo
    ''' set: z -1.8 gives layer 1. Anything below the last top gives the last layer.
    ''' </summary>
    Public Function StratoQuota(ByVal z As Double) As Integer
        Dim i As Integer

        StratoQuota = -1
        If z > gs_quosup(0) Then Exit Function
        For i = 0 To gs_nrostr - 2
            If gs_quosup(i + 1) < z Then
                StratoQuota = i
                Exit Function
            End If
        Next i
        StratoQuota = gs_nrostr - 1
    End Function
    ''' <summary>
    ''' Pore pressure at z. Inside a water table it uses FaldaPressione. In a gap between two water
    ''' tables it interpolates linearly from the upper one's bottom to the lower one's top. Anywhere
    ''' else it returns 0.
    ''' </summary>
    Public Function CalcPressNeutra(ByVal z As Double) As Double
        Dim i As Integer
        Dim pf1 As Double
        Dim pf2 As Double

        i = FaldaQuota(z)
        If i < 0 Then
            Dim pfsup As Integer, pfinf As Integer
            If PuntoFraFalde(z, pfsup, pfinf) Then
                ' Example with the demo set at z -12: the upper bottom -8 gives 9.81 * 6 = 58.86
                ' and the lower top -16 gives 18 * 9.81 = 176.58. Halfway between them the result
                ' is 117.72.
                pf1 = FaldaPressione(pfsup, gs_yifald(pfsup))
                pf2 = FaldaPressione(pfinf, gs_ysfald(pfinf))
                CalcPressNeutra = InterpolaLin(z, gs_yifald(pfsup), gs_ysfald(pfinf), pf1, pf2)
            Else
                CalcPressNeutra = 0
            End If
        Else
            CalcPressNeutra = FaldaPressione(i, z)
        End If
    End Function
    ''' <summary>
    ''' Total vertical stress at z: unit weight times thickness for each full layer above, plus the
    ''' part of the containing layer above z. Above the first top it returns 0.
    ''' </summary>
    Public Function CalcTensTot(ByVal z As Double) As Double
        Dim i As Integer
        Dim s As Double

        i = StratoQuota(z)
        If i < 0 Then
            CalcTensTot = 0
        Else
            s = 0
            ' The loop reuses i. The end bound i - 1 is evaluated once before the loop starts, and
            ' when the loop ends i is one past that bound, which is the containing layer again, as
            ' the next line needs. StratoAltezza is never called on the last layer here, so zmin
            ' has no effect.
            For i = 0 To i - 1
                s = s + gs_gamma(i) * StratoAltezza(i, z)
            Next i
            ' Example with the demo set at z -2 (layer 1): 18 * 1.8 = 32.4 for layer 0, plus 18.5
            ' * 0.2 = 3.7, giving 36.1.
            s = s + gs_gamma(i) * (gs_quosup(i) - z)
            CalcTensTot = s
        End If
    End Function
    ''' <summary>
    ''' Example with the demo set at z -2: total stress 36.1, and z sits on the top of water table
    ''' 0, so the pore pressure is 0 and the result is 36.1.
    ''' </summary>
    Public Function CalcTensEff(ByVal z As Double) As Double
        CalcTensEff = CalcTensTot(z) - CalcPressNeutra(z)
    End Function
    ''' <summary>
    ''' Straight-line value through (x0, y0) and (x1, y1). It also extrapolates when x lies outside
    ''' that range. Equal x0 and x1 make the denominator zero, and the result is not finite.
    ''' Example: x 5 between (0, 10) and (10, 30) gives 20.
    ''' </summary>
    Public Function InterpolaLin(ByVal x As Double,
                                 ByVal x0 As Double, ByVal x1 As Double,
                                 ByVal y0 As Double, ByVal y1 As Double) As Double
        InterpolaLin = y0 + (x - x0) * (y1 - y0) / (x1 - x0)
    End Function
    Public Function InterpolaLog(ByVal x As Double, ByVal l As Double,
                                 ByVal x0 As Double, ByVal x1 As Double,
                                 ByVal y0 As Double, ByVal y1 As Double) As Double
        ' l is the drawn length of one decade on a log axis. Below 1 the logarithms are taken of x
        ' times 10, shifting one decade up. From 1 upward one decade length l is added. An x at or
        ' below 0 gives a logarithm that is not finite.
        If x < 1 Then
            InterpolaLog = y0 - (Math.Log10(x * 10) * l - Math.Log10(x0 * 10) * l) * (y0 - y1) / (Math.Log10(x1 * 10) * l - Math.Log10(x0 * 10) * l)
        Else
            InterpolaLog = y0 - (l + (Math.Log10(x) * l - Math.Log10(x0) * l)) * (y0 - y1) / (l + (Math.Log10(x1) * l - Math.Log10(x0) * l))
        End If
    End Function

#End Region

#Region "Enumeratori"

    ''' <summary>
    ''' Test family. Its order gives spt the value 0, which is also the default of a fresh TipoProva
    ''' variable.
    ''' </summary>
    Public Enum TipoProva
        spt
        dp
        cpt
    End Enum
    ''' <summary>
    ''' DP rig types. GeneraDatiEsempio selects dpsh.
    ''' </summary>
    Public Enum TipoDP
        dpl
        dph
        dpsh
        meardi
        medleg
        utente
    End Enum

    ''' <summary>
    ''' SPT friction-angle methods, with nessun last. FiCorrelDP lists the same members in the same
    ''' order, so their integer values match one for one.
    ''' </summary>
    Public Enum FiCorrelSPT
        shifukRBS
        shifukJNR
        demello
        pechans
        mitchell
        hathuc
        schm75
        schm78
        owasiwas
        sowers
        malcev
        meyer1
        meyer2
        nessun
    End Enum
    ''' <summary>
    ''' SPT relative-density methods. DrCorrelDP has no cubish, so from scmeze onward the two enums
    ''' have different integer values (scmeze is 5 here and 4 there) and must not be converted by
    ''' number.
    ''' </summary>
    Public Enum DrCorrelSPT
        skempt
        gibhol
        meyerh
        bazara
        cubish
        scmeze
        nessun
    End Enum
    Public Enum Classi
        classeA
        classeB
        classeC
        classeD
        classeE
    End Enum
    Public Enum EuCorrelSPT
        stroud
        nessun
    End Enum
    Public Enum EuCorrelDP
        stroud
        nessun
    End Enum
    ''' <summary>
    ''' SPT E methods. ECorrelDP repeats the same members in the same order.
    ''' </summary>
    Public Enum ECorrelSPT
        stroud
        burbur
        jamiol
        tornag
        schmer
        dapoll
        schmen
        webb
        nessun
    End Enum
    Public Enum GCorrelSPT
        ohtagoto
        ohsaiwas
        crespvan
        nessun
    End Enum
    Public Enum CuCorrelSPT
        terzpeck
        dm7
        sanglerat
        shiofuk
        nessun
    End Enum
    Public Enum MCorrelSPT
        farrent
        menzmal
        nessun
    End Enum
    ''' <summary>
    ''' Geological age used by gs_spt_vs_etageo. GeneraDatiEsempio sets every active layer to
    ''' olocene.
    ''' </summary>
    Public Enum SvEtaSpt
        olocene
        paleoce
    End Enum

    Public Enum FiCorrelDP
        shifukRBS
        shifukJNR
        demello
        pechans
        mitchell
        hathuc
        schm75
        schm78
        owasiwas
        sowers
        malcev
        meyer1
        meyer2
        nessun
    End Enum
    Public Enum DrCorrelDP
        skempt
        gibhol
        meyerh
        bazara
        scmeze
        nessun
    End Enum
    Public Enum ECorrelDP
        stroud
        burbur
        jamiol
        tornag
        schmer
        dapoll
        schmen
        webb
        nessun
    End Enum
    Public Enum GCorrelDP
        ohtagoto
        ohsaiwas
        crespvan
        nessun
    End Enum
    Public Enum CuCorrelDP
        terzpeck
        dm7
        sanglerat
        shiofuk
        nessun
    End Enum
    Public Enum MCorrelDP
        farrent
        menzmal
        nessun
    End Enum
    Public Enum VsCorrelDP
        ohtgot
        yosmot
        nessun
    End Enum

    Public Enum VsCorrelSPT
        ohtgot
        yosmot
        nessun
    End Enum
    ''' <summary>
    ''' CPT relative-density methods. jamiol is the default choice in GeneraDatiEsempio and also the
    ''' paired Dr for the fi and E groups.
    ''' </summary>
    Public Enum DrCorrelCPT
        baldi
        jamiol
        harman
        schmertmann
        lancellotta
        nessun
    End Enum
    Public Enum FiCorrelCPT
        schmer
        kleven
        robcam
        durmitc
        caquot
        koppeyan
        debeer
        nessun
    End Enum
    Public Enum ECorrelCPT
        schmer
        jamiol
        debeer
        bowles
        nessun
    End Enum
    ''' <summary>
    ''' CPT undrained-strength methods. The related switches and result arrays are named agi77
    ''' rather than racagi.
    ''' </summary>
    Public Enum SuCorrelCPT
        levbal
        racagi
        lumeid
        nessun
    End Enum
    Public Enum KoCorrelCPT
        kulmay
        nessun
    End Enum
    Public Enum GCorrelCPT
        imatom
        mayrix
        nessun
    End Enum
    Public Enum MCorrelCPT
        mitgar
        lumchr
        nessun
    End Enum
    Public Enum OCRCorrelCPT
        sully
        mayhol
        nessun
    End Enum
    ''' <summary>
    ''' Soil classes for CPT readings, starting with NonIdentificato as the zero value.
    ''' </summary>
    Public Enum CPTlitologia
        NonIdentificato
        Terra
        SabbieGhiaiose
        Sabbia
        SabbiaFine
        SabbiaArgillosa
        SabbieLimose
        LimoSabbioso
        LimiArgillosi
        ArgillaSabbiosa
        Argilla
    End Enum
    ''' <summary>
    ''' CPT classification charts. nessuno is the zero value, and gs_punclass holds one of these.
    ''' </summary>
    Public Enum CPTclassificazione
        nessuno
        begemann
        schmertm
        doubglas
    End Enum
    ''' <summary>
    ''' Result depths of Elabora (gs_pundov): cpass gives the top and the centre of each layer;
    ''' any other value (1, the default) gives depths at constant step gs_pascal from the top.
    ''' </summary>
    Public Enum TipoOrizz
        cpass
    End Enum
    Public Enum TipoPenetrometroCPT
        meccan
        elettr
        piezoc
    End Enum
    ''' <summary>
    ''' Drawing scales. GeneraDatiEsempio uses unoacento in demo mode and unoacinquanta otherwise.
    ''' </summary>
    Public Enum Scala
        unoamille
        unoacinquecento
        unoaduecento
        unoacento
        unoacinquanta
        unoaventi
        unoadieci
    End Enum
#Region "Liquefazione"
    ''' <summary>
    ''' Soil classes produced by RetinoClassificazione2 and grouped into colours by StratoColore.
    ''' Each member is listed in one of StratoColore's cases.
    ''' </summary>
    Public Enum Litologia
        Roccia
        Ghiaia
        Ghiaietto
        Limo
        LimoArgilloso
        LimoSabbioso
        SabbiaArgillosa
        SabbiaConFinePlastico
        SabbiaFine
        SabbiaLimosa
        SabbiaMedia
        SabbiaGrossa
        SabbiaGhiaia
        Terra
        ArgillaBasPl
        ArgillaSabbiosa
        ArgillaLimosa
        ArgillaMedPl
        ArgillaAltPl
        ArgillaMarnosa
        Argilliti
    End Enum
    ''' <summary>
    ''' Zone choice for liquefaction, read through gs_liq_zona and set to zona1 in the sample data.
    ''' </summary>
    Public Enum Zone
        zona1
        zona2
        zona3
        zona4
    End Enum
    ''' <summary>
    ''' Per-layer SPT liquefaction methods. Like the other per-layer enums, nessun comes last, so a
    ''' fresh array element means seedidriss until it is reset.
    ''' </summary>
    Public Enum LiqCorrelSPT
        seedidriss
        iwasaki
        seed
        tokiyoshi
        nessun
    End Enum
#End Region
#End Region
End Module

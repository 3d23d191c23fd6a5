Module ModSalvaApri

    ''' <summary>
    ''' Writes the whole project to nomefile as named values, between IniziaSalvataggio and
    ''' TerminaSalvataggio. Every name used here must match a Case in FileApri, or the value is
    ''' ignored on reopening. The variable type written must also suit the accessor FileApri uses
    ''' for that name (Valore, ValoreDouble, ValoreInteger, ValoreBoolean or ValoreDate), so a type
    ''' change has to be made in both routines.
    ''' </summary>
    Public Sub FileSalva(ByVal nomefile As String)
        ' j is the index for every array loop below. Each For restarts it at 0.
        Dim j As Integer
        'INIZIO SALVATAGGIO
        MideVan.AppSalvaFile.IniziaSalvataggio(nomefile, "DalreZa", g_dp.Release)
        'DATI GENERALI
        MideVan.AppSalvaFile.SalvaValore("gs_nomimp", gs_nomimp)                          'NOME IMPIANTO
        MideVan.AppSalvaFile.SalvaValore("gs_nomcom", gs_nomcom)                          'NOME COMMITTENTE
        MideVan.AppSalvaFile.SalvaValore("gs_luoges", gs_luoges)                          'LUOGO ESECUZIONE
        MideVan.AppSalvaFile.SalvaValore("gs_dataes", gs_dataes)                          'DATA ESECUZIONE
        MideVan.AppSalvaFile.SalvaValore("gs_strume", gs_strume)                          'STRUMENTAZIONE
        MideVan.AppSalvaFile.SalvaValore("gs_nomope", gs_nomope)                          'NOME OPERATORE
        MideVan.AppSalvaFile.SalvaValore("gs_nprova", gs_nprova)                          'NOME PROVA
        MideVan.AppSalvaFile.SalvaValore("gs_posiz", gs_posiz)                            'POSIZIONE GEOGRAFICA
        MideVan.AppSalvaFile.SalvaValore("gs_zinfor", gs_zinfor)                          'QUOTA INFORMATIVA
        MideVan.AppSalvaFile.SalvaValore("gs_pcampa", gs_pcampa)                          'PASSO PRELIEVO CAMPIONI
        MideVan.AppSalvaFile.SalvaValore("gs_filogo", gs_filogo)                          'LOGO PROGRAMMA
        'STRATIGRAFIA
        MideVan.AppSalvaFile.SalvaValore("gs_nrostr", gs_nrostr)                          'NUMERO STRATI DEFINITI
        ' The layer count is written before the per-layer values, but FileApri does not depend on
        ' that order, because it matches by name and fills slots straight from the stored index.
        MideVan.AppSalvaFile.SalvaValore("gs_hultst", gs_hultst)                          'PROFONDITA' ULTIMO STRATO
        ' Only slots 0 to gs_nrostr - 1 are saved. With gs_nrostr = 0 the loop is skipped and no
        ' layer values reach the file. Example: gs_nrostr = 3 writes indices 0, 1 and 2 under each
        ' of the six names below, 18 values in all.
        For j = 0 To gs_nrostr - 1
            ' Each per-layer value repeats the same name with index j. FileApri puts it back at
            ' Indice(0), so the index written here is the slot it lands in.
            MideVan.AppSalvaFile.SalvaValore("gs_quosup", gs_quosup(j), j)        'QUOTE SUP DEGLI STRATI      
            MideVan.AppSalvaFile.SalvaValore("gs_litolo", gs_litolo(j), j)        'LITOLOGIA DEGLI STRATI  
            MideVan.AppSalvaFile.SalvaValore("gs_punret", gs_punret(j), j)        'PUNTO DI RETTA 
            MideVan.AppSalvaFile.SalvaValore("gs_gamma", gs_gamma(j), j)          'PESO SPECIFICO   
            MideVan.AppSalvaFile.SalvaValore("gs_OCR", gs_OCR(j), j)          'OCR   
            MideVan.AppSalvaFile.SalvaValore("gs_straip", gs_straip(j), j)          'stato e storia delle tensioni
        Next
        ' gs_cpt_ip is a single flag, not a per-layer value, even though it follows the layer
        ' loop. It is read back with ValoreBoolean.
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_ip", gs_cpt_ip)                          'CPT IN PRESSIONE

        'CONFIGURAZIONE PENETROMETRICA
        MideVan.AppSalvaFile.SalvaValore("gs_diamco", gs_diamco)                          'diametro conetto 
        ' Penetrometer setup values are single values. FileApri reads gs_puncor, gs_diamet,
        ' gs_campio, gs_aperpu, gs_punstru, gs_formul, gs_pundp, gs_erdpsh, gs_ermeardi and
        ' gs_dp_coeff with ValoreInteger, and most of the others with ValoreDouble. The variable
        ' types here and the accessors there have to change together.
        MideVan.AppSalvaFile.SalvaValore("gs_pesmag", gs_pesmag)                          'peso mazzeranga
        MideVan.AppSalvaFile.SalvaValore("gs_altcad", gs_altcad)                          'altezza caduta
        MideVan.AppSalvaFile.SalvaValore("gs_penetr", gs_penetr)                          'penetraz ogni colpo
        MideVan.AppSalvaFile.SalvaValore("gs_rappen", gs_rappen)                          'rapp penetraz puntaz cordazz
        MideVan.AppSalvaFile.SalvaValore("gs_puncor", gs_puncor)                          'colpi x punta e/o cor
        MideVan.AppSalvaFile.SalvaValore("gs_diamet", gs_diamet)                          'colpi x infissione 20 cm
        MideVan.AppSalvaFile.SalvaValore("gs_lunast", gs_lunast)                          'lunghezza di un' asta
        MideVan.AppSalvaFile.SalvaValore("gs_campio", gs_campio)                          'campionatore
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_attfs", gs_cpt_attfs)                    'ATTRITO LATERALE CPT lfs
        MideVan.AppSalvaFile.SalvaValore("gs_areapu", gs_areapu)                          'area punta
        MideVan.AppSalvaFile.SalvaValore("gs_supman", gs_supman)                          'superficie mantello
        MideVan.AppSalvaFile.SalvaValore("gs_aperpu", gs_aperpu)                          'angolo apertura punta
        MideVan.AppSalvaFile.SalvaValore("gs_veloc", gs_veloc)                            'velocita' infissione
        MideVan.AppSalvaFile.SalvaValore("gs_pasprv", gs_pasprv)                          'passo prove
        MideVan.AppSalvaFile.SalvaValore("gs_punstru", gs_punstru)                        'penetrometro statico
        MideVan.AppSalvaFile.SalvaValore("gs_coetra", gs_coetra)                          'coeff di trave
        MideVan.AppSalvaFile.SalvaValore("gs_formul", gs_formul)                          'form per altezze-pesi spt
        MideVan.AppSalvaFile.SalvaValore("gs_pundp", gs_pundp)                            'punta DINAMICO DP
        MideVan.AppSalvaFile.SalvaValore("gs_erdpsh", gs_erdpsh)                          'coeff lanfranchi
        MideVan.AppSalvaFile.SalvaValore("gs_ermeardi", gs_ermeardi)                      'coeff meardi
        MideVan.AppSalvaFile.SalvaValore("gs_dp_utente_ok", gs_dp_utente_ok)
        MideVan.AppSalvaFile.SalvaValore("gs_dp_coef_ghiaie", gs_dp_coef_ghiaie)
        MideVan.AppSalvaFile.SalvaValore("gs_dp_coef_sabbie", gs_dp_coef_sabbie)
        MideVan.AppSalvaFile.SalvaValore("gs_dp_coef_limarg", gs_dp_coef_limarg)
        MideVan.AppSalvaFile.SalvaValore("gs_dp_coef_tutti", gs_dp_coef_tutti)
        ' This is the only text value in the DP group, and FileApri reads it with Valore.
        MideVan.AppSalvaFile.SalvaValore("gs_dp_nommag", gs_dp_nommag)                    'nome mazzeranga dp
        MideVan.AppSalvaFile.SalvaValore("gs_dp_pesmag", gs_dp_pesmag)                    'peso della mazzeranga
        MideVan.AppSalvaFile.SalvaValore("gs_dp_caduta", gs_dp_caduta)                    'altezza di caduta
        MideVan.AppSalvaFile.SalvaValore("gs_dp_massa", gs_dp_massa)                      'massa massa
        MideVan.AppSalvaFile.SalvaValore("gs_dp_areaba", gs_dp_areaba)                    'area base
        MideVan.AppSalvaFile.SalvaValore("gs_dp_luncil", gs_dp_luncil)                    'lunghezza cilindro
        MideVan.AppSalvaFile.SalvaValore("gs_dp_altcon", gs_dp_altcon)                    'altezza conetto 
        MideVan.AppSalvaFile.SalvaValore("gs_dp_masast", gs_dp_masast)                    'massa aste
        MideVan.AppSalvaFile.SalvaValore("gs_dp_diaast", gs_dp_diaast)                    'diametro aste
        MideVan.AppSalvaFile.SalvaValore("gs_dp_passo", gs_dp_passo)                      'passo prova
        MideVan.AppSalvaFile.SalvaValore("gs_dp_coeff", gs_dp_coeff)                      'coefficiente 2 o 10

        ' The two flags are written before gs_numspt and the SPT arrays. FileApri reads them with
        ' ValoreBoolean.
        MideVan.AppSalvaFile.SalvaValore("gs_spt_attd50", gs_spt_attd50)                  'CALCOLATA d50
        MideVan.AppSalvaFile.SalvaValore("gs_spt_attfc", gs_spt_attfc)                    'CALCOLATO Fc       
        MideVan.AppSalvaFile.SalvaValore("gs_numspt", gs_numspt)                          'NUMERO SPT
        ' Four values per SPT reading share index j. gs_nspt is read back with ValoreInteger and
        ' the other three with ValoreDouble. Readings past gs_numspt - 1 are not saved.
        For j = 0 To gs_numspt - 1
            MideVan.AppSalvaFile.SalvaValore("gs_zspt", gs_zspt(j), j)            'QUOTA SUP. SPT      
            MideVan.AppSalvaFile.SalvaValore("gs_nspt", gs_nspt(j), j)            'NUM SPT passo progr ult sec 
            MideVan.AppSalvaFile.SalvaValore("gs_d50", gs_d50(j), j)              'D50 IN mm
            MideVan.AppSalvaFile.SalvaValore("gs_fc", gs_fc(j), j)                'FC
        Next
        MideVan.AppSalvaFile.SalvaValore("gs_numdp", gs_numdp)                            'NUMERO DP
        ' One slot per DP reading, up to gs_numdp - 1. gs_ndp and gs_uc are both read back with
        ' ValoreInteger, and gs_zdp with ValoreDouble.
        For j = 0 To gs_numdp - 1
            MideVan.AppSalvaFile.SalvaValore("gs_zdp", gs_zdp(j), j)             'QUOTA SUP. DP      
            MideVan.AppSalvaFile.SalvaValore("gs_ndp", gs_ndp(j), j)             'NUM SPT passo prog ult sec 
            MideVan.AppSalvaFile.SalvaValore("gs_uc", gs_uc(j), j)               'umidita di CANTIERE DELLE DP
        Next
        'PROVE CPT

        MideVan.AppSalvaFile.SalvaValore("gs_numcpt", gs_numcpt)                           'NUMERO PROVE PENETROMETRICHE STATICHE
        ' The force table has its own count, gs_numfor_cpt, separate from gs_numcpt. The two
        ' tables are saved and restored independently, and neither count bounds the other's
        ' indices.
        MideVan.AppSalvaFile.SalvaValore("gs_numfor_cpt", gs_numfor_cpt)                     'quota forze cpt
        ' Three values per force entry, all at index j. With gs_numfor_cpt = 0 nothing is written
        ' for the force table.
        For j = 0 To gs_numfor_cpt - 1
            MideVan.AppSalvaFile.SalvaValore("gs_zforz_cpt", gs_zforz_cpt(j), j)      'quota forza diversa cpt
            MideVan.AppSalvaFile.SalvaValore("gs_forza_ass", gs_forza_ass(j), j)      'forza asta dritta cpt
            MideVan.AppSalvaFile.SalvaValore("gs_forza_att", gs_forza_att(j), j)      'forza asta att cpt

        Next

        ' Six values per CPT reading share index j, all read back with ValoreDouble.
        For j = 0 To gs_numcpt - 1
            MideVan.AppSalvaFile.SalvaValore("gs_zcpt", gs_zcpt(j), j)              'QUOTA SUP. CPT      
            MideVan.AppSalvaFile.SalvaValore("gs_qc", gs_qc(j), j)                'RESISTENZA DI PUNTA
            MideVan.AppSalvaFile.SalvaValore("gs_fs", gs_fs(j), j)                'ATTRITO LATERALE CPT
            MideVan.AppSalvaFile.SalvaValore("gs_u1", gs_u1(j), j)                'pressione neutra punta
            MideVan.AppSalvaFile.SalvaValore("gs_u2", gs_u2(j), j)                'pressione neutra spalla
            MideVan.AppSalvaFile.SalvaValore("gs_u3", gs_u3(j), j)                'pressione neutra mantello
        Next
        'PROVE SCISSOMETRICHE
        MideVan.AppSalvaFile.SalvaValore("gs_numfal", gs_numfal)                        'numero di FALDE
        ' Each groundwater level has four Double values at the same index j, up to gs_numfal - 1.
        For j = 0 To gs_numfal - 1
            MideVan.AppSalvaFile.SalvaValore("gs_ysfald", gs_ysfald(j), j)          'profondita superiore falda
            MideVan.AppSalvaFile.SalvaValore("gs_yifald", gs_yifald(j), j)          'profondita inferiore falda
            MideVan.AppSalvaFile.SalvaValore("gs_zpiez", gs_zpiez(j), j)            'potenziale piezometrico
            MideVan.AppSalvaFile.SalvaValore("gs_hpiez", gs_hpiez(j), j)            'altezza piezometrica
        Next

        'RISULTATI

        MideVan.AppSalvaFile.SalvaValore("gs_punpro", gs_punpro)                          'PUNTA SELEZIONATA
        MideVan.AppSalvaFile.SalvaValore("gs_pundov", gs_pundov)                          'PUNTA SELEZIONATA indovinello
        MideVan.AppSalvaFile.SalvaValore("gs_pascal", gs_pascal)                          'PASSO CALCOLO
        MideVan.AppSalvaFile.SalvaValore("gs_numris", gs_numris)                          'numero risultati SCISSOMETRICI
        For j = 0 To gs_numris - 1
            MideVan.AppSalvaFile.SalvaValore("gs_risz", gs_risz(j), j)              'profondita risultato sci
        Next
        ' Each correlation method is stored as an on/off flag and read back with ValoreBoolean.
        ' The *_scelta values and gs_pundr, gs_pundr2, which pick among the methods, are written
        ' and read as integers instead.
        MideVan.AppSalvaFile.SalvaValore("gs_spt_dr_skempt", gs_spt_dr_skempt)            'RISULTATI SPT DENSITA' RELATIVA- skempt(%)
        MideVan.AppSalvaFile.SalvaValore("gs_spt_dr_gibhol", gs_spt_dr_gibhol)            'RISULTATI SPT DENSITA' RELATIVA- gibbs holtz
        MideVan.AppSalvaFile.SalvaValore("gs_spt_dr_meyerh", gs_spt_dr_meyerh)            'RISULTATI SPT DENSITA' RELATIVA- meyerhof
        MideVan.AppSalvaFile.SalvaValore("gs_spt_dr_bazara", gs_spt_dr_bazara)            'RISULTATI SPT DENSITA' RELATIVA- bazaraa
        MideVan.AppSalvaFile.SalvaValore("gs_spt_dr_cubish", gs_spt_dr_cubish)            'RISULTATI SPT DENSITA' RELATIVA- cubish
        MideVan.AppSalvaFile.SalvaValore("gs_spt_dr_scmeze", gs_spt_dr_scmeze)            'RISULTATI SPT DENSITA' RELATIVA- skemton meyer
        MideVan.AppSalvaFile.SalvaValore("gs_spt_dr_scelta", gs_spt_dr_scelta)            'RISULTATI SPT DENSITA' RELATIVA- scelta
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_shifukrbs", gs_spt_fi_shifukrbs)      'ANGOLO ATTRITO PER SABBIE fukak
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_shifukjnr", gs_spt_fi_shifukjnr)      'ANGOLO ATTRITO PER SABBIE fukak 74
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_demello", gs_spt_fi_demello)          'ANGOLO ATTRITO PER SABBIE demelo
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_peckhan", gs_spt_fi_peckhan)          'ANGOLO ATTRITO PER SABBIE peckhan
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_mitchel", gs_spt_fi_mitchel)          'ANGOLO ATTRITO PER SABBIE mitchel
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_hatuch", gs_spt_fi_hatuch)            'ANGOLO ATTRITO PER SABBIE hatuchka
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_schmer75", gs_spt_fi_schmer75)        'ANGOLO ATTRITO PER SABBIE schmertmann1975
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_schmer78", gs_spt_fi_schmer78)        'ANGOLO ATTRITO PER SABBIE schmertmann1978
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_owaiwa", gs_spt_fi_owaiwa)            'ANGOLO ATTRITO PER SABBIE OWAIWAZ
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_sowers", gs_spt_fi_sowers)            'ANGOLO ATTRITO PER SABBIE SOWERS
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_malcev", gs_spt_fi_malcev)            'ANGOLO ATTRITO PER SABBIE malcev
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_meyer1", gs_spt_fi_meyer1)            'ANGOLO ATTRITO PER SABBIE MEYERHOF1
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_meyer2", gs_spt_fi_meyer2)            'ANGOLO ATTRITO PER SABBIE MEYERHOF2
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_scuro", gs_spt_fi_scuro)              'ANGOLO ATTRITO PER SABBIE RE AURELIO 1964
        MideVan.AppSalvaFile.SalvaValore("gs_pundr", gs_pundr)                            'PUNTA DR SPT
        MideVan.AppSalvaFile.SalvaValore("gs_spt_fi_scelta", gs_spt_fi_scelta)            'ANGOLO DI ATTRITO SCELTO PER SABBIE
        MideVan.AppSalvaFile.SalvaValore("gs_spt_e_stroud", gs_spt_e_stroud)              'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_e_burbur", gs_spt_e_burbur)              'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_e_jamiol", gs_spt_e_jamiol)              'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_e_tornag", gs_spt_e_tornag)              'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_e_schmer", gs_spt_e_schmer)              'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_e_dapoll", gs_spt_e_dapoll)              'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_e_scmenz", gs_spt_e_scmenz)              'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_e_webb", gs_spt_e_webb)                  'modulo elastico

        MideVan.AppSalvaFile.SalvaValore("gs_pundr2", gs_pundr2)                          'PUNTA DR SPT
        MideVan.AppSalvaFile.SalvaValore("gs_spt_eu_stroud", gs_spt_eu_stroud)            'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_g_othagoto", gs_spt_g_othagoto)          'modulo di poisson
        MideVan.AppSalvaFile.SalvaValore("gs_spt_g_ohsaiwas", gs_spt_g_ohsaiwas)          'modulo di poisson
        MideVan.AppSalvaFile.SalvaValore("gs_spt_g_crespvan", gs_spt_g_crespvan)          'modulo di poisson
        MideVan.AppSalvaFile.SalvaValore("gs_spt_g_scelta", gs_spt_g_scelta)              'modulo elastico scelto
        MideVan.AppSalvaFile.SalvaValore("gs_spt_cu_terpeck", gs_spt_cu_terpeck)          'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_cu_dm7", gs_spt_cu_dm7)                  'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_cu_sanglerat", gs_spt_cu_sanglerat)      'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_cu_shioifu", gs_spt_cu_shioifu)          'modulo elastico
        MideVan.AppSalvaFile.SalvaValore("gs_spt_m_farrent", gs_spt_m_farrent)            'modulo edometrico M
        MideVan.AppSalvaFile.SalvaValore("gs_spt_m_menzmal", gs_spt_m_menzmal)            'modulo edometrico M
        MideVan.AppSalvaFile.SalvaValore("gs_spt_liq_sid", gs_spt_liq_sid)                'potenziale di liquefacibilita'
        MideVan.AppSalvaFile.SalvaValore("gs_spt_liq_iwa", gs_spt_liq_iwa)                'potenziale di liquefacibilita'
        MideVan.AppSalvaFile.SalvaValore("gs_spt_liq_see", gs_spt_liq_see)                'potenziale di liquefacibilita'
        MideVan.AppSalvaFile.SalvaValore("gs_spt_liq_tok", gs_spt_liq_tok)                'potenziale di liquefacibilita'
        ' These two are numbers read back with ValoreDouble, unlike the flags around them.
        MideVan.AppSalvaFile.SalvaValore("gs_liq_amax", gs_liq_amax)
        MideVan.AppSalvaFile.SalvaValore("gs_liq_magn", gs_liq_magn)
        MideVan.AppSalvaFile.SalvaValore("gs_spt_vs_ohtgot", gs_spt_vs_ohtgot)
        ' gs_spt_vs_etageo holds one value per layer, so it follows gs_nrostr rather than any
        ' reading count. FileApri reads each entry with ValoreInteger.
        For j = 0 To gs_nrostr - 1
            MideVan.AppSalvaFile.SalvaValore("gs_spt_vs_etageo", gs_spt_vs_etageo(j), j)
        Next


        MideVan.AppSalvaFile.SalvaValore("gs_spt_vs_yosmot", gs_spt_vs_yosmot)
        MideVan.AppSalvaFile.SalvaValore("gs_spt_eta", gs_spt_eta)
        MideVan.AppSalvaFile.SalvaValore("gs_scala", gs_scala)                            'scala grafico
        'DENSITA RELATIVA CORRELAZIONI
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_dr_baldi", gs_cpt_dr_baldi)              'DR CPT BALDI RICCERI 1986
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_dr_jamiol", gs_cpt_dr_jamiol)            'DR CPT JAMIOLKOWSKI 1985
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_dr_harman", gs_cpt_dr_harman)            'DR CPT HARMANDAR 1978 
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_dr_schmer", gs_cpt_dr_schmer)            'DR CPT SHMERTMANN 1976
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_dr_lancel", gs_cpt_dr_lancel)            'DR CPT LANCELLOTTA 1983
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_dr_scelta", gs_cpt_dr_scelta)            'DR CPT CLI GRA DEN CON EFF
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_fi_schmert", gs_cpt_fi_schmert)
        MideVan.AppSalvaFile.SalvaValore("gs_cptdr", gs_cptdr)
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_fi_kleven", gs_cpt_fi_kleven)
        MideVan.AppSalvaFile.SalvaValore("gs_cptdr2", gs_cptdr2)
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_fi_robcam", gs_cpt_fi_robcam)

        'ANGOLO ATTRITO CPT
        MideVan.AppSalvaFile.SalvaValore("gs_cptdr3", gs_cptdr3)
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_fi_durmit", gs_cpt_fi_durmit)            'fi CPT Durgunoglu & mitch
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_fi_caquot", gs_cpt_fi_caquot)            'fi CPT Caquot kerisel
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_fi_koppej", gs_cpt_fi_koppej)            'fi CPT Koppejan
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_fi_debeer", gs_cpt_fi_debeer)            'fi CPT de Beer 
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_fi_scelta", gs_cpt_fi_scelta)            'fi grafico modulo elastico cpt
        'MODULO ELASTICO
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_E_schmert", gs_cpt_E_schmert)            'E da cpt schmertmann 75
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_E_jamiol", gs_cpt_E_jamiol)              'E da cpt schmertmann 75
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_E_debeer", gs_cpt_E_debeer)              'E da cpt DE BEER
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_E_bowles", gs_cpt_E_bowles)              'E da cpt BOWLES
        MideVan.AppSalvaFile.SalvaValore("gs_cptdrE", gs_cptdrE)
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_Su_levbal", gs_cpt_Su_levbal)            'Su debole lev basso balla
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_su_agi77", gs_cpt_su_agi77)              'da cpt su debole agi 1977
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_su_lumeid", gs_cpt_su_lumeid)            'su cpt debole lume e idriss
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_G_mayrix", gs_cpt_G_mayrix)              'g da cpt debole mayne rix 1983
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_G_imatom", gs_cpt_G_imatom)              'g da cpt debole imai ito 1985
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_M_mitgard", gs_cpt_M_mitgard)            'Modulo edometrico cpt mitchell goardener 
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_M_lumnchri", gs_cpt_M_lumnchri)          'M cpt lunne christof
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_ocr_sully", gs_cpt_ocr_sully)
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_ocr_mayhol", gs_cpt_ocr_mayhol)
        MideVan.AppSalvaFile.SalvaValore("gs_cpt_k0_kulmay", gs_cpt_k0_kulmay)

        'indici cohesione
        MideVan.AppSalvaFile.SalvaValore("gs_pun_begemann", gs_pun_begemann)
        MideVan.AppSalvaFile.SalvaValore("gs_ind_begemann", gs_ind_begemann)
        MideVan.AppSalvaFile.SalvaValore("gs_pun_schmertm", gs_pun_schmertm)
        MideVan.AppSalvaFile.SalvaValore("gs_ind_schmertm", gs_ind_schmertm)
        MideVan.AppSalvaFile.SalvaValore("gs_pun_douglas", gs_pun_douglas)
        MideVan.AppSalvaFile.SalvaValore("gs_ind_douglas", gs_ind_douglas)
        MideVan.AppSalvaFile.SalvaValore("gs_pun_rober86", gs_pun_rober86)
        MideVan.AppSalvaFile.SalvaValore("gs_ind_rober86", gs_ind_rober86)
        MideVan.AppSalvaFile.SalvaValore("gs_pun_rober90", gs_pun_rober90)
        MideVan.AppSalvaFile.SalvaValore("gs_ind_rober90", gs_ind_rober90)

        'RISULTATI SPT PER STRATO  -
        For j = 0 To gs_nrostr - 1
            ' Per-layer results, one slot per layer up to gs_nrostr - 1, all read back with
            ' ValoreInteger. AzzeraRisultati runs after FileApri has read the file, so anything it
            ' resets does not keep the value stored here.
            MideVan.AppSalvaFile.SalvaValore("gs_spt_dr", gs_spt_dr(j), j)             '9 valuta dr con metodo scelto
            MideVan.AppSalvaFile.SalvaValore("gs_spt_fi", gs_spt_fi(j), j)             '      angolo coesione punta dr strati   -
            MideVan.AppSalvaFile.SalvaValore("gs_spt_e", gs_spt_e(j), j)             '      modulo edometrico m valutato   -
            MideVan.AppSalvaFile.SalvaValore("gs_spt_cu", gs_spt_cu(j), j)             '     da spt calcola coesione non drenata  -
            MideVan.AppSalvaFile.SalvaValore("gs_spt_m", gs_spt_m(j), j)             '     da spt calcola modulo edometrico  -
            MideVan.AppSalvaFile.SalvaValore("gs_spt_g", gs_spt_g(j), j)             '     da spt calcola modulo di poisson   -
            MideVan.AppSalvaFile.SalvaValore("gs_spt_liq", gs_spt_liq(j), j)             '    da cspt calcola potenziale di liquefacib   -
            MideVan.AppSalvaFile.SalvaValore("gs_spt_eu", gs_spt_eu(j), j)             '     da spt calcola modulo elastico non drenato   -
            MideVan.AppSalvaFile.SalvaValore("gs_spt_vs", gs_spt_vs(j), j)             '     calcola da spt modulo normativo  -
            MideVan.AppSalvaFile.SalvaValore("gs_cpt_dr", gs_cpt_dr(j), j)             '1dr per strati -
            MideVan.AppSalvaFile.SalvaValore("gs_cpt_fi", gs_cpt_fi(j), j)             '2steso poi... angolo coesione punta dr strati   -
            MideVan.AppSalvaFile.SalvaValore("gs_cpt_e", gs_cpt_e(j), j)              '3 spt modulo edometrico m valutato   -
            MideVan.AppSalvaFile.SalvaValore("gs_cpt_su", gs_cpt_su(j), j)             '4da spt calcola coesione non drenata  -
            MideVan.AppSalvaFile.SalvaValore("gs_cpt_m", gs_cpt_m(j), j)              '5    spt calcola modulo edometrico  -
            MideVan.AppSalvaFile.SalvaValore("gs_cpt_g", gs_cpt_g(j), j)              '6    spt calcola modulo di poisson   -
            MideVan.AppSalvaFile.SalvaValore("gs_cpt_ocr", gs_cpt_ocr(j), j)
            MideVan.AppSalvaFile.SalvaValore("gs_cpt_k0", gs_cpt_k0(j), j)
            MideVan.AppSalvaFile.SalvaValore("gs_dp_dr", gs_dp_dr(j), j)              '  7 valuta dr con metodo scelto
            MideVan.AppSalvaFile.SalvaValore("gs_dp_fi", gs_dp_fi(j), j)              '    angolo coesione punta dr strati   -
            MideVan.AppSalvaFile.SalvaValore("gs_dp_e", gs_dp_e(j), j)             '     modulo edometrico m valutato   -
            MideVan.AppSalvaFile.SalvaValore("gs_dp_cu", gs_dp_cu(j), j)             '    da spt calcola coesione non drenata  -
            MideVan.AppSalvaFile.SalvaValore("gs_dp_m", gs_dp_m(j), j)             '     da dp calcola modulo edometrico  -
            MideVan.AppSalvaFile.SalvaValore("gs_dp_g", gs_dp_g(j), j)             '     da dp calcola modulo di poisson   -
            MideVan.AppSalvaFile.SalvaValore("gs_dp_eu", gs_dp_eu(j), j)             '     da dp calcola modulo elastico non drenato   -
        Next
        'INTERVALLI DISCRETIZAZIONE AUTOMATICA
        MideVan.AppSalvaFile.SalvaValore("gs_automat", gs_automat)                        'automatico o manuale       
        MideVan.AppSalvaFile.SalvaValore("gs_htesti", gs_htesti)                          'intervallo grafico testi
        MideVan.AppSalvaFile.SalvaValore("gs_hquote", gs_hquote)                          'intervallo grafico quote

        ' Colours are stored as their 32-bit ARGB integer and rebuilt with Color.FromArgb on
        ' reading. Opaque red, for example, is saved as -65536 (&HFFFF0000). The rebuilt Color has
        ' the same components but is not a named or known colour, so an equality test against
        ' Color.Red is False after a reload.
        MideVan.AppSalvaFile.SalvaValore("gs_col_sab", gs_col_sab.ToArgb())               'colore sabbia
        MideVan.AppSalvaFile.SalvaValore("gs_col_ghi", gs_col_ghi.ToArgb())               'colore ghiaia
        MideVan.AppSalvaFile.SalvaValore("gs_col_arg", gs_col_arg.ToArgb())               'colore argilla
        MideVan.AppSalvaFile.SalvaValore("gs_col_roc", gs_col_roc.ToArgb())               'colore roccia
        ' gs_scala_strat is read back with ValoreInteger, whereas gs_scala is read with
        ' ValoreDouble.
        MideVan.AppSalvaFile.SalvaValore("gs_scala_strat", gs_scala_strat)                'scala grafica

        'parametri bordi automa' (tipo landmark)
        MideVan.AppSalvaFile.SalvaValore("gs_spebord", gs_spebord)
        ''diagramma litostratigrafico
        MideVan.AppSalvaFile.SalvaValore("gs_diagr_vis", gs_diagr_vis)
        MideVan.AppSalvaFile.SalvaValore("gs_spediag", gs_spediag)
        ''colori
        MideVan.AppSalvaFile.SalvaValore("gs_col_u", gs_col_u.ToArgb())
        MideVan.AppSalvaFile.SalvaValore("gs_col_sv", gs_col_sv.ToArgb())
        MideVan.AppSalvaFile.SalvaValore("gs_col_s1v", gs_col_s1v.ToArgb())
        ''parametri diagramma pressioni verticali
        MideVan.AppSalvaFile.SalvaValore("gs_hpress", gs_hpress)
        'parametri diagramma delle prove
        MideVan.AppSalvaFile.SalvaValore("gs_dati_vis", gs_dati_vis)
        MideVan.AppSalvaFile.SalvaValore("gs_spedati", gs_spedati)
        MideVan.AppSalvaFile.SalvaValore("gs_hdati", gs_hdati)
        ' This is the last value written before TerminaSalvataggio ends the save, so new values go
        ' above that call.
        MideVan.AppSalvaFile.SalvaValore("gs_col_dat", gs_col_dat.ToArgb())

        'TERMINA SALVATAGGIO
        MideVan.AppSalvaFile.TerminaSalvataggio()
    End Sub

    ''' <summary>
    ''' Reads a file written by FileSalva into the global project variables. Only names found in the
    ''' file are assigned. A variable with no matching entry keeps the value it had before the call,
    ''' and a name with no Case here is skipped without error. Counts and arrays are assigned
    ''' independently of each other, so every array must already be long enough for each index the
    ''' file holds.
    ''' </summary>
    Public Sub FileApri(ByVal nomefile As String)
        Dim infoPrg As New MideVan.AppApriFile.InfoProgramma()
        ' A single InfoDato is reused for every value read.
        Dim infoDato As New MideVan.AppApriFile.InfoDato()
        ' IniziaLettura fills infoPrg with the header written by IniziaSalvataggio. This routine
        ' does not examine infoPrg after this call.
        MideVan.AppApriFile.IniziaLettura(nomefile, infoPrg)
        'INIZIA LETTURA DEL FILE

        While MideVan.AppApriFile.LeggiValore(infoDato)
            ' Matching is by name only, so the order of values in the file does not matter. The
            ' accessor chosen in each Case fixes how the stored value is converted back.
            Select Case infoDato.Nome
                Case "gs_nomimp" : gs_nomimp = infoDato.Valore                        'NOME IMPIANTO
                Case "gs_nomcom" : gs_nomcom = infoDato.Valore                        'NOME COMMITTENTE
                Case "gs_luoges" : gs_luoges = infoDato.Valore                        'LUOGO ESECUZIONE
                ' This is the only value read with ValoreDate.
                Case "gs_dataes" : gs_dataes = infoDato.ValoreDate                    'DATA ESECUZIONE
                Case "gs_strume" : gs_strume = infoDato.Valore                        'STRUMENTAZIONE
                Case "gs_nomope" : gs_nomope = infoDato.Valore                        'NOME OPERATORE
                Case "gs_nprova" : gs_nprova = infoDato.Valore                        'nome prova
                Case "gs_posiz" : gs_posiz = infoDato.Valore                          'posizione geografica
                Case "gs_zinfor" : gs_zinfor = infoDato.ValoreDouble                  'quota informativa
                Case "gs_pcampa" : gs_pcampa = infoDato.ValoreDouble                  'passo prelievo prove
                Case "gs_filogo" : gs_filogo = infoDato.Valore                        'logo programma

                ' Setting gs_nrostr neither resizes nor clears the layer arrays. If the file holds
                ' fewer layers than were loaded before, the slots above the new count keep their
                ' old contents.
                Case "gs_nrostr" : gs_nrostr = infoDato.ValoreInteger                 'NUMERO STRATI DEFINITI
                ' Indice(0) is the j that FileSalva wrote, and it is used directly as the slot. An
                ' index past the end of gs_quosup throws here, which stops the load part way
                ' through.
                Case "gs_quosup" : gs_quosup(infoDato.Indice(0)) = infoDato.ValoreDouble            'LEGGI QUOTE SUP DEGLI STRATI LETTI
                Case "gs_litolo" : gs_litolo(infoDato.Indice(0)) = infoDato.Valore  'LEGGI LITOLOGIA DEGLI STRATI
                Case "gs_punret" : gs_punret(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_gamma" : gs_gamma(infoDato.Indice(0)) = infoDato.ValoreDouble          'PESO SPECIFICO   
                Case "gs_OCR" : gs_OCR(infoDato.Indice(0)) = infoDato.ValoreDouble          'OCR   
                Case "gs_hultst" : gs_hultst = infoDato.ValoreDouble
                Case "gs_straip" : gs_straip(infoDato.Indice(0)) = infoDato.ValoreDouble          'stato e storia delle tensioni 
                Case "gs_cpt_ip" : gs_cpt_ip = infoDato.ValoreBoolean                           'CPT IN PRESSIONE
                Case "gs_diamco" : gs_diamco = infoDato.ValoreDouble                  'LEGGI diametro conetto punta
                Case "gs_pesmag" : gs_pesmag = infoDato.ValoreDouble                  'LEGGI peso mazzeranga
                Case "gs_altcad" : gs_altcad = infoDato.ValoreDouble                  'LEGGI ALTEZZA CADUTA
                Case "gs_penetr" : gs_penetr = infoDato.ValoreDouble                  'penetrazione ogni colpo
                Case "gs_rappen" : gs_rappen = infoDato.ValoreDouble                  'rapporto di penetrazione
                Case "gs_puncor" : gs_puncor = infoDato.ValoreInteger                 'punto o corazzata
                Case "gs_diamet" : gs_diamet = infoDato.ValoreInteger                 'diametro aste
                Case "gs_lunast" : gs_lunast = infoDato.ValoreDouble                  'lunghezza singola asta
                Case "gs_campio" : gs_campio = infoDato.ValoreInteger                 'campionatore
                Case "gs_cpt_attfs" : gs_cpt_attfs = infoDato.ValoreBoolean           'calcola lfs
                Case "gs_areapu" : gs_areapu = infoDato.ValoreDouble                  'area punta
                Case "gs_supman" : gs_supman = infoDato.ValoreDouble                  'superficie mantello
                Case "gs_aperpu" : gs_aperpu = infoDato.ValoreInteger                 'angolo apertura punta
                Case "gs_veloc" : gs_veloc = infoDato.ValoreDouble                    'velocita infissione
                Case "gs_pasprv" : gs_pasprv = infoDato.ValoreDouble                  'passo prove
                Case "gs_punstru" : gs_punstru = infoDato.ValoreInteger               'punta strumentale
                Case "gs_coetra" : gs_coetra = infoDato.ValoreDouble                  'coeff trave
                Case "gs_formul" : gs_formul = infoDato.ValoreInteger                 'formulazione scismometrica
                Case "gs_pundp" : gs_pundp = infoDato.ValoreInteger                   'punta DINAMICO DP
                Case "gs_erdpsh" : gs_erdpsh = infoDato.ValoreInteger                 'coeff lanfranchi
                Case "gs_ermeardi" : gs_ermeardi = infoDato.ValoreInteger             'coeff meardi
                Case "gs_dp_utente_ok" : gs_dp_utente_ok = infoDato.ValoreBoolean
                Case "gs_dp_coef_ghiaie" : gs_dp_coef_ghiaie = infoDato.ValoreDouble
                Case "gs_dp_coef_sabbie" : gs_dp_coef_sabbie = infoDato.ValoreDouble
                Case "gs_dp_coef_limarg" : gs_dp_coef_limarg = infoDato.ValoreDouble
                Case "gs_dp_coef_tutti" : gs_dp_coef_tutti = infoDato.ValoreDouble
                Case "gs_dp_nommag" : gs_dp_nommag = infoDato.Valore                  'dp nome mazzeranga
                Case "gs_dp_pesmag" : gs_dp_pesmag = infoDato.ValoreDouble            'dp peso della mazzeranga
                Case "gs_dp_caduta" : gs_dp_caduta = infoDato.ValoreDouble            'dp altezza caduta
                Case "gs_dp_massa" : gs_dp_massa = infoDato.ValoreDouble              'dp massa
                Case "gs_dp_areaba" : gs_dp_areaba = infoDato.ValoreDouble            'dp area base
                Case "gs_dp_luncil" : gs_dp_luncil = infoDato.ValoreDouble            'dp lunghezza cilindro
                Case "gs_dp_altcon" : gs_dp_altcon = infoDato.ValoreDouble            'dp altezza conetto punta
                Case "gs_dp_masast" : gs_dp_masast = infoDato.ValoreDouble            'dp massa aste
                Case "gs_dp_diaast" : gs_dp_diaast = infoDato.ValoreDouble            'dp diametro aste
                Case "gs_dp_passo" : gs_dp_passo = infoDato.ValoreDouble             'dp passo prova
                Case "gs_dp_coeff" : gs_dp_coeff = infoDato.ValoreInteger            'dp coefficiente N di colpi

                'PROVE SPT
                Case "gs_numspt" : gs_numspt = infoDato.ValoreInteger                 'NUMERO SPT
                Case "gs_spt_attd50" : gs_spt_attd50 = infoDato.ValoreBoolean         'CALCOLATA d50
                Case "gs_spt_attfc" : gs_spt_attfc = infoDato.ValoreBoolean           'CALCOLATO Fc  
                Case "gs_zspt" : gs_zspt(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_nspt" : gs_nspt(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_d50" : gs_d50(infoDato.Indice(0)) = infoDato.ValoreDouble    'D50 IN mm
                Case "gs_fc" : gs_fc(infoDato.Indice(0)) = infoDato.ValoreDouble      'FC

                Case "gs_numdp" : gs_numdp = infoDato.ValoreInteger                   'NUMERO DP
                Case "gs_zdp" : gs_zdp(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_ndp" : gs_ndp(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_uc" : gs_uc(infoDato.Indice(0)) = infoDato.ValoreInteger    'umidita di CANTIERE PER DP
                Case "gs_n" : gs_n(infoDato.Indice(0)) = infoDato.ValoreInteger

                'PROVE CPT
                Case "gs_numcpt" : gs_numcpt = infoDato.ValoreInteger                 'NUMERO PROVE PENETROMETRICHE STATICHE

                ' This count and gs_numcpt are read independently of each other, and neither
                ' limits which force or reading slots get filled.
                Case "gs_numfor_cpt" : gs_numfor_cpt = infoDato.ValoreInteger
                Case "gs_zforz_cpt" : gs_zforz_cpt(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_zcpt" : gs_zcpt(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_qc" : gs_qc(infoDato.Indice(0)) = infoDato.ValoreDouble      'resistenza di punta
                Case "gs_fs" : gs_fs(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_forza_ass" : gs_forza_ass(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_forza_att" : gs_forza_att(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_u1" : gs_u1(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_u2" : gs_u2(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_u3" : gs_u3(infoDato.Indice(0)) = infoDato.ValoreDouble

                'PROVE SCISSOMETRIChe
                Case "gs_numfal" : gs_numfal = infoDato.ValoreInteger
                Case "gs_ysfald" : gs_ysfald(infoDato.Indice(0)) = infoDato.ValoreDouble   'PROFONDITA' SUP FALDA
                Case "gs_yifald" : gs_yifald(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_zpiez" : gs_zpiez(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_hpiez" : gs_hpiez(infoDato.Indice(0)) = infoDato.ValoreDouble

                'RISULTATI
                Case "gs_punpro" : gs_punpro = infoDato.ValoreInteger                 'PUNTA SELEZIONATA 
                Case "gs_pundov" : gs_pundov = infoDato.ValoreInteger                 'PUNTA SELEZIONATA indovinello
                Case "gs_numris" : gs_numris = infoDato.ValoreInteger                 'numero risultati SCISSOMETRICI
                Case "gs_pascal" : gs_pascal = infoDato.ValoreDouble                  'PASSO CALCOLO
                Case "gs_risz" : gs_risz(infoDato.Indice(0)) = infoDato.ValoreDouble
                Case "gs_spt_dr_skempt" : gs_spt_dr_skempt = infoDato.ValoreBoolean  'RISULTATI SPT DENSITA' RELATIVA- skempt(%)
                Case "gs_spt_dr_gibhol" : gs_spt_dr_gibhol = infoDato.ValoreBoolean  '      gibbs holtz
                Case "gs_spt_dr_meyerh" : gs_spt_dr_meyerh = infoDato.ValoreBoolean  '      meyerhof
                Case "gs_spt_dr_bazara" : gs_spt_dr_bazara = infoDato.ValoreBoolean  '      bazaraa
                Case "gs_spt_dr_cubish" : gs_spt_dr_cubish = infoDato.ValoreBoolean  '      cubish
                Case "gs_spt_dr_scmeze" : gs_spt_dr_scmeze = infoDato.ValoreBoolean  '      skemton meyer
                Case "gs_spt_dr_scelta" : gs_spt_dr_scelta = infoDato.ValoreInteger  '      scelta
                Case "gs_spt_fi_shifukrbs" : gs_spt_fi_shifukrbs = infoDato.ValoreBoolean   'ANGOLO ATTRITO PER SABBIE fukak
                Case "gs_spt_fi_shifukjnr" : gs_spt_fi_shifukjnr = infoDato.ValoreBoolean   'ANGOLO ATTRITO PER SABBIE fukak 74
                Case "gs_spt_fi_demello" : gs_spt_fi_demello = infoDato.ValoreBoolean   'ANGOLO ATTRITO PER SABBIE demelo
                Case "gs_spt_fi_peckhan" : gs_spt_fi_peckhan = infoDato.ValoreBoolean  'ANGOLO ATTRITO PER SABBIE peckhan
                Case "gs_spt_fi_mitchel" : gs_spt_fi_mitchel = infoDato.ValoreBoolean  'ANGOLO ATTRITO PER SABBIE mitchel
                Case "gs_spt_fi_hatuch" : gs_spt_fi_hatuch = infoDato.ValoreBoolean  'ANGOLO ATTRITO PER SABBIE hatuchka
                Case "gs_spt_fi_schmer75" : gs_spt_fi_schmer75 = infoDato.ValoreBoolean  'ANGOLO ATTRITO PER SABBIE schmertmann1975
                Case "gs_spt_fi_schmer78" : gs_spt_fi_schmer78 = infoDato.ValoreBoolean  'ANGOLO ATTRITO PER SABBIE schmertmann1978
                Case "gs_pundr" : gs_pundr = infoDato.ValoreInteger                   'correlazione punta spt
                Case "gs_spt_fi_owaiwa" : gs_spt_fi_owaiwa = infoDato.ValoreBoolean   'ANGOLO ATTRITO PER SABBIE OWAIWAZ
                Case "gs_spt_fi_sowers" : gs_spt_fi_sowers = infoDato.ValoreBoolean    'ANGOLO ATTRITO PER SABBIE SOWERS
                Case "gs_spt_fi_malcev" : gs_spt_fi_malcev = infoDato.ValoreBoolean   'ANGOLO ATTRITO PER SABBIE malcev
                Case "gs_spt_fi_meyer1" : gs_spt_fi_meyer1 = infoDato.ValoreBoolean    'ANGOLO ATTRITO PER SABBIE MEYERHOF1
                Case "gs_spt_fi_meyer2" : gs_spt_fi_meyer2 = infoDato.ValoreBoolean    'ANGOLO ATTRITO PER SABBIE MEYERHOF2
                Case "gs_spt_fi_scuro" : gs_spt_fi_scuro = infoDato.ValoreBoolean    'ANGOLO ATTRITO PER SABBIE RE AURELIO 1964
                Case "gs_spt_fi_scelta" : gs_spt_fi_scelta = infoDato.ValoreInteger   'ANGOLO DI ATTRITO SCELTO PER SABBIE

                Case "gs_spt_e_stroud" : gs_spt_e_stroud = infoDato.ValoreBoolean     'modulo elastico
                Case "gs_spt_e_burbur" : gs_spt_e_burbur = infoDato.ValoreBoolean     'modulo elastico
                Case "gs_spt_e_jamiol" : gs_spt_e_jamiol = infoDato.ValoreBoolean     'modulo elastico
                Case "gs_spt_e_tornag" : gs_spt_e_tornag = infoDato.ValoreBoolean     'modulo elastico
                Case "gs_spt_e_schmer" : gs_spt_e_schmer = infoDato.ValoreBoolean     'modulo elastico
                Case "gs_spt_e_dapoll" : gs_spt_e_dapoll = infoDato.ValoreBoolean     'modulo elastico
                Case "gs_spt_e_scmenz" : gs_spt_e_scmenz = infoDato.ValoreBoolean     'modulo elastico
                Case "gs_spt_e_webb" : gs_spt_e_webb = infoDato.ValoreBoolean         'modulo elastico


                Case "gs_pundr2" : gs_pundr2 = infoDato.ValoreInteger                 'PUNTA DR SPT
                Case "gs_spt_eu_stroud" : gs_spt_eu_stroud = infoDato.ValoreBoolean   'modulo elastico
                Case "gs_spt_g_othagoto" : gs_spt_g_othagoto = infoDato.ValoreBoolean   'modulo elastico
                Case "gs_spt_g_ohsaiwas" : gs_spt_g_ohsaiwas = infoDato.ValoreBoolean   'modulo elastico
                Case "gs_spt_g_crespvan" : gs_spt_g_crespvan = infoDato.ValoreBoolean   'modulo elastico
                Case "gs_spt_g_scelta" : gs_spt_g_scelta = infoDato.ValoreInteger     'modulo elastico scelto
                Case "gs_spt_cu_terpeck" : gs_spt_cu_terpeck = infoDato.ValoreBoolean '     modulo elastico
                Case "gs_spt_cu_dm7" : gs_spt_cu_dm7 = infoDato.ValoreBoolean         '     modulo elastico
                Case "gs_spt_cu_sanglerat" : gs_spt_cu_sanglerat = infoDato.ValoreBoolean   'modulo elastico
                Case "gs_spt_cu_shioifu" : gs_spt_cu_shioifu = infoDato.ValoreBoolean   'modulo elastico
                Case "gs_spt_m_farrent" : gs_spt_m_farrent = infoDato.ValoreBoolean   'modulo edometrico M
                Case "gs_spt_m_menzmal" : gs_spt_m_menzmal = infoDato.ValoreBoolean   'modulo edometrico M
                Case "gs_spt_liq_sid" : gs_spt_liq_sid = infoDato.ValoreBoolean       'potenziale di liquefacibilita'
                Case "gs_spt_liq_iwa" : gs_spt_liq_iwa = infoDato.ValoreBoolean       'potenziale di liquefacibilita'
                Case "gs_spt_liq_see" : gs_spt_liq_see = infoDato.ValoreBoolean       'potenziale di liquefacibilita'
                Case "gs_spt_liq_tok" : gs_spt_liq_tok = infoDato.ValoreBoolean       'potenziale di liquefacibilita'
                Case "gs_liq_magn" : gs_liq_magn = infoDato.ValoreDouble
                Case "gs_liq_amax" : gs_liq_amax = infoDato.ValoreDouble
                Case "gs_spt_vs_ohtgot" : gs_spt_vs_ohtgot = infoDato.ValoreBoolean
                ' This is the only indexed entry among the SPT method values. It fills one slot
                ' per layer and is read as an integer.
                Case "gs_spt_vs_etageo" : gs_spt_vs_etageo(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_spt_eta" : gs_spt_eta = infoDato.ValoreBoolean
                Case "gs_spt_vs_yosmot" : gs_spt_vs_yosmot = infoDato.ValoreBoolean                         'normali
                Case "gs_scala" : gs_scala = infoDato.ValoreDouble                                           'scala grafica

                'DENSITA RELATIVA CORRELAZIONI
                Case "gs_cpt_dr_baldi" : gs_cpt_dr_baldi = infoDato.ValoreBoolean                                            'DR CPT BALDI RICCERI 1986
                Case "gs_cpt_dr_jamiol" : gs_cpt_dr_jamiol = infoDato.ValoreBoolean                                          'DR CPT JAMIOLKOWSKI 1985
                Case "gs_cpt_dr_harman" : gs_cpt_dr_harman = infoDato.ValoreBoolean                                          'DR CPT HARMANDAR 1978 
                Case "gs_cpt_dr_schmer" : gs_cpt_dr_schmer = infoDato.ValoreBoolean                                          'DR CPT SHMERTMANN 1976 
                Case "gs_cpt_dr_lancel" : gs_cpt_dr_lancel = infoDato.ValoreBoolean                                          'DR CPT LANCELLOTTA 1983 
                Case "gs_cpt_dr_scelta" : gs_cpt_dr_scelta = infoDato.ValoreInteger                                          'DR CPT CLI GRA DEN CON EFF
                Case "gs_cpt_fi_schmert" : gs_cpt_fi_schmert = infoDato.ValoreBoolean
                Case "gs_cptdr" : gs_cptdr = infoDato.ValoreInteger
                Case "gs_cpt_fi_kleven" : gs_cpt_fi_kleven = infoDato.ValoreBoolean
                Case "gs_cptdr2" : gs_cptdr2 = infoDato.ValoreInteger
                Case "gs_cpt_fi_robcam" : gs_cpt_fi_robcam = infoDato.ValoreBoolean
                'ANGOLO ATTRITO CPT'
                Case "gs_cptdr3" : gs_cptdr3 = infoDato.ValoreInteger
                Case "gs_cpt_fi_durmit" : gs_cpt_fi_durmit = infoDato.ValoreBoolean                                          'fi cpt-dr-schmer
                Case "gs_cpt_fi_caquot" : gs_cpt_fi_caquot = infoDato.ValoreBoolean                                          'fi cpt-dr-lancel
                Case "gs_cpt_fi_koppej" : gs_cpt_fi_koppej = infoDato.ValoreBoolean                                          'fi cpt-dr-lancel
                Case "gs_cpt_fi_debeer" : gs_cpt_fi_debeer = infoDato.ValoreBoolean                                          'fi cpt-dr-lancel
                Case "gs_cpt_fi_scelta" : gs_cpt_fi_scelta = infoDato.ValoreInteger                                          'fi grafico modulo elastico cpt
                'MODULO ELASTICO CPT'
                Case "gs_cpt_E_schmert" : gs_cpt_E_schmert = infoDato.ValoreBoolean                                          'E da cpt schmertmann 75
                Case "gs_cpt_E_jamiol" : gs_cpt_E_jamiol = infoDato.ValoreBoolean                                           'E da cpt schmertmann 75
                Case "gs_cpt_E_debeer" : gs_cpt_E_debeer = infoDato.ValoreBoolean                                           'E da cpt DE BEER
                Case "gs_cpt_E_bowles" : gs_cpt_E_bowles = infoDato.ValoreBoolean                                           'E da cpt BOWLES
                Case "gs_cptdrE" : gs_cptdrE = infoDato.ValoreInteger
                Case "gs_cpt_Su_levbal" : gs_cpt_Su_levbal = infoDato.ValoreBoolean                                           'Su debole lev basso balla
                Case "gs_cpt_su_agi77" : gs_cpt_su_agi77 = infoDato.ValoreBoolean
                Case "gs_cpt_su_lumeid" : gs_cpt_su_lumeid = infoDato.ValoreBoolean
                Case "gs_cpt_G_mayrix" : gs_cpt_G_mayrix = infoDato.ValoreBoolean                                           'g da cpt debole mayne rix 1983
                Case "gs_cpt_G_imatom" : gs_cpt_G_imatom = infoDato.ValoreBoolean                                           'g da cpt debole imai ito 1985
                Case "gs_cpt_M_mitgard" : gs_cpt_M_mitgard = infoDato.ValoreBoolean                                          'Modulo edometrico cpt mitchell goardener 
                Case "gs_cpt_M_lumnchri" : gs_cpt_M_lumnchri = infoDato.ValoreBoolean                                        'M cpt lunne christof
                Case "gs_cpt_ocr_sully" : gs_cpt_ocr_sully = infoDato.ValoreBoolean
                Case "gs_cpt_ocr_mayhol" : gs_cpt_ocr_mayhol = infoDato.ValoreBoolean
                Case "gs_cpt_k0_kulmay" : gs_cpt_k0_kulmay = infoDato.ValoreBoolean

                Case "gs_pun_begemann" : gs_pun_begemann = infoDato.ValoreInteger
                Case "gs_ind_begemann" : gs_ind_begemann = infoDato.ValoreInteger
                Case "gs_pun_schmertm" : gs_pun_schmertm = infoDato.ValoreInteger
                Case "gs_ind_schmertm" : gs_ind_schmertm = infoDato.ValoreInteger
                Case "gs_pun_douglas" : gs_pun_douglas = infoDato.ValoreInteger
                Case "gs_ind_douglas" : gs_ind_douglas = infoDato.ValoreInteger
                Case "gs_pun_rober86" : gs_pun_rober86 = infoDato.ValoreInteger
                Case "gs_ind_rober86" : gs_ind_rober86 = infoDato.ValoreInteger
                Case "gs_pun_rober90" : gs_pun_rober90 = infoDato.ValoreInteger
                Case "gs_ind_rober90" : gs_ind_rober90 = infoDato.ValoreInteger


                'RISULTATI SPT DENSITA' RELATIVA- skempt(%)
                Case "gs_spt_dr" : gs_spt_dr(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_spt_fi" : gs_spt_fi(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_spt_e" : gs_spt_e(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_spt_cu" : gs_spt_cu(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_spt_m" : gs_spt_m(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_spt_g" : gs_spt_g(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_spt_liq" : gs_spt_liq(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_spt_eu" : gs_spt_eu(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_spt_vs" : gs_spt_vs(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_cpt_dr" : gs_cpt_dr(infoDato.Indice(0)) = infoDato.ValoreInteger              '1dr per strati         -
                Case "gs_cpt_fi" : gs_cpt_fi(infoDato.Indice(0)) = infoDato.ValoreInteger              '2steso poi... angolo coesione punta dr strati   -
                Case "gs_cpt_e" : gs_cpt_e(infoDato.Indice(0)) = infoDato.ValoreInteger               '3 spt modulo edometrico m valutato   -
                Case "gs_cpt_su" : gs_cpt_su(infoDato.Indice(0)) = infoDato.ValoreInteger              '4da spt calcola coesione non drenata  -
                Case "gs_cpt_m" : gs_cpt_m(infoDato.Indice(0)) = infoDato.ValoreInteger               '5    spt calcola modulo edometrico  -
                Case "gs_cpt_g" : gs_cpt_g(infoDato.Indice(0)) = infoDato.ValoreInteger               '6    spt calcola modulo di poisson   -
                Case "gs_cpt_ocr" : gs_cpt_ocr(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_cpt_k0" : gs_cpt_k0(infoDato.Indice(0)) = infoDato.ValoreInteger
                Case "gs_dp_dr" : gs_dp_dr(infoDato.Indice(0)) = infoDato.ValoreInteger               '7 valuta dr con metodo scelto
                Case "gs_dp_fi" : gs_dp_fi(infoDato.Indice(0)) = infoDato.ValoreInteger               '8  angolo coesione punta dr strati   -
                Case "gs_dp_e" : gs_dp_e(infoDato.Indice(0)) = infoDato.ValoreInteger               '      modulo edometrico m valutato   -
                Case "gs_dp_cu" : gs_dp_cu(infoDato.Indice(0)) = infoDato.ValoreInteger               '     da spt calcola coesione non drenata  -
                Case "gs_dp_m" : gs_dp_m(infoDato.Indice(0)) = infoDato.ValoreInteger               '     da dp calcola modulo edometrico  -
                Case "gs_dp_g" : gs_dp_g(infoDato.Indice(0)) = infoDato.ValoreInteger               '     da dp calcola modulo di poisson   -
                Case "gs_dp_eu" : gs_dp_eu(infoDato.Indice(0)) = infoDato.ValoreInteger

                'INTERVALLI DISCRETIZAZIONE AUTOMATICA
                Case "gs_automat" : gs_automat = infoDato.ValoreBoolean               'automatico o manuale      
                Case "gs_htesti" : gs_htesti = infoDato.ValoreDouble                  'intervallo grafico testi
                Case "gs_hquote" : gs_hquote = infoDato.ValoreDouble                  'intervallo grafico quote

                ' Rebuilds the colour from the integer written with ToArgb. The alpha byte is part
                ' of that integer, so a semi-transparent colour comes back semi-transparent.
                Case "gs_col_sab" : gs_col_sab = Drawing.Color.FromArgb(infoDato.ValoreInteger)
                Case "gs_col_ghi" : gs_col_ghi = Drawing.Color.FromArgb(infoDato.ValoreInteger)
                Case "gs_col_arg" : gs_col_arg = Drawing.Color.FromArgb(infoDato.ValoreInteger)
                Case "gs_col_roc" : gs_col_roc = Drawing.Color.FromArgb(infoDato.ValoreInteger)

                Case "gs_scala_strat" : gs_scala_strat = infoDato.ValoreInteger       ' scala grafica

                'parametri bordi automa' (tipo landmark)
                Case "gs_spebord" : gs_spebord = infoDato.ValoreDouble
                Case "gs_diagr_vis" : gs_diagr_vis = infoDato.ValoreBoolean
                Case "gs_spediag" : gs_spediag = infoDato.ValoreDouble
                'colori 
                Case "gs_col_u" : gs_col_u = Drawing.Color.FromArgb(infoDato.ValoreInteger)
                Case "gs_col_sv" : gs_col_sv = Drawing.Color.FromArgb(infoDato.ValoreInteger)
                Case "gs_col_s1v" : gs_col_s1v = Drawing.Color.FromArgb(infoDato.ValoreInteger)
                'parametri sottochiave del diagramma delle pressioni laterali
                Case "gs_hpress" : gs_hpress = infoDato.ValoreDouble

                'parametri diagramma delle prove
                Case "gs_dati_vis" : gs_dati_vis = infoDato.ValoreBoolean
                Case "gs_spedati" : gs_spedati = infoDato.ValoreDouble
                Case "gs_hdati" : gs_hdati = infoDato.ValoreDouble
                Case "gs_col_dat" : gs_col_dat = Drawing.Color.FromArgb(infoDato.ValoreInteger)

            End Select
        End While

        ' TerminaLettura, and the AzzeraRisultati call after it, run only when the loop ends
        ' normally. An exception while reading skips both and leaves the globals partly loaded.
        ' Clearing results after the read keeps results computed for the previous inputs from
        ' sitting beside the newly loaded ones.
        MideVan.AppApriFile.TerminaLettura()

        'inizializza risultati
        AzzeraRisultati()

    End Sub ' File Apri DalreZa


End Module

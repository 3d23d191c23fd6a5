Imports MideVan

''' <summary>
''' Writes and reads a project file as named values. Each key passed to SalvaValore must match a
''' Case label in FileApri exactly, including case. A key renamed on one side only is written but
''' never read back.
''' </summary>
Module ModuleSalvaApri
    ''' <summary>
    ''' Writes every working value of the project to nomefile, one named entry each, between
    ''' IniziaSalvataggio and TerminaSalvataggio. The order of entries here does not matter to
    ''' FileApri, which matches by name.
    ''' </summary>
    Sub FileSalva(ByVal nomefile As String)

        ' Shared index for every array loop below; each loop writes the element's position as the
        ' third argument, which FileApri gets back through dt.Indice().
        Dim i As Integer

        ' The program name and g_dp.Release go in with the file header. Every SalvaValore call
        ' must come after this and before TerminaSalvataggio.
        AppSalvaFile.IniziaSalvataggio(nomefile, "CalroRia", g_dp.Release)

        'campo fratturazione 
        AppSalvaFile.SalvaValore("rmr_p1_scelto", rmr_p1_scelto)
        ' Each SalvaValore call writes one named entry, and its first argument must equal a Case
        ' label in FileApri. On reading, the rmr_*_scelto keys and rmr_calcolato go through
        ' ValoreInteger and rmr_compilato goes through ValoreBoolean. Changing any of these
        ' variables to another type also means changing the accessor in the matching Case.
        AppSalvaFile.SalvaValore("rmr_p2_scelto", rmr_p2_scelto)
        AppSalvaFile.SalvaValore("rmr_p3_scelto", rmr_p3_scelto)
        AppSalvaFile.SalvaValore("rmr_p4_scelto", rmr_p4_scelto)
        AppSalvaFile.SalvaValore("rmr_p5_scelto", rmr_p5_scelto)
        AppSalvaFile.SalvaValore("rmr_p6i_scelto", rmr_p6i_scelto)
        AppSalvaFile.SalvaValore("rmr_p6o_scelto", rmr_p6o_scelto)
        AppSalvaFile.SalvaValore("rmr_calcolato", rmr_calcolato)
        AppSalvaFile.SalvaValore("rmr_compilato", rmr_compilato)

        'campo rmr89
        AppSalvaFile.SalvaValore("rmr89_p1_calc", rmr89_p1_calc)
        ' The rmr89 keys mix three read types in FileApri. Each *_calc flag comes back through
        ' ValoreBoolean. The *_val entries and measured entries such as rmr89_p1_sigma,
        ' rmr89_p2_rqd and rmr89_p3_spaz come back through ValoreDouble. The *_txt entries come
        ' back as plain text through Valore.
        AppSalvaFile.SalvaValore("rmr89_p1_val", rmr89_p1_val)
        AppSalvaFile.SalvaValore("rmr89_p1_sigma", rmr89_p1_sigma)
        AppSalvaFile.SalvaValore("rmr89_p2_calc", rmr89_p2_calc)
        AppSalvaFile.SalvaValore("rmr89_p2_val", rmr89_p2_val)
        AppSalvaFile.SalvaValore("rmr89_p2_rqd", rmr89_p2_rqd)
        AppSalvaFile.SalvaValore("rmr89_p3_calc", rmr89_p3_calc)
        AppSalvaFile.SalvaValore("rmr89_p3_val", rmr89_p3_val)
        AppSalvaFile.SalvaValore("rmr89_p3_spaz", rmr89_p3_spaz)
        AppSalvaFile.SalvaValore("rmr89_p4_calc", rmr89_p4_calc)
        AppSalvaFile.SalvaValore("rmr89_p4_val", rmr89_p4_val)
        ' The five v*_val and v*_txt pairs are separate scalar keys, not an indexed group: there
        ' is no count entry and no third argument, and FileApri has one Case per key. A sixth pair
        ' would need both a new SalvaValore line here and a new Case there. The v*_val keys are
        ' read back with ValoreInteger.
        AppSalvaFile.SalvaValore("rmr89_p4_v1_val", rmr89_p4_v1_val)
        AppSalvaFile.SalvaValore("rmr89_p4_v1_txt", rmr89_p4_v1_txt)
        AppSalvaFile.SalvaValore("rmr89_p4_v2_val", rmr89_p4_v2_val)
        AppSalvaFile.SalvaValore("rmr89_p4_v2_txt", rmr89_p4_v2_txt)
        AppSalvaFile.SalvaValore("rmr89_p4_v3_val", rmr89_p4_v3_val)
        AppSalvaFile.SalvaValore("rmr89_p4_v3_txt", rmr89_p4_v3_txt)
        AppSalvaFile.SalvaValore("rmr89_p4_v4_val", rmr89_p4_v4_val)
        AppSalvaFile.SalvaValore("rmr89_p4_v4_txt", rmr89_p4_v4_txt)
        AppSalvaFile.SalvaValore("rmr89_p4_v5_val", rmr89_p4_v5_val)
        AppSalvaFile.SalvaValore("rmr89_p4_v5_txt", rmr89_p4_v5_txt)
        ' rmr89_p5_scelto, rmr89_p6i_scelto and rmr89_p6o_scelto are read back with ValoreInteger,
        ' like the rmr_* selections. The rmr89 group has no *_scelto keys for p1 to p4.
        AppSalvaFile.SalvaValore("rmr89_p5_scelto", rmr89_p5_scelto)
        AppSalvaFile.SalvaValore("rmr89_p6i_scelto", rmr89_p6i_scelto)
        AppSalvaFile.SalvaValore("rmr89_p6o_scelto", rmr89_p6o_scelto)
        ' rmr89_calcolato is read back as an integer, while rmr89_coe, rmr89_phi and rmr89_E come
        ' back through ValoreDouble. rmr89_compilato is a Boolean, as is every other *_compilato
        ' key in this module.
        AppSalvaFile.SalvaValore("rmr89_calcolato", rmr89_calcolato)
        AppSalvaFile.SalvaValore("rmr89_compilato", rmr89_compilato)
        AppSalvaFile.SalvaValore("rmr89_coe", rmr89_coe)
        AppSalvaFile.SalvaValore("rmr89_phi", rmr89_phi)
        AppSalvaFile.SalvaValore("rmr89_E", rmr89_E)

        'campo rmr76
        AppSalvaFile.SalvaValore("rmrRMRa", rmrRMRa)
        ' Read back with ValoreInteger under the exact labels rmrRMRa, rmrRMRb and rmrRMRc, which
        ' carry no underscore after the rmr prefix, unlike the other rmr keys.
        AppSalvaFile.SalvaValore("rmrRMRb", rmrRMRb)
        AppSalvaFile.SalvaValore("rmrRMRc", rmrRMRc)

        'campo q
        AppSalvaFile.SalvaValore("q_rqd", q_rqd)
        ' In the q group only q_jv is read back through ValoreDouble. q_rqd, the five *_scelto
        ' selections and q_calcolato all go through ValoreInteger, and q_compilato goes through
        ' ValoreBoolean.
        AppSalvaFile.SalvaValore("q_jv", q_jv)
        AppSalvaFile.SalvaValore("q_ja_scelto", q_ja_scelto)
        AppSalvaFile.SalvaValore("q_jn_scelto", q_jn_scelto)
        AppSalvaFile.SalvaValore("q_jr_scelto", q_jr_scelto)
        AppSalvaFile.SalvaValore("q_jw_scelto", q_jw_scelto)
        AppSalvaFile.SalvaValore("q_srf_scelto", q_srf_scelto)
        AppSalvaFile.SalvaValore("q_calcolato", q_calcolato)
        AppSalvaFile.SalvaValore("q_compilato", q_compilato)

        'campo gsi
        AppSalvaFile.SalvaValore("gsi_p1_scelto", gsi_p1_scelto)
        ' The gsi selection keys run from p1 to p4 and then p6i and p6o; neither side has a
        ' gsi_p5_scelto key. All six selections and gsi_calcolato are read with ValoreInteger.
        AppSalvaFile.SalvaValore("gsi_p2_scelto", gsi_p2_scelto)
        AppSalvaFile.SalvaValore("gsi_p3_scelto", gsi_p3_scelto)
        AppSalvaFile.SalvaValore("gsi_p4_scelto", gsi_p4_scelto)
        AppSalvaFile.SalvaValore("gsi_p6i_scelto", gsi_p6i_scelto)
        AppSalvaFile.SalvaValore("gsi_p6o_scelto", gsi_p6o_scelto)
        AppSalvaFile.SalvaValore("gsi_calcolato", gsi_calcolato)
        AppSalvaFile.SalvaValore("gsi_compilato", gsi_compilato)


        'campo deere
        AppSalvaFile.SalvaValore("deere_rqd", deere_rqd)
        ' Each deere measurement is paired with a calc_ key that is read through ValoreBoolean.
        ' deere_rqd is read as an integer, while deere_jv and deere_sm go through ValoreDouble.
        AppSalvaFile.SalvaValore("deere_calc_rqd", deere_calc_rqd)
        AppSalvaFile.SalvaValore("deere_jv", deere_jv)
        AppSalvaFile.SalvaValore("deere_calc_jv", deere_calc_jv)
        AppSalvaFile.SalvaValore("deere_sm", deere_sm)
        AppSalvaFile.SalvaValore("deere_calc_sm", deere_calc_sm)
        AppSalvaFile.SalvaValore("deere_calcolato", deere_calcolato)
        AppSalvaFile.SalvaValore("deere_compilato", deere_compilato)

        'classificazione wickham
        AppSalvaFile.SalvaValore("wick_A1", wick_A1)
        ' In the wick group the A1, A2, B, C and rel choices are read with ValoreInteger and every
        ' *_txt key is read with Valore. Only A2, B and C carry a *_valore key, read through
        ' ValoreDouble; A1 and rel have none.
        AppSalvaFile.SalvaValore("wick_A2", wick_A2)
        AppSalvaFile.SalvaValore("wick_A1_txt", wick_A1_txt)
        AppSalvaFile.SalvaValore("wick_A2_txt", wick_A2_txt)
        AppSalvaFile.SalvaValore("wick_A2_valore", wick_A2_valore)
        AppSalvaFile.SalvaValore("wick_B", wick_B)
        AppSalvaFile.SalvaValore("wick_B_txt", wick_B_txt)
        AppSalvaFile.SalvaValore("wick_B_valore", wick_B_valore)
        AppSalvaFile.SalvaValore("wick_C", wick_C)
        AppSalvaFile.SalvaValore("wick_C_txt", wick_C_txt)
        AppSalvaFile.SalvaValore("wick_C_valore", wick_C_valore)
        AppSalvaFile.SalvaValore("wick_rel", wick_rel)
        AppSalvaFile.SalvaValore("wick_rel_txt", wick_rel_txt)
        AppSalvaFile.SalvaValore("wick_calcolato", wick_calcolato)
        AppSalvaFile.SalvaValore("wick_compilato", wick_compilato)


        'component roma
        '   fattore 1 e relative immersioni
        AppSalvaFile.SalvaValore("roma_F1_valore", roma_F1_valore)
        ' roma_F1_valore, roma_F1_immGiunto, roma_F1_immFronte, roma_F2_valore and
        ' roma_F2_inclGiunto are all read back through ValoreDouble. The factor 3 and factor 4
        ' values below are read as integers instead.
        AppSalvaFile.SalvaValore("roma_F1_immGiunto", roma_F1_immGiunto)
        AppSalvaFile.SalvaValore("roma_F1_immFronte", roma_F1_immFronte)
        '   fattore 2 e relativa inclinazione
        AppSalvaFile.SalvaValore("roma_F2_valore", roma_F2_valore)
        AppSalvaFile.SalvaValore("roma_F2_inclGiunto", roma_F2_inclGiunto)
        '   fattore 3 e relativa inclinazione-versante
        AppSalvaFile.SalvaValore("roma_F3_valore", roma_F3_valore)
        ' roma_F3_inclVers is read as a Double, while roma_F3_valore, written just above, is read
        ' with ValoreInteger. roma_F3_txt comes back as text.
        AppSalvaFile.SalvaValore("roma_F3_inclVers", roma_F3_inclVers)
        AppSalvaFile.SalvaValore("roma_F3_txt", roma_F3_txt)
        '   fattore 4
        AppSalvaFile.SalvaValore("roma_F4", roma_F4)
        ' Both roma_F4 and roma_F4_valore are read with ValoreInteger.
        AppSalvaFile.SalvaValore("roma_F4_valore", roma_F4_valore)
        AppSalvaFile.SalvaValore("roma_F4_txt", roma_F4_txt)
        '   stato finale
        AppSalvaFile.SalvaValore("roma_calcolato", roma_calcolato)
        ' roma_calcolato is read as an integer and its roma_calcolato_txt companion as text, so
        ' the two are stored and restored independently. Nothing in FileApri checks that they
        ' still agree after loading.
        AppSalvaFile.SalvaValore("roma_calcolato_txt", roma_calcolato_txt)
        AppSalvaFile.SalvaValore("roma_compilato", roma_compilato)


        'classificazione Jekyll
        AppSalvaFile.SalvaValore("jek_1", jek_1)
        ' jek_1 to jek_11 are eleven separate scalar keys read with ValoreInteger. Each is paired
        ' with a jek_n_txt text key, and all the text keys are written after the whole numeric
        ' run. There is no count entry, so the number of items is fixed by the Case labels in
        ' FileApri.
        AppSalvaFile.SalvaValore("jek_2", jek_2)
        AppSalvaFile.SalvaValore("jek_3", jek_3)
        AppSalvaFile.SalvaValore("jek_4", jek_4)
        AppSalvaFile.SalvaValore("jek_5", jek_5)
        AppSalvaFile.SalvaValore("jek_6", jek_6)
        AppSalvaFile.SalvaValore("jek_7", jek_7)
        AppSalvaFile.SalvaValore("jek_8", jek_8)
        AppSalvaFile.SalvaValore("jek_9", jek_9)
        AppSalvaFile.SalvaValore("jek_10", jek_10)
        AppSalvaFile.SalvaValore("jek_11", jek_11)
        AppSalvaFile.SalvaValore("jek_1_txt", jek_1_txt)
        AppSalvaFile.SalvaValore("jek_2_txt", jek_2_txt)
        AppSalvaFile.SalvaValore("jek_3_txt", jek_3_txt)
        AppSalvaFile.SalvaValore("jek_4_txt", jek_4_txt)
        AppSalvaFile.SalvaValore("jek_5_txt", jek_5_txt)
        AppSalvaFile.SalvaValore("jek_6_txt", jek_6_txt)
        AppSalvaFile.SalvaValore("jek_7_txt", jek_7_txt)
        AppSalvaFile.SalvaValore("jek_8_txt", jek_8_txt)
        AppSalvaFile.SalvaValore("jek_9_txt", jek_9_txt)
        AppSalvaFile.SalvaValore("jek_10_txt", jek_10_txt)
        AppSalvaFile.SalvaValore("jek_11_txt", jek_11_txt)
        ' jek_calcolato is read back through ValoreDouble, unlike the rmr, q, gsi, deere, wick and
        ' roma *_calcolato keys, which use ValoreInteger. jek_coe, jek_phi and jek_E are also read
        ' as Doubles.
        AppSalvaFile.SalvaValore("jek_calcolato", jek_calcolato)
        AppSalvaFile.SalvaValore("jek_coe", jek_coe)
        AppSalvaFile.SalvaValore("jek_phi", jek_phi)
        AppSalvaFile.SalvaValore("jek_E", jek_E)
        AppSalvaFile.SalvaValore("jek_compilato", jek_compilato)
        ' jek_rmrc is read as a Double and jek_rmrc_ok as a Boolean.
        AppSalvaFile.SalvaValore("jek_rmrc", jek_rmrc)
        AppSalvaFile.SalvaValore("jek_rmrc_ok", jek_rmrc_ok)

        'classificazione robertson
        AppSalvaFile.SalvaValore("rob_calcolato", rob_calcolato)
        ' rob_calcolato is another *_calcolato key read with ValoreDouble. The rob_A1, rob_A1s and
        ' rob_A2 to rob_A4 choices use ValoreInteger. The four *_txt keys use Valore, and rob_A1s
        ' has no text key.
        AppSalvaFile.SalvaValore("rob_compilato", rob_compilato)
        AppSalvaFile.SalvaValore("rob_A1", rob_A1)
        AppSalvaFile.SalvaValore("rob_A1s", rob_A1s)
        AppSalvaFile.SalvaValore("rob_A2", rob_A2)
        AppSalvaFile.SalvaValore("rob_A3", rob_A3)
        AppSalvaFile.SalvaValore("rob_A4", rob_A4)
        AppSalvaFile.SalvaValore("rob_A1_txt", rob_A1_txt)
        AppSalvaFile.SalvaValore("rob_A2_txt", rob_A2_txt)
        AppSalvaFile.SalvaValore("rob_A3_txt", rob_A3_txt)
        AppSalvaFile.SalvaValore("rob_A4_txt", rob_A4_txt)
        AppSalvaFile.SalvaValore("rob_coe", rob_coe)
        AppSalvaFile.SalvaValore("rob_phi", rob_phi)
        AppSalvaFile.SalvaValore("rob_cls", rob_cls)
        ' rob_CoePhi is the only Boolean in the rob group besides rob_compilato.
        AppSalvaFile.SalvaValore("rob_CoePhi", rob_CoePhi)

        'classificazione sen para parishad
        '   calcolato
        AppSalvaFile.SalvaValore("sen_calcolato", sen_calcolato)
        ' sen_calcolato comes back through ValoreDouble and sen_compilato through ValoreBoolean.
        AppSalvaFile.SalvaValore("sen_compilato", sen_compilato)
        '   A1
        AppSalvaFile.SalvaValore("sen_A1", sen_A1)
        ' On reading, sen_A1, sen_A1_Is, sen_A1_R and sen_A1_Su are Doubles, sen_A1_K is an
        ' integer and sen_A1_K_ok is a Boolean. Each is its own key, so FileApri restores sen_A1_K
        ' even when sen_A1_K_ok is False.
        AppSalvaFile.SalvaValore("sen_A1_Is", sen_A1_Is)
        AppSalvaFile.SalvaValore("sen_A1_R", sen_A1_R)
        AppSalvaFile.SalvaValore("sen_A1_K_ok", sen_A1_K_ok)
        AppSalvaFile.SalvaValore("sen_A1_K", sen_A1_K)
        AppSalvaFile.SalvaValore("sen_A1_Su", sen_A1_Su)
        '   A2
        AppSalvaFile.SalvaValore("sen_A2", sen_A2)
        ' sen_A2_rqd is read with ValoreDouble, while q_rqd and deere_rqd are read with
        ' ValoreInteger. The three keys are independent, and nothing here copies one into another.
        AppSalvaFile.SalvaValore("sen_A2_rqd", sen_A2_rqd)
        '   A3
        AppSalvaFile.SalvaValore("sen_A3", sen_A3)
        ' sen_A3 and sen_A3_s both come back as Doubles.
        AppSalvaFile.SalvaValore("sen_A3_s", sen_A3_s)
        '   A4
        AppSalvaFile.SalvaValore("sen_A4", sen_A4)
        ' sen_A4_1 to sen_A4_5 are read with ValoreInteger and their *_txt partners with Valore,
        ' while sen_A4 itself is a Double. Like the jek items, they are fixed scalar keys with no
        ' count.
        AppSalvaFile.SalvaValore("sen_A4_1", sen_A4_1)
        AppSalvaFile.SalvaValore("sen_A4_2", sen_A4_2)
        AppSalvaFile.SalvaValore("sen_A4_3", sen_A4_3)
        AppSalvaFile.SalvaValore("sen_A4_4", sen_A4_4)
        AppSalvaFile.SalvaValore("sen_A4_5", sen_A4_5)
        AppSalvaFile.SalvaValore("sen_A4_1_txt", sen_A4_1_txt)
        AppSalvaFile.SalvaValore("sen_A4_2_txt", sen_A4_2_txt)
        AppSalvaFile.SalvaValore("sen_A4_3_txt", sen_A4_3_txt)
        AppSalvaFile.SalvaValore("sen_A4_4_txt", sen_A4_4_txt)
        AppSalvaFile.SalvaValore("sen_A4_5_txt", sen_A4_5_txt)
        '   A5
        AppSalvaFile.SalvaValore("sen_A5", sen_A5)
        '   A6
        AppSalvaFile.SalvaValore("sen_A6", sen_A6)

        ' These two text entries come after sen_A6 rather than next to their values; FileApri
        ' matches by name, so the position in the file changes nothing.
        AppSalvaFile.SalvaValore("sen_A5_txt", sen_A5_txt)
        AppSalvaFile.SalvaValore("sen_A6_txt", sen_A6_txt)

        '   valori totali
        AppSalvaFile.SalvaValore("sen_coe", sen_coe)
        AppSalvaFile.SalvaValore("sen_phi", sen_phi)
        AppSalvaFile.SalvaValore("sen_cls", sen_cls)

        ' The dg_* entries come back as text through Valore, with the single exception of
        ' dg_dataril.
        AppSalvaFile.SalvaValore("dg_impresa", dg_impresa)
        AppSalvaFile.SalvaValore("dg_commit", dg_commit)
        AppSalvaFile.SalvaValore("dg_locsito", dg_locsito)
        ' FileApri reads this key with ValoreDate, so the form SalvaValore gives the date must be
        ' one that ValoreDate accepts. Changing the variable to free text would break that
        ' pairing.
        AppSalvaFile.SalvaValore("dg_dataril", dg_dataril)
        AppSalvaFile.SalvaValore("dg_caratt", dg_caratt)
        AppSalvaFile.SalvaValore("dg_oper", dg_oper)
        AppSalvaFile.SalvaValore("dg_filogo", dg_filogo)

        ' A single text entry, restored through Valore.
        AppSalvaFile.SalvaValore("note_class_eseg", note_class_eseg)

        ' The count is written as its own entry before the elements. When it is 0 or negative the
        ' loop below writes no g_dip, g_dipdir or g_nome entries at all.
        AppSalvaFile.SalvaValore("g_numgia", g_numgia)
        ' giac_compilato is written between the count and its elements. It is a plain Boolean key
        ' and takes no part in the indexed loop.
        AppSalvaFile.SalvaValore("giac_compilato", giac_compilato)

        ' Worked example: with g_numgia = 3 the loop runs for i = 0, 1 and 2 and writes nine
        ' entries, one g_dip, one g_dipdir and one g_nome for each index, with i as the third
        ' argument. FileApri stores each entry at dt.Indice(), so the index-2 entries return to
        ' g_dip(2), g_dipdir(2) and g_nome(2).
        For i = 0 To g_numgia - 1
            AppSalvaFile.SalvaValore("g_dip", g_dip(i), i)
            AppSalvaFile.SalvaValore("g_dipdir", g_dipdir(i), i)
            ' g_nome is the text field of each set and is read back with Valore, while g_dip and
            ' g_dipdir are read with ValoreDouble.
            AppSalvaFile.SalvaValore("g_nome", g_nome(i), i)
        Next
        ' The front plane is a single set of scalars, kept apart from the indexed discontinuity
        ' sets.
        AppSalvaFile.SalvaValore("g_dip_fronte", g_dip_fronte)
        ' g_dip_fronte and g_dipdir_fronte come back through ValoreDouble, and g_nome_fronte comes
        ' back through Valore.
        AppSalvaFile.SalvaValore("g_dipdir_fronte", g_dipdir_fronte)
        AppSalvaFile.SalvaValore("g_nome_fronte", g_nome_fronte)

        ' fronte_ok is read back as a Boolean.
        AppSalvaFile.SalvaValore("fronte_ok", fronte_ok)

        ' Same pattern as g_numgia: one count entry, then five indexed entries per element.
        ' Nothing is written past index g_dip_markI_num - 1.
        AppSalvaFile.SalvaValore("g_dip_markI_num", g_dip_markI_num)
        ' Worked example: g_dip_markI_num = 2 gives the count entry and then ten indexed entries,
        ' five for index 0 and five for index 1. All five fields are read back with ValoreDouble.
        For i = 0 To g_dip_markI_num - 1
            AppSalvaFile.SalvaValore("g_dip_markI_1", g_dip_markI_1(i), i)
            AppSalvaFile.SalvaValore("g_dipdir_markI_1", g_dipdir_markI_1(i), i)
            AppSalvaFile.SalvaValore("g_dip_markI_2", g_dip_markI_2(i), i)
            AppSalvaFile.SalvaValore("g_dipdir_markI_2", g_dipdir_markI_2(i), i)
            AppSalvaFile.SalvaValore("g_attrito_markI", g_attrito_markI(i), i)
        Next

        ' s_usapeso and s_aper are two of the three values ApriKit tests after loading; the third
        ' is g_numgia. s_paster is read as an integer, s_sc and s_usapeso as Booleans, and s_aper
        ' as a Double.
        AppSalvaFile.SalvaValore("s_paster", s_paster)
        AppSalvaFile.SalvaValore("s_sc", s_sc)
        AppSalvaFile.SalvaValore("s_usapeso", s_usapeso)
        AppSalvaFile.SalvaValore("s_aper", s_aper)

        ' stc_metodo is read with ValoreInteger. The stc_fs_compl_* flags, including the _AG, _AP
        ' and _FO variants, are Booleans, and the two *_prc values are Doubles.
        AppSalvaFile.SalvaValore("stc_metodo", stc_metodo)
        AppSalvaFile.SalvaValore("stc_fs_compl_1_ok", stc_fs_compl_1_ok)
        AppSalvaFile.SalvaValore("stc_fs_compl_2_ok", stc_fs_compl_2_ok)
        AppSalvaFile.SalvaValore("stc_fs_compl_3_ok", stc_fs_compl_3_ok)
        AppSalvaFile.SalvaValore("stc_fs_compl_4_ok", stc_fs_compl_4_ok)
        AppSalvaFile.SalvaValore("stc_fs_compl_5_ok", stc_fs_compl_5_ok)
        AppSalvaFile.SalvaValore("stc_fs_compl_5_ok_AG", stc_fs_compl_5_ok_AG)
        AppSalvaFile.SalvaValore("stc_fs_compl_5_ok_AG_prc", stc_fs_compl_5_ok_AG_prc)
        AppSalvaFile.SalvaValore("stc_fs_compl_5_ok_AP", stc_fs_compl_5_ok_AP)
        AppSalvaFile.SalvaValore("stc_fs_compl_5_ok_AP_prc", stc_fs_compl_5_ok_AP_prc)
        AppSalvaFile.SalvaValore("stc_fs_compl_5_ok_FO", stc_fs_compl_5_ok_FO)

        ' stc_phi is a single Double, separate from the per-joint stc_j1_phi and stc_j2_phi
        ' written further down.
        AppSalvaFile.SalvaValore("stc_phi", stc_phi)

        ' Each joint block writes dip and dipdir as Doubles and then a colour. The j1, j2, jfr and
        ' js blocks all use the key pattern stc_<joint>_dip, _dipdir and _colore.
        AppSalvaFile.SalvaValore("stc_j1_dip", stc_j1_dip)
        AppSalvaFile.SalvaValore("stc_j1_dipdir", stc_j1_dipdir)
        ' Colours are stored as their 32-bit ARGB integer and rebuilt with Color.FromArgb on
        ' reading. Alpha survives the round trip, but a named or system colour comes back as a
        ' plain ARGB colour.
        AppSalvaFile.SalvaValore("stc_j1_colore", stc_j1_colore.ToArgb)
        AppSalvaFile.SalvaValore("stc_j2_dip", stc_j2_dip)
        AppSalvaFile.SalvaValore("stc_j2_dipdir", stc_j2_dipdir)
        ' Worked example: opaque red has ARGB &HFFFF0000, which is -65536 as a signed 32-bit
        ' integer. The alpha byte sets the sign bit, so every fully opaque colour is stored as a
        ' negative number, and ValoreInteger has to read it back as one.
        AppSalvaFile.SalvaValore("stc_j2_colore", stc_j2_colore.ToArgb)
        AppSalvaFile.SalvaValore("stc_jfr_dip", stc_jfr_dip)
        AppSalvaFile.SalvaValore("stc_jfr_dipdir", stc_jfr_dipdir)
        AppSalvaFile.SalvaValore("stc_jfr_colore", stc_jfr_colore.ToArgb)
        AppSalvaFile.SalvaValore("stc_js_dip", stc_js_dip)
        AppSalvaFile.SalvaValore("stc_js_dipdir", stc_js_dipdir)
        AppSalvaFile.SalvaValore("stc_js_colore", stc_js_colore.ToArgb)
        ' The file keys for this joint use "jg" while the variables use "jtr". FileApri maps
        ' "stc_jg_dip", "stc_jg_dipdir" and "stc_jg_colore" back to the jtr variables, so both
        ' sides must keep these keys.
        AppSalvaFile.SalvaValore("stc_jg_dip", stc_jtr_dip)
        ' Read back with ValoreInteger.
        AppSalvaFile.SalvaValore("stc_jtr_presente", stc_jtr_presente)
        AppSalvaFile.SalvaValore("stc_jg_dipdir", stc_jtr_dipdir)
        AppSalvaFile.SalvaValore("stc_jg_colore", stc_jtr_colore.ToArgb)

        ' stc_D and stc_H are plain Doubles on reading.
        AppSalvaFile.SalvaValore("stc_D", stc_D)
        AppSalvaFile.SalvaValore("stc_H", stc_H)

        ' stc_fs_sempl is a single Double, unlike the stc_fs_compl_* entries above, which are
        ' Boolean flags.
        AppSalvaFile.SalvaValore("stc_fs_sempl", stc_fs_sempl)

        ' The per-joint phi and coe values exist only for joints j1 and j2; jfr, js and the jg/jtr
        ' joint have no phi or coe keys. stc_gr and stc_gw are also read as Doubles.
        AppSalvaFile.SalvaValore("stc_j1_phi", stc_j1_phi)
        AppSalvaFile.SalvaValore("stc_j2_phi", stc_j2_phi)
        AppSalvaFile.SalvaValore("stc_j1_coe", stc_j1_coe)
        AppSalvaFile.SalvaValore("stc_j2_coe", stc_j2_coe)
        AppSalvaFile.SalvaValore("stc_gr", stc_gr)
        AppSalvaFile.SalvaValore("stc_gw", stc_gw)

        ' Each indexed group below writes its count first, then one entry per field per index from
        ' 0 to count - 1. A count of 0 writes only the count entry.
        AppSalvaFile.SalvaValore("stc_foe_num", stc_foe_num)
        ' Worked example: stc_foe_num = 4 produces the count entry plus 24 indexed entries, six
        ' per index from 0 to 3. On reading, stc_foe_dentro goes through ValoreBoolean and the
        ' other five fields go through ValoreDouble, stc_foe_int included.
        For i = 0 To stc_foe_num - 1
            AppSalvaFile.SalvaValore("stc_foe_dip", stc_foe_dip(i), i)
            AppSalvaFile.SalvaValore("stc_foe_dipdir", stc_foe_dipdir(i), i)
            AppSalvaFile.SalvaValore("stc_foe_int", stc_foe_int(i), i)
            AppSalvaFile.SalvaValore("stc_foe_x", stc_foe_x(i), i)
            AppSalvaFile.SalvaValore("stc_foe_y", stc_foe_y(i), i)
            AppSalvaFile.SalvaValore("stc_foe_dentro", stc_foe_dentro(i), i)
        Next

        AppSalvaFile.SalvaValore("stc_tir_num", stc_tir_num)
        ' Eight fields per index, so with stc_tir_num = 3 the loop writes 24 indexed entries after
        ' the count. stc_tir_aop is the one field read back with ValoreInteger and stc_tir_dentro
        ' is the one Boolean; the other six are Doubles.
        For i = 0 To stc_tir_num - 1
            AppSalvaFile.SalvaValore("stc_tir_dip", stc_tir_dip(i), i)
            AppSalvaFile.SalvaValore("stc_tir_dipdir", stc_tir_dipdir(i), i)
            AppSalvaFile.SalvaValore("stc_tir_int", stc_tir_int(i), i)
            AppSalvaFile.SalvaValore("stc_tir_res", stc_tir_res(i), i)
            AppSalvaFile.SalvaValore("stc_tir_aop", stc_tir_aop(i), i)
            AppSalvaFile.SalvaValore("stc_tir_x", stc_tir_x(i), i)
            AppSalvaFile.SalvaValore("stc_tir_y", stc_tir_y(i), i)
            AppSalvaFile.SalvaValore("stc_tir_dentro", stc_tir_dentro(i), i)
        Next

        AppSalvaFile.SalvaValore("cm_usato", cm_usato)
        ' cm_usato is a Boolean written just before the vertex count. cm_vrs_VertNum then bounds
        ' the loop below.
        AppSalvaFile.SalvaValore("cm_vrs_VertNum", cm_vrs_VertNum)
        ' Three fields per vertex, so cm_vrs_VertNum = 5 writes 15 indexed entries. cm_vrs_PunTer
        ' comes back through ValoreInteger and the two coordinates through ValoreDouble.
        For i = 0 To cm_vrs_VertNum - 1
            AppSalvaFile.SalvaValore("cm_vrs_VertX", cm_vrs_VertX(i), i)
            AppSalvaFile.SalvaValore("cm_vrs_VertZ", cm_vrs_VertZ(i), i)
            AppSalvaFile.SalvaValore("cm_vrs_PunTer", cm_vrs_PunTer(i), i)
        Next

        AppSalvaFile.SalvaValore("cm_ter_Num", cm_ter_Num)
        ' Eight fields per index, so cm_ter_Num = 2 writes 16 indexed entries after the count.
        ' cm_ter_desc is text and cm_ter_colr is an ARGB integer. The Rt, Rn and De values and
        ' their *_Sdev partners are Doubles.
        For i = 0 To cm_ter_Num - 1
            AppSalvaFile.SalvaValore("cm_ter_desc", cm_ter_desc(i), i)
            ' Per-element colour, stored as ARGB like the joint colours above.
            AppSalvaFile.SalvaValore("cm_ter_colr", cm_ter_colr(i).ToArgb, i)
            AppSalvaFile.SalvaValore("cm_ter_Rt", cm_ter_Rt(i), i)
            AppSalvaFile.SalvaValore("cm_ter_Rt_Sdev", cm_ter_Rt_Sdev(i), i)
            AppSalvaFile.SalvaValore("cm_ter_Rn", cm_ter_Rn(i), i)
            AppSalvaFile.SalvaValore("cm_ter_Rn_Sdev", cm_ter_Rn_Sdev(i), i)
            AppSalvaFile.SalvaValore("cm_ter_De", cm_ter_De(i), i)
            AppSalvaFile.SalvaValore("cm_ter_De_Sdev", cm_ter_De_Sdev(i), i)
        Next

        ' cm_mas_tipo and cm_mas_di_num are read back with ValoreInteger, and the other cm_mas
        ' entries with ValoreDouble. This routine stores the cm_mas_di_pv key directly, so a file
        ' it writes takes the cm_mas_di_pv Case in FileApri, not the cm_mas_di_peso conversion.
        AppSalvaFile.SalvaValore("cm_mas_tipo", cm_mas_tipo)
        AppSalvaFile.SalvaValore("cm_mas_X0", cm_mas_X0)
        AppSalvaFile.SalvaValore("cm_mas_Z0", cm_mas_Z0)
        AppSalvaFile.SalvaValore("cm_mas_X1", cm_mas_X1)
        AppSalvaFile.SalvaValore("cm_mas_Z1", cm_mas_Z1)
        AppSalvaFile.SalvaValore("cm_mas_di_pv", cm_mas_di_pv)
        AppSalvaFile.SalvaValore("cm_mas_di_d", cm_mas_di_d)
        AppSalvaFile.SalvaValore("cm_mas_di_d_Sdev", cm_mas_di_d_Sdev)
        AppSalvaFile.SalvaValore("cm_mas_di_num", cm_mas_di_num)
        AppSalvaFile.SalvaValore("cm_mas_di_velH", cm_mas_di_velH)
        AppSalvaFile.SalvaValore("cm_mas_di_velH_Sdev", cm_mas_di_velH_Sdev)
        AppSalvaFile.SalvaValore("cm_mas_di_velV", cm_mas_di_velV)
        AppSalvaFile.SalvaValore("cm_mas_di_velV_Sdev", cm_mas_di_velV_Sdev)

        ' Five fields per index, so cm_bar_num = 2 writes ten indexed entries after the count. The
        ' four coordinates are read back as Doubles.
        AppSalvaFile.SalvaValore("cm_bar_num", cm_bar_num)
        For i = 0 To cm_bar_num - 1
            AppSalvaFile.SalvaValore("cm_bar_X0", cm_bar_X0(i), i)
            AppSalvaFile.SalvaValore("cm_bar_Z0", cm_bar_Z0(i), i)
            AppSalvaFile.SalvaValore("cm_bar_X1", cm_bar_X1(i), i)
            AppSalvaFile.SalvaValore("cm_bar_Z1", cm_bar_Z1(i), i)
            ' cm_bar_desc is the text field of each barrier and is read back through Valore.
            AppSalvaFile.SalvaValore("cm_bar_desc", cm_bar_desc(i), i)
        Next
        ' These barrier entries are scalars written once after the loop, not per index.
        AppSalvaFile.SalvaValore("cm_bar_tipo", cm_bar_tipo)
        AppSalvaFile.SalvaValore("cm_bar_Rn", cm_bar_Rn)
        AppSalvaFile.SalvaValore("cm_bar_Rt", cm_bar_Rt)
        AppSalvaFile.SalvaValore("cm_bar_De", cm_bar_De)
        AppSalvaFile.SalvaValore("cm_bar_Rn_Sdv", cm_bar_Rn_Sdv)
        AppSalvaFile.SalvaValore("cm_bar_Rt_Sdv", cm_bar_Rt_Sdv)
        AppSalvaFile.SalvaValore("cm_bar_De_Sdv", cm_bar_De_Sdv)

        ' cm_opz_scarto and cm_opz_risStop are read back as integers. The three scivse values and
        ' the two risStop_* values are Doubles.
        AppSalvaFile.SalvaValore("cm_opz_scivse_tem", cm_opz_scivse_tem)
        AppSalvaFile.SalvaValore("cm_opz_scivse_dis", cm_opz_scivse_dis)
        AppSalvaFile.SalvaValore("cm_opz_scivse_vel", cm_opz_scivse_vel)
        AppSalvaFile.SalvaValore("cm_opz_scarto", cm_opz_scarto)
        AppSalvaFile.SalvaValore("cm_opz_risStop", cm_opz_risStop)
        AppSalvaFile.SalvaValore("cm_opz_risStop_vel", cm_opz_risStop_vel)
        AppSalvaFile.SalvaValore("cm_opz_risStop_en", cm_opz_risStop_en)

        ' The 2D and 3D stability entries and the SSM1 seismic entries that follow are plain
        ' scalars with no index.
        AppSalvaFile.SalvaValore("st2d_SI", st2d_SI)
        ' st2d_SI and st2d_f are the only Booleans among the st2d keys. All the others, every
        ' st2d_coeff_* entry included, are read with ValoreDouble.
        AppSalvaFile.SalvaValore("st2d_inc_fr", st2d_inc_fr)
        AppSalvaFile.SalvaValore("st2d_inc_psup", st2d_inc_psup)
        AppSalvaFile.SalvaValore("st2d_inc_psci", st2d_inc_psci)

        AppSalvaFile.SalvaValore("st2d_H", st2d_H)
        AppSalvaFile.SalvaValore("st2d_Z", st2d_Z)
        AppSalvaFile.SalvaValore("st2d_Zw", st2d_Zw)
        AppSalvaFile.SalvaValore("st2d_c", st2d_c)
        AppSalvaFile.SalvaValore("st2d_phi", st2d_phi)
        AppSalvaFile.SalvaValore("st2d_gamma", st2d_gamma)
        AppSalvaFile.SalvaValore("st2d_f", st2d_f)
        AppSalvaFile.SalvaValore("st2d_f_inc", st2d_f_inc)
        AppSalvaFile.SalvaValore("st2d_f_int", st2d_f_int)
        AppSalvaFile.SalvaValore("st2d_fs", st2d_fs)
        AppSalvaFile.SalvaValore("st2d_fs_ssm_kvGiu", st2d_fs_ssm_kvGiu)
        AppSalvaFile.SalvaValore("st2d_fs_ssm_kvSu", st2d_fs_ssm_kvSu)
        AppSalvaFile.SalvaValore("st2d_coeff_c", st2d_coeff_c)
        AppSalvaFile.SalvaValore("st2d_coeff_phi", st2d_coeff_phi)
        AppSalvaFile.SalvaValore("st2d_coeff_gamma", st2d_coeff_gamma)
        AppSalvaFile.SalvaValore("st2d_coeff_gammaW", st2d_coeff_gammaW)
        AppSalvaFile.SalvaValore("st2d_coeff_forza", st2d_coeff_forza)
        AppSalvaFile.SalvaValore("st2d_coeff_fsmin", st2d_coeff_fsmin)

        ' The st3d_coeff keys repeat the six names of the st2d_coeff group under their own prefix,
        ' so the two sets are saved and restored independently.
        AppSalvaFile.SalvaValore("st3d_coeff_c", st3d_coeff_c)
        AppSalvaFile.SalvaValore("st3d_coeff_phi", st3d_coeff_phi)
        AppSalvaFile.SalvaValore("st3d_coeff_gamma", st3d_coeff_gamma)
        AppSalvaFile.SalvaValore("st3d_coeff_gammaW", st3d_coeff_gammaW)
        AppSalvaFile.SalvaValore("st3d_coeff_forza", st3d_coeff_forza)
        AppSalvaFile.SalvaValore("st3d_coeff_fsmin", st3d_coeff_fsmin)

        ' On reading, SSM1_Si is a Boolean, SSM1_CatTopo and SSM1_CatSott are integers, and
        ' SSM1_Fo and SSM1_ag are Doubles.
        AppSalvaFile.SalvaValore("SSM1_Si", SSM1_Si)
        AppSalvaFile.SalvaValore("SSM1_CatTopo", SSM1_CatTopo)
        AppSalvaFile.SalvaValore("SSM1_CatSott", SSM1_CatSott)
        AppSalvaFile.SalvaValore("SSM1_Fo", SSM1_Fo)
        AppSalvaFile.SalvaValore("SSM1_ag", SSM1_ag)
        ' The keys for kv and kh are spelled "SSm1_" with a lower-case m, unlike the other SSM1
        ' keys. FileApri matches that exact spelling.
        AppSalvaFile.SalvaValore("SSm1_kv", SSm1_kv)
        AppSalvaFile.SalvaValore("SSm1_kh", SSm1_kh)

        ' Closes the save session; no SalvaValore call may follow it.
        AppSalvaFile.TerminaSalvataggio()

    End Sub


    ''' <summary>
    ''' Loads a project from nomefile. All values are reset first, then every entry in the file
    ''' overwrites the value with its name. Keys missing from the file keep the value ResetTutto
    ''' gave them.
    ''' </summary>
    Sub FileApri(ByVal nomefile As String)

        'RIPORTIAMO TUTTO AI VALORI DI DEFAULT
        ResetTutto()

        'TOMBOLO PER LETTURA DEI VALORI
        Dim pg As AppApriFile.InfoProgramma
        Dim dt As AppApriFile.InfoDato
        ' pg goes to IniziaLettura to be filled. The single dt object is passed to every
        ' LeggiValore call, so each Case must copy what it needs from dt within the same pass of
        ' the loop, before the next read.
        pg = New AppApriFile.InfoProgramma
        dt = New AppApriFile.InfoDato

        ' Opens the file and fills pg with the header information. Values are read one at a time
        ' in the While loop below.
        AppApriFile.IniziaLettura(nomefile, pg)

        'canale rmr
        While AppApriFile.LeggiValore(dt)

            ' Keys with no Case here are skipped without error, so a file with extra entries still
            ' opens. Entry order in the file does not matter, because each entry is assigned on
            ' its own.
            Select Case dt.Nome
                ' The accessor in each Case decides how the stored value is turned back into a
                ' typed value: ValoreInteger, ValoreDouble, ValoreBoolean, ValoreDate, or Valore
                ' for text. Every rmr selection and rmr_calcolato use ValoreInteger.
                Case "rmr_p1_scelto"
                    rmr_p1_scelto = dt.ValoreInteger
                Case "rmr_p2_scelto"
                    rmr_p2_scelto = dt.ValoreInteger
                Case "rmr_p3_scelto"
                    rmr_p3_scelto = dt.ValoreInteger
                Case "rmr_p4_scelto"
                    rmr_p4_scelto = dt.ValoreInteger
                Case "rmr_p5_scelto"
                    rmr_p5_scelto = dt.ValoreInteger
                Case "rmr_p6i_scelto"
                    rmr_p6i_scelto = dt.ValoreInteger
                Case "rmr_p6o_scelto"
                    rmr_p6o_scelto = dt.ValoreInteger
                Case "rmr_calcolato"
                    rmr_calcolato = dt.ValoreInteger
                Case "rmr_compilato"
                    rmr_compilato = dt.ValoreBoolean

                    'canale rmr89
                Case "rmr89_p1_calc"
                    ' The four rmr89_p*_calc flags are read as Booleans. Each sits next to its
                    ' *_val Double, and both are restored even when the flag is False.
                    rmr89_p1_calc = dt.ValoreBoolean
                Case "rmr89_p1_val"
                    rmr89_p1_val = dt.ValoreDouble
                Case "rmr89_p1_sigma"
                    rmr89_p1_sigma = dt.ValoreDouble
                Case "rmr89_p2_calc"
                    rmr89_p2_calc = dt.ValoreBoolean
                Case "rmr89_p2_val"
                    rmr89_p2_val = dt.ValoreDouble
                Case "rmr89_p2_rqd"
                    rmr89_p2_rqd = dt.ValoreDouble
                Case "rmr89_p3_calc"
                    rmr89_p3_calc = dt.ValoreBoolean
                Case "rmr89_p3_val"
                    rmr89_p3_val = dt.ValoreDouble
                Case "rmr89_p3_spaz"
                    rmr89_p3_spaz = dt.ValoreDouble
                Case "rmr89_p4_calc"
                    rmr89_p4_calc = dt.ValoreBoolean
                Case "rmr89_p4_val"
                    rmr89_p4_val = dt.ValoreDouble
                Case "rmr89_p4_v1_val"
                    rmr89_p4_v1_val = dt.ValoreInteger
                Case "rmr89_p4_v1_txt"
                    rmr89_p4_v1_txt = dt.Valore
                Case "rmr89_p4_v2_val"
                    rmr89_p4_v2_val = dt.ValoreInteger
                Case "rmr89_p4_v2_txt"
                    rmr89_p4_v2_txt = dt.Valore
                Case "rmr89_p4_v3_val"
                    rmr89_p4_v3_val = dt.ValoreInteger
                Case "rmr89_p4_v3_txt"
                    rmr89_p4_v3_txt = dt.Valore
                Case "rmr89_p4_v4_val"
                    rmr89_p4_v4_val = dt.ValoreInteger
                Case "rmr89_p4_v4_txt"
                    rmr89_p4_v4_txt = dt.Valore
                Case "rmr89_p4_v5_val"
                    rmr89_p4_v5_val = dt.ValoreInteger
                Case "rmr89_p4_v5_txt"
                    rmr89_p4_v5_txt = dt.Valore
                Case "rmr89_p5_scelto"
                    rmr89_p5_scelto = dt.ValoreInteger
                Case "rmr89_p6i_scelto"
                    rmr89_p6i_scelto = dt.ValoreInteger
                Case "rmr89_p6o_scelto"
                    rmr89_p6o_scelto = dt.ValoreInteger
                Case "rmr89_calcolato"
                    rmr89_calcolato = dt.ValoreInteger
                Case "rmr89_compilato"
                    rmr89_compilato = dt.ValoreBoolean
                Case "rmr89_coe"
                    rmr89_coe = dt.ValoreDouble
                Case "rmr89_phi"
                    rmr89_phi = dt.ValoreDouble
                Case "rmr89_E"
                    rmr89_E = dt.ValoreDouble

                Case "rmrRMRa"
                    rmrRMRa = dt.ValoreInteger
                Case "rmrRMRb"
                    rmrRMRb = dt.ValoreInteger
                Case "rmrRMRc"
                    rmrRMRc = dt.ValoreInteger

                    'canale q
                Case "q_rqd"
                    q_rqd = dt.ValoreInteger
                Case "q_jv"
                    q_jv = dt.ValoreDouble
                Case "q_ja_scelto"
                    q_ja_scelto = dt.ValoreInteger
                Case "q_jn_scelto"
                    q_jn_scelto = dt.ValoreInteger
                Case "q_jr_scelto"
                    q_jr_scelto = dt.ValoreInteger
                Case "q_jw_scelto"
                    q_jw_scelto = dt.ValoreInteger
                Case "q_srf_scelto"
                    q_srf_scelto = dt.ValoreInteger
                Case "q_calcolato"
                    q_calcolato = dt.ValoreInteger
                Case "q_compilato"
                    q_compilato = dt.ValoreBoolean

                ' There is no Case for a gsi_p5_scelto key, so such an entry in a file would fall
                ' through the Select Case and be ignored.
                Case "gsi_p1_scelto"
                    gsi_p1_scelto = dt.ValoreInteger
                Case "gsi_p2_scelto"
                    gsi_p2_scelto = dt.ValoreInteger
                Case "gsi_p3_scelto"
                    gsi_p3_scelto = dt.ValoreInteger
                Case "gsi_p4_scelto"
                    gsi_p4_scelto = dt.ValoreInteger
                Case "gsi_p6i_scelto"
                    gsi_p6i_scelto = dt.ValoreInteger
                Case "gsi_p6o_scelto"
                    gsi_p6o_scelto = dt.ValoreInteger
                Case "gsi_calcolato"
                    gsi_calcolato = dt.ValoreInteger
                Case "gsi_compilato"
                    gsi_compilato = dt.ValoreBoolean


                    'canale deere
                Case "deere_rqd"
                    ' The deere_calc_* flags are restored independently of their values. A file
                    ' with deere_calc_rqd but no deere_rqd restores the flag and leaves deere_rqd
                    ' at its reset value.
                    deere_rqd = dt.ValoreInteger
                Case "deere_calc_rqd"
                    deere_calc_rqd = dt.ValoreBoolean
                Case "deere_jv"
                    deere_jv = dt.ValoreDouble
                Case "deere_calc_jv"
                    deere_calc_jv = dt.ValoreBoolean
                Case "deere_sm"
                    deere_sm = dt.ValoreDouble
                Case "deere_calc_sm"
                    deere_calc_sm = dt.ValoreBoolean
                Case "deere_calcolato"
                    deere_calcolato = dt.ValoreInteger
                Case "deere_compilato"
                    deere_compilato = dt.ValoreBoolean

                    'classificazione wickham
                Case "wick_A1"
                    wick_A1 = dt.ValoreInteger
                Case "wick_A2"
                    wick_A2 = dt.ValoreInteger
                Case "wick_A1_txt"
                    wick_A1_txt = dt.Valore
                Case "wick_A2_txt"
                    wick_A2_txt = dt.Valore
                Case "wick_A2_valore"
                    wick_A2_valore = dt.ValoreDouble
                Case "wick_B"
                    wick_B = dt.ValoreInteger
                Case "wick_B_txt"
                    wick_B_txt = dt.Valore
                Case "wick_B_valore"
                    wick_B_valore = dt.ValoreDouble
                Case "wick_C"
                    wick_C = dt.ValoreInteger
                Case "wick_C_txt"
                    wick_C_txt = dt.Valore
                Case "wick_C_valore"
                    wick_C_valore = dt.ValoreDouble
                Case "wick_rel"
                    wick_rel = dt.ValoreInteger
                Case "wick_rel_txt"
                    wick_rel_txt = dt.Valore
                Case "wick_calcolato"
                    wick_calcolato = dt.ValoreInteger
                Case "wick_compilato"
                    wick_compilato = dt.ValoreBoolean

                    'roma
                Case "roma_F1_valore"
                    roma_F1_valore = dt.ValoreDouble
                Case "roma_F1_immGiunto"
                    roma_F1_immGiunto = dt.ValoreDouble
                Case "roma_F1_immFronte"
                    roma_F1_immFronte = dt.ValoreDouble
                Case "roma_F2_valore"
                    roma_F2_valore = dt.ValoreDouble
                Case "roma_F2_inclGiunto"
                    roma_F2_inclGiunto = dt.ValoreDouble
                Case "roma_F3_valore"
                    roma_F3_valore = dt.ValoreInteger
                Case "roma_F3_inclVers"
                    roma_F3_inclVers = dt.ValoreDouble
                Case "roma_F3_txt"
                    roma_F3_txt = dt.Valore
                Case "roma_F4"
                    roma_F4 = dt.ValoreInteger
                Case "roma_F4_valore"
                    roma_F4_valore = dt.ValoreInteger
                Case "roma_F4_txt"
                    roma_F4_txt = dt.Valore
                Case "roma_calcolato"
                    roma_calcolato = dt.ValoreInteger
                Case "roma_calcolato_txt"
                    roma_calcolato_txt = dt.Valore
                Case "roma_compilato"
                    roma_compilato = dt.ValoreBoolean

                Case "jek_1"
                    jek_1 = dt.ValoreInteger
                Case "jek_2"
                    jek_2 = dt.ValoreInteger
                Case "jek_3"
                    jek_3 = dt.ValoreInteger
                Case "jek_4"
                    jek_4 = dt.ValoreInteger
                Case "jek_5"
                    jek_5 = dt.ValoreInteger
                Case "jek_6"
                    jek_6 = dt.ValoreInteger
                Case "jek_7"
                    jek_7 = dt.ValoreInteger
                Case "jek_8"
                    jek_8 = dt.ValoreInteger
                Case "jek_9"
                    jek_9 = dt.ValoreInteger
                Case "jek_10"
                    jek_10 = dt.ValoreInteger
                Case "jek_11"
                    jek_11 = dt.ValoreInteger
                Case "jek_calcolato"
                    jek_calcolato = dt.ValoreDouble
                Case "jek_coe"
                    jek_coe = dt.ValoreDouble
                Case "jek_phi"
                    jek_phi = dt.ValoreDouble
                Case "jek_E"
                    jek_E = dt.ValoreDouble
                Case "jek_compilato"
                    jek_compilato = dt.ValoreBoolean
                Case "jek_rmrc"
                    jek_rmrc = dt.ValoreDouble
                Case "jek_rmrc_ok"
                    jek_rmrc_ok = dt.ValoreBoolean

                ' The jek_n_txt Cases come after jek_rmrc_ok, while FileSalva writes them straight
                ' after jek_11. Select Case runs the first label that matches, so with distinct
                ' labels the order of the Cases has no effect.
                Case "jek_1_txt"
                    jek_1_txt = dt.Valore
                Case "jek_2_txt"
                    jek_2_txt = dt.Valore
                Case "jek_3_txt"
                    jek_3_txt = dt.Valore
                Case "jek_4_txt"
                    jek_4_txt = dt.Valore
                Case "jek_5_txt"
                    jek_5_txt = dt.Valore
                Case "jek_6_txt"
                    jek_6_txt = dt.Valore
                Case "jek_7_txt"
                    jek_7_txt = dt.Valore
                Case "jek_8_txt"
                    jek_8_txt = dt.Valore
                Case "jek_9_txt"
                    jek_9_txt = dt.Valore
                Case "jek_10_txt"
                    jek_10_txt = dt.Valore
                Case "jek_11_txt"
                    jek_11_txt = dt.Valore

                Case "rob_calcolato"
                    rob_calcolato = dt.ValoreDouble
                Case "rob_compilato"
                    rob_compilato = dt.ValoreBoolean
                Case "rob_A1"
                    rob_A1 = dt.ValoreInteger
                Case "rob_A1s"
                    rob_A1s = dt.ValoreInteger
                Case "rob_A2"
                    rob_A2 = dt.ValoreInteger
                Case "rob_A3"
                    rob_A3 = dt.ValoreInteger
                Case "rob_A4"
                    rob_A4 = dt.ValoreInteger
                Case "rob_A1_txt"
                    rob_A1_txt = dt.Valore
                Case "rob_A2_txt"
                    rob_A2_txt = dt.Valore
                Case "rob_A3_txt"
                    rob_A3_txt = dt.Valore
                Case "rob_A4_txt"
                    rob_A4_txt = dt.Valore
                Case "rob_coe"
                    ' rob_coe, rob_phi and rob_cls are assigned from the untyped Valore, not a
                    ' typed accessor. sen_coe, sen_phi and sen_cls below are read the same way.
                    rob_coe = dt.Valore
                Case "rob_phi"
                    rob_phi = dt.Valore
                Case "rob_cls"
                    rob_cls = dt.Valore
                Case "rob_CoePhi"
                    rob_CoePhi = dt.ValoreBoolean


                Case "sen_calcolato"
                    sen_calcolato = dt.ValoreDouble
                Case "sen_compilato"
                    sen_compilato = dt.ValoreBoolean
                Case "sen_A1"
                    sen_A1 = dt.ValoreDouble
                Case "sen_A1_Is"
                    sen_A1_Is = dt.ValoreDouble
                Case "sen_A1_R"
                    sen_A1_R = dt.ValoreDouble
                Case "sen_A1_K_ok"
                    sen_A1_K_ok = dt.ValoreBoolean
                Case "sen_A1_K"
                    sen_A1_K = dt.ValoreInteger
                Case "sen_A1_Su"
                    sen_A1_Su = dt.ValoreDouble
                Case "sen_A2"
                    sen_A2 = dt.ValoreDouble
                Case "sen_A2_rqd"
                    sen_A2_rqd = dt.ValoreDouble
                Case "sen_A3"
                    sen_A3 = dt.ValoreDouble
                Case "sen_A3_s"
                    sen_A3_s = dt.ValoreDouble
                Case "sen_A4"
                    sen_A4 = dt.ValoreDouble
                Case "sen_A4_1"
                    sen_A4_1 = dt.ValoreInteger
                Case "sen_A4_2"
                    sen_A4_2 = dt.ValoreInteger
                Case "sen_A4_3"
                    sen_A4_3 = dt.ValoreInteger
                Case "sen_A4_4"
                    sen_A4_4 = dt.ValoreInteger
                Case "sen_A4_5"
                    sen_A4_5 = dt.ValoreInteger
                Case "sen_A4_1_txt"
                    sen_A4_1_txt = dt.Valore
                Case "sen_A4_2_txt"
                    sen_A4_2_txt = dt.Valore
                Case "sen_A4_3_txt"
                    sen_A4_3_txt = dt.Valore
                Case "sen_A4_4_txt"
                    sen_A4_4_txt = dt.Valore
                Case "sen_A4_5_txt"
                    sen_A4_5_txt = dt.Valore
                Case "sen_A5"
                    sen_A5 = dt.ValoreDouble
                Case "sen_A6"
                    sen_A6 = dt.ValoreDouble
                Case "sen_A5_txt"
                    sen_A5_txt = dt.Valore
                Case "sen_A6_txt"
                    sen_A6_txt = dt.Valore
                Case "sen_coe"
                    sen_coe = dt.Valore
                Case "sen_phi"
                    sen_phi = dt.Valore
                Case "sen_cls"
                    sen_cls = dt.Valore

                Case "giac_compilato"
                    ' giac_compilato is restored on its own. Whether the g_dip, g_dipdir and
                    ' g_nome slots hold data depends only on which indexed entries the file
                    ' contains.
                    giac_compilato = dt.ValoreBoolean

                ' Indexed entries are stored at dt.Indice() in arrays that this routine never
                ' resizes. The arrays must already be large enough for every index the file holds.
                Case "g_dip"
                    ' g_numgia is assigned separately when its own entry arrives. Elements are
                    ' stored whether they come before or after it, and whatever their index.
                    g_dip(dt.Indice()) = dt.ValoreDouble
                Case "g_dipdir"
                    g_dipdir(dt.Indice()) = dt.ValoreDouble
                Case "g_nome"
                    g_nome(dt.Indice()) = dt.Valore
                ' The count is read only into g_numgia; it is not checked against the elements
                ' that were read.
                Case "g_numgia"
                    ' Worked example: a file holding g_numgia = 2 with g_dip entries at indices 0
                    ' to 3 leaves g_numgia at 2, while g_dip(2) and g_dip(3) still receive their
                    ' values. ApriKit then tests this g_numgia, not the number of elements read.
                    g_numgia = dt.ValoreInteger

                Case "g_dip_fronte"
                    g_dip_fronte = dt.ValoreDouble
                Case "g_dipdir_fronte"
                    g_dipdir_fronte = dt.ValoreDouble
                Case "g_nome_fronte"
                    g_nome_fronte = dt.Valore

                Case "fronte_ok"
                    fronte_ok = dt.ValoreBoolean

                ' FileSalva never writes these five "mark" keys. When a file holds them, they fill
                ' the same arrays as the "markI" keys below, and a later entry for the same index
                ' overwrites an earlier one.
                Case "g_dip_mark_1"
                    g_dip_markI_1(dt.Indice()) = dt.ValoreDouble
                Case "g_dipdir_mark_1"
                    g_dipdir_markI_1(dt.Indice()) = dt.ValoreDouble
                Case "g_dip_mark_2"
                    g_dip_markI_2(dt.Indice()) = dt.ValoreDouble
                Case "g_dipdir_mark_2"
                    g_dipdir_markI_2(dt.Indice()) = dt.ValoreDouble
                Case "g_attrito_mark"
                    g_attrito_markI(dt.Indice()) = dt.ValoreDouble
                Case "g_dip_markI_num"
                    ' g_dip_markI_num is restored like the other counts, independently of the
                    ' elements that follow it.
                    g_dip_markI_num = dt.ValoreInteger
                Case "g_dip_markI_1"
                    g_dip_markI_1(dt.Indice()) = dt.ValoreDouble
                Case "g_dipdir_markI_1"
                    g_dipdir_markI_1(dt.Indice()) = dt.ValoreDouble
                Case "g_dip_markI_2"
                    g_dip_markI_2(dt.Indice()) = dt.ValoreDouble
                Case "g_dipdir_markI_2"
                    g_dipdir_markI_2(dt.Indice()) = dt.ValoreDouble
                Case "g_attrito_markI"
                    g_attrito_markI(dt.Indice()) = dt.ValoreDouble

                Case "s_paster"
                    ' s_usapeso and s_aper, restored here, are two of the three conditions ApriKit
                    ' checks after the loop ends.
                    s_paster = dt.ValoreInteger
                Case "s_sc"
                    s_sc = dt.ValoreBoolean
                Case "s_usapeso"
                    s_usapeso = dt.ValoreBoolean
                Case "s_aper"
                    s_aper = dt.ValoreDouble

                Case "dg_impresa"
                    dg_impresa = dt.Valore
                Case "dg_commit"
                    dg_commit = dt.Valore
                Case "dg_locsito"
                    dg_locsito = dt.Valore
                Case "dg_dataril"
                    ' The survey date is read with ValoreDate, while the other general data fields
                    ' here are text.
                    dg_dataril = dt.ValoreDate
                Case "dg_caratt"
                    dg_caratt = dt.Valore
                Case "dg_oper"
                    dg_oper = dt.Valore
                Case "dg_filogo"
                    dg_filogo = dt.Valore

                Case "note_class_eseg"
                    note_class_eseg = dt.Valore

                Case "stc_metodo"
                    stc_metodo = dt.ValoreInteger
                Case "stc_fs_compl_1_ok"
                    stc_fs_compl_1_ok = dt.ValoreBoolean
                Case "stc_fs_compl_2_ok"
                    stc_fs_compl_2_ok = dt.ValoreBoolean
                Case "stc_fs_compl_3_ok"
                    stc_fs_compl_3_ok = dt.ValoreBoolean
                Case "stc_fs_compl_4_ok"
                    stc_fs_compl_4_ok = dt.ValoreBoolean
                Case "stc_fs_compl_5_ok"
                    stc_fs_compl_5_ok = dt.ValoreBoolean
                Case "stc_fs_compl_5_ok_AG"
                    stc_fs_compl_5_ok_AG = dt.ValoreBoolean
                Case "stc_fs_compl_5_ok_AG_prc"
                    ' The two *_prc keys are the only Doubles among the stc_fs_compl_5 entries;
                    ' the rest of that group are Booleans.
                    stc_fs_compl_5_ok_AG_prc = dt.ValoreDouble
                Case "stc_fs_compl_5_ok_AP"
                    stc_fs_compl_5_ok_AP = dt.ValoreBoolean
                Case "stc_fs_compl_5_ok_AP_prc"
                    stc_fs_compl_5_ok_AP_prc = dt.ValoreDouble
                Case "stc_fs_compl_5_ok_FO"
                    stc_fs_compl_5_ok_FO = dt.ValoreBoolean

                Case "stc_phi"
                    stc_phi = dt.ValoreDouble

                Case "stc_j1_dip"
                    stc_j1_dip = dt.ValoreDouble
                Case "stc_j1_dipdir"
                    stc_j1_dipdir = dt.ValoreDouble
                Case "stc_j1_colore"
                    ' Rebuilds the colour from the ARGB integer written by FileSalva.
                    stc_j1_colore = System.Drawing.Color.FromArgb(dt.ValoreInteger)
                Case "stc_j2_dip"
                    stc_j2_dip = dt.ValoreDouble
                Case "stc_j2_dipdir"
                    stc_j2_dipdir = dt.ValoreDouble
                Case "stc_j2_colore"
                    stc_j2_colore = System.Drawing.Color.FromArgb(dt.ValoreInteger)
                Case "stc_jfr_dip"
                    stc_jfr_dip = dt.ValoreDouble
                Case "stc_jfr_dipdir"
                    stc_jfr_dipdir = dt.ValoreDouble
                Case "stc_jfr_colore"
                    ' Worked example: a stored -16777216 (&HFF000000) is rebuilt as a Color with A
                    ' = 255 and R, G and B all 0, which is opaque black. FromArgb takes the full
                    ' 32-bit value, so the alpha byte is restored as well.
                    stc_jfr_colore = System.Drawing.Color.FromArgb(dt.ValoreInteger)
                Case "stc_js_dip"
                    stc_js_dip = dt.ValoreDouble
                Case "stc_js_dipdir"
                    stc_js_dipdir = dt.ValoreDouble
                Case "stc_js_colore"
                    stc_js_colore = System.Drawing.Color.FromArgb(dt.ValoreInteger)
                ' File key "stc_jg_*" fills the stc_jtr_* variables, matching the keys FileSalva
                ' writes.
                Case "stc_jg_dip"
                    stc_jtr_dip = dt.ValoreDouble
                Case "stc_jtr_presente"
                    ' stc_jtr_presente is read as an integer.
                    stc_jtr_presente = dt.ValoreInteger
                Case "stc_jg_dipdir"
                    stc_jtr_dipdir = dt.ValoreDouble
                Case "stc_jg_colore"
                    stc_jtr_colore = System.Drawing.Color.FromArgb(dt.ValoreInteger)

                Case "stc_D"
                    stc_D = dt.ValoreDouble
                Case "stc_H"
                    stc_H = dt.ValoreDouble

                Case "stc_fs_sempl"
                    stc_fs_sempl = dt.ValoreDouble

                Case "stc_j1_phi"
                    stc_j1_phi = dt.ValoreDouble
                Case "stc_j2_phi"
                    stc_j2_phi = dt.ValoreDouble
                Case "stc_j1_coe"
                    stc_j1_coe = dt.ValoreDouble
                Case "stc_j2_coe"
                    stc_j2_coe = dt.ValoreDouble
                Case "stc_gr"
                    stc_gr = dt.ValoreDouble
                Case "stc_gw"
                    stc_gw = dt.ValoreDouble

                ' Like the other indexed groups, the count and the elements are separate entries.
                ' The count does not limit which indices are stored.
                Case "stc_foe_num"
                    stc_foe_num = dt.ValoreInteger
                Case "stc_foe_dip"
                    ' Each foe field lands at dt.Indice() independently. A file missing stc_foe_y
                    ' for index 2 leaves stc_foe_y(2) at whatever it held after the reset, while
                    ' the other fields of index 2 are still filled.
                    stc_foe_dip(dt.Indice()) = dt.ValoreDouble
                Case "stc_foe_dipdir"
                    stc_foe_dipdir(dt.Indice()) = dt.ValoreDouble
                Case "stc_foe_int"
                    stc_foe_int(dt.Indice()) = dt.ValoreDouble
                Case "stc_foe_x"
                    stc_foe_x(dt.Indice()) = dt.ValoreDouble
                Case "stc_foe_y"
                    stc_foe_y(dt.Indice()) = dt.ValoreDouble
                Case "stc_foe_dentro"
                    stc_foe_dentro(dt.Indice()) = dt.ValoreBoolean

                Case "stc_tir_num"
                    stc_tir_num = dt.ValoreInteger
                Case "stc_tir_dip"
                    stc_tir_dip(dt.Indice()) = dt.ValoreDouble
                Case "stc_tir_dipdir"
                    stc_tir_dipdir(dt.Indice()) = dt.ValoreDouble
                Case "stc_tir_int"
                    stc_tir_int(dt.Indice()) = dt.ValoreDouble
                Case "stc_tir_res"
                    stc_tir_res(dt.Indice()) = dt.ValoreDouble
                Case "stc_tir_aop"
                    stc_tir_aop(dt.Indice()) = dt.ValoreInteger
                Case "stc_tir_x"
                    stc_tir_x(dt.Indice()) = dt.ValoreDouble
                Case "stc_tir_y"
                    stc_tir_y(dt.Indice()) = dt.ValoreDouble
                Case "stc_tir_dentro"
                    stc_tir_dentro(dt.Indice()) = dt.ValoreBoolean

                Case "cm_usato"
                    cm_usato = dt.ValoreBoolean
                Case "cm_vrs_VertNum"
                    cm_vrs_VertNum = dt.ValoreInteger
                Case "cm_vrs_VertX"
                    cm_vrs_VertX(dt.Indice()) = dt.ValoreDouble
                Case "cm_vrs_VertZ"
                    cm_vrs_VertZ(dt.Indice()) = dt.ValoreDouble
                Case "cm_vrs_PunTer"
                    cm_vrs_PunTer(dt.Indice()) = dt.ValoreInteger
                Case "cm_ter_Num"
                    cm_ter_Num = dt.ValoreInteger
                Case "cm_ter_desc"
                    cm_ter_desc(dt.Indice()) = dt.Valore
                Case "cm_ter_colr"
                    ' The same ARGB rebuild as the stc_*_colore Cases, but stored per index in
                    ' cm_ter_colr.
                    cm_ter_colr(dt.Indice()) = System.Drawing.Color.FromArgb(dt.ValoreInteger)
                Case "cm_ter_Rt"
                    cm_ter_Rt(dt.Indice()) = dt.ValoreDouble
                Case "cm_ter_Rt_Sdev"
                    cm_ter_Rt_Sdev(dt.Indice()) = dt.ValoreDouble
                Case "cm_ter_Rn"
                    cm_ter_Rn(dt.Indice()) = dt.ValoreDouble
                Case "cm_ter_Rn_Sdev"
                    cm_ter_Rn_Sdev(dt.Indice()) = dt.ValoreDouble
                Case "cm_ter_De"
                    cm_ter_De(dt.Indice()) = dt.ValoreDouble
                Case "cm_ter_De_Sdev"
                    cm_ter_De_Sdev(dt.Indice()) = dt.ValoreDouble

                Case "cm_mas_tipo"
                    cm_mas_tipo = dt.ValoreInteger
                Case "cm_mas_X0"
                    cm_mas_X0 = dt.ValoreDouble
                Case "cm_mas_Z0"
                    cm_mas_Z0 = dt.ValoreDouble
                Case "cm_mas_X1"
                    cm_mas_X1 = dt.ValoreDouble
                Case "cm_mas_Z1"
                    cm_mas_Z1 = dt.ValoreDouble
                ' FileSalva never writes this key. When it appears, the diameter is fixed at 10
                ' with zero deviation, and the value read is divided by the volume of a sphere of
                ' that diameter to give cm_mas_di_pv.
                Case "cm_mas_di_peso"
                    ' Must be set before the division below, which uses cm_mas_di_d.
                    cm_mas_di_d = 10
                    cm_mas_di_d_Sdev = 0.0
                    ' Sphere volume = 4π(d/2)³/3. With d = 10: 4π·125/3 ≈ 523.6, so a read value
                    ' of 1309 gives cm_mas_di_pv ≈ 2.5. If the file also holds cm_mas_di_pv,
                    ' cm_mas_di_d or cm_mas_di_d_Sdev after this entry, those later entries
                    ' overwrite these three values.
                    cm_mas_di_pv = dt.ValoreDouble / (4 * Math.PI * (0.5 * cm_mas_di_d) ^ 3 / 3)
                Case "cm_mas_di_pv"
                    ' FileSalva writes this key on every save, so for files it produces
                    ' cm_mas_di_pv comes straight from the file.
                    cm_mas_di_pv = dt.ValoreDouble
                Case "cm_mas_di_d"
                    cm_mas_di_d = dt.ValoreDouble
                Case "cm_mas_di_d_Sdev"
                    cm_mas_di_d_Sdev = dt.ValoreDouble
                Case "cm_mas_di_num"
                    cm_mas_di_num = dt.ValoreInteger
                Case "cm_mas_di_velH"
                    cm_mas_di_velH = dt.ValoreDouble
                Case "cm_mas_di_velH_Sdev"
                    cm_mas_di_velH_Sdev = dt.ValoreDouble
                Case "cm_mas_di_velV"
                    cm_mas_di_velV = dt.ValoreDouble
                Case "cm_mas_di_velV_Sdev"
                    cm_mas_di_velV_Sdev = dt.ValoreDouble

                Case "cm_bar_num"
                    cm_bar_num = dt.ValoreInteger
                Case "cm_bar_X0"
                    cm_bar_X0(dt.Indice()) = dt.ValoreDouble
                Case "cm_bar_Z0"
                    cm_bar_Z0(dt.Indice()) = dt.ValoreDouble
                Case "cm_bar_X1"
                    cm_bar_X1(dt.Indice()) = dt.ValoreDouble
                Case "cm_bar_Z1"
                    cm_bar_Z1(dt.Indice()) = dt.ValoreDouble
                Case "cm_bar_desc"
                    cm_bar_desc(dt.Indice()) = dt.Valore
                Case "cm_bar_tipo"
                    cm_bar_tipo = dt.ValoreInteger
                Case "cm_bar_Rn"
                    cm_bar_Rn = dt.ValoreDouble
                Case "cm_bar_Rt"
                    cm_bar_Rt = dt.ValoreDouble
                Case "cm_bar_De"
                    cm_bar_De = dt.ValoreDouble
                Case "cm_bar_Rn_Sdv"
                    cm_bar_Rn_Sdv = dt.ValoreDouble
                Case "cm_bar_Rt_Sdv"
                    cm_bar_Rt_Sdv = dt.ValoreDouble
                Case "cm_bar_De_Sdv"
                    cm_bar_De_Sdv = dt.ValoreDouble

                Case "cm_opz_scarto"
                    cm_opz_scarto = dt.ValoreInteger
                Case "cm_opz_scivse_tem"
                    cm_opz_scivse_tem = dt.ValoreDouble
                Case "cm_opz_scivse_dis"
                    cm_opz_scivse_dis = dt.ValoreDouble
                Case "cm_opz_scivse_vel"
                    cm_opz_scivse_vel = dt.ValoreDouble
                Case "cm_opz_risStop"
                    cm_opz_risStop = dt.ValoreInteger
                Case "cm_opz_risStop_vel"
                    cm_opz_risStop_vel = dt.ValoreDouble
                Case "cm_opz_risStop_en"
                    cm_opz_risStop_en = dt.ValoreDouble

                Case "st2d_inc_fr"
                    st2d_inc_fr = dt.ValoreDouble
                Case "st2d_SI"
                    st2d_SI = dt.ValoreBoolean

                Case "st2d_inc_psup"
                    st2d_inc_psup = dt.ValoreDouble
                Case "st2d_inc_psci"
                    st2d_inc_psci = dt.ValoreDouble

                Case "st2d_H"
                    st2d_H = dt.ValoreDouble
                Case "st2d_Z"
                    st2d_Z = dt.ValoreDouble
                Case "st2d_Zw"
                    st2d_Zw = dt.ValoreDouble
                Case "st2d_c"
                    st2d_c = dt.ValoreDouble
                Case "st2d_phi"
                    st2d_phi = dt.ValoreDouble
                Case "st2d_gamma"
                    st2d_gamma = dt.ValoreDouble
                Case "st2d_f"
                    ' st2d_f is read as a Boolean, while st2d_f_inc and st2d_f_int, which share
                    ' its prefix, are Doubles.
                    st2d_f = dt.ValoreBoolean
                Case "st2d_f_inc"
                    st2d_f_inc = dt.ValoreDouble
                Case "st2d_f_int"
                    st2d_f_int = dt.ValoreDouble
                Case "st2d_fs"
                    st2d_fs = dt.ValoreDouble
                Case "st2d_fs_ssm_kvGiu"
                    st2d_fs_ssm_kvGiu = dt.ValoreDouble
                Case "st2d_fs_ssm_kvSu"
                    st2d_fs_ssm_kvSu = dt.ValoreDouble
                Case "st2d_coeff_c"
                    st2d_coeff_c = dt.ValoreDouble
                Case "st2d_coeff_phi"
                    st2d_coeff_phi = dt.ValoreDouble
                Case "st2d_coeff_gamma"
                    st2d_coeff_gamma = dt.ValoreDouble
                Case "st2d_coeff_gammaW"
                    st2d_coeff_gammaW = dt.ValoreDouble
                Case "st2d_coeff_forza"
                    st2d_coeff_forza = dt.ValoreDouble
                Case "st2d_coeff_fsmin"
                    st2d_coeff_fsmin = dt.ValoreDouble

                Case "st3d_coeff_c"
                    st3d_coeff_c = dt.ValoreDouble
                Case "st3d_coeff_phi"
                    st3d_coeff_phi = dt.ValoreDouble
                Case "st3d_coeff_gamma"
                    st3d_coeff_gamma = dt.ValoreDouble
                Case "st3d_coeff_gammaW"
                    st3d_coeff_gammaW = dt.ValoreDouble
                Case "st3d_coeff_forza"
                    st3d_coeff_forza = dt.ValoreDouble
                Case "st3d_coeff_fsmin"
                    st3d_coeff_fsmin = dt.ValoreDouble

                Case "SSM1_Si"
                    SSM1_Si = dt.ValoreBoolean
                Case "SSM1_CatTopo"
                    SSM1_CatTopo = dt.ValoreInteger
                Case "SSM1_CatSott"
                    SSM1_CatSott = dt.ValoreInteger
                Case "SSM1_Fo"
                    SSM1_Fo = dt.ValoreDouble
                Case "SSM1_ag"
                    SSM1_ag = dt.ValoreDouble
                ' kh is matched before kv here, the reverse of the save order. That makes no
                ' difference, since each entry is handled on its own. The keys keep the lower-case
                ' "SSm1_" spelling used by FileSalva.
                Case "SSm1_kh"
                    SSm1_kh = dt.ValoreDouble
                Case "SSm1_kv"
                    SSm1_kv = dt.ValoreDouble

            End Select


        End While

        ' Closes the read session once LeggiValore reports no more entries.
        AppApriFile.TerminaLettura()

        ' Runs only after every value in the file has been loaded and the read session is closed,
        ' so it sees the loaded values rather than the defaults.
        ApriKit(nomefile)

    End Sub

    ''' <summary>
    ''' Ricostruisce dai dati letti quello che il file non conserva: la griglia della densità dei
    ''' poli delle giaciture, elaborata come nella finestra delle giaciture senza correzione.
    ''' </summary>
    Private Sub ApriKit(ByVal nomefile As String)
        ' All three tests must hold, and AndAlso stops at the first one that fails. Worked
        ' example: g_numgia = 5, s_usapeso False and s_aper = 10 runs the grid step and sets
        ' giac_densElab. The same file with s_aper = 0, or with g_numgia = 0, leaves giac_densElab
        ' as it was before ApriKit ran.
        If g_numgia > 0 AndAlso Not s_usapeso AndAlso s_aper > 0 Then
            ' The two 45 arguments are literals in this call; they are neither stored in the file
            ' nor read from it, so every load passes the same values here whatever was saved.
            CalcolaGrigliaPesi01(45, 45, s_aper)
            ' Set only after CalcolaGrigliaPesi01 returns. If that call throws, the flag is not
            ' raised and the exception leaves FileApri.
            giac_densElab = True
        End If
    End Sub

End Module

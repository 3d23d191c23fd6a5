' Sets up default values for the wall module in two forms: a tree of report options, and sets of
' code-check factors held in module-wide NOR_NTC_* and NOR_EC_* fields.
' CreaParametriDefault_Relazione builds and returns a new root, branch and folder holding
' validated report options, with descriptions picked by g_dp.CodiceLingua. The other routines
' return nothing; they overwrite the shared fields in place, so callers read those fields after
' the call. valori_unitari_parametriNTC08 writes many of the same NTC fields as
' valori_default_parametriNTC08, so for those fields the one called last decides the values. The
' NTC and EC routines write disjoint field sets and never touch each other's.
Imports MideVan.UMis
Imports MideVan.ModuloDwg
Imports IS_Norme
Imports IS_Risorse
Imports MideVan


Namespace TorreVik
Partial Module Module1_mur


    ''' <summary>
    ''' Builds a new tree on each call: one root, one branch, one folder, and eight options with
    ''' defaults and limits. Nothing global is written, so the caller owns the returned
    ''' PrmParametri.
    ''' </summary>
    Private Function CreaParametriDefault_Relazione() As PrmParametri
        Dim Cartel As PrmParCartella
        Dim Par As PrmParRamo
        Dim Param As PrmParametri

        'caratteristiche di base
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            Param = New PrmParametri("Opzioni Muri - Relazione")
        Else
            Param = New PrmParametri("Opzioni Muri - Relazione")
        End If

        'creo il grappolo di parametri
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' The branch title is the same in both branches, so lookups by this name match
            ' whatever language is active.
            Par = Param.AggiungiRamo("Compilazione della Relazione")
        Else
            Par = Param.AggiungiRamo("Compilazione della Relazione")
        End If

        '------------------------- Generale --------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Every option below is added to this single folder, in the order the calls appear.
            Cartel = Par.AggiungiCartella("Generale")
        Else
            Cartel = Par.AggiungiCartella("Generale")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Integer slot 3 is added before slots 0 to 2, so adding order and slot number differ.
            ' The default is 800, and a value is accepted from 100 up to 1600.
            Cartel.AggiungiParIntegerConvalidaMinMax(3, "Maximum pixel size of an image.", Dimensione.Adimensionale, 800, 100, 1600)
        Else
            Cartel.AggiungiParIntegerConvalidaMinMax(3, "Massima dimensione in pixel di un'immagine.", Dimensione.Adimensionale, 800, 100, 1600)
        End If

        'massima dimensione dell'immagine (cm) cm=1/2.54 inches
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' The default width equals the upper bound, so a user can narrow it down to 5.0 but
            ' never widen it past 16.5. The height on the next call starts at 10.0 and may grow up
            ' to 24.0. Both are tagged Adimensionale like the pixel and point counts, so the
            ' centimetre unit lives only in the description text.
            Cartel.AggiungiParDoubleConvalidaMinMax(0, "Maximum width of an image in cm.", Dimensione.Adimensionale, 16.5, 5.0, 16.5)
        Else
            Cartel.AggiungiParDoubleConvalidaMinMax(0, "Massima larghezza in cm di un'immagine.", Dimensione.Adimensionale, 16.5, 5.0, 16.5)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Double slot 1 pairs with slot 0 above; the two limits are independent, so a 16.5 by
            ' 24.0 frame is allowed.
            Cartel.AggiungiParDoubleConvalidaMinMax(1, "Maximum height in cm of an image.", Dimensione.Adimensionale, 10.0, 5.0, 24.0)
        Else
            Cartel.AggiungiParDoubleConvalidaMinMax(1, "Massima altezza in cm di un'immagine.", Dimensione.Adimensionale, 10.0, 5.0, 24.0)
        End If

        'altezza testo (pt)
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Integer slots 0 to 2 hold three text heights that share the range 4 to 16.
            ' Paragraphs default to 12; tables and captions default to 8.
            Cartel.AggiungiParIntegerConvalidaMinMax(0, "Character height for paragraphs.", Dimensione.Adimensionale, 12, 4, 16)
        Else
            Cartel.AggiungiParIntegerConvalidaMinMax(0, "Altezza carattere per i paragrafi.", Dimensione.Adimensionale, 12, 4, 16)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' The same slot numbers as the Italian branch are used, so a stored value means the
            ' same option whichever language built the tree.
            Cartel.AggiungiParIntegerConvalidaMinMax(1, "Character height for numerical tables.", Dimensione.Adimensionale, 8, 4, 16)
        Else
            Cartel.AggiungiParIntegerConvalidaMinMax(1, "Altezza carattere per le tabelle numeriche.", Dimensione.Adimensionale, 8, 4, 16)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            Cartel.AggiungiParIntegerConvalidaMinMax(2, "Character height for captions.", Dimensione.Adimensionale, 8, 4, 16)
        Else
            Cartel.AggiungiParIntegerConvalidaMinMax(2, "Altezza carattere per le didascalie.", Dimensione.Adimensionale, 8, 4, 16)
        End If
        'font 
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' The slot number 0 restarts for each kind of option: integer 0, double 0, string 0
            ' and index 0 all coexist in this folder.
            Cartel.AggiungiParString(0, "The font name to use for the report.", "Times New Roman")
        Else
            Cartel.AggiungiParString(0, "Nome del font da utilizzare per la relazione.", "Times New Roman")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Default index 0 selects the first entry, "Automatic" or "Automatico"; positions 1
            ' and 2 are the same two language names in both lists, so a saved index keeps its
            ' meaning across languages.
            Cartel.AggiungiParIndiceStringa(0, "Language", {"Automatic", "Italiano", "English"}, 0)
        Else
            Cartel.AggiungiParIndiceStringa(0, "Lingua", {"Automatico", "Italiano", "English"}, 0)
        End If

        ' The caller gets the root; the branch and folder are reached only through it.
        Return Param

    End Function


    Public Sub FileImportaAvvioProgramma()

    End Sub

    'preimposta al valore di default i parametri di verifica NTC2008
    Public Sub valori_default_parametriNTC08(ByVal tabaz As Integer)

        ' The approach is reset on every call, whatever tabaz holds, so an earlier user choice of
        ' approach is lost.
        NOR_NTC_appro = ApprocciNTC.approccio1

        ' Only tabaz = 1 takes the first block; 0, 2 or any other value takes the Else block. The
        ' two blocks differ in one field only, NOR_NTC_A1_g1s: 1.35 here and 1.3 below. For
        ' example, if that factor multiplies a g1 effect of 100, the result is 135 with tabaz = 1
        ' and 130 otherwise.
        If tabaz = 1 Then
            'valori default tabella azioni
            NOR_NTC_equ_g1f = 0.9
            ' In all three rows (equ, A1, A2), g2, q and qt get 0.0 in the ...f set, and only g1
            ' gets a non-zero value (0.9 or 1.0).
            NOR_NTC_equ_g2f = 0.0
            NOR_NTC_equ_qf = 0.0
            NOR_NTC_equ_qtf = 0.0
            NOR_NTC_A1_g1f = 1.0
            NOR_NTC_A1_g2f = 0.0
            NOR_NTC_A1_qf = 0.0
            NOR_NTC_A1_qtf = 0.0
            NOR_NTC_A2_g1f = 1.0
            NOR_NTC_A2_g2f = 0.0
            NOR_NTC_A2_qf = 0.0
            NOR_NTC_A2_qtf = 0.0
            ' The ...s set holds values of 1.0 or more, with A2 the lowest row (1.0 to 1.3) and
            ' equ/A1 up to 1.5.
            NOR_NTC_equ_g1s = 1.1
            NOR_NTC_equ_g2s = 1.5
            NOR_NTC_equ_qs = 1.5
            NOR_NTC_equ_qts = 1.35
            NOR_NTC_A1_g1s = 1.35
            NOR_NTC_A1_g2s = 1.5
            NOR_NTC_A1_qs = 1.5
            NOR_NTC_A1_qts = 1.35
            NOR_NTC_A2_g1s = 1.0
            NOR_NTC_A2_g2s = 1.3
            NOR_NTC_A2_qs = 1.3
            NOR_NTC_A2_qts = 1.15
        Else
            'valori default tabella azioni
            NOR_NTC_equ_g1f = 0.9
            NOR_NTC_equ_g2f = 0.0
            NOR_NTC_equ_qf = 0.0
            NOR_NTC_equ_qtf = 0.0
            NOR_NTC_A1_g1f = 1.0
            NOR_NTC_A1_g2f = 0.0
            NOR_NTC_A1_qf = 0.0
            NOR_NTC_A1_qtf = 0.0
            NOR_NTC_A2_g1f = 1.0
            NOR_NTC_A2_g2f = 0.0
            NOR_NTC_A2_qf = 0.0
            NOR_NTC_A2_qtf = 0.0
            NOR_NTC_equ_g1s = 1.1
            NOR_NTC_equ_g2s = 1.5
            NOR_NTC_equ_qs = 1.5
            NOR_NTC_equ_qts = 1.35
            ' This is the single value that differs from the tabaz = 1 block (1.35 there).
            NOR_NTC_A1_g1s = 1.3
            NOR_NTC_A1_g2s = 1.5
            NOR_NTC_A1_qs = 1.5
            NOR_NTC_A1_qts = 1.35
            NOR_NTC_A2_g1s = 1.0
            NOR_NTC_A2_g2s = 1.3
            NOR_NTC_A2_qs = 1.3
            NOR_NTC_A2_qts = 1.15
        End If

        'valori default tabella terreni
        NOR_NTC_M1_c = 1.0
        ' Every tabaz value shares the code from here down. Row M1 leaves all four soil entries at
        ' 1.0, while M2 uses 1.25 for c, phi and k0, and 1.4 for su.
        NOR_NTC_M1_phi = 1.0
        NOR_NTC_M1_su = 1.0
        NOR_NTC_M1_k0 = 1.0
        NOR_NTC_M2_c = 1.25
        NOR_NTC_M2_phi = 1.25
        NOR_NTC_M2_su = 1.4
        NOR_NTC_M2_k0 = 1.25

        'valori default tabella resistenze
        NOR_NTC_R1_cap = 1.0
        ' Each group (cap, sco, rta) gets 1.0 for R1 and R2; R3 carries the only value above 1.
        ' Only R3 has apr and ape, and only R2 has sg.
        NOR_NTC_R2_cap = 1.0
        NOR_NTC_R3_cap = 1.4
        NOR_NTC_R1_sco = 1.0
        NOR_NTC_R2_sco = 1.0
        NOR_NTC_R3_sco = 1.1
        NOR_NTC_R1_rta = 1.0
        NOR_NTC_R2_rta = 1.0
        NOR_NTC_R3_rta = 1.4
        NOR_NTC_R3_apr = 1.1
        NOR_NTC_R3_ape = 1.2
        NOR_NTC_R2_sg = 1.1
        ' Each pain, patr and paec group is a b/sc/st triple for R1 to R3. R1 is always 1.0, and
        ' st is never lower than sc in any triple.
        NOR_NTC_R1_pain_b = 1.0
        NOR_NTC_R1_pain_sc = 1.0
        NOR_NTC_R1_pain_st = 1.0
        NOR_NTC_R2_pain_b = 1.45
        NOR_NTC_R2_pain_sc = 1.45
        NOR_NTC_R2_pain_st = 1.6
        NOR_NTC_R3_pain_b = 1.15
        NOR_NTC_R3_pain_sc = 1.15
        NOR_NTC_R3_pain_st = 1.25
        NOR_NTC_R1_patr_b = 1.0
        NOR_NTC_R1_patr_sc = 1.0
        NOR_NTC_R1_patr_st = 1.0
        ' In patr and paec, b differs from sc for R2 and R3 (1.7 against 1.45 here), unlike pain,
        ' where b equals sc.
        NOR_NTC_R2_patr_b = 1.7
        NOR_NTC_R2_patr_sc = 1.45
        NOR_NTC_R2_patr_st = 1.6
        NOR_NTC_R3_patr_b = 1.35
        NOR_NTC_R3_patr_sc = 1.15
        NOR_NTC_R3_patr_st = 1.25
        NOR_NTC_R1_paec_b = 1.0
        NOR_NTC_R1_paec_sc = 1.0
        NOR_NTC_R1_paec_st = 1.0
        NOR_NTC_R2_paec_b = 1.6
        NOR_NTC_R2_paec_sc = 1.45
        NOR_NTC_R2_paec_st = 1.6
        NOR_NTC_R3_paec_b = 1.3
        NOR_NTC_R3_paec_sc = 1.15
        NOR_NTC_R3_paec_st = 1.25
        ' pa_tr has a single value per row, not a b/sc/st triple: 1.0, 1.6 and 1.3 for R1, R2 and
        ' R3.
        NOR_NTC_R1_pa_tr = 1.0
        NOR_NTC_R2_pa_tr = 1.6
        NOR_NTC_R3_pa_tr = 1.3

        'valori default tabella pendii
        NOR_NTC_csi3_pa = 1.7
        ' csi3 and csi4 come in pairs for pa and for a1 to a5. csi3 steps down from 1.8 at a1 to
        ' 1.6 at a5, and csi4 from 1.8 to 1.55.
        NOR_NTC_csi4_pa = 1.7
        NOR_NTC_csi3_a1 = 1.8
        NOR_NTC_csi4_a1 = 1.8
        NOR_NTC_csi3_a2 = 1.75
        NOR_NTC_csi4_a2 = 1.7
        NOR_NTC_csi3_a3 = 1.7
        NOR_NTC_csi4_a3 = 1.6
        NOR_NTC_csi3_a4 = 1.65
        NOR_NTC_csi4_a4 = 1.6
        NOR_NTC_csi3_a5 = 1.6
        NOR_NTC_csi4_a5 = 1.55

        'valori default tabella normativa comune
        NOR_NTC_Psi0_Categoria_A = 0.7
        ' Across the Psi0, Psi1 and Psi2 blocks, each entry keeps Psi0 >= Psi1 >= Psi2; for
        ' example, category A goes 0.7, 0.5, 0.3. Category H is 0.0 in all three blocks.
        NOR_NTC_Psi0_Categoria_B = 0.7
        NOR_NTC_Psi0_Categoria_C = 0.7
        NOR_NTC_Psi0_Categoria_D = 0.7
        NOR_NTC_Psi0_Categoria_E = 1.0
        NOR_NTC_Psi0_Categoria_F = 0.7
        NOR_NTC_Psi0_Categoria_G = 0.7
        NOR_NTC_Psi0_Categoria_H = 0.0
        ' Wind goes 0.6, 0.2, 0.0. Snow differs by the two altitude bands: 0.5/0.2/0.0 below and
        ' 0.7/0.5/0.2 above.
        NOR_NTC_Psi0_Vento = 0.6
        NOR_NTC_Psi0_Neve_min_1000m = 0.5
        NOR_NTC_Psi0_Neve_mag_1000m = 0.7
        NOR_NTC_Psi0_Variazioni_Termiche = 0.6
        NOR_NTC_Psi0_variabili_da_traffico_tandem = 0.75
        NOR_NTC_Psi0_variabili_da_traffico_distribuiti = 0.4
        NOR_NTC_Psi0_variabili_da_traffico_folla = 0.4

        'valori default tabella normativa comune
        NOR_NTC_Psi1_Categoria_A = 0.5
        ' Psi1 equals Psi0 for categories C, D and F and for all three traffic entries, and is
        ' lower for A, B, E and G.
        NOR_NTC_Psi1_Categoria_B = 0.5
        NOR_NTC_Psi1_Categoria_C = 0.7
        NOR_NTC_Psi1_Categoria_D = 0.7
        NOR_NTC_Psi1_Categoria_E = 0.9
        NOR_NTC_Psi1_Categoria_F = 0.7
        NOR_NTC_Psi1_Categoria_G = 0.5
        NOR_NTC_Psi1_Categoria_H = 0.0
        NOR_NTC_Psi1_Vento = 0.2
        NOR_NTC_Psi1_Neve_min_1000m = 0.2
        NOR_NTC_Psi1_Neve_mag_1000m = 0.5
        NOR_NTC_Psi1_Variazioni_Termiche = 0.5
        NOR_NTC_Psi1_variabili_da_traffico_tandem = 0.75
        NOR_NTC_Psi1_variabili_da_traffico_distribuiti = 0.4
        NOR_NTC_Psi1_variabili_da_traffico_folla = 0.4

        'valori default tabella normativa comune
        NOR_NTC_Psi2_Categoria_A = 0.3
        ' Every non-category entry except snow above 1000 m drops to 0.0 in Psi2.
        NOR_NTC_Psi2_Categoria_B = 0.3
        NOR_NTC_Psi2_Categoria_C = 0.6
        NOR_NTC_Psi2_Categoria_D = 0.6
        NOR_NTC_Psi2_Categoria_E = 0.8
        NOR_NTC_Psi2_Categoria_F = 0.6
        NOR_NTC_Psi2_Categoria_G = 0.3
        NOR_NTC_Psi2_Categoria_H = 0.0
        NOR_NTC_Psi2_Vento = 0.0
        NOR_NTC_Psi2_Neve_min_1000m = 0.0
        NOR_NTC_Psi2_Neve_mag_1000m = 0.2
        NOR_NTC_Psi2_Variazioni_Termiche = 0.0
        NOR_NTC_Psi2_variabili_da_traffico_tandem = 0.0
        NOR_NTC_Psi2_variabili_da_traffico_distribuiti = 0.0
        NOR_NTC_Psi2_variabili_da_traffico_folla = 0.0

        'valori default tabella normativa comune
        NOR_NTC_ltenc_k1 = 0.6
        ' The ltenc and fessl values are written only by this routine and kept by
        ' valori_unitari_parametriNTC08, so they survive a later reset to unit factors.
        NOR_NTC_ltenc_k2 = 0.45
        NOR_NTC_ltenc_k3 = 0.8
        NOR_NTC_fessl_ordi_freq = 0.04
        NOR_NTC_fessl_ordi_qper = 0.03
        NOR_NTC_fessl_aggr_freq = 0.03
        NOR_NTC_fessl_aggr_qper = 0.02
        NOR_NTC_fessl_moag_freq = 0.02
        NOR_NTC_fessl_moag_qper = 0.02

    End Sub

    ''' <summary>
    ''' Sets every action, soil, resistance, slope and Psi field to 1.0, including the Psi entries
    ''' for category H, which are 0.0 by default. NOR_NTC_appro and the ltenc and fessl fields are
    ''' not touched, so they keep whatever an earlier call left.
    ''' </summary>
    Public Sub valori_unitari_parametriNTC08()
        ' The ...f factors that are 0.0 or 0.9 by default become 1.0 here as well, so every row is
        ' treated the same way.
        NOR_NTC_equ_g1f = 1.0
        NOR_NTC_equ_g2f = 1.0
        NOR_NTC_equ_qf = 1.0
        NOR_NTC_equ_qtf = 1.0
        NOR_NTC_A1_g1f = 1.0
        NOR_NTC_A1_g2f = 1.0
        NOR_NTC_A1_qf = 1.0
        NOR_NTC_A1_qtf = 1.0
        NOR_NTC_A2_g1f = 1.0
        NOR_NTC_A2_g2f = 1.0
        NOR_NTC_A2_qf = 1.0
        NOR_NTC_A2_qtf = 1.0
        NOR_NTC_equ_g1s = 1.0
        NOR_NTC_equ_g2s = 1.0
        NOR_NTC_equ_qs = 1.0
        NOR_NTC_equ_qts = 1.0
        NOR_NTC_A1_g1s = 1.0
        NOR_NTC_A1_g2s = 1.0
        NOR_NTC_A1_qs = 1.0
        NOR_NTC_A1_qts = 1.0
        NOR_NTC_A2_g1s = 1.0
        NOR_NTC_A2_g2s = 1.0
        NOR_NTC_A2_qs = 1.0
        NOR_NTC_A2_qts = 1.0
        ' Row M2 also drops to 1.0, so after this call M1 and M2 hold identical values.
        NOR_NTC_M1_c = 1.0
        NOR_NTC_M1_phi = 1.0
        NOR_NTC_M1_su = 1.0
        NOR_NTC_M1_k0 = 1.0
        NOR_NTC_M2_c = 1.0
        NOR_NTC_M2_phi = 1.0
        NOR_NTC_M2_su = 1.0
        NOR_NTC_M2_k0 = 1.0
        ' Every R entry that the default routine writes is written here too, with the same names
        ' and nothing extra.
        NOR_NTC_R1_cap = 1.0
        NOR_NTC_R2_cap = 1.0
        NOR_NTC_R3_cap = 1.0
        NOR_NTC_R1_sco = 1.0
        NOR_NTC_R2_sco = 1.0
        NOR_NTC_R3_sco = 1.0
        NOR_NTC_R1_rta = 1.0
        NOR_NTC_R2_rta = 1.0
        NOR_NTC_R3_rta = 1.0
        NOR_NTC_R3_apr = 1.0
        NOR_NTC_R3_ape = 1.0
        NOR_NTC_R2_sg = 1.0
        NOR_NTC_R1_pain_b = 1.0
        NOR_NTC_R1_pain_sc = 1.0
        NOR_NTC_R1_pain_st = 1.0
        NOR_NTC_R2_pain_b = 1.0
        NOR_NTC_R2_pain_sc = 1.0
        NOR_NTC_R2_pain_st = 1.0
        NOR_NTC_R3_pain_b = 1.0
        NOR_NTC_R3_pain_sc = 1.0
        NOR_NTC_R3_pain_st = 1.0
        NOR_NTC_R1_patr_b = 1.0
        NOR_NTC_R1_patr_sc = 1.0
        NOR_NTC_R1_patr_st = 1.0
        NOR_NTC_R2_patr_b = 1.0
        NOR_NTC_R2_patr_sc = 1.0
        NOR_NTC_R2_patr_st = 1.0
        NOR_NTC_R3_patr_b = 1.0
        NOR_NTC_R3_patr_sc = 1.0
        NOR_NTC_R3_patr_st = 1.0
        NOR_NTC_R1_paec_b = 1.0
        NOR_NTC_R1_paec_sc = 1.0
        NOR_NTC_R1_paec_st = 1.0
        NOR_NTC_R2_paec_b = 1.0
        NOR_NTC_R2_paec_sc = 1.0
        NOR_NTC_R2_paec_st = 1.0
        NOR_NTC_R3_paec_b = 1.0
        NOR_NTC_R3_paec_sc = 1.0
        NOR_NTC_R3_paec_st = 1.0
        NOR_NTC_R1_pa_tr = 1.0
        NOR_NTC_R2_pa_tr = 1.0
        NOR_NTC_R3_pa_tr = 1.0
        NOR_NTC_csi3_pa = 1.0
        NOR_NTC_csi4_pa = 1.0
        NOR_NTC_csi3_a1 = 1.0
        NOR_NTC_csi4_a1 = 1.0
        NOR_NTC_csi3_a2 = 1.0
        NOR_NTC_csi4_a2 = 1.0
        NOR_NTC_csi3_a3 = 1.0
        NOR_NTC_csi4_a3 = 1.0
        NOR_NTC_csi3_a4 = 1.0
        NOR_NTC_csi4_a4 = 1.0
        NOR_NTC_csi3_a5 = 1.0
        NOR_NTC_csi4_a5 = 1.0
        ' After this call, the Psi0, Psi1 and Psi2 blocks are all 1.0, so each of them matches
        ' Psi0 for category E and none of them matches the defaults for category H.
        NOR_NTC_Psi0_Categoria_A = 1.0
        NOR_NTC_Psi0_Categoria_B = 1.0
        NOR_NTC_Psi0_Categoria_C = 1.0
        NOR_NTC_Psi0_Categoria_D = 1.0
        NOR_NTC_Psi0_Categoria_E = 1.0
        NOR_NTC_Psi0_Categoria_F = 1.0
        NOR_NTC_Psi0_Categoria_G = 1.0
        NOR_NTC_Psi0_Categoria_H = 1.0
        NOR_NTC_Psi0_Vento = 1.0
        NOR_NTC_Psi0_Neve_min_1000m = 1.0
        NOR_NTC_Psi0_Neve_mag_1000m = 1.0
        NOR_NTC_Psi0_Variazioni_Termiche = 1.0
        NOR_NTC_Psi0_variabili_da_traffico_tandem = 1.0
        NOR_NTC_Psi0_variabili_da_traffico_distribuiti = 1.0
        NOR_NTC_Psi0_variabili_da_traffico_folla = 1.0
        NOR_NTC_Psi1_Categoria_A = 1.0
        NOR_NTC_Psi1_Categoria_B = 1.0
        NOR_NTC_Psi1_Categoria_C = 1.0
        NOR_NTC_Psi1_Categoria_D = 1.0
        NOR_NTC_Psi1_Categoria_E = 1.0
        NOR_NTC_Psi1_Categoria_F = 1.0
        NOR_NTC_Psi1_Categoria_G = 1.0
        NOR_NTC_Psi1_Categoria_H = 1.0
        NOR_NTC_Psi1_Vento = 1.0
        NOR_NTC_Psi1_Neve_min_1000m = 1.0
        NOR_NTC_Psi1_Neve_mag_1000m = 1.0
        NOR_NTC_Psi1_Variazioni_Termiche = 1.0
        NOR_NTC_Psi1_variabili_da_traffico_tandem = 1.0
        NOR_NTC_Psi1_variabili_da_traffico_distribuiti = 1.0
        NOR_NTC_Psi1_variabili_da_traffico_folla = 1.0
        NOR_NTC_Psi2_Categoria_A = 1.0
        NOR_NTC_Psi2_Categoria_B = 1.0
        NOR_NTC_Psi2_Categoria_C = 1.0
        NOR_NTC_Psi2_Categoria_D = 1.0
        NOR_NTC_Psi2_Categoria_E = 1.0
        NOR_NTC_Psi2_Categoria_F = 1.0
        NOR_NTC_Psi2_Categoria_G = 1.0
        NOR_NTC_Psi2_Categoria_H = 1.0
        NOR_NTC_Psi2_Vento = 1.0
        NOR_NTC_Psi2_Neve_min_1000m = 1.0
        NOR_NTC_Psi2_Neve_mag_1000m = 1.0
        NOR_NTC_Psi2_Variazioni_Termiche = 1.0
        NOR_NTC_Psi2_variabili_da_traffico_tandem = 1.0
        NOR_NTC_Psi2_variabili_da_traffico_distribuiti = 1.0
        NOR_NTC_Psi2_variabili_da_traffico_folla = 1.0
    End Sub

    'preimposta al valore di default i parametri di verifica EC
    Public Sub valori_default_parametriEC()

        ' Takes no table selector, unlike the NTC routine, and always resets the EC approach on
        ' each call.
        NOR_EC_appro = ApprocciEC.approccio1

        'valori default tabella azioni
        NOR_EC_equ_g1f = 0.9
        ' In each EC action row, g2 takes the same value as g1 in both the ...f and ...s sets: 0.9
        ' and 1.1 for equ, 1.0 and 1.35 for A1, 1.0 and 1.0 for A2. The NTC rows set g2 apart from
        ' g1.
        NOR_EC_equ_g2f = 0.9
        NOR_EC_equ_qf = 0.0
        NOR_EC_equ_qtf = 0.0
        NOR_EC_A1_g1f = 1.0
        NOR_EC_A1_g2f = 1.0
        NOR_EC_A1_qf = 0.0
        NOR_EC_A1_qtf = 0.0
        NOR_EC_A2_g1f = 1.0
        NOR_EC_A2_g2f = 1.0
        NOR_EC_A2_qf = 0.0
        NOR_EC_A2_qtf = 0.0
        NOR_EC_equ_g1s = 1.1
        NOR_EC_equ_g2s = 1.1
        NOR_EC_equ_qs = 1.5
        NOR_EC_equ_qts = 1.35
        NOR_EC_A1_g1s = 1.35
        NOR_EC_A1_g2s = 1.35
        NOR_EC_A1_qs = 1.5
        NOR_EC_A1_qts = 1.35
        NOR_EC_A2_g1s = 1.0
        NOR_EC_A2_g2s = 1.0
        NOR_EC_A2_qs = 1.3
        NOR_EC_A2_qts = 1.15

        'valori default tabella terreni
        NOR_EC_equ_c = 1.25
        ' EC adds an equ soil row absent from the NTC tables. Its four values repeat those of M2
        ' (1.25, 1.25, 1.4, 1.25).
        NOR_EC_equ_phi = 1.25
        NOR_EC_equ_su = 1.4
        NOR_EC_equ_k0 = 1.25
        NOR_EC_M1_c = 1.0
        NOR_EC_M1_phi = 1.0
        NOR_EC_M1_su = 1.0
        NOR_EC_M1_k0 = 1.0
        NOR_EC_M2_c = 1.25
        NOR_EC_M2_phi = 1.25
        NOR_EC_M2_su = 1.4
        NOR_EC_M2_k0 = 1.25

        'valori default tabella resistenze
        NOR_EC_R1_cap = 1.0
        ' Here the value above 1 sits in R2 (1.4, 1.1, 1.4) and R3 stays at 1.0, the reverse of
        ' the NTC layout.
        NOR_EC_R2_cap = 1.4
        NOR_EC_R3_cap = 1.0
        NOR_EC_R1_sco = 1.0
        NOR_EC_R2_sco = 1.1
        NOR_EC_R3_sco = 1.0
        NOR_EC_R1_rta = 1.0
        NOR_EC_R2_rta = 1.4
        NOR_EC_R3_rta = 1.0
        ' apr, ape and sg exist for R1 to R4 (sg for R1 to R3 only), each with its own value,
        ' where NTC keeps a single entry.
        NOR_EC_R1_apr = 1.1
        NOR_EC_R2_apr = 1.1
        NOR_EC_R3_apr = 1.0
        NOR_EC_R4_apr = 1.1
        NOR_EC_R1_ape = 1.1
        NOR_EC_R2_ape = 1.1
        NOR_EC_R3_ape = 1.0
        NOR_EC_R4_ape = 1.1
        NOR_EC_R1_sg = 1.0
        NOR_EC_R2_sg = 1.1
        NOR_EC_R3_sg = 1.0
        ' The pain, patr and paec triples add an R4 row, which holds the highest value in each
        ' group, up to 1.6.
        NOR_EC_R1_pain_b = 1.0
        NOR_EC_R1_pain_sc = 1.0
        NOR_EC_R1_pain_st = 1.25
        NOR_EC_R2_pain_b = 1.1
        NOR_EC_R2_pain_sc = 1.1
        NOR_EC_R2_pain_st = 1.15
        NOR_EC_R3_pain_b = 1.0
        NOR_EC_R3_pain_sc = 1.0
        NOR_EC_R3_pain_st = 1.1
        NOR_EC_R4_pain_b = 1.3
        NOR_EC_R4_pain_sc = 1.3
        NOR_EC_R4_pain_st = 1.6
        NOR_EC_R1_patr_b = 1.25
        NOR_EC_R1_patr_sc = 1.0
        NOR_EC_R1_patr_st = 1.25
        NOR_EC_R2_patr_b = 1.1
        NOR_EC_R2_patr_sc = 1.1
        NOR_EC_R2_patr_st = 1.15
        NOR_EC_R3_patr_b = 1.0
        NOR_EC_R3_patr_sc = 1.0
        NOR_EC_R3_patr_st = 1.1
        NOR_EC_R4_patr_b = 1.6
        NOR_EC_R4_patr_sc = 1.3
        NOR_EC_R4_patr_st = 1.6
        NOR_EC_R1_paec_b = 1.1
        NOR_EC_R1_paec_sc = 1.0
        NOR_EC_R1_paec_st = 1.25
        NOR_EC_R2_paec_b = 1.1
        NOR_EC_R2_paec_sc = 1.1
        NOR_EC_R2_paec_st = 1.15
        NOR_EC_R3_paec_b = 1.0
        NOR_EC_R3_paec_sc = 1.0
        NOR_EC_R3_paec_st = 1.1
        NOR_EC_R4_paec_b = 1.45
        NOR_EC_R4_paec_sc = 1.3
        NOR_EC_R4_paec_st = 1.6
        ' pa_tr is 1.0 in all four EC rows, while NTC uses 1.6 and 1.3 for R2 and R3.
        NOR_EC_R1_pa_tr = 1.0
        NOR_EC_R2_pa_tr = 1.0
        NOR_EC_R3_pa_tr = 1.0
        NOR_EC_R4_pa_tr = 1.0

        'valori default tabella pendii
        NOR_EC_csi3_pa = 1.4
        ' pa is 1.4 for both csi3 and csi4, where NTC uses 1.7. The values for a1 to a5 match the
        ' NTC ones.
        NOR_EC_csi4_pa = 1.4
        NOR_EC_csi3_a1 = 1.8
        NOR_EC_csi4_a1 = 1.8
        NOR_EC_csi3_a2 = 1.75
        NOR_EC_csi4_a2 = 1.7
        NOR_EC_csi3_a3 = 1.7
        NOR_EC_csi4_a3 = 1.6
        NOR_EC_csi3_a4 = 1.65
        NOR_EC_csi4_a4 = 1.6
        NOR_EC_csi3_a5 = 1.6
        NOR_EC_csi4_a5 = 1.55

        'valori default tabella normativa comune
        NOR_EC_Psi0_Categoria_A = 0.7
        ' The EC Psi0, Psi1 and Psi2 blocks repeat the NTC values entry by entry, with one
        ' exception: Psi0 for crowd traffic is 0.0 here, against 0.4 in NTC.
        NOR_EC_Psi0_Categoria_B = 0.7
        NOR_EC_Psi0_Categoria_C = 0.7
        NOR_EC_Psi0_Categoria_D = 0.7
        NOR_EC_Psi0_Categoria_E = 1.0
        NOR_EC_Psi0_Categoria_F = 0.7
        NOR_EC_Psi0_Categoria_G = 0.7
        NOR_EC_Psi0_Categoria_H = 0.0
        NOR_EC_Psi0_Vento = 0.6
        NOR_EC_Psi0_Neve_min_1000m = 0.5
        NOR_EC_Psi0_Neve_mag_1000m = 0.7
        NOR_EC_Psi0_Variazioni_Termiche = 0.6
        NOR_EC_Psi0_variabili_da_traffico_tandem = 0.75
        NOR_EC_Psi0_variabili_da_traffico_distribuiti = 0.4
        NOR_EC_Psi0_variabili_da_traffico_folla = 0.0

        'valori default tabella normativa comune
        NOR_EC_Psi1_Categoria_A = 0.5
        NOR_EC_Psi1_Categoria_B = 0.5
        NOR_EC_Psi1_Categoria_C = 0.7
        NOR_EC_Psi1_Categoria_D = 0.7
        NOR_EC_Psi1_Categoria_E = 0.9
        NOR_EC_Psi1_Categoria_F = 0.7
        NOR_EC_Psi1_Categoria_G = 0.5
        NOR_EC_Psi1_Categoria_H = 0.0
        NOR_EC_Psi1_Vento = 0.2
        NOR_EC_Psi1_Neve_min_1000m = 0.2
        NOR_EC_Psi1_Neve_mag_1000m = 0.5
        NOR_EC_Psi1_Variazioni_Termiche = 0.5
        NOR_EC_Psi1_variabili_da_traffico_tandem = 0.75
        NOR_EC_Psi1_variabili_da_traffico_distribuiti = 0.4
        NOR_EC_Psi1_variabili_da_traffico_folla = 0.4

        'valori default tabella normativa comune
        NOR_EC_Psi2_Categoria_A = 0.3
        NOR_EC_Psi2_Categoria_B = 0.3
        NOR_EC_Psi2_Categoria_C = 0.6
        NOR_EC_Psi2_Categoria_D = 0.6
        NOR_EC_Psi2_Categoria_E = 0.8
        NOR_EC_Psi2_Categoria_F = 0.6
        NOR_EC_Psi2_Categoria_G = 0.3
        NOR_EC_Psi2_Categoria_H = 0.0
        NOR_EC_Psi2_Vento = 0.0
        NOR_EC_Psi2_Neve_min_1000m = 0.0
        NOR_EC_Psi2_Neve_mag_1000m = 0.2
        NOR_EC_Psi2_Variazioni_Termiche = 0.0
        NOR_EC_Psi2_variabili_da_traffico_tandem = 0.0
        NOR_EC_Psi2_variabili_da_traffico_distribuiti = 0.0
        NOR_EC_Psi2_variabili_da_traffico_folla = 0.0

        'valori default tabella normativa comune
        NOR_EC_ltenc_k1 = 0.6
        ' The ltenc values match NTC, but the EC fessl values differ from NTC: 0.02/0.04,
        ' 0.02/0.03 and 0.0/0.03 for the ordi, aggr and moag freq/qper pairs.
        NOR_EC_ltenc_k2 = 0.45
        NOR_EC_ltenc_k3 = 0.8
        NOR_EC_fessl_ordi_freq = 0.02
        NOR_EC_fessl_ordi_qper = 0.04
        NOR_EC_fessl_aggr_freq = 0.02
        NOR_EC_fessl_aggr_qper = 0.03
        NOR_EC_fessl_moag_freq = 0.0
        NOR_EC_fessl_moag_qper = 0.03

    End Sub


End Module
End Namespace

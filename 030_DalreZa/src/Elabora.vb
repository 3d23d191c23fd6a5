' Runs a set of soil-test correlation calculations over a list of depth points and shows their
' progress, and the user can confirm only when the run is finished. On load the form disables c_ok
' and starts a one-shot timer, and the timer hands the work to EseguiCalcolo. EseguiCalcolo builds
' the point list gs_risz with its length gs_numris, sizes c_barra from the enabled options, clears
' the shared flags and calls the Calcola routines that match gs_punpro. Each routine fills shared
' gs_ arrays point by point, logs to c_listamsg and advances c_barra. Most routines end with an
' average of the positive results.
Imports MideVan

''' <summary>
''' The form takes no input of its own. It reads and writes only shared gs_ variables. EseguiCalcolo
''' enables c_ok only on its last line, so the OK result from c_ok_Click means a full pass over the
''' selected routines has ended. On the early exits in EseguiCalcolo the button stays disabled and
''' no OK result can be produced through it.
''' </summary>
Public Class Elabora

    ''' <summary>
    ''' The DPI scaling call must stay after InitializeComponent. It acts on the form through Me,
    ''' and the controls it scales are created in InitializeComponent, so calling it earlier would
    ''' find no controls to adjust.
    ''' </summary>
    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

        'Adatta la Grafica per eventuali DPI (96 per default)
        WGui.ScalaFontDpi(Me, 96)
    End Sub


    ''' <summary>
    ''' Load does not run the calculation itself. Load fires before the form is first shown, so long
    ''' work here would keep the window from appearing. Disabling c_ok and starting Timer1 lets the
    ''' message loop show the form first, and Timer1_Tick then starts EseguiCalcolo. c_ok stays
    ''' disabled until that run reaches its end.
    ''' </summary>
    Private Sub Elabora_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        c_ok.Enabled = False
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Builds the depth points, sizes the progress bar and then runs the calculation routines for
    ''' gs_punpro, in that order. The routines loop over gs_risz(0 .. gs_numris - 1), and every
    ''' enabled method block moves c_barra.Value up by one. Maximum must therefore be set from the
    ''' same options before any routine runs. The method returns early, with c_ok still disabled, in
    ''' two cases: when stratum points cannot be built, or when gs_punpro is not spt, cpt or dp.
    ''' </summary>
    Private Sub EseguiCalcolo()

        ' Holds the number of enabled method blocks that will each advance c_barra by one. When no
        ' branch below assigns it, it keeps the Integer default of 0.
        Dim numcalcoli As Integer

        ' Called before the stratum check, so it runs even on the path that exits right after the
        ' message box.
        AzzeraRisultati()

        Dim i As Integer
        Dim minspt, maxspt As Double

        ' There are two ways of choosing the points. When gs_pundov equals TipoOrizz.cpass, the
        ' points come from the strata, two per stratum. Otherwise they are spaced gs_pascal apart,
        ' starting from the first top value gs_quosup(0) and going down.
        If gs_pundov = TipoOrizz.cpass Then
            ' With one stratum or none, the method shows the message and returns before c_barra or
            ' any routine is touched. c_ok is never enabled on this path.
            If gs_nrostr <= 1 Then
                MessageBox.Show("Calcolo non eseguibile a centro strato, scegliere ""a passo costante""", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                ' Stratum i fills slots 2*i and 2*i + 1, so gs_numris is twice gs_nrostr. For
                ' example, gs_nrostr = 3 gives gs_numris = 6, with strata 0, 1 and 2 in slots 0-1,
                ' 2-3 and 4-5. gs_risz must have room for that many entries.
                gs_numris = 2 * gs_nrostr
                For i = 0 To gs_nrostr - 1
                    ' The even slot takes the stratum's gs_quosup value unchanged.
                    gs_risz(2 * i) = gs_quosup(i)
                    ' The odd slot lies half of StratoAltezza below the even one. StratoAltezza
                    ' receives the stratum index and gs_quosup(i) - gs_hultst. For example,
                    ' gs_quosup(i) = -2.0 and a StratoAltezza result of 3.0 give -2.0 - 1.5 =
                    ' -3.5.
                    gs_risz((2 * i) + 1) = gs_quosup(i) - (0.5 * StratoAltezza(i, gs_quosup(i) - gs_hultst))
                Next
            End If
        Else
            ' In the constant-step branch, minspt is the top value and maxspt the bottom one. The
            ' number of points is their difference divided by gs_pascal.
            minspt = gs_quosup(0)
            ' For spt, the bottom is the lower of two values: the last gs_zspt minus 0.45, and the
            ' top minus the total strata height. For example, gs_quosup(0) = 0, a last gs_zspt of
            ' -8.0 and StratiAltezzaTotale = 12 give Math.Min(-8.45, -12) = -12. gs_numspt must be
            ' at least 1, otherwise the index -1 raises IndexOutOfRangeException.
            If gs_punpro = TipoProva.spt Then
                maxspt = Math.Min(gs_zspt(gs_numspt - 1) - 0.45, gs_quosup(0) - StratiAltezzaTotale)
            ElseIf gs_punpro = TipoProva.cpt Then
                maxspt = Math.Min(gs_zcpt(gs_numcpt - 1), gs_quosup(0) - StratiAltezzaTotale)
            ElseIf gs_punpro = TipoProva.dp Then
                maxspt = Math.Min(gs_zdp(gs_numdp - 1), gs_quosup(0) - StratiAltezzaTotale)
            Else
                maxspt = StratiAltezzaTotale
            End If
            ' Ceiling rounds the count up, so a partial last step still gets a point. For example,
            ' a span of 0 - (-10.2) = 10.2 with gs_pascal = 0.5 gives 20.4, rounded up to 21
            ' points. With a nonzero span, a gs_pascal of 0 makes the Double quotient infinite,
            ' and CInt then raises OverflowException.
            gs_numris = CInt(Math.Ceiling((minspt - maxspt) / gs_pascal))
            For i = 0 To gs_numris - 1
                ' Points go down from gs_quosup(0) in steps of gs_pascal. With the numbers above
                ' they are 0, -0.5, -1.0 and so on down to -10.0, for i = 0 to 20. The loop is
                ' bounded by the count and not by maxspt, so the last point can stay above maxspt.
                gs_risz(i) = gs_quosup(0) - (i * gs_pascal)
            Next
        End If

        ' The counting below mirrors, flag for flag, the blocks in the Calcola routines that
        ' advance c_barra. For spt all 43 flags are counted: 6 DR, 13 Fi, 8 E, 1 Eu, 3 G0, 4 Cu, 2
        ' M, 2 Vs and 4 liquefaction flags. If a routine gains a block that steps c_barra and no
        ' flag is added here, the Value can go past Maximum. ProgressBar then raises
        ' ArgumentOutOfRangeException.
        If gs_punpro = TipoProva.spt Then
            numcalcoli = 0
            If gs_spt_dr_skempt Then numcalcoli = numcalcoli + 1
            If gs_spt_dr_gibhol Then numcalcoli = numcalcoli + 1
            If gs_spt_dr_meyerh Then numcalcoli = numcalcoli + 1
            If gs_spt_dr_bazara Then numcalcoli = numcalcoli + 1
            If gs_spt_dr_cubish Then numcalcoli = numcalcoli + 1
            If gs_spt_dr_scmeze Then numcalcoli = numcalcoli + 1

            If gs_spt_fi_shifukrbs Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_shifukjnr Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_demello Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_peckhan Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_mitchel Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_hatuch Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_schmer75 Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_schmer78 Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_owaiwa Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_sowers Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_malcev Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_meyer1 Then numcalcoli = numcalcoli + 1
            If gs_spt_fi_meyer2 Then numcalcoli = numcalcoli + 1

            If gs_spt_e_stroud Then numcalcoli = numcalcoli + 1
            If gs_spt_e_burbur Then numcalcoli = numcalcoli + 1
            If gs_spt_e_jamiol Then numcalcoli = numcalcoli + 1
            If gs_spt_e_tornag Then numcalcoli = numcalcoli + 1
            If gs_spt_e_schmer Then numcalcoli = numcalcoli + 1
            If gs_spt_e_dapoll Then numcalcoli = numcalcoli + 1
            If gs_spt_e_scmenz Then numcalcoli = numcalcoli + 1
            If gs_spt_e_webb Then numcalcoli = numcalcoli + 1

            If gs_spt_eu_stroud Then numcalcoli = numcalcoli + 1

            If gs_spt_g_othagoto Then numcalcoli = numcalcoli + 1
            If gs_spt_g_ohsaiwas Then numcalcoli = numcalcoli + 1
            If gs_spt_g_crespvan Then numcalcoli = numcalcoli + 1

            If gs_spt_cu_terpeck Then numcalcoli = numcalcoli + 1
            If gs_spt_cu_dm7 Then numcalcoli = numcalcoli + 1
            If gs_spt_cu_sanglerat Then numcalcoli = numcalcoli + 1
            If gs_spt_cu_shioifu Then numcalcoli = numcalcoli + 1

            If gs_spt_m_farrent Then numcalcoli = numcalcoli + 1
            If gs_spt_m_menzmal Then numcalcoli = numcalcoli + 1

            If gs_spt_vs_ohtgot Then numcalcoli = numcalcoli + 1
            If gs_spt_vs_yosmot Then numcalcoli = numcalcoli + 1

            If gs_spt_liq_sid Then numcalcoli = numcalcoli + 1
            If gs_spt_liq_iwa Then numcalcoli = numcalcoli + 1
            If gs_spt_liq_see Then numcalcoli = numcalcoli + 1
            If gs_spt_liq_tok Then numcalcoli = numcalcoli + 1

        ElseIf gs_punpro = TipoProva.dp Then
            ' For the dp types dpsh, meardi, medleg and utente the spt routines run, so the spt
            ' flags are counted again except gs_spt_dr_cubish, which gives 42. CalcolaSptDr runs
            ' the cubish block only when gs_punpro is spt, so counting it here would make Maximum
            ' one step higher than the bar ever reaches.
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then
                numcalcoli = 0
                If gs_spt_dr_skempt Then numcalcoli = numcalcoli + 1
                If gs_spt_dr_gibhol Then numcalcoli = numcalcoli + 1
                If gs_spt_dr_meyerh Then numcalcoli = numcalcoli + 1
                If gs_spt_dr_bazara Then numcalcoli = numcalcoli + 1
                If gs_spt_dr_scmeze Then numcalcoli = numcalcoli + 1

                If gs_spt_fi_shifukrbs Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_shifukjnr Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_demello Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_peckhan Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_mitchel Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_hatuch Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_schmer75 Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_schmer78 Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_owaiwa Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_sowers Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_malcev Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_meyer1 Then numcalcoli = numcalcoli + 1
                If gs_spt_fi_meyer2 Then numcalcoli = numcalcoli + 1

                If gs_spt_e_stroud Then numcalcoli = numcalcoli + 1
                If gs_spt_e_burbur Then numcalcoli = numcalcoli + 1
                If gs_spt_e_jamiol Then numcalcoli = numcalcoli + 1
                If gs_spt_e_tornag Then numcalcoli = numcalcoli + 1
                If gs_spt_e_schmer Then numcalcoli = numcalcoli + 1
                If gs_spt_e_dapoll Then numcalcoli = numcalcoli + 1
                If gs_spt_e_scmenz Then numcalcoli = numcalcoli + 1
                If gs_spt_e_webb Then numcalcoli = numcalcoli + 1

                If gs_spt_eu_stroud Then numcalcoli = numcalcoli + 1

                If gs_spt_g_othagoto Then numcalcoli = numcalcoli + 1
                If gs_spt_g_ohsaiwas Then numcalcoli = numcalcoli + 1
                If gs_spt_g_crespvan Then numcalcoli = numcalcoli + 1

                If gs_spt_cu_terpeck Then numcalcoli = numcalcoli + 1
                If gs_spt_cu_dm7 Then numcalcoli = numcalcoli + 1
                If gs_spt_cu_sanglerat Then numcalcoli = numcalcoli + 1
                If gs_spt_cu_shioifu Then numcalcoli = numcalcoli + 1

                If gs_spt_m_farrent Then numcalcoli = numcalcoli + 1
                If gs_spt_m_menzmal Then numcalcoli = numcalcoli + 1

                If gs_spt_vs_ohtgot Then numcalcoli = numcalcoli + 1
                If gs_spt_vs_yosmot Then numcalcoli = numcalcoli + 1

                If gs_spt_liq_sid Then numcalcoli = numcalcoli + 1
                If gs_spt_liq_iwa Then numcalcoli = numcalcoli + 1
                If gs_spt_liq_see Then numcalcoli = numcalcoli + 1
                If gs_spt_liq_tok Then numcalcoli = numcalcoli + 1
            End If
        ElseIf gs_punpro = TipoProva.cpt Then
            ' For cpt the count covers 5 DR, 7 Fi, 4 E, 3 Su, 2 G, 2 M and 1 k0 flags. The two OCR
            ' flags are added only for the piezoc penetrometer, the same condition under which
            ' CalcolaCptOCR is called further down. The two tests must be changed together.
            numcalcoli = 0
            If gs_cpt_dr_baldi Then numcalcoli = numcalcoli + 1
            If gs_cpt_dr_jamiol Then numcalcoli = numcalcoli + 1
            If gs_cpt_dr_harman Then numcalcoli = numcalcoli + 1
            If gs_cpt_dr_schmer Then numcalcoli = numcalcoli + 1
            If gs_cpt_dr_lancel Then numcalcoli = numcalcoli + 1

            If gs_cpt_fi_schmert Then numcalcoli = numcalcoli + 1
            If gs_cpt_fi_kleven Then numcalcoli = numcalcoli + 1
            If gs_cpt_fi_robcam Then numcalcoli = numcalcoli + 1
            If gs_cpt_fi_durmit Then numcalcoli = numcalcoli + 1
            If gs_cpt_fi_caquot Then numcalcoli = numcalcoli + 1
            If gs_cpt_fi_koppej Then numcalcoli = numcalcoli + 1
            If gs_cpt_fi_debeer Then numcalcoli = numcalcoli + 1

            If gs_cpt_E_schmert Then numcalcoli = numcalcoli + 1
            If gs_cpt_E_jamiol Then numcalcoli = numcalcoli + 1
            If gs_cpt_E_debeer Then numcalcoli = numcalcoli + 1
            If gs_cpt_E_bowles Then numcalcoli = numcalcoli + 1

            If gs_cpt_Su_levbal Then numcalcoli = numcalcoli + 1
            If gs_cpt_su_agi77 Then numcalcoli = numcalcoli + 1
            If gs_cpt_su_lumeid Then numcalcoli = numcalcoli + 1

            If gs_cpt_G_mayrix Then numcalcoli = numcalcoli + 1
            If gs_cpt_G_imatom Then numcalcoli = numcalcoli + 1

            If gs_cpt_M_mitgard Then numcalcoli = numcalcoli + 1
            If gs_cpt_M_lumnchri Then numcalcoli = numcalcoli + 1

            If gs_punstru = TipoPenetrometroCPT.piezoc Then
                If gs_cpt_ocr_sully Then numcalcoli = numcalcoli + 1
                If gs_cpt_ocr_mayhol Then numcalcoli = numcalcoli + 1
            End If

            If gs_cpt_k0_kulmay Then numcalcoli = numcalcoli + 1

        End If

        ' For dph and dpl the bar counts depth points instead of methods, because CalcolaDpDr
        ' advances c_barra once per point. Every other case counts method blocks. A Maximum of 0,
        ' when nothing is enabled, is a valid setting, and the bar then stays empty.
        c_barra.Minimum = 0
        If gs_punpro = TipoProva.dp Then
            If gs_pundp = TipoDP.dph Or gs_pundp = TipoDP.dpl Then
                c_barra.Maximum = gs_numris
            Else
                c_barra.Maximum = numcalcoli
            End If
        Else
            c_barra.Maximum = numcalcoli
        End If


        Dim k As Integer

        ' Each branch clears its shared flags before its routines run, so any value they hold
        ' afterwards comes from this pass and not from an earlier one. The spt branch and the
        ' spt-based dp branch clear the same set, including the four gs_spt_siargilla entries at
        ' indices 0 to 3.
        If gs_punpro = TipoProva.spt Then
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
            For k = 0 To 3
                gs_spt_siargilla(k) = False
            Next

            ' The routines run one after another on the UI thread. Each one writes its own header
            ' and completion lines to c_listamsg, so the log lists the method groups in this
            ' order: DR, Fi, E, Eu, G0, Cu, M, liquefaction, Vs.
            CalcolaSptDr()
            CalcolaSptFi()
            CalcolaSptE()
            CalcolaSptEu()
            CalcolaSptG0()
            CalcolaSptCu()
            CalcolaSptM()
            CalcolaSptLiq()
            CalcolaSptVs()
        ElseIf gs_punpro = TipoProva.cpt Then
            ' The cpt flags are cleared for the same reason as the spt ones. The drbaldi and
            ' firobcam entries each have two flags, and both are cleared.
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
            gs_cpt_Ebowles_sisab = False
            gs_cpt_Mlumnch_sisab = False
            gs_cpt_Mmitgar_silit = False
            gs_cpt_Sulevbal_siarg = False
            gs_cpt_suagi77_siarg = False
            gs_cpt_sulumeid_siarg = False

            CalcolaCptDr()
            CalcolaCptFi()
            CalcolaCptE()
            CalcolaCptG()
            CalcolaCptSu()
            CalcolaCptM()
            ' CalcolaCptOCR runs only for the piezoc penetrometer. This matches the condition
            ' under which its two flags were added to numcalcoli, which keeps c_barra within
            ' Maximum.
            If gs_punstru = TipoPenetrometroCPT.piezoc Then
                CalcolaCptOCR()
            End If
            ' CalcolaCptk0 forms no average. It runs last and writes only gs_riscpt_k0_kulmay.
            CalcolaCptk0()
        ElseIf gs_punpro = TipoProva.dp Then
            ' The split is the same as in the counting above. The four dp types reuse the whole
            ' spt path, while dph and dpl use only CalcolaDpDr. Any other dp type matches neither
            ' branch: nothing runs, yet execution still reaches the line that enables c_ok.
            If gs_pundp = TipoDP.dpsh Or gs_pundp = TipoDP.meardi Or gs_pundp = TipoDP.medleg Or gs_pundp = TipoDP.utente Then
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
                For k = 0 To 3
                    gs_spt_siargilla(k) = False
                Next

                ' Same sequence as in the spt branch. Because gs_punpro is dp here, CalcolaSptDr
                ' skips its cubish block, in line with the count above.
                CalcolaSptDr()
                CalcolaSptFi()
                CalcolaSptE()
                CalcolaSptEu()
                CalcolaSptG0()
                CalcolaSptCu()
                CalcolaSptM()
                CalcolaSptLiq()
                CalcolaSptVs()
            ElseIf gs_pundp = TipoDP.dph Or gs_pundp = TipoDP.dpl Then
                ' CalcolaDpDr resets c_barra and steps it once per point, matching the Maximum of
                ' gs_numris set above.
                CalcolaDpDr()
            End If
        Else
            ' Any test type other than spt, cpt or dp leaves here after c_barra has been set up,
            ' so c_ok stays disabled.
            Exit Sub
        End If


        ' This is the only place c_ok is enabled, and it is reached only after the selected
        ' routines have all returned.
        c_ok.Enabled = True

    End Sub

    ''' <summary>
    ''' Stop comes first so that the tick fires only once. EseguiCalcolo calls Application.DoEvents
    ''' many times, and a running timer would deliver further ticks during those calls, which would
    ''' start the calculation again inside itself.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()

        ' Deleg.SubVoid wraps EseguiCalcolo, which takes no arguments. Tick is raised on the UI
        ' thread, so Me.Invoke runs the method at once on that thread and returns only after it
        ' has finished.
        Dim invoker As New Deleg.SubVoid(AddressOf EseguiCalcolo)
        Me.Invoke(invoker)

    End Sub

    ''' <summary>
    ''' Runs each enabled DR method over all points, then averages them. Every block follows one
    ''' pattern: a header line, then one Try per point, so a point that throws is logged and stored
    ''' as 0 while the loop goes on. After all points the block makes one c_barra step and calls
    ''' Application.DoEvents so the list and the bar repaint between methods.
    ''' </summary>
    Private Sub CalcolaSptDr()
        Dim i, conta As Integer

        If gs_spt_dr_skempt Then
            c_listamsg.Items.Add("*** CALCOLO DR CON SKEMPTON ***")
            For i = 0 To gs_numris - 1
                Try
                    ' The only argument is the depth point gs_risz(i). Each result array is
                    ' indexed like gs_risz, so entry i belongs to point i, and the arrays need at
                    ' least gs_numris entries.
                    gs_risspt_dr_skempt(i) = ModuleSPT.SptDrSkempton(gs_risz(i))
                Catch ex As Exception
                    ' The exception text is added with a two-space indent, so it appears under the
                    ' header of the method that failed.
                    c_listamsg.Items.Add("  " & ex.Message)
                    ' Zero also serves as the failure marker. The average at the end sums only
                    ' values above 0, so a failed point drops out and does not pull the mean down.
                    gs_risspt_dr_skempt(i) = 0
                End Try
            Next
            ' c_barra moves one step per method and not per point. This is the unit that
            ' numcalcoli counted in EseguiCalcolo.
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            ' DoEvents processes pending paint and input messages, so the new log lines and the
            ' bar position show up while the remaining methods run. c_ok is still disabled at this
            ' point.
            Application.DoEvents()
        End If

        If gs_spt_dr_gibhol Then
            c_listamsg.Items.Add("*** CALCOLO DR CON GIBBS E HOLTS ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_dr_gibhol(i) = ModuleSPT.SptDrGibbsHolts(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_dr_gibhol(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        If gs_spt_dr_meyerh Then
            c_listamsg.Items.Add("*** CALCOLO DR CON MEYERHOF ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_dr_meyerh(i) = ModuleSPT.SptDrMeyerhof(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_dr_meyerh(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_dr_bazara Then
            c_listamsg.Items.Add("*** CALCOLO DR CON BAZARAA ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_dr_bazara(i) = ModuleSPT.SptDrBazaraa(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_dr_bazara(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        ' Only this block also requires gs_punpro = spt, so it is skipped when dp reuses the
        ' routine. The dp count in EseguiCalcolo leaves out gs_spt_dr_cubish for the same reason.
        If gs_spt_dr_cubish And gs_punpro = TipoProva.spt Then
            c_listamsg.Items.Add("*** CALCOLO DR CON CUBRINOWSKI E ISCHIARA ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_dr_cubish(i) = ModuleSPT.SptDrCubiSh(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_dr_cubish(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        If gs_spt_dr_scmeze Then
            c_listamsg.Items.Add("*** CALCOLO DR CON SCHULTZE E MEZEMBACH ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_dr_scmeze(i) = ModuleSPT.SptDrSchuMezebach(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_dr_scmeze(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        ' The average takes only enabled methods whose value at the point is positive. For
        ' example, skempt 40, meyerh 0 after an exception and bazara 60, all enabled, give conta =
        ' 2 and (40 + 60) / 2 = 50.
        c_listamsg.Items.Add(("*** CALCOLO DR MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_risspt_dr_medio(i) = 0
            conta = 0
            ' Both the value and the flag are tested. This routine does not write the array of a
            ' disabled method in this run, so only the flag keeps whatever that array holds out of
            ' the sum.
            If gs_risspt_dr_skempt(i) > 0 And gs_spt_dr_skempt Then
                gs_risspt_dr_medio(i) = gs_risspt_dr_medio(i) + gs_risspt_dr_skempt(i)
                conta = conta + 1
            End If
            If gs_risspt_dr_gibhol(i) > 0 And gs_spt_dr_gibhol Then
                gs_risspt_dr_medio(i) = gs_risspt_dr_medio(i) + gs_risspt_dr_gibhol(i)
                conta = conta + 1
            End If
            If gs_risspt_dr_meyerh(i) > 0 And gs_spt_dr_meyerh Then
                gs_risspt_dr_medio(i) = gs_risspt_dr_medio(i) + gs_risspt_dr_meyerh(i)
                conta = conta + 1
            End If
            If gs_risspt_dr_bazara(i) > 0 And gs_spt_dr_bazara Then
                gs_risspt_dr_medio(i) = gs_risspt_dr_medio(i) + gs_risspt_dr_bazara(i)
                conta = conta + 1
            End If
            If gs_risspt_dr_cubish(i) > 0 And gs_spt_dr_cubish Then
                gs_risspt_dr_medio(i) = gs_risspt_dr_medio(i) + gs_risspt_dr_cubish(i)
                conta = conta + 1
            End If
            If gs_risspt_dr_scmeze(i) > 0 And gs_spt_dr_scmeze Then
                gs_risspt_dr_medio(i) = gs_risspt_dr_medio(i) + gs_risspt_dr_scmeze(i)
                conta = conta + 1
            End If
            ' The division is guarded, so a point with no usable value keeps 0 and does not become
            ' NaN from 0 / 0.
            If conta > 0 Then gs_risspt_dr_medio(i) = gs_risspt_dr_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
    End Sub

    ''' <summary>
    ''' Same per-method pattern and positive-only average as CalcolaSptDr, over thirteen Fi methods.
    ''' f1 and f2 are used only by the SptFiHatUch block.
    ''' </summary>
    Private Sub CalcolaSptFi()
        Dim i, conta As Integer
        Dim f1, f2 As Double

        If gs_spt_fi_shifukrbs Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON SHIOI E FUKUNI R.B.S. ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_shifukrbs(i) = ModuleSPT.SptFiShifukRBS(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_shifukrbs(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_shifukjnr Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON SHIOI E FUKUNI J.N.R. ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_shifukjnr(i) = ModuleSPT.SptFiShifukJNR(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_shifukjnr(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_demello Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON DE MELLO ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_demello(i) = ModuleSPT.SptFiDeMello(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_demello(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_peckhan Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON PECK, HANSON E THORBURN ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_peckhan(i) = ModuleSPT.SptFiPeckHans(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_peckhan(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_mitchel Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON MITCHELL***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_mitchel(i) = ModuleSPT.SptFiMitchell(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_mitchel(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_hatuch Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON HATANAKA E UCHIDA***")
            For i = 0 To gs_numris - 1
                Try
                    ' The stored result is 0.5 * (f1 + f2), the midpoint of the two values f1 and
                    ' f2 hold after the call. For example, f1 = 30 and f2 = 34 store 32. On an
                    ' exception the point stores 0 instead.
                    ModuleSPT.SptFiHatUch(gs_risz(i), f1, f2)
                    gs_risspt_fi_hatuch(i) = 0.5 * (f1 + f2)
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_hatuch(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_schmer75 Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON SCHMERTMANN 1975***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_schmer75(i) = ModuleSPT.SptFiSchmert75(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_schmer75(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_schmer78 Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON SCHMERTMANN 1978***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_schmer78(i) = ModuleSPT.SptFiSchmert78(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_schmer78(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_owaiwa Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON OWASAKI E IWASAKI ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_owaiwa(i) = ModuleSPT.SptFiOwaIwa(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_owaiwa(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_sowers Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON SOWERS ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_sowers(i) = ModuleSPT.SptFiSowers(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_sowers(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_malcev Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON MALCEV ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_malcev(i) = ModuleSPT.SptFiMalcev(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_malcev(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_meyer1 Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON MEYERHOF 1 ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_meyer1(i) = ModuleSPT.SptFiMeyerhof1(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_meyer1(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_fi_meyer2 Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON MEYERHOF 2 ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_fi_meyer2(i) = ModuleSPT.SptFiMeyerhof2(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_fi_meyer2(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        ' Same rule as the DR average: each of the thirteen methods counts only when enabled and
        ' positive at that point. For example, shifukrbs 32, demello 0 after an exception and
        ' sowers 34 give (32 + 34) / 2 = 33.
        c_listamsg.Items.Add(("*** CALCOLO Fi MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_risspt_fi_medio(i) = 0
            conta = 0
            If gs_risspt_fi_shifukrbs(i) > 0 And gs_spt_fi_shifukrbs Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_shifukrbs(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_shifukjnr(i) > 0 And gs_spt_fi_shifukjnr Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_shifukjnr(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_demello(i) > 0 And gs_spt_fi_demello Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_demello(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_peckhan(i) > 0 And gs_spt_fi_peckhan Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_peckhan(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_mitchel(i) > 0 And gs_spt_fi_mitchel Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_mitchel(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_hatuch(i) > 0 And gs_spt_fi_hatuch Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_hatuch(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_schmer75(i) > 0 And gs_spt_fi_schmer75 Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_schmer75(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_schmer78(i) > 0 And gs_spt_fi_schmer78 Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_schmer78(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_owaiwa(i) > 0 And gs_spt_fi_owaiwa Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_owaiwa(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_sowers(i) > 0 And gs_spt_fi_sowers Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_sowers(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_malcev(i) > 0 And gs_spt_fi_malcev Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_malcev(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_meyer1(i) > 0 And gs_spt_fi_meyer1 Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_meyer1(i)
                conta = conta + 1
            End If
            If gs_risspt_fi_meyer2(i) > 0 And gs_spt_fi_meyer2 Then
                gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) + gs_risspt_fi_meyer2(i)
                conta = conta + 1
            End If
            ' With no usable method at a point, conta is 0 and gs_risspt_fi_medio stays 0.
            If conta > 0 Then gs_risspt_fi_medio(i) = gs_risspt_fi_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
    End Sub

    ''' <summary>
    ''' The E methods come in two shapes. stroud and burbur give a range through emin and emax, and
    ''' both ends are stored. The other six give one value. The average below turns each range into
    ''' its midpoint, so every method carries the same weight.
    ''' </summary>
    Private Sub CalcolaSptE()
        Dim i, conta As Integer
        Dim emax, emin As Double

        If gs_spt_e_stroud Then
            c_listamsg.Items.Add("*** CALCOLO E CON STROUD***")
            For i = 0 To gs_numris - 1
                Try
                    ' emin and emax are shared by both range methods and by every point. On an
                    ' exception both ends are set to 0 together, so the pair stays consistent for
                    ' the midpoint used below.
                    ModuleSPT.SptEStroud(gs_risz(i), emin, emax)
                    gs_risspt_emin_stroud(i) = emin
                    gs_risspt_emax_stroud(i) = emax
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_emin_stroud(i) = 0
                    gs_risspt_emax_stroud(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_e_burbur Then
            c_listamsg.Items.Add("*** CALCOLO E CON BURLAND E BURBIDGE***")
            For i = 0 To gs_numris - 1
                Try
                    ModuleSPT.SptEBurBur(gs_risz(i), emin, emax)
                    gs_risspt_emin_burbur(i) = emin
                    gs_risspt_emax_burbur(i) = emax
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_emin_burbur(i) = 0
                    gs_risspt_emax_burbur(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_e_jamiol Then
            c_listamsg.Items.Add("*** CALCOLO E25 CON JAMIOLKOWSKI***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_e_jamiol(i) = ModuleSPT.SptEJamiolkoski(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_e_jamiol(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_e_tornag Then
            c_listamsg.Items.Add("*** CALCOLO E CON TORNAGHI ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_e_tornag(i) = ModuleSPT.SptETornaghi(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_e_tornag(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_e_schmer Then
            c_listamsg.Items.Add("*** CALCOLO E CON SCHMERTMANN ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_e_schmer(i) = ModuleSPT.SptESchmertmann(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_e_schmer(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_e_dapoll Then
            c_listamsg.Items.Add("*** CALCOLO E CON D'APOLLONIA ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_e_dapoll(i) = ModuleSPT.SptEDApollonia(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_e_dapoll(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If


        If gs_spt_e_scmenz Then
            c_listamsg.Items.Add("*** CALCOLO E CON SCHULTZE E MENZEBACH ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_e_scmenz(i) = ModuleSPT.SptESchuMenz(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_e_scmenz(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        If gs_spt_e_webb Then
            c_listamsg.Items.Add("*** CALCOLO E CON WEBB ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_e_webb(i) = ModuleSPT.SptEWebb(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_e_webb(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        c_listamsg.Items.Add(("*** CALCOLO E MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_risspt_e_medio(i) = 0
            conta = 0
            ' A range counts only when its lower end is positive, and it enters as its midpoint.
            ' For example, a stroud range of 20 to 30 plus a tornag value of 40 gives (25 + 40) /
            ' 2 = 32.5.
            If gs_risspt_emin_stroud(i) > 0 And gs_spt_e_stroud Then
                gs_risspt_e_medio(i) = gs_risspt_e_medio(i) + (gs_risspt_emin_stroud(i) + gs_risspt_emax_stroud(i)) / 2
                conta = conta + 1
            End If
            If gs_risspt_emin_burbur(i) > 0 And gs_spt_e_burbur Then
                gs_risspt_e_medio(i) = gs_risspt_e_medio(i) + (gs_risspt_emin_burbur(i) + gs_risspt_emax_burbur(i)) / 2
                conta = conta + 1
            End If
            If gs_risspt_e_jamiol(i) > 0 And gs_spt_e_jamiol Then
                gs_risspt_e_medio(i) = gs_risspt_e_medio(i) + gs_risspt_e_jamiol(i)
                conta = conta + 1
            End If
            If gs_risspt_e_tornag(i) > 0 And gs_spt_e_tornag Then
                gs_risspt_e_medio(i) = gs_risspt_e_medio(i) + gs_risspt_e_tornag(i)
                conta = conta + 1
            End If
            If gs_risspt_e_schmer(i) > 0 And gs_spt_e_schmer Then
                gs_risspt_e_medio(i) = gs_risspt_e_medio(i) + gs_risspt_e_schmer(i)
                conta = conta + 1
            End If
            If gs_risspt_e_dapoll(i) > 0 And gs_spt_e_dapoll Then
                gs_risspt_e_medio(i) = gs_risspt_e_medio(i) + gs_risspt_e_dapoll(i)
                conta = conta + 1
            End If
            If gs_risspt_e_scmenz(i) > 0 And gs_spt_e_scmenz Then
                gs_risspt_e_medio(i) = gs_risspt_e_medio(i) + gs_risspt_e_scmenz(i)
                conta = conta + 1
            End If
            If gs_risspt_e_webb(i) > 0 And gs_spt_e_webb Then
                gs_risspt_e_medio(i) = gs_risspt_e_medio(i) + gs_risspt_e_webb(i)
                conta = conta + 1
            End If

            If conta > 0 Then gs_risspt_e_medio(i) = gs_risspt_e_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
    End Sub

    ''' <summary>
    ''' A single method that stores a minimum and a maximum per point. No average is formed, so the
    ''' eumin and eumax arrays are the only results. The routine still advances c_barra once,
    ''' matching the single Eu flag in the count.
    ''' </summary>
    Private Sub CalcolaSptEu()
        Dim i As Integer
        Dim eumax, eumin As Double

        If gs_spt_eu_stroud Then
            c_listamsg.Items.Add("*** CALCOLO Eu CON STROUD***")
            For i = 0 To gs_numris - 1
                Try
                    ModuleSPT.SptEuStroud(gs_risz(i), eumin, eumax)
                    gs_risspt_eumin_stroud(i) = eumin
                    gs_risspt_eumax_stroud(i) = eumax
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_eumin_stroud(i) = 0
                    gs_risspt_eumax_stroud(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Three G0 methods with the usual failure handling. The average at the end uses the same
    ''' enabled-and-positive rule as CalcolaSptDr.
    ''' </summary>
    Private Sub CalcolaSptG0()
        Dim i, conta As Integer

        If gs_spt_g_othagoto Then
            c_listamsg.Items.Add("*** CALCOLO G0 CON OTHA E GOTO ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_g_othagoto(i) = ModuleSPT.SptGOthaGoto(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_g_othagoto(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_g_ohsaiwas Then
            c_listamsg.Items.Add("*** CALCOLO G0 CON OHSAKI E IWASAKI ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_g_ohsaiwas(i) = ModuleSPT.SptGOhsakiIwasaki(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_g_ohsaiwas(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_g_crespvan Then
            c_listamsg.Items.Add("*** CALCOLO G0 CON CRESPELLANI E VANNUCCHI ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_g_crespvan(i) = ModuleSPT.SptGCrespVann(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_g_crespvan(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        c_listamsg.Items.Add(("*** CALCOLO G MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_risspt_g_medio(i) = 0
            conta = 0
            If gs_risspt_g_othagoto(i) > 0 And gs_spt_g_othagoto Then
                gs_risspt_g_medio(i) = gs_risspt_g_medio(i) + gs_risspt_g_othagoto(i)
                conta = conta + 1
            End If
            If gs_risspt_g_ohsaiwas(i) > 0 And gs_spt_g_ohsaiwas Then
                gs_risspt_g_medio(i) = gs_risspt_g_medio(i) + gs_risspt_g_ohsaiwas(i)
                conta = conta + 1
            End If
            If gs_risspt_g_crespvan(i) > 0 And gs_spt_g_crespvan Then
                gs_risspt_g_medio(i) = gs_risspt_g_medio(i) + gs_risspt_g_crespvan(i)
                conta = conta + 1
            End If
            If conta > 0 Then gs_risspt_g_medio(i) = gs_risspt_g_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")

    End Sub

    ''' <summary>
    ''' Four Cu methods. 0.0# is the Double literal for zero, so the failure marker and the average
    ''' work exactly as in the routines that write a plain 0.
    ''' </summary>
    Private Sub CalcolaSptCu()
        Dim i, conta As Integer

        If gs_spt_cu_terpeck Then
            c_listamsg.Items.Add("*** CALCOLO Cu CON TERZAGHI E PECK ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_cu_terpeck(i) = ModuleSPT.SptCuTerzPeck(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_cu_terpeck(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_cu_dm7 Then
            c_listamsg.Items.Add("*** CALCOLO Cu CON DESIGN MANUAL FOR SOIL MECHANICS ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_cu_dm7(i) = ModuleSPT.SptCuDM7(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_cu_dm7(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_cu_sanglerat Then
            c_listamsg.Items.Add("*** CALCOLO Cu CON SANGLERAT ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_cu_sanglerat(i) = ModuleSPT.SptCuSanglerat(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_cu_sanglerat(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_cu_shioifu Then
            c_listamsg.Items.Add("*** CALCOLO Cu CON SHIOI E FUKUI ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_cu_shioifu(i) = ModuleSPT.SptCuShioiFuk(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_cu_shioifu(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        ' For example, terpeck 50 and dm7 70 with sanglerat and shioifu disabled give (50 + 70) /
        ' 2 = 60.
        c_listamsg.Items.Add(("*** CALCOLO Cu MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_risspt_cu_medio(i) = 0.0#
            conta = 0
            If gs_risspt_cu_terpeck(i) > 0.0# And gs_spt_cu_terpeck Then
                gs_risspt_cu_medio(i) = gs_risspt_cu_medio(i) + gs_risspt_cu_terpeck(i)
                conta = conta + 1
            End If
            If gs_risspt_cu_dm7(i) > 0.0# And gs_spt_cu_dm7 Then
                gs_risspt_cu_medio(i) = gs_risspt_cu_medio(i) + gs_risspt_cu_dm7(i)
                conta = conta + 1
            End If
            If gs_risspt_cu_sanglerat(i) > 0.0# And gs_spt_cu_sanglerat Then
                gs_risspt_cu_medio(i) = gs_risspt_cu_medio(i) + gs_risspt_cu_sanglerat(i)
                conta = conta + 1
            End If
            If gs_risspt_cu_shioifu(i) > 0.0# And gs_spt_cu_shioifu Then
                gs_risspt_cu_medio(i) = gs_risspt_cu_medio(i) + gs_risspt_cu_shioifu(i)
                conta = conta + 1
            End If
            If conta > 0 Then gs_risspt_cu_medio(i) = gs_risspt_cu_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")

    End Sub

    ''' <summary>
    ''' Two M methods. If both are enabled and one fails at a point, conta is 1 there and the
    ''' average equals the other method's value.
    ''' </summary>
    Private Sub CalcolaSptM()
        Dim i, conta As Integer

        If gs_spt_m_farrent Then
            c_listamsg.Items.Add("*** CALCOLO M CON FARRENT ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_m_farrent(i) = ModuleSPT.SptMFarrent(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_m_farrent(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_m_menzmal Then
            c_listamsg.Items.Add("*** CALCOLO M CON MENZEBACH E MALCEV ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_m_menzmal(i) = ModuleSPT.SptMMezMal(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_m_menzmal(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        c_listamsg.Items.Add(("*** CALCOLO M MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_risspt_m_medio(i) = 0
            conta = 0
            If gs_risspt_m_farrent(i) > 0 And gs_spt_m_farrent Then
                gs_risspt_m_medio(i) = gs_risspt_m_medio(i) + gs_risspt_m_farrent(i)
                conta = conta + 1
            End If
            If gs_risspt_m_menzmal(i) > 0 And gs_spt_m_menzmal Then
                gs_risspt_m_medio(i) = gs_risspt_m_medio(i) + gs_risspt_m_menzmal(i)
                conta = conta + 1
            End If
            If conta > 0 Then gs_risspt_m_medio(i) = gs_risspt_m_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")

    End Sub

    ''' <summary>
    ''' Each liquefaction result is a quotient: the method's value at the point divided by CalcolaT
    ''' at the same point. The blocks run in the order sid, iwa, tok, see. Each writes its own
    ''' array, so the order changes only the log.
    ''' </summary>
    Private Sub CalcolaSptLiq()
        Dim i As Integer
        Dim coliq As Double
        Dim conta As Integer
        Dim t As Double

        If gs_spt_liq_sid Then
            c_listamsg.Items.Add("*** CALCOLO LA LIQUEFAZIONE CON SEED E IDRISS ***")
            For i = 0 To gs_numris - 1
                Try
                    ' t is compared with exactly 0 before dividing, so the division never runs
                    ' with a zero divisor. Such a point stores 0, which the average then skips.
                    ' For example, a method value of 0.3 and t = 0.2 give 1.5.
                    t = ModuleSPT.CalcolaT(gs_risz(i))
                    If t = 0 Then
                        gs_liq_fi_sid(i) = 0
                    Else
                        coliq = ModuleSPT.CalcolaLiquefazioneSeedIdr2(gs_risz(i)) / t
                        ' Negative quotients are clamped to 0. They are then left out of the
                        ' average in the same way as failures.
                        If coliq < 0 Then coliq = 0
                        gs_liq_fi_sid(i) = coliq
                    End If
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_liq_fi_sid(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        If gs_spt_liq_iwa Then
            c_listamsg.Items.Add("*** CALCOLO LA LIQUEFAZIONE CON IWASAKI E AL.***")
            For i = 0 To gs_numris - 1
                Try
                    t = ModuleSPT.CalcolaT(gs_risz(i))
                    If t = 0 Then
                        gs_liq_fi_iwa(i) = 0
                    Else
                        coliq = ModuleSPT.CalcolaLiquefazioneIwasaki(gs_risz(i)) / t
                        If coliq < 0 Then coliq = 0
                        gs_liq_fi_iwa(i) = coliq
                    End If
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_liq_fi_iwa(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_liq_tok Then
            c_listamsg.Items.Add("*** CALCOLO LA LIQUEFAZIONE CON TOKIMATSU E YOSHIMI ***")
            For i = 0 To gs_numris - 1
                Try
                    t = ModuleSPT.CalcolaT(gs_risz(i))
                    If t = 0 Then
                        gs_liq_fi_tok(i) = 0
                    Else
                        coliq = ModuleSPT.CalcolaLiquefazioneTokiYoshi(gs_risz(i)) / t
                        If coliq < 0 Then coliq = 0
                        gs_liq_fi_tok(i) = coliq
                    End If
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_liq_fi_tok(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_liq_see Then
            c_listamsg.Items.Add("*** CALCOLO LA LIQUEFAZIONE CON SEED E AL. ***")
            For i = 0 To gs_numris - 1
                Try
                    t = ModuleSPT.CalcolaT(gs_risz(i))
                    If t = 0 Then
                        gs_liq_fi_see(i) = 0
                    Else
                        coliq = ModuleSPT.CalcolaLiquefazioneSeed(gs_risz(i)) / t
                        If coliq < 0 Then coliq = 0
                        gs_liq_fi_see(i) = coliq
                    End If
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_liq_fi_see(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        ' Mean of the four liquefaction quotients, enabled and positive only. A point where every
        ' method gave 0 or was clamped keeps gs_liq_fi_med = 0.
        c_listamsg.Items.Add(("*** CALCOLO LIQ MEDIA ***"))
        For i = 0 To gs_numris - 1
            gs_liq_fi_med(i) = 0
            conta = 0
            If gs_liq_fi_sid(i) > 0 And gs_spt_liq_sid Then
                gs_liq_fi_med(i) = gs_liq_fi_med(i) + gs_liq_fi_sid(i)
                conta = conta + 1
            End If
            If gs_liq_fi_iwa(i) > 0 And gs_spt_liq_iwa Then
                gs_liq_fi_med(i) = gs_liq_fi_med(i) + gs_liq_fi_iwa(i)
                conta = conta + 1
            End If
            If gs_liq_fi_see(i) > 0 And gs_spt_liq_see Then
                gs_liq_fi_med(i) = gs_liq_fi_med(i) + gs_liq_fi_see(i)
                conta = conta + 1
            End If
            If gs_liq_fi_tok(i) > 0 And gs_spt_liq_tok Then
                gs_liq_fi_med(i) = gs_liq_fi_med(i) + gs_liq_fi_tok(i)
                conta = conta + 1
            End If
            If conta > 0 Then gs_liq_fi_med(i) = gs_liq_fi_med(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")

    End Sub

    ''' <summary>
    ''' Two Vs methods, with the same pattern and average rule as the other spt routines.
    ''' </summary>
    Private Sub CalcolaSptVs()
        Dim i, conta As Integer

        If gs_spt_vs_ohtgot Then
            c_listamsg.Items.Add("*** CALCOLO Vs CON OHTA & GOTO ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_vs_ohtgot(i) = ModuleSPT.SptVsOhtGot(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_vs_ohtgot(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_spt_vs_yosmot Then
            c_listamsg.Items.Add("*** CALCOLO Vs CON YOSHIDA & MOTONORI ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_risspt_vs_yosmot(i) = ModuleSPT.SptVsYosMot(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_risspt_vs_yosmot(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        c_listamsg.Items.Add(("*** CALCOLO VS MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_risspt_vs_medio(i) = 0.0#
            conta = 0
            If gs_risspt_vs_ohtgot(i) > 0.0# And gs_spt_vs_ohtgot Then
                gs_risspt_vs_medio(i) = gs_risspt_vs_medio(i) + gs_risspt_vs_ohtgot(i)
                conta = conta + 1
            End If
            If gs_risspt_vs_yosmot(i) > 0.0# And gs_spt_vs_yosmot Then
                gs_risspt_vs_medio(i) = gs_risspt_vs_medio(i) + gs_risspt_vs_yosmot(i)
                conta = conta + 1
            End If
            If conta > 0 Then gs_risspt_vs_medio(i) = gs_risspt_vs_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")

    End Sub

    ''' <summary>
    ''' The CPT version of the DR routine, calling ModuleCPT. Four of the five methods, all except
    ''' baldi, clamp a negative result to 0 right after the call. For those four, a negative value
    ''' is treated like a failure and left out of the average.
    ''' </summary>
    Private Sub CalcolaCptDr()

        Dim i, conta As Integer

        If gs_cpt_dr_baldi Then
            c_listamsg.Items.Add("*** CALCOLO DR CON BALDI ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_dr_baldi(i) = ModuleCPT.CptDrBaldi(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_dr_baldi(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_dr_jamiol Then
            c_listamsg.Items.Add("*** CALCOLO DR CON JAMIOLKOWSKI ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_dr_jamiol(i) = ModuleCPT.CptDrJamiol(gs_risz(i))
                    ' For example, a returned -5 becomes 0, and that point then drops out of the
                    ' DR average.
                    If gs_riscpt_dr_jamiol(i) < 0 Then gs_riscpt_dr_jamiol(i) = 0
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_dr_jamiol(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_dr_harman Then
            c_listamsg.Items.Add("*** CALCOLO DR CON HARMAN ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_dr_harman(i) = ModuleCPT.CptDrHarman(gs_risz(i))
                    If gs_riscpt_dr_harman(i) < 0 Then gs_riscpt_dr_harman(i) = 0
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_dr_harman(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_dr_schmer Then
            c_listamsg.Items.Add("*** CALCOLO DR CON SCHMERTMANN ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_dr_schmer(i) = ModuleCPT.CptDrSchmertmann(gs_risz(i))
                    If gs_riscpt_dr_schmer(i) < 0 Then gs_riscpt_dr_schmer(i) = 0
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_dr_schmer(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_dr_lancel Then
            c_listamsg.Items.Add("*** CALCOLO DR CON LANCELLOTTA ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_dr_lancel(i) = ModuleCPT.CptDrLancellotta(gs_risz(i))
                    If gs_riscpt_dr_lancel(i) < 0 Then gs_riscpt_dr_lancel(i) = 0
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_dr_lancel(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        ' The average adds harman after schmer, an order different from the blocks above. It is a
        ' plain sum, so the order does not change the result.
        c_listamsg.Items.Add(("*** CALCOLO DR MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_riscpt_dr_medio(i) = 0
            conta = 0
            If gs_riscpt_dr_baldi(i) > 0 And gs_cpt_dr_baldi Then
                gs_riscpt_dr_medio(i) = gs_riscpt_dr_medio(i) + gs_riscpt_dr_baldi(i)
                conta = conta + 1
            End If
            If gs_riscpt_dr_jamiol(i) > 0 And gs_cpt_dr_jamiol Then
                gs_riscpt_dr_medio(i) = gs_riscpt_dr_medio(i) + gs_riscpt_dr_jamiol(i)
                conta = conta + 1
            End If
            If gs_riscpt_dr_schmer(i) > 0 And gs_cpt_dr_schmer Then
                gs_riscpt_dr_medio(i) = gs_riscpt_dr_medio(i) + gs_riscpt_dr_schmer(i)
                conta = conta + 1
            End If
            If gs_riscpt_dr_harman(i) > 0 And gs_cpt_dr_harman Then
                gs_riscpt_dr_medio(i) = gs_riscpt_dr_medio(i) + gs_riscpt_dr_harman(i)
                conta = conta + 1
            End If
            If gs_riscpt_dr_lancel(i) > 0 And gs_cpt_dr_lancel Then
                gs_riscpt_dr_medio(i) = gs_riscpt_dr_medio(i) + gs_riscpt_dr_lancel(i)
                conta = conta + 1
            End If
            If conta > 0 Then gs_riscpt_dr_medio(i) = gs_riscpt_dr_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")

    End Sub

    ''' <summary>
    ''' Seven Fi methods through ModuleCPT. Nothing is clamped here, but a negative value still
    ''' stays out of the average, because only values above 0 are summed.
    ''' </summary>
    Private Sub CalcolaCptFi()

        Dim i, conta As Integer

        If gs_cpt_fi_schmert Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON SCHMERTMANN ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_fi_schmert(i) = ModuleCPT.CptFiSchmert(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_fi_schmert(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_fi_kleven Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON KLEVEN ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_fi_kleven(i) = ModuleCPT.CptFiKleven(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_fi_kleven(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_fi_robcam Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON ROBERTSON E CAMPANELLA ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_fi_robcam(i) = ModuleCPT.CptFiRobCam(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_fi_robcam(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_fi_durmit Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON DOURGUNOUGLU E MITCHELL ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_fi_durmit(i) = ModuleCPT.CptFiDurMitc(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_fi_durmit(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_fi_caquot Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON CAQUOT ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_fi_caquot(i) = ModuleCPT.CptFiCaquot(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_fi_caquot(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_fi_koppej Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON KOPPEJAN ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_fi_koppej(i) = ModuleCPT.CptFiKoppejan(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_fi_koppej(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_fi_debeer Then
            c_listamsg.Items.Add("*** CALCOLO Fi CON DE BEER ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_fi_debeer(i) = ModuleCPT.CptFiDeBeer(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_fi_debeer(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        ' For example, schmert 34, kleven 36 and robcam 35, all enabled and positive, give 105 / 3
        ' = 35.
        c_listamsg.Items.Add(("*** CALCOLO Fi MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_riscpt_fi_medio(i) = 0
            conta = 0
            If gs_riscpt_fi_schmert(i) > 0 And gs_cpt_fi_schmert Then
                gs_riscpt_fi_medio(i) = gs_riscpt_fi_medio(i) + gs_riscpt_fi_schmert(i)
                conta = conta + 1
            End If
            If gs_riscpt_fi_kleven(i) > 0 And gs_cpt_fi_kleven Then
                gs_riscpt_fi_medio(i) = gs_riscpt_fi_medio(i) + gs_riscpt_fi_kleven(i)
                conta = conta + 1
            End If
            If gs_riscpt_fi_robcam(i) > 0 And gs_cpt_fi_robcam Then
                gs_riscpt_fi_medio(i) = gs_riscpt_fi_medio(i) + gs_riscpt_fi_robcam(i)
                conta = conta + 1
            End If
            If gs_riscpt_fi_durmit(i) > 0 And gs_cpt_fi_durmit Then
                gs_riscpt_fi_medio(i) = gs_riscpt_fi_medio(i) + gs_riscpt_fi_durmit(i)
                conta = conta + 1
            End If
            If gs_riscpt_fi_caquot(i) > 0 And gs_cpt_fi_caquot Then
                gs_riscpt_fi_medio(i) = gs_riscpt_fi_medio(i) + gs_riscpt_fi_caquot(i)
                conta = conta + 1
            End If
            If gs_riscpt_fi_koppej(i) > 0 And gs_cpt_fi_koppej Then
                gs_riscpt_fi_medio(i) = gs_riscpt_fi_medio(i) + gs_riscpt_fi_koppej(i)
                conta = conta + 1
            End If
            If gs_riscpt_fi_debeer(i) > 0 And gs_cpt_fi_debeer Then
                gs_riscpt_fi_medio(i) = gs_riscpt_fi_medio(i) + gs_riscpt_fi_debeer(i)
                conta = conta + 1
            End If
            If conta > 0 Then gs_riscpt_fi_medio(i) = gs_riscpt_fi_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")

    End Sub

    ''' <summary>
    ''' Mixes single-value methods (schmert, debeer) with range methods (jamiol, bowles) that return
    ''' emin and emax. The range methods are the only users of emin and emax, which are declared
    ''' after the first block.
    ''' </summary>
    Private Sub CalcolaCptE()

        Dim i, conta As Integer

        If gs_cpt_E_schmert Then
            c_listamsg.Items.Add("*** CALCOLO E CON SCHMERTMANN ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_E_schmert(i) = ModuleCPT.CptESchmert(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_E_schmert(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        Dim emax, emin As Double

        If gs_cpt_E_jamiol Then
            c_listamsg.Items.Add("*** CALCOLO E CON JAMIOLKOWSKI***")
            For i = 0 To gs_numris - 1
                Try
                    ' On an exception both ends are set to 0 together. The test below checks only
                    ' the lower end, so a new minimum is never paired with an old maximum.
                    ModuleCPT.CptEJamiol(gs_risz(i), emin, emax)
                    gs_riscpt_Emin_jamiol(i) = emin
                    gs_riscpt_Emax_jamiol(i) = emax
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_Emin_jamiol(i) = 0.0#
                    gs_riscpt_Emax_jamiol(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        If gs_cpt_E_debeer Then
            c_listamsg.Items.Add("*** CALCOLO E CON DE BEER ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_E_debeer(i) = ModuleCPT.CptEDeBeer(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_E_debeer(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        If gs_cpt_E_bowles Then
            c_listamsg.Items.Add("*** CALCOLO E CON BOWLES***")
            For i = 0 To gs_numris - 1
                Try
                    ModuleCPT.CptEBowles(gs_risz(i), emin, emax)
                    gs_riscpt_Emin_bowles(i) = emin
                    gs_riscpt_Emax_bowles(i) = emax
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_Emin_bowles(i) = 0.0#
                    gs_riscpt_Emax_bowles(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        ' Ranges enter as midpoints, as in CalcolaSptE. For example, schmert 12, a jamiol range of
        ' 10 to 20, debeer 0 and bowles disabled give (12 + 15) / 2 = 13.5.
        c_listamsg.Items.Add(("*** CALCOLO E MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_riscpt_E_medio(i) = 0.0#
            conta = 0
            If gs_riscpt_E_schmert(i) > 0.0# And gs_cpt_E_schmert Then
                gs_riscpt_E_medio(i) = gs_riscpt_E_medio(i) + gs_riscpt_E_schmert(i)
                conta = conta + 1
            End If
            If gs_riscpt_Emin_jamiol(i) > 0.0# And gs_cpt_E_jamiol Then
                gs_riscpt_E_medio(i) = gs_riscpt_E_medio(i) + (gs_riscpt_Emin_jamiol(i) + gs_riscpt_Emax_jamiol(i)) / 2
                conta = conta + 1
            End If
            If gs_riscpt_E_debeer(i) > 0.0# And gs_cpt_E_debeer Then
                gs_riscpt_E_medio(i) = gs_riscpt_E_medio(i) + gs_riscpt_E_debeer(i)
                conta = conta + 1
            End If
            If gs_riscpt_Emin_bowles(i) > 0.0# And gs_cpt_E_bowles Then
                gs_riscpt_E_medio(i) = gs_riscpt_E_medio(i) + (gs_riscpt_Emin_bowles(i) + gs_riscpt_Emax_bowles(i)) / 2
                conta = conta + 1
            End If
            If conta > 0 Then gs_riscpt_E_medio(i) = gs_riscpt_E_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")

    End Sub

    ''' <summary>
    ''' Two G methods with the same failure and average rules. This routine, like the following CPT
    ''' ones, also calls Application.DoEvents after the average, so the final log line repaints
    ''' before the next routine starts.
    ''' </summary>
    Private Sub CalcolaCptG()

        Dim i, conta As Integer

        If gs_cpt_G_mayrix Then
            c_listamsg.Items.Add("*** CALCOLO G CON MAYNE E RIX ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_G_mayrix(i) = ModuleCPT.CptGMayRix(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_G_mayrix(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_G_imatom Then
            c_listamsg.Items.Add("*** CALCOLO G CON IMAI E TOMAICHI ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_G_imatom(i) = ModuleCPT.CptGImaTom(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_G_imatom(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        c_listamsg.Items.Add(("*** CALCOLO G MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_riscpt_G_medio(i) = 0
            conta = 0
            If gs_riscpt_G_mayrix(i) > 0 And gs_cpt_G_mayrix Then
                gs_riscpt_G_medio(i) = gs_riscpt_G_medio(i) + gs_riscpt_G_mayrix(i)
                conta = conta + 1
            End If
            If gs_riscpt_G_imatom(i) > 0 And gs_cpt_G_imatom Then
                gs_riscpt_G_medio(i) = gs_riscpt_G_medio(i) + gs_riscpt_G_imatom(i)
                conta = conta + 1
            End If
            If conta > 0 Then gs_riscpt_G_medio(i) = gs_riscpt_G_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' levbal and agi77 return a range through cumin and cumax, while lumeid returns one value. The
    ''' average again uses the midpoint of each range.
    ''' </summary>
    Private Sub CalcolaCptSu()

        Dim i, conta As Integer

        Dim cumax, cumin As Double

        If gs_cpt_Su_levbal Then
            c_listamsg.Items.Add("*** CALCOLO Su CON LEVADOUX E BALIGH***")
            For i = 0 To gs_numris - 1
                Try

                    ModuleCPT.CptSuLevBal(gs_risz(i), cumin, cumax)
                    gs_riscpt_Sumin_levbal(i) = cumin
                    gs_riscpt_Sumax_levbal(i) = cumax
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_Sumin_levbal(i) = 0.0#
                    gs_riscpt_Sumax_levbal(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        If gs_cpt_su_agi77 Then
            c_listamsg.Items.Add("*** CALCOLO Su CON LE RACCOMANDAZIONI AGI***")
            For i = 0 To gs_numris - 1
                Try

                    ModuleCPT.CptSuAGI(gs_risz(i), cumin, cumax)
                    gs_riscpt_Sumin_agi77(i) = cumin
                    gs_riscpt_Sumax_agi77(i) = cumax
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_Sumin_agi77(i) = 0.0#
                    gs_riscpt_Sumax_agi77(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        If gs_cpt_su_lumeid Then
            c_listamsg.Items.Add("*** CALCOLO Su CON LUMNE E EIDE ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_Su_lumeid(i) = ModuleCPT.CptSuLumneEide(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_Su_lumeid(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        ' For example, a levbal range of 40 to 60, agi77 disabled and lumeid 44 give (50 + 44) / 2
        ' = 47.
        c_listamsg.Items.Add(("*** CALCOLO Su MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_riscpt_Su_medio(i) = 0.0#
            conta = 0
            If gs_riscpt_Sumin_levbal(i) > 0.0# And gs_cpt_Su_levbal Then
                gs_riscpt_Su_medio(i) = gs_riscpt_Su_medio(i) + (gs_riscpt_Sumin_levbal(i) + gs_riscpt_Sumax_levbal(i)) / 2
                conta = conta + 1
            End If
            If gs_riscpt_Sumin_agi77(i) > 0.0# And gs_cpt_su_agi77 Then
                gs_riscpt_Su_medio(i) = gs_riscpt_Su_medio(i) + (gs_riscpt_Sumin_agi77(i) + gs_riscpt_Sumax_agi77(i)) / 2
                conta = conta + 1
            End If
            If gs_riscpt_Su_lumeid(i) > 0.0# And gs_cpt_su_lumeid Then
                gs_riscpt_Su_medio(i) = gs_riscpt_Su_medio(i) + gs_riscpt_Su_lumeid(i)
                conta = conta + 1
            End If
            If conta > 0 Then gs_riscpt_Su_medio(i) = gs_riscpt_Su_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Two M methods, with the same structure and rules as CalcolaCptG.
    ''' </summary>
    Private Sub CalcolaCptM()

        Dim i, conta As Integer

        If gs_cpt_M_mitgard Then
            c_listamsg.Items.Add("*** CALCOLO M CON MITCHELL E GARDNER ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_M_mitgard(i) = ModuleCPT.CptMMitGard(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_M_mitgard(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_M_lumnchri Then
            c_listamsg.Items.Add("*** CALCOLO M CON LUMNE E CHRISTOPHERSEN ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_M_lumnchri(i) = ModuleCPT.CptMLumnChri(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_M_lumnchri(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        c_listamsg.Items.Add(("*** CALCOLO M MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_riscpt_M_medio(i) = 0
            conta = 0
            If gs_riscpt_M_mitgard(i) > 0 And gs_cpt_M_mitgard Then
                gs_riscpt_M_medio(i) = gs_riscpt_M_medio(i) + gs_riscpt_M_mitgard(i)
                conta = conta + 1
            End If
            If gs_riscpt_M_lumnchri(i) > 0 And gs_cpt_M_lumnchri Then
                gs_riscpt_M_medio(i) = gs_riscpt_M_medio(i) + gs_riscpt_M_lumnchri(i)
                conta = conta + 1
            End If
            If conta > 0 Then gs_riscpt_M_medio(i) = gs_riscpt_M_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' EseguiCalcolo calls this only for the piezoc penetrometer, matching its count. With other
    ''' penetrometers this form does not write the OCR arrays.
    ''' </summary>
    Private Sub CalcolaCptOCR()

        Dim i, conta As Integer

        If gs_cpt_ocr_sully Then
            c_listamsg.Items.Add("*** CALCOLO OCR CON SULLY ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_ocr_sully(i) = ModuleCPT.CptOCRSully(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_ocr_sully(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If
        If gs_cpt_ocr_mayhol Then
            c_listamsg.Items.Add("*** CALCOLO OCR CON MAYNE E HOLTS ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_ocr_mayhol(i) = ModuleCPT.CptOCRMayHol(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_ocr_mayhol(i) = 0
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

        c_listamsg.Items.Add(("*** CALCOLO OCR MEDIO ***"))
        For i = 0 To gs_numris - 1
            gs_riscpt_ocr_medio(i) = 0.0#
            conta = 0
            If gs_riscpt_ocr_sully(i) > 0.0# And gs_cpt_ocr_sully Then
                gs_riscpt_ocr_medio(i) = gs_riscpt_ocr_medio(i) + gs_riscpt_ocr_sully(i)
                conta = conta + 1
            End If
            If gs_riscpt_ocr_mayhol(i) > 0.0# And gs_cpt_ocr_mayhol Then
                gs_riscpt_ocr_medio(i) = gs_riscpt_ocr_medio(i) + gs_riscpt_ocr_mayhol(i)
                conta = conta + 1
            End If
            If conta > 0 Then gs_riscpt_ocr_medio(i) = gs_riscpt_ocr_medio(i) / conta
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' A single method with no average. The stored values, or 0 for points that threw, are the only
    ''' output.
    ''' </summary>
    Private Sub CalcolaCptk0()

        Dim i As Integer

        If gs_cpt_k0_kulmay Then
            c_listamsg.Items.Add("*** CALCOLO ko CON KULHAWY E MAYNE ***")
            For i = 0 To gs_numris - 1
                Try
                    gs_riscpt_k0_kulmay(i) = ModuleCPT.Cptk0KulMay(gs_risz(i))
                Catch ex As Exception
                    c_listamsg.Items.Add("  " & ex.Message)
                    gs_riscpt_k0_kulmay(i) = 0.0#
                End Try
            Next
            c_barra.Value = c_barra.Value + 1
            c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Used only for dph and dpl. Unlike the other routines, it steps c_barra once per depth point,
    ''' which is why EseguiCalcolo sets Maximum to gs_numris for these types. Resetting the Value to
    ''' 0 first makes the steps start from an empty bar.
    ''' </summary>
    Private Sub CalcolaDpDr()

        Dim i As Integer

        c_listamsg.Items.Add("*** CALCOLO DR ***")
        c_barra.Value = 0
        For i = 0 To gs_numris - 1
            Try
                gs_risdp_dr(i) = ModuleDP.DpDr(gs_risz(i))
            Catch ex As Exception
                c_listamsg.Items.Add("  " & ex.Message)
                gs_risdp_dr(i) = 0
            End Try
            ' The step is inside the loop and after the Try, so failed points advance the bar too.
            ' The final Value equals gs_numris, which is exactly Maximum.
            c_barra.Value = c_barra.Value + 1
        Next
        c_listamsg.Items.Add("*** CALCOLO ESEGUITO ***")
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Gives the caller the OK result and closes the form. The button is enabled only at the end of
    ''' EseguiCalcolo, so this result is never produced while a calculation is still running.
    ''' </summary>
    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class

' Lets the user choose which soil-parameter correlations are applied to an SPT or DP penetration
' test, and which relative-density and friction-angle correlation is preferred. The form works on
' shared gs_ values. Load reads them into checkboxes, Sc_ controls and two combo boxes, and
' adjusts the layout to the test type in gs_punpro. Each MouseHover handler writes an Italian
' description of its correlation into txt_dr or txt_fi, highlights its own checkbox and clears the
' others in its group. Load reuses these handlers to show the stored choice, and the two buttons
' write the friction-angle flags back to the globals immediately.
Partial Public Class SPTparametri
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs when the form loads and pushes stored settings into the controls. The gs_ values are
    ''' only read here, except gs_spt_dr_cubish, which is cleared for DP tests. Enabled and Visible
    ''' changes for the test type come before the values are loaded, so a hidden control still
    ''' receives its stored state.
    ''' </summary>
    Private Sub SPTparametri_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only the SPT and DP test types change the layout; any other gs_punpro value keeps the
        ' designer defaults for the title, the Cubrinowski controls and Applicabilità.
        If gs_punpro = TipoProva.spt Then
            Me.Text = "Scelta correlazioni prova S.P.T."
            Dr_Cubrinowski.Enabled = True
            Sc_dr_CubIsc.Enabled = True
            Applicabilità.Visible = True
        ElseIf gs_punpro = TipoProva.dp Then
            Me.Text = "Scelta correlazioni prova D.P."
            Dr_Cubrinowski.Visible = False
            ' For DP the Cubrinowski & Ischiara correlation is hidden, so its flag is cleared
            ' before it is copied into Dr_Cubrinowski below, leaving the global and the hidden
            ' checkbox both unchecked.
            gs_spt_dr_cubish = False
            Sc_dr_CubIsc.Visible = False
            Applicabilità.Visible = False
        End If

        ' ----------------------Dr -------------------------------------
        Dr_Skempton.Checked = gs_spt_dr_skempt
        Dr_Gibbs.Checked = gs_spt_dr_gibhol
        Dr_Meyerhof.Checked = gs_spt_dr_meyerh
        Dr_Bazaraa.Checked = gs_spt_dr_bazara
        Dr_Cubrinowski.Checked = gs_spt_dr_cubish
        Dr_ScMenz.Checked = gs_spt_dr_scmeze
        ' The preferred relative-density correlation is marked by checking its Sc_ control and
        ' calling that correlation's hover handler, so txt_dr shows its description and its
        ' checkbox is highlighted as if the user had pointed at it.
        If gs_punpro = TipoProva.spt Then
            Select Case gs_spt_dr_scelta
                Case DrCorrelSPT.bazara
                    Sc_dr_Bazaraa.Checked = True
                    ' Example: with gs_spt_dr_scelta = DrCorrelSPT.bazara, Sc_dr_Bazaraa is
                    ' checked, txt_dr gets the Bazaraa (1967) text, Dr_Bazaraa turns green, and
                    ' the other five Dr checkboxes become transparent.
                    Dr_Bazaraa_MouseHover(sender, e)
                Case DrCorrelSPT.cubish
                    Sc_dr_CubIsc.Checked = True
                    Dr_Cubrinowski_MouseHover(sender, e)
                Case DrCorrelSPT.gibhol
                    Sc_dr_GibbsHolts.Checked = True
                    Dr_Gibbs_MouseHover(sender, e)
                Case DrCorrelSPT.meyerh
                    Sc_dr_Meyerhof.Checked = True
                    Dr_Meyerhof_MouseHover(sender, e)
                Case DrCorrelSPT.skempt
                    Sc_dr_Skempton.Checked = True
                    Dr_Skempton_MouseHover(sender, e)
                Case DrCorrelSPT.scmeze
                    Sc_Dr_ScMenz.Checked = True
                    Dr_ScMenz_MouseHover(sender, e)
                ' A value not listed checks no Sc_dr control and leaves txt_dr with its designer
                ' text.
                Case Else
            End Select
        ElseIf gs_punpro = TipoProva.dp Then
            Select Case gs_spt_dr_scelta
                Case DrCorrelSPT.bazara
                    Sc_dr_Bazaraa.Checked = True
                    Dr_Bazaraa_MouseHover(sender, e)
                Case DrCorrelSPT.cubish
                    Sc_dr_CubIsc.Checked = True
                    Dr_Cubrinowski_MouseHover(sender, e)
                Case DrCorrelSPT.gibhol
                    Sc_dr_GibbsHolts.Checked = True
                    Dr_Gibbs_MouseHover(sender, e)
                Case DrCorrelSPT.meyerh
                    Sc_dr_Meyerhof.Checked = True
                    Dr_Meyerhof_MouseHover(sender, e)
                Case DrCorrelSPT.skempt
                    Sc_dr_Skempton.Checked = True
                    Dr_Skempton_MouseHover(sender, e)
                Case DrCorrelSPT.scmeze
                    Sc_Dr_ScMenz.Checked = True
                    Dr_ScMenz_MouseHover(sender, e)
                Case Else
            End Select
        End If

        ' Friction-angle flags are copied one-to-one into their checkboxes; the remaining five are
        ' loaded after the combo box.
        Fi_Hatanaka.Checked = gs_spt_fi_hatuch
        Fi_Mitchell.Checked = gs_spt_fi_mitchel
        Fi_Peck.Checked = gs_spt_fi_peckhan
        Fi_DeMello.Checked = gs_spt_fi_demello
        Fi_ShifukJNR.Checked = gs_spt_fi_shifukjnr
        Fi_ShifukRBS.Checked = gs_spt_fi_shifukrbs
        Fi_Schmertmann75.Checked = gs_spt_fi_schmer75
        Fi_Schmertmann78.Checked = gs_spt_fi_schmer78
        ' Scelta dal cbo...
        dr_correlaz.BeginUpdate()
        ' The six names are added in a fixed order, so gs_pundr is a position in this list: 0 is
        ' Skempton and 5 is Schultze & Mezembach. BeginUpdate and EndUpdate suppress repainting
        ' while the list is filled.
        dr_correlaz.Items.Add("Skempton")
        dr_correlaz.Items.Add("Gibbs & Holts")
        dr_correlaz.Items.Add("Meyerhof")
        dr_correlaz.Items.Add("Bazaraa")
        dr_correlaz.Items.Add("Cubrinowski & Ischiara")
        dr_correlaz.Items.Add("Schultze & Mezembach")
        ' SelectedIndex accepts -1 to 5 here. -1 leaves nothing selected, and any other value
        ' outside that range makes the ComboBox throw ArgumentOutOfRangeException, which ends this
        ' handler before EndUpdate and the remaining loads.
        dr_correlaz.SelectedIndex = gs_pundr
        dr_correlaz.EndUpdate()

        Fi_OwaIwa.Checked = gs_spt_fi_owaiwa
        Fi_Sowers.Checked = gs_spt_fi_sowers
        Fi_Malcev.Checked = gs_spt_fi_malcev
        Fi_Meyer1.Checked = gs_spt_fi_meyer1
        Fi_Meyer2.Checked = gs_spt_fi_meyer2

        ' This choice is applied for every test type and has no Case Else. An unmatched
        ' gs_spt_fi_scelta checks no Sc_fi_ control and leaves txt_fi unchanged.
        Select Case gs_spt_fi_scelta
            Case FiCorrelSPT.demello
                Sc_fi_DeMello.Checked = True
                Fi_DeMello_MouseHover(sender, e)
            Case FiCorrelSPT.hathuc
                Sc_fi_HatUch.Checked = True
                Fi_Hatanaka_MouseHover(sender, e)
            Case FiCorrelSPT.mitchell
                Sc_fi_Mitchell.Checked = True
                Fi_Mitchell_MouseHover(sender, e)
            Case FiCorrelSPT.pechans
                Sc_fi_PecHans.Checked = True
                Fi_Peck_MouseHover(sender, e)
            Case FiCorrelSPT.schm75
                Sc_fi_Schm75.Checked = True
                Fi_Schmertmann75_MouseHover(sender, e)
            Case FiCorrelSPT.schm78
                Sc_fi_Schm78.Checked = True
                Fi_Schmertmann78_MouseHover(sender, e)
            Case FiCorrelSPT.shifukRBS
                Sc_fi_ShifukRBS.Checked = True
                Fi_ShifukRBS_MouseHover(sender, e)
            Case FiCorrelSPT.shifukJNR
                Sc_fi_ShifukJNR.Checked = True
                Fi_ShifukJNR_MouseHover(sender, e)
            Case FiCorrelSPT.owasiwas
                Sc_fi_OwaIwa.Checked = True
                Fi_OwaIwa_MouseHover(sender, e)
            Case FiCorrelSPT.sowers
                Sc_fi_Sowers.Checked = True
                Fi_Sowers_MouseHover(sender, e)
            Case FiCorrelSPT.malcev
                Sc_fi_Malcev.Checked = True
                Fi_Malcev_MouseHover(sender, e)
            Case FiCorrelSPT.meyer1
                Sc_fi_Meyer1.Checked = True
                Fi_Meyer1_MouseHover(sender, e)
            Case FiCorrelSPT.meyer2
                Sc_fi_Meyer2.Checked = True
                Fi_Meyer2_MouseHover(sender, e)

        End Select


        ' ----------------------Modulo di Young Ey  ---------------------------
        ModE_Stroud.Checked = gs_spt_e_stroud
        ' This hover handler runs on every load, whatever gs_spt_e_stroud holds. In the Dr and Fi
        ' groups, by contrast, only the preferred correlation's handler is called; the Eu, G, Cu
        ' and M calls below follow the same unconditional pattern.
        ModE_Stroud_MouseHover(sender, e)
        ModE_BeB.Checked = gs_spt_e_burbur
        ModE_Jamiol.Checked = gs_spt_e_jamiol

        ' Scelta dal cbo...
        dr_correlaz2.BeginUpdate()
        ' A second copy of the same six names in the same order, indexed by gs_pundr2 with the
        ' same -1 to 5 range, so an index names the same correlation in either combo box.
        dr_correlaz2.Items.Add("Skempton")
        dr_correlaz2.Items.Add("Gibbs & Holts")
        dr_correlaz2.Items.Add("Meyerhof")
        dr_correlaz2.Items.Add("Bazaraa")
        dr_correlaz2.Items.Add("Cubrinowski & Ischiara")
        dr_correlaz2.Items.Add("Schultze & Mezembach")
        dr_correlaz2.SelectedIndex = gs_pundr2
        dr_correlaz2.EndUpdate()

        ModE_Tornaghi.Checked = gs_spt_e_tornag
        ModE_Schmert.Checked = gs_spt_e_schmer
        ModE_Dapollonia.Checked = gs_spt_e_dapoll
        ModE_SchMenz.Checked = gs_spt_e_scmenz
        ModE_webb.Checked = gs_spt_e_webb

        '--------------------------Eu----------------------------------------------
        Eu_Stroud.Checked = gs_spt_eu_stroud
        Eu_Stroud_MouseHover(sender, e)

        '--------------------------Gt----------------------------------------------
        G_Otha.Checked = gs_spt_g_othagoto
        G_Otha_MouseHover(sender, e)
        G_OhsaIwa.Checked = gs_spt_g_ohsaiwas
        G_CrespVan.Checked = gs_spt_g_crespvan

        '-----------------------Cu-------------------------------------------------
        Cu_TerzPeck.Checked = gs_spt_cu_terpeck
        Cu_TerzPeck_MouseHover(sender, e)
        Cu_DM7.Checked = gs_spt_cu_dm7
        Cu_Sanglerat.Checked = gs_spt_cu_sanglerat
        Cu_ShioFukuni.Checked = gs_spt_cu_shioifu
        M_Farrent.Checked = gs_spt_m_farrent
        ' Two hover handlers run in this group, Cu_TerzPeck_MouseHover and M_Farrent_MouseHover,
        ' both unconditionally.
        M_Farrent_MouseHover(sender, e)

        M_MenzMelc.Checked = gs_spt_m_menzmal

        ' Liquefaction controls are enabled and filled only for SPT. For DP they are disabled and
        ' lb_liquefazione is shown instead, and the stored flags and amax/magn values are not
        ' copied in, so those controls keep their designer state.
        If gs_punpro = TipoProva.spt Then
            'Analisi liquefazione
            liq_seedidr.Enabled = True
            ' The hover handler is called before the liquefaction flags below are copied into
            ' their checkboxes.
            liq_seedidr_MouseHover(sender, e)

            liq_iwasaki.Enabled = True
            liq_seed.Enabled = True
            liq_toki.Enabled = True
            bt_info.Enabled = True

            liq_seedidr.Checked = gs_spt_liq_sid
            liq_iwasaki.Checked = gs_spt_liq_iwa
            liq_seed.Checked = gs_spt_liq_see
            liq_toki.Checked = gs_spt_liq_tok
            txt_amax.Enabled = True
            txt_magn.Enabled = True
            ' ToString on a numeric value uses the current culture, so the decimal separator in
            ' these boxes follows the machine's regional settings.
            txt_amax.Text = gs_liq_amax.ToString
            txt_magn.Text = gs_liq_magn.ToString
            lb_liquefazione.Visible = False


        ElseIf gs_punpro = TipoProva.dp Then
            'Analisi liquefazione
            liq_seedidr.Enabled = False
            ' For DP the liquefaction inputs and bt_info stay disabled, and the flags and
            ' amax/magn text are left unloaded.
            liq_iwasaki.Enabled = False
            liq_seed.Enabled = False
            liq_toki.Enabled = False
            bt_info.Enabled = False
            txt_amax.Enabled = False
            txt_magn.Enabled = False
            lb_liquefazione.Visible = True

        End If

        'Vs
        Vs_ohtagoto.Enabled = True
        ' The Vs controls are enabled for every test type, and Vs_ohtagoto_MouseHover is called
        ' before Vs_ohtagoto receives its stored flag.
        Vs_ohtagoto_MouseHover(sender, e)
        bt_etageol.Enabled = True
        Vs_ohtagoto.Checked = gs_spt_vs_ohtgot


        Vs_yoshmoto.Enabled = True
        Vs_yoshmoto.Checked = gs_spt_vs_yosmot


    End Sub


#Region "DR _ Bazaraa"
    ''' <summary>
    ''' Shows the Bazaraa description in txt_dr and highlights Dr_Bazaraa. Load also calls it to
    ''' mark the stored choice, which is why it ignores sender and e.
    ''' </summary>
    Private Sub Dr_Bazaraa_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dr_Bazaraa.MouseHover

        txt_dr.Text = "BAZARAA (1967)" & vbCrLf & vbCrLf & "Questa correlazione è valida per tutti i tipi di suolo, l’espressione per esprimere la densità relativa varia a seconda del valore della tensione verticale efficace espressa in kg/cm2."
        ' FromArgb(155, 150, 255, 150) is a light green at alpha 155 of 255, so the background
        ' partly shows through. The Dr and Fi handlers here all use this same value for the
        ' highlight.
        Dr_Bazaraa.BackColor = Color.FromArgb(155, 150, 255, 150)

        ' Resetting the other five Dr checkboxes keeps at most one highlighted. A new Dr
        ' correlation needs its own handler plus a reset line in each of the six existing
        ' handlers.
        Dr_Cubrinowski.BackColor = Color.FromName("Transparent")
        Dr_Gibbs.BackColor = Color.FromName("Transparent")
        Dr_Meyerhof.BackColor = Color.FromName("Transparent")
        Dr_Skempton.BackColor = Color.FromName("Transparent")
        Dr_ScMenz.BackColor = Color.FromName("Transparent")


    End Sub
#End Region

#Region "DR _ cubrinowski & ischiara"
    ''' <summary>
    ''' Load also calls this handler for the cubish choice on both test types, even though
    ''' Dr_Cubrinowski is hidden for DP.
    ''' </summary>
    Private Sub Dr_Cubrinowski_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dr_Cubrinowski.MouseHover
        txt_dr.Text = "CUBRINOWSKI E ISCHIARA (1988)" & vbCrLf & vbCrLf & "Questa correlazione è valida per tutti i tipi di suolo e prevede di calcolare un parametro N78 funzione del numero di colpi."
        Dr_Cubrinowski.BackColor = Color.FromArgb(155, 150, 255, 150)
        Dr_Bazaraa.BackColor = Color.FromName("Transparent")
        Dr_Gibbs.BackColor = Color.FromName("Transparent")
        Dr_Meyerhof.BackColor = Color.FromName("Transparent")
        Dr_Skempton.BackColor = Color.FromName("Transparent")
        Dr_ScMenz.BackColor = Color.FromName("Transparent")
    End Sub
#End Region

#Region "DR _ Gibbs & Holts"
    ''' <summary>
    ''' Same pattern: set the text, turn Dr_Gibbs green and make the other five Dr checkboxes
    ''' transparent. Load calls it for the gibhol choice.
    ''' </summary>
    Private Sub Dr_Gibbs_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dr_Gibbs.MouseHover
        txt_dr.Text = "GIBBS & HOLTS (1957)" & vbCrLf & vbCrLf & "Questa correlazione è valida per tutti i tipi di suolo e prevede di calcolare un parametro F funzione della tensione verticale totale."
        Dr_Gibbs.BackColor = Color.FromArgb(155, 150, 255, 150)
        Dr_Bazaraa.BackColor = Color.FromName("Transparent")
        Dr_Cubrinowski.BackColor = Color.FromName("Transparent")
        Dr_Meyerhof.BackColor = Color.FromName("Transparent")
        Dr_Skempton.BackColor = Color.FromName("Transparent")
        Dr_ScMenz.BackColor = Color.FromName("Transparent")
    End Sub
#End Region

#Region "DR_Meyerhof"
    ''' <summary>
    ''' Called from Load for the meyerh choice, and when the pointer rests on Dr_Meyerhof.
    ''' </summary>
    Private Sub Dr_Meyerhof_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dr_Meyerhof.MouseHover
        txt_dr.Text = "MEYERHOF (1957)" & vbCrLf & vbCrLf & "Meyerhof ha elaborato una correlazione valida per tutti i tipi di suolo per cui la densità relativa è funzione del numero di colpi e della tensione verticale efficace."
        Dr_Meyerhof.BackColor = Color.FromArgb(155, 150, 255, 150)
        Dr_Bazaraa.BackColor = Color.FromName("Transparent")
        Dr_Cubrinowski.BackColor = Color.FromName("Transparent")
        Dr_Gibbs.BackColor = Color.FromName("Transparent")
        Dr_Skempton.BackColor = Color.FromName("Transparent")
        Dr_ScMenz.BackColor = Color.FromName("Transparent")
    End Sub
#End Region

#Region "DR_Skempton"
    ''' <summary>
    ''' Called from Load for the skempt choice. Its text is the one Dr description that limits the
    ''' correlation to sands only.
    ''' </summary>
    Private Sub Dr_Skempton_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dr_Skempton.MouseHover
        txt_dr.Text = "SKEMPTON (1986)" & vbCrLf & vbCrLf & "Questa correlazione è valida solo per le sabbie e prevede di calcolare il numero di colpi normalizzati ad una tensione verticale efficace di 100 kPa."
        Dr_Skempton.BackColor = Color.FromArgb(155, 150, 255, 150)
        Dr_Bazaraa.BackColor = Color.FromName("Transparent")
        Dr_Cubrinowski.BackColor = Color.FromName("Transparent")
        Dr_Gibbs.BackColor = Color.FromName("Transparent")
        Dr_Meyerhof.BackColor = Color.FromName("Transparent")
        Dr_ScMenz.BackColor = Color.FromName("Transparent")
    End Sub
#End Region

#Region "DR_ScMenz"
    ''' <summary>
    ''' Called from Load for the scmeze choice. The combo boxes list this correlation at index 5.
    ''' </summary>
    Private Sub Dr_ScMenz_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dr_ScMenz.MouseHover
        txt_dr.Text = "SCHULTZE & MEZEMBACH (1961)" & vbCrLf & vbCrLf & "Questa correlazione è valida per le sabbie da fini a ghiaiose. La densità relativa è valutata in funzione del numero di colpi e della pressione verticale efficace."
        Dr_ScMenz.BackColor = Color.FromArgb(155, 150, 255, 150)
        Dr_Bazaraa.BackColor = Color.FromName("Transparent")
        Dr_Cubrinowski.BackColor = Color.FromName("Transparent")
        Dr_Gibbs.BackColor = Color.FromName("Transparent")
        Dr_Meyerhof.BackColor = Color.FromName("Transparent")
        Dr_Skempton.BackColor = Color.FromName("Transparent")
    End Sub
#End Region


    ''' <summary>
    ''' Sets all thirteen friction-angle flags and their checkboxes to True. The globals change as
    ''' soon as the button is clicked, and gs_spt_fi_scelta and the Sc_fi_ controls are not touched.
    ''' </summary>
    Private Sub bt_seleziona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_seleziona.Click
        gs_spt_fi_shifukrbs = True
        gs_spt_fi_shifukjnr = True
        gs_spt_fi_demello = True
        gs_spt_fi_peckhan = True
        gs_spt_fi_mitchel = True
        gs_spt_fi_hatuch = True
        gs_spt_fi_schmer75 = True
        gs_spt_fi_schmer78 = True
        gs_spt_fi_owaiwa = True
        gs_spt_fi_sowers = True
        gs_spt_fi_malcev = True
        gs_spt_fi_meyer1 = True
        gs_spt_fi_meyer2 = True
        ' The checkboxes are set after the globals so that both end in the same state; the Dr, E,
        ' G, Cu, M, liquefaction and Vs groups are unaffected.
        Fi_Hatanaka.Checked = True
        Fi_Mitchell.Checked = True
        Fi_Peck.Checked = True
        Fi_DeMello.Checked = True
        Fi_ShifukJNR.Checked = True
        Fi_ShifukRBS.Checked = True
        Fi_Schmertmann75.Checked = True
        Fi_Schmertmann78.Checked = True
        Fi_OwaIwa.Checked = True
        Fi_Sowers.Checked = True
        Fi_Malcev.Checked = True
        Fi_Meyer1.Checked = True
        Fi_Meyer2.Checked = True


    End Sub

    ''' <summary>
    ''' Mirrors bt_seleziona_Click and clears the same thirteen flags and checkboxes. The preferred
    ''' choice in gs_spt_fi_scelta stays as it was, so a preferred correlation can remain marked
    ''' while its checkbox is off.
    ''' </summary>
    Private Sub bt_deseleziona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_deseleziona.Click
        gs_spt_fi_shifukrbs = False
        gs_spt_fi_shifukjnr = False
        gs_spt_fi_demello = False
        gs_spt_fi_peckhan = False
        gs_spt_fi_mitchel = False
        gs_spt_fi_hatuch = False
        gs_spt_fi_schmer75 = False
        gs_spt_fi_schmer78 = False
        gs_spt_fi_owaiwa = False
        gs_spt_fi_sowers = False
        gs_spt_fi_malcev = False
        gs_spt_fi_meyer1 = False
        gs_spt_fi_meyer2 = False
        Fi_Hatanaka.Checked = False
        Fi_Mitchell.Checked = False
        Fi_Peck.Checked = False
        Fi_DeMello.Checked = False
        Fi_ShifukJNR.Checked = False
        Fi_ShifukRBS.Checked = False
        Fi_Schmertmann75.Checked = False
        Fi_Schmertmann78.Checked = False
        Fi_OwaIwa.Checked = False
        Fi_Sowers.Checked = False
        Fi_Malcev.Checked = False
        Fi_Meyer1.Checked = False
        Fi_Meyer2.Checked = False

    End Sub

#Region "Fi _ DeMello"
    ''' <summary>
    ''' Friction-angle handlers follow the Dr pattern, using txt_fi and thirteen Fi checkboxes. The
    ''' hovered checkbox turns green and the other twelve are reset, so a new Fi correlation needs a
    ''' reset line in every existing Fi handler.
    ''' </summary>
    Private Sub Fi_DeMello_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_DeMello.MouseHover
        txt_fi.Text = "DE MELLO (1971)" & vbCrLf & vbCrLf & "Questa correlazione è valida per tutti i tipi di suolo e l’angolo si ricava da un grafico in funzione del numero di colpi e della tensione totale verticale."
        Fi_DeMello.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromName("Transparent")

    End Sub
#End Region

#Region "Fi _ Hatanaka & Uchida"
    ''' <summary>
    ''' Here the DeMello reset comes before the highlight. The order of these assignments has no
    ''' effect, because each one targets a different control.
    ''' </summary>
    Private Sub Fi_Hatanaka_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_Hatanaka.MouseHover
        txt_fi.Text = "HATANAKA & UCHIDA (1996)" & vbCrLf & vbCrLf & "Questa correlazione è valida per tutti i tipi di suolo e si deve calcolare il valore di Nspt riferito ad un  rapporto di energia delle aste pari al 78%."
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromName("Transparent")
    End Sub
#End Region

#Region "Fi _ Mitchell"
    ''' <summary>
    ''' Called from Load for FiCorrelSPT.mitchell and on hover; it highlights Fi_Mitchell and clears
    ''' the other twelve.
    ''' </summary>
    Private Sub Fi_Mitchell_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_Mitchell.MouseHover
        txt_fi.Text = "MITCHELL (1978)" & vbCrLf & vbCrLf & "Questa correlazione è valida per tutti i tipi di suolo e l’angolo si ricava entrando in un grafico in funzione del numero di colpi e della tensione totale verticale."
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromName("Transparent")

    End Sub
#End Region

#Region "Fi _ Peck, Hanson & Thorburn"
    ''' <summary>
    ''' Called from Load for FiCorrelSPT.pechans. Its checkbox is Fi_Peck, while the flag is
    ''' gs_spt_fi_peckhan.
    ''' </summary>
    Private Sub Fi_Peck_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_Peck.MouseHover
        txt_fi.Text = "PECK, HANSON & THORBURN (1974)" & vbCrLf & vbCrLf & "Hanno fornito un abaco molto utilizzato nei paesi anglosassoni per misurare l’angolo di resistenza al taglio. La correlazione è valida per tutti i tipi di suolo. Si ricava l’angolo entrando in un grafico col valore di Nspt."
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromName("Transparent")
    End Sub
#End Region

#Region "Fi _ Schmertmann (1975)"
    ''' <summary>
    ''' Called from Load for FiCorrelSPT.schm75; the 1975 and 1978 Schmertmann correlations have
    ''' separate checkboxes, flags and handlers.
    ''' </summary>
    Private Sub Fi_Schmertmann75_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_Schmertmann75.MouseHover
        txt_fi.Text = "SCHMERTMANN (1975)" & vbCrLf & vbCrLf & "Questa correlazione è valida per tutti i tipi di suolo e l’angolo è calcolato in funzione della tensione verticale efficace e della pressione atmosferica."
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromName("Transparent")

    End Sub
#End Region

#Region "Fi _ Schmertmann (1978)"
    ''' <summary>
    ''' Called from Load for FiCorrelSPT.schm78. Its text restricts the correlation to sands and
    ''' gravels and bases the angle on relative density.
    ''' </summary>
    Private Sub Fi_Schmertmann78_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_Schmertmann78.MouseHover
        txt_fi.Text = "SCHMERTMANN (1978)" & vbCrLf & vbCrLf & "Questa correlazione è valida solo per le sabbie e le ghiaie e l’angolo è calcolato in funzione della densità relativa."
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromName("Transparent")
    End Sub
#End Region


End Class

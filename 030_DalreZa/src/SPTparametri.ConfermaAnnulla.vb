' Handles the three buttons of a parameter dialog for SPT-type tests. Conferma copies the state of
' the form's check boxes, option buttons and two combo boxes into shared gs_ globals. Annulla
' closes with Cancel, and Applicabilità opens a second dialog modally. Conferma runs three checks
' in order: the D.P./Cubrinowski check, then that at least one friction-angle correlation is
' ticked, then that a geological age is defined when Ohta and Goto is ticked. Only when all three
' pass does it set DialogResult to OK; any failed check leaves the dialog open.
Partial Public Class SPTparametri
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

#End Region

    Private Sub Conferma_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Conferma.Click

        ' A D.P. test cannot use the Cubrinowski correlation. The dialog stays open and this check
        ' runs before any setting is stored.
        If gs_punpro = TipoProva.dp And (CType(dr_correlaz.SelectedIndex, DrCorrelSPT) = DrCorrelSPT.cubish _
           Or CType(dr_correlaz2.SelectedIndex, DrCorrelSPT) = DrCorrelSPT.cubish) Then
            MessageBox.Show("Correlazione per il calcolo della densità" + vbCrLf _
                          + "relativa non disponibile per la prova D.P.", _
                          "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Each check box state is copied straight into its own Boolean global, so an unchecked box
        ' stores False.
        gs_spt_dr_skempt = Dr_Skempton.Checked
        gs_spt_dr_gibhol = Dr_Gibbs.Checked
        gs_spt_dr_meyerh = Dr_Meyerhof.Checked
        gs_spt_dr_bazara = Dr_Bazaraa.Checked
        gs_spt_dr_cubish = Dr_Cubrinowski.Checked
        gs_spt_dr_scmeze = Dr_ScMenz.Checked
        ' The ElseIf chain stores the first checked option button in this order. If none is
        ' checked, gs_spt_dr_scelta keeps the value it held before.
        If Sc_dr_Bazaraa.Checked = True Then
            gs_spt_dr_scelta = DrCorrelSPT.bazara
        ElseIf Sc_dr_CubIsc.Checked = True Then
            gs_spt_dr_scelta = DrCorrelSPT.cubish
        ElseIf Sc_dr_GibbsHolts.Checked = True Then
            gs_spt_dr_scelta = DrCorrelSPT.gibhol
        ElseIf Sc_dr_Meyerhof.Checked = True Then
            gs_spt_dr_scelta = DrCorrelSPT.meyerh
        ElseIf Sc_dr_Skempton.Checked = True Then
            gs_spt_dr_scelta = DrCorrelSPT.skempt
        ElseIf Sc_Dr_ScMenz.Checked = True Then
            gs_spt_dr_scelta = DrCorrelSPT.scmeze
        End If

        gs_spt_fi_hatuch = Fi_Hatanaka.Checked
        gs_spt_fi_mitchel = Fi_Mitchell.Checked
        gs_spt_fi_peckhan = Fi_Peck.Checked
        gs_spt_fi_demello = Fi_DeMello.Checked
        gs_spt_fi_shifukjnr = Fi_ShifukJNR.Checked
        gs_spt_fi_shifukrbs = Fi_ShifukRBS.Checked
        gs_spt_fi_schmer75 = Fi_Schmertmann75.Checked
        gs_spt_fi_schmer78 = Fi_Schmertmann78.Checked
        ' SelectedIndex is cast directly to DrCorrelSPT, so the combo box item order must match
        ' the enum values, as the D.P. check above also assumes. With no item selected the index
        ' is -1, and that value is stored as it is.
        gs_pundr = CType(dr_correlaz.SelectedIndex, DrCorrelSPT)
        gs_spt_fi_owaiwa = Fi_OwaIwa.Checked
        gs_spt_fi_sowers = Fi_Sowers.Checked
        gs_spt_fi_malcev = Fi_Malcev.Checked
        gs_spt_fi_meyer1 = Fi_Meyer1.Checked
        gs_spt_fi_meyer2 = Fi_Meyer2.Checked
        ' Uses the same first-match rule as the relative-density choice. For example, with both
        ' Sc_fi_HatUch and Sc_fi_Sowers checked, hathuc is stored. With none checked, the previous
        ' value stays.
        If Sc_fi_DeMello.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.demello
        ElseIf Sc_fi_HatUch.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.hathuc
        ElseIf Sc_fi_Mitchell.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.mitchell
        ElseIf Sc_fi_PecHans.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.pechans
        ElseIf Sc_fi_Schm75.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.schm75
        ElseIf Sc_fi_Schm78.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.schm78
        ElseIf Sc_fi_ShifukRBS.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.shifukRBS
        ElseIf Sc_fi_ShifukJNR.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.shifukJNR
        ElseIf Sc_fi_OwaIwa.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.owasiwas
        ElseIf Sc_fi_Sowers.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.sowers
        ElseIf Sc_fi_Malcev.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.malcev
        ElseIf Sc_fi_Meyer1.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.meyer1
        ElseIf Sc_fi_Meyer2.Checked = True Then
            gs_spt_fi_scelta = FiCorrelSPT.meyer2
        End If
        gs_spt_e_burbur = ModE_BeB.Checked
        gs_spt_e_stroud = ModE_Stroud.Checked
        gs_spt_e_jamiol = ModE_Jamiol.Checked
        gs_pundr2 = CType(dr_correlaz2.SelectedIndex, DrCorrelSPT)
        gs_spt_e_tornag = ModE_Tornaghi.Checked
        gs_spt_e_schmer = ModE_Schmert.Checked
        gs_spt_e_dapoll = ModE_Dapollonia.Checked
        gs_spt_e_scmenz = ModE_SchMenz.Checked
        gs_spt_e_webb = ModE_webb.Checked
        gs_spt_eu_stroud = Eu_Stroud.Checked
        gs_spt_g_othagoto = G_Otha.Checked
        gs_spt_g_ohsaiwas = G_OhsaIwa.Checked
        gs_spt_g_crespvan = G_CrespVan.Checked
        gs_spt_cu_terpeck = Cu_TerzPeck.Checked
        gs_spt_cu_dm7 = Cu_DM7.Checked
        gs_spt_cu_sanglerat = Cu_Sanglerat.Checked
        gs_spt_cu_shioifu = Cu_ShioFukuni.Checked
        gs_spt_m_farrent = M_Farrent.Checked
        gs_spt_m_menzmal = M_MenzMelc.Checked

        ' At least one of the thirteen friction-angle flags must be True. When this check stops
        ' the confirmation, the globals assigned above already hold their new values and the
        ' dialog stays open.
        If gs_spt_fi_shifukrbs = False _
           And gs_spt_fi_shifukjnr = False _
           And gs_spt_fi_demello = False _
           And gs_spt_fi_peckhan = False _
           And gs_spt_fi_mitchel = False _
           And gs_spt_fi_hatuch = False _
           And gs_spt_fi_schmer78 = False _
           And gs_spt_fi_schmer75 = False _
           And gs_spt_fi_owaiwa = False _
           And gs_spt_fi_sowers = False _
           And gs_spt_fi_malcev = False _
           And gs_spt_fi_meyer1 = False _
           And gs_spt_fi_meyer2 = False Then
            MessageBox.Show("Scegliere una correlazione per" + vbCrLf + "il calcolo dell'angolo di attrito.", _
                            "Is GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        gs_spt_liq_sid = liq_seedidr.Checked
        gs_spt_liq_iwa = liq_iwasaki.Checked
        gs_spt_liq_see = liq_seed.Checked
        gs_spt_liq_tok = liq_toki.Checked
        gs_spt_vs_ohtgot = Vs_ohtagoto.Checked
        gs_spt_vs_yosmot = Vs_yoshmoto.Checked

        ' gs_spt_eta is not set by this dialog. If it is False while Ohta and Goto is ticked,
        ' confirmation stops here, even though the liquefaction and velocity flags are already
        ' stored.
        If gs_spt_vs_ohtgot = True And gs_spt_eta = False Then
            MessageBox.Show("Definire l'età geologica degli strati per il calcolo della" + vbCrLf + _
                            "velocità delle onde con il metodo di Ohta e Goto.", _
                            "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The caller of ShowDialog sees DialogResult OK as confirmation. Close then ends the modal
        ' loop.
        MyBase.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Annulla.Click
        ' Writes no globals. Values already stored by a Conferma click that stopped at one of its
        ' checks stay as they are.
        MyBase.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Applicabilità_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Applicabilità.Click

        ' Shown modally with this form as owner, and Using disposes the child form once it closes.
        Using fApplicabilità As New SPTapplicabilita
            fApplicabilità.ShowDialog(Me)
        End Using

    End Sub

End Class

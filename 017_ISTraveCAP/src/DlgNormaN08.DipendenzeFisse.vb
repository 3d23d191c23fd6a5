' Recomputes and shows the derived material values (concrete, reinforcing bars, tendons,
' anchorage, loss table) of a dialog, and switches paired controls on or off to match the current
' choices. Each change handler writes the new choice into slot 1 of the matching g_db array and
' then calls PannelloDipendenzeFisse, so the recomputation always sees the new value. The
' constructor calls copiaDatabaseMateriali(0, 1) before filling the panels; OK calls
' copiaDatabaseMateriali(1, 0) and Cancel closes without that call. The shared flag
' m_DisattivaEvento stops handlers from reacting while the code itself sets control values.
Imports MideVan

Partial Public Class DlgNormaN08
    Inherits System.Windows.Forms.Form


   ''' <summary>
   ''' Rebuilds every computed field from the nr3_N08 functions, reading and showing only. Doubles
   ''' assigned to Text go through Visual Basic's implicit string conversion, so separators follow
   ''' the current culture.
   ''' </summary>
   Sub PannelloDipendenzeFisse()
      ' 1 when the minimum-thickness box is checked, else 0; it adds the "0.8*" prefix to the
      ' concrete stress labels only.
      Dim i_spe5cm As Integer
      ' Keeps the caller's flag value so it can be put back on exit rather than forced to False;
      ' the constructor sets the flag True before InitializeComponent and relies on that.
      Dim m_disattivaEventoSave As Boolean
      '------------------------------------------------------------------------
      i_spe5cm = InteroDaBooleano_(c_clstra_SpeMin5cm.Checked)
      '------------------------------------------------------------------------
      m_disattivaEventoSave = m_DisattivaEvento
      ' Setting Text, Enabled or Visible below can raise change events; with the flag True those
      ' handlers return at once instead of writing to g_db and calling this method again.
      m_DisattivaEvento = True
      ' Shown unrounded, unlike the other strengths, which are rounded to 2 decimals.
      c_clstra_rck.Text = nr3_N08_clT_rck_(-1, 1)
      c_clstra_fck.Text = Math.Round(nr3_N08_clT_fck_(-1, 1), 2)
      c_clstra_fcd.Text = Math.Round(nr3_N08_clT_fcd_(-1, 1), 2)
      c_clstra_fcm.Text = Math.Round(nr3_N08_clT_fcm_(-1, 1), 2)
      c_clstra_fctm.Text = Math.Round(nr3_N08_clT_fctm_(-1, 1), 2)
      c_clstra_fctk.Text = Math.Round(nr3_N08_clT_fctk_(-1, 1), 2)
      c_clstra_fctd.Text = Math.Round(nr3_N08_clT_fctd_(-1, 1), 2)
      c_clstra_stff.Text = Math.Round(nr3_N08_clT_stff_(-1, 1), 2)
      ' Ticked means the user types the modulus and the automatic field is locked; the automatic
      ' value is still computed and shown below either way.
      If c_clstra_Ecome.Checked = True Then
         c_clstra_Eute.Enabled = True
         c_clstra_Eauto.Enabled = False
      Else
         c_clstra_Eute.Enabled = False
         c_clstra_Eauto.Enabled = True
      End If
      ' Strains are multiplied by MOLEPS for display and rounded to 3 decimals; the loss grid
      ' handler divides by the same factor on the way back.
      c_clstra_ec2.Text = Math.Round(nr3_N08_clT_ec2_(1) * MOLEPS, 3)
      c_clstra_ecu.Text = Math.Round(nr3_N08_clT_ecu_(1) * MOLEPS, 3)
      c_clsget_rck.Text = nr3_N08_clG_rck_(1)
      c_clstra_Eauto.Text = Math.Round(nr3_N08_ClT_Ecm_(-1, 1, 1), 1)
      Dim coeff As Double
      ' coeff is passed into each stress call and read straight after for the label, so each label
      ' shows the value coeff holds once that call returns.
      c_cls_EseRaraComp_Sc.Text = Math.Round(nr3_N08_clT_EseRaraComp_Sc_(-1, 1, coeff, 1), 2)
      ' Example: with cosa 0, coeff 0.6 and i_spe5cm 1, the label reads "S rara (0.8*0.6*fck)".
      c_labelcls_EseRaraComp_Sc.Text = DescrizioneSigmaMax_(0, coeff, i_spe5cm)  '  rara  Err compar
      c_ClG_EseRaraComp_Sc.Text = Math.Round(nr3_N08_clG_EseRaraComp_Sc_(1, coeff), 2)
      ' The second-stage concrete labels omit spe5cm, so they never get the 0.8 prefix.
      c_labelClG_EseRaraComp_Sc.Text = DescrizioneSigmaMax_(0, coeff)
      c_cls_EseQPComp_Sc.Text = Math.Round(nr3_N08_clT_EseQPComp_Sc_(-1, 1, coeff), 2)
      c_labelcls_EseQPComp_Sc.Text = DescrizioneSigmaMax_(1, coeff, i_spe5cm) '     q.p. Err compar
      c_ClG_EseQPComp_Sc.Text = Math.Round(nr3_N08_clG_EseQPComp_Sc_(1, coeff), 2)
      c_labelClG_EseQPComp_Sc.Text = DescrizioneSigmaMax_(1, coeff) '     q.p. Err compar

      ' From here coeff is reused as a plain return value, with 999999 treated as a marker: the
      ' field shows "---" and DescrizioneSigmaMax_ labels it "(NO limite)".
      coeff = nr3_N08_clT_fesFreqTraz_Sc_(-1, 1)
      If coeff = 999999 Then
         c_cls_fesFreqTraz_Sc.Text = "---"
      Else
         c_cls_fesFreqTraz_Sc.Text = Math.Round(coeff, 2)
      End If
      ' The label gets the raw coeff, including the marker value, so it can choose between no
      ' limit, decompression or fctm/1.2.
      c_labelcls_fesFreqTraz_Sc.Text = DescrizioneSigmaMax_(5, coeff) '     Freq fess estens
      coeff = nr3_N08_clT_fesQpTraz_Sc_(1)
      If coeff = 999999 Then
         c_cls_fesQPTraz_Sc.Text = "---"
      Else
         c_cls_fesQPTraz_Sc.Text = Math.Round(coeff, 2)
      End If
      c_labelcls_fesQPTraz_Sc.Text = DescrizioneSigmaMax_(6, coeff) '     q.p. fess estens
      coeff = nr3_N08_clT_fesRareTraz_Sc_(-1, 1)
      If coeff = 999999 Then
         c_cls_fesRareTraz_Sc.Text = "---"
      Else
         c_cls_fesRareTraz_Sc.Text = Math.Round(coeff, 2)
      End If
      c_labelcls_fesRareTraz_Sc.Text = DescrizioneSigmaMax_(7, coeff) '     rara  fess estens
      ' Same function as the rare tensile limit, but with sp3_stepDiTaglio_() as first argument
      ' instead of -1; the result is labelled as the initial Sj value (cosa 8).
      coeff = nr3_N08_clT_fesRareTraz_Sc_(sp3_stepDiTaglio_(), 1)
      If coeff = 999999 Then
         c_cls_fesInizRareTraz_Sc.Text = "---"
      Else
         c_cls_fesInizRareTraz_Sc.Text = Math.Round(coeff, 2)
      End If
      c_labelcls_fesInizRareTraz_Sc.Text = DescrizioneSigmaMax_(8, coeff) '     rara  fess estens Nuova Sj iniziale
      ' The wd results are shown unrounded and get no label.
      coeff = nr3_N08_fes_Freq_wd_(1)
      If coeff = 999999 Then
         c_freq_wd.Text = "---"
      Else
         c_freq_wd.Text = coeff
      End If
      coeff = nr3_N08_fes_QP_wd_(1)
      If coeff = 999999 Then
         c_QP_wd.Text = "---"
      Else
         c_QP_wd.Text = coeff
      End If

      ' coeff still holds the quasi-permanent wd result when handed to this call. The two initial
      ' compression fields differ only in the last argument (0 or 1) and share label kind 3.
      c_cls_InizCom1_Sc.Text = Math.Round(nr3_N08_clT_EseRaraComp_Sc_(sp3_stepDiTaglio_(), 1, coeff, 0), 2)
      c_labelcls_InizCom1_Sc.Text = DescrizioneSigmaMax_(3, coeff, i_spe5cm) '   Prec Comp iniziale
      c_cls_InizComp_Sc.Text = Math.Round(nr3_N08_clT_EseRaraComp_Sc_(sp3_stepDiTaglio_(), 1, coeff, 1), 2)
      c_labelcls_InizComp_Sc.Text = DescrizioneSigmaMax_(3, coeff, i_spe5cm) '   Prec Comp iniziale
      ' Second-stage concrete, bars and tendons are all evaluated on slot 1 only.
      c_clsget_E.Text = Math.Round(nr3_N08_ClG_Ecm_(1), 1)
      c_clsget_fck.Text = Math.Round(nr3_N08_clG_fck_(1), 2)
      c_clsget_fcd.Text = Math.Round(nr3_N08_clG_fcd_(1), 2)
      c_clsget_fctk.Text = Math.Round(nr3_N08_clG_fctk_(1), 2)
      c_clsget_fctd.Text = Math.Round(nr3_N08_clG_fctd_(1), 2)
      c_fer_fyk.Text = Math.Round(nr3_N08_fer_fyk_(1), 1)
      c_fer_ftk.Text = Math.Round(nr3_N08_fer_ftk_(1), 1)
      c_fer_fyd.Text = Math.Round(nr3_N08_fer_fyd_(1), 1)
      c_fer_fud.Text = Math.Round(nr3_N08_fer_fud_(1), 1)
      c_fer_ftd.Text = Math.Round(nr3_N08_fer_ftd_(1), 1)
      c_fer_sRa.Text = Math.Round(nr3_N08_fer_sRa_(1), 1)
      c_fer_euk.Text = Math.Round(nr3_N08_fer_euk_(1) * MOLEPS, 3)
      c_fer_eud.Text = Math.Round(nr3_N08_fer_eud_(1) * MOLEPS, 3)
      c_fer_eyd.Text = Math.Round(nr3_N08_fer_eyd_(1) * MOLEPS, 3)
      ' Rounded to whole units, unlike the other bar values.
      c_fer_E.Text = Math.Round(nr3_N08_fer_Es_(-1, 1, 1), 0)
      ' The homogenisation field is editable only while c_fer_nute is ticked.
      If c_fer_nute.Checked = True Then
         c_fer_omogen.Enabled = True
      Else
         c_fer_omogen.Enabled = False
      End If
      ' The c_NOB450A control is visible only for the first bar type in the list.
      If c_fer_tip.SelectedIndex = 0 Then
         c_NOB450A.Visible = True
      Else
         c_NOB450A.Visible = False
      End If
      c_cav_fyd.Text = Math.Round(nr3_N08_cav_fyd_(1), 1)
      c_cav_ftd.Text = Math.Round(nr3_N08_cav_ftd_(1), 1)
      c_cav_fud.Text = Math.Round(nr3_N08_cav_fud_(1), 1)
      c_cav_sRa.Text = Math.Round(nr3_N08_cav_sRa_(1), 1)
      c_cav_ssi.Text = Math.Round(nr3_N08_cav_ssi_(1, 0), 1)              'Op al limite/50
      c_cav_svr.Text = Math.Round(nr3_N08_cav_svr_(1), 1)
      c_cav_ssm.Text = Math.Round(nr3_N08_cav_ssi_(1, 1), 1)              'Op attorno allo snervamento
      ' Shown unrounded.
      c_cav_E.Text = nr3_N08_cav_Es_()
      ' The fyk label text depends on the tendon type: index 0 gives fp(0.1)k, any other index
      ' gives fp(1)k.
      If c_cav_tip.SelectedIndex = 0 Then
         c_labelcav_fyk.Text = "fp(0.1)k = fyk"
      Else
         c_labelcav_fyk.Text = "fp(1)k = fyk"
      End If
      c_cav_euk.Text = Math.Round(nr3_N08_cav_euk_(1) * MOLEPS, 3)
      c_cav_eud.Text = Math.Round(nr3_N08_cav_eud_(1) * MOLEPS, 3)
      c_cav_eyd.Text = Math.Round(nr3_N08_cav_eyd_(1) * MOLEPS, 3)
      c_cav_csi.Text = nr3_N08_cav_csi_(1)
      ' Exactly one of the two stress fields is editable, chosen by c_cav_usaSvr.
      If c_cav_usaSvr.Checked = True Then
         c_cav_ssi.Enabled = False
         c_cav_ssm.Enabled = True
      Else
         c_cav_ssi.Enabled = True
         c_cav_ssm.Enabled = False
      End If
      c_anc_fbpt.Text = Math.Round(nr3_N08_anc_fbpt_(-1, 1), 1)
      c_anc_fbpd.Text = Math.Round(nr3_N08_anc_fbpd_(1), 1)
      '----------- l0 ---------------------------
      coeff = 0.9 * nr3_N08_cav_ssi_(1, 0)
      ' coeff is 0.9 times the tendon stress from nr3_N08_cav_ssi_(1, 0) and is shared by the l0,
      ' l1 and l2 lengths, each rounded to whole units.
      c_anc_lpt0.Text = Math.Round(nr3_N08_anc_lpt0_(1.0#, coeff, -1, 1), 0)
      '---------- l1 -----------------
      c_anc_lpt1.Text = Math.Round(nr3_N08_anc_lpt1_(1.0#, coeff, -1, 1), 0)

      '------------------------------------------
      c_anc_lpt2.Text = Math.Round(nr3_N08_anc_lpt2_(1.0#, coeff, -1, 1), 0)
      '------------------------------------------
      Dim fyd As Double
      ' The design length uses a different stress, 0.9 times sRa, together with fyd.
      coeff = 0.9 * nr3_N08_cav_sRa_(1)
      fyd = nr3_N08_cav_fyd_(1)
      c_anc_lbpd.Text = Math.Round(nr3_N08_anc_lbpd_(1.0#, coeff, fyd, 1), 0)
      Dim bAutomatico As Boolean
      bAutomatico = c_anc_automatico.Checked

      ' The same checkbox value drives both groups: when automatic is on, the two bond strengths
      ' are editable and the four lengths are read-only; when off, the reverse.
      c_anc_fbpt.Enabled = bAutomatico
      c_anc_fbpd.Enabled = bAutomatico
      c_anc_lpt0.ReadOnly = bAutomatico
      c_anc_lpt1.ReadOnly = bAutomatico
      c_anc_lpt2.ReadOnly = bAutomatico
      c_anc_lbpd.ReadOnly = bAutomatico
      ' With a variable rck, the modulus choice and the first initial compression field are
      ' enabled and the second locked; otherwise all modulus controls are off and the enabled pair
      ' is swapped.
      If c_rckvariabile.Checked = True Then
         c_rckmol.Enabled = True
         c_clstra_EtaglioCome.Enabled = True
         If c_clstra_EtaglioCome.Checked = True Then
            c_clstra_EtaglioUte.Enabled = True
            c_clstra_EtaglioAuto.Enabled = False
         Else
            c_clstra_EtaglioUte.Enabled = False
            c_clstra_EtaglioAuto.Enabled = True
         End If
         c_cls_InizComp_Sc.Enabled = True
         c_cls_InizCom1_Sc.Enabled = False
      Else
         c_rckmol.Enabled = False
         c_clstra_EtaglioCome.Enabled = False
         c_clstra_EtaglioUte.Enabled = False
         c_clstra_EtaglioAuto.Enabled = False
         c_cls_InizComp_Sc.Enabled = False
         c_cls_InizCom1_Sc.Enabled = True
      End If
      ' The automatic modulus at the cut step is always recomputed, even when its field is
      ' disabled.
      c_clstra_EtaglioAuto.Text = Math.Round(nr3_N08_ClT_Ecm_(sp3_stepDiTaglio_(), 1, 1), 1)
      ' Only one of the two ro1000 class fields is editable, chosen by c_classecavi2.
      If c_classecavi2.Checked = True Then
         c_ro1000_cl1.Enabled = False
         c_ro1000_cl2.Enabled = True
      Else
         c_ro1000_cl1.Enabled = True
         c_ro1000_cl2.Enabled = False
      End If
      ' Loss mode picks editable grid columns, white meaning open: mode 0 opens column 3 only;
      ' mode 1 opens columns 0 to 2; any other index leaves every column read-only, with column 4
      ' white.
      If c_perditeCome.SelectedIndex = 0 Then
         c_CtrGriPerdite.GriTitoloColonne(0).ColSfondo = Color.Gray
         c_CtrGriPerdite.GriTitoloColonne(1).ColSfondo = Color.Gray
         c_CtrGriPerdite.GriTitoloColonne(2).ColSfondo = Color.Gray
         c_CtrGriPerdite.GriTitoloColonne(3).ColSfondo = Color.White
         c_CtrGriPerdite.GriTitoloColonne(4).ColSfondo = Color.Gray
         c_CtrGriPerdite.GriTitoloColonne(0).SolaLettura = True
         c_CtrGriPerdite.GriTitoloColonne(1).SolaLettura = True
         c_CtrGriPerdite.GriTitoloColonne(2).SolaLettura = True
         c_CtrGriPerdite.GriTitoloColonne(3).SolaLettura = False
         c_CtrGriPerdite.GriTitoloColonne(4).SolaLettura = True
      ElseIf c_perditeCome.SelectedIndex = 1 Then
         c_CtrGriPerdite.GriTitoloColonne(0).ColSfondo = Color.White
         c_CtrGriPerdite.GriTitoloColonne(1).ColSfondo = Color.White
         c_CtrGriPerdite.GriTitoloColonne(2).ColSfondo = Color.White
         c_CtrGriPerdite.GriTitoloColonne(3).ColSfondo = Color.Gray
         c_CtrGriPerdite.GriTitoloColonne(4).ColSfondo = Color.Gray
         c_CtrGriPerdite.GriTitoloColonne(0).SolaLettura = False
         c_CtrGriPerdite.GriTitoloColonne(1).SolaLettura = False
         c_CtrGriPerdite.GriTitoloColonne(2).SolaLettura = False
         c_CtrGriPerdite.GriTitoloColonne(3).SolaLettura = True
         c_CtrGriPerdite.GriTitoloColonne(4).SolaLettura = True
      Else
         c_CtrGriPerdite.GriTitoloColonne(0).ColSfondo = Color.Gray
         c_CtrGriPerdite.GriTitoloColonne(1).ColSfondo = Color.Gray
         c_CtrGriPerdite.GriTitoloColonne(2).ColSfondo = Color.Gray
         c_CtrGriPerdite.GriTitoloColonne(3).ColSfondo = Color.Gray
         c_CtrGriPerdite.GriTitoloColonne(4).ColSfondo = Color.White
         c_CtrGriPerdite.GriTitoloColonne(0).SolaLettura = True
         c_CtrGriPerdite.GriTitoloColonne(1).SolaLettura = True
         c_CtrGriPerdite.GriTitoloColonne(2).SolaLettura = True
         c_CtrGriPerdite.GriTitoloColonne(3).SolaLettura = True
         c_CtrGriPerdite.GriTitoloColonne(4).SolaLettura = True

      End If
      ''------------------
      c_cadRilas.Text = Math.Round(nr3_N08_CoeffRilass_(0.8, 1) * g_db.pe2_ril_coefRid(1), 3)

      ' Exactly one of the two theta fields is enabled, depending on the variable-theta box.
      If ck_tg2_tetavariabile.Checked = True Then
         tb_tg2_Mz_trasl_tetafis.Enabled = False
         tb_tg2_Mz_trasl_tetavar.Enabled = True
      Else
         tb_tg2_Mz_trasl_tetafis.Enabled = True
         tb_tg2_Mz_trasl_tetavar.Enabled = False
      End If

      ' Restoring the saved value keeps the flag True when the caller had set it, so outer code
      ' still sees events as disabled.
      m_DisattivaEvento = m_disattivaEventoSave
   End Sub

   'fine PannelloDipendenzeFisse

   Function DescrizioneSigmaMax_(cosa As Integer, coeff As Double, Optional spe5cm As Integer = 0) As String
      Dim t As String

      ' Only the value 1 adds the prefix; the default 0 or any other value leaves it empty.
      If spe5cm = 1 Then
         t = "0.8*"         'ridotta del 20%
      Else
         t = ""
      End If

      ' Example: cosa 3 with coeff 0.45 and no prefix gives "S (0.45*fck)".
      If cosa = 0 Then
         Return "S rara (" & t & coeff & "*fck)"
      ElseIf cosa = 1 Then
         Return "S q.p. (" & t & coeff & "*fck)"
      ElseIf cosa = 2 Then
         Return "S trazione rare  (" & t & coeff & "*fck)"
      ElseIf cosa = 3 Then
         Return "S (" & t & coeff & "*fck)"
      End If

      ' For cosa 5 to 8, t is reused to hold the kind of limit. Example: coeff 0 gives "S
      ' q.p.(decompr.)" for cosa 6, and 999999 gives "(NO limite)".
      If cosa >= 5 And cosa <= 8 Then
         If coeff = 999999 Then
            t = "(NO limite)"
         ElseIf coeff < 0.000001 Then
            t = "(decompr.)"
         Else
            t = "(fctm/1.2)"
         End If
         If cosa = 5 Then
            Return "S freq." & t          'S freq. (fctm / 1.2)
         ElseIf cosa = 6 Then
            Return "S q.p." & t           'S q.p.  (fctm / 1.2)
         ElseIf cosa = 7 Then
            Return "S rare" & t           'S rare  (fctm / 1.2)
         ElseIf cosa = 8 Then
            Return "Sj rare" & t          'Sj rare (fctm / 1.2)
         End If
      End If
      ' Reached for cosa 4, negative values or values above 8, which get an empty caption.
      Return ""
   End Function

   ''' <summary>
   ''' The flag is True during InitializeComponent so any change events raised while the designer
   ''' sets up controls return without touching g_db.
   ''' </summary>
   Public Sub New()
      m_DisattivaEvento = True
      ' Chiamata richiesta dalla finestra di progettazione.
      InitializeComponent()
      ' Aggiungi il codice di inizializzazione dopo InitializeComponent().
      m_DisattivaEvento = False
      ' The copy runs before PannelloImposta and PannelloScrivi, so those panels read the values
      ' it copies.
      copiaDatabaseMateriali(0, 1)
      PannelloImposta()
      PannelloScrivi(1)
   End Sub


   Private Sub c_bt_ok_Click(sender As Object, e As EventArgs) Handles c_bt_ok.Click
      ' The copy back runs before DialogResult is set and the form closes; Cancel skips this call.
      copiaDatabaseMateriali(1, 0)
      Me.DialogResult = DialogResult.OK
      Me.Close()
   End Sub

   Private Sub c_bt_canc_Click(sender As Object, e As EventArgs) Handles c_bt_canc.Click
      Me.DialogResult = DialogResult.Cancel
      Me.Close()
   End Sub


   ''' <summary>
   ''' Sets caption, active panel and file name on the shared DlgImmagini instance, then shows it as
   ''' a modal dialog.
   ''' </summary>
   Private Sub aiuto_tabClassi_c_Click(sender As Object, e As EventArgs) Handles aiuto_tabClassi_c.Click
      DlgImmagini.Im2_form_imm_formtext = "EC2 - [8.10.2] - Figura 8.17"
      DlgImmagini.Im2_form_imm_PBattivo = 1
      DlgImmagini.Im2_form_imm_nomfil = ""
      DlgImmagini.ShowDialog()
   End Sub

   ''' <summary>
   ''' Handlers follow one pattern: return if events are disabled, store the new choice in slot 1 of
   ''' the g_db array, then recompute. The CType cast relies on the list order matching the enum
   ''' order.
   ''' </summary>
   Private Sub c_ambiente_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_ambiente.SelectedIndexChanged
      If m_DisattivaEvento Then Return
      g_db.nr2_N08_ambiente(1) = CType(c_ambiente.SelectedIndex, TipoAmbiente_N08)
      PannelloDipendenzeFisse()
   End Sub

   Private Sub c_clstra_SpeMin5cm_CheckedChanged(sender As Object, e As EventArgs) Handles c_clstra_SpeMin5cm.CheckedChanged
      If m_DisattivaEvento Then Return
      g_db.nr2_N08_SpeMin5cm(1) = InteroDaBooleano_(c_clstra_SpeMin5cm.Checked)
      PannelloDipendenzeFisse()
   End Sub

   ''' <summary>
   ''' Recomputes only; nothing is written to g_db.
   ''' </summary>
   Private Sub c_clstra_ArmSussTesa_CheckedChanged(sender As Object, e As EventArgs)
      If m_DisattivaEvento Then Return

      PannelloDipendenzeFisse()
   End Sub

   Private Sub c_clstra_ArmSussTesa1_CheckedChanged(sender As Object, e As EventArgs)
      If m_DisattivaEvento Then Return
      PannelloDipendenzeFisse()
   End Sub

   Private Sub c_clstra_ArmSussTesa0_CheckedChanged(sender As Object, e As EventArgs)
      If m_DisattivaEvento Then Return
      PannelloDipendenzeFisse()
   End Sub


   Private Sub c_clstra_ArmSussTesa1_CheckedChanged_1(sender As Object, e As EventArgs)
      If m_DisattivaEvento Then Return
      PannelloDipendenzeFisse()
   End Sub

   Private Sub c_fer_tip_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_fer_tip.SelectedIndexChanged
      If m_DisattivaEvento Then Return
      g_db.nr2_N08_Fer_Tipo(1) = CType(c_fer_tip.SelectedIndex, TipoFerri_N08)
      PannelloDipendenzeFisse()
   End Sub


   Private Sub c_cav_incl_CheckedChanged(sender As Object, e As EventArgs) Handles c_cav_incl.CheckedChanged
      If m_DisattivaEvento Then Return
      g_db.nr2_N08_Cav_DiaIncl(1) = InteroDaBooleano_(c_cav_incl.Checked)

      PannelloDipendenzeFisse()
   End Sub

   Private Sub c_anc_automatico_CheckedChanged(sender As Object, e As EventArgs) Handles c_anc_automatico.CheckedChanged
      If m_DisattivaEvento Then Return
      g_db.nr2_N08_Anc_automatico(1) = InteroDaBooleano_(c_anc_automatico.Checked)
      PannelloDipendenzeFisse()
   End Sub

   Private Sub c_cav_tip_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_cav_tip.SelectedIndexChanged
      If m_DisattivaEvento Then Return
      g_db.nr2_N08_Cav_Tipo(1) = CType(c_cav_tip.SelectedIndex, TipoCavi_N08)

      PannelloDipendenzeFisse()
   End Sub

   ''' <summary>
   ''' Recomputes only; nothing is written to g_db.
   ''' </summary>
   Private Sub c_clstra_gc_ISNumTextChanged(sender As Object, e As EventArgs)
      If m_DisattivaEvento Then Return
      PannelloDipendenzeFisse()
   End Sub

   Private Sub c_fer_omo_ISNumTextChanged(sender As Object, e As EventArgs)
      If m_DisattivaEvento Then Return
      PannelloDipendenzeFisse()
   End Sub

   Private Sub c_cav_omo_ISNumTextChanged(sender As Object, e As EventArgs)
      If m_DisattivaEvento Then Return
      PannelloDipendenzeFisse()
   End Sub

   ''' <summary>
   ''' Changing the mode reconfigures the loss grid columns through PannelloDipendenzeFisse.
   ''' </summary>
   Private Sub c_perditeCome_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_perditeCome.SelectedIndexChanged
      If m_DisattivaEvento Then Return
      g_db.sp2_perdite(1) = c_perditeCome.SelectedIndex
      PannelloDipendenzeFisse()
   End Sub

   ''' <summary>
   ''' Reads back every row from 0 to sp2_numero - 1, columns 0 to 3, divided by MOLEPS; column 4 is
   ''' never read back. No m_DisattivaEvento check and no recompute here, so it also runs when the
   ''' grid is filled by code.
   ''' </summary>
   Private Sub c_CtrGriPerdite_ISGriTextChanged(sender As Object, e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_CtrGriPerdite.ISGriTextChanged
      For i As Integer = 0 To g_db.sp2_numero - 1
         g_db.sp2_ritiro(1, i) = c_CtrGriPerdite.GriValoreNumero(i, 0) / MOLEPS
         g_db.sp2_fluage(1, i) = c_CtrGriPerdite.GriValoreNumero(i, 1) / MOLEPS
         g_db.sp2_rilass(1, i) = c_CtrGriPerdite.GriValoreNumero(i, 2) / MOLEPS
         g_db.sp2_pertot(1, i) = c_CtrGriPerdite.GriValoreNumero(i, 3) / MOLEPS
      Next
   End Sub

   ''' <summary>
   ''' Accepts every edit with no validation.
   ''' </summary>
   Private Sub c_CtrGriPerdite_ISGriTextChanging(sender As Object, e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_CtrGriPerdite.ISGriTextChanging
      e.ConsentiModifica = True

   End Sub

   Private Sub c_stagionatura_SelectedIndexChanged(sender As Object, e As EventArgs)
      If m_DisattivaEvento Then Return
      PannelloDipendenzeFisse()
   End Sub

   Private Sub c_MoltfptkRilass_ISNumTextChanged(sender As Object, e As EventArgs)
      If m_DisattivaEvento Then Return
      PannelloDipendenzeFisse()
   End Sub

   ''' <summary>
   ''' Recomputes only; the handler below is the one that also stores the choice in g_db.
   ''' </summary>
   Private Sub c_rckvariabile_CheckedChanged(sender As Object, e As EventArgs)
      If m_DisattivaEvento Then Return
      PannelloDipendenzeFisse()
   End Sub

   Private Sub c_CtrGriRck_ISGriTextChanging(sender As Object, e As CtrGriStringhe.ISGriTextChangingEventArgs)
      e.ConsentiModifica = True
   End Sub

   Private Sub c_clstra_Ecome_CheckedChanged(sender As Object, e As EventArgs) Handles c_clstra_Ecome.CheckedChanged
      If m_DisattivaEvento Then Return
      g_db.nr2_N08_clT_Ecome(1) = InteroDaBooleano_(c_clstra_Ecome.Checked)

      PannelloDipendenzeFisse()
   End Sub


   ''' <summary>
   ''' Stores the variable-rck choice as 0 or 1, then recomputes, which switches the modulus and
   ''' initial compression controls.
   ''' </summary>
   Private Sub c_rckvariabile_CheckedChanged_1(sender As Object, e As EventArgs) Handles c_rckvariabile.CheckedChanged
      If m_DisattivaEvento Then Return
      g_db.nr2_RckRid(1) = InteroDaBooleano_(c_rckvariabile.Checked)
      PannelloDipendenzeFisse()
   End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CadutaMassi
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents cad_cm As MideVan.CtrMiniCad
    Friend WithEvents CtrPancolonna_dati As MideVan.CtrPanColonna
    Friend WithEvents CtrPanTendina_masso As MideVan.CtrPanTendina
    Friend WithEvents CtrPanTendina_terreno As MideVan.CtrPanTendina
    Friend WithEvents CtrPanTendina_barriere As MideVan.CtrPanTendina
    Friend WithEvents CtrPanTendina_profilo As MideVan.CtrPanTendina
    Friend WithEvents CtrGri_vers As MideVan.CtrGriStringhe
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CtrGri_TipTer As MideVan.CtrGriStringhe
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents cb_disg_puntiforme As System.Windows.Forms.CheckBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents c_M_x As MideVan.CtrNumero
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents c_M_y As MideVan.CtrNumero
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c_M_xi As MideVan.CtrNumero
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents c_M_yi As MideVan.CtrNumero
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents c_M_Vh As MideVan.CtrNumero
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents c_M_P As MideVan.CtrNumero
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents c_M_Vv As MideVan.CtrNumero
    Friend WithEvents CtrGri_bar As MideVan.CtrGriStringhe
    Friend WithEvents c_cmd_coda As MideVan.AppCodaComandi
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cb_griglia As System.Windows.Forms.CheckBox
    Friend WithEvents c_gri_dy As MideVan.CtrNumero
    Friend WithEvents cb_spostVert As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents c_gri_dx As MideVan.CtrNumero
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cb_coordVert As System.Windows.Forms.CheckBox
    Friend WithEvents cb_numVert As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents lb_col_sfondo As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents menu_mouse As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OttimizzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RidisegnaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SalvaDisegnoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalvadxfToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents c_M_num As MideVan.CtrNumero
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents c_M_Vh_sdv As MideVan.CtrNumero
    Friend WithEvents c_M_Vv_sdv As MideVan.CtrNumero
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents rb_bar_tipo_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents c_bar_Rt As MideVan.CtrNumero
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_bar_Rn As MideVan.CtrNumero
    Friend WithEvents rb_bar_tipo_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_bar_tipo_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents c_bar_Rt_sdv As MideVan.CtrNumero
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents c_bar_Rn_sdv As MideVan.CtrNumero
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lb_col_bar As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents AvviaAnalisiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cb_carter As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rb_ris_stopXen As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ris_stopXvel As System.Windows.Forms.RadioButton
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents c_ris_stopXen As MideVan.CtrNumero
    Friend WithEvents c_ris_stopXvel As MideVan.CtrNumero
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents AnimazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents c_rall As MideVan.CtrNumero
    Friend WithEvents cb_audio As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents cb_quoFron As System.Windows.Forms.CheckBox
    Friend WithEvents SalvadxfproToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents num_cspro As MideVan.CtrNumero
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents bt_scapro As System.Windows.Forms.Button
    Friend WithEvents bt_invpro As System.Windows.Forms.Button
    Friend WithEvents cb_ris_enCin As System.Windows.Forms.CheckBox
    Friend WithEvents lb_col_enerMin As System.Windows.Forms.Label
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents lb_col_enerMed As System.Windows.Forms.Label
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents lb_col_enerMax As System.Windows.Forms.Label
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents c_bar_De_sdv As MideVan.CtrNumero
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents c_bar_De As MideVan.CtrNumero
    Friend WithEvents rb_ris_scartoAle As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ris_scartoFis As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents c_M_Di_sdv As MideVan.CtrNumero
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents c_M_Di As MideVan.CtrNumero
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents rb_ris_stopXentrambi As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents c_ris_scivXvel As MideVan.CtrNumero
    Friend WithEvents c_ris_scivXdis As MideVan.CtrNumero
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents c_ris_scivXtem As MideVan.CtrNumero
    Friend WithEvents cb_ris_alPro As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ris_velo As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ris_nuMas As System.Windows.Forms.CheckBox
    Friend WithEvents lb_col_traMin As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents lb_col_traMed As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents lb_col_traMax As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_dtra_dori As System.Windows.Forms.RadioButton
    Friend WithEvents rb_dtra_vel As System.Windows.Forms.RadioButton
    Friend WithEvents rb_dtra_ene As System.Windows.Forms.RadioButton
    Friend WithEvents rb_dtra_null As System.Windows.Forms.RadioButton
    Friend WithEvents cb_traiett As System.Windows.Forms.CheckBox
    Friend WithEvents rb_ris_scartoNul As System.Windows.Forms.RadioButton

    Private m_DisattivaEvento As Boolean
End Class

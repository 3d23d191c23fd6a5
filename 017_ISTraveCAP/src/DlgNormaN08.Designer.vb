Partial Public Class DlgNormaN08
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_ambiente = New System.Windows.Forms.ComboBox()
        Me.c_parzializzazione = New System.Windows.Forms.CheckBox()
        Me.c_clstra_SpeMin5cm = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c_clstra_classe = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_clstra_rck = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.c_clstra_fck = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.c_clstra_gc = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.c_clstra_fcd = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.c_clstra_fcm = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.c_clstra_fctm = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.c_clstra_fctk = New System.Windows.Forms.TextBox()
        Me.label54 = New System.Windows.Forms.Label()
        Me.c_clstra_fctd = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.c_clstra_stff = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.c_clstra_ec2 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.c_clstra_ecu = New System.Windows.Forms.TextBox()
        Me.c_clstra_Ecome = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.c_clstra_Eauto = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.c_clstra_Eute = New System.Windows.Forms.TextBox()
        Me.c_rckvariabile = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.c_rckmol = New System.Windows.Forms.TextBox()
        Me.c_clstra_EtaglioCome = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.c_clstra_EtaglioAuto = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.c_clstra_EtaglioUte = New System.Windows.Forms.TextBox()
        Me.c_labelcls_EseRaraComp_Sc = New System.Windows.Forms.Label()
        Me.c_cls_EseRaraComp_Sc = New System.Windows.Forms.TextBox()
        Me.c_labelcls_EseQPComp_Sc = New System.Windows.Forms.Label()
        Me.c_cls_EseQPComp_Sc = New System.Windows.Forms.TextBox()
        Me.c_labelcls_InizCom1_Sc = New System.Windows.Forms.Label()
        Me.c_cls_InizCom1_Sc = New System.Windows.Forms.TextBox()
        Me.c_labelcls_InizComp_Sc = New System.Windows.Forms.Label()
        Me.c_cls_InizComp_Sc = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.c_clsget_classe = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.c_clsget_rck = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.c_clsget_fck = New System.Windows.Forms.TextBox()
        Me.labelN = New System.Windows.Forms.Label()
        Me.c_clsget_fcd = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.c_clsget_fctk = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.c_clsget_fctd = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.c_clsget_E = New System.Windows.Forms.TextBox()
        Me.c_labelClG_EseRaraComp_Sc = New System.Windows.Forms.Label()
        Me.c_ClG_EseRaraComp_Sc = New System.Windows.Forms.TextBox()
        Me.c_labelClG_EseQPComp_Sc = New System.Windows.Forms.Label()
        Me.c_ClG_EseQPComp_Sc = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.c_labelcls_fesFreqTraz_Sc = New System.Windows.Forms.Label()
        Me.c_cls_fesFreqTraz_Sc = New System.Windows.Forms.TextBox()
        Me.c_labelcls_fesQPTraz_Sc = New System.Windows.Forms.Label()
        Me.c_cls_fesQPTraz_Sc = New System.Windows.Forms.TextBox()
        Me.c_labelcls_fesRareTraz_Sc = New System.Windows.Forms.Label()
        Me.c_cls_fesRareTraz_Sc = New System.Windows.Forms.TextBox()
        Me.c_labelcls_fesInizRareTraz_Sc = New System.Windows.Forms.Label()
        Me.c_cls_fesInizRareTraz_Sc = New System.Windows.Forms.TextBox()
        Me.c_labelfreq_wd = New System.Windows.Forms.Label()
        Me.c_freq_wd = New System.Windows.Forms.TextBox()
        Me.c_labelQP_wd = New System.Windows.Forms.Label()
        Me.c_QP_wd = New System.Windows.Forms.TextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.c_coprsup = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.c_coprinf = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.c_fer_tip = New System.Windows.Forms.ComboBox()
        Me.c_NOB450A = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.c_fer_fyk = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.c_fer_k = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.c_fer_ftk = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.c_fer_gs = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.c_fer_fyd = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.c_fer_ftd = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.c_fer_fud = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.c_fer_euk = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.c_fer_eud = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.c_fer_eyd = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.c_fer_E = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.c_fer_sRa = New System.Windows.Forms.TextBox()
        Me.c_fer_nute = New System.Windows.Forms.CheckBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.c_fer_omogen = New System.Windows.Forms.TextBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.ck_tg2_tetavariabile = New System.Windows.Forms.CheckBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.tb_tg2_Mz_trasl_tetafis = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.tb_tg2_Mz_trasl_tetavar = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.tb_tg2_scabrezza_c = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tb_tg2_scabrezza_mu = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.c_cav_tip = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.c_cav_fptk = New System.Windows.Forms.TextBox()
        Me.c_labelcav_fyk = New System.Windows.Forms.Label()
        Me.c_cav_fyk = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.c_cav_gs = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.c_cav_fyd = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.c_cav_ftd = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.c_cav_fud = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.c_cav_E = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.c_cav_euk = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.c_cav_eud = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.c_cav_eyd = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.c_cav_sRa = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.c_cav_ssi = New System.Windows.Forms.TextBox()
        Me.c_cav_usaSvr = New System.Windows.Forms.CheckBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.c_cav_ssm = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.c_cav_svr = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.c_cav_csi = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.c_cav_moltDc = New System.Windows.Forms.TextBox()
        Me.c_cav_incl = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.c_perditeCome = New System.Windows.Forms.ComboBox()
        Me.c_CtrGriPerdite = New MideVan.CtrGriStringhe()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.c_epsCS = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.c_fiFluage = New System.Windows.Forms.TextBox()
        Me.c_classecavi2 = New System.Windows.Forms.CheckBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.c_ro1000_cl1 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.c_ro1000_cl2 = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.c_ril_coefRid = New System.Windows.Forms.TextBox()
        Me.c_attivaRiduzEC2 = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.c_cadRilas = New System.Windows.Forms.TextBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.c_anc_automatico = New System.Windows.Forms.CheckBox()
        Me.aiuto_tabClassi_c = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.c_anc_fbpt = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.c_anc_fbpd = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.c_anc_lpt0 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.c_anc_lpt1 = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.c_anc_lpt2 = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.c_anc_lbpd = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.c_bt_ok = New System.Windows.Forms.Button()
        Me.c_bt_canc = New System.Windows.Forms.Button()
        Me.CtrNumero1 = New MideVan.CtrNumero()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.c_ambiente)
        Me.GroupBox1.Controls.Add(Me.c_parzializzazione)
        Me.GroupBox1.Controls.Add(Me.c_clstra_SpeMin5cm)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.c_clstra_classe)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.c_clstra_rck)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.c_clstra_fck)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.c_clstra_gc)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.c_clstra_fcd)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.c_clstra_fcm)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.c_clstra_fctm)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.c_clstra_fctk)
        Me.GroupBox2.Controls.Add(Me.label54)
        Me.GroupBox2.Controls.Add(Me.c_clstra_fctd)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.c_clstra_stff)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.c_clstra_ec2)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.c_clstra_ecu)
        Me.GroupBox2.Controls.Add(Me.c_clstra_Ecome)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.c_clstra_Eauto)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.c_clstra_Eute)
        Me.GroupBox2.Controls.Add(Me.c_rckvariabile)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.c_rckmol)
        Me.GroupBox2.Controls.Add(Me.c_clstra_EtaglioCome)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.c_clstra_EtaglioAuto)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.c_clstra_EtaglioUte)
        Me.GroupBox2.Controls.Add(Me.c_labelcls_EseRaraComp_Sc)
        Me.GroupBox2.Controls.Add(Me.c_cls_EseRaraComp_Sc)
        Me.GroupBox2.Controls.Add(Me.c_labelcls_EseQPComp_Sc)
        Me.GroupBox2.Controls.Add(Me.c_cls_EseQPComp_Sc)
        Me.GroupBox2.Controls.Add(Me.c_labelcls_InizCom1_Sc)
        Me.GroupBox2.Controls.Add(Me.c_cls_InizCom1_Sc)
        Me.GroupBox2.Controls.Add(Me.c_labelcls_InizComp_Sc)
        Me.GroupBox2.Controls.Add(Me.c_cls_InizComp_Sc)
        Me.GroupBox2.Controls.Add(Me.Label83)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.Label42)
        Me.GroupBox2.Controls.Add(Me.Label84)
        Me.GroupBox2.Controls.Add(Me.Label40)
        Me.GroupBox2.Controls.Add(Me.Label41)
        Me.GroupBox2.Controls.Add(Me.Label86)
        Me.GroupBox2.Controls.Add(Me.Label85)
        Me.GroupBox2.Controls.Add(Me.Label87)
        Me.GroupBox2.Controls.Add(Me.Label90)
        Me.GroupBox2.Controls.Add(Me.Label89)
        Me.GroupBox2.Controls.Add(Me.Label91)
        Me.GroupBox2.Controls.Add(Me.Label92)
        Me.GroupBox2.Controls.Add(Me.Label93)
        Me.GroupBox2.Controls.Add(Me.Label94)
        Me.GroupBox5.Controls.Add(Me.Label35)
        Me.GroupBox5.Controls.Add(Me.c_clsget_classe)
        Me.GroupBox5.Controls.Add(Me.Label43)
        Me.GroupBox5.Controls.Add(Me.c_clsget_rck)
        Me.GroupBox5.Controls.Add(Me.Label44)
        Me.GroupBox5.Controls.Add(Me.c_clsget_fck)
        Me.GroupBox5.Controls.Add(Me.labelN)
        Me.GroupBox5.Controls.Add(Me.c_clsget_fcd)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.c_clsget_fctk)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.c_clsget_fctd)
        Me.GroupBox5.Controls.Add(Me.Label34)
        Me.GroupBox5.Controls.Add(Me.c_clsget_E)
        Me.GroupBox5.Controls.Add(Me.c_labelClG_EseRaraComp_Sc)
        Me.GroupBox5.Controls.Add(Me.c_ClG_EseRaraComp_Sc)
        Me.GroupBox5.Controls.Add(Me.c_labelClG_EseQPComp_Sc)
        Me.GroupBox5.Controls.Add(Me.c_ClG_EseQPComp_Sc)
        Me.GroupBox5.Controls.Add(Me.Label96)
        Me.GroupBox5.Controls.Add(Me.Label95)
        Me.GroupBox5.Controls.Add(Me.Label97)
        Me.GroupBox5.Controls.Add(Me.Label98)
        Me.GroupBox5.Controls.Add(Me.Label100)
        Me.GroupBox5.Controls.Add(Me.Label101)
        Me.GroupBox5.Controls.Add(Me.Label99)
        Me.GroupBox5.Controls.Add(Me.Label102)
        Me.GroupBox7.Controls.Add(Me.c_labelcls_fesFreqTraz_Sc)
        Me.GroupBox7.Controls.Add(Me.c_cls_fesFreqTraz_Sc)
        Me.GroupBox7.Controls.Add(Me.c_labelcls_fesQPTraz_Sc)
        Me.GroupBox7.Controls.Add(Me.c_cls_fesQPTraz_Sc)
        Me.GroupBox7.Controls.Add(Me.c_labelcls_fesRareTraz_Sc)
        Me.GroupBox7.Controls.Add(Me.c_cls_fesRareTraz_Sc)
        Me.GroupBox7.Controls.Add(Me.c_labelcls_fesInizRareTraz_Sc)
        Me.GroupBox7.Controls.Add(Me.c_cls_fesInizRareTraz_Sc)
        Me.GroupBox7.Controls.Add(Me.c_labelfreq_wd)
        Me.GroupBox7.Controls.Add(Me.c_freq_wd)
        Me.GroupBox7.Controls.Add(Me.c_labelQP_wd)
        Me.GroupBox7.Controls.Add(Me.c_QP_wd)
        Me.GroupBox7.Controls.Add(Me.Label103)
        Me.GroupBox7.Controls.Add(Me.Label104)
        Me.GroupBox7.Controls.Add(Me.Label106)
        Me.GroupBox7.Controls.Add(Me.Label105)
        Me.GroupBox7.Controls.Add(Me.Label107)
        Me.GroupBox7.Controls.Add(Me.Label108)
        Me.GroupBox8.Controls.Add(Me.Label33)
        Me.GroupBox8.Controls.Add(Me.c_coprsup)
        Me.GroupBox8.Controls.Add(Me.Label45)
        Me.GroupBox8.Controls.Add(Me.c_coprinf)
        Me.GroupBox8.Controls.Add(Me.Label114)
        Me.GroupBox8.Controls.Add(Me.Label110)
        Me.GroupBox3.Controls.Add(Me.Label46)
        Me.GroupBox3.Controls.Add(Me.c_fer_tip)
        Me.GroupBox3.Controls.Add(Me.c_NOB450A)
        Me.GroupBox3.Controls.Add(Me.Label47)
        Me.GroupBox3.Controls.Add(Me.c_fer_fyk)
        Me.GroupBox3.Controls.Add(Me.Label50)
        Me.GroupBox3.Controls.Add(Me.c_fer_k)
        Me.GroupBox3.Controls.Add(Me.Label48)
        Me.GroupBox3.Controls.Add(Me.c_fer_ftk)
        Me.GroupBox3.Controls.Add(Me.Label49)
        Me.GroupBox3.Controls.Add(Me.c_fer_gs)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.c_fer_fyd)
        Me.GroupBox3.Controls.Add(Me.Label51)
        Me.GroupBox3.Controls.Add(Me.c_fer_ftd)
        Me.GroupBox3.Controls.Add(Me.Label52)
        Me.GroupBox3.Controls.Add(Me.c_fer_fud)
        Me.GroupBox3.Controls.Add(Me.Label56)
        Me.GroupBox3.Controls.Add(Me.c_fer_euk)
        Me.GroupBox3.Controls.Add(Me.Label57)
        Me.GroupBox3.Controls.Add(Me.c_fer_eud)
        Me.GroupBox3.Controls.Add(Me.Label53)
        Me.GroupBox3.Controls.Add(Me.c_fer_eyd)
        Me.GroupBox3.Controls.Add(Me.Label55)
        Me.GroupBox3.Controls.Add(Me.c_fer_E)
        Me.GroupBox3.Controls.Add(Me.Label58)
        Me.GroupBox3.Controls.Add(Me.c_fer_sRa)
        Me.GroupBox3.Controls.Add(Me.c_fer_nute)
        Me.GroupBox3.Controls.Add(Me.Label59)
        Me.GroupBox3.Controls.Add(Me.c_fer_omogen)
        Me.GroupBox3.Controls.Add(Me.Label109)
        Me.GroupBox3.Controls.Add(Me.Label116)
        Me.GroupBox3.Controls.Add(Me.Label115)
        Me.GroupBox3.Controls.Add(Me.Label113)
        Me.GroupBox3.Controls.Add(Me.Label112)
        Me.GroupBox3.Controls.Add(Me.Label111)
        Me.GroupBox3.Controls.Add(Me.Label88)
        Me.GroupBox3.Controls.Add(Me.Label123)
        Me.GroupBox3.Controls.Add(Me.Label122)
        Me.GroupBox3.Controls.Add(Me.Label121)
        Me.GroupBox10.Controls.Add(Me.ck_tg2_tetavariabile)
        Me.GroupBox10.Controls.Add(Me.Label60)
        Me.GroupBox10.Controls.Add(Me.tb_tg2_Mz_trasl_tetafis)
        Me.GroupBox10.Controls.Add(Me.Label61)
        Me.GroupBox10.Controls.Add(Me.tb_tg2_Mz_trasl_tetavar)
        Me.GroupBox10.Controls.Add(Me.Label62)
        Me.GroupBox10.Controls.Add(Me.tb_tg2_scabrezza_c)
        Me.GroupBox10.Controls.Add(Me.Label26)
        Me.GroupBox10.Controls.Add(Me.tb_tg2_scabrezza_mu)
        Me.GroupBox4.Controls.Add(Me.Label63)
        Me.GroupBox4.Controls.Add(Me.c_cav_tip)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.c_cav_fptk)
        Me.GroupBox4.Controls.Add(Me.c_labelcav_fyk)
        Me.GroupBox4.Controls.Add(Me.c_cav_fyk)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.c_cav_gs)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.c_cav_fyd)
        Me.GroupBox4.Controls.Add(Me.Label64)
        Me.GroupBox4.Controls.Add(Me.c_cav_ftd)
        Me.GroupBox4.Controls.Add(Me.Label65)
        Me.GroupBox4.Controls.Add(Me.c_cav_fud)
        Me.GroupBox4.Controls.Add(Me.Label66)
        Me.GroupBox4.Controls.Add(Me.c_cav_E)
        Me.GroupBox4.Controls.Add(Me.Label67)
        Me.GroupBox4.Controls.Add(Me.c_cav_euk)
        Me.GroupBox4.Controls.Add(Me.Label69)
        Me.GroupBox4.Controls.Add(Me.c_cav_eud)
        Me.GroupBox4.Controls.Add(Me.Label70)
        Me.GroupBox4.Controls.Add(Me.c_cav_eyd)
        Me.GroupBox4.Controls.Add(Me.Label68)
        Me.GroupBox4.Controls.Add(Me.c_cav_sRa)
        Me.GroupBox4.Controls.Add(Me.Label71)
        Me.GroupBox4.Controls.Add(Me.c_cav_ssi)
        Me.GroupBox4.Controls.Add(Me.c_cav_usaSvr)
        Me.GroupBox4.Controls.Add(Me.Label72)
        Me.GroupBox4.Controls.Add(Me.c_cav_ssm)
        Me.GroupBox4.Controls.Add(Me.Label73)
        Me.GroupBox4.Controls.Add(Me.c_cav_svr)
        Me.GroupBox4.Controls.Add(Me.Label74)
        Me.GroupBox4.Controls.Add(Me.c_cav_csi)
        Me.GroupBox4.Controls.Add(Me.Label75)
        Me.GroupBox4.Controls.Add(Me.c_cav_moltDc)
        Me.GroupBox4.Controls.Add(Me.c_cav_incl)
        Me.GroupBox4.Controls.Add(Me.Label118)
        Me.GroupBox4.Controls.Add(Me.Label124)
        Me.GroupBox4.Controls.Add(Me.Label117)
        Me.GroupBox4.Controls.Add(Me.Label119)
        Me.GroupBox4.Controls.Add(Me.Label120)
        Me.GroupBox6.Controls.Add(Me.Label76)
        Me.GroupBox6.Controls.Add(Me.c_perditeCome)
        Me.GroupBox6.Controls.Add(Me.c_CtrGriPerdite)
        Me.GroupBox6.Controls.Add(Me.Label77)
        Me.GroupBox6.Controls.Add(Me.c_epsCS)
        Me.GroupBox6.Controls.Add(Me.Label80)
        Me.GroupBox6.Controls.Add(Me.c_fiFluage)
        Me.GroupBox6.Controls.Add(Me.c_classecavi2)
        Me.GroupBox6.Controls.Add(Me.Label79)
        Me.GroupBox6.Controls.Add(Me.c_ro1000_cl1)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.c_ro1000_cl2)
        Me.GroupBox6.Controls.Add(Me.Label78)
        Me.GroupBox6.Controls.Add(Me.c_ril_coefRid)
        Me.GroupBox6.Controls.Add(Me.c_attivaRiduzEC2)
        Me.GroupBox6.Controls.Add(Me.Label24)
        Me.GroupBox6.Controls.Add(Me.c_cadRilas)
        Me.GroupBox9.Controls.Add(Me.c_anc_automatico)
        Me.GroupBox9.Controls.Add(Me.aiuto_tabClassi_c)
        Me.GroupBox9.Controls.Add(Me.Label30)
        Me.GroupBox9.Controls.Add(Me.Label31)
        Me.GroupBox9.Controls.Add(Me.c_anc_fbpt)
        Me.GroupBox9.Controls.Add(Me.Label28)
        Me.GroupBox9.Controls.Add(Me.c_anc_fbpd)
        Me.GroupBox9.Controls.Add(Me.Label29)
        Me.GroupBox9.Controls.Add(Me.c_anc_lpt0)
        Me.GroupBox9.Controls.Add(Me.Label32)
        Me.GroupBox9.Controls.Add(Me.c_anc_lpt1)
        Me.GroupBox9.Controls.Add(Me.Label81)
        Me.GroupBox9.Controls.Add(Me.c_anc_lpt2)
        Me.GroupBox9.Controls.Add(Me.Label82)
        Me.GroupBox9.Controls.Add(Me.c_anc_lbpd)
        '
        'Label3
        '
        Me.Label3.AutoSize = False
        Me.Label3.Location = New System.Drawing.Point(6, 23)
        Me.Label3.Size = New System.Drawing.Size(150, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Condizioni ambientali"
        '
        'c_ambiente
        '
        Me.c_ambiente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ambiente.Location = New System.Drawing.Point(158, 20)
        Me.c_ambiente.Size = New System.Drawing.Size(120, 20)
        Me.c_ambiente.Name = "c_ambiente"
        Me.c_ambiente.TabIndex = 0
        '
        'c_parzializzazione
        '
        Me.c_parzializzazione.AutoSize = False
        Me.c_parzializzazione.Location = New System.Drawing.Point(8, 44)
        Me.c_parzializzazione.Size = New System.Drawing.Size(280, 20)
        Me.c_parzializzazione.Name = "c_parzializzazione"
        Me.c_parzializzazione.TabIndex = 1
        Me.c_parzializzazione.Text = "Esercizio a sezione parzializzata"
        '
        'c_clstra_SpeMin5cm
        '
        Me.c_clstra_SpeMin5cm.AutoSize = False
        Me.c_clstra_SpeMin5cm.Location = New System.Drawing.Point(8, 68)
        Me.c_clstra_SpeMin5cm.Size = New System.Drawing.Size(280, 20)
        Me.c_clstra_SpeMin5cm.Name = "c_clstra_SpeMin5cm"
        Me.c_clstra_SpeMin5cm.TabIndex = 2
        Me.c_clstra_SpeMin5cm.Text = "Spessori < 5 cm (tensioni ridotte del 20%)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Size = New System.Drawing.Size(305, 100)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Condizioni ambientali e verifiche"
        '
        'Label2
        '
        Me.Label2.AutoSize = False
        Me.Label2.Location = New System.Drawing.Point(6, 23)
        Me.Label2.Size = New System.Drawing.Size(150, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Classe"
        '
        'c_clstra_classe
        '
        Me.c_clstra_classe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_clstra_classe.Location = New System.Drawing.Point(158, 20)
        Me.c_clstra_classe.Size = New System.Drawing.Size(120, 20)
        Me.c_clstra_classe.Name = "c_clstra_classe"
        Me.c_clstra_classe.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = False
        Me.Label1.Location = New System.Drawing.Point(6, 47)
        Me.Label1.Size = New System.Drawing.Size(150, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Rck"
        '
        'c_clstra_rck
        '
        Me.c_clstra_rck.Location = New System.Drawing.Point(158, 44)
        Me.c_clstra_rck.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_rck.Name = "c_clstra_rck"
        Me.c_clstra_rck.TabIndex = 4
        Me.c_clstra_rck.ReadOnly = True
        '
        'Label6
        '
        Me.Label6.AutoSize = False
        Me.Label6.Location = New System.Drawing.Point(6, 71)
        Me.Label6.Size = New System.Drawing.Size(150, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "fck"
        '
        'c_clstra_fck
        '
        Me.c_clstra_fck.Location = New System.Drawing.Point(158, 68)
        Me.c_clstra_fck.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_fck.Name = "c_clstra_fck"
        Me.c_clstra_fck.TabIndex = 5
        Me.c_clstra_fck.ReadOnly = True
        '
        'Label7
        '
        Me.Label7.AutoSize = False
        Me.Label7.Location = New System.Drawing.Point(6, 95)
        Me.Label7.Size = New System.Drawing.Size(150, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Coefficiente gamma c"
        '
        'c_clstra_gc
        '
        Me.c_clstra_gc.Location = New System.Drawing.Point(158, 92)
        Me.c_clstra_gc.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_gc.Name = "c_clstra_gc"
        Me.c_clstra_gc.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = False
        Me.Label8.Location = New System.Drawing.Point(6, 119)
        Me.Label8.Size = New System.Drawing.Size(150, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "fcd"
        '
        'c_clstra_fcd
        '
        Me.c_clstra_fcd.Location = New System.Drawing.Point(158, 116)
        Me.c_clstra_fcd.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_fcd.Name = "c_clstra_fcd"
        Me.c_clstra_fcd.TabIndex = 7
        Me.c_clstra_fcd.ReadOnly = True
        '
        'Label11
        '
        Me.Label11.AutoSize = False
        Me.Label11.Location = New System.Drawing.Point(6, 143)
        Me.Label11.Size = New System.Drawing.Size(150, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "fcm"
        '
        'c_clstra_fcm
        '
        Me.c_clstra_fcm.Location = New System.Drawing.Point(158, 140)
        Me.c_clstra_fcm.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_fcm.Name = "c_clstra_fcm"
        Me.c_clstra_fcm.TabIndex = 8
        Me.c_clstra_fcm.ReadOnly = True
        '
        'Label13
        '
        Me.Label13.AutoSize = False
        Me.Label13.Location = New System.Drawing.Point(6, 167)
        Me.Label13.Size = New System.Drawing.Size(150, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "fctm"
        '
        'c_clstra_fctm
        '
        Me.c_clstra_fctm.Location = New System.Drawing.Point(158, 164)
        Me.c_clstra_fctm.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_fctm.Name = "c_clstra_fctm"
        Me.c_clstra_fctm.TabIndex = 9
        Me.c_clstra_fctm.ReadOnly = True
        '
        'Label14
        '
        Me.Label14.AutoSize = False
        Me.Label14.Location = New System.Drawing.Point(6, 191)
        Me.Label14.Size = New System.Drawing.Size(150, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "fctk"
        '
        'c_clstra_fctk
        '
        Me.c_clstra_fctk.Location = New System.Drawing.Point(158, 188)
        Me.c_clstra_fctk.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_fctk.Name = "c_clstra_fctk"
        Me.c_clstra_fctk.TabIndex = 10
        Me.c_clstra_fctk.ReadOnly = True
        '
        'label54
        '
        Me.label54.AutoSize = False
        Me.label54.Location = New System.Drawing.Point(6, 215)
        Me.label54.Size = New System.Drawing.Size(150, 18)
        Me.label54.Name = "label54"
        Me.label54.Text = "fctd"
        '
        'c_clstra_fctd
        '
        Me.c_clstra_fctd.Location = New System.Drawing.Point(158, 212)
        Me.c_clstra_fctd.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_fctd.Name = "c_clstra_fctd"
        Me.c_clstra_fctd.TabIndex = 11
        Me.c_clstra_fctd.ReadOnly = True
        '
        'Label20
        '
        Me.Label20.AutoSize = False
        Me.Label20.Location = New System.Drawing.Point(6, 239)
        Me.Label20.Size = New System.Drawing.Size(150, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Formazione fessure fctm/1.2"
        '
        'c_clstra_stff
        '
        Me.c_clstra_stff.Location = New System.Drawing.Point(158, 236)
        Me.c_clstra_stff.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_stff.Name = "c_clstra_stff"
        Me.c_clstra_stff.TabIndex = 12
        Me.c_clstra_stff.ReadOnly = True
        '
        'Label15
        '
        Me.Label15.AutoSize = False
        Me.Label15.Location = New System.Drawing.Point(6, 263)
        Me.Label15.Size = New System.Drawing.Size(150, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "eps c2"
        '
        'c_clstra_ec2
        '
        Me.c_clstra_ec2.Location = New System.Drawing.Point(158, 260)
        Me.c_clstra_ec2.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_ec2.Name = "c_clstra_ec2"
        Me.c_clstra_ec2.TabIndex = 13
        Me.c_clstra_ec2.ReadOnly = True
        '
        'Label16
        '
        Me.Label16.AutoSize = False
        Me.Label16.Location = New System.Drawing.Point(6, 287)
        Me.Label16.Size = New System.Drawing.Size(150, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "eps cu"
        '
        'c_clstra_ecu
        '
        Me.c_clstra_ecu.Location = New System.Drawing.Point(158, 284)
        Me.c_clstra_ecu.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_ecu.Name = "c_clstra_ecu"
        Me.c_clstra_ecu.TabIndex = 14
        Me.c_clstra_ecu.ReadOnly = True
        '
        'c_clstra_Ecome
        '
        Me.c_clstra_Ecome.AutoSize = False
        Me.c_clstra_Ecome.Location = New System.Drawing.Point(8, 308)
        Me.c_clstra_Ecome.Size = New System.Drawing.Size(280, 20)
        Me.c_clstra_Ecome.Name = "c_clstra_Ecome"
        Me.c_clstra_Ecome.TabIndex = 15
        Me.c_clstra_Ecome.Text = "Modulo elastico assegnato"
        '
        'Label17
        '
        Me.Label17.AutoSize = False
        Me.Label17.Location = New System.Drawing.Point(6, 335)
        Me.Label17.Size = New System.Drawing.Size(150, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Ecm automatico"
        '
        'c_clstra_Eauto
        '
        Me.c_clstra_Eauto.Location = New System.Drawing.Point(158, 332)
        Me.c_clstra_Eauto.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_Eauto.Name = "c_clstra_Eauto"
        Me.c_clstra_Eauto.TabIndex = 16
        Me.c_clstra_Eauto.ReadOnly = True
        '
        'Label25
        '
        Me.Label25.AutoSize = False
        Me.Label25.Location = New System.Drawing.Point(6, 359)
        Me.Label25.Size = New System.Drawing.Size(150, 18)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "E assegnato"
        '
        'c_clstra_Eute
        '
        Me.c_clstra_Eute.Location = New System.Drawing.Point(158, 356)
        Me.c_clstra_Eute.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_Eute.Name = "c_clstra_Eute"
        Me.c_clstra_Eute.TabIndex = 17
        '
        'c_rckvariabile
        '
        Me.c_rckvariabile.AutoSize = False
        Me.c_rckvariabile.Location = New System.Drawing.Point(8, 380)
        Me.c_rckvariabile.Size = New System.Drawing.Size(280, 20)
        Me.c_rckvariabile.Name = "c_rckvariabile"
        Me.c_rckvariabile.TabIndex = 18
        Me.c_rckvariabile.Text = "Rck ridotta al taglio dei cavi"
        '
        'Label27
        '
        Me.Label27.AutoSize = False
        Me.Label27.Location = New System.Drawing.Point(6, 407)
        Me.Label27.Size = New System.Drawing.Size(150, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Rck al taglio / Rck"
        '
        'c_rckmol
        '
        Me.c_rckmol.Location = New System.Drawing.Point(158, 404)
        Me.c_rckmol.Size = New System.Drawing.Size(72, 20)
        Me.c_rckmol.Name = "c_rckmol"
        Me.c_rckmol.TabIndex = 19
        '
        'c_clstra_EtaglioCome
        '
        Me.c_clstra_EtaglioCome.AutoSize = False
        Me.c_clstra_EtaglioCome.Location = New System.Drawing.Point(8, 428)
        Me.c_clstra_EtaglioCome.Size = New System.Drawing.Size(280, 20)
        Me.c_clstra_EtaglioCome.Name = "c_clstra_EtaglioCome"
        Me.c_clstra_EtaglioCome.TabIndex = 20
        Me.c_clstra_EtaglioCome.Text = "Modulo al taglio assegnato"
        '
        'Label9
        '
        Me.Label9.AutoSize = False
        Me.Label9.Location = New System.Drawing.Point(6, 455)
        Me.Label9.Size = New System.Drawing.Size(150, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "E al taglio automatico"
        '
        'c_clstra_EtaglioAuto
        '
        Me.c_clstra_EtaglioAuto.Location = New System.Drawing.Point(158, 452)
        Me.c_clstra_EtaglioAuto.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_EtaglioAuto.Name = "c_clstra_EtaglioAuto"
        Me.c_clstra_EtaglioAuto.TabIndex = 21
        Me.c_clstra_EtaglioAuto.ReadOnly = True
        '
        'Label10
        '
        Me.Label10.AutoSize = False
        Me.Label10.Location = New System.Drawing.Point(6, 479)
        Me.Label10.Size = New System.Drawing.Size(150, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "E al taglio assegnato"
        '
        'c_clstra_EtaglioUte
        '
        Me.c_clstra_EtaglioUte.Location = New System.Drawing.Point(158, 476)
        Me.c_clstra_EtaglioUte.Size = New System.Drawing.Size(72, 20)
        Me.c_clstra_EtaglioUte.Name = "c_clstra_EtaglioUte"
        Me.c_clstra_EtaglioUte.TabIndex = 22
        '
        'c_labelcls_EseRaraComp_Sc
        '
        Me.c_labelcls_EseRaraComp_Sc.AutoSize = False
        Me.c_labelcls_EseRaraComp_Sc.Location = New System.Drawing.Point(6, 503)
        Me.c_labelcls_EseRaraComp_Sc.Size = New System.Drawing.Size(150, 18)
        Me.c_labelcls_EseRaraComp_Sc.Name = "c_labelcls_EseRaraComp_Sc"
        '
        'c_cls_EseRaraComp_Sc
        '
        Me.c_cls_EseRaraComp_Sc.Location = New System.Drawing.Point(158, 500)
        Me.c_cls_EseRaraComp_Sc.Size = New System.Drawing.Size(72, 20)
        Me.c_cls_EseRaraComp_Sc.Name = "c_cls_EseRaraComp_Sc"
        Me.c_cls_EseRaraComp_Sc.TabIndex = 23
        Me.c_cls_EseRaraComp_Sc.ReadOnly = True
        '
        'c_labelcls_EseQPComp_Sc
        '
        Me.c_labelcls_EseQPComp_Sc.AutoSize = False
        Me.c_labelcls_EseQPComp_Sc.Location = New System.Drawing.Point(6, 527)
        Me.c_labelcls_EseQPComp_Sc.Size = New System.Drawing.Size(150, 18)
        Me.c_labelcls_EseQPComp_Sc.Name = "c_labelcls_EseQPComp_Sc"
        '
        'c_cls_EseQPComp_Sc
        '
        Me.c_cls_EseQPComp_Sc.Location = New System.Drawing.Point(158, 524)
        Me.c_cls_EseQPComp_Sc.Size = New System.Drawing.Size(72, 20)
        Me.c_cls_EseQPComp_Sc.Name = "c_cls_EseQPComp_Sc"
        Me.c_cls_EseQPComp_Sc.TabIndex = 24
        Me.c_cls_EseQPComp_Sc.ReadOnly = True
        '
        'c_labelcls_InizCom1_Sc
        '
        Me.c_labelcls_InizCom1_Sc.AutoSize = False
        Me.c_labelcls_InizCom1_Sc.Location = New System.Drawing.Point(6, 551)
        Me.c_labelcls_InizCom1_Sc.Size = New System.Drawing.Size(150, 18)
        Me.c_labelcls_InizCom1_Sc.Name = "c_labelcls_InizCom1_Sc"
        '
        'c_cls_InizCom1_Sc
        '
        Me.c_cls_InizCom1_Sc.Location = New System.Drawing.Point(158, 548)
        Me.c_cls_InizCom1_Sc.Size = New System.Drawing.Size(72, 20)
        Me.c_cls_InizCom1_Sc.Name = "c_cls_InizCom1_Sc"
        Me.c_cls_InizCom1_Sc.TabIndex = 25
        Me.c_cls_InizCom1_Sc.ReadOnly = True
        '
        'c_labelcls_InizComp_Sc
        '
        Me.c_labelcls_InizComp_Sc.AutoSize = False
        Me.c_labelcls_InizComp_Sc.Location = New System.Drawing.Point(6, 575)
        Me.c_labelcls_InizComp_Sc.Size = New System.Drawing.Size(150, 18)
        Me.c_labelcls_InizComp_Sc.Name = "c_labelcls_InizComp_Sc"
        '
        'c_cls_InizComp_Sc
        '
        Me.c_cls_InizComp_Sc.Location = New System.Drawing.Point(158, 572)
        Me.c_cls_InizComp_Sc.Size = New System.Drawing.Size(72, 20)
        Me.c_cls_InizComp_Sc.Name = "c_cls_InizComp_Sc"
        Me.c_cls_InizComp_Sc.TabIndex = 26
        Me.c_cls_InizComp_Sc.ReadOnly = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(8, 116)
        Me.GroupBox2.Size = New System.Drawing.Size(305, 604)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Calcestruzzo della trave"
        '
        'Label35
        '
        Me.Label35.AutoSize = False
        Me.Label35.Location = New System.Drawing.Point(6, 23)
        Me.Label35.Size = New System.Drawing.Size(150, 18)
        Me.Label35.Name = "Label35"
        Me.Label35.Text = "Classe"
        '
        'c_clsget_classe
        '
        Me.c_clsget_classe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_clsget_classe.Location = New System.Drawing.Point(158, 20)
        Me.c_clsget_classe.Size = New System.Drawing.Size(120, 20)
        Me.c_clsget_classe.Name = "c_clsget_classe"
        Me.c_clsget_classe.TabIndex = 27
        '
        'Label43
        '
        Me.Label43.AutoSize = False
        Me.Label43.Location = New System.Drawing.Point(6, 47)
        Me.Label43.Size = New System.Drawing.Size(150, 18)
        Me.Label43.Name = "Label43"
        Me.Label43.Text = "Rck"
        '
        'c_clsget_rck
        '
        Me.c_clsget_rck.Location = New System.Drawing.Point(158, 44)
        Me.c_clsget_rck.Size = New System.Drawing.Size(72, 20)
        Me.c_clsget_rck.Name = "c_clsget_rck"
        Me.c_clsget_rck.TabIndex = 28
        Me.c_clsget_rck.ReadOnly = True
        '
        'Label44
        '
        Me.Label44.AutoSize = False
        Me.Label44.Location = New System.Drawing.Point(6, 71)
        Me.Label44.Size = New System.Drawing.Size(150, 18)
        Me.Label44.Name = "Label44"
        Me.Label44.Text = "fck"
        '
        'c_clsget_fck
        '
        Me.c_clsget_fck.Location = New System.Drawing.Point(158, 68)
        Me.c_clsget_fck.Size = New System.Drawing.Size(72, 20)
        Me.c_clsget_fck.Name = "c_clsget_fck"
        Me.c_clsget_fck.TabIndex = 29
        Me.c_clsget_fck.ReadOnly = True
        '
        'labelN
        '
        Me.labelN.AutoSize = False
        Me.labelN.Location = New System.Drawing.Point(6, 95)
        Me.labelN.Size = New System.Drawing.Size(150, 18)
        Me.labelN.Name = "labelN"
        Me.labelN.Text = "fcd"
        '
        'c_clsget_fcd
        '
        Me.c_clsget_fcd.Location = New System.Drawing.Point(158, 92)
        Me.c_clsget_fcd.Size = New System.Drawing.Size(72, 20)
        Me.c_clsget_fcd.Name = "c_clsget_fcd"
        Me.c_clsget_fcd.TabIndex = 30
        Me.c_clsget_fcd.ReadOnly = True
        '
        'Label4
        '
        Me.Label4.AutoSize = False
        Me.Label4.Location = New System.Drawing.Point(6, 119)
        Me.Label4.Size = New System.Drawing.Size(150, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "fctk"
        '
        'c_clsget_fctk
        '
        Me.c_clsget_fctk.Location = New System.Drawing.Point(158, 116)
        Me.c_clsget_fctk.Size = New System.Drawing.Size(72, 20)
        Me.c_clsget_fctk.Name = "c_clsget_fctk"
        Me.c_clsget_fctk.TabIndex = 31
        Me.c_clsget_fctk.ReadOnly = True
        '
        'Label5
        '
        Me.Label5.AutoSize = False
        Me.Label5.Location = New System.Drawing.Point(6, 143)
        Me.Label5.Size = New System.Drawing.Size(150, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "fctd"
        '
        'c_clsget_fctd
        '
        Me.c_clsget_fctd.Location = New System.Drawing.Point(158, 140)
        Me.c_clsget_fctd.Size = New System.Drawing.Size(72, 20)
        Me.c_clsget_fctd.Name = "c_clsget_fctd"
        Me.c_clsget_fctd.TabIndex = 32
        Me.c_clsget_fctd.ReadOnly = True
        '
        'Label34
        '
        Me.Label34.AutoSize = False
        Me.Label34.Location = New System.Drawing.Point(6, 167)
        Me.Label34.Size = New System.Drawing.Size(150, 18)
        Me.Label34.Name = "Label34"
        Me.Label34.Text = "Ecm"
        '
        'c_clsget_E
        '
        Me.c_clsget_E.Location = New System.Drawing.Point(158, 164)
        Me.c_clsget_E.Size = New System.Drawing.Size(72, 20)
        Me.c_clsget_E.Name = "c_clsget_E"
        Me.c_clsget_E.TabIndex = 33
        Me.c_clsget_E.ReadOnly = True
        '
        'c_labelClG_EseRaraComp_Sc
        '
        Me.c_labelClG_EseRaraComp_Sc.AutoSize = False
        Me.c_labelClG_EseRaraComp_Sc.Location = New System.Drawing.Point(6, 191)
        Me.c_labelClG_EseRaraComp_Sc.Size = New System.Drawing.Size(150, 18)
        Me.c_labelClG_EseRaraComp_Sc.Name = "c_labelClG_EseRaraComp_Sc"
        '
        'c_ClG_EseRaraComp_Sc
        '
        Me.c_ClG_EseRaraComp_Sc.Location = New System.Drawing.Point(158, 188)
        Me.c_ClG_EseRaraComp_Sc.Size = New System.Drawing.Size(72, 20)
        Me.c_ClG_EseRaraComp_Sc.Name = "c_ClG_EseRaraComp_Sc"
        Me.c_ClG_EseRaraComp_Sc.TabIndex = 34
        Me.c_ClG_EseRaraComp_Sc.ReadOnly = True
        '
        'c_labelClG_EseQPComp_Sc
        '
        Me.c_labelClG_EseQPComp_Sc.AutoSize = False
        Me.c_labelClG_EseQPComp_Sc.Location = New System.Drawing.Point(6, 215)
        Me.c_labelClG_EseQPComp_Sc.Size = New System.Drawing.Size(150, 18)
        Me.c_labelClG_EseQPComp_Sc.Name = "c_labelClG_EseQPComp_Sc"
        '
        'c_ClG_EseQPComp_Sc
        '
        Me.c_ClG_EseQPComp_Sc.Location = New System.Drawing.Point(158, 212)
        Me.c_ClG_EseQPComp_Sc.Size = New System.Drawing.Size(72, 20)
        Me.c_ClG_EseQPComp_Sc.Name = "c_ClG_EseQPComp_Sc"
        Me.c_ClG_EseQPComp_Sc.TabIndex = 35
        Me.c_ClG_EseQPComp_Sc.ReadOnly = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(323, 8)
        Me.GroupBox5.Size = New System.Drawing.Size(305, 244)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Calcestruzzo del getto in opera"
        '
        'c_labelcls_fesFreqTraz_Sc
        '
        Me.c_labelcls_fesFreqTraz_Sc.AutoSize = False
        Me.c_labelcls_fesFreqTraz_Sc.Location = New System.Drawing.Point(6, 23)
        Me.c_labelcls_fesFreqTraz_Sc.Size = New System.Drawing.Size(150, 18)
        Me.c_labelcls_fesFreqTraz_Sc.Name = "c_labelcls_fesFreqTraz_Sc"
        '
        'c_cls_fesFreqTraz_Sc
        '
        Me.c_cls_fesFreqTraz_Sc.Location = New System.Drawing.Point(158, 20)
        Me.c_cls_fesFreqTraz_Sc.Size = New System.Drawing.Size(72, 20)
        Me.c_cls_fesFreqTraz_Sc.Name = "c_cls_fesFreqTraz_Sc"
        Me.c_cls_fesFreqTraz_Sc.TabIndex = 36
        Me.c_cls_fesFreqTraz_Sc.ReadOnly = True
        '
        'c_labelcls_fesQPTraz_Sc
        '
        Me.c_labelcls_fesQPTraz_Sc.AutoSize = False
        Me.c_labelcls_fesQPTraz_Sc.Location = New System.Drawing.Point(6, 47)
        Me.c_labelcls_fesQPTraz_Sc.Size = New System.Drawing.Size(150, 18)
        Me.c_labelcls_fesQPTraz_Sc.Name = "c_labelcls_fesQPTraz_Sc"
        '
        'c_cls_fesQPTraz_Sc
        '
        Me.c_cls_fesQPTraz_Sc.Location = New System.Drawing.Point(158, 44)
        Me.c_cls_fesQPTraz_Sc.Size = New System.Drawing.Size(72, 20)
        Me.c_cls_fesQPTraz_Sc.Name = "c_cls_fesQPTraz_Sc"
        Me.c_cls_fesQPTraz_Sc.TabIndex = 37
        Me.c_cls_fesQPTraz_Sc.ReadOnly = True
        '
        'c_labelcls_fesRareTraz_Sc
        '
        Me.c_labelcls_fesRareTraz_Sc.AutoSize = False
        Me.c_labelcls_fesRareTraz_Sc.Location = New System.Drawing.Point(6, 71)
        Me.c_labelcls_fesRareTraz_Sc.Size = New System.Drawing.Size(150, 18)
        Me.c_labelcls_fesRareTraz_Sc.Name = "c_labelcls_fesRareTraz_Sc"
        '
        'c_cls_fesRareTraz_Sc
        '
        Me.c_cls_fesRareTraz_Sc.Location = New System.Drawing.Point(158, 68)
        Me.c_cls_fesRareTraz_Sc.Size = New System.Drawing.Size(72, 20)
        Me.c_cls_fesRareTraz_Sc.Name = "c_cls_fesRareTraz_Sc"
        Me.c_cls_fesRareTraz_Sc.TabIndex = 38
        Me.c_cls_fesRareTraz_Sc.ReadOnly = True
        '
        'c_labelcls_fesInizRareTraz_Sc
        '
        Me.c_labelcls_fesInizRareTraz_Sc.AutoSize = False
        Me.c_labelcls_fesInizRareTraz_Sc.Location = New System.Drawing.Point(6, 95)
        Me.c_labelcls_fesInizRareTraz_Sc.Size = New System.Drawing.Size(150, 18)
        Me.c_labelcls_fesInizRareTraz_Sc.Name = "c_labelcls_fesInizRareTraz_Sc"
        '
        'c_cls_fesInizRareTraz_Sc
        '
        Me.c_cls_fesInizRareTraz_Sc.Location = New System.Drawing.Point(158, 92)
        Me.c_cls_fesInizRareTraz_Sc.Size = New System.Drawing.Size(72, 20)
        Me.c_cls_fesInizRareTraz_Sc.Name = "c_cls_fesInizRareTraz_Sc"
        Me.c_cls_fesInizRareTraz_Sc.TabIndex = 39
        Me.c_cls_fesInizRareTraz_Sc.ReadOnly = True
        '
        'c_labelfreq_wd
        '
        Me.c_labelfreq_wd.AutoSize = False
        Me.c_labelfreq_wd.Location = New System.Drawing.Point(6, 119)
        Me.c_labelfreq_wd.Size = New System.Drawing.Size(150, 18)
        Me.c_labelfreq_wd.Name = "c_labelfreq_wd"
        Me.c_labelfreq_wd.Text = "wd frequente"
        '
        'c_freq_wd
        '
        Me.c_freq_wd.Location = New System.Drawing.Point(158, 116)
        Me.c_freq_wd.Size = New System.Drawing.Size(72, 20)
        Me.c_freq_wd.Name = "c_freq_wd"
        Me.c_freq_wd.TabIndex = 40
        Me.c_freq_wd.ReadOnly = True
        '
        'c_labelQP_wd
        '
        Me.c_labelQP_wd.AutoSize = False
        Me.c_labelQP_wd.Location = New System.Drawing.Point(6, 143)
        Me.c_labelQP_wd.Size = New System.Drawing.Size(150, 18)
        Me.c_labelQP_wd.Name = "c_labelQP_wd"
        Me.c_labelQP_wd.Text = "wd quasi permanente"
        '
        'c_QP_wd
        '
        Me.c_QP_wd.Location = New System.Drawing.Point(158, 140)
        Me.c_QP_wd.Size = New System.Drawing.Size(72, 20)
        Me.c_QP_wd.Name = "c_QP_wd"
        Me.c_QP_wd.TabIndex = 41
        Me.c_QP_wd.ReadOnly = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Location = New System.Drawing.Point(323, 260)
        Me.GroupBox7.Size = New System.Drawing.Size(305, 172)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Fessurazione"
        '
        'Label33
        '
        Me.Label33.AutoSize = False
        Me.Label33.Location = New System.Drawing.Point(6, 23)
        Me.Label33.Size = New System.Drawing.Size(150, 18)
        Me.Label33.Name = "Label33"
        Me.Label33.Text = "Copriferro superiore"
        '
        'c_coprsup
        '
        Me.c_coprsup.Location = New System.Drawing.Point(158, 20)
        Me.c_coprsup.Size = New System.Drawing.Size(72, 20)
        Me.c_coprsup.Name = "c_coprsup"
        Me.c_coprsup.TabIndex = 42
        '
        'Label45
        '
        Me.Label45.AutoSize = False
        Me.Label45.Location = New System.Drawing.Point(6, 47)
        Me.Label45.Size = New System.Drawing.Size(150, 18)
        Me.Label45.Name = "Label45"
        Me.Label45.Text = "Copriferro inferiore"
        '
        'c_coprinf
        '
        Me.c_coprinf.Location = New System.Drawing.Point(158, 44)
        Me.c_coprinf.Size = New System.Drawing.Size(72, 20)
        Me.c_coprinf.Name = "c_coprinf"
        Me.c_coprinf.TabIndex = 43
        '
        'GroupBox8
        '
        Me.GroupBox8.Location = New System.Drawing.Point(323, 440)
        Me.GroupBox8.Size = New System.Drawing.Size(305, 76)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Copriferri"
        '
        'Label46
        '
        Me.Label46.AutoSize = False
        Me.Label46.Location = New System.Drawing.Point(6, 23)
        Me.Label46.Size = New System.Drawing.Size(150, 18)
        Me.Label46.Name = "Label46"
        Me.Label46.Text = "Tipo"
        '
        'c_fer_tip
        '
        Me.c_fer_tip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_fer_tip.Location = New System.Drawing.Point(158, 20)
        Me.c_fer_tip.Size = New System.Drawing.Size(120, 20)
        Me.c_fer_tip.Name = "c_fer_tip"
        Me.c_fer_tip.TabIndex = 44
        '
        'c_NOB450A
        '
        Me.c_NOB450A.AutoSize = True
        Me.c_NOB450A.ForeColor = System.Drawing.Color.Red
        Me.c_NOB450A.Location = New System.Drawing.Point(158, 47)
        Me.c_NOB450A.Name = "c_NOB450A"
        Me.c_NOB450A.Text = "B450A: non per zone sismiche"
        '
        'Label47
        '
        Me.Label47.AutoSize = False
        Me.Label47.Location = New System.Drawing.Point(6, 71)
        Me.Label47.Size = New System.Drawing.Size(150, 18)
        Me.Label47.Name = "Label47"
        Me.Label47.Text = "fyk"
        '
        'c_fer_fyk
        '
        Me.c_fer_fyk.Location = New System.Drawing.Point(158, 68)
        Me.c_fer_fyk.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_fyk.Name = "c_fer_fyk"
        Me.c_fer_fyk.TabIndex = 45
        Me.c_fer_fyk.ReadOnly = True
        '
        'Label50
        '
        Me.Label50.AutoSize = False
        Me.Label50.Location = New System.Drawing.Point(6, 95)
        Me.Label50.Size = New System.Drawing.Size(150, 18)
        Me.Label50.Name = "Label50"
        Me.Label50.Text = "k = ftk / fyk"
        '
        'c_fer_k
        '
        Me.c_fer_k.Location = New System.Drawing.Point(158, 92)
        Me.c_fer_k.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_k.Name = "c_fer_k"
        Me.c_fer_k.TabIndex = 46
        '
        'Label48
        '
        Me.Label48.AutoSize = False
        Me.Label48.Location = New System.Drawing.Point(6, 119)
        Me.Label48.Size = New System.Drawing.Size(150, 18)
        Me.Label48.Name = "Label48"
        Me.Label48.Text = "ftk"
        '
        'c_fer_ftk
        '
        Me.c_fer_ftk.Location = New System.Drawing.Point(158, 116)
        Me.c_fer_ftk.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_ftk.Name = "c_fer_ftk"
        Me.c_fer_ftk.TabIndex = 47
        Me.c_fer_ftk.ReadOnly = True
        '
        'Label49
        '
        Me.Label49.AutoSize = False
        Me.Label49.Location = New System.Drawing.Point(6, 143)
        Me.Label49.Size = New System.Drawing.Size(150, 18)
        Me.Label49.Name = "Label49"
        Me.Label49.Text = "Coefficiente gamma s"
        '
        'c_fer_gs
        '
        Me.c_fer_gs.Location = New System.Drawing.Point(158, 140)
        Me.c_fer_gs.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_gs.Name = "c_fer_gs"
        Me.c_fer_gs.TabIndex = 48
        '
        'Label12
        '
        Me.Label12.AutoSize = False
        Me.Label12.Location = New System.Drawing.Point(6, 167)
        Me.Label12.Size = New System.Drawing.Size(150, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "fyd"
        '
        'c_fer_fyd
        '
        Me.c_fer_fyd.Location = New System.Drawing.Point(158, 164)
        Me.c_fer_fyd.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_fyd.Name = "c_fer_fyd"
        Me.c_fer_fyd.TabIndex = 49
        Me.c_fer_fyd.ReadOnly = True
        '
        'Label51
        '
        Me.Label51.AutoSize = False
        Me.Label51.Location = New System.Drawing.Point(6, 191)
        Me.Label51.Size = New System.Drawing.Size(150, 18)
        Me.Label51.Name = "Label51"
        Me.Label51.Text = "ftd"
        '
        'c_fer_ftd
        '
        Me.c_fer_ftd.Location = New System.Drawing.Point(158, 188)
        Me.c_fer_ftd.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_ftd.Name = "c_fer_ftd"
        Me.c_fer_ftd.TabIndex = 50
        Me.c_fer_ftd.ReadOnly = True
        '
        'Label52
        '
        Me.Label52.AutoSize = False
        Me.Label52.Location = New System.Drawing.Point(6, 215)
        Me.Label52.Size = New System.Drawing.Size(150, 18)
        Me.Label52.Name = "Label52"
        Me.Label52.Text = "fud"
        '
        'c_fer_fud
        '
        Me.c_fer_fud.Location = New System.Drawing.Point(158, 212)
        Me.c_fer_fud.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_fud.Name = "c_fer_fud"
        Me.c_fer_fud.TabIndex = 51
        Me.c_fer_fud.ReadOnly = True
        '
        'Label56
        '
        Me.Label56.AutoSize = False
        Me.Label56.Location = New System.Drawing.Point(6, 239)
        Me.Label56.Size = New System.Drawing.Size(150, 18)
        Me.Label56.Name = "Label56"
        Me.Label56.Text = "eps uk"
        '
        'c_fer_euk
        '
        Me.c_fer_euk.Location = New System.Drawing.Point(158, 236)
        Me.c_fer_euk.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_euk.Name = "c_fer_euk"
        Me.c_fer_euk.TabIndex = 52
        Me.c_fer_euk.ReadOnly = True
        '
        'Label57
        '
        Me.Label57.AutoSize = False
        Me.Label57.Location = New System.Drawing.Point(6, 263)
        Me.Label57.Size = New System.Drawing.Size(150, 18)
        Me.Label57.Name = "Label57"
        Me.Label57.Text = "eps ud"
        '
        'c_fer_eud
        '
        Me.c_fer_eud.Location = New System.Drawing.Point(158, 260)
        Me.c_fer_eud.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_eud.Name = "c_fer_eud"
        Me.c_fer_eud.TabIndex = 53
        Me.c_fer_eud.ReadOnly = True
        '
        'Label53
        '
        Me.Label53.AutoSize = False
        Me.Label53.Location = New System.Drawing.Point(6, 287)
        Me.Label53.Size = New System.Drawing.Size(150, 18)
        Me.Label53.Name = "Label53"
        Me.Label53.Text = "eps yd"
        '
        'c_fer_eyd
        '
        Me.c_fer_eyd.Location = New System.Drawing.Point(158, 284)
        Me.c_fer_eyd.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_eyd.Name = "c_fer_eyd"
        Me.c_fer_eyd.TabIndex = 54
        Me.c_fer_eyd.ReadOnly = True
        '
        'Label55
        '
        Me.Label55.AutoSize = False
        Me.Label55.Location = New System.Drawing.Point(6, 311)
        Me.Label55.Size = New System.Drawing.Size(150, 18)
        Me.Label55.Name = "Label55"
        Me.Label55.Text = "Es"
        '
        'c_fer_E
        '
        Me.c_fer_E.Location = New System.Drawing.Point(158, 308)
        Me.c_fer_E.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_E.Name = "c_fer_E"
        Me.c_fer_E.TabIndex = 55
        Me.c_fer_E.ReadOnly = True
        '
        'Label58
        '
        Me.Label58.AutoSize = False
        Me.Label58.Location = New System.Drawing.Point(6, 335)
        Me.Label58.Size = New System.Drawing.Size(150, 18)
        Me.Label58.Name = "Label58"
        Me.Label58.Text = "Tensione massima rara"
        '
        'c_fer_sRa
        '
        Me.c_fer_sRa.Location = New System.Drawing.Point(158, 332)
        Me.c_fer_sRa.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_sRa.Name = "c_fer_sRa"
        Me.c_fer_sRa.TabIndex = 56
        Me.c_fer_sRa.ReadOnly = True
        '
        'c_fer_nute
        '
        Me.c_fer_nute.AutoSize = False
        Me.c_fer_nute.Location = New System.Drawing.Point(8, 356)
        Me.c_fer_nute.Size = New System.Drawing.Size(280, 20)
        Me.c_fer_nute.Name = "c_fer_nute"
        Me.c_fer_nute.TabIndex = 57
        Me.c_fer_nute.Text = "Coefficiente n assegnato"
        '
        'Label59
        '
        Me.Label59.AutoSize = False
        Me.Label59.Location = New System.Drawing.Point(6, 383)
        Me.Label59.Size = New System.Drawing.Size(150, 18)
        Me.Label59.Name = "Label59"
        Me.Label59.Text = "n"
        '
        'c_fer_omogen
        '
        Me.c_fer_omogen.Location = New System.Drawing.Point(158, 380)
        Me.c_fer_omogen.Size = New System.Drawing.Size(72, 20)
        Me.c_fer_omogen.Name = "c_fer_omogen"
        Me.c_fer_omogen.TabIndex = 58
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(638, 8)
        Me.GroupBox3.Size = New System.Drawing.Size(305, 412)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Acciaio ordinario"
        '
        'ck_tg2_tetavariabile
        '
        Me.ck_tg2_tetavariabile.AutoSize = False
        Me.ck_tg2_tetavariabile.Location = New System.Drawing.Point(8, 20)
        Me.ck_tg2_tetavariabile.Size = New System.Drawing.Size(280, 20)
        Me.ck_tg2_tetavariabile.Name = "ck_tg2_tetavariabile"
        Me.ck_tg2_tetavariabile.TabIndex = 59
        Me.ck_tg2_tetavariabile.Text = "Inclinazione delle bielle variabile"
        '
        'Label60
        '
        Me.Label60.AutoSize = False
        Me.Label60.Location = New System.Drawing.Point(6, 47)
        Me.Label60.Size = New System.Drawing.Size(150, 18)
        Me.Label60.Name = "Label60"
        Me.Label60.Text = "Traslazione M (teta fisso)"
        '
        'tb_tg2_Mz_trasl_tetafis
        '
        Me.tb_tg2_Mz_trasl_tetafis.Location = New System.Drawing.Point(158, 44)
        Me.tb_tg2_Mz_trasl_tetafis.Size = New System.Drawing.Size(72, 20)
        Me.tb_tg2_Mz_trasl_tetafis.Name = "tb_tg2_Mz_trasl_tetafis"
        Me.tb_tg2_Mz_trasl_tetafis.TabIndex = 60
        '
        'Label61
        '
        Me.Label61.AutoSize = False
        Me.Label61.Location = New System.Drawing.Point(6, 71)
        Me.Label61.Size = New System.Drawing.Size(150, 18)
        Me.Label61.Name = "Label61"
        Me.Label61.Text = "Traslazione M (teta variabile)"
        '
        'tb_tg2_Mz_trasl_tetavar
        '
        Me.tb_tg2_Mz_trasl_tetavar.Location = New System.Drawing.Point(158, 68)
        Me.tb_tg2_Mz_trasl_tetavar.Size = New System.Drawing.Size(72, 20)
        Me.tb_tg2_Mz_trasl_tetavar.Name = "tb_tg2_Mz_trasl_tetavar"
        Me.tb_tg2_Mz_trasl_tetavar.TabIndex = 61
        '
        'Label62
        '
        Me.Label62.AutoSize = False
        Me.Label62.Location = New System.Drawing.Point(6, 95)
        Me.Label62.Size = New System.Drawing.Size(150, 18)
        Me.Label62.Name = "Label62"
        Me.Label62.Text = "Scabrezza: c"
        '
        'tb_tg2_scabrezza_c
        '
        Me.tb_tg2_scabrezza_c.Location = New System.Drawing.Point(158, 92)
        Me.tb_tg2_scabrezza_c.Size = New System.Drawing.Size(72, 20)
        Me.tb_tg2_scabrezza_c.Name = "tb_tg2_scabrezza_c"
        Me.tb_tg2_scabrezza_c.TabIndex = 62
        '
        'Label26
        '
        Me.Label26.AutoSize = False
        Me.Label26.Location = New System.Drawing.Point(6, 119)
        Me.Label26.Size = New System.Drawing.Size(150, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "Scabrezza: mu"
        '
        'tb_tg2_scabrezza_mu
        '
        Me.tb_tg2_scabrezza_mu.Location = New System.Drawing.Point(158, 116)
        Me.tb_tg2_scabrezza_mu.Size = New System.Drawing.Size(72, 20)
        Me.tb_tg2_scabrezza_mu.Name = "tb_tg2_scabrezza_mu"
        Me.tb_tg2_scabrezza_mu.TabIndex = 63
        '
        'GroupBox10
        '
        Me.GroupBox10.Location = New System.Drawing.Point(323, 524)
        Me.GroupBox10.Size = New System.Drawing.Size(305, 148)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Taglio"
        '
        'Label63
        '
        Me.Label63.AutoSize = False
        Me.Label63.Location = New System.Drawing.Point(6, 23)
        Me.Label63.Size = New System.Drawing.Size(150, 18)
        Me.Label63.Name = "Label63"
        Me.Label63.Text = "Tipo"
        '
        'c_cav_tip
        '
        Me.c_cav_tip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_cav_tip.Location = New System.Drawing.Point(158, 20)
        Me.c_cav_tip.Size = New System.Drawing.Size(120, 20)
        Me.c_cav_tip.Name = "c_cav_tip"
        Me.c_cav_tip.TabIndex = 64
        '
        'Label18
        '
        Me.Label18.AutoSize = False
        Me.Label18.Location = New System.Drawing.Point(6, 47)
        Me.Label18.Size = New System.Drawing.Size(150, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "fptk"
        '
        'c_cav_fptk
        '
        Me.c_cav_fptk.Location = New System.Drawing.Point(158, 44)
        Me.c_cav_fptk.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_fptk.Name = "c_cav_fptk"
        Me.c_cav_fptk.TabIndex = 65
        '
        'c_labelcav_fyk
        '
        Me.c_labelcav_fyk.AutoSize = False
        Me.c_labelcav_fyk.Location = New System.Drawing.Point(6, 71)
        Me.c_labelcav_fyk.Size = New System.Drawing.Size(150, 18)
        Me.c_labelcav_fyk.Name = "c_labelcav_fyk"
        '
        'c_cav_fyk
        '
        Me.c_cav_fyk.Location = New System.Drawing.Point(158, 68)
        Me.c_cav_fyk.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_fyk.Name = "c_cav_fyk"
        Me.c_cav_fyk.TabIndex = 66
        '
        'Label21
        '
        Me.Label21.AutoSize = False
        Me.Label21.Location = New System.Drawing.Point(6, 95)
        Me.Label21.Size = New System.Drawing.Size(150, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Coefficiente gamma s"
        '
        'c_cav_gs
        '
        Me.c_cav_gs.Location = New System.Drawing.Point(158, 92)
        Me.c_cav_gs.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_gs.Name = "c_cav_gs"
        Me.c_cav_gs.TabIndex = 67
        '
        'Label22
        '
        Me.Label22.AutoSize = False
        Me.Label22.Location = New System.Drawing.Point(6, 119)
        Me.Label22.Size = New System.Drawing.Size(150, 18)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "fpyd"
        '
        'c_cav_fyd
        '
        Me.c_cav_fyd.Location = New System.Drawing.Point(158, 116)
        Me.c_cav_fyd.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_fyd.Name = "c_cav_fyd"
        Me.c_cav_fyd.TabIndex = 68
        Me.c_cav_fyd.ReadOnly = True
        '
        'Label64
        '
        Me.Label64.AutoSize = False
        Me.Label64.Location = New System.Drawing.Point(6, 143)
        Me.Label64.Size = New System.Drawing.Size(150, 18)
        Me.Label64.Name = "Label64"
        Me.Label64.Text = "fptd"
        '
        'c_cav_ftd
        '
        Me.c_cav_ftd.Location = New System.Drawing.Point(158, 140)
        Me.c_cav_ftd.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_ftd.Name = "c_cav_ftd"
        Me.c_cav_ftd.TabIndex = 69
        Me.c_cav_ftd.ReadOnly = True
        '
        'Label65
        '
        Me.Label65.AutoSize = False
        Me.Label65.Location = New System.Drawing.Point(6, 167)
        Me.Label65.Size = New System.Drawing.Size(150, 18)
        Me.Label65.Name = "Label65"
        Me.Label65.Text = "fpud"
        '
        'c_cav_fud
        '
        Me.c_cav_fud.Location = New System.Drawing.Point(158, 164)
        Me.c_cav_fud.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_fud.Name = "c_cav_fud"
        Me.c_cav_fud.TabIndex = 70
        Me.c_cav_fud.ReadOnly = True
        '
        'Label66
        '
        Me.Label66.AutoSize = False
        Me.Label66.Location = New System.Drawing.Point(6, 191)
        Me.Label66.Size = New System.Drawing.Size(150, 18)
        Me.Label66.Name = "Label66"
        Me.Label66.Text = "Ep"
        '
        'c_cav_E
        '
        Me.c_cav_E.Location = New System.Drawing.Point(158, 188)
        Me.c_cav_E.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_E.Name = "c_cav_E"
        Me.c_cav_E.TabIndex = 71
        Me.c_cav_E.ReadOnly = True
        '
        'Label67
        '
        Me.Label67.AutoSize = False
        Me.Label67.Location = New System.Drawing.Point(6, 215)
        Me.Label67.Size = New System.Drawing.Size(150, 18)
        Me.Label67.Name = "Label67"
        Me.Label67.Text = "eps uk"
        '
        'c_cav_euk
        '
        Me.c_cav_euk.Location = New System.Drawing.Point(158, 212)
        Me.c_cav_euk.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_euk.Name = "c_cav_euk"
        Me.c_cav_euk.TabIndex = 72
        Me.c_cav_euk.ReadOnly = True
        '
        'Label69
        '
        Me.Label69.AutoSize = False
        Me.Label69.Location = New System.Drawing.Point(6, 239)
        Me.Label69.Size = New System.Drawing.Size(150, 18)
        Me.Label69.Name = "Label69"
        Me.Label69.Text = "eps ud"
        '
        'c_cav_eud
        '
        Me.c_cav_eud.Location = New System.Drawing.Point(158, 236)
        Me.c_cav_eud.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_eud.Name = "c_cav_eud"
        Me.c_cav_eud.TabIndex = 73
        Me.c_cav_eud.ReadOnly = True
        '
        'Label70
        '
        Me.Label70.AutoSize = False
        Me.Label70.Location = New System.Drawing.Point(6, 263)
        Me.Label70.Size = New System.Drawing.Size(150, 18)
        Me.Label70.Name = "Label70"
        Me.Label70.Text = "eps yd"
        '
        'c_cav_eyd
        '
        Me.c_cav_eyd.Location = New System.Drawing.Point(158, 260)
        Me.c_cav_eyd.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_eyd.Name = "c_cav_eyd"
        Me.c_cav_eyd.TabIndex = 74
        Me.c_cav_eyd.ReadOnly = True
        '
        'Label68
        '
        Me.Label68.AutoSize = False
        Me.Label68.Location = New System.Drawing.Point(6, 287)
        Me.Label68.Size = New System.Drawing.Size(150, 18)
        Me.Label68.Name = "Label68"
        Me.Label68.Text = "Tensione massima rara"
        '
        'c_cav_sRa
        '
        Me.c_cav_sRa.Location = New System.Drawing.Point(158, 284)
        Me.c_cav_sRa.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_sRa.Name = "c_cav_sRa"
        Me.c_cav_sRa.TabIndex = 75
        Me.c_cav_sRa.ReadOnly = True
        '
        'Label71
        '
        Me.Label71.AutoSize = False
        Me.Label71.Location = New System.Drawing.Point(6, 311)
        Me.Label71.Size = New System.Drawing.Size(150, 18)
        Me.Label71.Name = "Label71"
        Me.Label71.Text = "Tensione iniziale massima"
        '
        'c_cav_ssi
        '
        Me.c_cav_ssi.Location = New System.Drawing.Point(158, 308)
        Me.c_cav_ssi.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_ssi.Name = "c_cav_ssi"
        Me.c_cav_ssi.TabIndex = 76
        Me.c_cav_ssi.ReadOnly = True
        '
        'c_cav_usaSvr
        '
        Me.c_cav_usaSvr.AutoSize = False
        Me.c_cav_usaSvr.Location = New System.Drawing.Point(8, 332)
        Me.c_cav_usaSvr.Size = New System.Drawing.Size(280, 20)
        Me.c_cav_usaSvr.Name = "c_cav_usaSvr"
        Me.c_cav_usaSvr.TabIndex = 77
        Me.c_cav_usaSvr.Text = "Sovratensione fino a 0.95 fp(0.1)k"
        '
        'Label72
        '
        Me.Label72.AutoSize = False
        Me.Label72.Location = New System.Drawing.Point(6, 359)
        Me.Label72.Size = New System.Drawing.Size(150, 18)
        Me.Label72.Name = "Label72"
        Me.Label72.Text = "Sovratensione massima"
        '
        'c_cav_ssm
        '
        Me.c_cav_ssm.Location = New System.Drawing.Point(158, 356)
        Me.c_cav_ssm.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_ssm.Name = "c_cav_ssm"
        Me.c_cav_ssm.TabIndex = 78
        Me.c_cav_ssm.ReadOnly = True
        '
        'Label73
        '
        Me.Label73.AutoSize = False
        Me.Label73.Location = New System.Drawing.Point(6, 383)
        Me.Label73.Size = New System.Drawing.Size(150, 18)
        Me.Label73.Name = "Label73"
        Me.Label73.Text = "Tensione dopo il rilascio"
        '
        'c_cav_svr
        '
        Me.c_cav_svr.Location = New System.Drawing.Point(158, 380)
        Me.c_cav_svr.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_svr.Name = "c_cav_svr"
        Me.c_cav_svr.TabIndex = 79
        Me.c_cav_svr.ReadOnly = True
        '
        'Label74
        '
        Me.Label74.AutoSize = False
        Me.Label74.Location = New System.Drawing.Point(6, 407)
        Me.Label74.Size = New System.Drawing.Size(150, 18)
        Me.Label74.Name = "Label74"
        Me.Label74.Text = "Rapporto di aderenza csi"
        '
        'c_cav_csi
        '
        Me.c_cav_csi.Location = New System.Drawing.Point(158, 404)
        Me.c_cav_csi.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_csi.Name = "c_cav_csi"
        Me.c_cav_csi.TabIndex = 80
        Me.c_cav_csi.ReadOnly = True
        '
        'Label75
        '
        Me.Label75.AutoSize = False
        Me.Label75.Location = New System.Drawing.Point(6, 431)
        Me.Label75.Size = New System.Drawing.Size(150, 18)
        Me.Label75.Name = "Label75"
        Me.Label75.Text = "Moltiplicatore Dc"
        '
        'c_cav_moltDc
        '
        Me.c_cav_moltDc.Location = New System.Drawing.Point(158, 428)
        Me.c_cav_moltDc.Size = New System.Drawing.Size(72, 20)
        Me.c_cav_moltDc.Name = "c_cav_moltDc"
        Me.c_cav_moltDc.TabIndex = 81
        '
        'c_cav_incl
        '
        Me.c_cav_incl.AutoSize = False
        Me.c_cav_incl.Location = New System.Drawing.Point(8, 452)
        Me.c_cav_incl.Size = New System.Drawing.Size(280, 20)
        Me.c_cav_incl.Name = "c_cav_incl"
        Me.c_cav_incl.TabIndex = 82
        Me.c_cav_incl.Text = "Cavi inclinati"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(953, 8)
        Me.GroupBox4.Size = New System.Drawing.Size(305, 484)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Cavi da precompressione"
        '
        'Label76
        '
        Me.Label76.AutoSize = False
        Me.Label76.Location = New System.Drawing.Point(6, 23)
        Me.Label76.Size = New System.Drawing.Size(150, 18)
        Me.Label76.Name = "Label76"
        Me.Label76.Text = "Perdite"
        '
        'c_perditeCome
        '
        Me.c_perditeCome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_perditeCome.Location = New System.Drawing.Point(158, 20)
        Me.c_perditeCome.Size = New System.Drawing.Size(120, 20)
        Me.c_perditeCome.Name = "c_perditeCome"
        Me.c_perditeCome.TabIndex = 83
        '
        'c_CtrGriPerdite
        '
        Me.c_CtrGriPerdite.Location = New System.Drawing.Point(8, 44)
        Me.c_CtrGriPerdite.Size = New System.Drawing.Size(282, 140)
        Me.c_CtrGriPerdite.Name = "c_CtrGriPerdite"
        Me.c_CtrGriPerdite.TabIndex = 84
        '
        'Label77
        '
        Me.Label77.AutoSize = False
        Me.Label77.Location = New System.Drawing.Point(6, 193)
        Me.Label77.Size = New System.Drawing.Size(150, 18)
        Me.Label77.Name = "Label77"
        Me.Label77.Text = "Ritiro eps cs"
        '
        'c_epsCS
        '
        Me.c_epsCS.Location = New System.Drawing.Point(158, 190)
        Me.c_epsCS.Size = New System.Drawing.Size(72, 20)
        Me.c_epsCS.Name = "c_epsCS"
        Me.c_epsCS.TabIndex = 85
        '
        'Label80
        '
        Me.Label80.AutoSize = False
        Me.Label80.Location = New System.Drawing.Point(6, 217)
        Me.Label80.Size = New System.Drawing.Size(150, 18)
        Me.Label80.Name = "Label80"
        Me.Label80.Text = "Viscosita' fi"
        '
        'c_fiFluage
        '
        Me.c_fiFluage.Location = New System.Drawing.Point(158, 214)
        Me.c_fiFluage.Size = New System.Drawing.Size(72, 20)
        Me.c_fiFluage.Name = "c_fiFluage"
        Me.c_fiFluage.TabIndex = 86
        '
        'c_classecavi2
        '
        Me.c_classecavi2.AutoSize = False
        Me.c_classecavi2.Location = New System.Drawing.Point(8, 238)
        Me.c_classecavi2.Size = New System.Drawing.Size(280, 20)
        Me.c_classecavi2.Name = "c_classecavi2"
        Me.c_classecavi2.TabIndex = 87
        Me.c_classecavi2.Text = "Cavi di classe 2 (basso rilassamento)"
        '
        'Label79
        '
        Me.Label79.AutoSize = False
        Me.Label79.Location = New System.Drawing.Point(6, 265)
        Me.Label79.Size = New System.Drawing.Size(150, 18)
        Me.Label79.Name = "Label79"
        Me.Label79.Text = "rho1000 classe 1"
        '
        'c_ro1000_cl1
        '
        Me.c_ro1000_cl1.Location = New System.Drawing.Point(158, 262)
        Me.c_ro1000_cl1.Size = New System.Drawing.Size(72, 20)
        Me.c_ro1000_cl1.Name = "c_ro1000_cl1"
        Me.c_ro1000_cl1.TabIndex = 88
        '
        'Label19
        '
        Me.Label19.AutoSize = False
        Me.Label19.Location = New System.Drawing.Point(6, 289)
        Me.Label19.Size = New System.Drawing.Size(150, 18)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "rho1000 classe 2"
        '
        'c_ro1000_cl2
        '
        Me.c_ro1000_cl2.Location = New System.Drawing.Point(158, 286)
        Me.c_ro1000_cl2.Size = New System.Drawing.Size(72, 20)
        Me.c_ro1000_cl2.Name = "c_ro1000_cl2"
        Me.c_ro1000_cl2.TabIndex = 89
        '
        'Label78
        '
        Me.Label78.AutoSize = False
        Me.Label78.Location = New System.Drawing.Point(6, 313)
        Me.Label78.Size = New System.Drawing.Size(150, 18)
        Me.Label78.Name = "Label78"
        Me.Label78.Text = "Coefficiente del rilassamento"
        '
        'c_ril_coefRid
        '
        Me.c_ril_coefRid.Location = New System.Drawing.Point(158, 310)
        Me.c_ril_coefRid.Size = New System.Drawing.Size(72, 20)
        Me.c_ril_coefRid.Name = "c_ril_coefRid"
        Me.c_ril_coefRid.TabIndex = 90
        '
        'c_attivaRiduzEC2
        '
        Me.c_attivaRiduzEC2.AutoSize = False
        Me.c_attivaRiduzEC2.Location = New System.Drawing.Point(8, 334)
        Me.c_attivaRiduzEC2.Size = New System.Drawing.Size(280, 20)
        Me.c_attivaRiduzEC2.Name = "c_attivaRiduzEC2"
        Me.c_attivaRiduzEC2.TabIndex = 91
        Me.c_attivaRiduzEC2.Text = "Riduzione del rilassamento EC2"
        '
        'Label24
        '
        Me.Label24.AutoSize = False
        Me.Label24.Location = New System.Drawing.Point(6, 361)
        Me.Label24.Size = New System.Drawing.Size(150, 18)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "Caduta per rilassamento (0.8 fptk)"
        '
        'c_cadRilas
        '
        Me.c_cadRilas.Location = New System.Drawing.Point(158, 358)
        Me.c_cadRilas.Size = New System.Drawing.Size(72, 20)
        Me.c_cadRilas.Name = "c_cadRilas"
        Me.c_cadRilas.TabIndex = 92
        Me.c_cadRilas.ReadOnly = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(953, 500)
        Me.GroupBox6.Size = New System.Drawing.Size(305, 390)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Perdite di precompressione"
        '
        'c_anc_automatico
        '
        Me.c_anc_automatico.AutoSize = False
        Me.c_anc_automatico.Location = New System.Drawing.Point(8, 20)
        Me.c_anc_automatico.Size = New System.Drawing.Size(280, 20)
        Me.c_anc_automatico.Name = "c_anc_automatico"
        Me.c_anc_automatico.TabIndex = 93
        Me.c_anc_automatico.Text = "Lunghezze automatiche"
        '
        'aiuto_tabClassi_c
        '
        Me.aiuto_tabClassi_c.Location = New System.Drawing.Point(158, 44)
        Me.aiuto_tabClassi_c.Size = New System.Drawing.Size(28, 22)
        Me.aiuto_tabClassi_c.Name = "aiuto_tabClassi_c"
        Me.aiuto_tabClassi_c.TabIndex = 94
        Me.aiuto_tabClassi_c.Text = "?"
        Me.aiuto_tabClassi_c.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = False
        Me.Label30.Location = New System.Drawing.Point(6, 47)
        Me.Label30.Size = New System.Drawing.Size(150, 18)
        Me.Label30.Name = "Label30"
        Me.Label30.Text = "Figura EC2 8.17"
        '
        'Label31
        '
        Me.Label31.AutoSize = False
        Me.Label31.Location = New System.Drawing.Point(6, 73)
        Me.Label31.Size = New System.Drawing.Size(150, 18)
        Me.Label31.Name = "Label31"
        Me.Label31.Text = "fbpt"
        '
        'c_anc_fbpt
        '
        Me.c_anc_fbpt.Location = New System.Drawing.Point(158, 70)
        Me.c_anc_fbpt.Size = New System.Drawing.Size(72, 20)
        Me.c_anc_fbpt.Name = "c_anc_fbpt"
        Me.c_anc_fbpt.TabIndex = 95
        Me.c_anc_fbpt.ReadOnly = True
        '
        'Label28
        '
        Me.Label28.AutoSize = False
        Me.Label28.Location = New System.Drawing.Point(6, 97)
        Me.Label28.Size = New System.Drawing.Size(150, 18)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "fbpd"
        '
        'c_anc_fbpd
        '
        Me.c_anc_fbpd.Location = New System.Drawing.Point(158, 94)
        Me.c_anc_fbpd.Size = New System.Drawing.Size(72, 20)
        Me.c_anc_fbpd.Name = "c_anc_fbpd"
        Me.c_anc_fbpd.TabIndex = 96
        Me.c_anc_fbpd.ReadOnly = True
        '
        'Label29
        '
        Me.Label29.AutoSize = False
        Me.Label29.Location = New System.Drawing.Point(6, 121)
        Me.Label29.Size = New System.Drawing.Size(150, 18)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "lpt / diametro"
        '
        'c_anc_lpt0
        '
        Me.c_anc_lpt0.Location = New System.Drawing.Point(158, 118)
        Me.c_anc_lpt0.Size = New System.Drawing.Size(72, 20)
        Me.c_anc_lpt0.Name = "c_anc_lpt0"
        Me.c_anc_lpt0.TabIndex = 97
        '
        'Label32
        '
        Me.Label32.AutoSize = False
        Me.Label32.Location = New System.Drawing.Point(6, 145)
        Me.Label32.Size = New System.Drawing.Size(150, 18)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "lpt1 / diametro"
        '
        'c_anc_lpt1
        '
        Me.c_anc_lpt1.Location = New System.Drawing.Point(158, 142)
        Me.c_anc_lpt1.Size = New System.Drawing.Size(72, 20)
        Me.c_anc_lpt1.Name = "c_anc_lpt1"
        Me.c_anc_lpt1.TabIndex = 98
        '
        'Label81
        '
        Me.Label81.AutoSize = False
        Me.Label81.Location = New System.Drawing.Point(6, 169)
        Me.Label81.Size = New System.Drawing.Size(150, 18)
        Me.Label81.Name = "Label81"
        Me.Label81.Text = "lpt2 / diametro"
        '
        'c_anc_lpt2
        '
        Me.c_anc_lpt2.Location = New System.Drawing.Point(158, 166)
        Me.c_anc_lpt2.Size = New System.Drawing.Size(72, 20)
        Me.c_anc_lpt2.Name = "c_anc_lpt2"
        Me.c_anc_lpt2.TabIndex = 99
        '
        'Label82
        '
        Me.Label82.AutoSize = False
        Me.Label82.Location = New System.Drawing.Point(6, 193)
        Me.Label82.Size = New System.Drawing.Size(150, 18)
        Me.Label82.Name = "Label82"
        Me.Label82.Text = "lbpd / diametro"
        '
        'c_anc_lbpd
        '
        Me.c_anc_lbpd.Location = New System.Drawing.Point(158, 190)
        Me.c_anc_lbpd.Size = New System.Drawing.Size(72, 20)
        Me.c_anc_lbpd.Name = "c_anc_lbpd"
        Me.c_anc_lbpd.TabIndex = 100
        '
        'GroupBox9
        '
        Me.GroupBox9.Location = New System.Drawing.Point(638, 428)
        Me.GroupBox9.Size = New System.Drawing.Size(305, 222)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Ancoraggio dei cavi (EC2 8.10.2)"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(234, 47)
        Me.Label83.Name = "Label83"
        Me.Label83.Text = "kg/cmq"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(234, 71)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "kg/cmq"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(234, 119)
        Me.Label36.Name = "Label36"
        Me.Label36.Text = "kg/cmq"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(234, 143)
        Me.Label39.Name = "Label39"
        Me.Label39.Text = "kg/cmq"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(234, 167)
        Me.Label38.Name = "Label38"
        Me.Label38.Text = "kg/cmq"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(234, 191)
        Me.Label37.Name = "Label37"
        Me.Label37.Text = "kg/cmq"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(234, 215)
        Me.Label42.Name = "Label42"
        Me.Label42.Text = "kg/cmq"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(234, 239)
        Me.Label84.Name = "Label84"
        Me.Label84.Text = "kg/cmq"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(234, 263)
        Me.Label40.Name = "Label40"
        Me.Label40.Text = "%"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(234, 287)
        Me.Label41.Name = "Label41"
        Me.Label41.Text = "%"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(234, 335)
        Me.Label86.Name = "Label86"
        Me.Label86.Text = "kg/cmq"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(234, 359)
        Me.Label85.Name = "Label85"
        Me.Label85.Text = "kg/cmq"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(234, 407)
        Me.Label87.Name = "Label87"
        Me.Label87.Text = "%"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(234, 455)
        Me.Label90.Name = "Label90"
        Me.Label90.Text = "kg/cmq"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(234, 479)
        Me.Label89.Name = "Label89"
        Me.Label89.Text = "kg/cmq"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(234, 503)
        Me.Label91.Name = "Label91"
        Me.Label91.Text = "kg/cmq"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(234, 527)
        Me.Label92.Name = "Label92"
        Me.Label92.Text = "kg/cmq"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(234, 551)
        Me.Label93.Name = "Label93"
        Me.Label93.Text = "kg/cmq"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(234, 575)
        Me.Label94.Name = "Label94"
        Me.Label94.Text = "kg/cmq"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(234, 47)
        Me.Label96.Name = "Label96"
        Me.Label96.Text = "kg/cmq"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(234, 71)
        Me.Label95.Name = "Label95"
        Me.Label95.Text = "kg/cmq"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(234, 95)
        Me.Label97.Name = "Label97"
        Me.Label97.Text = "kg/cmq"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(234, 119)
        Me.Label98.Name = "Label98"
        Me.Label98.Text = "kg/cmq"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(234, 143)
        Me.Label100.Name = "Label100"
        Me.Label100.Text = "kg/cmq"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(234, 167)
        Me.Label101.Name = "Label101"
        Me.Label101.Text = "kg/cmq"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(234, 191)
        Me.Label99.Name = "Label99"
        Me.Label99.Text = "kg/cmq"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(234, 215)
        Me.Label102.Name = "Label102"
        Me.Label102.Text = "kg/cmq"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(234, 23)
        Me.Label103.Name = "Label103"
        Me.Label103.Text = "kg/cmq"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(234, 47)
        Me.Label104.Name = "Label104"
        Me.Label104.Text = "kg/cmq"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(234, 71)
        Me.Label106.Name = "Label106"
        Me.Label106.Text = "kg/cmq"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(234, 95)
        Me.Label105.Name = "Label105"
        Me.Label105.Text = "kg/cmq"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(234, 119)
        Me.Label107.Name = "Label107"
        Me.Label107.Text = "mm"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(234, 143)
        Me.Label108.Name = "Label108"
        Me.Label108.Text = "mm"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(234, 23)
        Me.Label114.Name = "Label114"
        Me.Label114.Text = "cm"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(234, 47)
        Me.Label110.Name = "Label110"
        Me.Label110.Text = "cm"
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(234, 71)
        Me.Label109.Name = "Label109"
        Me.Label109.Text = "kg/cmq"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(234, 119)
        Me.Label116.Name = "Label116"
        Me.Label116.Text = "kg/cmq"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(234, 167)
        Me.Label115.Name = "Label115"
        Me.Label115.Text = "kg/cmq"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(234, 191)
        Me.Label113.Name = "Label113"
        Me.Label113.Text = "kg/cmq"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(234, 215)
        Me.Label112.Name = "Label112"
        Me.Label112.Text = "kg/cmq"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(234, 239)
        Me.Label111.Name = "Label111"
        Me.Label111.Text = "%"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(234, 263)
        Me.Label88.Name = "Label88"
        Me.Label88.Text = "%"
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(234, 287)
        Me.Label123.Name = "Label123"
        Me.Label123.Text = "%"
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(234, 311)
        Me.Label122.Name = "Label122"
        Me.Label122.Text = "kg/cmq"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(234, 335)
        Me.Label121.Name = "Label121"
        Me.Label121.Text = "kg/cmq"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(234, 47)
        Me.Label118.Name = "Label118"
        Me.Label118.Text = "kg/cmq"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(234, 71)
        Me.Label124.Name = "Label124"
        Me.Label124.Text = "kg/cmq"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(234, 119)
        Me.Label117.Name = "Label117"
        Me.Label117.Text = "kg/cmq"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(234, 143)
        Me.Label119.Name = "Label119"
        Me.Label119.Text = "kg/cmq"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(234, 167)
        Me.Label120.Name = "Label120"
        Me.Label120.Text = "kg/cmq"
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Location = New System.Drawing.Point(748, 662)
        Me.c_bt_ok.Size = New System.Drawing.Size(80, 26)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.TabIndex = 101
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Location = New System.Drawing.Point(838, 662)
        Me.c_bt_canc.Size = New System.Drawing.Size(80, 26)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.TabIndex = 102
        Me.c_bt_canc.Text = "Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        '
        'CtrNumero1
        '
        Me.CtrNumero1.Name = "CtrNumero1"
        Me.CtrNumero1.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Visible = False
        '
        'DlgNormaN08
        '
        Me.AcceptButton = Me.c_bt_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.CancelButton = Me.c_bt_canc
        Me.ClientSize = New System.Drawing.Size(1268, 820)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.c_bt_ok)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.CtrNumero1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgNormaN08"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Normativa NTC08 - Materiali e impostazioni"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class

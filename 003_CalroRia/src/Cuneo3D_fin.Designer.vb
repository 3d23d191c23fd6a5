Partial Class Cuneo3D_fin
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Cuneo3D_fin))
        Me.tb_res = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tx_peso = New System.Windows.Forms.TextBox()
        Me.tx_vol = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tx_j1j2_dipdir = New System.Windows.Forms.TextBox()
        Me.tx_j1j2_dip = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.lb_fs_5 = New System.Windows.Forms.Label()
        Me.lb_fs_4 = New System.Windows.Forms.Label()
        Me.lb_fs_3 = New System.Windows.Forms.Label()
        Me.lb_fs_2 = New System.Windows.Forms.Label()
        Me.lb_fs_1 = New System.Windows.Forms.Label()
        Me.Nu_fs5_AcP_prc = New System.Windows.Forms.NumericUpDown()
        Me.Nu_fs5_AcG_prc = New System.Windows.Forms.NumericUpDown()
        Me.txt4_fs_giu = New System.Windows.Forms.TextBox()
        Me.txt4_fs_su = New System.Windows.Forms.TextBox()
        Me.txt3_fs_giu = New System.Windows.Forms.TextBox()
        Me.txt3_fs_su = New System.Windows.Forms.TextBox()
        Me.txt2_fs_giu = New System.Windows.Forms.TextBox()
        Me.txt2_fs_su = New System.Windows.Forms.TextBox()
        Me.txt1_fs_giu = New System.Windows.Forms.TextBox()
        Me.txt1_fs_su = New System.Windows.Forms.TextBox()
        Me.tx_fs_4 = New System.Windows.Forms.TextBox()
        Me.tx_fs_3 = New System.Windows.Forms.TextBox()
        Me.tx_fs_2 = New System.Windows.Forms.TextBox()
        Me.tx_fs_1 = New System.Windows.Forms.TextBox()
        Me.cb_fs5_Fo = New System.Windows.Forms.CheckBox()
        Me.cb_fs5_AcP = New System.Windows.Forms.CheckBox()
        Me.cb_fs5_AcG = New System.Windows.Forms.CheckBox()
        Me.lb5_fs_giu = New System.Windows.Forms.Label()
        Me.txt5_fs_giu = New System.Windows.Forms.TextBox()
        Me.txt5_fs_su = New System.Windows.Forms.TextBox()
        Me.lb5_fs_su = New System.Windows.Forms.Label()
        Me.tx_fs_5 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cb_fs5 = New System.Windows.Forms.CheckBox()
        Me.cb_fs4 = New System.Windows.Forms.CheckBox()
        Me.cb_fs3 = New System.Windows.Forms.CheckBox()
        Me.cb_fs2 = New System.Windows.Forms.CheckBox()
        Me.cb_fs1 = New System.Windows.Forms.CheckBox()
        Me.lb4_fs_giu = New System.Windows.Forms.Label()
        Me.lb3_fs_giu = New System.Windows.Forms.Label()
        Me.lb2_fs_giu = New System.Windows.Forms.Label()
        Me.lb4_fs_su = New System.Windows.Forms.Label()
        Me.lb3_fs_su = New System.Windows.Forms.Label()
        Me.lb2_fs_su = New System.Windows.Forms.Label()
        Me.lb1_fs_giu = New System.Windows.Forms.Label()
        Me.lb1_fs_su = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.c_gw = New MideVan.CtrNumero()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.c_gr = New MideVan.CtrNumero()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.c_coe_j2 = New MideVan.CtrNumero()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_coe_j1 = New MideVan.CtrNumero()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gb_phi = New System.Windows.Forms.GroupBox()
        Me.c_phi_j2 = New MideVan.CtrNumero()
        Me.lb_phi_d2 = New System.Windows.Forms.Label()
        Me.c_phi_j1 = New MideVan.CtrNumero()
        Me.lb_phi_d1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CtrGri_forze = New MideVan.CtrGriStringhe()
        Me.bt_foe_elim = New System.Windows.Forms.Button()
        Me.bt_foe_agg = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.bt_tir_elim = New System.Windows.Forms.Button()
        Me.bt_tir_agg = New System.Windows.Forms.Button()
        Me.CtrGri_tiranti = New MideVan.CtrGriStringhe()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cad_tir_for = New MideVan.CtrMiniCad()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.c_coeff_gammaW = New MideVan.CtrNumero()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.c_coeff_forza = New MideVan.CtrNumero()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.c_coeff_gamma = New MideVan.CtrNumero()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.c_coeff_fs = New MideVan.CtrNumero()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.c_coeff_phi = New MideVan.CtrNumero()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.c_coeff_c = New MideVan.CtrNumero()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_passoGri = New MideVan.CtrNumero()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cmb_indicePolig = New System.Windows.Forms.ComboBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.CtrGriStringhe2 = New MideVan.CtrGriStringhe()
        Me.bt_pianta_riga_agg = New System.Windows.Forms.Button()
        Me.bt_pianta_riga_elim = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.cb_attivagriglia = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.cad_flib = New MideVan.CtrMiniCad()
        Me.cmb_ind_flib = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.p_ok = New System.Windows.Forms.Panel()
        Me.tb_res.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.Nu_fs5_AcP_prc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nu_fs5_AcG_prc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gb_phi.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.cad_tir_for, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        CType(Me.cad_flib, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.p_ok.SuspendLayout()
        Me.SuspendLayout()
        '
        'tb_res
        '
        Me.tb_res.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_res.Controls.Add(Me.TabPage1)
        Me.tb_res.Controls.Add(Me.TabPage2)
        Me.tb_res.Controls.Add(Me.TabPage3)
        Me.tb_res.Location = New System.Drawing.Point(12, 12)
        Me.tb_res.Name = "tb_res"
        Me.tb_res.SelectedIndex = 0
        Me.tb_res.Size = New System.Drawing.Size(721, 354)
        Me.tb_res.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(713, 327)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Resistenze / Risultati"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GroupBox10)
        Me.Panel1.Controls.Add(Me.GroupBox9)
        Me.Panel1.Controls.Add(Me.GroupBox8)
        Me.Panel1.Controls.Add(Me.GroupBox5)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.gb_phi)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(707, 321)
        Me.Panel1.TabIndex = 0
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox10.Controls.Add(Me.Label29)
        Me.GroupBox10.Controls.Add(Me.Label26)
        Me.GroupBox10.Controls.Add(Me.Label27)
        Me.GroupBox10.Controls.Add(Me.Label24)
        Me.GroupBox10.Controls.Add(Me.tx_peso)
        Me.GroupBox10.Controls.Add(Me.tx_vol)
        Me.GroupBox10.Controls.Add(Me.Label25)
        Me.GroupBox10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox10.Location = New System.Drawing.Point(413, 250)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(187, 65)
        Me.GroupBox10.TabIndex = 81
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Cuneo"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(150, 40)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(11, 13)
        Me.Label29.TabIndex = 107
        Me.Label29.Text = "t"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Arial", 6.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(162, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(10, 11)
        Me.Label26.TabIndex = 106
        Me.Label26.Text = "3"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(150, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(17, 13)
        Me.Label27.TabIndex = 105
        Me.Label27.Text = "m"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(31, 40)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(41, 13)
        Me.Label24.TabIndex = 104
        Me.Label24.Text = "peso ="
        '
        'tx_peso
        '
        Me.tx_peso.BackColor = System.Drawing.Color.White
        Me.tx_peso.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tx_peso.Location = New System.Drawing.Point(74, 36)
        Me.tx_peso.Name = "tx_peso"
        Me.tx_peso.ReadOnly = True
        Me.tx_peso.Size = New System.Drawing.Size(76, 20)
        Me.tx_peso.TabIndex = 103
        '
        'tx_vol
        '
        Me.tx_vol.BackColor = System.Drawing.Color.White
        Me.tx_vol.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tx_vol.Location = New System.Drawing.Point(74, 17)
        Me.tx_vol.Name = "tx_vol"
        Me.tx_vol.ReadOnly = True
        Me.tx_vol.Size = New System.Drawing.Size(76, 20)
        Me.tx_vol.TabIndex = 101
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(16, 21)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(56, 13)
        Me.Label25.TabIndex = 102
        Me.Label25.Text = "volume ="
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox9.Controls.Add(Me.Label23)
        Me.GroupBox9.Controls.Add(Me.Label20)
        Me.GroupBox9.Controls.Add(Me.Label21)
        Me.GroupBox9.Controls.Add(Me.tx_j1j2_dipdir)
        Me.GroupBox9.Controls.Add(Me.tx_j1j2_dip)
        Me.GroupBox9.Controls.Add(Me.Label22)
        Me.GroupBox9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.Location = New System.Drawing.Point(212, 250)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(195, 65)
        Me.GroupBox9.TabIndex = 80
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Linea di intersezione J1 J2"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(150, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(11, 14)
        Me.Label23.TabIndex = 102
        Me.Label23.Text = "°"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(150, 37)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(11, 14)
        Me.Label20.TabIndex = 101
        Me.Label20.Text = "°"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(33, 40)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(50, 13)
        Me.Label21.TabIndex = 100
        Me.Label21.Text = "dipdir ="
        '
        'tx_j1j2_dipdir
        '
        Me.tx_j1j2_dipdir.BackColor = System.Drawing.Color.White
        Me.tx_j1j2_dipdir.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tx_j1j2_dipdir.Location = New System.Drawing.Point(85, 36)
        Me.tx_j1j2_dipdir.Name = "tx_j1j2_dipdir"
        Me.tx_j1j2_dipdir.ReadOnly = True
        Me.tx_j1j2_dipdir.Size = New System.Drawing.Size(63, 20)
        Me.tx_j1j2_dipdir.TabIndex = 99
        '
        'tx_j1j2_dip
        '
        Me.tx_j1j2_dip.BackColor = System.Drawing.Color.White
        Me.tx_j1j2_dip.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tx_j1j2_dip.Location = New System.Drawing.Point(85, 17)
        Me.tx_j1j2_dip.Name = "tx_j1j2_dip"
        Me.tx_j1j2_dip.ReadOnly = True
        Me.tx_j1j2_dip.Size = New System.Drawing.Size(63, 20)
        Me.tx_j1j2_dip.TabIndex = 97
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(49, 21)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 13)
        Me.Label22.TabIndex = 98
        Me.Label22.Text = "dip ="
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.lb_fs_5)
        Me.GroupBox8.Controls.Add(Me.lb_fs_4)
        Me.GroupBox8.Controls.Add(Me.lb_fs_3)
        Me.GroupBox8.Controls.Add(Me.lb_fs_2)
        Me.GroupBox8.Controls.Add(Me.lb_fs_1)
        Me.GroupBox8.Controls.Add(Me.Nu_fs5_AcP_prc)
        Me.GroupBox8.Controls.Add(Me.Nu_fs5_AcG_prc)
        Me.GroupBox8.Controls.Add(Me.txt4_fs_giu)
        Me.GroupBox8.Controls.Add(Me.txt4_fs_su)
        Me.GroupBox8.Controls.Add(Me.txt3_fs_giu)
        Me.GroupBox8.Controls.Add(Me.txt3_fs_su)
        Me.GroupBox8.Controls.Add(Me.txt2_fs_giu)
        Me.GroupBox8.Controls.Add(Me.txt2_fs_su)
        Me.GroupBox8.Controls.Add(Me.txt1_fs_giu)
        Me.GroupBox8.Controls.Add(Me.txt1_fs_su)
        Me.GroupBox8.Controls.Add(Me.tx_fs_4)
        Me.GroupBox8.Controls.Add(Me.tx_fs_3)
        Me.GroupBox8.Controls.Add(Me.tx_fs_2)
        Me.GroupBox8.Controls.Add(Me.tx_fs_1)
        Me.GroupBox8.Controls.Add(Me.cb_fs5_Fo)
        Me.GroupBox8.Controls.Add(Me.cb_fs5_AcP)
        Me.GroupBox8.Controls.Add(Me.cb_fs5_AcG)
        Me.GroupBox8.Controls.Add(Me.lb5_fs_giu)
        Me.GroupBox8.Controls.Add(Me.txt5_fs_giu)
        Me.GroupBox8.Controls.Add(Me.txt5_fs_su)
        Me.GroupBox8.Controls.Add(Me.lb5_fs_su)
        Me.GroupBox8.Controls.Add(Me.tx_fs_5)
        Me.GroupBox8.Controls.Add(Me.Label39)
        Me.GroupBox8.Controls.Add(Me.cb_fs5)
        Me.GroupBox8.Controls.Add(Me.cb_fs4)
        Me.GroupBox8.Controls.Add(Me.cb_fs3)
        Me.GroupBox8.Controls.Add(Me.cb_fs2)
        Me.GroupBox8.Controls.Add(Me.cb_fs1)
        Me.GroupBox8.Controls.Add(Me.lb4_fs_giu)
        Me.GroupBox8.Controls.Add(Me.lb3_fs_giu)
        Me.GroupBox8.Controls.Add(Me.lb2_fs_giu)
        Me.GroupBox8.Controls.Add(Me.lb4_fs_su)
        Me.GroupBox8.Controls.Add(Me.lb3_fs_su)
        Me.GroupBox8.Controls.Add(Me.lb2_fs_su)
        Me.GroupBox8.Controls.Add(Me.lb1_fs_giu)
        Me.GroupBox8.Controls.Add(Me.lb1_fs_su)
        Me.GroupBox8.Controls.Add(Me.Label19)
        Me.GroupBox8.Controls.Add(Me.Label17)
        Me.GroupBox8.Controls.Add(Me.Label15)
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Controls.Add(Me.Label40)
        Me.GroupBox8.Controls.Add(Me.Label41)
        Me.GroupBox8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(211, 5)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(491, 244)
        Me.GroupBox8.TabIndex = 79
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Fattori di Sicurezza calcolati"
        '
        'lb_fs_5
        '
        Me.lb_fs_5.AutoSize = True
        Me.lb_fs_5.BackColor = System.Drawing.Color.Transparent
        Me.lb_fs_5.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_fs_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_fs_5.Location = New System.Drawing.Point(14, 205)
        Me.lb_fs_5.Name = "lb_fs_5"
        Me.lb_fs_5.Size = New System.Drawing.Size(26, 12)
        Me.lb_fs_5.TabIndex = 144
        Me.lb_fs_5.Text = "[- - -]"
        '
        'lb_fs_4
        '
        Me.lb_fs_4.AutoSize = True
        Me.lb_fs_4.BackColor = System.Drawing.Color.Transparent
        Me.lb_fs_4.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_fs_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_fs_4.Location = New System.Drawing.Point(14, 161)
        Me.lb_fs_4.Name = "lb_fs_4"
        Me.lb_fs_4.Size = New System.Drawing.Size(26, 12)
        Me.lb_fs_4.TabIndex = 143
        Me.lb_fs_4.Text = "[- - -]"
        '
        'lb_fs_3
        '
        Me.lb_fs_3.AutoSize = True
        Me.lb_fs_3.BackColor = System.Drawing.Color.Transparent
        Me.lb_fs_3.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_fs_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_fs_3.Location = New System.Drawing.Point(14, 119)
        Me.lb_fs_3.Name = "lb_fs_3"
        Me.lb_fs_3.Size = New System.Drawing.Size(26, 12)
        Me.lb_fs_3.TabIndex = 142
        Me.lb_fs_3.Text = "[- - -]"
        '
        'lb_fs_2
        '
        Me.lb_fs_2.AutoSize = True
        Me.lb_fs_2.BackColor = System.Drawing.Color.Transparent
        Me.lb_fs_2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_fs_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_fs_2.Location = New System.Drawing.Point(14, 77)
        Me.lb_fs_2.Name = "lb_fs_2"
        Me.lb_fs_2.Size = New System.Drawing.Size(26, 12)
        Me.lb_fs_2.TabIndex = 141
        Me.lb_fs_2.Text = "[- - -]"
        '
        'lb_fs_1
        '
        Me.lb_fs_1.AutoSize = True
        Me.lb_fs_1.BackColor = System.Drawing.Color.Transparent
        Me.lb_fs_1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_fs_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_fs_1.Location = New System.Drawing.Point(14, 37)
        Me.lb_fs_1.Name = "lb_fs_1"
        Me.lb_fs_1.Size = New System.Drawing.Size(26, 12)
        Me.lb_fs_1.TabIndex = 140
        Me.lb_fs_1.Text = "[- - -]"
        '
        'Nu_fs5_AcP_prc
        '
        Me.Nu_fs5_AcP_prc.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Nu_fs5_AcP_prc.Location = New System.Drawing.Point(201, 200)
        Me.Nu_fs5_AcP_prc.Name = "Nu_fs5_AcP_prc"
        Me.Nu_fs5_AcP_prc.Size = New System.Drawing.Size(40, 18)
        Me.Nu_fs5_AcP_prc.TabIndex = 139
        Me.Nu_fs5_AcP_prc.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Nu_fs5_AcG_prc
        '
        Me.Nu_fs5_AcG_prc.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Nu_fs5_AcG_prc.Location = New System.Drawing.Point(201, 183)
        Me.Nu_fs5_AcG_prc.Name = "Nu_fs5_AcG_prc"
        Me.Nu_fs5_AcG_prc.Size = New System.Drawing.Size(40, 18)
        Me.Nu_fs5_AcG_prc.TabIndex = 138
        Me.Nu_fs5_AcG_prc.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'txt4_fs_giu
        '
        Me.txt4_fs_giu.BackColor = System.Drawing.Color.White
        Me.txt4_fs_giu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt4_fs_giu.Location = New System.Drawing.Point(383, 158)
        Me.txt4_fs_giu.Name = "txt4_fs_giu"
        Me.txt4_fs_giu.ReadOnly = True
        Me.txt4_fs_giu.Size = New System.Drawing.Size(40, 20)
        Me.txt4_fs_giu.TabIndex = 113
        '
        'txt4_fs_su
        '
        Me.txt4_fs_su.BackColor = System.Drawing.Color.White
        Me.txt4_fs_su.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt4_fs_su.Location = New System.Drawing.Point(241, 158)
        Me.txt4_fs_su.Name = "txt4_fs_su"
        Me.txt4_fs_su.ReadOnly = True
        Me.txt4_fs_su.Size = New System.Drawing.Size(40, 20)
        Me.txt4_fs_su.TabIndex = 111
        '
        'txt3_fs_giu
        '
        Me.txt3_fs_giu.BackColor = System.Drawing.Color.White
        Me.txt3_fs_giu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt3_fs_giu.Location = New System.Drawing.Point(383, 116)
        Me.txt3_fs_giu.Name = "txt3_fs_giu"
        Me.txt3_fs_giu.ReadOnly = True
        Me.txt3_fs_giu.Size = New System.Drawing.Size(40, 20)
        Me.txt3_fs_giu.TabIndex = 109
        '
        'txt3_fs_su
        '
        Me.txt3_fs_su.BackColor = System.Drawing.Color.White
        Me.txt3_fs_su.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt3_fs_su.Location = New System.Drawing.Point(241, 116)
        Me.txt3_fs_su.Name = "txt3_fs_su"
        Me.txt3_fs_su.ReadOnly = True
        Me.txt3_fs_su.Size = New System.Drawing.Size(40, 20)
        Me.txt3_fs_su.TabIndex = 107
        '
        'txt2_fs_giu
        '
        Me.txt2_fs_giu.BackColor = System.Drawing.Color.White
        Me.txt2_fs_giu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt2_fs_giu.Location = New System.Drawing.Point(383, 74)
        Me.txt2_fs_giu.Name = "txt2_fs_giu"
        Me.txt2_fs_giu.ReadOnly = True
        Me.txt2_fs_giu.Size = New System.Drawing.Size(40, 20)
        Me.txt2_fs_giu.TabIndex = 105
        '
        'txt2_fs_su
        '
        Me.txt2_fs_su.BackColor = System.Drawing.Color.White
        Me.txt2_fs_su.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt2_fs_su.Location = New System.Drawing.Point(241, 74)
        Me.txt2_fs_su.Name = "txt2_fs_su"
        Me.txt2_fs_su.ReadOnly = True
        Me.txt2_fs_su.Size = New System.Drawing.Size(40, 20)
        Me.txt2_fs_su.TabIndex = 103
        '
        'txt1_fs_giu
        '
        Me.txt1_fs_giu.BackColor = System.Drawing.Color.White
        Me.txt1_fs_giu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1_fs_giu.Location = New System.Drawing.Point(383, 34)
        Me.txt1_fs_giu.Name = "txt1_fs_giu"
        Me.txt1_fs_giu.ReadOnly = True
        Me.txt1_fs_giu.Size = New System.Drawing.Size(40, 20)
        Me.txt1_fs_giu.TabIndex = 101
        '
        'txt1_fs_su
        '
        Me.txt1_fs_su.BackColor = System.Drawing.Color.White
        Me.txt1_fs_su.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1_fs_su.Location = New System.Drawing.Point(241, 34)
        Me.txt1_fs_su.Name = "txt1_fs_su"
        Me.txt1_fs_su.ReadOnly = True
        Me.txt1_fs_su.Size = New System.Drawing.Size(40, 20)
        Me.txt1_fs_su.TabIndex = 99
        '
        'tx_fs_4
        '
        Me.tx_fs_4.BackColor = System.Drawing.Color.White
        Me.tx_fs_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tx_fs_4.Location = New System.Drawing.Point(97, 158)
        Me.tx_fs_4.Name = "tx_fs_4"
        Me.tx_fs_4.ReadOnly = True
        Me.tx_fs_4.Size = New System.Drawing.Size(40, 20)
        Me.tx_fs_4.TabIndex = 96
        '
        'tx_fs_3
        '
        Me.tx_fs_3.BackColor = System.Drawing.Color.White
        Me.tx_fs_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tx_fs_3.Location = New System.Drawing.Point(97, 116)
        Me.tx_fs_3.Name = "tx_fs_3"
        Me.tx_fs_3.ReadOnly = True
        Me.tx_fs_3.Size = New System.Drawing.Size(40, 20)
        Me.tx_fs_3.TabIndex = 93
        '
        'tx_fs_2
        '
        Me.tx_fs_2.BackColor = System.Drawing.Color.White
        Me.tx_fs_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tx_fs_2.Location = New System.Drawing.Point(97, 74)
        Me.tx_fs_2.Name = "tx_fs_2"
        Me.tx_fs_2.ReadOnly = True
        Me.tx_fs_2.Size = New System.Drawing.Size(40, 20)
        Me.tx_fs_2.TabIndex = 90
        '
        'tx_fs_1
        '
        Me.tx_fs_1.BackColor = System.Drawing.Color.White
        Me.tx_fs_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tx_fs_1.Location = New System.Drawing.Point(97, 34)
        Me.tx_fs_1.Name = "tx_fs_1"
        Me.tx_fs_1.ReadOnly = True
        Me.tx_fs_1.Size = New System.Drawing.Size(40, 20)
        Me.tx_fs_1.TabIndex = 87
        '
        'cb_fs5_Fo
        '
        Me.cb_fs5_Fo.AutoSize = True
        Me.cb_fs5_Fo.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_fs5_Fo.Location = New System.Drawing.Point(262, 187)
        Me.cb_fs5_Fo.Name = "cb_fs5_Fo"
        Me.cb_fs5_Fo.Size = New System.Drawing.Size(83, 16)
        Me.cb_fs5_Fo.TabIndex = 134
        Me.cb_fs5_Fo.Text = "Forze e Tiranti"
        Me.cb_fs5_Fo.UseVisualStyleBackColor = True
        '
        'cb_fs5_AcP
        '
        Me.cb_fs5_AcP.AutoSize = True
        Me.cb_fs5_AcP.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_fs5_AcP.Location = New System.Drawing.Point(112, 202)
        Me.cb_fs5_AcP.Name = "cb_fs5_AcP"
        Me.cb_fs5_AcP.Size = New System.Drawing.Size(87, 16)
        Me.cb_fs5_AcP.TabIndex = 131
        Me.cb_fs5_AcP.Text = "Acqua nei piani"
        Me.cb_fs5_AcP.UseVisualStyleBackColor = True
        '
        'cb_fs5_AcG
        '
        Me.cb_fs5_AcG.AutoSize = True
        Me.cb_fs5_AcG.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_fs5_AcG.Location = New System.Drawing.Point(112, 186)
        Me.cb_fs5_AcG.Name = "cb_fs5_AcG"
        Me.cb_fs5_AcG.Size = New System.Drawing.Size(93, 16)
        Me.cb_fs5_AcG.TabIndex = 130
        Me.cb_fs5_AcG.Text = "Acqua nel giunto"
        Me.cb_fs5_AcG.UseVisualStyleBackColor = True
        '
        'lb5_fs_giu
        '
        Me.lb5_fs_giu.AutoSize = True
        Me.lb5_fs_giu.BackColor = System.Drawing.Color.Transparent
        Me.lb5_fs_giu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb5_fs_giu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb5_fs_giu.Location = New System.Drawing.Point(326, 224)
        Me.lb5_fs_giu.Name = "lb5_fs_giu"
        Me.lb5_fs_giu.Size = New System.Drawing.Size(54, 14)
        Me.lb5_fs_giu.TabIndex = 129
        Me.lb5_fs_giu.Text = "Fs (kv-)="
        '
        'txt5_fs_giu
        '
        Me.txt5_fs_giu.BackColor = System.Drawing.Color.White
        Me.txt5_fs_giu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt5_fs_giu.Location = New System.Drawing.Point(383, 221)
        Me.txt5_fs_giu.Name = "txt5_fs_giu"
        Me.txt5_fs_giu.ReadOnly = True
        Me.txt5_fs_giu.Size = New System.Drawing.Size(40, 20)
        Me.txt5_fs_giu.TabIndex = 128
        '
        'txt5_fs_su
        '
        Me.txt5_fs_su.BackColor = System.Drawing.Color.White
        Me.txt5_fs_su.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt5_fs_su.Location = New System.Drawing.Point(235, 221)
        Me.txt5_fs_su.Name = "txt5_fs_su"
        Me.txt5_fs_su.ReadOnly = True
        Me.txt5_fs_su.Size = New System.Drawing.Size(40, 20)
        Me.txt5_fs_su.TabIndex = 126
        '
        'lb5_fs_su
        '
        Me.lb5_fs_su.AutoSize = True
        Me.lb5_fs_su.BackColor = System.Drawing.Color.Transparent
        Me.lb5_fs_su.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb5_fs_su.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb5_fs_su.Location = New System.Drawing.Point(177, 224)
        Me.lb5_fs_su.Name = "lb5_fs_su"
        Me.lb5_fs_su.Size = New System.Drawing.Size(56, 14)
        Me.lb5_fs_su.TabIndex = 127
        Me.lb5_fs_su.Text = "Fs (kv+)="
        '
        'tx_fs_5
        '
        Me.tx_fs_5.BackColor = System.Drawing.Color.White
        Me.tx_fs_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tx_fs_5.Location = New System.Drawing.Point(97, 221)
        Me.tx_fs_5.Name = "tx_fs_5"
        Me.tx_fs_5.ReadOnly = True
        Me.tx_fs_5.Size = New System.Drawing.Size(40, 20)
        Me.tx_fs_5.TabIndex = 124
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(66, 224)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(29, 14)
        Me.Label39.TabIndex = 125
        Me.Label39.Text = "Fs ="
        '
        'cb_fs5
        '
        Me.cb_fs5.AutoSize = True
        Me.cb_fs5.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_fs5.Location = New System.Drawing.Point(16, 186)
        Me.cb_fs5.Name = "cb_fs5"
        Me.cb_fs5.Size = New System.Drawing.Size(83, 16)
        Me.cb_fs5.TabIndex = 123
        Me.cb_fs5.Text = "Personalizzato"
        Me.cb_fs5.UseVisualStyleBackColor = True
        '
        'cb_fs4
        '
        Me.cb_fs4.AutoSize = True
        Me.cb_fs4.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_fs4.Location = New System.Drawing.Point(16, 142)
        Me.cb_fs4.Name = "cb_fs4"
        Me.cb_fs4.Size = New System.Drawing.Size(354, 16)
        Me.cb_fs4.TabIndex = 121
        Me.cb_fs4.Text = "CON ACQUA nel SOLO giunto di trazione e CON FORZE (tiranti,forze esterne)"
        Me.cb_fs4.UseVisualStyleBackColor = True
        '
        'cb_fs3
        '
        Me.cb_fs3.AutoSize = True
        Me.cb_fs3.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_fs3.Location = New System.Drawing.Point(16, 100)
        Me.cb_fs3.Name = "cb_fs3"
        Me.cb_fs3.Size = New System.Drawing.Size(258, 16)
        Me.cb_fs3.TabIndex = 120
        Me.cb_fs3.Text = "SENZA ACQUA e SENZA FORZE (tiranti,forze esterne)"
        Me.cb_fs3.UseVisualStyleBackColor = True
        '
        'cb_fs2
        '
        Me.cb_fs2.AutoSize = True
        Me.cb_fs2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_fs2.Location = New System.Drawing.Point(16, 58)
        Me.cb_fs2.Name = "cb_fs2"
        Me.cb_fs2.Size = New System.Drawing.Size(319, 16)
        Me.cb_fs2.TabIndex = 119
        Me.cb_fs2.Text = "CON ACQUA nel SOLO giunto e SENZA FORZE (tiranti,forze esterne)"
        Me.cb_fs2.UseVisualStyleBackColor = True
        '
        'cb_fs1
        '
        Me.cb_fs1.AutoSize = True
        Me.cb_fs1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_fs1.Location = New System.Drawing.Point(16, 18)
        Me.cb_fs1.Name = "cb_fs1"
        Me.cb_fs1.Size = New System.Drawing.Size(448, 16)
        Me.cb_fs1.TabIndex = 118
        Me.cb_fs1.Text = "CON ACQUA nel giunto di trazione, lungo piano di scivolamento e CON FORZE (tirant" & _
            "i,forze esterne)"
        Me.cb_fs1.UseVisualStyleBackColor = True
        '
        'lb4_fs_giu
        '
        Me.lb4_fs_giu.AutoSize = True
        Me.lb4_fs_giu.BackColor = System.Drawing.Color.Transparent
        Me.lb4_fs_giu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb4_fs_giu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb4_fs_giu.Location = New System.Drawing.Point(327, 161)
        Me.lb4_fs_giu.Name = "lb4_fs_giu"
        Me.lb4_fs_giu.Size = New System.Drawing.Size(54, 14)
        Me.lb4_fs_giu.TabIndex = 117
        Me.lb4_fs_giu.Text = "Fs (kv-)="
        '
        'lb3_fs_giu
        '
        Me.lb3_fs_giu.AutoSize = True
        Me.lb3_fs_giu.BackColor = System.Drawing.Color.Transparent
        Me.lb3_fs_giu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb3_fs_giu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb3_fs_giu.Location = New System.Drawing.Point(327, 119)
        Me.lb3_fs_giu.Name = "lb3_fs_giu"
        Me.lb3_fs_giu.Size = New System.Drawing.Size(54, 14)
        Me.lb3_fs_giu.TabIndex = 116
        Me.lb3_fs_giu.Text = "Fs (kv-)="
        '
        'lb2_fs_giu
        '
        Me.lb2_fs_giu.AutoSize = True
        Me.lb2_fs_giu.BackColor = System.Drawing.Color.Transparent
        Me.lb2_fs_giu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb2_fs_giu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb2_fs_giu.Location = New System.Drawing.Point(327, 77)
        Me.lb2_fs_giu.Name = "lb2_fs_giu"
        Me.lb2_fs_giu.Size = New System.Drawing.Size(54, 14)
        Me.lb2_fs_giu.TabIndex = 115
        Me.lb2_fs_giu.Text = "Fs (kv-)="
        '
        'lb4_fs_su
        '
        Me.lb4_fs_su.AutoSize = True
        Me.lb4_fs_su.BackColor = System.Drawing.Color.Transparent
        Me.lb4_fs_su.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb4_fs_su.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb4_fs_su.Location = New System.Drawing.Point(183, 161)
        Me.lb4_fs_su.Name = "lb4_fs_su"
        Me.lb4_fs_su.Size = New System.Drawing.Size(56, 14)
        Me.lb4_fs_su.TabIndex = 112
        Me.lb4_fs_su.Text = "Fs (kv+)="
        '
        'lb3_fs_su
        '
        Me.lb3_fs_su.AutoSize = True
        Me.lb3_fs_su.BackColor = System.Drawing.Color.Transparent
        Me.lb3_fs_su.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb3_fs_su.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb3_fs_su.Location = New System.Drawing.Point(183, 119)
        Me.lb3_fs_su.Name = "lb3_fs_su"
        Me.lb3_fs_su.Size = New System.Drawing.Size(56, 14)
        Me.lb3_fs_su.TabIndex = 108
        Me.lb3_fs_su.Text = "Fs (kv+)="
        '
        'lb2_fs_su
        '
        Me.lb2_fs_su.AutoSize = True
        Me.lb2_fs_su.BackColor = System.Drawing.Color.Transparent
        Me.lb2_fs_su.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb2_fs_su.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb2_fs_su.Location = New System.Drawing.Point(183, 77)
        Me.lb2_fs_su.Name = "lb2_fs_su"
        Me.lb2_fs_su.Size = New System.Drawing.Size(56, 14)
        Me.lb2_fs_su.TabIndex = 104
        Me.lb2_fs_su.Text = "Fs (kv+)="
        '
        'lb1_fs_giu
        '
        Me.lb1_fs_giu.AutoSize = True
        Me.lb1_fs_giu.BackColor = System.Drawing.Color.Transparent
        Me.lb1_fs_giu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb1_fs_giu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb1_fs_giu.Location = New System.Drawing.Point(327, 37)
        Me.lb1_fs_giu.Name = "lb1_fs_giu"
        Me.lb1_fs_giu.Size = New System.Drawing.Size(54, 14)
        Me.lb1_fs_giu.TabIndex = 102
        Me.lb1_fs_giu.Text = "Fs (kv-)="
        '
        'lb1_fs_su
        '
        Me.lb1_fs_su.AutoSize = True
        Me.lb1_fs_su.BackColor = System.Drawing.Color.Transparent
        Me.lb1_fs_su.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb1_fs_su.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb1_fs_su.Location = New System.Drawing.Point(183, 37)
        Me.lb1_fs_su.Name = "lb1_fs_su"
        Me.lb1_fs_su.Size = New System.Drawing.Size(56, 14)
        Me.lb1_fs_su.TabIndex = 100
        Me.lb1_fs_su.Text = "Fs (kv+)="
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(66, 161)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 14)
        Me.Label19.TabIndex = 97
        Me.Label19.Text = "Fs ="
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(66, 119)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 14)
        Me.Label17.TabIndex = 94
        Me.Label17.Text = "Fs ="
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(66, 77)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 14)
        Me.Label15.TabIndex = 91
        Me.Label15.Text = "Fs ="
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(66, 37)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 14)
        Me.Label12.TabIndex = 88
        Me.Label12.Text = "Fs ="
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(240, 185)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(17, 14)
        Me.Label40.TabIndex = 136
        Me.Label40.Text = "%"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(240, 202)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(17, 14)
        Me.Label41.TabIndex = 137
        Me.Label41.Text = "%"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.c_gw)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(3, 250)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(203, 65)
        Me.GroupBox5.TabIndex = 79
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Acqua"
        '
        'c_gw
        '
        Me.c_gw.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_gw.Location = New System.Drawing.Point(84, 25)
        Me.c_gw.Margin = New System.Windows.Forms.Padding(4)
        Me.c_gw.Name = "c_gw"
        Me.c_gw.NumGrandezza = New MideVan.UMisGrandezza("", CType(10, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_gw.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(3, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -5, 0)
        Me.c_gw.NumValore = 0.00098R
        Me.c_gw.Size = New System.Drawing.Size(106, 20)
        Me.c_gw.TabIndex = 81
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(50, 28)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 14)
        Me.Label11.TabIndex = 80
        Me.Label11.Text = "gw ="
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.c_gr)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(3, 179)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(202, 70)
        Me.GroupBox3.TabIndex = 78
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "peso di volume roccia"
        '
        'c_gr
        '
        Me.c_gr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_gr.Location = New System.Drawing.Point(84, 29)
        Me.c_gr.Margin = New System.Windows.Forms.Padding(4)
        Me.c_gr.Name = "c_gr"
        Me.c_gr.NumGrandezza = New MideVan.UMisGrandezza("", CType(10, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_gr.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(3, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -5, 0)
        Me.c_gr.NumValore = 0.0026R
        Me.c_gr.Size = New System.Drawing.Size(106, 20)
        Me.c_gr.TabIndex = 79
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(56, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 14)
        Me.Label6.TabIndex = 78
        Me.Label6.Text = "gr ="
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.c_coe_j2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.c_coe_j1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 86)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(202, 92)
        Me.GroupBox1.TabIndex = 77
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "coesione"
        '
        'c_coe_j2
        '
        Me.c_coe_j2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_coe_j2.Location = New System.Drawing.Point(84, 43)
        Me.c_coe_j2.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coe_j2.Name = "c_coe_j2"
        Me.c_coe_j2.NumGrandezza = New MideVan.UMisGrandezza("", CType(9, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_coe_j2.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_coe_j2.NumValore = 0.5R
        Me.c_coe_j2.Size = New System.Drawing.Size(106, 20)
        Me.c_coe_j2.TabIndex = 79
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(36, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 14)
        Me.Label1.TabIndex = 80
        Me.Label1.Text = "c' (J2) ="
        '
        'c_coe_j1
        '
        Me.c_coe_j1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_coe_j1.Location = New System.Drawing.Point(84, 24)
        Me.c_coe_j1.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coe_j1.Name = "c_coe_j1"
        Me.c_coe_j1.NumGrandezza = New MideVan.UMisGrandezza("", CType(9, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_coe_j1.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_coe_j1.NumValore = 0.2R
        Me.c_coe_j1.Size = New System.Drawing.Size(106, 20)
        Me.c_coe_j1.TabIndex = 78
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(36, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 14)
        Me.Label2.TabIndex = 78
        Me.Label2.Text = "c' (J1) ="
        '
        'gb_phi
        '
        Me.gb_phi.BackColor = System.Drawing.Color.Transparent
        Me.gb_phi.Controls.Add(Me.c_phi_j2)
        Me.gb_phi.Controls.Add(Me.lb_phi_d2)
        Me.gb_phi.Controls.Add(Me.c_phi_j1)
        Me.gb_phi.Controls.Add(Me.lb_phi_d1)
        Me.gb_phi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_phi.Location = New System.Drawing.Point(3, 5)
        Me.gb_phi.Name = "gb_phi"
        Me.gb_phi.Size = New System.Drawing.Size(202, 80)
        Me.gb_phi.TabIndex = 76
        Me.gb_phi.TabStop = False
        Me.gb_phi.Text = "angolo di attrito"
        '
        'c_phi_j2
        '
        Me.c_phi_j2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_phi_j2.Location = New System.Drawing.Point(84, 44)
        Me.c_phi_j2.Name = "c_phi_j2"
        Me.c_phi_j2.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_phi_j2.NumValore = 30.0R
        Me.c_phi_j2.Size = New System.Drawing.Size(40, 20)
        Me.c_phi_j2.TabIndex = 79
        '
        'lb_phi_d2
        '
        Me.lb_phi_d2.AutoSize = True
        Me.lb_phi_d2.BackColor = System.Drawing.Color.Transparent
        Me.lb_phi_d2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_phi_d2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_phi_d2.Location = New System.Drawing.Point(37, 47)
        Me.lb_phi_d2.Name = "lb_phi_d2"
        Me.lb_phi_d2.Size = New System.Drawing.Size(45, 14)
        Me.lb_phi_d2.TabIndex = 80
        Me.lb_phi_d2.Text = "φ (J2) ="
        '
        'c_phi_j1
        '
        Me.c_phi_j1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_phi_j1.Location = New System.Drawing.Point(84, 25)
        Me.c_phi_j1.Name = "c_phi_j1"
        Me.c_phi_j1.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_phi_j1.NumValore = 20.0R
        Me.c_phi_j1.Size = New System.Drawing.Size(40, 20)
        Me.c_phi_j1.TabIndex = 77
        '
        'lb_phi_d1
        '
        Me.lb_phi_d1.AutoSize = True
        Me.lb_phi_d1.BackColor = System.Drawing.Color.Transparent
        Me.lb_phi_d1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_phi_d1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_phi_d1.Location = New System.Drawing.Point(37, 28)
        Me.lb_phi_d1.Name = "lb_phi_d1"
        Me.lb_phi_d1.Size = New System.Drawing.Size(45, 14)
        Me.lb_phi_d1.TabIndex = 78
        Me.lb_phi_d1.Text = "φ (J1) ="
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(713, 327)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Forze / Tiranti / Pressioni"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.GroupBox4)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(707, 321)
        Me.Panel2.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.CtrGri_forze)
        Me.GroupBox4.Controls.Add(Me.bt_foe_elim)
        Me.GroupBox4.Controls.Add(Me.bt_foe_agg)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(3, 159)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(270, 155)
        Me.GroupBox4.TabIndex = 78
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Forze Esterne"
        '
        'CtrGri_forze
        '
        Me.CtrGri_forze.AutoScroll = True
        Me.CtrGri_forze.AutoScrollMinSize = New System.Drawing.Size(251, 21)
        Me.CtrGri_forze.BackColor = System.Drawing.SystemColors.Window
        Me.CtrGri_forze.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrGri_forze.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrGri_forze.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtrGri_forze.GriAttivaCSV = True
        Me.CtrGri_forze.GriSelezioneMultipla = True
        Me.CtrGri_forze.GriTitoloColLar = 20
        Me.CtrGri_forze.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("X", "", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 30, 50, False, False, False, MideVan.CtrGriStringhe.TabTipoDato.Numerico, New String(-1) {}, New MideVan.UMisGrandezza("", CType(2, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(4, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.CtrGri_forze.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("Y", "", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 30, 50, False, False, False, MideVan.CtrGriStringhe.TabTipoDato.Numerico, New String(-1) {}, New MideVan.UMisGrandezza("", CType(2, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(4, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.CtrGri_forze.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("dip", "", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, MideVan.CtrGriStringhe.TabTipoDato.Numerico, New String(-1) {}, New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(4, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.CtrGri_forze.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("dip-dir", "", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, MideVan.CtrGriStringhe.TabTipoDato.Numerico, New String(-1) {}, New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(4, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.CtrGri_forze.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("Intensità", "", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 70, 50, False, False, False, MideVan.CtrGriStringhe.TabTipoDato.Numerico, New String(-1) {}, New MideVan.UMisGrandezza("", CType(6, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(4, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.CtrGri_forze.Location = New System.Drawing.Point(5, 19)
        Me.CtrGri_forze.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CtrGri_forze.Name = "CtrGri_forze"
        Me.CtrGri_forze.Size = New System.Drawing.Size(260, 108)
        Me.CtrGri_forze.TabIndex = 38
        '
        'bt_foe_elim
        '
        Me.bt_foe_elim.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_foe_elim.Image = CType(resources.GetObject("bt_foe_elim.Image"), System.Drawing.Image)
        Me.bt_foe_elim.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_foe_elim.Location = New System.Drawing.Point(135, 128)
        Me.bt_foe_elim.Name = "bt_foe_elim"
        Me.bt_foe_elim.Size = New System.Drawing.Size(72, 25)
        Me.bt_foe_elim.TabIndex = 37
        Me.bt_foe_elim.Text = "     Elimina"
        Me.bt_foe_elim.UseVisualStyleBackColor = True
        '
        'bt_foe_agg
        '
        Me.bt_foe_agg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_foe_agg.Image = CType(resources.GetObject("bt_foe_agg.Image"), System.Drawing.Image)
        Me.bt_foe_agg.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_foe_agg.Location = New System.Drawing.Point(63, 128)
        Me.bt_foe_agg.Name = "bt_foe_agg"
        Me.bt_foe_agg.Size = New System.Drawing.Size(72, 25)
        Me.bt_foe_agg.TabIndex = 36
        Me.bt_foe_agg.Text = "     Aggiungi"
        Me.bt_foe_agg.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(277, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(327, 15)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "viste superiore e frontale del blocco"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.bt_tir_elim)
        Me.GroupBox2.Controls.Add(Me.bt_tir_agg)
        Me.GroupBox2.Controls.Add(Me.CtrGri_tiranti)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(270, 155)
        Me.GroupBox2.TabIndex = 77
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tiranti"
        '
        'bt_tir_elim
        '
        Me.bt_tir_elim.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_tir_elim.Image = CType(resources.GetObject("bt_tir_elim.Image"), System.Drawing.Image)
        Me.bt_tir_elim.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_tir_elim.Location = New System.Drawing.Point(135, 128)
        Me.bt_tir_elim.Name = "bt_tir_elim"
        Me.bt_tir_elim.Size = New System.Drawing.Size(72, 25)
        Me.bt_tir_elim.TabIndex = 37
        Me.bt_tir_elim.Text = "     Elimina"
        Me.bt_tir_elim.UseVisualStyleBackColor = True
        '
        'bt_tir_agg
        '
        Me.bt_tir_agg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_tir_agg.Image = CType(resources.GetObject("bt_tir_agg.Image"), System.Drawing.Image)
        Me.bt_tir_agg.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_tir_agg.Location = New System.Drawing.Point(63, 128)
        Me.bt_tir_agg.Name = "bt_tir_agg"
        Me.bt_tir_agg.Size = New System.Drawing.Size(72, 25)
        Me.bt_tir_agg.TabIndex = 36
        Me.bt_tir_agg.Text = "     Aggiungi"
        Me.bt_tir_agg.UseVisualStyleBackColor = True
        '
        'CtrGri_tiranti
        '
        Me.CtrGri_tiranti.AutoScroll = True
        Me.CtrGri_tiranti.AutoScrollMinSize = New System.Drawing.Size(251, 21)
        Me.CtrGri_tiranti.BackColor = System.Drawing.SystemColors.Window
        Me.CtrGri_tiranti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrGri_tiranti.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrGri_tiranti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtrGri_tiranti.GriAttivaCSV = True
        Me.CtrGri_tiranti.GriSelezioneMultipla = True
        Me.CtrGri_tiranti.GriTitoloColLar = 20
        Me.CtrGri_tiranti.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("X", "", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 30, 50, False, False, False, MideVan.CtrGriStringhe.TabTipoDato.Numerico, New String(-1) {}, New MideVan.UMisGrandezza("", CType(2, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(4, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.CtrGri_tiranti.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("Y", "", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 30, 50, False, False, False, MideVan.CtrGriStringhe.TabTipoDato.Numerico, New String(-1) {}, New MideVan.UMisGrandezza("", CType(2, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(4, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.CtrGri_tiranti.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("dip", "", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, MideVan.CtrGriStringhe.TabTipoDato.Numerico, New String(-1) {}, New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(4, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.CtrGri_tiranti.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("dip-dir", "", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, MideVan.CtrGriStringhe.TabTipoDato.Numerico, New String(-1) {}, New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(4, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.CtrGri_tiranti.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("Intensità", "", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 70, 50, False, False, False, MideVan.CtrGriStringhe.TabTipoDato.Numerico, New String(-1) {}, New MideVan.UMisGrandezza("", CType(6, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(4, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.CtrGri_tiranti.Location = New System.Drawing.Point(5, 19)
        Me.CtrGri_tiranti.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CtrGri_tiranti.Name = "CtrGri_tiranti"
        Me.CtrGri_tiranti.Size = New System.Drawing.Size(260, 108)
        Me.CtrGri_tiranti.TabIndex = 9
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.cad_tir_for)
        Me.Panel4.Location = New System.Drawing.Point(277, 22)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(327, 292)
        Me.Panel4.TabIndex = 1
        '
        'cad_tir_for
        '
        Me.cad_tir_for.CadModoMargini = MideVan.CtrMiniCad.ModoMargini.Manuali
        Me.cad_tir_for.CadSoloLimitiTZ = False
        Me.cad_tir_for.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cad_tir_for.Location = New System.Drawing.Point(0, 0)
        Me.cad_tir_for.Name = "cad_tir_for"
        Me.cad_tir_for.Size = New System.Drawing.Size(325, 290)
        Me.cad_tir_for.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel3)
        Me.TabPage3.Controls.Add(Me.Panel5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(713, 327)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "coeff. / opzioni"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.Label37)
        Me.Panel3.Controls.Add(Me.Label38)
        Me.Panel3.Controls.Add(Me.Label42)
        Me.Panel3.Location = New System.Drawing.Point(6, 137)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(322, 129)
        Me.Panel3.TabIndex = 83
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(34, 100)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(96, 14)
        Me.Label18.TabIndex = 134
        Me.Label18.Text = "[S] = Sollevamento"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(26, 70)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 14)
        Me.Label13.TabIndex = 133
        Me.Label13.Text = " [J2] = lungo J2"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(19, 85)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(164, 14)
        Me.Label14.TabIndex = 131
        Me.Label14.Text = "[J1J2] = lungo l'intersezione J1J2"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(29, 55)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(76, 14)
        Me.Label16.TabIndex = 129
        Me.Label16.Text = "[J1] = lungo J1"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(33, 40)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(75, 14)
        Me.Label37.TabIndex = 122
        Me.Label37.Text = "[N] = Nessuna"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(33, 25)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(66, 14)
        Me.Label38.TabIndex = 120
        Me.Label38.Text = "[C] = Caduta"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.White
        Me.Label42.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(22, 2)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(141, 14)
        Me.Label42.TabIndex = 103
        Me.Label42.Text = "etichette di Tipo Instabilità:"
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label35)
        Me.Panel5.Controls.Add(Me.c_coeff_gammaW)
        Me.Panel5.Controls.Add(Me.Label31)
        Me.Panel5.Controls.Add(Me.c_coeff_forza)
        Me.Panel5.Controls.Add(Me.Label34)
        Me.Panel5.Controls.Add(Me.c_coeff_gamma)
        Me.Panel5.Controls.Add(Me.Label33)
        Me.Panel5.Controls.Add(Me.Label32)
        Me.Panel5.Controls.Add(Me.c_coeff_fs)
        Me.Panel5.Controls.Add(Me.Label30)
        Me.Panel5.Controls.Add(Me.c_coeff_phi)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Controls.Add(Me.c_coeff_c)
        Me.Panel5.Controls.Add(Me.Label28)
        Me.Panel5.Location = New System.Drawing.Point(6, 6)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(322, 125)
        Me.Panel5.TabIndex = 82
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(15, 81)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(60, 14)
        Me.Label35.TabIndex = 133
        Me.Label35.Text = "gammaW ="
        '
        'c_coeff_gammaW
        '
        Me.c_coeff_gammaW.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.c_coeff_gammaW.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_coeff_gammaW.Location = New System.Drawing.Point(77, 78)
        Me.c_coeff_gammaW.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coeff_gammaW.Name = "c_coeff_gammaW"
        Me.c_coeff_gammaW.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_coeff_gammaW.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_coeff_gammaW.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_gammaW.TabIndex = 132
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(33, 100)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(42, 14)
        Me.Label31.TabIndex = 131
        Me.Label31.Text = "forza ="
        '
        'c_coeff_forza
        '
        Me.c_coeff_forza.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.c_coeff_forza.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_coeff_forza.Location = New System.Drawing.Point(77, 97)
        Me.c_coeff_forza.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coeff_forza.Name = "c_coeff_forza"
        Me.c_coeff_forza.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_coeff_forza.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_coeff_forza.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_forza.TabIndex = 130
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(25, 62)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(50, 14)
        Me.Label34.TabIndex = 129
        Me.Label34.Text = "gamma ="
        '
        'c_coeff_gamma
        '
        Me.c_coeff_gamma.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.c_coeff_gamma.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_coeff_gamma.Location = New System.Drawing.Point(77, 59)
        Me.c_coeff_gamma.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coeff_gamma.Name = "c_coeff_gamma"
        Me.c_coeff_gamma.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_coeff_gamma.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_coeff_gamma.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_gamma.TabIndex = 128
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.White
        Me.Label33.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(152, 2)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(144, 14)
        Me.Label33.TabIndex = 127
        Me.Label33.Text = "fattore di sicurezza minimo:"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(203, 23)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(26, 14)
        Me.Label32.TabIndex = 126
        Me.Label32.Text = "fs ="
        '
        'c_coeff_fs
        '
        Me.c_coeff_fs.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.c_coeff_fs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_coeff_fs.Location = New System.Drawing.Point(231, 20)
        Me.c_coeff_fs.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coeff_fs.Name = "c_coeff_fs"
        Me.c_coeff_fs.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_coeff_fs.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_coeff_fs.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_fs.TabIndex = 125
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(45, 43)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(30, 14)
        Me.Label30.TabIndex = 122
        Me.Label30.Text = "phi ="
        '
        'c_coeff_phi
        '
        Me.c_coeff_phi.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.c_coeff_phi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_coeff_phi.Location = New System.Drawing.Point(77, 40)
        Me.c_coeff_phi.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coeff_phi.Name = "c_coeff_phi"
        Me.c_coeff_phi.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_coeff_phi.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_coeff_phi.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_phi.TabIndex = 121
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(51, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 14)
        Me.Label10.TabIndex = 120
        Me.Label10.Text = "c' ="
        '
        'c_coeff_c
        '
        Me.c_coeff_c.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.c_coeff_c.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_coeff_c.Location = New System.Drawing.Point(77, 21)
        Me.c_coeff_c.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coeff_c.Name = "c_coeff_c"
        Me.c_coeff_c.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_coeff_c.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_coeff_c.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_c.TabIndex = 119
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.White
        Me.Label28.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(22, 2)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(101, 14)
        Me.Label28.TabIndex = 103
        Me.Label28.Text = "coeff. da applicare:"
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.ForeColor = System.Drawing.Color.Black
        Me.CheckBox1.Location = New System.Drawing.Point(595, 8)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(82, 18)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "trasparente"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(314, 31)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 24)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "<-- simbolo punto " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " appicazione carichi"
        '
        'Panel7
        '
        Me.Panel7.BackgroundImage = CType(resources.GetObject("Panel7.BackgroundImage"), System.Drawing.Image)
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel7.Location = New System.Drawing.Point(283, 27)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(28, 32)
        Me.Panel7.TabIndex = 112
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(397, 452)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 111
        Me.Label3.Text = "passo griglia ="
        '
        'c_passoGri
        '
        Me.c_passoGri.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_passoGri.Location = New System.Drawing.Point(464, 449)
        Me.c_passoGri.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.c_passoGri.Name = "c_passoGri"
        Me.c_passoGri.NumGrandezza = New MideVan.UMisGrandezza("", CType(2, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_passoGri.NumValore = 25.0R
        Me.c_passoGri.Size = New System.Drawing.Size(50, 18)
        Me.c_passoGri.TabIndex = 110
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.cmb_indicePolig)
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.Controls.Add(Me.Button7)
        Me.GroupBox6.Controls.Add(Me.Button8)
        Me.GroupBox6.Location = New System.Drawing.Point(35, 116)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(192, 329)
        Me.GroupBox6.TabIndex = 109
        Me.GroupBox6.TabStop = False
        '
        'cmb_indicePolig
        '
        Me.cmb_indicePolig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_indicePolig.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_indicePolig.ItemHeight = 15
        Me.cmb_indicePolig.Location = New System.Drawing.Point(14, 13)
        Me.cmb_indicePolig.Name = "cmb_indicePolig"
        Me.cmb_indicePolig.Size = New System.Drawing.Size(163, 23)
        Me.cmb_indicePolig.TabIndex = 104
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Panel8)
        Me.GroupBox7.Controls.Add(Me.bt_pianta_riga_agg)
        Me.GroupBox7.Controls.Add(Me.bt_pianta_riga_elim)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 76)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(180, 246)
        Me.GroupBox7.TabIndex = 105
        Me.GroupBox7.TabStop = False
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.CtrGriStringhe2)
        Me.Panel8.Location = New System.Drawing.Point(6, 14)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(168, 188)
        Me.Panel8.TabIndex = 72
        '
        'CtrGriStringhe2
        '
        Me.CtrGriStringhe2.AutoScroll = True
        Me.CtrGriStringhe2.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.CtrGriStringhe2.BackColor = System.Drawing.SystemColors.Window
        Me.CtrGriStringhe2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrGriStringhe2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrGriStringhe2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtrGriStringhe2.GriAttivaCSV = True
        Me.CtrGriStringhe2.GriSelezioneMultipla = True
        Me.CtrGriStringhe2.Location = New System.Drawing.Point(0, 0)
        Me.CtrGriStringhe2.Name = "CtrGriStringhe2"
        Me.CtrGriStringhe2.Size = New System.Drawing.Size(166, 186)
        Me.CtrGriStringhe2.TabIndex = 8
        '
        'bt_pianta_riga_agg
        '
        Me.bt_pianta_riga_agg.AutoSize = True
        Me.bt_pianta_riga_agg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_pianta_riga_agg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_pianta_riga_agg.Image = CType(resources.GetObject("bt_pianta_riga_agg.Image"), System.Drawing.Image)
        Me.bt_pianta_riga_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_pianta_riga_agg.Location = New System.Drawing.Point(6, 203)
        Me.bt_pianta_riga_agg.Name = "bt_pianta_riga_agg"
        Me.bt_pianta_riga_agg.Size = New System.Drawing.Size(84, 38)
        Me.bt_pianta_riga_agg.TabIndex = 101
        Me.bt_pianta_riga_agg.Text = "    Aggiungi " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " vertice"
        Me.bt_pianta_riga_agg.UseVisualStyleBackColor = False
        '
        'bt_pianta_riga_elim
        '
        Me.bt_pianta_riga_elim.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_pianta_riga_elim.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_pianta_riga_elim.Image = CType(resources.GetObject("bt_pianta_riga_elim.Image"), System.Drawing.Image)
        Me.bt_pianta_riga_elim.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_pianta_riga_elim.Location = New System.Drawing.Point(90, 203)
        Me.bt_pianta_riga_elim.Name = "bt_pianta_riga_elim"
        Me.bt_pianta_riga_elim.Size = New System.Drawing.Size(84, 38)
        Me.bt_pianta_riga_elim.TabIndex = 102
        Me.bt_pianta_riga_elim.Text = "     Elimina " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   vertice"
        Me.bt_pianta_riga_elim.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.AutoSize = True
        Me.Button7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(12, 39)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(84, 38)
        Me.Button7.TabIndex = 106
        Me.Button7.Text = "    Aggiungi " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   contorno"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.Location = New System.Drawing.Point(96, 39)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(84, 38)
        Me.Button8.TabIndex = 107
        Me.Button8.Text = "     Elimina " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     contorno"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'cb_attivagriglia
        '
        Me.cb_attivagriglia.AutoSize = True
        Me.cb_attivagriglia.BackColor = System.Drawing.Color.Transparent
        Me.cb_attivagriglia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_attivagriglia.Location = New System.Drawing.Point(309, 450)
        Me.cb_attivagriglia.Name = "cb_attivagriglia"
        Me.cb_attivagriglia.Size = New System.Drawing.Size(87, 18)
        Me.cb_attivagriglia.TabIndex = 108
        Me.cb_attivagriglia.Text = "Attiva Griglia"
        Me.cb_attivagriglia.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(4, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(275, 59)
        Me.Label4.TabIndex = 103
        Me.Label4.Text = "ATTENZIONE : qui è possibile definire una forma qualunque come pilastro, ma le so" & _
            "llecitazioni saranno considerate come agenti nel baricentro del rettangolo che c" & _
            "ircoscrive la figura. "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(297, 534)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(72, 24)
        Me.Button5.TabIndex = 99
        Me.Button5.Text = "Nuovo"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(295, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 24)
        Me.Label7.TabIndex = 98
        Me.Label7.Text = "- anteprima :"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Black
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel9.Controls.Add(Me.cad_flib)
        Me.Panel9.Location = New System.Drawing.Point(305, 116)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(329, 329)
        Me.Panel9.TabIndex = 97
        '
        'cad_flib
        '
        Me.cad_flib.BackColor = System.Drawing.Color.White
        Me.cad_flib.CadModoMargini = MideVan.CtrMiniCad.ModoMargini.Auto_X_o_Z
        Me.cad_flib.CadSoloLimitiTZ = False
        Me.cad_flib.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cad_flib.Location = New System.Drawing.Point(0, 0)
        Me.cad_flib.Margin = New System.Windows.Forms.Padding(4)
        Me.cad_flib.Name = "cad_flib"
        Me.cad_flib.Size = New System.Drawing.Size(325, 325)
        Me.cad_flib.TabIndex = 0
        '
        'cmb_ind_flib
        '
        Me.cmb_ind_flib.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ind_flib.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_ind_flib.ItemHeight = 15
        Me.cmb_ind_flib.Location = New System.Drawing.Point(456, 13)
        Me.cmb_ind_flib.Name = "cmb_ind_flib"
        Me.cmb_ind_flib.Size = New System.Drawing.Size(176, 23)
        Me.cmb_ind_flib.TabIndex = 96
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(32, 94)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(117, 24)
        Me.Label8.TabIndex = 73
        Me.Label8.Text = "- elenco vertici :"
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Button3.Location = New System.Drawing.Point(2, 27)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(72, 25)
        Me.Button3.TabIndex = 39
        Me.Button3.Text = "     Ok"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Button4.Location = New System.Drawing.Point(2, 2)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(72, 25)
        Me.Button4.TabIndex = 38
        Me.Button4.Text = "     Applica"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button6.Location = New System.Drawing.Point(678, 4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(25, 25)
        Me.Button6.TabIndex = 40
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button9.Location = New System.Drawing.Point(706, 4)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(25, 25)
        Me.Button9.TabIndex = 41
        Me.Button9.UseVisualStyleBackColor = True
        '
        'p_ok
        '
        Me.p_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.p_ok.BackColor = System.Drawing.Color.Transparent
        Me.p_ok.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.p_ok.Controls.Add(Me.Button4)
        Me.p_ok.Controls.Add(Me.Button3)
        Me.p_ok.Location = New System.Drawing.Point(631, 295)
        Me.p_ok.Name = "p_ok"
        Me.p_ok.Size = New System.Drawing.Size(82, 60)
        Me.p_ok.TabIndex = 0
        '
        'Cuneo3D_fin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(744, 380)
        Me.Controls.Add(Me.p_ok)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.tb_res)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(752, 414)
        Me.MinimizeBox = False
        Me.Name = "Cuneo3D_fin"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Cuneo3D Resistenze / Forze"
        Me.tb_res.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.Nu_fs5_AcP_prc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nu_fs5_AcG_prc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gb_phi.ResumeLayout(False)
        Me.gb_phi.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.cad_tir_for, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        CType(Me.cad_flib, System.ComponentModel.ISupportInitialize).EndInit()
        Me.p_ok.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

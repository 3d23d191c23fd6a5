Partial Class classif_WICKHAM
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(classif_WICKHAM))
        Me.bt_azzera = New System.Windows.Forms.Button
        Me.bt_annulla = New System.Windows.Forms.Button
        Me.bt_elabora = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cb_C = New System.Windows.Forms.CheckBox
        Me.cb_rel = New System.Windows.Forms.CheckBox
        Me.cb_B = New System.Windows.Forms.CheckBox
        Me.cb_A = New System.Windows.Forms.CheckBox
        Me.Label104 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.Label100 = New System.Windows.Forms.Label
        Me.Label101 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.gb_1 = New System.Windows.Forms.GroupBox
        Me.br_A2_1_1 = New System.Windows.Forms.RadioButton
        Me.br_A2_1_2 = New System.Windows.Forms.RadioButton
        Me.br_A2_1_3 = New System.Windows.Forms.RadioButton
        Me.br_A2_1_4 = New System.Windows.Forms.RadioButton
        Me.gb_2 = New System.Windows.Forms.GroupBox
        Me.br_A2_2_1 = New System.Windows.Forms.RadioButton
        Me.br_A2_2_2 = New System.Windows.Forms.RadioButton
        Me.br_A2_2_3 = New System.Windows.Forms.RadioButton
        Me.br_A2_2_4 = New System.Windows.Forms.RadioButton
        Me.gb_3 = New System.Windows.Forms.GroupBox
        Me.br_A2_3_1 = New System.Windows.Forms.RadioButton
        Me.br_A2_3_2 = New System.Windows.Forms.RadioButton
        Me.br_A2_3_3 = New System.Windows.Forms.RadioButton
        Me.br_A2_3_4 = New System.Windows.Forms.RadioButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.gb_4 = New System.Windows.Forms.GroupBox
        Me.br_A2_4_1 = New System.Windows.Forms.RadioButton
        Me.br_A2_4_2 = New System.Windows.Forms.RadioButton
        Me.br_A2_4_3 = New System.Windows.Forms.RadioButton
        Me.br_A2_4_4 = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.br_A1_3_4 = New System.Windows.Forms.RadioButton
        Me.br_A1_3_3 = New System.Windows.Forms.RadioButton
        Me.br_A1_3_2 = New System.Windows.Forms.RadioButton
        Me.br_A1_3_1 = New System.Windows.Forms.RadioButton
        Me.br_A1_2_4 = New System.Windows.Forms.RadioButton
        Me.br_A1_2_3 = New System.Windows.Forms.RadioButton
        Me.br_A1_2_2 = New System.Windows.Forms.RadioButton
        Me.br_A1_2_1 = New System.Windows.Forms.RadioButton
        Me.br_A1_1_4 = New System.Windows.Forms.RadioButton
        Me.br_A1_1_3 = New System.Windows.Forms.RadioButton
        Me.br_A1_1_2 = New System.Windows.Forms.RadioButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.br_A1_1_1 = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label105 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.rb_B_1_7 = New System.Windows.Forms.RadioButton
        Me.rb_B_2_7 = New System.Windows.Forms.RadioButton
        Me.rb_B_3_7 = New System.Windows.Forms.RadioButton
        Me.rb_B_4_7 = New System.Windows.Forms.RadioButton
        Me.rb_B_5_7 = New System.Windows.Forms.RadioButton
        Me.rb_B_6_7 = New System.Windows.Forms.RadioButton
        Me.rb_B_1_6 = New System.Windows.Forms.RadioButton
        Me.rb_B_2_6 = New System.Windows.Forms.RadioButton
        Me.rb_B_3_6 = New System.Windows.Forms.RadioButton
        Me.rb_B_4_6 = New System.Windows.Forms.RadioButton
        Me.rb_B_5_6 = New System.Windows.Forms.RadioButton
        Me.rb_B_6_6 = New System.Windows.Forms.RadioButton
        Me.rb_B_1_5 = New System.Windows.Forms.RadioButton
        Me.rb_B_2_5 = New System.Windows.Forms.RadioButton
        Me.rb_B_3_5 = New System.Windows.Forms.RadioButton
        Me.rb_B_4_5 = New System.Windows.Forms.RadioButton
        Me.rb_B_5_5 = New System.Windows.Forms.RadioButton
        Me.rb_B_6_5 = New System.Windows.Forms.RadioButton
        Me.rb_B_1_4 = New System.Windows.Forms.RadioButton
        Me.rb_B_2_4 = New System.Windows.Forms.RadioButton
        Me.rb_B_3_4 = New System.Windows.Forms.RadioButton
        Me.rb_B_4_4 = New System.Windows.Forms.RadioButton
        Me.rb_B_5_4 = New System.Windows.Forms.RadioButton
        Me.rb_B_6_4 = New System.Windows.Forms.RadioButton
        Me.rb_B_1_3 = New System.Windows.Forms.RadioButton
        Me.rb_B_2_3 = New System.Windows.Forms.RadioButton
        Me.rb_B_3_3 = New System.Windows.Forms.RadioButton
        Me.rb_B_4_3 = New System.Windows.Forms.RadioButton
        Me.rb_B_5_3 = New System.Windows.Forms.RadioButton
        Me.rb_B_6_3 = New System.Windows.Forms.RadioButton
        Me.rb_B_1_2 = New System.Windows.Forms.RadioButton
        Me.rb_B_2_2 = New System.Windows.Forms.RadioButton
        Me.rb_B_3_2 = New System.Windows.Forms.RadioButton
        Me.rb_B_4_2 = New System.Windows.Forms.RadioButton
        Me.rb_B_5_2 = New System.Windows.Forms.RadioButton
        Me.rb_B_6_2 = New System.Windows.Forms.RadioButton
        Me.rb_B_1_1 = New System.Windows.Forms.RadioButton
        Me.rb_B_2_1 = New System.Windows.Forms.RadioButton
        Me.rb_B_3_1 = New System.Windows.Forms.RadioButton
        Me.rb_B_4_1 = New System.Windows.Forms.RadioButton
        Me.rb_B_5_1 = New System.Windows.Forms.RadioButton
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label106 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.rb_B_6_1 = New System.Windows.Forms.RadioButton
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label73 = New System.Windows.Forms.Label
        Me.gb_C2 = New System.Windows.Forms.GroupBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.bt_C2_4_3 = New System.Windows.Forms.RadioButton
        Me.bt_C2_4_2 = New System.Windows.Forms.RadioButton
        Me.bt_C2_4_1 = New System.Windows.Forms.RadioButton
        Me.Label36 = New System.Windows.Forms.Label
        Me.bt_C2_3_3 = New System.Windows.Forms.RadioButton
        Me.bt_C2_3_2 = New System.Windows.Forms.RadioButton
        Me.bt_C2_3_1 = New System.Windows.Forms.RadioButton
        Me.bt_C2_2_3 = New System.Windows.Forms.RadioButton
        Me.bt_C2_2_2 = New System.Windows.Forms.RadioButton
        Me.bt_C2_2_1 = New System.Windows.Forms.RadioButton
        Me.bt_C2_1_3 = New System.Windows.Forms.RadioButton
        Me.bt_C2_1_2 = New System.Windows.Forms.RadioButton
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.bt_C2_1_1 = New System.Windows.Forms.RadioButton
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.gb_C1 = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.bt_C1_4_3 = New System.Windows.Forms.RadioButton
        Me.bt_C1_4_2 = New System.Windows.Forms.RadioButton
        Me.bt_C1_4_1 = New System.Windows.Forms.RadioButton
        Me.Label40 = New System.Windows.Forms.Label
        Me.bt_C1_3_3 = New System.Windows.Forms.RadioButton
        Me.bt_C1_3_2 = New System.Windows.Forms.RadioButton
        Me.bt_C1_3_1 = New System.Windows.Forms.RadioButton
        Me.bt_C1_2_3 = New System.Windows.Forms.RadioButton
        Me.bt_C1_2_2 = New System.Windows.Forms.RadioButton
        Me.bt_C1_2_1 = New System.Windows.Forms.RadioButton
        Me.bt_C1_1_3 = New System.Windows.Forms.RadioButton
        Me.bt_C1_1_2 = New System.Windows.Forms.RadioButton
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.bt_C1_1_1 = New System.Windows.Forms.RadioButton
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label107 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.lb_errore = New System.Windows.Forms.Label
        Me.lb_q = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.rb_q = New System.Windows.Forms.RadioButton
        Me.Label45 = New System.Windows.Forms.Label
        Me.lb_rmr = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.rb_rmr = New System.Windows.Forms.RadioButton
        Me.Label108 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.gb_1.SuspendLayout()
        Me.gb_2.SuspendLayout()
        Me.gb_3.SuspendLayout()
        Me.gb_4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.gb_C2.SuspendLayout()
        Me.gb_C1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'bt_azzera
        '
        Me.bt_azzera.Image = CType(resources.GetObject("bt_azzera.Image"), System.Drawing.Image)
        Me.bt_azzera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_azzera.Location = New System.Drawing.Point(665, 456)
        Me.bt_azzera.Name = "bt_azzera"
        Me.bt_azzera.Size = New System.Drawing.Size(85, 32)
        Me.bt_azzera.TabIndex = 163
        Me.bt_azzera.Text = "    Azzera dati"
        '
        'bt_annulla
        '
        Me.bt_annulla.Image = CType(resources.GetObject("bt_annulla.Image"), System.Drawing.Image)
        Me.bt_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_annulla.Location = New System.Drawing.Point(569, 456)
        Me.bt_annulla.Name = "bt_annulla"
        Me.bt_annulla.Size = New System.Drawing.Size(80, 32)
        Me.bt_annulla.TabIndex = 162
        Me.bt_annulla.Text = "    Annulla"
        '
        'bt_elabora
        '
        Me.bt_elabora.Image = CType(resources.GetObject("bt_elabora.Image"), System.Drawing.Image)
        Me.bt_elabora.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_elabora.Location = New System.Drawing.Point(473, 456)
        Me.bt_elabora.Name = "bt_elabora"
        Me.bt_elabora.Size = New System.Drawing.Size(80, 32)
        Me.bt_elabora.TabIndex = 161
        Me.bt_elabora.Text = "    Elabora"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 24)
        Me.Label1.TabIndex = 160
        Me.Label1.Text = "Selezionare e definire i 4 parametri:"
        '
        'cb_C
        '
        Me.cb_C.AutoSize = True
        Me.cb_C.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_C.Location = New System.Drawing.Point(330, 435)
        Me.cb_C.Name = "cb_C"
        Me.cb_C.Size = New System.Drawing.Size(15, 14)
        Me.cb_C.TabIndex = 174
        Me.cb_C.UseVisualStyleBackColor = True
        '
        'cb_rel
        '
        Me.cb_rel.AutoSize = True
        Me.cb_rel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_rel.Location = New System.Drawing.Point(330, 459)
        Me.cb_rel.Name = "cb_rel"
        Me.cb_rel.Size = New System.Drawing.Size(15, 14)
        Me.cb_rel.TabIndex = 173
        Me.cb_rel.UseVisualStyleBackColor = True
        '
        'cb_B
        '
        Me.cb_B.AutoSize = True
        Me.cb_B.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_B.Location = New System.Drawing.Point(272, 459)
        Me.cb_B.Name = "cb_B"
        Me.cb_B.Size = New System.Drawing.Size(15, 14)
        Me.cb_B.TabIndex = 172
        Me.cb_B.UseVisualStyleBackColor = True
        '
        'cb_A
        '
        Me.cb_A.AutoSize = True
        Me.cb_A.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_A.Location = New System.Drawing.Point(272, 435)
        Me.cb_A.Name = "cb_A"
        Me.cb_A.Size = New System.Drawing.Size(15, 14)
        Me.cb_A.TabIndex = 171
        Me.cb_A.UseVisualStyleBackColor = True
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label104.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(351, 434)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(19, 18)
        Me.Label104.TabIndex = 168
        Me.Label104.Text = "C"
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label99.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.Location = New System.Drawing.Point(351, 458)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(24, 18)
        Me.Label99.TabIndex = 167
        Me.Label99.Text = "rel"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label100.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.Location = New System.Drawing.Point(293, 458)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(19, 18)
        Me.Label100.TabIndex = 166
        Me.Label100.Text = "B"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label101.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(293, 434)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(19, 18)
        Me.Label101.TabIndex = 165
        Me.Label101.Text = "A"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(40, 50)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(710, 360)
        Me.TabControl1.TabIndex = 164
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.BackgroundImage = CType(resources.GetObject("TabPage1.BackgroundImage"), System.Drawing.Image)
        Me.TabPage1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.Label105)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabPage1.Size = New System.Drawing.Size(702, 333)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Parametro A"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.gb_1)
        Me.GroupBox3.Controls.Add(Me.gb_2)
        Me.GroupBox3.Controls.Add(Me.gb_3)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.gb_4)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Location = New System.Drawing.Point(355, 94)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(343, 156)
        Me.GroupBox3.TabIndex = 27
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Struttura dell' ammasso"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(283, 130)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 18)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Tipo 4"
        '
        'gb_1
        '
        Me.gb_1.Controls.Add(Me.br_A2_1_1)
        Me.gb_1.Controls.Add(Me.br_A2_1_2)
        Me.gb_1.Controls.Add(Me.br_A2_1_3)
        Me.gb_1.Controls.Add(Me.br_A2_1_4)
        Me.gb_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_1.Location = New System.Drawing.Point(14, 60)
        Me.gb_1.Name = "gb_1"
        Me.gb_1.Size = New System.Drawing.Size(263, 28)
        Me.gb_1.TabIndex = 29
        Me.gb_1.TabStop = False
        '
        'br_A2_1_1
        '
        Me.br_A2_1_1.AutoSize = True
        Me.br_A2_1_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_1_1.Location = New System.Drawing.Point(14, 8)
        Me.br_A2_1_1.Name = "br_A2_1_1"
        Me.br_A2_1_1.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_1_1.TabIndex = 0
        Me.br_A2_1_1.Text = "30"
        '
        'br_A2_1_2
        '
        Me.br_A2_1_2.AutoSize = True
        Me.br_A2_1_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_1_2.Location = New System.Drawing.Point(83, 8)
        Me.br_A2_1_2.Name = "br_A2_1_2"
        Me.br_A2_1_2.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_1_2.TabIndex = 17
        Me.br_A2_1_2.Text = "22"
        '
        'br_A2_1_3
        '
        Me.br_A2_1_3.AutoSize = True
        Me.br_A2_1_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_1_3.Location = New System.Drawing.Point(151, 7)
        Me.br_A2_1_3.Name = "br_A2_1_3"
        Me.br_A2_1_3.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_1_3.TabIndex = 18
        Me.br_A2_1_3.Text = "15"
        '
        'br_A2_1_4
        '
        Me.br_A2_1_4.AutoSize = True
        Me.br_A2_1_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_1_4.Location = New System.Drawing.Point(216, 7)
        Me.br_A2_1_4.Name = "br_A2_1_4"
        Me.br_A2_1_4.Size = New System.Drawing.Size(31, 18)
        Me.br_A2_1_4.TabIndex = 19
        Me.br_A2_1_4.Text = "9"
        '
        'gb_2
        '
        Me.gb_2.Controls.Add(Me.br_A2_2_1)
        Me.gb_2.Controls.Add(Me.br_A2_2_2)
        Me.gb_2.Controls.Add(Me.br_A2_2_3)
        Me.gb_2.Controls.Add(Me.br_A2_2_4)
        Me.gb_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_2.Location = New System.Drawing.Point(14, 81)
        Me.gb_2.Name = "gb_2"
        Me.gb_2.Size = New System.Drawing.Size(263, 28)
        Me.gb_2.TabIndex = 28
        Me.gb_2.TabStop = False
        '
        'br_A2_2_1
        '
        Me.br_A2_2_1.AutoSize = True
        Me.br_A2_2_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_2_1.Location = New System.Drawing.Point(14, 8)
        Me.br_A2_2_1.Name = "br_A2_2_1"
        Me.br_A2_2_1.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_2_1.TabIndex = 0
        Me.br_A2_2_1.Text = "27"
        '
        'br_A2_2_2
        '
        Me.br_A2_2_2.AutoSize = True
        Me.br_A2_2_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_2_2.Location = New System.Drawing.Point(83, 8)
        Me.br_A2_2_2.Name = "br_A2_2_2"
        Me.br_A2_2_2.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_2_2.TabIndex = 17
        Me.br_A2_2_2.Text = "20"
        '
        'br_A2_2_3
        '
        Me.br_A2_2_3.AutoSize = True
        Me.br_A2_2_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_2_3.Location = New System.Drawing.Point(151, 8)
        Me.br_A2_2_3.Name = "br_A2_2_3"
        Me.br_A2_2_3.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_2_3.TabIndex = 18
        Me.br_A2_2_3.Text = "13"
        '
        'br_A2_2_4
        '
        Me.br_A2_2_4.AutoSize = True
        Me.br_A2_2_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_2_4.Location = New System.Drawing.Point(216, 8)
        Me.br_A2_2_4.Name = "br_A2_2_4"
        Me.br_A2_2_4.Size = New System.Drawing.Size(31, 18)
        Me.br_A2_2_4.TabIndex = 19
        Me.br_A2_2_4.Text = "8"
        '
        'gb_3
        '
        Me.gb_3.Controls.Add(Me.br_A2_3_1)
        Me.gb_3.Controls.Add(Me.br_A2_3_2)
        Me.gb_3.Controls.Add(Me.br_A2_3_3)
        Me.gb_3.Controls.Add(Me.br_A2_3_4)
        Me.gb_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_3.Location = New System.Drawing.Point(14, 102)
        Me.gb_3.Name = "gb_3"
        Me.gb_3.Size = New System.Drawing.Size(263, 28)
        Me.gb_3.TabIndex = 27
        Me.gb_3.TabStop = False
        '
        'br_A2_3_1
        '
        Me.br_A2_3_1.AutoSize = True
        Me.br_A2_3_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_3_1.Location = New System.Drawing.Point(14, 8)
        Me.br_A2_3_1.Name = "br_A2_3_1"
        Me.br_A2_3_1.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_3_1.TabIndex = 0
        Me.br_A2_3_1.Text = "24"
        '
        'br_A2_3_2
        '
        Me.br_A2_3_2.AutoSize = True
        Me.br_A2_3_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_3_2.Location = New System.Drawing.Point(83, 8)
        Me.br_A2_3_2.Name = "br_A2_3_2"
        Me.br_A2_3_2.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_3_2.TabIndex = 17
        Me.br_A2_3_2.Text = "18"
        '
        'br_A2_3_3
        '
        Me.br_A2_3_3.AutoSize = True
        Me.br_A2_3_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_3_3.Location = New System.Drawing.Point(151, 8)
        Me.br_A2_3_3.Name = "br_A2_3_3"
        Me.br_A2_3_3.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_3_3.TabIndex = 18
        Me.br_A2_3_3.Text = "12"
        '
        'br_A2_3_4
        '
        Me.br_A2_3_4.AutoSize = True
        Me.br_A2_3_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_3_4.Location = New System.Drawing.Point(216, 8)
        Me.br_A2_3_4.Name = "br_A2_3_4"
        Me.br_A2_3_4.Size = New System.Drawing.Size(31, 18)
        Me.br_A2_3_4.TabIndex = 19
        Me.br_A2_3_4.Text = "7"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(283, 109)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 18)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "Tipo 3"
        '
        'gb_4
        '
        Me.gb_4.Controls.Add(Me.br_A2_4_1)
        Me.gb_4.Controls.Add(Me.br_A2_4_2)
        Me.gb_4.Controls.Add(Me.br_A2_4_3)
        Me.gb_4.Controls.Add(Me.br_A2_4_4)
        Me.gb_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_4.Location = New System.Drawing.Point(14, 123)
        Me.gb_4.Name = "gb_4"
        Me.gb_4.Size = New System.Drawing.Size(263, 28)
        Me.gb_4.TabIndex = 26
        Me.gb_4.TabStop = False
        '
        'br_A2_4_1
        '
        Me.br_A2_4_1.AutoSize = True
        Me.br_A2_4_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_4_1.Location = New System.Drawing.Point(14, 8)
        Me.br_A2_4_1.Name = "br_A2_4_1"
        Me.br_A2_4_1.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_4_1.TabIndex = 0
        Me.br_A2_4_1.Text = "19"
        '
        'br_A2_4_2
        '
        Me.br_A2_4_2.AutoSize = True
        Me.br_A2_4_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_4_2.Location = New System.Drawing.Point(83, 8)
        Me.br_A2_4_2.Name = "br_A2_4_2"
        Me.br_A2_4_2.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_4_2.TabIndex = 17
        Me.br_A2_4_2.Text = "15"
        '
        'br_A2_4_3
        '
        Me.br_A2_4_3.AutoSize = True
        Me.br_A2_4_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_4_3.Location = New System.Drawing.Point(151, 8)
        Me.br_A2_4_3.Name = "br_A2_4_3"
        Me.br_A2_4_3.Size = New System.Drawing.Size(37, 18)
        Me.br_A2_4_3.TabIndex = 18
        Me.br_A2_4_3.Text = "10"
        '
        'br_A2_4_4
        '
        Me.br_A2_4_4.AutoSize = True
        Me.br_A2_4_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A2_4_4.Location = New System.Drawing.Point(216, 8)
        Me.br_A2_4_4.Name = "br_A2_4_4"
        Me.br_A2_4_4.Size = New System.Drawing.Size(31, 18)
        Me.br_A2_4_4.TabIndex = 19
        Me.br_A2_4_4.Text = "6"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(221, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 28)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Molto" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fratturata"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(283, 88)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 18)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Tipo 2"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(85, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 28)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Poco " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fratturata"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(156, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 28)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Mediam." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fratturata"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(283, 67)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(45, 18)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "Tipo 1"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(17, 44)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 14)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Massiccia"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.br_A1_3_4)
        Me.GroupBox1.Controls.Add(Me.br_A1_3_3)
        Me.GroupBox1.Controls.Add(Me.br_A1_3_2)
        Me.GroupBox1.Controls.Add(Me.br_A1_3_1)
        Me.GroupBox1.Controls.Add(Me.br_A1_2_4)
        Me.GroupBox1.Controls.Add(Me.br_A1_2_3)
        Me.GroupBox1.Controls.Add(Me.br_A1_2_2)
        Me.GroupBox1.Controls.Add(Me.br_A1_2_1)
        Me.GroupBox1.Controls.Add(Me.br_A1_1_4)
        Me.GroupBox1.Controls.Add(Me.br_A1_1_3)
        Me.GroupBox1.Controls.Add(Me.br_A1_1_2)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.br_A1_1_1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 94)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(343, 156)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo litologico"
        '
        'br_A1_3_4
        '
        Me.br_A1_3_4.AutoSize = True
        Me.br_A1_3_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_3_4.Location = New System.Drawing.Point(303, 121)
        Me.br_A1_3_4.Name = "br_A1_3_4"
        Me.br_A1_3_4.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_3_4.TabIndex = 27
        Me.br_A1_3_4.Text = "4"
        '
        'br_A1_3_3
        '
        Me.br_A1_3_3.AutoSize = True
        Me.br_A1_3_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_3_3.Location = New System.Drawing.Point(243, 121)
        Me.br_A1_3_3.Name = "br_A1_3_3"
        Me.br_A1_3_3.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_3_3.TabIndex = 26
        Me.br_A1_3_3.Text = "4"
        '
        'br_A1_3_2
        '
        Me.br_A1_3_2.AutoSize = True
        Me.br_A1_3_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_3_2.Location = New System.Drawing.Point(181, 121)
        Me.br_A1_3_2.Name = "br_A1_3_2"
        Me.br_A1_3_2.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_3_2.TabIndex = 25
        Me.br_A1_3_2.Text = "3"
        '
        'br_A1_3_1
        '
        Me.br_A1_3_1.AutoSize = True
        Me.br_A1_3_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_3_1.Location = New System.Drawing.Point(123, 121)
        Me.br_A1_3_1.Name = "br_A1_3_1"
        Me.br_A1_3_1.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_3_1.TabIndex = 24
        Me.br_A1_3_1.Text = "2"
        '
        'br_A1_2_4
        '
        Me.br_A1_2_4.AutoSize = True
        Me.br_A1_2_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_2_4.Location = New System.Drawing.Point(303, 91)
        Me.br_A1_2_4.Name = "br_A1_2_4"
        Me.br_A1_2_4.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_2_4.TabIndex = 23
        Me.br_A1_2_4.Text = "4"
        '
        'br_A1_2_3
        '
        Me.br_A1_2_3.AutoSize = True
        Me.br_A1_2_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_2_3.Location = New System.Drawing.Point(243, 91)
        Me.br_A1_2_3.Name = "br_A1_2_3"
        Me.br_A1_2_3.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_2_3.TabIndex = 22
        Me.br_A1_2_3.Text = "3"
        '
        'br_A1_2_2
        '
        Me.br_A1_2_2.AutoSize = True
        Me.br_A1_2_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_2_2.Location = New System.Drawing.Point(181, 91)
        Me.br_A1_2_2.Name = "br_A1_2_2"
        Me.br_A1_2_2.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_2_2.TabIndex = 21
        Me.br_A1_2_2.Text = "2"
        '
        'br_A1_2_1
        '
        Me.br_A1_2_1.AutoSize = True
        Me.br_A1_2_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_2_1.Location = New System.Drawing.Point(123, 91)
        Me.br_A1_2_1.Name = "br_A1_2_1"
        Me.br_A1_2_1.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_2_1.TabIndex = 20
        Me.br_A1_2_1.Text = "1"
        '
        'br_A1_1_4
        '
        Me.br_A1_1_4.AutoSize = True
        Me.br_A1_1_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_1_4.Location = New System.Drawing.Point(303, 60)
        Me.br_A1_1_4.Name = "br_A1_1_4"
        Me.br_A1_1_4.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_1_4.TabIndex = 19
        Me.br_A1_1_4.Text = "4"
        '
        'br_A1_1_3
        '
        Me.br_A1_1_3.AutoSize = True
        Me.br_A1_1_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_1_3.Location = New System.Drawing.Point(243, 60)
        Me.br_A1_1_3.Name = "br_A1_1_3"
        Me.br_A1_1_3.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_1_3.TabIndex = 18
        Me.br_A1_1_3.Text = "3"
        '
        'br_A1_1_2
        '
        Me.br_A1_1_2.AutoSize = True
        Me.br_A1_1_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_1_2.Location = New System.Drawing.Point(181, 60)
        Me.br_A1_1_2.Name = "br_A1_1_2"
        Me.br_A1_1_2.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_1_2.TabIndex = 17
        Me.br_A1_1_2.Text = "2"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(280, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 14)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Alterata"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(155, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 14)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Mediocre"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(223, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 14)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Tenera"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(113, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 14)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Dura"
        '
        'br_A1_1_1
        '
        Me.br_A1_1_1.AutoSize = True
        Me.br_A1_1_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.br_A1_1_1.Location = New System.Drawing.Point(123, 60)
        Me.br_A1_1_1.Name = "br_A1_1_1"
        Me.br_A1_1_1.Size = New System.Drawing.Size(31, 18)
        Me.br_A1_1_1.TabIndex = 0
        Me.br_A1_1_1.Text = "1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(15, 119)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 14)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Sedimentaria"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(19, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 14)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Metamorfica"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(58, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 14)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Ignea"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 18)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Tipo di Roccia"
        '
        'Label105
        '
        Me.Label105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label105.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.Location = New System.Drawing.Point(624, 24)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(55, 32)
        Me.Label105.TabIndex = 24
        Me.Label105.Text = "A"
        Me.Label105.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(40, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(538, 24)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Valutazione delle caratteristiche generali della roccia: "
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.BackgroundImage = CType(resources.GetObject("TabPage2.BackgroundImage"), System.Drawing.Image)
        Me.TabPage2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage2.Controls.Add(Me.Label66)
        Me.TabPage2.Controls.Add(Me.Label65)
        Me.TabPage2.Controls.Add(Me.Label64)
        Me.TabPage2.Controls.Add(Me.Label63)
        Me.TabPage2.Controls.Add(Me.Label62)
        Me.TabPage2.Controls.Add(Me.Label61)
        Me.TabPage2.Controls.Add(Me.Label60)
        Me.TabPage2.Controls.Add(Me.Label59)
        Me.TabPage2.Controls.Add(Me.Label58)
        Me.TabPage2.Controls.Add(Me.Label55)
        Me.TabPage2.Controls.Add(Me.Label34)
        Me.TabPage2.Controls.Add(Me.rb_B_1_7)
        Me.TabPage2.Controls.Add(Me.rb_B_2_7)
        Me.TabPage2.Controls.Add(Me.rb_B_3_7)
        Me.TabPage2.Controls.Add(Me.rb_B_4_7)
        Me.TabPage2.Controls.Add(Me.rb_B_5_7)
        Me.TabPage2.Controls.Add(Me.rb_B_6_7)
        Me.TabPage2.Controls.Add(Me.rb_B_1_6)
        Me.TabPage2.Controls.Add(Me.rb_B_2_6)
        Me.TabPage2.Controls.Add(Me.rb_B_3_6)
        Me.TabPage2.Controls.Add(Me.rb_B_4_6)
        Me.TabPage2.Controls.Add(Me.rb_B_5_6)
        Me.TabPage2.Controls.Add(Me.rb_B_6_6)
        Me.TabPage2.Controls.Add(Me.rb_B_1_5)
        Me.TabPage2.Controls.Add(Me.rb_B_2_5)
        Me.TabPage2.Controls.Add(Me.rb_B_3_5)
        Me.TabPage2.Controls.Add(Me.rb_B_4_5)
        Me.TabPage2.Controls.Add(Me.rb_B_5_5)
        Me.TabPage2.Controls.Add(Me.rb_B_6_5)
        Me.TabPage2.Controls.Add(Me.rb_B_1_4)
        Me.TabPage2.Controls.Add(Me.rb_B_2_4)
        Me.TabPage2.Controls.Add(Me.rb_B_3_4)
        Me.TabPage2.Controls.Add(Me.rb_B_4_4)
        Me.TabPage2.Controls.Add(Me.rb_B_5_4)
        Me.TabPage2.Controls.Add(Me.rb_B_6_4)
        Me.TabPage2.Controls.Add(Me.rb_B_1_3)
        Me.TabPage2.Controls.Add(Me.rb_B_2_3)
        Me.TabPage2.Controls.Add(Me.rb_B_3_3)
        Me.TabPage2.Controls.Add(Me.rb_B_4_3)
        Me.TabPage2.Controls.Add(Me.rb_B_5_3)
        Me.TabPage2.Controls.Add(Me.rb_B_6_3)
        Me.TabPage2.Controls.Add(Me.rb_B_1_2)
        Me.TabPage2.Controls.Add(Me.rb_B_2_2)
        Me.TabPage2.Controls.Add(Me.rb_B_3_2)
        Me.TabPage2.Controls.Add(Me.rb_B_4_2)
        Me.TabPage2.Controls.Add(Me.rb_B_5_2)
        Me.TabPage2.Controls.Add(Me.rb_B_6_2)
        Me.TabPage2.Controls.Add(Me.rb_B_1_1)
        Me.TabPage2.Controls.Add(Me.rb_B_2_1)
        Me.TabPage2.Controls.Add(Me.rb_B_3_1)
        Me.TabPage2.Controls.Add(Me.rb_B_4_1)
        Me.TabPage2.Controls.Add(Me.rb_B_5_1)
        Me.TabPage2.Controls.Add(Me.Label33)
        Me.TabPage2.Controls.Add(Me.Label32)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.Label25)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.Label106)
        Me.TabPage2.Controls.Add(Me.Label35)
        Me.TabPage2.Controls.Add(Me.rb_B_6_1)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(702, 333)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Parametro B"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(529, 108)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(111, 42)
        Me.Label66.TabIndex = 106
        Me.Label66.Text = "Concorde o discorde " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "con il verso " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "di avanzamento"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(380, 108)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(83, 42)
        Me.Label65.TabIndex = 105
        Me.Label65.Text = "Disconcorde " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "con il verso " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "di avanzamento"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(233, 108)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(83, 42)
        Me.Label64.TabIndex = 104
        Me.Label64.Text = "Concorde " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "con il verso " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "di avanzamento"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(589, 165)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(35, 14)
        Me.Label63.TabIndex = 103
        Me.Label63.Text = "20-50"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(545, 165)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(29, 14)
        Me.Label62.TabIndex = 102
        Me.Label62.Text = "0-20"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(429, 165)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(35, 14)
        Me.Label61.TabIndex = 101
        Me.Label61.Text = "50-90"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(380, 165)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(35, 14)
        Me.Label60.TabIndex = 100
        Me.Label60.Text = "20-50"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(303, 165)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(35, 14)
        Me.Label59.TabIndex = 99
        Me.Label59.Text = "50-90"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(253, 165)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(35, 14)
        Me.Label58.TabIndex = 98
        Me.Label58.Text = "20-50"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(208, 165)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(29, 14)
        Me.Label55.TabIndex = 97
        Me.Label55.Text = "0-20"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(44, 159)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(115, 18)
        Me.Label34.TabIndex = 96
        Me.Label34.Text = "Valori inclinazione"
        '
        'rb_B_1_7
        '
        Me.rb_B_1_7.AutoSize = True
        Me.rb_B_1_7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_1_7.Location = New System.Drawing.Point(600, 188)
        Me.rb_B_1_7.Name = "rb_B_1_7"
        Me.rb_B_1_7.Size = New System.Drawing.Size(31, 18)
        Me.rb_B_1_7.TabIndex = 95
        Me.rb_B_1_7.Text = "9"
        '
        'rb_B_2_7
        '
        Me.rb_B_2_7.AutoSize = True
        Me.rb_B_2_7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_2_7.Location = New System.Drawing.Point(600, 212)
        Me.rb_B_2_7.Name = "rb_B_2_7"
        Me.rb_B_2_7.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_2_7.TabIndex = 94
        Me.rb_B_2_7.Text = "14"
        '
        'rb_B_3_7
        '
        Me.rb_B_3_7.AutoSize = True
        Me.rb_B_3_7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_3_7.Location = New System.Drawing.Point(600, 236)
        Me.rb_B_3_7.Name = "rb_B_3_7"
        Me.rb_B_3_7.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_3_7.TabIndex = 93
        Me.rb_B_3_7.Text = "23"
        '
        'rb_B_4_7
        '
        Me.rb_B_4_7.AutoSize = True
        Me.rb_B_4_7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_4_7.Location = New System.Drawing.Point(600, 260)
        Me.rb_B_4_7.Name = "rb_B_4_7"
        Me.rb_B_4_7.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_4_7.TabIndex = 92
        Me.rb_B_4_7.Text = "28"
        '
        'rb_B_5_7
        '
        Me.rb_B_5_7.AutoSize = True
        Me.rb_B_5_7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_5_7.Location = New System.Drawing.Point(600, 284)
        Me.rb_B_5_7.Name = "rb_B_5_7"
        Me.rb_B_5_7.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_5_7.TabIndex = 91
        Me.rb_B_5_7.Text = "34"
        '
        'rb_B_6_7
        '
        Me.rb_B_6_7.AutoSize = True
        Me.rb_B_6_7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_6_7.Location = New System.Drawing.Point(600, 308)
        Me.rb_B_6_7.Name = "rb_B_6_7"
        Me.rb_B_6_7.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_6_7.TabIndex = 90
        Me.rb_B_6_7.Text = "38"
        '
        'rb_B_1_6
        '
        Me.rb_B_1_6.AutoSize = True
        Me.rb_B_1_6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_1_6.Location = New System.Drawing.Point(551, 188)
        Me.rb_B_1_6.Name = "rb_B_1_6"
        Me.rb_B_1_6.Size = New System.Drawing.Size(31, 18)
        Me.rb_B_1_6.TabIndex = 89
        Me.rb_B_1_6.Text = "9"
        '
        'rb_B_2_6
        '
        Me.rb_B_2_6.AutoSize = True
        Me.rb_B_2_6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_2_6.Location = New System.Drawing.Point(551, 212)
        Me.rb_B_2_6.Name = "rb_B_2_6"
        Me.rb_B_2_6.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_2_6.TabIndex = 88
        Me.rb_B_2_6.Text = "14"
        '
        'rb_B_3_6
        '
        Me.rb_B_3_6.AutoSize = True
        Me.rb_B_3_6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_3_6.Location = New System.Drawing.Point(551, 236)
        Me.rb_B_3_6.Name = "rb_B_3_6"
        Me.rb_B_3_6.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_3_6.TabIndex = 87
        Me.rb_B_3_6.Text = "23"
        '
        'rb_B_4_6
        '
        Me.rb_B_4_6.AutoSize = True
        Me.rb_B_4_6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_4_6.Location = New System.Drawing.Point(551, 260)
        Me.rb_B_4_6.Name = "rb_B_4_6"
        Me.rb_B_4_6.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_4_6.TabIndex = 86
        Me.rb_B_4_6.Text = "30"
        '
        'rb_B_5_6
        '
        Me.rb_B_5_6.AutoSize = True
        Me.rb_B_5_6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_5_6.Location = New System.Drawing.Point(551, 284)
        Me.rb_B_5_6.Name = "rb_B_5_6"
        Me.rb_B_5_6.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_5_6.TabIndex = 85
        Me.rb_B_5_6.Text = "36"
        '
        'rb_B_6_6
        '
        Me.rb_B_6_6.AutoSize = True
        Me.rb_B_6_6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_6_6.Location = New System.Drawing.Point(551, 308)
        Me.rb_B_6_6.Name = "rb_B_6_6"
        Me.rb_B_6_6.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_6_6.TabIndex = 84
        Me.rb_B_6_6.Text = "40"
        '
        'rb_B_1_5
        '
        Me.rb_B_1_5.AutoSize = True
        Me.rb_B_1_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_1_5.Location = New System.Drawing.Point(439, 188)
        Me.rb_B_1_5.Name = "rb_B_1_5"
        Me.rb_B_1_5.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_1_5.TabIndex = 83
        Me.rb_B_1_5.Text = "12"
        '
        'rb_B_2_5
        '
        Me.rb_B_2_5.AutoSize = True
        Me.rb_B_2_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_2_5.Location = New System.Drawing.Point(439, 212)
        Me.rb_B_2_5.Name = "rb_B_2_5"
        Me.rb_B_2_5.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_2_5.TabIndex = 82
        Me.rb_B_2_5.Text = "17"
        '
        'rb_B_3_5
        '
        Me.rb_B_3_5.AutoSize = True
        Me.rb_B_3_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_3_5.Location = New System.Drawing.Point(439, 236)
        Me.rb_B_3_5.Name = "rb_B_3_5"
        Me.rb_B_3_5.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_3_5.TabIndex = 81
        Me.rb_B_3_5.Text = "22"
        '
        'rb_B_4_5
        '
        Me.rb_B_4_5.AutoSize = True
        Me.rb_B_4_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_4_5.Location = New System.Drawing.Point(439, 260)
        Me.rb_B_4_5.Name = "rb_B_4_5"
        Me.rb_B_4_5.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_4_5.TabIndex = 80
        Me.rb_B_4_5.Text = "28"
        '
        'rb_B_5_5
        '
        Me.rb_B_5_5.AutoSize = True
        Me.rb_B_5_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_5_5.Location = New System.Drawing.Point(439, 284)
        Me.rb_B_5_5.Name = "rb_B_5_5"
        Me.rb_B_5_5.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_5_5.TabIndex = 79
        Me.rb_B_5_5.Text = "35"
        '
        'rb_B_6_5
        '
        Me.rb_B_6_5.AutoSize = True
        Me.rb_B_6_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_6_5.Location = New System.Drawing.Point(439, 308)
        Me.rb_B_6_5.Name = "rb_B_6_5"
        Me.rb_B_6_5.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_6_5.TabIndex = 78
        Me.rb_B_6_5.Text = "40"
        '
        'rb_B_1_4
        '
        Me.rb_B_1_4.AutoSize = True
        Me.rb_B_1_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_1_4.Location = New System.Drawing.Point(390, 188)
        Me.rb_B_1_4.Name = "rb_B_1_4"
        Me.rb_B_1_4.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_1_4.TabIndex = 77
        Me.rb_B_1_4.Text = "10"
        '
        'rb_B_2_4
        '
        Me.rb_B_2_4.AutoSize = True
        Me.rb_B_2_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_2_4.Location = New System.Drawing.Point(390, 212)
        Me.rb_B_2_4.Name = "rb_B_2_4"
        Me.rb_B_2_4.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_2_4.TabIndex = 76
        Me.rb_B_2_4.Text = "15"
        '
        'rb_B_3_4
        '
        Me.rb_B_3_4.AutoSize = True
        Me.rb_B_3_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_3_4.Location = New System.Drawing.Point(390, 236)
        Me.rb_B_3_4.Name = "rb_B_3_4"
        Me.rb_B_3_4.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_3_4.TabIndex = 75
        Me.rb_B_3_4.Text = "19"
        '
        'rb_B_4_4
        '
        Me.rb_B_4_4.AutoSize = True
        Me.rb_B_4_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_4_4.Location = New System.Drawing.Point(390, 260)
        Me.rb_B_4_4.Name = "rb_B_4_4"
        Me.rb_B_4_4.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_4_4.TabIndex = 74
        Me.rb_B_4_4.Text = "25"
        '
        'rb_B_5_4
        '
        Me.rb_B_5_4.AutoSize = True
        Me.rb_B_5_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_5_4.Location = New System.Drawing.Point(390, 284)
        Me.rb_B_5_4.Name = "rb_B_5_4"
        Me.rb_B_5_4.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_5_4.TabIndex = 73
        Me.rb_B_5_4.Text = "33"
        '
        'rb_B_6_4
        '
        Me.rb_B_6_4.AutoSize = True
        Me.rb_B_6_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_6_4.Location = New System.Drawing.Point(390, 308)
        Me.rb_B_6_4.Name = "rb_B_6_4"
        Me.rb_B_6_4.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_6_4.TabIndex = 72
        Me.rb_B_6_4.Text = "37"
        '
        'rb_B_1_3
        '
        Me.rb_B_1_3.AutoSize = True
        Me.rb_B_1_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_1_3.Location = New System.Drawing.Point(313, 188)
        Me.rb_B_1_3.Name = "rb_B_1_3"
        Me.rb_B_1_3.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_1_3.TabIndex = 71
        Me.rb_B_1_3.Text = "13"
        '
        'rb_B_2_3
        '
        Me.rb_B_2_3.AutoSize = True
        Me.rb_B_2_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_2_3.Location = New System.Drawing.Point(313, 212)
        Me.rb_B_2_3.Name = "rb_B_2_3"
        Me.rb_B_2_3.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_2_3.TabIndex = 70
        Me.rb_B_2_3.Text = "19"
        '
        'rb_B_3_3
        '
        Me.rb_B_3_3.AutoSize = True
        Me.rb_B_3_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_3_3.Location = New System.Drawing.Point(313, 236)
        Me.rb_B_3_3.Name = "rb_B_3_3"
        Me.rb_B_3_3.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_3_3.TabIndex = 69
        Me.rb_B_3_3.Text = "28"
        '
        'rb_B_4_3
        '
        Me.rb_B_4_3.AutoSize = True
        Me.rb_B_4_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_4_3.Location = New System.Drawing.Point(313, 260)
        Me.rb_B_4_3.Name = "rb_B_4_3"
        Me.rb_B_4_3.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_4_3.TabIndex = 68
        Me.rb_B_4_3.Text = "36"
        '
        'rb_B_5_3
        '
        Me.rb_B_5_3.AutoSize = True
        Me.rb_B_5_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_5_3.Location = New System.Drawing.Point(313, 284)
        Me.rb_B_5_3.Name = "rb_B_5_3"
        Me.rb_B_5_3.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_5_3.TabIndex = 67
        Me.rb_B_5_3.Text = "40"
        '
        'rb_B_6_3
        '
        Me.rb_B_6_3.AutoSize = True
        Me.rb_B_6_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_6_3.Location = New System.Drawing.Point(313, 308)
        Me.rb_B_6_3.Name = "rb_B_6_3"
        Me.rb_B_6_3.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_6_3.TabIndex = 66
        Me.rb_B_6_3.Text = "45"
        '
        'rb_B_1_2
        '
        Me.rb_B_1_2.AutoSize = True
        Me.rb_B_1_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_1_2.Location = New System.Drawing.Point(264, 188)
        Me.rb_B_1_2.Name = "rb_B_1_2"
        Me.rb_B_1_2.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_1_2.TabIndex = 65
        Me.rb_B_1_2.Text = "11"
        '
        'rb_B_2_2
        '
        Me.rb_B_2_2.AutoSize = True
        Me.rb_B_2_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_2_2.Location = New System.Drawing.Point(264, 212)
        Me.rb_B_2_2.Name = "rb_B_2_2"
        Me.rb_B_2_2.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_2_2.TabIndex = 64
        Me.rb_B_2_2.Text = "16"
        '
        'rb_B_3_2
        '
        Me.rb_B_3_2.AutoSize = True
        Me.rb_B_3_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_3_2.Location = New System.Drawing.Point(264, 236)
        Me.rb_B_3_2.Name = "rb_B_3_2"
        Me.rb_B_3_2.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_3_2.TabIndex = 63
        Me.rb_B_3_2.Text = "24"
        '
        'rb_B_4_2
        '
        Me.rb_B_4_2.AutoSize = True
        Me.rb_B_4_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_4_2.Location = New System.Drawing.Point(264, 260)
        Me.rb_B_4_2.Name = "rb_B_4_2"
        Me.rb_B_4_2.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_4_2.TabIndex = 62
        Me.rb_B_4_2.Text = "32"
        '
        'rb_B_5_2
        '
        Me.rb_B_5_2.AutoSize = True
        Me.rb_B_5_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_5_2.Location = New System.Drawing.Point(264, 284)
        Me.rb_B_5_2.Name = "rb_B_5_2"
        Me.rb_B_5_2.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_5_2.TabIndex = 61
        Me.rb_B_5_2.Text = "38"
        '
        'rb_B_6_2
        '
        Me.rb_B_6_2.AutoSize = True
        Me.rb_B_6_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_6_2.Location = New System.Drawing.Point(264, 308)
        Me.rb_B_6_2.Name = "rb_B_6_2"
        Me.rb_B_6_2.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_6_2.TabIndex = 60
        Me.rb_B_6_2.Text = "43"
        '
        'rb_B_1_1
        '
        Me.rb_B_1_1.AutoSize = True
        Me.rb_B_1_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_1_1.Location = New System.Drawing.Point(213, 188)
        Me.rb_B_1_1.Name = "rb_B_1_1"
        Me.rb_B_1_1.Size = New System.Drawing.Size(31, 18)
        Me.rb_B_1_1.TabIndex = 59
        Me.rb_B_1_1.Text = "9"
        '
        'rb_B_2_1
        '
        Me.rb_B_2_1.AutoSize = True
        Me.rb_B_2_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_2_1.Location = New System.Drawing.Point(213, 212)
        Me.rb_B_2_1.Name = "rb_B_2_1"
        Me.rb_B_2_1.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_2_1.TabIndex = 58
        Me.rb_B_2_1.Text = "13"
        '
        'rb_B_3_1
        '
        Me.rb_B_3_1.AutoSize = True
        Me.rb_B_3_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_3_1.Location = New System.Drawing.Point(213, 236)
        Me.rb_B_3_1.Name = "rb_B_3_1"
        Me.rb_B_3_1.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_3_1.TabIndex = 57
        Me.rb_B_3_1.Text = "23"
        '
        'rb_B_4_1
        '
        Me.rb_B_4_1.AutoSize = True
        Me.rb_B_4_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_4_1.Location = New System.Drawing.Point(213, 260)
        Me.rb_B_4_1.Name = "rb_B_4_1"
        Me.rb_B_4_1.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_4_1.TabIndex = 56
        Me.rb_B_4_1.Text = "30"
        '
        'rb_B_5_1
        '
        Me.rb_B_5_1.AutoSize = True
        Me.rb_B_5_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_5_1.Location = New System.Drawing.Point(213, 284)
        Me.rb_B_5_1.Name = "rb_B_5_1"
        Me.rb_B_5_1.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_5_1.TabIndex = 55
        Me.rb_B_5_1.Text = "36"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(83, 310)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(84, 14)
        Me.Label33.TabIndex = 54
        Me.Label33.Text = "Roccia integra"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(50, 286)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(117, 14)
        Me.Label32.TabIndex = 53
        Me.Label32.Text = "Roccia quasi integra"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(44, 262)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(123, 14)
        Me.Label31.TabIndex = 52
        Me.Label31.Text = "Roccia deb. fratturata"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(41, 238)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(126, 14)
        Me.Label29.TabIndex = 51
        Me.Label29.Text = "Roccia scar. fratturata"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(71, 212)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(96, 14)
        Me.Label28.TabIndex = 50
        Me.Label28.Text = "Roccia fratturata"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(51, 190)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(116, 14)
        Me.Label25.TabIndex = 49
        Me.Label25.Text = "Roccia int. fratturata"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(535, 88)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(96, 14)
        Me.Label23.TabIndex = 48
        Me.Label23.Text = "pendenza Giunti"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(288, 88)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(96, 14)
        Me.Label21.TabIndex = 47
        Me.Label21.Text = "pendenza Giunti"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label106
        '
        Me.Label106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label106.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.Location = New System.Drawing.Point(624, 24)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(55, 32)
        Me.Label106.TabIndex = 46
        Me.Label106.Text = "B"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(40, 24)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(527, 24)
        Me.Label35.TabIndex = 31
        Me.Label35.Text = "Caratteristiche fisiche delle discontinuità e all'orientamento della galleria :"
        '
        'rb_B_6_1
        '
        Me.rb_B_6_1.AutoSize = True
        Me.rb_B_6_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_B_6_1.Location = New System.Drawing.Point(213, 308)
        Me.rb_B_6_1.Name = "rb_B_6_1"
        Me.rb_B_6_1.Size = New System.Drawing.Size(37, 18)
        Me.rb_B_6_1.TabIndex = 24
        Me.rb_B_6_1.Text = "40"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(82, 68)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(77, 18)
        Me.Label30.TabIndex = 9
        Me.Label30.Text = "Immersione"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(263, 70)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(150, 14)
        Me.Label24.TabIndex = 13
        Me.Label24.Text = "Parallela al fronte di scavo"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(500, 70)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(188, 14)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "Perpendicolare al fronte di scavo"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Transparent
        Me.TabPage3.BackgroundImage = CType(resources.GetObject("TabPage3.BackgroundImage"), System.Drawing.Image)
        Me.TabPage3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage3.Controls.Add(Me.Label73)
        Me.TabPage3.Controls.Add(Me.gb_C2)
        Me.TabPage3.Controls.Add(Me.gb_C1)
        Me.TabPage3.Controls.Add(Me.Label107)
        Me.TabPage3.Controls.Add(Me.Label44)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(702, 333)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Parametro C"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(291, 278)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(175, 48)
        Me.Label73.TabIndex = 67
        Me.Label73.Text = "Condizioni dei giunti :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Buona = ben chiusi o cementati" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Media = scarsamente bagnati o a" & _
            "lterati" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Scarsa = molto bagnati, alterati o aperti"
        '
        'gb_C2
        '
        Me.gb_C2.Controls.Add(Me.Label26)
        Me.gb_C2.Controls.Add(Me.Label27)
        Me.gb_C2.Controls.Add(Me.bt_C2_4_3)
        Me.gb_C2.Controls.Add(Me.bt_C2_4_2)
        Me.gb_C2.Controls.Add(Me.bt_C2_4_1)
        Me.gb_C2.Controls.Add(Me.Label36)
        Me.gb_C2.Controls.Add(Me.bt_C2_3_3)
        Me.gb_C2.Controls.Add(Me.bt_C2_3_2)
        Me.gb_C2.Controls.Add(Me.bt_C2_3_1)
        Me.gb_C2.Controls.Add(Me.bt_C2_2_3)
        Me.gb_C2.Controls.Add(Me.bt_C2_2_2)
        Me.gb_C2.Controls.Add(Me.bt_C2_2_1)
        Me.gb_C2.Controls.Add(Me.bt_C2_1_3)
        Me.gb_C2.Controls.Add(Me.bt_C2_1_2)
        Me.gb_C2.Controls.Add(Me.Label37)
        Me.gb_C2.Controls.Add(Me.Label38)
        Me.gb_C2.Controls.Add(Me.Label39)
        Me.gb_C2.Controls.Add(Me.bt_C2_1_1)
        Me.gb_C2.Controls.Add(Me.Label70)
        Me.gb_C2.Controls.Add(Me.Label71)
        Me.gb_C2.Controls.Add(Me.Label72)
        Me.gb_C2.Location = New System.Drawing.Point(355, 62)
        Me.gb_C2.Name = "gb_C2"
        Me.gb_C2.Size = New System.Drawing.Size(343, 208)
        Me.gb_C2.TabIndex = 66
        Me.gb_C2.TabStop = False
        Me.gb_C2.Text = "parametro C - SOMMA A + B >= 45"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(191, 29)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(119, 14)
        Me.Label26.TabIndex = 53
        Me.Label26.Text = "Condizioni dei giunti"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(41, 29)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 14)
        Me.Label27.TabIndex = 52
        Me.Label27.Text = "Cond. idriche"
        '
        'bt_C2_4_3
        '
        Me.bt_C2_4_3.AutoSize = True
        Me.bt_C2_4_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_4_3.Location = New System.Drawing.Point(289, 178)
        Me.bt_C2_4_3.Name = "bt_C2_4_3"
        Me.bt_C2_4_3.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_4_3.TabIndex = 51
        Me.bt_C2_4_3.Text = "10"
        '
        'bt_C2_4_2
        '
        Me.bt_C2_4_2.AutoSize = True
        Me.bt_C2_4_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_4_2.Location = New System.Drawing.Point(227, 178)
        Me.bt_C2_4_2.Name = "bt_C2_4_2"
        Me.bt_C2_4_2.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_4_2.TabIndex = 50
        Me.bt_C2_4_2.Text = "14"
        '
        'bt_C2_4_1
        '
        Me.bt_C2_4_1.AutoSize = True
        Me.bt_C2_4_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_4_1.Location = New System.Drawing.Point(169, 178)
        Me.bt_C2_4_1.Name = "bt_C2_4_1"
        Me.bt_C2_4_1.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_4_1.TabIndex = 49
        Me.bt_C2_4_1.Text = "18"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(30, 178)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(101, 14)
        Me.Label36.TabIndex = 48
        Me.Label36.Text = "Forte (>125 l/min)"
        '
        'bt_C2_3_3
        '
        Me.bt_C2_3_3.AutoSize = True
        Me.bt_C2_3_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_3_3.Location = New System.Drawing.Point(289, 148)
        Me.bt_C2_3_3.Name = "bt_C2_3_3"
        Me.bt_C2_3_3.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_3_3.TabIndex = 47
        Me.bt_C2_3_3.Text = "12"
        '
        'bt_C2_3_2
        '
        Me.bt_C2_3_2.AutoSize = True
        Me.bt_C2_3_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_3_2.Location = New System.Drawing.Point(227, 148)
        Me.bt_C2_3_2.Name = "bt_C2_3_2"
        Me.bt_C2_3_2.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_3_2.TabIndex = 46
        Me.bt_C2_3_2.Text = "16"
        '
        'bt_C2_3_1
        '
        Me.bt_C2_3_1.AutoSize = True
        Me.bt_C2_3_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_3_1.Location = New System.Drawing.Point(169, 148)
        Me.bt_C2_3_1.Name = "bt_C2_3_1"
        Me.bt_C2_3_1.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_3_1.TabIndex = 45
        Me.bt_C2_3_1.Text = "21"
        '
        'bt_C2_2_3
        '
        Me.bt_C2_2_3.AutoSize = True
        Me.bt_C2_2_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_2_3.Location = New System.Drawing.Point(289, 118)
        Me.bt_C2_2_3.Name = "bt_C2_2_3"
        Me.bt_C2_2_3.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_2_3.TabIndex = 44
        Me.bt_C2_2_3.Text = "14"
        '
        'bt_C2_2_2
        '
        Me.bt_C2_2_2.AutoSize = True
        Me.bt_C2_2_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_2_2.Location = New System.Drawing.Point(227, 118)
        Me.bt_C2_2_2.Name = "bt_C2_2_2"
        Me.bt_C2_2_2.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_2_2.TabIndex = 43
        Me.bt_C2_2_2.Text = "19"
        '
        'bt_C2_2_1
        '
        Me.bt_C2_2_1.AutoSize = True
        Me.bt_C2_2_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_2_1.Location = New System.Drawing.Point(169, 118)
        Me.bt_C2_2_1.Name = "bt_C2_2_1"
        Me.bt_C2_2_1.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_2_1.TabIndex = 42
        Me.bt_C2_2_1.Text = "23"
        '
        'bt_C2_1_3
        '
        Me.bt_C2_1_3.AutoSize = True
        Me.bt_C2_1_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_1_3.Location = New System.Drawing.Point(289, 87)
        Me.bt_C2_1_3.Name = "bt_C2_1_3"
        Me.bt_C2_1_3.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_1_3.TabIndex = 41
        Me.bt_C2_1_3.Text = "18"
        '
        'bt_C2_1_2
        '
        Me.bt_C2_1_2.AutoSize = True
        Me.bt_C2_1_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_1_2.Location = New System.Drawing.Point(227, 87)
        Me.bt_C2_1_2.Name = "bt_C2_1_2"
        Me.bt_C2_1_2.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_1_2.TabIndex = 40
        Me.bt_C2_1_2.Text = "22"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(217, 57)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(40, 14)
        Me.Label37.TabIndex = 39
        Me.Label37.Text = "Media"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(276, 57)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(44, 14)
        Me.Label38.TabIndex = 38
        Me.Label38.Text = "Scarsa"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(158, 57)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(41, 14)
        Me.Label39.TabIndex = 37
        Me.Label39.Text = "Buona"
        '
        'bt_C2_1_1
        '
        Me.bt_C2_1_1.AutoSize = True
        Me.bt_C2_1_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C2_1_1.Location = New System.Drawing.Point(169, 87)
        Me.bt_C2_1_1.Name = "bt_C2_1_1"
        Me.bt_C2_1_1.Size = New System.Drawing.Size(37, 18)
        Me.bt_C2_1_1.TabIndex = 33
        Me.bt_C2_1_1.Text = "25"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(16, 148)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(115, 14)
        Me.Label70.TabIndex = 36
        Me.Label70.Text = "Media (25-125 l/min)"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(28, 118)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(103, 14)
        Me.Label71.TabIndex = 35
        Me.Label71.Text = "Scarsa (<25 l/min)"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(78, 87)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(53, 14)
        Me.Label72.TabIndex = 34
        Me.Label72.Text = "Asciutto"
        '
        'gb_C1
        '
        Me.gb_C1.Controls.Add(Me.Label20)
        Me.gb_C1.Controls.Add(Me.Label19)
        Me.gb_C1.Controls.Add(Me.bt_C1_4_3)
        Me.gb_C1.Controls.Add(Me.bt_C1_4_2)
        Me.gb_C1.Controls.Add(Me.bt_C1_4_1)
        Me.gb_C1.Controls.Add(Me.Label40)
        Me.gb_C1.Controls.Add(Me.bt_C1_3_3)
        Me.gb_C1.Controls.Add(Me.bt_C1_3_2)
        Me.gb_C1.Controls.Add(Me.bt_C1_3_1)
        Me.gb_C1.Controls.Add(Me.bt_C1_2_3)
        Me.gb_C1.Controls.Add(Me.bt_C1_2_2)
        Me.gb_C1.Controls.Add(Me.bt_C1_2_1)
        Me.gb_C1.Controls.Add(Me.bt_C1_1_3)
        Me.gb_C1.Controls.Add(Me.bt_C1_1_2)
        Me.gb_C1.Controls.Add(Me.Label41)
        Me.gb_C1.Controls.Add(Me.Label42)
        Me.gb_C1.Controls.Add(Me.Label43)
        Me.gb_C1.Controls.Add(Me.bt_C1_1_1)
        Me.gb_C1.Controls.Add(Me.Label67)
        Me.gb_C1.Controls.Add(Me.Label68)
        Me.gb_C1.Controls.Add(Me.Label69)
        Me.gb_C1.Location = New System.Drawing.Point(5, 62)
        Me.gb_C1.Name = "gb_C1"
        Me.gb_C1.Size = New System.Drawing.Size(343, 208)
        Me.gb_C1.TabIndex = 65
        Me.gb_C1.TabStop = False
        Me.gb_C1.Text = "parametro C - SOMMA A + B < 45"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(191, 29)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(119, 14)
        Me.Label20.TabIndex = 32
        Me.Label20.Text = "Condizioni dei giunti"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(41, 29)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 14)
        Me.Label19.TabIndex = 31
        Me.Label19.Text = "Cond. idriche"
        '
        'bt_C1_4_3
        '
        Me.bt_C1_4_3.AutoSize = True
        Me.bt_C1_4_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_4_3.Location = New System.Drawing.Point(289, 178)
        Me.bt_C1_4_3.Name = "bt_C1_4_3"
        Me.bt_C1_4_3.Size = New System.Drawing.Size(31, 18)
        Me.bt_C1_4_3.TabIndex = 30
        Me.bt_C1_4_3.Text = "6"
        '
        'bt_C1_4_2
        '
        Me.bt_C1_4_2.AutoSize = True
        Me.bt_C1_4_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_4_2.Location = New System.Drawing.Point(227, 178)
        Me.bt_C1_4_2.Name = "bt_C1_4_2"
        Me.bt_C1_4_2.Size = New System.Drawing.Size(31, 18)
        Me.bt_C1_4_2.TabIndex = 29
        Me.bt_C1_4_2.Text = "8"
        '
        'bt_C1_4_1
        '
        Me.bt_C1_4_1.AutoSize = True
        Me.bt_C1_4_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_4_1.Location = New System.Drawing.Point(169, 178)
        Me.bt_C1_4_1.Name = "bt_C1_4_1"
        Me.bt_C1_4_1.Size = New System.Drawing.Size(37, 18)
        Me.bt_C1_4_1.TabIndex = 28
        Me.bt_C1_4_1.Text = "10"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(30, 178)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(101, 14)
        Me.Label40.TabIndex = 27
        Me.Label40.Text = "Forte (>125 l/min)"
        '
        'bt_C1_3_3
        '
        Me.bt_C1_3_3.AutoSize = True
        Me.bt_C1_3_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_3_3.Location = New System.Drawing.Point(289, 148)
        Me.bt_C1_3_3.Name = "bt_C1_3_3"
        Me.bt_C1_3_3.Size = New System.Drawing.Size(31, 18)
        Me.bt_C1_3_3.TabIndex = 26
        Me.bt_C1_3_3.Text = "7"
        '
        'bt_C1_3_2
        '
        Me.bt_C1_3_2.AutoSize = True
        Me.bt_C1_3_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_3_2.Location = New System.Drawing.Point(227, 148)
        Me.bt_C1_3_2.Name = "bt_C1_3_2"
        Me.bt_C1_3_2.Size = New System.Drawing.Size(37, 18)
        Me.bt_C1_3_2.TabIndex = 25
        Me.bt_C1_3_2.Text = "11"
        '
        'bt_C1_3_1
        '
        Me.bt_C1_3_1.AutoSize = True
        Me.bt_C1_3_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_3_1.Location = New System.Drawing.Point(169, 148)
        Me.bt_C1_3_1.Name = "bt_C1_3_1"
        Me.bt_C1_3_1.Size = New System.Drawing.Size(37, 18)
        Me.bt_C1_3_1.TabIndex = 24
        Me.bt_C1_3_1.Text = "15"
        '
        'bt_C1_2_3
        '
        Me.bt_C1_2_3.AutoSize = True
        Me.bt_C1_2_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_2_3.Location = New System.Drawing.Point(289, 118)
        Me.bt_C1_2_3.Name = "bt_C1_2_3"
        Me.bt_C1_2_3.Size = New System.Drawing.Size(31, 18)
        Me.bt_C1_2_3.TabIndex = 22
        Me.bt_C1_2_3.Text = "9"
        '
        'bt_C1_2_2
        '
        Me.bt_C1_2_2.AutoSize = True
        Me.bt_C1_2_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_2_2.Location = New System.Drawing.Point(227, 118)
        Me.bt_C1_2_2.Name = "bt_C1_2_2"
        Me.bt_C1_2_2.Size = New System.Drawing.Size(37, 18)
        Me.bt_C1_2_2.TabIndex = 21
        Me.bt_C1_2_2.Text = "15"
        '
        'bt_C1_2_1
        '
        Me.bt_C1_2_1.AutoSize = True
        Me.bt_C1_2_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_2_1.Location = New System.Drawing.Point(169, 118)
        Me.bt_C1_2_1.Name = "bt_C1_2_1"
        Me.bt_C1_2_1.Size = New System.Drawing.Size(37, 18)
        Me.bt_C1_2_1.TabIndex = 20
        Me.bt_C1_2_1.Text = "19"
        '
        'bt_C1_1_3
        '
        Me.bt_C1_1_3.AutoSize = True
        Me.bt_C1_1_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_1_3.Location = New System.Drawing.Point(289, 87)
        Me.bt_C1_1_3.Name = "bt_C1_1_3"
        Me.bt_C1_1_3.Size = New System.Drawing.Size(37, 18)
        Me.bt_C1_1_3.TabIndex = 18
        Me.bt_C1_1_3.Text = "12"
        '
        'bt_C1_1_2
        '
        Me.bt_C1_1_2.AutoSize = True
        Me.bt_C1_1_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_1_2.Location = New System.Drawing.Point(227, 87)
        Me.bt_C1_1_2.Name = "bt_C1_1_2"
        Me.bt_C1_1_2.Size = New System.Drawing.Size(37, 18)
        Me.bt_C1_1_2.TabIndex = 17
        Me.bt_C1_1_2.Text = "18"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(217, 57)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(40, 14)
        Me.Label41.TabIndex = 15
        Me.Label41.Text = "Media"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(276, 57)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(44, 14)
        Me.Label42.TabIndex = 14
        Me.Label42.Text = "Scarsa"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(158, 57)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(41, 14)
        Me.Label43.TabIndex = 13
        Me.Label43.Text = "Buona"
        '
        'bt_C1_1_1
        '
        Me.bt_C1_1_1.AutoSize = True
        Me.bt_C1_1_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_C1_1_1.Location = New System.Drawing.Point(169, 87)
        Me.bt_C1_1_1.Name = "bt_C1_1_1"
        Me.bt_C1_1_1.Size = New System.Drawing.Size(37, 18)
        Me.bt_C1_1_1.TabIndex = 0
        Me.bt_C1_1_1.Text = "22"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(16, 148)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(115, 14)
        Me.Label67.TabIndex = 12
        Me.Label67.Text = "Media (25-125 l/min)"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(28, 118)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(103, 14)
        Me.Label68.TabIndex = 11
        Me.Label68.Text = "Scarsa (<25 l/min)"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(78, 87)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(53, 14)
        Me.Label69.TabIndex = 10
        Me.Label69.Text = "Asciutto"
        '
        'Label107
        '
        Me.Label107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label107.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.Location = New System.Drawing.Point(624, 24)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(55, 32)
        Me.Label107.TabIndex = 64
        Me.Label107.Text = "C"
        Me.Label107.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(40, 24)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(565, 24)
        Me.Label44.TabIndex = 51
        Me.Label44.Text = "Caratteristiche fisiche delle discontinuità in rapporto alle condizioni idraulich" & _
            "e:"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Transparent
        Me.TabPage4.BackgroundImage = CType(resources.GetObject("TabPage4.BackgroundImage"), System.Drawing.Image)
        Me.TabPage4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage4.Controls.Add(Me.lb_errore)
        Me.TabPage4.Controls.Add(Me.lb_q)
        Me.TabPage4.Controls.Add(Me.Label48)
        Me.TabPage4.Controls.Add(Me.rb_q)
        Me.TabPage4.Controls.Add(Me.Label45)
        Me.TabPage4.Controls.Add(Me.lb_rmr)
        Me.TabPage4.Controls.Add(Me.Label50)
        Me.TabPage4.Controls.Add(Me.rb_rmr)
        Me.TabPage4.Controls.Add(Me.Label108)
        Me.TabPage4.Controls.Add(Me.Label57)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(702, 333)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "scelta relazione"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'lb_errore
        '
        Me.lb_errore.AutoSize = True
        Me.lb_errore.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_errore.ForeColor = System.Drawing.Color.Red
        Me.lb_errore.Location = New System.Drawing.Point(304, 77)
        Me.lb_errore.Name = "lb_errore"
        Me.lb_errore.Size = New System.Drawing.Size(250, 28)
        Me.lb_errore.TabIndex = 88
        Me.lb_errore.Text = "Attenzione, nessuna possibile correlazione." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Calcolare prima l'indice RMR o l'indice Q."
        Me.lb_errore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lb_errore.Visible = False
        '
        'lb_q
        '
        Me.lb_q.AutoSize = True
        Me.lb_q.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_q.Location = New System.Drawing.Point(544, 145)
        Me.lb_q.Name = "lb_q"
        Me.lb_q.Size = New System.Drawing.Size(31, 14)
        Me.lb_q.TabIndex = 86
        Me.lb_q.Text = "  - - -"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(331, 145)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(228, 14)
        Me.Label48.TabIndex = 87
        Me.Label48.Text = "(Parametro Q  precedentemente calcolato :     "
        '
        'rb_q
        '
        Me.rb_q.AutoSize = True
        Me.rb_q.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_q.Location = New System.Drawing.Point(259, 142)
        Me.rb_q.Name = "rb_q"
        Me.rb_q.Size = New System.Drawing.Size(34, 19)
        Me.rb_q.TabIndex = 85
        Me.rb_q.Text = "Q"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(67, 117)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(170, 14)
        Me.Label45.TabIndex = 84
        Me.Label45.Text = "Possibili correlazioni trovate :"
        '
        'lb_rmr
        '
        Me.lb_rmr.AutoSize = True
        Me.lb_rmr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_rmr.Location = New System.Drawing.Point(555, 120)
        Me.lb_rmr.Name = "lb_rmr"
        Me.lb_rmr.Size = New System.Drawing.Size(31, 14)
        Me.lb_rmr.TabIndex = 10
        Me.lb_rmr.Text = "  - - -"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(331, 120)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(239, 14)
        Me.Label50.TabIndex = 13
        Me.Label50.Text = "(Parametro RMR precedentemente calcolato :     "
        '
        'rb_rmr
        '
        Me.rb_rmr.AutoSize = True
        Me.rb_rmr.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_rmr.Location = New System.Drawing.Point(259, 117)
        Me.rb_rmr.Name = "rb_rmr"
        Me.rb_rmr.Size = New System.Drawing.Size(69, 19)
        Me.rb_rmr.TabIndex = 0
        Me.rb_rmr.Text = "RMR 76"
        '
        'Label108
        '
        Me.Label108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label108.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.Location = New System.Drawing.Point(575, 24)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(104, 32)
        Me.Label108.TabIndex = 82
        Me.Label108.Text = "relazione"
        Me.Label108.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label57
        '
        Me.Label57.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(40, 24)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(316, 24)
        Me.Label57.TabIndex = 69
        Me.Label57.Text = "Selezionare la correlazione tra RMR e Q :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'classif_WICKHAM
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(792, 516)
        Me.Controls.Add(Me.cb_C)
        Me.Controls.Add(Me.cb_rel)
        Me.Controls.Add(Me.cb_B)
        Me.Controls.Add(Me.cb_A)
        Me.Controls.Add(Me.Label104)
        Me.Controls.Add(Me.Label99)
        Me.Controls.Add(Me.Label100)
        Me.Controls.Add(Me.Label101)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.bt_azzera)
        Me.Controls.Add(Me.bt_annulla)
        Me.Controls.Add(Me.bt_elabora)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "classif_WICKHAM"
        Me.ShowInTaskbar = False
        Me.Text = "Metodo SRS, classificazione di Wickham"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.gb_1.ResumeLayout(False)
        Me.gb_1.PerformLayout()
        Me.gb_2.ResumeLayout(False)
        Me.gb_2.PerformLayout()
        Me.gb_3.ResumeLayout(False)
        Me.gb_3.PerformLayout()
        Me.gb_4.ResumeLayout(False)
        Me.gb_4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.gb_C2.ResumeLayout(False)
        Me.gb_C2.PerformLayout()
        Me.gb_C1.ResumeLayout(False)
        Me.gb_C1.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

Partial Class FormRMR_89
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRMR_89))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txt_spaz = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.bt_calcola_p3 = New System.Windows.Forms.Button()
        Me.txt_P3 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_rqd = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.bt_calcola_p2 = New System.Windows.Forms.Button()
        Me.txt_P2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_sigmaC = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.bt_calcola_p1 = New System.Windows.Forms.Button()
        Me.txt_P1 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.p_p3 = New System.Windows.Forms.Panel()
        Me.p_p3_meno = New System.Windows.Forms.Panel()
        Me.p_p3_piu = New System.Windows.Forms.Panel()
        Me.cad_P3 = New MideVan.CtrMiniCad()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.p_p2 = New System.Windows.Forms.Panel()
        Me.p_p2_meno = New System.Windows.Forms.Panel()
        Me.p_p2_piu = New System.Windows.Forms.Panel()
        Me.cad_P2 = New MideVan.CtrMiniCad()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.p_p1 = New System.Windows.Forms.Panel()
        Me.p_p1_meno = New System.Windows.Forms.Panel()
        Me.p_p1_piu = New System.Windows.Forms.Panel()
        Me.cad_P1 = New MideVan.CtrMiniCad()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SalvaImmagineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaDXFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.rb_p4_v4_5 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v4_4 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v4_3 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v4_2 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v4_1 = New System.Windows.Forms.RadioButton()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.rb_p4_v3_5 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v3_4 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v3_3 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v3_2 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v3_1 = New System.Windows.Forms.RadioButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.rb_p4_v2_5 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v2_4 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v2_3 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v2_2 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v2_1 = New System.Windows.Forms.RadioButton()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.rb_p4_v5_5 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v5_4 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v5_3 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v5_2 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v5_1 = New System.Windows.Forms.RadioButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.rb_p4_v1_5 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v1_4 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v1_3 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v1_2 = New System.Windows.Forms.RadioButton()
        Me.rb_p4_v1_1 = New System.Windows.Forms.RadioButton()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.RadioButton23 = New System.Windows.Forms.RadioButton()
        Me.RadioButton24 = New System.Windows.Forms.RadioButton()
        Me.RadioButton25 = New System.Windows.Forms.RadioButton()
        Me.RadioButton26 = New System.Windows.Forms.RadioButton()
        Me.RadioButton27 = New System.Windows.Forms.RadioButton()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton34 = New System.Windows.Forms.RadioButton()
        Me.RadioButton35 = New System.Windows.Forms.RadioButton()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.RadioButton33 = New System.Windows.Forms.RadioButton()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.RadioButton28 = New System.Windows.Forms.RadioButton()
        Me.RadioButton29 = New System.Windows.Forms.RadioButton()
        Me.RadioButton30 = New System.Windows.Forms.RadioButton()
        Me.RadioButton31 = New System.Windows.Forms.RadioButton()
        Me.RadioButton32 = New System.Windows.Forms.RadioButton()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.p_p3.SuspendLayout()
        CType(Me.cad_P3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.p_p2.SuspendLayout()
        CType(Me.cad_P2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.p_p1.SuspendLayout()
        CType(Me.cad_P1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Selezionare e definire i 6 parametri:"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(41, 56)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(710, 360)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.BackgroundImage = CType(resources.GetObject("TabPage1.BackgroundImage"), System.Drawing.Image)
        Me.TabPage1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage1.Controls.Add(Me.txt_spaz)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.bt_calcola_p3)
        Me.TabPage1.Controls.Add(Me.txt_P3)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.txt_rqd)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.bt_calcola_p2)
        Me.TabPage1.Controls.Add(Me.txt_P2)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.txt_sigmaC)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.bt_calcola_p1)
        Me.TabPage1.Controls.Add(Me.txt_P1)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.p_p3)
        Me.TabPage1.Controls.Add(Me.p_p2)
        Me.TabPage1.Controls.Add(Me.p_p1)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label105)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabPage1.Size = New System.Drawing.Size(702, 333)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Resistenza a compressione / RQD / Spaziatura"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txt_spaz
        '
        Me.txt_spaz.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_spaz.Location = New System.Drawing.Point(112, 266)
        Me.txt_spaz.Name = "txt_spaz"
        Me.txt_spaz.Size = New System.Drawing.Size(44, 22)
        Me.txt_spaz.TabIndex = 188
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(158, 271)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 14)
        Me.Label9.TabIndex = 189
        Me.Label9.Text = "m"
        '
        'bt_calcola_p3
        '
        Me.bt_calcola_p3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola_p3.Image = CType(resources.GetObject("bt_calcola_p3.Image"), System.Drawing.Image)
        Me.bt_calcola_p3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola_p3.Location = New System.Drawing.Point(198, 266)
        Me.bt_calcola_p3.Name = "bt_calcola_p3"
        Me.bt_calcola_p3.Size = New System.Drawing.Size(64, 24)
        Me.bt_calcola_p3.TabIndex = 190
        Me.bt_calcola_p3.Text = "calcola"
        Me.bt_calcola_p3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_P3
        '
        Me.txt_P3.BackColor = System.Drawing.Color.White
        Me.txt_P3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_P3.Location = New System.Drawing.Point(333, 268)
        Me.txt_P3.Name = "txt_P3"
        Me.txt_P3.ReadOnly = True
        Me.txt_P3.Size = New System.Drawing.Size(56, 21)
        Me.txt_P3.TabIndex = 191
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(290, 268)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 21)
        Me.Label10.TabIndex = 192
        Me.Label10.Text = "P3 ="
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(37, 270)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 14)
        Me.Label14.TabIndex = 187
        Me.Label14.Text = "Spaziatura = "
        '
        'txt_rqd
        '
        Me.txt_rqd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_rqd.Location = New System.Drawing.Point(112, 158)
        Me.txt_rqd.Name = "txt_rqd"
        Me.txt_rqd.Size = New System.Drawing.Size(44, 22)
        Me.txt_rqd.TabIndex = 182
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(159, 163)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 14)
        Me.Label4.TabIndex = 183
        Me.Label4.Text = "%"
        '
        'bt_calcola_p2
        '
        Me.bt_calcola_p2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola_p2.Image = CType(resources.GetObject("bt_calcola_p2.Image"), System.Drawing.Image)
        Me.bt_calcola_p2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola_p2.Location = New System.Drawing.Point(198, 158)
        Me.bt_calcola_p2.Name = "bt_calcola_p2"
        Me.bt_calcola_p2.Size = New System.Drawing.Size(64, 24)
        Me.bt_calcola_p2.TabIndex = 184
        Me.bt_calcola_p2.Text = "calcola"
        Me.bt_calcola_p2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_P2
        '
        Me.txt_P2.BackColor = System.Drawing.Color.White
        Me.txt_P2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_P2.Location = New System.Drawing.Point(333, 160)
        Me.txt_P2.Name = "txt_P2"
        Me.txt_P2.ReadOnly = True
        Me.txt_P2.Size = New System.Drawing.Size(56, 21)
        Me.txt_P2.TabIndex = 185
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(290, 160)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 21)
        Me.Label6.TabIndex = 186
        Me.Label6.Text = "P2 ="
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(70, 162)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 14)
        Me.Label7.TabIndex = 181
        Me.Label7.Text = "RQD = "
        '
        'txt_sigmaC
        '
        Me.txt_sigmaC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_sigmaC.Location = New System.Drawing.Point(112, 46)
        Me.txt_sigmaC.Name = "txt_sigmaC"
        Me.txt_sigmaC.Size = New System.Drawing.Size(44, 22)
        Me.txt_sigmaC.TabIndex = 176
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(159, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 14)
        Me.Label13.TabIndex = 177
        Me.Label13.Text = "MPA"
        '
        'bt_calcola_p1
        '
        Me.bt_calcola_p1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola_p1.Image = CType(resources.GetObject("bt_calcola_p1.Image"), System.Drawing.Image)
        Me.bt_calcola_p1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola_p1.Location = New System.Drawing.Point(198, 46)
        Me.bt_calcola_p1.Name = "bt_calcola_p1"
        Me.bt_calcola_p1.Size = New System.Drawing.Size(64, 24)
        Me.bt_calcola_p1.TabIndex = 178
        Me.bt_calcola_p1.Text = "calcola"
        Me.bt_calcola_p1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_P1
        '
        Me.txt_P1.BackColor = System.Drawing.Color.White
        Me.txt_P1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_P1.Location = New System.Drawing.Point(333, 48)
        Me.txt_P1.Name = "txt_P1"
        Me.txt_P1.ReadOnly = True
        Me.txt_P1.Size = New System.Drawing.Size(56, 21)
        Me.txt_P1.TabIndex = 179
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(290, 48)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(38, 21)
        Me.Label15.TabIndex = 180
        Me.Label15.Text = "P1 ="
        '
        'p_p3
        '
        Me.p_p3.BackColor = System.Drawing.Color.White
        Me.p_p3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_p3.Controls.Add(Me.p_p3_meno)
        Me.p_p3.Controls.Add(Me.p_p3_piu)
        Me.p_p3.Controls.Add(Me.cad_P3)
        Me.p_p3.Location = New System.Drawing.Point(397, 229)
        Me.p_p3.Name = "p_p3"
        Me.p_p3.Size = New System.Drawing.Size(150, 100)
        Me.p_p3.TabIndex = 68
        '
        'p_p3_meno
        '
        Me.p_p3_meno.BackgroundImage = CType(resources.GetObject("p_p3_meno.BackgroundImage"), System.Drawing.Image)
        Me.p_p3_meno.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.p_p3_meno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_p3_meno.Location = New System.Drawing.Point(10, -1)
        Me.p_p3_meno.Name = "p_p3_meno"
        Me.p_p3_meno.Size = New System.Drawing.Size(12, 12)
        Me.p_p3_meno.TabIndex = 5
        '
        'p_p3_piu
        '
        Me.p_p3_piu.BackgroundImage = CType(resources.GetObject("p_p3_piu.BackgroundImage"), System.Drawing.Image)
        Me.p_p3_piu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.p_p3_piu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_p3_piu.Location = New System.Drawing.Point(-1, -1)
        Me.p_p3_piu.Name = "p_p3_piu"
        Me.p_p3_piu.Size = New System.Drawing.Size(12, 12)
        Me.p_p3_piu.TabIndex = 4
        '
        'cad_P3
        '
        Me.cad_P3.BackColor = System.Drawing.Color.White
        Me.cad_P3.CadSoloLimitiTZ = False
        Me.cad_P3.ContextMenuStrip = Me.ContextMenuStrip3
        Me.cad_P3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cad_P3.Location = New System.Drawing.Point(0, 0)
        Me.cad_P3.Margin = New System.Windows.Forms.Padding(6, 4, 6, 4)
        Me.cad_P3.Name = "cad_P3"
        Me.cad_P3.Size = New System.Drawing.Size(148, 98)
        Me.cad_P3.TabIndex = 2
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(159, 70)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = CType(resources.GetObject("ToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(158, 22)
        Me.ToolStripMenuItem3.Text = "Salva immagine"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(158, 22)
        Me.ToolStripMenuItem4.Text = "Salva "".dxf"""
        '
        'p_p2
        '
        Me.p_p2.BackColor = System.Drawing.Color.White
        Me.p_p2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_p2.Controls.Add(Me.p_p2_meno)
        Me.p_p2.Controls.Add(Me.p_p2_piu)
        Me.p_p2.Controls.Add(Me.cad_P2)
        Me.p_p2.Location = New System.Drawing.Point(397, 117)
        Me.p_p2.Name = "p_p2"
        Me.p_p2.Size = New System.Drawing.Size(150, 110)
        Me.p_p2.TabIndex = 67
        '
        'p_p2_meno
        '
        Me.p_p2_meno.BackgroundImage = CType(resources.GetObject("p_p2_meno.BackgroundImage"), System.Drawing.Image)
        Me.p_p2_meno.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.p_p2_meno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_p2_meno.Location = New System.Drawing.Point(10, -1)
        Me.p_p2_meno.Name = "p_p2_meno"
        Me.p_p2_meno.Size = New System.Drawing.Size(12, 12)
        Me.p_p2_meno.TabIndex = 5
        '
        'p_p2_piu
        '
        Me.p_p2_piu.BackgroundImage = CType(resources.GetObject("p_p2_piu.BackgroundImage"), System.Drawing.Image)
        Me.p_p2_piu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.p_p2_piu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_p2_piu.Location = New System.Drawing.Point(-1, -1)
        Me.p_p2_piu.Name = "p_p2_piu"
        Me.p_p2_piu.Size = New System.Drawing.Size(12, 12)
        Me.p_p2_piu.TabIndex = 4
        '
        'cad_P2
        '
        Me.cad_P2.BackColor = System.Drawing.Color.White
        Me.cad_P2.CadSoloLimitiTZ = False
        Me.cad_P2.ContextMenuStrip = Me.ContextMenuStrip2
        Me.cad_P2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cad_P2.Location = New System.Drawing.Point(0, 0)
        Me.cad_P2.Margin = New System.Windows.Forms.Padding(6, 4, 6, 4)
        Me.cad_P2.Name = "cad_P2"
        Me.cad_P2.Size = New System.Drawing.Size(148, 108)
        Me.cad_P2.TabIndex = 2
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(159, 48)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(158, 22)
        Me.ToolStripMenuItem1.Text = "Salva immagine"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(158, 22)
        Me.ToolStripMenuItem2.Text = "Salva "".dxf"""
        '
        'p_p1
        '
        Me.p_p1.BackColor = System.Drawing.Color.White
        Me.p_p1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_p1.Controls.Add(Me.p_p1_meno)
        Me.p_p1.Controls.Add(Me.p_p1_piu)
        Me.p_p1.Controls.Add(Me.cad_P1)
        Me.p_p1.Location = New System.Drawing.Point(397, 5)
        Me.p_p1.Name = "p_p1"
        Me.p_p1.Size = New System.Drawing.Size(150, 110)
        Me.p_p1.TabIndex = 66
        '
        'p_p1_meno
        '
        Me.p_p1_meno.BackgroundImage = CType(resources.GetObject("p_p1_meno.BackgroundImage"), System.Drawing.Image)
        Me.p_p1_meno.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.p_p1_meno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_p1_meno.Location = New System.Drawing.Point(10, -1)
        Me.p_p1_meno.Name = "p_p1_meno"
        Me.p_p1_meno.Size = New System.Drawing.Size(12, 12)
        Me.p_p1_meno.TabIndex = 3
        '
        'p_p1_piu
        '
        Me.p_p1_piu.BackgroundImage = CType(resources.GetObject("p_p1_piu.BackgroundImage"), System.Drawing.Image)
        Me.p_p1_piu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.p_p1_piu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_p1_piu.Location = New System.Drawing.Point(-1, -1)
        Me.p_p1_piu.Name = "p_p1_piu"
        Me.p_p1_piu.Size = New System.Drawing.Size(12, 12)
        Me.p_p1_piu.TabIndex = 2
        '
        'cad_P1
        '
        Me.cad_P1.BackColor = System.Drawing.Color.White
        Me.cad_P1.CadSoloLimitiTZ = False
        Me.cad_P1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.cad_P1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cad_P1.Location = New System.Drawing.Point(0, 0)
        Me.cad_P1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.cad_P1.Name = "cad_P1"
        Me.cad_P1.Size = New System.Drawing.Size(148, 108)
        Me.cad_P1.TabIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SalvaImmagineToolStripMenuItem, Me.SalvaDXFToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(159, 48)
        '
        'SalvaImmagineToolStripMenuItem
        '
        Me.SalvaImmagineToolStripMenuItem.Image = CType(resources.GetObject("SalvaImmagineToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvaImmagineToolStripMenuItem.Name = "SalvaImmagineToolStripMenuItem"
        Me.SalvaImmagineToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.SalvaImmagineToolStripMenuItem.Text = "Salva immagine"
        '
        'SalvaDXFToolStripMenuItem
        '
        Me.SalvaDXFToolStripMenuItem.Image = CType(resources.GetObject("SalvaDXFToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvaDXFToolStripMenuItem.Name = "SalvaDXFToolStripMenuItem"
        Me.SalvaDXFToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.SalvaDXFToolStripMenuItem.Text = "Salva "".dxf"""
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(555, 242)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 32)
        Me.Label12.TabIndex = 65
        Me.Label12.Text = "P 3"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 229)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(236, 24)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "Spaziatura delle discontinuità :"
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(555, 156)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 32)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "P 2"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 117)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(344, 24)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "Indice di recupero percentuale modificato RQD :"
        '
        'Label105
        '
        Me.Label105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label105.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.Location = New System.Drawing.Point(555, 68)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(55, 32)
        Me.Label105.TabIndex = 24
        Me.Label105.Text = "P 1"
        Me.Label105.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(421, 24)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Resistenza a compressone monoassiale della roccia intatta: "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(51, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 14)
        Me.Label3.TabIndex = 175
        Me.Label3.Text = "Sigma c = "
        '
        'TabPage4
        '
        Me.TabPage4.BackgroundImage = CType(resources.GetObject("TabPage4.BackgroundImage"), System.Drawing.Image)
        Me.TabPage4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage4.Controls.Add(Me.Panel7)
        Me.TabPage4.Controls.Add(Me.Panel6)
        Me.TabPage4.Controls.Add(Me.Panel5)
        Me.TabPage4.Controls.Add(Me.Panel8)
        Me.TabPage4.Controls.Add(Me.Panel4)
        Me.TabPage4.Controls.Add(Me.Label108)
        Me.TabPage4.Controls.Add(Me.Label57)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(702, 333)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Condizioni discontinuità"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.BackgroundImage = CType(resources.GetObject("Panel7.BackgroundImage"), System.Drawing.Image)
        Me.Panel7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel7.Controls.Add(Me.rb_p4_v4_5)
        Me.Panel7.Controls.Add(Me.rb_p4_v4_4)
        Me.Panel7.Controls.Add(Me.rb_p4_v4_3)
        Me.Panel7.Controls.Add(Me.rb_p4_v4_2)
        Me.Panel7.Controls.Add(Me.rb_p4_v4_1)
        Me.Panel7.Location = New System.Drawing.Point(7, 169)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(194, 122)
        Me.Panel7.TabIndex = 90
        '
        'rb_p4_v4_5
        '
        Me.rb_p4_v4_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v4_5.Location = New System.Drawing.Point(6, 103)
        Me.rb_p4_v4_5.Name = "rb_p4_v4_5"
        Me.rb_p4_v4_5.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v4_5.TabIndex = 185
        Me.rb_p4_v4_5.UseVisualStyleBackColor = False
        '
        'rb_p4_v4_4
        '
        Me.rb_p4_v4_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v4_4.Location = New System.Drawing.Point(6, 83)
        Me.rb_p4_v4_4.Name = "rb_p4_v4_4"
        Me.rb_p4_v4_4.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v4_4.TabIndex = 184
        Me.rb_p4_v4_4.UseVisualStyleBackColor = False
        '
        'rb_p4_v4_3
        '
        Me.rb_p4_v4_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v4_3.Location = New System.Drawing.Point(6, 63)
        Me.rb_p4_v4_3.Name = "rb_p4_v4_3"
        Me.rb_p4_v4_3.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v4_3.TabIndex = 183
        Me.rb_p4_v4_3.UseVisualStyleBackColor = False
        '
        'rb_p4_v4_2
        '
        Me.rb_p4_v4_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v4_2.Location = New System.Drawing.Point(6, 43)
        Me.rb_p4_v4_2.Name = "rb_p4_v4_2"
        Me.rb_p4_v4_2.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v4_2.TabIndex = 182
        Me.rb_p4_v4_2.UseVisualStyleBackColor = False
        '
        'rb_p4_v4_1
        '
        Me.rb_p4_v4_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v4_1.Location = New System.Drawing.Point(6, 23)
        Me.rb_p4_v4_1.Name = "rb_p4_v4_1"
        Me.rb_p4_v4_1.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v4_1.TabIndex = 181
        Me.rb_p4_v4_1.UseVisualStyleBackColor = False
        '
        'Panel6
        '
        Me.Panel6.BackgroundImage = CType(resources.GetObject("Panel6.BackgroundImage"), System.Drawing.Image)
        Me.Panel6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel6.Controls.Add(Me.rb_p4_v3_5)
        Me.Panel6.Controls.Add(Me.rb_p4_v3_4)
        Me.Panel6.Controls.Add(Me.rb_p4_v3_3)
        Me.Panel6.Controls.Add(Me.rb_p4_v3_2)
        Me.Panel6.Controls.Add(Me.rb_p4_v3_1)
        Me.Panel6.Location = New System.Drawing.Point(407, 41)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(194, 122)
        Me.Panel6.TabIndex = 89
        '
        'rb_p4_v3_5
        '
        Me.rb_p4_v3_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v3_5.Location = New System.Drawing.Point(6, 103)
        Me.rb_p4_v3_5.Name = "rb_p4_v3_5"
        Me.rb_p4_v3_5.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v3_5.TabIndex = 185
        Me.rb_p4_v3_5.UseVisualStyleBackColor = False
        '
        'rb_p4_v3_4
        '
        Me.rb_p4_v3_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v3_4.Location = New System.Drawing.Point(6, 83)
        Me.rb_p4_v3_4.Name = "rb_p4_v3_4"
        Me.rb_p4_v3_4.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v3_4.TabIndex = 184
        Me.rb_p4_v3_4.UseVisualStyleBackColor = False
        '
        'rb_p4_v3_3
        '
        Me.rb_p4_v3_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v3_3.Location = New System.Drawing.Point(6, 63)
        Me.rb_p4_v3_3.Name = "rb_p4_v3_3"
        Me.rb_p4_v3_3.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v3_3.TabIndex = 183
        Me.rb_p4_v3_3.UseVisualStyleBackColor = False
        '
        'rb_p4_v3_2
        '
        Me.rb_p4_v3_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v3_2.Location = New System.Drawing.Point(6, 43)
        Me.rb_p4_v3_2.Name = "rb_p4_v3_2"
        Me.rb_p4_v3_2.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v3_2.TabIndex = 182
        Me.rb_p4_v3_2.UseVisualStyleBackColor = False
        '
        'rb_p4_v3_1
        '
        Me.rb_p4_v3_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v3_1.Location = New System.Drawing.Point(6, 23)
        Me.rb_p4_v3_1.Name = "rb_p4_v3_1"
        Me.rb_p4_v3_1.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v3_1.TabIndex = 181
        Me.rb_p4_v3_1.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel5.Controls.Add(Me.rb_p4_v2_5)
        Me.Panel5.Controls.Add(Me.rb_p4_v2_4)
        Me.Panel5.Controls.Add(Me.rb_p4_v2_3)
        Me.Panel5.Controls.Add(Me.rb_p4_v2_2)
        Me.Panel5.Controls.Add(Me.rb_p4_v2_1)
        Me.Panel5.Location = New System.Drawing.Point(207, 41)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(194, 122)
        Me.Panel5.TabIndex = 88
        '
        'rb_p4_v2_5
        '
        Me.rb_p4_v2_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v2_5.Location = New System.Drawing.Point(6, 103)
        Me.rb_p4_v2_5.Name = "rb_p4_v2_5"
        Me.rb_p4_v2_5.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v2_5.TabIndex = 185
        Me.rb_p4_v2_5.UseVisualStyleBackColor = False
        '
        'rb_p4_v2_4
        '
        Me.rb_p4_v2_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v2_4.Location = New System.Drawing.Point(6, 83)
        Me.rb_p4_v2_4.Name = "rb_p4_v2_4"
        Me.rb_p4_v2_4.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v2_4.TabIndex = 184
        Me.rb_p4_v2_4.UseVisualStyleBackColor = False
        '
        'rb_p4_v2_3
        '
        Me.rb_p4_v2_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v2_3.Location = New System.Drawing.Point(6, 63)
        Me.rb_p4_v2_3.Name = "rb_p4_v2_3"
        Me.rb_p4_v2_3.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v2_3.TabIndex = 183
        Me.rb_p4_v2_3.UseVisualStyleBackColor = False
        '
        'rb_p4_v2_2
        '
        Me.rb_p4_v2_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v2_2.Location = New System.Drawing.Point(6, 43)
        Me.rb_p4_v2_2.Name = "rb_p4_v2_2"
        Me.rb_p4_v2_2.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v2_2.TabIndex = 182
        Me.rb_p4_v2_2.UseVisualStyleBackColor = False
        '
        'rb_p4_v2_1
        '
        Me.rb_p4_v2_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v2_1.Location = New System.Drawing.Point(6, 23)
        Me.rb_p4_v2_1.Name = "rb_p4_v2_1"
        Me.rb_p4_v2_1.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v2_1.TabIndex = 181
        Me.rb_p4_v2_1.UseVisualStyleBackColor = False
        '
        'Panel8
        '
        Me.Panel8.BackgroundImage = CType(resources.GetObject("Panel8.BackgroundImage"), System.Drawing.Image)
        Me.Panel8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel8.Controls.Add(Me.rb_p4_v5_5)
        Me.Panel8.Controls.Add(Me.rb_p4_v5_4)
        Me.Panel8.Controls.Add(Me.rb_p4_v5_3)
        Me.Panel8.Controls.Add(Me.rb_p4_v5_2)
        Me.Panel8.Controls.Add(Me.rb_p4_v5_1)
        Me.Panel8.Location = New System.Drawing.Point(222, 169)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(361, 122)
        Me.Panel8.TabIndex = 87
        '
        'rb_p4_v5_5
        '
        Me.rb_p4_v5_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v5_5.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_p4_v5_5.Location = New System.Drawing.Point(6, 103)
        Me.rb_p4_v5_5.Name = "rb_p4_v5_5"
        Me.rb_p4_v5_5.Size = New System.Drawing.Size(350, 14)
        Me.rb_p4_v5_5.TabIndex = 185
        Me.rb_p4_v5_5.UseVisualStyleBackColor = False
        '
        'rb_p4_v5_4
        '
        Me.rb_p4_v5_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v5_4.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_p4_v5_4.Location = New System.Drawing.Point(6, 83)
        Me.rb_p4_v5_4.Name = "rb_p4_v5_4"
        Me.rb_p4_v5_4.Size = New System.Drawing.Size(350, 14)
        Me.rb_p4_v5_4.TabIndex = 184
        Me.rb_p4_v5_4.UseVisualStyleBackColor = False
        '
        'rb_p4_v5_3
        '
        Me.rb_p4_v5_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v5_3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_p4_v5_3.Location = New System.Drawing.Point(6, 63)
        Me.rb_p4_v5_3.Name = "rb_p4_v5_3"
        Me.rb_p4_v5_3.Size = New System.Drawing.Size(350, 14)
        Me.rb_p4_v5_3.TabIndex = 183
        Me.rb_p4_v5_3.UseVisualStyleBackColor = False
        '
        'rb_p4_v5_2
        '
        Me.rb_p4_v5_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v5_2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_p4_v5_2.Location = New System.Drawing.Point(6, 43)
        Me.rb_p4_v5_2.Name = "rb_p4_v5_2"
        Me.rb_p4_v5_2.Size = New System.Drawing.Size(350, 14)
        Me.rb_p4_v5_2.TabIndex = 182
        Me.rb_p4_v5_2.UseVisualStyleBackColor = False
        '
        'rb_p4_v5_1
        '
        Me.rb_p4_v5_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v5_1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_p4_v5_1.Location = New System.Drawing.Point(6, 23)
        Me.rb_p4_v5_1.Name = "rb_p4_v5_1"
        Me.rb_p4_v5_1.Size = New System.Drawing.Size(350, 14)
        Me.rb_p4_v5_1.TabIndex = 181
        Me.rb_p4_v5_1.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel4.Controls.Add(Me.rb_p4_v1_5)
        Me.Panel4.Controls.Add(Me.rb_p4_v1_4)
        Me.Panel4.Controls.Add(Me.rb_p4_v1_3)
        Me.Panel4.Controls.Add(Me.rb_p4_v1_2)
        Me.Panel4.Controls.Add(Me.rb_p4_v1_1)
        Me.Panel4.Location = New System.Drawing.Point(7, 41)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(194, 122)
        Me.Panel4.TabIndex = 83
        '
        'rb_p4_v1_5
        '
        Me.rb_p4_v1_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v1_5.Location = New System.Drawing.Point(6, 103)
        Me.rb_p4_v1_5.Name = "rb_p4_v1_5"
        Me.rb_p4_v1_5.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v1_5.TabIndex = 180
        Me.rb_p4_v1_5.UseVisualStyleBackColor = False
        '
        'rb_p4_v1_4
        '
        Me.rb_p4_v1_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v1_4.Location = New System.Drawing.Point(6, 83)
        Me.rb_p4_v1_4.Name = "rb_p4_v1_4"
        Me.rb_p4_v1_4.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v1_4.TabIndex = 179
        Me.rb_p4_v1_4.UseVisualStyleBackColor = False
        '
        'rb_p4_v1_3
        '
        Me.rb_p4_v1_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v1_3.Location = New System.Drawing.Point(6, 63)
        Me.rb_p4_v1_3.Name = "rb_p4_v1_3"
        Me.rb_p4_v1_3.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v1_3.TabIndex = 178
        Me.rb_p4_v1_3.UseVisualStyleBackColor = False
        '
        'rb_p4_v1_2
        '
        Me.rb_p4_v1_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v1_2.Location = New System.Drawing.Point(6, 43)
        Me.rb_p4_v1_2.Name = "rb_p4_v1_2"
        Me.rb_p4_v1_2.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v1_2.TabIndex = 177
        Me.rb_p4_v1_2.UseVisualStyleBackColor = False
        '
        'rb_p4_v1_1
        '
        Me.rb_p4_v1_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_p4_v1_1.Location = New System.Drawing.Point(6, 23)
        Me.rb_p4_v1_1.Name = "rb_p4_v1_1"
        Me.rb_p4_v1_1.Size = New System.Drawing.Size(182, 14)
        Me.rb_p4_v1_1.TabIndex = 176
        Me.rb_p4_v1_1.UseVisualStyleBackColor = False
        '
        'Label108
        '
        Me.Label108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label108.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.Location = New System.Drawing.Point(624, 24)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(55, 32)
        Me.Label108.TabIndex = 82
        Me.Label108.Text = "P 4"
        Me.Label108.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label57
        '
        Me.Label57.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(29, 11)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(259, 24)
        Me.Label57.TabIndex = 69
        Me.Label57.Text = "Condizioni delle discontinuità:"
        '
        'TabPage5
        '
        Me.TabPage5.BackgroundImage = CType(resources.GetObject("TabPage5.BackgroundImage"), System.Drawing.Image)
        Me.TabPage5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage5.Controls.Add(Me.Label109)
        Me.TabPage5.Controls.Add(Me.Label55)
        Me.TabPage5.Controls.Add(Me.Label58)
        Me.TabPage5.Controls.Add(Me.Label59)
        Me.TabPage5.Controls.Add(Me.Label60)
        Me.TabPage5.Controls.Add(Me.Label61)
        Me.TabPage5.Controls.Add(Me.Label62)
        Me.TabPage5.Controls.Add(Me.Label63)
        Me.TabPage5.Controls.Add(Me.Label64)
        Me.TabPage5.Controls.Add(Me.Label65)
        Me.TabPage5.Controls.Add(Me.Label66)
        Me.TabPage5.Controls.Add(Me.Label67)
        Me.TabPage5.Controls.Add(Me.Label68)
        Me.TabPage5.Controls.Add(Me.Label69)
        Me.TabPage5.Controls.Add(Me.RadioButton23)
        Me.TabPage5.Controls.Add(Me.RadioButton24)
        Me.TabPage5.Controls.Add(Me.RadioButton25)
        Me.TabPage5.Controls.Add(Me.RadioButton26)
        Me.TabPage5.Controls.Add(Me.RadioButton27)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(702, 333)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Venute d'acqua"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label109
        '
        Me.Label109.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label109.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(624, 24)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(55, 32)
        Me.Label109.TabIndex = 82
        Me.Label109.Text = "P 5"
        Me.Label109.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label55
        '
        Me.Label55.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(280, 216)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(48, 16)
        Me.Label55.TabIndex = 81
        Me.Label55.Text = "0"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label58
        '
        Me.Label58.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(280, 192)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(48, 16)
        Me.Label58.TabIndex = 80
        Me.Label58.Text = "4"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label59
        '
        Me.Label59.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(280, 168)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(48, 16)
        Me.Label59.TabIndex = 79
        Me.Label59.Text = "7"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label60
        '
        Me.Label60.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(280, 144)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(48, 16)
        Me.Label60.TabIndex = 78
        Me.Label60.Text = "10"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label61
        '
        Me.Label61.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(280, 120)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(48, 16)
        Me.Label61.TabIndex = 77
        Me.Label61.Text = "15"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label62
        '
        Me.Label62.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(120, 216)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(56, 16)
        Me.Label62.TabIndex = 76
        Me.Label62.Text = ">125"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label63
        '
        Me.Label63.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(112, 192)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(72, 16)
        Me.Label63.TabIndex = 75
        Me.Label63.Text = "  25 - 125"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label64
        '
        Me.Label64.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(120, 168)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(56, 16)
        Me.Label64.TabIndex = 74
        Me.Label64.Text = "10 - 25"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label65
        '
        Me.Label65.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(120, 144)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(56, 16)
        Me.Label65.TabIndex = 73
        Me.Label65.Text = "< 10"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label66
        '
        Me.Label66.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(128, 120)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(48, 16)
        Me.Label66.TabIndex = 72
        Me.Label66.Text = "nessuna"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label67
        '
        Me.Label67.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label67.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(56, 80)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(210, 24)
        Me.Label67.TabIndex = 71
        Me.Label67.Text = "Venute d'acqua (su 10 m) (l/min)"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label68
        '
        Me.Label68.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label68.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(272, 80)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(84, 24)
        Me.Label68.TabIndex = 70
        Me.Label68.Text = "Parametro"
        '
        'Label69
        '
        Me.Label69.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(40, 24)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(448, 24)
        Me.Label69.TabIndex = 69
        Me.Label69.Text = "Venute d'acqua :"
        '
        'RadioButton23
        '
        Me.RadioButton23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton23.Location = New System.Drawing.Point(232, 216)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton23.TabIndex = 68
        '
        'RadioButton24
        '
        Me.RadioButton24.Location = New System.Drawing.Point(232, 192)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton24.TabIndex = 67
        '
        'RadioButton25
        '
        Me.RadioButton25.Location = New System.Drawing.Point(232, 168)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton25.TabIndex = 66
        '
        'RadioButton26
        '
        Me.RadioButton26.Location = New System.Drawing.Point(232, 144)
        Me.RadioButton26.Name = "RadioButton26"
        Me.RadioButton26.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton26.TabIndex = 65
        '
        'RadioButton27
        '
        Me.RadioButton27.Location = New System.Drawing.Point(232, 120)
        Me.RadioButton27.Name = "RadioButton27"
        Me.RadioButton27.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton27.TabIndex = 64
        '
        'TabPage6
        '
        Me.TabPage6.BackgroundImage = CType(resources.GetObject("TabPage6.BackgroundImage"), System.Drawing.Image)
        Me.TabPage6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage6.Controls.Add(Me.GroupBox1)
        Me.TabPage6.Controls.Add(Me.Label110)
        Me.TabPage6.Controls.Add(Me.Label95)
        Me.TabPage6.Controls.Add(Me.Label94)
        Me.TabPage6.Controls.Add(Me.Label93)
        Me.TabPage6.Controls.Add(Me.Label88)
        Me.TabPage6.Controls.Add(Me.Label89)
        Me.TabPage6.Controls.Add(Me.Label90)
        Me.TabPage6.Controls.Add(Me.Label91)
        Me.TabPage6.Controls.Add(Me.Label92)
        Me.TabPage6.Controls.Add(Me.Label83)
        Me.TabPage6.Controls.Add(Me.Label84)
        Me.TabPage6.Controls.Add(Me.Label85)
        Me.TabPage6.Controls.Add(Me.Label86)
        Me.TabPage6.Controls.Add(Me.Label87)
        Me.TabPage6.Controls.Add(Me.Label81)
        Me.TabPage6.Controls.Add(Me.Label70)
        Me.TabPage6.Controls.Add(Me.Label71)
        Me.TabPage6.Controls.Add(Me.Label72)
        Me.TabPage6.Controls.Add(Me.Label73)
        Me.TabPage6.Controls.Add(Me.Label74)
        Me.TabPage6.Controls.Add(Me.Label75)
        Me.TabPage6.Controls.Add(Me.Label76)
        Me.TabPage6.Controls.Add(Me.Label77)
        Me.TabPage6.Controls.Add(Me.Label78)
        Me.TabPage6.Controls.Add(Me.Label79)
        Me.TabPage6.Controls.Add(Me.Label80)
        Me.TabPage6.Controls.Add(Me.RadioButton28)
        Me.TabPage6.Controls.Add(Me.RadioButton29)
        Me.TabPage6.Controls.Add(Me.RadioButton30)
        Me.TabPage6.Controls.Add(Me.RadioButton31)
        Me.TabPage6.Controls.Add(Me.RadioButton32)
        Me.TabPage6.Location = New System.Drawing.Point(4, 23)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(702, 333)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Effetti della giacitura"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton34)
        Me.GroupBox1.Controls.Add(Me.RadioButton35)
        Me.GroupBox1.Controls.Add(Me.Label98)
        Me.GroupBox1.Controls.Add(Me.Label97)
        Me.GroupBox1.Controls.Add(Me.Label96)
        Me.GroupBox1.Controls.Add(Me.RadioButton33)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(480, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 136)
        Me.GroupBox1.TabIndex = 120
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipologia Opera"
        '
        'RadioButton34
        '
        Me.RadioButton34.Location = New System.Drawing.Point(24, 72)
        Me.RadioButton34.Name = "RadioButton34"
        Me.RadioButton34.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton34.TabIndex = 100
        '
        'RadioButton35
        '
        Me.RadioButton35.Location = New System.Drawing.Point(24, 48)
        Me.RadioButton35.Name = "RadioButton35"
        Me.RadioButton35.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton35.TabIndex = 99
        '
        'Label98
        '
        Me.Label98.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label98.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.Location = New System.Drawing.Point(48, 96)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(72, 16)
        Me.Label98.TabIndex = 118
        Me.Label98.Text = "pendii"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label97
        '
        Me.Label97.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label97.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.Location = New System.Drawing.Point(48, 72)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(72, 16)
        Me.Label97.TabIndex = 117
        Me.Label97.Text = "fondazioni"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label96
        '
        Me.Label96.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label96.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.Location = New System.Drawing.Point(48, 40)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(72, 24)
        Me.Label96.TabIndex = 116
        Me.Label96.Text = "gallerie"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RadioButton33
        '
        Me.RadioButton33.Location = New System.Drawing.Point(24, 96)
        Me.RadioButton33.Name = "RadioButton33"
        Me.RadioButton33.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton33.TabIndex = 101
        '
        'Label110
        '
        Me.Label110.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label110.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.Location = New System.Drawing.Point(624, 24)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(55, 32)
        Me.Label110.TabIndex = 119
        Me.Label110.Text = "P 6"
        Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label95
        '
        Me.Label95.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label95.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.Location = New System.Drawing.Point(392, 96)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(48, 16)
        Me.Label95.TabIndex = 115
        Me.Label95.Text = "pendii"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label94
        '
        Me.Label94.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label94.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.Location = New System.Drawing.Point(328, 96)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(64, 16)
        Me.Label94.TabIndex = 114
        Me.Label94.Text = "fondazioni"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label93
        '
        Me.Label93.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label93.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.Location = New System.Drawing.Point(280, 96)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(48, 16)
        Me.Label93.TabIndex = 113
        Me.Label93.Text = "gallerie"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label88
        '
        Me.Label88.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.Location = New System.Drawing.Point(392, 248)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(48, 16)
        Me.Label88.TabIndex = 112
        Me.Label88.Text = "- 60"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label89
        '
        Me.Label89.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.Location = New System.Drawing.Point(392, 216)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(48, 16)
        Me.Label89.TabIndex = 111
        Me.Label89.Text = "- 50"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label90
        '
        Me.Label90.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.Location = New System.Drawing.Point(392, 184)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(48, 16)
        Me.Label90.TabIndex = 110
        Me.Label90.Text = "- 25"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label91
        '
        Me.Label91.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.Location = New System.Drawing.Point(392, 152)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(48, 16)
        Me.Label91.TabIndex = 109
        Me.Label91.Text = "- 5"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label92
        '
        Me.Label92.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.Location = New System.Drawing.Point(392, 120)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(48, 16)
        Me.Label92.TabIndex = 108
        Me.Label92.Text = " 0"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label83
        '
        Me.Label83.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.Location = New System.Drawing.Point(336, 248)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(48, 16)
        Me.Label83.TabIndex = 107
        Me.Label83.Text = "- 25"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label84
        '
        Me.Label84.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.Location = New System.Drawing.Point(336, 216)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(48, 16)
        Me.Label84.TabIndex = 106
        Me.Label84.Text = "- 15"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label85
        '
        Me.Label85.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.Location = New System.Drawing.Point(336, 184)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(48, 16)
        Me.Label85.TabIndex = 105
        Me.Label85.Text = "- 7"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label86
        '
        Me.Label86.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.Location = New System.Drawing.Point(336, 152)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(48, 16)
        Me.Label86.TabIndex = 104
        Me.Label86.Text = "- 2"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label87
        '
        Me.Label87.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(336, 120)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(48, 16)
        Me.Label87.TabIndex = 103
        Me.Label87.Text = " 0"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label81
        '
        Me.Label81.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(40, 24)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(578, 24)
        Me.Label81.TabIndex = 98
        Me.Label81.Text = "Effetti della giacitura delle discontinuità rispetto alla direzione di scavo:"
        '
        'Label70
        '
        Me.Label70.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(280, 248)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(48, 16)
        Me.Label70.TabIndex = 97
        Me.Label70.Text = "- 12"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label71
        '
        Me.Label71.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(280, 216)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(48, 16)
        Me.Label71.TabIndex = 96
        Me.Label71.Text = "- 10"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label72
        '
        Me.Label72.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(280, 184)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(48, 16)
        Me.Label72.TabIndex = 95
        Me.Label72.Text = "- 5"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label73
        '
        Me.Label73.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(280, 152)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(48, 16)
        Me.Label73.TabIndex = 94
        Me.Label73.Text = "- 2"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label74
        '
        Me.Label74.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(280, 120)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(48, 16)
        Me.Label74.TabIndex = 93
        Me.Label74.Text = " 0"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label75
        '
        Me.Label75.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(104, 248)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(96, 16)
        Me.Label75.TabIndex = 92
        Me.Label75.Text = "molto sfavorevole"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label76
        '
        Me.Label76.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(104, 208)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(96, 24)
        Me.Label76.TabIndex = 91
        Me.Label76.Text = "sfavorevole"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label77
        '
        Me.Label77.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.Location = New System.Drawing.Point(104, 176)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(104, 24)
        Me.Label77.TabIndex = 90
        Me.Label77.Text = "mediocre"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label78
        '
        Me.Label78.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(104, 144)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(104, 24)
        Me.Label78.TabIndex = 89
        Me.Label78.Text = "favorevole"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label79
        '
        Me.Label79.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(104, 112)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(104, 24)
        Me.Label79.TabIndex = 88
        Me.Label79.Text = "molto favorevole"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label80
        '
        Me.Label80.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label80.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(328, 64)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(79, 24)
        Me.Label80.TabIndex = 87
        Me.Label80.Text = "Parametro"
        '
        'RadioButton28
        '
        Me.RadioButton28.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton28.Location = New System.Drawing.Point(232, 248)
        Me.RadioButton28.Name = "RadioButton28"
        Me.RadioButton28.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton28.TabIndex = 86
        '
        'RadioButton29
        '
        Me.RadioButton29.Location = New System.Drawing.Point(232, 216)
        Me.RadioButton29.Name = "RadioButton29"
        Me.RadioButton29.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton29.TabIndex = 85
        '
        'RadioButton30
        '
        Me.RadioButton30.Location = New System.Drawing.Point(232, 184)
        Me.RadioButton30.Name = "RadioButton30"
        Me.RadioButton30.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton30.TabIndex = 84
        '
        'RadioButton31
        '
        Me.RadioButton31.Location = New System.Drawing.Point(232, 152)
        Me.RadioButton31.Name = "RadioButton31"
        Me.RadioButton31.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton31.TabIndex = 83
        '
        'RadioButton32
        '
        Me.RadioButton32.Location = New System.Drawing.Point(232, 120)
        Me.RadioButton32.Name = "RadioButton32"
        Me.RadioButton32.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton32.TabIndex = 82
        '
        'Label99
        '
        Me.Label99.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label99.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.Location = New System.Drawing.Point(288, 488)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(32, 16)
        Me.Label99.TabIndex = 124
        Me.Label99.Text = "P 3"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label100
        '
        Me.Label100.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label100.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.Location = New System.Drawing.Point(288, 464)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(32, 16)
        Me.Label100.TabIndex = 123
        Me.Label100.Text = "P 2"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label101
        '
        Me.Label101.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label101.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(288, 440)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(32, 16)
        Me.Label101.TabIndex = 122
        Me.Label101.Text = "P 1"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label102
        '
        Me.Label102.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label102.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.Location = New System.Drawing.Point(368, 488)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(32, 16)
        Me.Label102.TabIndex = 130
        Me.Label102.Text = "P 6"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label103
        '
        Me.Label103.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label103.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.Location = New System.Drawing.Point(368, 464)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(32, 16)
        Me.Label103.TabIndex = 129
        Me.Label103.Text = "P 5"
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label104
        '
        Me.Label104.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label104.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(368, 440)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(32, 16)
        Me.Label104.TabIndex = 128
        Me.Label104.Text = "P 4"
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(472, 456)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 32)
        Me.Button1.TabIndex = 131
        Me.Button1.Text = "    Elabora"
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(568, 456)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 32)
        Me.Button2.TabIndex = 132
        Me.Button2.Text = "    Annulla"
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(664, 456)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(85, 32)
        Me.Button4.TabIndex = 155
        Me.Button4.Text = "    Azzera dati"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(267, 441)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox1.TabIndex = 156
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(267, 465)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox2.TabIndex = 157
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(267, 489)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox3.TabIndex = 158
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(347, 489)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox6.TabIndex = 161
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(347, 465)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox5.TabIndex = 160
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(347, 441)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox4.TabIndex = 159
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'FormRMR_89
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(792, 516)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label102)
        Me.Controls.Add(Me.Label103)
        Me.Controls.Add(Me.Label104)
        Me.Controls.Add(Me.Label99)
        Me.Controls.Add(Me.Label100)
        Me.Controls.Add(Me.Label101)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(75, 390)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRMR_89"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Metodo RMR, classificazione di Bieniawski - (1989)"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.p_p3.ResumeLayout(False)
        CType(Me.cad_P3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.p_p2.ResumeLayout(False)
        CType(Me.cad_P2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.p_p1.ResumeLayout(False)
        CType(Me.cad_P1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

Partial Class Principale
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principale))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.EsciToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpzioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContattiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpzioniToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ctr_dy = New MideVan.CtrNumero()
        Me.bt_conci_elim = New System.Windows.Forms.Button()
        Me.ctr_dx = New MideVan.CtrNumero()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.bt_11 = New System.Windows.Forms.Button()
        Me.bt_10 = New System.Windows.Forms.Button()
        Me.bt_9 = New System.Windows.Forms.Button()
        Me.bt_8 = New System.Windows.Forms.Button()
        Me.bt_6 = New System.Windows.Forms.Button()
        Me.bt_1 = New System.Windows.Forms.Button()
        Me.bt_4 = New System.Windows.Forms.Button()
        Me.bt_3 = New System.Windows.Forms.Button()
        Me.bt_5 = New System.Windows.Forms.Button()
        Me.bt_7 = New System.Windows.Forms.Button()
        Me.bt_2 = New System.Windows.Forms.Button()
        Me.c_dirx = New MideVan.CtrMiniXna()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OttimizzaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotazionetastoCentraleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TraslazionetastoCentraleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalvaImmagineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cb_opz = New System.Windows.Forms.CheckBox()
        Me.cb_vistaMan = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cb_render = New System.Windows.Forms.CheckBox()
        Me.rb_esc_com = New System.Windows.Forms.RadioButton()
        Me.cb_par_trasp = New System.Windows.Forms.CheckBox()
        Me.rb_esc_sem = New System.Windows.Forms.RadioButton()
        Me.rb_esc_nor = New System.Windows.Forms.RadioButton()
        Me.cb_ssm = New System.Windows.Forms.CheckBox()
        Me.cb_vinP = New System.Windows.Forms.CheckBox()
        Me.cb_esc = New System.Windows.Forms.CheckBox()
        Me.cb_punt = New System.Windows.Forms.CheckBox()
        Me.cb_car_Unif = New System.Windows.Forms.CheckBox()
        Me.cb_car_Nastr = New System.Windows.Forms.CheckBox()
        Me.cb_tir_lung = New System.Windows.Forms.CheckBox()
        Me.cb_tir = New System.Windows.Forms.CheckBox()
        Me.cb_str_tr = New System.Windows.Forms.CheckBox()
        Me.cb_falda = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.bt_stepSx = New System.Windows.Forms.Button()
        Me.cb_step = New System.Windows.Forms.ComboBox()
        Me.bt_stepDx = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OpzioniToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(880, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApriToolStripMenuItem, Me.ToolStripSeparator1, Me.EsciToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ApriToolStripMenuItem
        '
        Me.ApriToolStripMenuItem.Image = CType(resources.GetObject("ApriToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ApriToolStripMenuItem.Name = "ApriToolStripMenuItem"
        Me.ApriToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.ApriToolStripMenuItem.Text = "Apri"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(91, 6)
        '
        'EsciToolStripMenuItem
        '
        Me.EsciToolStripMenuItem.Image = CType(resources.GetObject("EsciToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EsciToolStripMenuItem.Name = "EsciToolStripMenuItem"
        Me.EsciToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.EsciToolStripMenuItem.Text = "Esci"
        '
        'OpzioniToolStripMenuItem
        '
        Me.OpzioniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpzioniToolStripMenuItem1, Me.ContattiToolStripMenuItem})
        Me.OpzioniToolStripMenuItem.Name = "OpzioniToolStripMenuItem"
        Me.OpzioniToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.OpzioniToolStripMenuItem.Text = "Opzioni"
        '
        'ContattiToolStripMenuItem
        '
        Me.ContattiToolStripMenuItem.Image = CType(resources.GetObject("ContattiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ContattiToolStripMenuItem.Name = "ContattiToolStripMenuItem"
        Me.ContattiToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.ContattiToolStripMenuItem.Text = "Contatti"
        '
        'OpzioniToolStripMenuItem1
        '
        Me.OpzioniToolStripMenuItem1.Name = "OpzioniToolStripMenuItem1"
        Me.OpzioniToolStripMenuItem1.Size = New System.Drawing.Size(110, 22)
        Me.OpzioniToolStripMenuItem1.Text = "Opzioni"
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Panel2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Panel1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(880, 745)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(880, 770)
        Me.ToolStripContainer1.TabIndex = 2
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.bt_11)
        Me.Panel2.Controls.Add(Me.bt_10)
        Me.Panel2.Controls.Add(Me.bt_9)
        Me.Panel2.Controls.Add(Me.bt_8)
        Me.Panel2.Controls.Add(Me.bt_6)
        Me.Panel2.Controls.Add(Me.bt_1)
        Me.Panel2.Controls.Add(Me.bt_4)
        Me.Panel2.Controls.Add(Me.bt_3)
        Me.Panel2.Controls.Add(Me.bt_5)
        Me.Panel2.Controls.Add(Me.bt_7)
        Me.Panel2.Controls.Add(Me.bt_2)
        Me.Panel2.Controls.Add(Me.c_dirx)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(748, 745)
        Me.Panel2.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.ctr_dy)
        Me.Panel3.Controls.Add(Me.bt_conci_elim)
        Me.Panel3.Controls.Add(Me.ctr_dx)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.Panel25)
        Me.Panel3.Controls.Add(Me.Panel24)
        Me.Panel3.Location = New System.Drawing.Point(2, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(295, 282)
        Me.Panel3.TabIndex = 28
        Me.Panel3.Visible = False
        '
        'ctr_dy
        '
        Me.ctr_dy.Location = New System.Drawing.Point(193, 52)
        Me.ctr_dy.Name = "ctr_dy"
        Me.ctr_dy.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.ctr_dy.NumIndiceUnita = 1
        Me.ctr_dy.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.X_aDecimale, 2, 1, -1, 0)
        Me.ctr_dy.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Nessuna
        Me.ctr_dy.NumValore = CType(1000.0R, Double)
        Me.ctr_dy.Size = New System.Drawing.Size(42, 20)
        Me.ctr_dy.TabIndex = 25
        '
        'bt_conci_elim
        '
        Me.bt_conci_elim.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_conci_elim.Image = CType(resources.GetObject("bt_conci_elim.Image"), System.Drawing.Image)
        Me.bt_conci_elim.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.bt_conci_elim.Location = New System.Drawing.Point(267, 1)
        Me.bt_conci_elim.Name = "bt_conci_elim"
        Me.bt_conci_elim.Size = New System.Drawing.Size(25, 25)
        Me.bt_conci_elim.TabIndex = 61
        Me.ToolTip1.SetToolTip(Me.bt_conci_elim, "chiudi pannellino opzioni")
        Me.bt_conci_elim.UseVisualStyleBackColor = False
        '
        'ctr_dx
        '
        Me.ctr_dx.Location = New System.Drawing.Point(76, 32)
        Me.ctr_dx.Name = "ctr_dx"
        Me.ctr_dx.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.ctr_dx.NumIndiceUnita = 1
        Me.ctr_dx.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.X_aDecimale, 2, 1, -1, 0)
        Me.ctr_dx.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Nessuna
        Me.ctr_dx.NumValore = CType(500.0R, Double)
        Me.ctr_dx.Size = New System.Drawing.Size(42, 20)
        Me.ctr_dx.TabIndex = 26
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel5.Location = New System.Drawing.Point(117, 32)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(18, 10)
        Me.Panel5.TabIndex = 59
        Me.ToolTip1.SetToolTip(Me.Panel5, "sestetto di carico successivo")
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel4.Location = New System.Drawing.Point(117, 42)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(18, 10)
        Me.Panel4.TabIndex = 60
        Me.ToolTip1.SetToolTip(Me.Panel4, "sestetto di carico precedente")
        '
        'Panel25
        '
        Me.Panel25.BackColor = System.Drawing.Color.White
        Me.Panel25.BackgroundImage = CType(resources.GetObject("Panel25.BackgroundImage"), System.Drawing.Image)
        Me.Panel25.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel25.Location = New System.Drawing.Point(234, 62)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(18, 10)
        Me.Panel25.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.Panel25, "sestetto di carico precedente")
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.White
        Me.Panel24.BackgroundImage = CType(resources.GetObject("Panel24.BackgroundImage"), System.Drawing.Image)
        Me.Panel24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel24.Location = New System.Drawing.Point(234, 52)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(18, 10)
        Me.Panel24.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.Panel24, "sestetto di carico successivo")
        '
        'bt_11
        '
        Me.bt_11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_11.Image = CType(resources.GetObject("bt_11.Image"), System.Drawing.Image)
        Me.bt_11.Location = New System.Drawing.Point(708, 37)
        Me.bt_11.Name = "bt_11"
        Me.bt_11.Size = New System.Drawing.Size(33, 33)
        Me.bt_11.TabIndex = 12
        Me.bt_11.UseVisualStyleBackColor = True
        '
        'bt_10
        '
        Me.bt_10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_10.Image = CType(resources.GetObject("bt_10.Image"), System.Drawing.Image)
        Me.bt_10.Location = New System.Drawing.Point(708, 5)
        Me.bt_10.Name = "bt_10"
        Me.bt_10.Size = New System.Drawing.Size(33, 33)
        Me.bt_10.TabIndex = 11
        Me.bt_10.UseVisualStyleBackColor = True
        '
        'bt_9
        '
        Me.bt_9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_9.Image = CType(resources.GetObject("bt_9.Image"), System.Drawing.Image)
        Me.bt_9.Location = New System.Drawing.Point(638, 69)
        Me.bt_9.Name = "bt_9"
        Me.bt_9.Size = New System.Drawing.Size(39, 39)
        Me.bt_9.TabIndex = 10
        Me.bt_9.UseVisualStyleBackColor = True
        '
        'bt_8
        '
        Me.bt_8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_8.Image = CType(resources.GetObject("bt_8.Image"), System.Drawing.Image)
        Me.bt_8.Location = New System.Drawing.Point(643, 143)
        Me.bt_8.Name = "bt_8"
        Me.bt_8.Size = New System.Drawing.Size(29, 29)
        Me.bt_8.TabIndex = 8
        Me.bt_8.UseVisualStyleBackColor = True
        '
        'bt_6
        '
        Me.bt_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_6.Image = CType(resources.GetObject("bt_6.Image"), System.Drawing.Image)
        Me.bt_6.Location = New System.Drawing.Point(712, 74)
        Me.bt_6.Name = "bt_6"
        Me.bt_6.Size = New System.Drawing.Size(29, 29)
        Me.bt_6.TabIndex = 7
        Me.bt_6.UseVisualStyleBackColor = True
        '
        'bt_1
        '
        Me.bt_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_1.Image = CType(resources.GetObject("bt_1.Image"), System.Drawing.Image)
        Me.bt_1.Location = New System.Drawing.Point(643, 5)
        Me.bt_1.Name = "bt_1"
        Me.bt_1.Size = New System.Drawing.Size(29, 29)
        Me.bt_1.TabIndex = 6
        Me.bt_1.UseVisualStyleBackColor = True
        '
        'bt_4
        '
        Me.bt_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_4.Image = CType(resources.GetObject("bt_4.Image"), System.Drawing.Image)
        Me.bt_4.Location = New System.Drawing.Point(606, 72)
        Me.bt_4.Name = "bt_4"
        Me.bt_4.Size = New System.Drawing.Size(29, 33)
        Me.bt_4.TabIndex = 0
        Me.bt_4.UseVisualStyleBackColor = True
        '
        'bt_3
        '
        Me.bt_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_3.Image = CType(resources.GetObject("bt_3.Image"), System.Drawing.Image)
        Me.bt_3.Location = New System.Drawing.Point(574, 74)
        Me.bt_3.Name = "bt_3"
        Me.bt_3.Size = New System.Drawing.Size(29, 29)
        Me.bt_3.TabIndex = 5
        Me.bt_3.UseVisualStyleBackColor = True
        '
        'bt_5
        '
        Me.bt_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_5.Image = CType(resources.GetObject("bt_5.Image"), System.Drawing.Image)
        Me.bt_5.Location = New System.Drawing.Point(680, 72)
        Me.bt_5.Name = "bt_5"
        Me.bt_5.Size = New System.Drawing.Size(29, 33)
        Me.bt_5.TabIndex = 2
        Me.bt_5.UseVisualStyleBackColor = True
        '
        'bt_7
        '
        Me.bt_7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_7.Image = CType(resources.GetObject("bt_7.Image"), System.Drawing.Image)
        Me.bt_7.Location = New System.Drawing.Point(641, 111)
        Me.bt_7.Name = "bt_7"
        Me.bt_7.Size = New System.Drawing.Size(33, 29)
        Me.bt_7.TabIndex = 4
        Me.bt_7.UseVisualStyleBackColor = True
        '
        'bt_2
        '
        Me.bt_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_2.Image = CType(resources.GetObject("bt_2.Image"), System.Drawing.Image)
        Me.bt_2.Location = New System.Drawing.Point(641, 37)
        Me.bt_2.Name = "bt_2"
        Me.bt_2.Size = New System.Drawing.Size(33, 29)
        Me.bt_2.TabIndex = 3
        Me.bt_2.UseVisualStyleBackColor = True
        '
        'c_dirx
        '
        Me.c_dirx.BackColor = System.Drawing.Color.White
        Me.c_dirx.ContextMenuStrip = Me.ContextMenuStrip1
        Me.c_dirx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_dirx.Location = New System.Drawing.Point(0, 0)
        Me.c_dirx.MinimumSize = New System.Drawing.Size(1, 1)
        Me.c_dirx.Name = "c_dirx"
        Me.c_dirx.Size = New System.Drawing.Size(744, 741)
        Me.c_dirx.TabIndex = 0
        Me.c_dirx.XnaVtrTastiera = 300.0!
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OttimizzaToolStripMenuItem, Me.RotazionetastoCentraleToolStripMenuItem, Me.TraslazionetastoCentraleToolStripMenuItem, Me.ToolStripSeparator2, Me.SalvaImmagineToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(216, 98)
        '
        'OttimizzaToolStripMenuItem
        '
        Me.OttimizzaToolStripMenuItem.Image = CType(resources.GetObject("OttimizzaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OttimizzaToolStripMenuItem.Name = "OttimizzaToolStripMenuItem"
        Me.OttimizzaToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.OttimizzaToolStripMenuItem.Text = "Ottimizza"
        '
        'RotazionetastoCentraleToolStripMenuItem
        '
        Me.RotazionetastoCentraleToolStripMenuItem.Image = CType(resources.GetObject("RotazionetastoCentraleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RotazionetastoCentraleToolStripMenuItem.Name = "RotazionetastoCentraleToolStripMenuItem"
        Me.RotazionetastoCentraleToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.RotazionetastoCentraleToolStripMenuItem.Text = "Rotazione (tasto centrale)"
        '
        'TraslazionetastoCentraleToolStripMenuItem
        '
        Me.TraslazionetastoCentraleToolStripMenuItem.Image = CType(resources.GetObject("TraslazionetastoCentraleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TraslazionetastoCentraleToolStripMenuItem.Name = "TraslazionetastoCentraleToolStripMenuItem"
        Me.TraslazionetastoCentraleToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.TraslazionetastoCentraleToolStripMenuItem.Text = "Traslazione (tasto centrale)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(212, 6)
        '
        'SalvaImmagineToolStripMenuItem
        '
        Me.SalvaImmagineToolStripMenuItem.Image = CType(resources.GetObject("SalvaImmagineToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvaImmagineToolStripMenuItem.Name = "SalvaImmagineToolStripMenuItem"
        Me.SalvaImmagineToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.SalvaImmagineToolStripMenuItem.Text = "Salva Immagine"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox5)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(748, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(132, 745)
        Me.Panel1.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 320)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(124, 50)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sfondo"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(71, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(29, 29)
        Me.Button1.TabIndex = 10
        Me.Button1.UseVisualStyleBackColor = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.Location = New System.Drawing.Point(9, 21)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(56, 18)
        Me.CheckBox2.TabIndex = 9
        Me.CheckBox2.Text = "colore"
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.Button10)
        Me.GroupBox5.Controls.Add(Me.Button11)
        Me.GroupBox5.Controls.Add(Me.Button12)
        Me.GroupBox5.Controls.Add(Me.Button13)
        Me.GroupBox5.Controls.Add(Me.Button14)
        Me.GroupBox5.Controls.Add(Me.Button15)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(2, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(124, 108)
        Me.GroupBox5.TabIndex = 11
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Vista"
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Transparent
        Me.Button10.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.Location = New System.Drawing.Point(43, 19)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(38, 38)
        Me.Button10.TabIndex = 5
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.Transparent
        Me.Button11.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.Image = CType(resources.GetObject("Button11.Image"), System.Drawing.Image)
        Me.Button11.Location = New System.Drawing.Point(82, 19)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(38, 38)
        Me.Button11.TabIndex = 4
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Transparent
        Me.Button12.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.Image = CType(resources.GetObject("Button12.Image"), System.Drawing.Image)
        Me.Button12.Location = New System.Drawing.Point(4, 19)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(38, 38)
        Me.Button12.TabIndex = 3
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.Transparent
        Me.Button13.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.Image = CType(resources.GetObject("Button13.Image"), System.Drawing.Image)
        Me.Button13.Location = New System.Drawing.Point(43, 63)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(38, 38)
        Me.Button13.TabIndex = 2
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.Transparent
        Me.Button14.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.Image = CType(resources.GetObject("Button14.Image"), System.Drawing.Image)
        Me.Button14.Location = New System.Drawing.Point(82, 63)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(38, 38)
        Me.Button14.TabIndex = 1
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.Transparent
        Me.Button15.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.Image = CType(resources.GetObject("Button15.Image"), System.Drawing.Image)
        Me.Button15.Location = New System.Drawing.Point(5, 63)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(38, 38)
        Me.Button15.TabIndex = 0
        Me.Button15.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(33, 719)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(70, 25)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "         Esci"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Button5, "Chiudi visualizzatore")
        Me.Button5.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.cb_opz)
        Me.GroupBox4.Controls.Add(Me.cb_vistaMan)
        Me.GroupBox4.Controls.Add(Me.Button4)
        Me.GroupBox4.Controls.Add(Me.Button6)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(3, 195)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(124, 125)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Mouse "
        '
        'cb_opz
        '
        Me.cb_opz.AutoSize = True
        Me.cb_opz.BackColor = System.Drawing.Color.Transparent
        Me.cb_opz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_opz.Location = New System.Drawing.Point(8, 107)
        Me.cb_opz.Name = "cb_opz"
        Me.cb_opz.Size = New System.Drawing.Size(60, 18)
        Me.cb_opz.TabIndex = 9
        Me.cb_opz.Text = "opzioni"
        Me.cb_opz.UseVisualStyleBackColor = False
        '
        'cb_vistaMan
        '
        Me.cb_vistaMan.AutoSize = True
        Me.cb_vistaMan.BackColor = System.Drawing.Color.Transparent
        Me.cb_vistaMan.Checked = True
        Me.cb_vistaMan.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_vistaMan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_vistaMan.Location = New System.Drawing.Point(8, 91)
        Me.cb_vistaMan.Name = "cb_vistaMan"
        Me.cb_vistaMan.Size = New System.Drawing.Size(83, 18)
        Me.cb_vistaMan.TabIndex = 8
        Me.cb_vistaMan.Text = "menu azioni"
        Me.cb_vistaMan.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(67, 53)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(37, 37)
        Me.Button4.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Button4, "Attiva traslazione")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Transparent
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(24, 53)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(37, 37)
        Me.Button6.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Button6, "Attiva rotazione")
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 47)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "comandi Tasto Centrale Mouse (assegnabili anche tramite ""barra spazio"")"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.cb_render)
        Me.GroupBox3.Controls.Add(Me.rb_esc_com)
        Me.GroupBox3.Controls.Add(Me.cb_par_trasp)
        Me.GroupBox3.Controls.Add(Me.rb_esc_sem)
        Me.GroupBox3.Controls.Add(Me.rb_esc_nor)
        Me.GroupBox3.Controls.Add(Me.cb_ssm)
        Me.GroupBox3.Controls.Add(Me.cb_vinP)
        Me.GroupBox3.Controls.Add(Me.cb_esc)
        Me.GroupBox3.Controls.Add(Me.cb_punt)
        Me.GroupBox3.Controls.Add(Me.cb_car_Unif)
        Me.GroupBox3.Controls.Add(Me.cb_car_Nastr)
        Me.GroupBox3.Controls.Add(Me.cb_tir_lung)
        Me.GroupBox3.Controls.Add(Me.cb_tir)
        Me.GroupBox3.Controls.Add(Me.cb_str_tr)
        Me.GroupBox3.Controls.Add(Me.cb_falda)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(3, 370)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(124, 322)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Visualizza"
        '
        'cb_render
        '
        Me.cb_render.AutoSize = True
        Me.cb_render.Enabled = False
        Me.cb_render.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_render.Location = New System.Drawing.Point(8, 233)
        Me.cb_render.Name = "cb_render"
        Me.cb_render.Size = New System.Drawing.Size(61, 18)
        Me.cb_render.TabIndex = 14
        Me.cb_render.Text = "Render"
        Me.cb_render.UseVisualStyleBackColor = True
        '
        'rb_esc_com
        '
        Me.rb_esc_com.AutoSize = True
        Me.rb_esc_com.Enabled = False
        Me.rb_esc_com.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_esc_com.Location = New System.Drawing.Point(25, 269)
        Me.rb_esc_com.Name = "rb_esc_com"
        Me.rb_esc_com.Size = New System.Drawing.Size(69, 18)
        Me.rb_esc_com.TabIndex = 13
        Me.rb_esc_com.Text = "Completo"
        Me.rb_esc_com.UseVisualStyleBackColor = True
        '
        'cb_par_trasp
        '
        Me.cb_par_trasp.AutoSize = True
        Me.cb_par_trasp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_par_trasp.Location = New System.Drawing.Point(8, 47)
        Me.cb_par_trasp.Name = "cb_par_trasp"
        Me.cb_par_trasp.Size = New System.Drawing.Size(91, 32)
        Me.cb_par_trasp.TabIndex = 12
        Me.cb_par_trasp.Text = "Trasparenza " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Paratia (ferri)"
        Me.cb_par_trasp.UseVisualStyleBackColor = True
        '
        'rb_esc_sem
        '
        Me.rb_esc_sem.AutoSize = True
        Me.rb_esc_sem.Checked = True
        Me.rb_esc_sem.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_esc_sem.Location = New System.Drawing.Point(25, 302)
        Me.rb_esc_sem.Name = "rb_esc_sem"
        Me.rb_esc_sem.Size = New System.Drawing.Size(83, 18)
        Me.rb_esc_sem.TabIndex = 11
        Me.rb_esc_sem.TabStop = True
        Me.rb_esc_sem.Text = "Semplificato"
        Me.rb_esc_sem.UseVisualStyleBackColor = True
        '
        'rb_esc_nor
        '
        Me.rb_esc_nor.AutoSize = True
        Me.rb_esc_nor.Enabled = False
        Me.rb_esc_nor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_esc_nor.Location = New System.Drawing.Point(25, 285)
        Me.rb_esc_nor.Name = "rb_esc_nor"
        Me.rb_esc_nor.Size = New System.Drawing.Size(64, 18)
        Me.rb_esc_nor.TabIndex = 10
        Me.rb_esc_nor.Text = "Normale"
        Me.rb_esc_nor.UseVisualStyleBackColor = True
        '
        'cb_ssm
        '
        Me.cb_ssm.AutoSize = True
        Me.cb_ssm.Checked = True
        Me.cb_ssm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_ssm.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_ssm.Location = New System.Drawing.Point(8, 212)
        Me.cb_ssm.Name = "cb_ssm"
        Me.cb_ssm.Size = New System.Drawing.Size(55, 18)
        Me.cb_ssm.TabIndex = 9
        Me.cb_ssm.Text = "Sisma"
        Me.cb_ssm.UseVisualStyleBackColor = True
        '
        'cb_vinP
        '
        Me.cb_vinP.AutoSize = True
        Me.cb_vinP.Checked = True
        Me.cb_vinP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_vinP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_vinP.Location = New System.Drawing.Point(8, 192)
        Me.cb_vinP.Name = "cb_vinP"
        Me.cb_vinP.Size = New System.Drawing.Size(109, 18)
        Me.cb_vinP.TabIndex = 8
        Me.cb_vinP.Text = "Vincoli Posticipati"
        Me.cb_vinP.UseVisualStyleBackColor = True
        '
        'cb_esc
        '
        Me.cb_esc.AutoSize = True
        Me.cb_esc.Checked = True
        Me.cb_esc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_esc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_esc.Location = New System.Drawing.Point(8, 252)
        Me.cb_esc.Name = "cb_esc"
        Me.cb_esc.Size = New System.Drawing.Size(81, 18)
        Me.cb_esc.TabIndex = 7
        Me.cb_esc.Text = "Escavatore"
        Me.cb_esc.UseVisualStyleBackColor = True
        '
        'cb_punt
        '
        Me.cb_punt.AutoSize = True
        Me.cb_punt.Checked = True
        Me.cb_punt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_punt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_punt.Location = New System.Drawing.Point(8, 132)
        Me.cb_punt.Name = "cb_punt"
        Me.cb_punt.Size = New System.Drawing.Size(61, 18)
        Me.cb_punt.TabIndex = 6
        Me.cb_punt.Text = "Puntoni"
        Me.cb_punt.UseVisualStyleBackColor = True
        '
        'cb_car_Unif
        '
        Me.cb_car_Unif.AutoSize = True
        Me.cb_car_Unif.Checked = True
        Me.cb_car_Unif.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_car_Unif.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_car_Unif.Location = New System.Drawing.Point(8, 172)
        Me.cb_car_Unif.Name = "cb_car_Unif"
        Me.cb_car_Unif.Size = New System.Drawing.Size(101, 18)
        Me.cb_car_Unif.TabIndex = 5
        Me.cb_car_Unif.Text = "Carichi Uniformi"
        Me.cb_car_Unif.UseVisualStyleBackColor = True
        '
        'cb_car_Nastr
        '
        Me.cb_car_Nastr.AutoSize = True
        Me.cb_car_Nastr.Checked = True
        Me.cb_car_Nastr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_car_Nastr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_car_Nastr.Location = New System.Drawing.Point(8, 152)
        Me.cb_car_Nastr.Name = "cb_car_Nastr"
        Me.cb_car_Nastr.Size = New System.Drawing.Size(117, 18)
        Me.cb_car_Nastr.TabIndex = 4
        Me.cb_car_Nastr.Text = "Carichi Nastriformi "
        Me.cb_car_Nastr.UseVisualStyleBackColor = True
        '
        'cb_tir_lung
        '
        Me.cb_tir_lung.AutoSize = True
        Me.cb_tir_lung.Checked = True
        Me.cb_tir_lung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_tir_lung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_tir_lung.Location = New System.Drawing.Point(25, 112)
        Me.cb_tir_lung.Name = "cb_tir_lung"
        Me.cb_tir_lung.Size = New System.Drawing.Size(92, 18)
        Me.cb_tir_lung.TabIndex = 3
        Me.cb_tir_lung.Text = "lugh. effettiva"
        Me.cb_tir_lung.UseVisualStyleBackColor = True
        '
        'cb_tir
        '
        Me.cb_tir.AutoSize = True
        Me.cb_tir.Checked = True
        Me.cb_tir.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_tir.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_tir.Location = New System.Drawing.Point(8, 96)
        Me.cb_tir.Name = "cb_tir"
        Me.cb_tir.Size = New System.Drawing.Size(55, 18)
        Me.cb_tir.TabIndex = 2
        Me.cb_tir.Text = "Tiranti"
        Me.cb_tir.UseVisualStyleBackColor = True
        '
        'cb_str_tr
        '
        Me.cb_str_tr.AutoSize = True
        Me.cb_str_tr.Checked = True
        Me.cb_str_tr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_str_tr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_str_tr.Location = New System.Drawing.Point(7, 18)
        Me.cb_str_tr.Name = "cb_str_tr"
        Me.cb_str_tr.Size = New System.Drawing.Size(91, 32)
        Me.cb_str_tr.TabIndex = 1
        Me.cb_str_tr.Text = "Trasparenza " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Terreno"
        Me.cb_str_tr.UseVisualStyleBackColor = True
        '
        'cb_falda
        '
        Me.cb_falda.AutoSize = True
        Me.cb_falda.Checked = True
        Me.cb_falda.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_falda.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_falda.Location = New System.Drawing.Point(8, 77)
        Me.cb_falda.Name = "cb_falda"
        Me.cb_falda.Size = New System.Drawing.Size(52, 18)
        Me.cb_falda.TabIndex = 0
        Me.cb_falda.Text = "Falda"
        Me.cb_falda.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.bt_stepSx)
        Me.GroupBox1.Controls.Add(Me.cb_step)
        Me.GroupBox1.Controls.Add(Me.bt_stepDx)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 112)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(124, 82)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Selezione STEP"
        '
        'bt_stepSx
        '
        Me.bt_stepSx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_stepSx.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_stepSx.Image = CType(resources.GetObject("bt_stepSx.Image"), System.Drawing.Image)
        Me.bt_stepSx.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.bt_stepSx.Location = New System.Drawing.Point(27, 47)
        Me.bt_stepSx.Name = "bt_stepSx"
        Me.bt_stepSx.Size = New System.Drawing.Size(25, 25)
        Me.bt_stepSx.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.bt_stepSx, "Visualizza STEP precedente")
        '
        'cb_step
        '
        Me.cb_step.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_step.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_step.FormattingEnabled = True
        Me.cb_step.Location = New System.Drawing.Point(10, 22)
        Me.cb_step.Name = "cb_step"
        Me.cb_step.Size = New System.Drawing.Size(104, 22)
        Me.cb_step.TabIndex = 2
        '
        'bt_stepDx
        '
        Me.bt_stepDx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_stepDx.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_stepDx.Image = CType(resources.GetObject("bt_stepDx.Image"), System.Drawing.Image)
        Me.bt_stepDx.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.bt_stepDx.Location = New System.Drawing.Point(57, 47)
        Me.bt_stepDx.Name = "bt_stepDx"
        Me.bt_stepDx.Size = New System.Drawing.Size(25, 25)
        Me.bt_stepDx.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.bt_stepDx, "Visualizza STEP successivo")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripSeparator4, Me.ToolStripButton3, Me.ToolStripSeparator3, Me.ToolStripButton2})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(93, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Apri file (.prt)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Contatti"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 50
        '
        'Principale
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(880, 794)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Principale"
        Me.Text = "IS Paratie - 3D"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

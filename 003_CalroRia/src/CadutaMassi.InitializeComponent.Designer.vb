Partial Class CadutaMassi
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CadutaMassi))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cad_cm = New MideVan.CtrMiniCad()
        Me.menu_mouse = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OttimizzaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AvviaAnalisiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnimazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RidisegnaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalvaDisegnoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvadxfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvadxfproToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CtrPancolonna_dati = New MideVan.CtrPanColonna()
        Me.CtrPanTendina_terreno = New MideVan.CtrPanTendina()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.CtrGri_TipTer = New MideVan.CtrGriStringhe()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CtrPanTendina_profilo = New MideVan.CtrPanTendina()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.num_cspro = New MideVan.CtrNumero()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.bt_scapro = New System.Windows.Forms.Button()
        Me.bt_invpro = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.CtrGri_vers = New MideVan.CtrGriStringhe()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CtrPanTendina_masso = New MideVan.CtrPanTendina()
        Me.c_M_Di_sdv = New MideVan.CtrNumero()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.c_M_Di = New MideVan.CtrNumero()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.c_M_Vv_sdv = New MideVan.CtrNumero()
        Me.c_M_Vh_sdv = New MideVan.CtrNumero()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.c_M_num = New MideVan.CtrNumero()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.c_M_P = New MideVan.CtrNumero()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.c_M_Vv = New MideVan.CtrNumero()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.c_M_Vh = New MideVan.CtrNumero()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_M_xi = New MideVan.CtrNumero()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.c_M_yi = New MideVan.CtrNumero()
        Me.cb_disg_puntiforme = New System.Windows.Forms.CheckBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.c_M_x = New MideVan.CtrNumero()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.c_M_y = New MideVan.CtrNumero()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CtrPanTendina_barriere = New MideVan.CtrPanTendina()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.c_bar_De_sdv = New MideVan.CtrNumero()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.c_bar_De = New MideVan.CtrNumero()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.c_bar_Rt_sdv = New MideVan.CtrNumero()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.c_bar_Rn_sdv = New MideVan.CtrNumero()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.c_bar_Rt = New MideVan.CtrNumero()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_bar_Rn = New MideVan.CtrNumero()
        Me.rb_bar_tipo_2 = New System.Windows.Forms.RadioButton()
        Me.rb_bar_tipo_1 = New System.Windows.Forms.RadioButton()
        Me.rb_bar_tipo_0 = New System.Windows.Forms.RadioButton()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CtrGri_bar = New MideVan.CtrGriStringhe()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.rb_dtra_dori = New System.Windows.Forms.RadioButton()
        Me.rb_dtra_vel = New System.Windows.Forms.RadioButton()
        Me.rb_dtra_ene = New System.Windows.Forms.RadioButton()
        Me.rb_dtra_null = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.c_ris_scivXvel = New MideVan.CtrNumero()
        Me.c_ris_scivXdis = New MideVan.CtrNumero()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.c_ris_scivXtem = New MideVan.CtrNumero()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cb_ris_nuMas = New System.Windows.Forms.CheckBox()
        Me.cb_ris_alPro = New System.Windows.Forms.CheckBox()
        Me.cb_ris_velo = New System.Windows.Forms.CheckBox()
        Me.cb_ris_enCin = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rb_ris_stopXentrambi = New System.Windows.Forms.RadioButton()
        Me.rb_ris_stopXvel = New System.Windows.Forms.RadioButton()
        Me.c_ris_stopXvel = New MideVan.CtrNumero()
        Me.c_ris_stopXen = New MideVan.CtrNumero()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.rb_ris_stopXen = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rb_ris_scartoFis = New System.Windows.Forms.RadioButton()
        Me.rb_ris_scartoAle = New System.Windows.Forms.RadioButton()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cb_audio = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.c_rall = New MideVan.CtrNumero()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cb_traiett = New System.Windows.Forms.CheckBox()
        Me.lb_col_traMin = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.lb_col_traMed = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.lb_col_traMax = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.lb_col_enerMin = New System.Windows.Forms.Label()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.lb_col_enerMed = New System.Windows.Forms.Label()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.lb_col_enerMax = New System.Windows.Forms.Label()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.cb_quoFron = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cb_carter = New System.Windows.Forms.CheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lb_col_bar = New System.Windows.Forms.Label()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.lb_col_sfondo = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.cb_coordVert = New System.Windows.Forms.CheckBox()
        Me.cb_numVert = New System.Windows.Forms.CheckBox()
        Me.cb_griglia = New System.Windows.Forms.CheckBox()
        Me.c_gri_dy = New MideVan.CtrNumero()
        Me.cb_spostVert = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.c_gri_dx = New MideVan.CtrNumero()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.c_cmd_coda = New MideVan.AppCodaComandi(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.rb_ris_scartoNul = New System.Windows.Forms.RadioButton()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cad_cm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.menu_mouse.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.CtrPancolonna_dati.SuspendLayout()
        Me.CtrPanTendina_terreno.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.CtrPanTendina_profilo.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.CtrPanTendina_masso.SuspendLayout()
        Me.CtrPanTendina_barriere.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SplitContainer1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(976, 774)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(976, 798)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(976, 774)
        Me.SplitContainer1.SplitterDistance = 626
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.cad_cm)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(626, 774)
        Me.Panel1.TabIndex = 0
        '
        'cad_cm
        '
        Me.cad_cm.AllowDrop = True
        Me.cad_cm.BackColor = System.Drawing.Color.White
        Me.cad_cm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cad_cm.CadDisegnoSpessoreMassimo = 100.0!
        Me.cad_cm.CadMarginiColoreSfondo = System.Drawing.SystemColors.ControlLight
        Me.cad_cm.CadMarginiPixel = 15
        Me.cad_cm.CadModoMargini = MideVan.CtrMiniCad.ModoMargini.Elementi
        Me.cad_cm.CadNodiAttivi = True
        Me.cad_cm.CadNodiDistanza = 15
        Me.cad_cm.CadSoloLimitiTZ = False
        Me.cad_cm.CadTrappolaDistanza = 15
        Me.cad_cm.ContextMenuStrip = Me.menu_mouse
        Me.cad_cm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cad_cm.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cad_cm.Location = New System.Drawing.Point(0, 0)
        Me.cad_cm.Margin = New System.Windows.Forms.Padding(4)
        Me.cad_cm.Name = "cad_cm"
        Me.cad_cm.Size = New System.Drawing.Size(622, 770)
        Me.cad_cm.TabIndex = 2
        '
        'menu_mouse
        '
        Me.menu_mouse.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OttimizzaToolStripMenuItem, Me.ToolStripSeparator3, Me.AvviaAnalisiToolStripMenuItem, Me.AnimazioneToolStripMenuItem, Me.ToolStripSeparator2, Me.RidisegnaToolStripMenuItem, Me.ToolStripSeparator1, Me.SalvaDisegnoToolStripMenuItem, Me.SalvadxfToolStripMenuItem, Me.SalvadxfproToolStripMenuItem})
        Me.menu_mouse.Name = "ContextMenuStrip1"
        Me.menu_mouse.Size = New System.Drawing.Size(180, 176)
        '
        'OttimizzaToolStripMenuItem
        '
        Me.OttimizzaToolStripMenuItem.Image = CType(resources.GetObject("OttimizzaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OttimizzaToolStripMenuItem.Name = "OttimizzaToolStripMenuItem"
        Me.OttimizzaToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OttimizzaToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.OttimizzaToolStripMenuItem.Text = "Ottimizza"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(176, 6)
        '
        'AvviaAnalisiToolStripMenuItem
        '
        Me.AvviaAnalisiToolStripMenuItem.Image = CType(resources.GetObject("AvviaAnalisiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AvviaAnalisiToolStripMenuItem.Name = "AvviaAnalisiToolStripMenuItem"
        Me.AvviaAnalisiToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.AvviaAnalisiToolStripMenuItem.Text = "Avvia Analisi"
        '
        'AnimazioneToolStripMenuItem
        '
        Me.AnimazioneToolStripMenuItem.Image = CType(resources.GetObject("AnimazioneToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnimazioneToolStripMenuItem.Name = "AnimazioneToolStripMenuItem"
        Me.AnimazioneToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.AnimazioneToolStripMenuItem.Text = "Animazione"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(176, 6)
        '
        'RidisegnaToolStripMenuItem
        '
        Me.RidisegnaToolStripMenuItem.Image = CType(resources.GetObject("RidisegnaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RidisegnaToolStripMenuItem.Name = "RidisegnaToolStripMenuItem"
        Me.RidisegnaToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.RidisegnaToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.RidisegnaToolStripMenuItem.Text = "Ridisegna"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(176, 6)
        '
        'SalvaDisegnoToolStripMenuItem
        '
        Me.SalvaDisegnoToolStripMenuItem.Image = CType(resources.GetObject("SalvaDisegnoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvaDisegnoToolStripMenuItem.Name = "SalvaDisegnoToolStripMenuItem"
        Me.SalvaDisegnoToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.SalvaDisegnoToolStripMenuItem.Text = "Salva Disegno"
        '
        'SalvadxfToolStripMenuItem
        '
        Me.SalvadxfToolStripMenuItem.Image = CType(resources.GetObject("SalvadxfToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvadxfToolStripMenuItem.Name = "SalvadxfToolStripMenuItem"
        Me.SalvadxfToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.SalvadxfToolStripMenuItem.Text = "Salva "".dxf"" (tutto)"
        '
        'SalvadxfproToolStripMenuItem
        '
        Me.SalvadxfproToolStripMenuItem.Image = CType(resources.GetObject("SalvadxfproToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvadxfproToolStripMenuItem.Name = "SalvadxfproToolStripMenuItem"
        Me.SalvadxfproToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.SalvadxfproToolStripMenuItem.Text = "Salva "".dxf"" (profilo)"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(346, 774)
        Me.Panel2.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(344, 772)
        Me.TabControl1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.CtrPancolonna_dati)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(336, 745)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Dati"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CtrPancolonna_dati
        '
        Me.CtrPancolonna_dati.AutoSize = True
        Me.CtrPancolonna_dati.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPancolonna_dati.Controls.Add(Me.CtrPanTendina_terreno)
        Me.CtrPancolonna_dati.Controls.Add(Me.CtrPanTendina_profilo)
        Me.CtrPancolonna_dati.Controls.Add(Me.CtrPanTendina_masso)
        Me.CtrPancolonna_dati.Controls.Add(Me.CtrPanTendina_barriere)
        Me.CtrPancolonna_dati.Location = New System.Drawing.Point(3, 3)
        Me.CtrPancolonna_dati.Name = "CtrPancolonna_dati"
        Me.CtrPancolonna_dati.Size = New System.Drawing.Size(315, 904)
        Me.CtrPancolonna_dati.TabIndex = 14
        '
        'CtrPanTendina_terreno
        '
        Me.CtrPanTendina_terreno.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_terreno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrPanTendina_terreno.Controls.Add(Me.Panel3)
        Me.CtrPanTendina_terreno.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrPanTendina_terreno.Location = New System.Drawing.Point(3, 3)
        Me.CtrPanTendina_terreno.Name = "CtrPanTendina_terreno"
        Me.CtrPanTendina_terreno.PanColoreSfondo0 = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_terreno.PanColoreSfondo1 = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_terreno.PanColoreSfondoTitolo0 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CtrPanTendina_terreno.PanColoreSfondoTitolo1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CtrPanTendina_terreno.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.CtrPanTendina_terreno.PanImmagine = Nothing
        Me.CtrPanTendina_terreno.PanTitolo = "  Tipo Terreno"
        Me.CtrPanTendina_terreno.Size = New System.Drawing.Size(309, 212)
        Me.CtrPanTendina_terreno.TabIndex = 7
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.CtrGri_TipTer)
        Me.Panel3.Controls.Add(Me.Button3)
        Me.Panel3.Controls.Add(Me.Button4)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 20)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(307, 190)
        Me.Panel3.TabIndex = 3
        '
        'CtrGri_TipTer
        '
        Me.CtrGri_TipTer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtrGri_TipTer.AutoScroll = True
        Me.CtrGri_TipTer.AutoScrollMinSize = New System.Drawing.Size(21, 21)
        Me.CtrGri_TipTer.BackColor = System.Drawing.SystemColors.Window
        Me.CtrGri_TipTer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrGri_TipTer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrGri_TipTer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtrGri_TipTer.GriSegnala = MideVan.CtrGriStringhe.TabTipoSegnalazione.Cella
        Me.CtrGri_TipTer.GriTitoloColLar = 20
        Me.CtrGri_TipTer.Location = New System.Drawing.Point(3, 3)
        Me.CtrGri_TipTer.Name = "CtrGri_TipTer"
        Me.CtrGri_TipTer.Size = New System.Drawing.Size(301, 156)
        Me.CtrGri_TipTer.TabIndex = 86
        '
        'Button3
        '
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button3.Location = New System.Drawing.Point(2, 161)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 25)
        Me.Button3.TabIndex = 88
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button4.Location = New System.Drawing.Point(27, 161)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(25, 25)
        Me.Button4.TabIndex = 89
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(53, 168)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 12)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "(aggiungi/elimina  tipi terreno)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CtrPanTendina_profilo
        '
        Me.CtrPanTendina_profilo.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_profilo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrPanTendina_profilo.Controls.Add(Me.Panel5)
        Me.CtrPanTendina_profilo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrPanTendina_profilo.Location = New System.Drawing.Point(3, 221)
        Me.CtrPanTendina_profilo.Name = "CtrPanTendina_profilo"
        Me.CtrPanTendina_profilo.PanColoreSfondo0 = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_profilo.PanColoreSfondo1 = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_profilo.PanColoreSfondoTitolo0 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CtrPanTendina_profilo.PanColoreSfondoTitolo1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CtrPanTendina_profilo.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.CtrPanTendina_profilo.PanImmagine = Nothing
        Me.CtrPanTendina_profilo.PanTitolo = "  Profilo"
        Me.CtrPanTendina_profilo.Size = New System.Drawing.Size(309, 224)
        Me.CtrPanTendina_profilo.TabIndex = 9
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.num_cspro)
        Me.Panel5.Controls.Add(Me.Label29)
        Me.Panel5.Controls.Add(Me.Label28)
        Me.Panel5.Controls.Add(Me.bt_scapro)
        Me.Panel5.Controls.Add(Me.bt_invpro)
        Me.Panel5.Controls.Add(Me.Button17)
        Me.Panel5.Controls.Add(Me.CtrGri_vers)
        Me.Panel5.Controls.Add(Me.Button1)
        Me.Panel5.Controls.Add(Me.Button2)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 20)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(307, 202)
        Me.Panel5.TabIndex = 3
        '
        'num_cspro
        '
        Me.num_cspro.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_cspro.ForeColor = System.Drawing.Color.Black
        Me.num_cspro.Location = New System.Drawing.Point(175, 176)
        Me.num_cspro.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.num_cspro.Name = "num_cspro"
        Me.num_cspro.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.a_Nessuna, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.num_cspro.NumValore = 1.0R
        Me.num_cspro.Size = New System.Drawing.Size(34, 20)
        Me.num_cspro.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.num_cspro, "Moltiplica le coordinate del profilo per il coefficiente di scala indicato.")
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(216, 179)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(88, 12)
        Me.Label29.TabIndex = 90
        Me.Label29.Text = "(scala coord vertici)"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label29, "Moltiplica le coordinate del profilo per il coefficiente di scala indicato.")
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(33, 179)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(94, 12)
        Me.Label28.TabIndex = 89
        Me.Label28.Text = "(inverti ordine vertici)"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label28, "Inverte l'ordine delle coordinate dei vertici del profilo.")
        '
        'bt_scapro
        '
        Me.bt_scapro.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_scapro.Image = CType(resources.GetObject("bt_scapro.Image"), System.Drawing.Image)
        Me.bt_scapro.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.bt_scapro.Location = New System.Drawing.Point(144, 174)
        Me.bt_scapro.Name = "bt_scapro"
        Me.bt_scapro.Size = New System.Drawing.Size(25, 25)
        Me.bt_scapro.TabIndex = 88
        Me.ToolTip1.SetToolTip(Me.bt_scapro, "Moltiplica le coordinate del profilo per il coefficiente di scala indicato.")
        Me.bt_scapro.UseVisualStyleBackColor = False
        '
        'bt_invpro
        '
        Me.bt_invpro.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.bt_invpro.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_invpro.Image = CType(resources.GetObject("bt_invpro.Image"), System.Drawing.Image)
        Me.bt_invpro.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.bt_invpro.Location = New System.Drawing.Point(2, 174)
        Me.bt_invpro.Name = "bt_invpro"
        Me.bt_invpro.Size = New System.Drawing.Size(25, 25)
        Me.bt_invpro.TabIndex = 87
        Me.ToolTip1.SetToolTip(Me.bt_invpro, "Inverte l'ordine delle coordinate dei vertici del profilo.")
        Me.bt_invpro.UseVisualStyleBackColor = False
        '
        'Button17
        '
        Me.Button17.Image = CType(resources.GetObject("Button17.Image"), System.Drawing.Image)
        Me.Button17.Location = New System.Drawing.Point(279, 143)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(25, 25)
        Me.Button17.TabIndex = 86
        Me.ToolTip1.SetToolTip(Me.Button17, "importa da dxf")
        Me.Button17.UseVisualStyleBackColor = True
        '
        'CtrGri_vers
        '
        Me.CtrGri_vers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtrGri_vers.AutoScroll = True
        Me.CtrGri_vers.AutoScrollMinSize = New System.Drawing.Size(21, 21)
        Me.CtrGri_vers.BackColor = System.Drawing.SystemColors.Window
        Me.CtrGri_vers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrGri_vers.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrGri_vers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtrGri_vers.GriSegnala = MideVan.CtrGriStringhe.TabTipoSegnalazione.Cella
        Me.CtrGri_vers.GriTitoloColLar = 20
        Me.CtrGri_vers.Location = New System.Drawing.Point(3, 3)
        Me.CtrGri_vers.Name = "CtrGri_vers"
        Me.CtrGri_vers.Size = New System.Drawing.Size(301, 138)
        Me.CtrGri_vers.TabIndex = 78
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button1.Location = New System.Drawing.Point(2, 143)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 25)
        Me.Button1.TabIndex = 83
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button2.Location = New System.Drawing.Point(27, 143)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 25)
        Me.Button2.TabIndex = 84
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(53, 150)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 12)
        Me.Label2.TabIndex = 85
        Me.Label2.Text = "(aggiungi/elimina  vertici profilo)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CtrPanTendina_masso
        '
        Me.CtrPanTendina_masso.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_masso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_Di_sdv)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label12)
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_Di)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label24)
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_Vv_sdv)
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_Vh_sdv)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label14)
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_num)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label9)
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_P)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label8)
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_Vv)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label7)
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_Vh)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label6)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label3)
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_xi)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label5)
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_yi)
        Me.CtrPanTendina_masso.Controls.Add(Me.cb_disg_puntiforme)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label89)
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_x)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label90)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label91)
        Me.CtrPanTendina_masso.Controls.Add(Me.c_M_y)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label16)
        Me.CtrPanTendina_masso.Controls.Add(Me.Label15)
        Me.CtrPanTendina_masso.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrPanTendina_masso.Location = New System.Drawing.Point(3, 451)
        Me.CtrPanTendina_masso.Name = "CtrPanTendina_masso"
        Me.CtrPanTendina_masso.PanColoreSfondo0 = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_masso.PanColoreSfondo1 = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_masso.PanColoreSfondoTitolo0 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CtrPanTendina_masso.PanColoreSfondoTitolo1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CtrPanTendina_masso.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.CtrPanTendina_masso.PanImmagine = Nothing
        Me.CtrPanTendina_masso.PanTitolo = "  Masso"
        Me.CtrPanTendina_masso.Size = New System.Drawing.Size(309, 164)
        Me.CtrPanTendina_masso.TabIndex = 8
        '
        'c_M_Di_sdv
        '
        Me.c_M_Di_sdv.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_Di_sdv.ForeColor = System.Drawing.Color.Black
        Me.c_M_Di_sdv.Location = New System.Drawing.Point(226, 98)
        Me.c_M_Di_sdv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_Di_sdv.Name = "c_M_Di_sdv"
        Me.c_M_Di_sdv.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.c_Cinematica, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_Di_sdv.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_M_Di_sdv.Size = New System.Drawing.Size(55, 20)
        Me.c_M_Di_sdv.TabIndex = 91
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(119, 101)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 14)
        Me.Label12.TabIndex = 90
        Me.Label12.Text = "D ="
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_M_Di
        '
        Me.c_M_Di.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_Di.ForeColor = System.Drawing.Color.Black
        Me.c_M_Di.Location = New System.Drawing.Point(151, 98)
        Me.c_M_Di.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_Di.Name = "c_M_Di"
        Me.c_M_Di.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.c_Cinematica, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_Di.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_M_Di.Size = New System.Drawing.Size(58, 20)
        Me.c_M_Di.TabIndex = 89
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(205, 100)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(20, 14)
        Me.Label24.TabIndex = 92
        Me.Label24.Text = "±"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_M_Vv_sdv
        '
        Me.c_M_Vv_sdv.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_Vv_sdv.ForeColor = System.Drawing.Color.Black
        Me.c_M_Vv_sdv.Location = New System.Drawing.Point(226, 79)
        Me.c_M_Vv_sdv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_Vv_sdv.Name = "c_M_Vv_sdv"
        Me.c_M_Vv_sdv.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.m_Velocita, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_Vv_sdv.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_M_Vv_sdv.Size = New System.Drawing.Size(55, 20)
        Me.c_M_Vv_sdv.TabIndex = 87
        '
        'c_M_Vh_sdv
        '
        Me.c_M_Vh_sdv.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_Vh_sdv.ForeColor = System.Drawing.Color.Black
        Me.c_M_Vh_sdv.Location = New System.Drawing.Point(226, 60)
        Me.c_M_Vh_sdv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_Vh_sdv.Name = "c_M_Vh_sdv"
        Me.c_M_Vh_sdv.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.m_Velocita, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_Vh_sdv.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_M_Vh_sdv.Size = New System.Drawing.Size(55, 20)
        Me.c_M_Vh_sdv.TabIndex = 85
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(152, 142)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 14)
        Me.Label14.TabIndex = 84
        Me.Label14.Text = "n° di massi ="
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_M_num
        '
        Me.c_M_num.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_num.ForeColor = System.Drawing.Color.Black
        Me.c_M_num.Location = New System.Drawing.Point(240, 139)
        Me.c_M_num.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_num.Name = "c_M_num"
        Me.c_M_num.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.a_Nessuna, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_num.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_M_num.Size = New System.Drawing.Size(42, 20)
        Me.c_M_num.TabIndex = 83
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(99, 122)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 14)
        Me.Label9.TabIndex = 82
        Me.Label9.Text = "peso vol. ="
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_M_P
        '
        Me.c_M_P.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_P.ForeColor = System.Drawing.Color.Black
        Me.c_M_P.Location = New System.Drawing.Point(175, 119)
        Me.c_M_P.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_P.Name = "c_M_P"
        Me.c_M_P.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.p_PesoVolMassa, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_P.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_M_P.Size = New System.Drawing.Size(106, 20)
        Me.c_M_P.TabIndex = 81
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(119, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 14)
        Me.Label8.TabIndex = 80
        Me.Label8.Text = "Vv ="
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_M_Vv
        '
        Me.c_M_Vv.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_Vv.ForeColor = System.Drawing.Color.Black
        Me.c_M_Vv.Location = New System.Drawing.Point(151, 79)
        Me.c_M_Vv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_Vv.Name = "c_M_Vv"
        Me.c_M_Vv.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.m_Velocita, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_Vv.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_M_Vv.Size = New System.Drawing.Size(58, 20)
        Me.c_M_Vv.TabIndex = 79
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(119, 63)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 14)
        Me.Label7.TabIndex = 78
        Me.Label7.Text = "Vh ="
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_M_Vh
        '
        Me.c_M_Vh.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_Vh.ForeColor = System.Drawing.Color.Black
        Me.c_M_Vh.Location = New System.Drawing.Point(151, 60)
        Me.c_M_Vh.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_Vh.Name = "c_M_Vh"
        Me.c_M_Vh.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.m_Velocita, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_Vh.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_M_Vh.Size = New System.Drawing.Size(58, 20)
        Me.c_M_Vh.TabIndex = 77
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(123, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(103, 17)
        Me.Label6.TabIndex = 76
        Me.Label6.Text = "(dati per cinematismo)"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(-4, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 14)
        Me.Label3.TabIndex = 73
        Me.Label3.Text = "Xi ="
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_M_xi
        '
        Me.c_M_xi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_xi.ForeColor = System.Drawing.Color.Black
        Me.c_M_xi.Location = New System.Drawing.Point(28, 102)
        Me.c_M_xi.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_xi.Name = "c_M_xi"
        Me.c_M_xi.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.c_Cinematica, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_xi.Size = New System.Drawing.Size(48, 20)
        Me.c_M_xi.TabIndex = 72
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(-5, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 14)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Yi ="
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_M_yi
        '
        Me.c_M_yi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_yi.ForeColor = System.Drawing.Color.Black
        Me.c_M_yi.Location = New System.Drawing.Point(28, 121)
        Me.c_M_yi.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_yi.Name = "c_M_yi"
        Me.c_M_yi.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.c_Cinematica, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_yi.Size = New System.Drawing.Size(48, 20)
        Me.c_M_yi.TabIndex = 74
        '
        'cb_disg_puntiforme
        '
        Me.cb_disg_puntiforme.Checked = True
        Me.cb_disg_puntiforme.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_disg_puntiforme.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_disg_puntiforme.Location = New System.Drawing.Point(3, 26)
        Me.cb_disg_puntiforme.Name = "cb_disg_puntiforme"
        Me.cb_disg_puntiforme.Size = New System.Drawing.Size(140, 17)
        Me.cb_disg_puntiforme.TabIndex = 71
        Me.cb_disg_puntiforme.Text = "disgaggio puntiforme"
        Me.cb_disg_puntiforme.UseVisualStyleBackColor = True
        '
        'Label89
        '
        Me.Label89.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.Location = New System.Drawing.Point(-4, 63)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(31, 14)
        Me.Label89.TabIndex = 66
        Me.Label89.Text = "X ="
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_M_x
        '
        Me.c_M_x.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_x.ForeColor = System.Drawing.Color.Black
        Me.c_M_x.Location = New System.Drawing.Point(28, 60)
        Me.c_M_x.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_x.Name = "c_M_x"
        Me.c_M_x.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.c_Cinematica, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_x.Size = New System.Drawing.Size(48, 20)
        Me.c_M_x.TabIndex = 65
        '
        'Label90
        '
        Me.Label90.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.Location = New System.Drawing.Point(3, 46)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(105, 17)
        Me.Label90.TabIndex = 67
        Me.Label90.Text = "(punto disgaggio massi)"
        '
        'Label91
        '
        Me.Label91.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.Location = New System.Drawing.Point(-5, 82)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(32, 14)
        Me.Label91.TabIndex = 69
        Me.Label91.Text = "Y ="
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_M_y
        '
        Me.c_M_y.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_M_y.ForeColor = System.Drawing.Color.Black
        Me.c_M_y.Location = New System.Drawing.Point(28, 79)
        Me.c_M_y.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_M_y.Name = "c_M_y"
        Me.c_M_y.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.c_Cinematica, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_M_y.Size = New System.Drawing.Size(48, 20)
        Me.c_M_y.TabIndex = 68
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(205, 81)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(20, 14)
        Me.Label16.TabIndex = 88
        Me.Label16.Text = "±"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(205, 63)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(20, 14)
        Me.Label15.TabIndex = 86
        Me.Label15.Text = "±"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CtrPanTendina_barriere
        '
        Me.CtrPanTendina_barriere.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_barriere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrPanTendina_barriere.Controls.Add(Me.Panel6)
        Me.CtrPanTendina_barriere.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrPanTendina_barriere.Location = New System.Drawing.Point(3, 621)
        Me.CtrPanTendina_barriere.Name = "CtrPanTendina_barriere"
        Me.CtrPanTendina_barriere.PanColoreSfondo0 = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_barriere.PanColoreSfondo1 = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CtrPanTendina_barriere.PanColoreSfondoTitolo0 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CtrPanTendina_barriere.PanColoreSfondoTitolo1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CtrPanTendina_barriere.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.CtrPanTendina_barriere.PanImmagine = Nothing
        Me.CtrPanTendina_barriere.PanTitolo = "  Barriere"
        Me.CtrPanTendina_barriere.Size = New System.Drawing.Size(309, 280)
        Me.CtrPanTendina_barriere.TabIndex = 10
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label30)
        Me.Panel6.Controls.Add(Me.c_bar_De_sdv)
        Me.Panel6.Controls.Add(Me.Label31)
        Me.Panel6.Controls.Add(Me.c_bar_De)
        Me.Panel6.Controls.Add(Me.Label19)
        Me.Panel6.Controls.Add(Me.c_bar_Rt_sdv)
        Me.Panel6.Controls.Add(Me.Label20)
        Me.Panel6.Controls.Add(Me.c_bar_Rn_sdv)
        Me.Panel6.Controls.Add(Me.Label17)
        Me.Panel6.Controls.Add(Me.c_bar_Rt)
        Me.Panel6.Controls.Add(Me.Label1)
        Me.Panel6.Controls.Add(Me.c_bar_Rn)
        Me.Panel6.Controls.Add(Me.rb_bar_tipo_2)
        Me.Panel6.Controls.Add(Me.rb_bar_tipo_1)
        Me.Panel6.Controls.Add(Me.rb_bar_tipo_0)
        Me.Panel6.Controls.Add(Me.Button8)
        Me.Panel6.Controls.Add(Me.Button9)
        Me.Panel6.Controls.Add(Me.Label13)
        Me.Panel6.Controls.Add(Me.CtrGri_bar)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 20)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(307, 258)
        Me.Panel6.TabIndex = 3
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(193, 237)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(36, 14)
        Me.Label30.TabIndex = 104
        Me.Label30.Text = "sdv ="
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_bar_De_sdv
        '
        Me.c_bar_De_sdv.Enabled = False
        Me.c_bar_De_sdv.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_bar_De_sdv.ForeColor = System.Drawing.Color.Black
        Me.c_bar_De_sdv.Location = New System.Drawing.Point(231, 234)
        Me.c_bar_De_sdv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_bar_De_sdv.Name = "c_bar_De_sdv"
        Me.c_bar_De_sdv.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.a_Nessuna, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_bar_De_sdv.Size = New System.Drawing.Size(43, 20)
        Me.c_bar_De_sdv.TabIndex = 103
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(102, 237)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(43, 14)
        Me.Label31.TabIndex = 102
        Me.Label31.Text = "Delta ="
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_bar_De
        '
        Me.c_bar_De.Enabled = False
        Me.c_bar_De.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_bar_De.ForeColor = System.Drawing.Color.Black
        Me.c_bar_De.Location = New System.Drawing.Point(148, 234)
        Me.c_bar_De.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_bar_De.Name = "c_bar_De"
        Me.c_bar_De.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.a_Nessuna, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_bar_De.Size = New System.Drawing.Size(43, 20)
        Me.c_bar_De.TabIndex = 101
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(193, 217)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(36, 14)
        Me.Label19.TabIndex = 100
        Me.Label19.Text = "sdv ="
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_bar_Rt_sdv
        '
        Me.c_bar_Rt_sdv.Enabled = False
        Me.c_bar_Rt_sdv.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_bar_Rt_sdv.ForeColor = System.Drawing.Color.Black
        Me.c_bar_Rt_sdv.Location = New System.Drawing.Point(231, 214)
        Me.c_bar_Rt_sdv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_bar_Rt_sdv.Name = "c_bar_Rt_sdv"
        Me.c_bar_Rt_sdv.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.a_Nessuna, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_bar_Rt_sdv.Size = New System.Drawing.Size(43, 20)
        Me.c_bar_Rt_sdv.TabIndex = 99
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(193, 198)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(36, 14)
        Me.Label20.TabIndex = 98
        Me.Label20.Text = "sdv ="
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_bar_Rn_sdv
        '
        Me.c_bar_Rn_sdv.Enabled = False
        Me.c_bar_Rn_sdv.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_bar_Rn_sdv.ForeColor = System.Drawing.Color.Black
        Me.c_bar_Rn_sdv.Location = New System.Drawing.Point(231, 195)
        Me.c_bar_Rn_sdv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_bar_Rn_sdv.Name = "c_bar_Rn_sdv"
        Me.c_bar_Rn_sdv.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.a_Nessuna, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_bar_Rn_sdv.Size = New System.Drawing.Size(43, 20)
        Me.c_bar_Rn_sdv.TabIndex = 97
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(119, 217)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(27, 14)
        Me.Label17.TabIndex = 96
        Me.Label17.Text = "Rt ="
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_bar_Rt
        '
        Me.c_bar_Rt.Enabled = False
        Me.c_bar_Rt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_bar_Rt.ForeColor = System.Drawing.Color.Black
        Me.c_bar_Rt.Location = New System.Drawing.Point(148, 214)
        Me.c_bar_Rt.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_bar_Rt.Name = "c_bar_Rt"
        Me.c_bar_Rt.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.a_Nessuna, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_bar_Rt.Size = New System.Drawing.Size(43, 20)
        Me.c_bar_Rt.TabIndex = 95
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(116, 198)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 14)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "Rn ="
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_bar_Rn
        '
        Me.c_bar_Rn.Enabled = False
        Me.c_bar_Rn.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_bar_Rn.ForeColor = System.Drawing.Color.Black
        Me.c_bar_Rn.Location = New System.Drawing.Point(148, 195)
        Me.c_bar_Rn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_bar_Rn.Name = "c_bar_Rn"
        Me.c_bar_Rn.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.a_Nessuna, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_bar_Rn.Size = New System.Drawing.Size(43, 20)
        Me.c_bar_Rn.TabIndex = 93
        '
        'rb_bar_tipo_2
        '
        Me.rb_bar_tipo_2.AutoSize = True
        Me.rb_bar_tipo_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_bar_tipo_2.Location = New System.Drawing.Point(11, 196)
        Me.rb_bar_tipo_2.Name = "rb_bar_tipo_2"
        Me.rb_bar_tipo_2.Size = New System.Drawing.Size(96, 18)
        Me.rb_bar_tipo_2.TabIndex = 92
        Me.rb_bar_tipo_2.Text = "personalizzata"
        Me.rb_bar_tipo_2.UseVisualStyleBackColor = True
        '
        'rb_bar_tipo_1
        '
        Me.rb_bar_tipo_1.AutoSize = True
        Me.rb_bar_tipo_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_bar_tipo_1.Location = New System.Drawing.Point(11, 181)
        Me.rb_bar_tipo_1.Name = "rb_bar_tipo_1"
        Me.rb_bar_tipo_1.Size = New System.Drawing.Size(123, 18)
        Me.rb_bar_tipo_1.TabIndex = 91
        Me.rb_bar_tipo_1.Text = "elastica (Rn=1;Rt=1)"
        Me.rb_bar_tipo_1.UseVisualStyleBackColor = True
        '
        'rb_bar_tipo_0
        '
        Me.rb_bar_tipo_0.AutoSize = True
        Me.rb_bar_tipo_0.Checked = True
        Me.rb_bar_tipo_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_bar_tipo_0.Location = New System.Drawing.Point(11, 166)
        Me.rb_bar_tipo_0.Name = "rb_bar_tipo_0"
        Me.rb_bar_tipo_0.Size = New System.Drawing.Size(138, 18)
        Me.rb_bar_tipo_0.TabIndex = 90
        Me.rb_bar_tipo_0.TabStop = True
        Me.rb_bar_tipo_0.Text = "anelastica  (Rn=0;Rt=0)"
        Me.rb_bar_tipo_0.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button8.Location = New System.Drawing.Point(4, 140)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(25, 25)
        Me.Button8.TabIndex = 87
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button9.Location = New System.Drawing.Point(29, 140)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(25, 25)
        Me.Button9.TabIndex = 88
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(55, 147)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(114, 12)
        Me.Label13.TabIndex = 89
        Me.Label13.Text = "(aggiungi/elimina  barriere)"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CtrGri_bar
        '
        Me.CtrGri_bar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtrGri_bar.AutoScroll = True
        Me.CtrGri_bar.AutoScrollMinSize = New System.Drawing.Size(21, 21)
        Me.CtrGri_bar.BackColor = System.Drawing.SystemColors.Window
        Me.CtrGri_bar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrGri_bar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrGri_bar.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtrGri_bar.GriSegnala = MideVan.CtrGriStringhe.TabTipoSegnalazione.Cella
        Me.CtrGri_bar.GriTitoloColLar = 20
        Me.CtrGri_bar.Location = New System.Drawing.Point(4, 5)
        Me.CtrGri_bar.Name = "CtrGri_bar"
        Me.CtrGri_bar.Size = New System.Drawing.Size(300, 133)
        Me.CtrGri_bar.TabIndex = 86
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.TabPage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage3.Controls.Add(Me.Panel7)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(336, 745)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Analisi / Risultati"
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.GroupBox5)
        Me.Panel7.Controls.Add(Me.GroupBox4)
        Me.Panel7.Controls.Add(Me.GroupBox3)
        Me.Panel7.Controls.Add(Me.GroupBox2)
        Me.Panel7.Controls.Add(Me.GroupBox1)
        Me.Panel7.Controls.Add(Me.Button18)
        Me.Panel7.Controls.Add(Me.Label36)
        Me.Panel7.Controls.Add(Me.cb_audio)
        Me.Panel7.Controls.Add(Me.Label27)
        Me.Panel7.Controls.Add(Me.c_rall)
        Me.Panel7.Controls.Add(Me.Button16)
        Me.Panel7.Controls.Add(Me.Label22)
        Me.Panel7.Controls.Add(Me.Button13)
        Me.Panel7.Controls.Add(Me.Button5)
        Me.Panel7.Controls.Add(Me.Label18)
        Me.Panel7.Controls.Add(Me.Label26)
        Me.Panel7.Location = New System.Drawing.Point(6, 6)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(322, 528)
        Me.Panel7.TabIndex = 81
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.rb_dtra_dori)
        Me.GroupBox5.Controls.Add(Me.rb_dtra_vel)
        Me.GroupBox5.Controls.Add(Me.rb_dtra_ene)
        Me.GroupBox5.Controls.Add(Me.rb_dtra_null)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 381)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(314, 65)
        Me.GroupBox5.TabIndex = 226
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Visualizza - traiettorie"
        '
        'rb_dtra_dori
        '
        Me.rb_dtra_dori.AutoSize = True
        Me.rb_dtra_dori.Location = New System.Drawing.Point(154, 43)
        Me.rb_dtra_dori.Name = "rb_dtra_dori"
        Me.rb_dtra_dori.Size = New System.Drawing.Size(117, 18)
        Me.rb_dtra_dori.TabIndex = 3
        Me.rb_dtra_dori.Text = "Distanza da origine"
        Me.rb_dtra_dori.UseVisualStyleBackColor = True
        '
        'rb_dtra_vel
        '
        Me.rb_dtra_vel.AutoSize = True
        Me.rb_dtra_vel.Location = New System.Drawing.Point(154, 19)
        Me.rb_dtra_vel.Name = "rb_dtra_vel"
        Me.rb_dtra_vel.Size = New System.Drawing.Size(63, 18)
        Me.rb_dtra_vel.TabIndex = 2
        Me.rb_dtra_vel.Text = "Velocità"
        Me.rb_dtra_vel.UseVisualStyleBackColor = True
        '
        'rb_dtra_ene
        '
        Me.rb_dtra_ene.AutoSize = True
        Me.rb_dtra_ene.Location = New System.Drawing.Point(8, 43)
        Me.rb_dtra_ene.Name = "rb_dtra_ene"
        Me.rb_dtra_ene.Size = New System.Drawing.Size(61, 18)
        Me.rb_dtra_ene.TabIndex = 1
        Me.rb_dtra_ene.Text = "Energia"
        Me.rb_dtra_ene.UseVisualStyleBackColor = True
        '
        'rb_dtra_null
        '
        Me.rb_dtra_null.AutoSize = True
        Me.rb_dtra_null.Checked = True
        Me.rb_dtra_null.Location = New System.Drawing.Point(8, 19)
        Me.rb_dtra_null.Name = "rb_dtra_null"
        Me.rb_dtra_null.Size = New System.Drawing.Size(95, 18)
        Me.rb_dtra_null.TabIndex = 0
        Me.rb_dtra_null.TabStop = True
        Me.rb_dtra_null.Text = "Nessun valore"
        Me.rb_dtra_null.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.Label33)
        Me.GroupBox4.Controls.Add(Me.c_ris_scivXvel)
        Me.GroupBox4.Controls.Add(Me.c_ris_scivXdis)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.c_ris_scivXtem)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 213)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(314, 89)
        Me.GroupBox4.TabIndex = 225
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Da volo ad attrito se"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(6, 63)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(176, 14)
        Me.Label34.TabIndex = 108
        Me.Label34.Text = "Velocità normale al profilo minore di"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(6, 43)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(219, 14)
        Me.Label33.TabIndex = 107
        Me.Label33.Text = "Rimbalzo con (distanza / diametro) minore di"
        '
        'c_ris_scivXvel
        '
        Me.c_ris_scivXvel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_ris_scivXvel.ForeColor = System.Drawing.Color.Black
        Me.c_ris_scivXvel.Location = New System.Drawing.Point(246, 60)
        Me.c_ris_scivXvel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_ris_scivXvel.Name = "c_ris_scivXvel"
        Me.c_ris_scivXvel.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.m_Velocita, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_ris_scivXvel.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_ris_scivXvel.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Cella
        Me.c_ris_scivXvel.Size = New System.Drawing.Size(58, 20)
        Me.c_ris_scivXvel.TabIndex = 106
        '
        'c_ris_scivXdis
        '
        Me.c_ris_scivXdis.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_ris_scivXdis.ForeColor = System.Drawing.Color.Black
        Me.c_ris_scivXdis.Location = New System.Drawing.Point(246, 40)
        Me.c_ris_scivXdis.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_ris_scivXdis.Name = "c_ris_scivXdis"
        Me.c_ris_scivXdis.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.a_Nessuna, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_ris_scivXdis.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_ris_scivXdis.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Cella
        Me.c_ris_scivXdis.Size = New System.Drawing.Size(58, 20)
        Me.c_ris_scivXdis.TabIndex = 105
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 23)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(139, 14)
        Me.Label32.TabIndex = 104
        Me.Label32.Text = "Tempo tra rimbalzi minore di"
        '
        'c_ris_scivXtem
        '
        Me.c_ris_scivXtem.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_ris_scivXtem.ForeColor = System.Drawing.Color.Black
        Me.c_ris_scivXtem.Location = New System.Drawing.Point(246, 20)
        Me.c_ris_scivXtem.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_ris_scivXtem.Name = "c_ris_scivXtem"
        Me.c_ris_scivXtem.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.l_Tempo, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_ris_scivXtem.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_ris_scivXtem.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Cella
        Me.c_ris_scivXtem.Size = New System.Drawing.Size(58, 20)
        Me.c_ris_scivXtem.TabIndex = 103
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.cb_ris_nuMas)
        Me.GroupBox3.Controls.Add(Me.cb_ris_alPro)
        Me.GroupBox3.Controls.Add(Me.cb_ris_velo)
        Me.GroupBox3.Controls.Add(Me.cb_ris_enCin)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 452)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(314, 69)
        Me.GroupBox3.TabIndex = 224
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Visualizza - grafici"
        '
        'cb_ris_nuMas
        '
        Me.cb_ris_nuMas.AutoSize = True
        Me.cb_ris_nuMas.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_ris_nuMas.Location = New System.Drawing.Point(154, 44)
        Me.cb_ris_nuMas.Name = "cb_ris_nuMas"
        Me.cb_ris_nuMas.Size = New System.Drawing.Size(85, 16)
        Me.cb_ris_nuMas.TabIndex = 221
        Me.cb_ris_nuMas.Text = "Numero massi"
        Me.cb_ris_nuMas.UseVisualStyleBackColor = True
        '
        'cb_ris_alPro
        '
        Me.cb_ris_alPro.AutoSize = True
        Me.cb_ris_alPro.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_ris_alPro.Location = New System.Drawing.Point(8, 44)
        Me.cb_ris_alPro.Name = "cb_ris_alPro"
        Me.cb_ris_alPro.Size = New System.Drawing.Size(97, 16)
        Me.cb_ris_alPro.TabIndex = 220
        Me.cb_ris_alPro.Text = "Altezza sul profilo"
        Me.cb_ris_alPro.UseVisualStyleBackColor = True
        '
        'cb_ris_velo
        '
        Me.cb_ris_velo.AutoSize = True
        Me.cb_ris_velo.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_ris_velo.Location = New System.Drawing.Point(154, 19)
        Me.cb_ris_velo.Name = "cb_ris_velo"
        Me.cb_ris_velo.Size = New System.Drawing.Size(57, 16)
        Me.cb_ris_velo.TabIndex = 219
        Me.cb_ris_velo.Text = "Velocità"
        Me.cb_ris_velo.UseVisualStyleBackColor = True
        '
        'cb_ris_enCin
        '
        Me.cb_ris_enCin.AutoSize = True
        Me.cb_ris_enCin.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_ris_enCin.Location = New System.Drawing.Point(8, 19)
        Me.cb_ris_enCin.Name = "cb_ris_enCin"
        Me.cb_ris_enCin.Size = New System.Drawing.Size(90, 16)
        Me.cb_ris_enCin.TabIndex = 218
        Me.cb_ris_enCin.Text = "Energia cinetica"
        Me.cb_ris_enCin.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.rb_ris_stopXentrambi)
        Me.GroupBox2.Controls.Add(Me.rb_ris_stopXvel)
        Me.GroupBox2.Controls.Add(Me.c_ris_stopXvel)
        Me.GroupBox2.Controls.Add(Me.c_ris_stopXen)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.rb_ris_stopXen)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 308)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(314, 67)
        Me.GroupBox2.TabIndex = 223
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Termina Analisi"
        '
        'rb_ris_stopXentrambi
        '
        Me.rb_ris_stopXentrambi.AutoSize = True
        Me.rb_ris_stopXentrambi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ris_stopXentrambi.Location = New System.Drawing.Point(154, 29)
        Me.rb_ris_stopXentrambi.Name = "rb_ris_stopXentrambi"
        Me.rb_ris_stopXentrambi.Size = New System.Drawing.Size(105, 18)
        Me.rb_ris_stopXentrambi.TabIndex = 110
        Me.rb_ris_stopXentrambi.Text = "In entrambi i casi"
        Me.rb_ris_stopXentrambi.UseVisualStyleBackColor = True
        '
        'rb_ris_stopXvel
        '
        Me.rb_ris_stopXvel.AutoSize = True
        Me.rb_ris_stopXvel.Checked = True
        Me.rb_ris_stopXvel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ris_stopXvel.Location = New System.Drawing.Point(8, 19)
        Me.rb_ris_stopXvel.Name = "rb_ris_stopXvel"
        Me.rb_ris_stopXvel.Size = New System.Drawing.Size(72, 18)
        Me.rb_ris_stopXvel.TabIndex = 108
        Me.rb_ris_stopXvel.TabStop = True
        Me.rb_ris_stopXvel.Text = "Velocità <"
        Me.rb_ris_stopXvel.UseVisualStyleBackColor = True
        '
        'c_ris_stopXvel
        '
        Me.c_ris_stopXvel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_ris_stopXvel.ForeColor = System.Drawing.Color.Black
        Me.c_ris_stopXvel.Location = New System.Drawing.Point(83, 18)
        Me.c_ris_stopXvel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_ris_stopXvel.Name = "c_ris_stopXvel"
        Me.c_ris_stopXvel.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.m_Velocita, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_ris_stopXvel.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_ris_stopXvel.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Cella
        Me.c_ris_stopXvel.Size = New System.Drawing.Size(58, 20)
        Me.c_ris_stopXvel.TabIndex = 102
        '
        'c_ris_stopXen
        '
        Me.c_ris_stopXen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_ris_stopXen.ForeColor = System.Drawing.Color.Black
        Me.c_ris_stopXen.Location = New System.Drawing.Point(83, 39)
        Me.c_ris_stopXen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_ris_stopXen.Name = "c_ris_stopXen"
        Me.c_ris_stopXen.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.a_Nessuna, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_ris_stopXen.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_ris_stopXen.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Cella
        Me.c_ris_stopXen.Size = New System.Drawing.Size(33, 20)
        Me.c_ris_stopXen.TabIndex = 104
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(117, 42)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(20, 14)
        Me.Label25.TabIndex = 107
        Me.Label25.Text = "kJ"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rb_ris_stopXen
        '
        Me.rb_ris_stopXen.AutoSize = True
        Me.rb_ris_stopXen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ris_stopXen.Location = New System.Drawing.Point(8, 40)
        Me.rb_ris_stopXen.Name = "rb_ris_stopXen"
        Me.rb_ris_stopXen.Size = New System.Drawing.Size(73, 18)
        Me.rb_ris_stopXen.TabIndex = 109
        Me.rb_ris_stopXen.Text = " Energia <"
        Me.rb_ris_stopXen.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.rb_ris_scartoNul)
        Me.GroupBox1.Controls.Add(Me.rb_ris_scartoFis)
        Me.GroupBox1.Controls.Add(Me.rb_ris_scartoAle)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 116)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(314, 91)
        Me.GroupBox1.TabIndex = 222
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parametri Casuali"
        '
        'rb_ris_scartoFis
        '
        Me.rb_ris_scartoFis.AutoSize = True
        Me.rb_ris_scartoFis.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ris_scartoFis.Location = New System.Drawing.Point(8, 43)
        Me.rb_ris_scartoFis.Name = "rb_ris_scartoFis"
        Me.rb_ris_scartoFis.Size = New System.Drawing.Size(158, 18)
        Me.rb_ris_scartoFis.TabIndex = 220
        Me.rb_ris_scartoFis.Text = "Fissi per la vita di un masso"
        Me.rb_ris_scartoFis.UseVisualStyleBackColor = True
        '
        'rb_ris_scartoAle
        '
        Me.rb_ris_scartoAle.AutoSize = True
        Me.rb_ris_scartoAle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ris_scartoAle.Location = New System.Drawing.Point(8, 67)
        Me.rb_ris_scartoAle.Name = "rb_ris_scartoAle"
        Me.rb_ris_scartoAle.Size = New System.Drawing.Size(148, 18)
        Me.rb_ris_scartoAle.TabIndex = 221
        Me.rb_ris_scartoAle.Text = "Generati ad ogni ""evento"""
        Me.rb_ris_scartoAle.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button18.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button18.Image = CType(resources.GetObject("Button18.Image"), System.Drawing.Image)
        Me.Button18.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button18.Location = New System.Drawing.Point(118, 77)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(24, 24)
        Me.Button18.TabIndex = 216
        Me.Button18.UseVisualStyleBackColor = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(54, 85)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(58, 12)
        Me.Label36.TabIndex = 217
        Me.Label36.Text = "RELAZIONE"
        '
        'cb_audio
        '
        Me.cb_audio.Appearance = System.Windows.Forms.Appearance.Button
        Me.cb_audio.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.cb_audio.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cb_audio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cb_audio.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_audio.Image = CType(resources.GetObject("cb_audio.Image"), System.Drawing.Image)
        Me.cb_audio.Location = New System.Drawing.Point(252, 39)
        Me.cb_audio.Name = "cb_audio"
        Me.cb_audio.Size = New System.Drawing.Size(25, 25)
        Me.cb_audio.TabIndex = 116
        Me.cb_audio.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(182, 45)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(13, 14)
        Me.Label27.TabIndex = 115
        Me.Label27.Text = "x"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_rall
        '
        Me.c_rall.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_rall.ForeColor = System.Drawing.Color.Black
        Me.c_rall.Location = New System.Drawing.Point(197, 42)
        Me.c_rall.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_rall.Name = "c_rall"
        Me.c_rall.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.a_Nessuna, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_rall.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Base, 2, 6, -1, MideVan.UMis.OpzTestoNumero.Bandiere.Nessuna)
        Me.c_rall.NumValore = 1.0R
        Me.c_rall.Size = New System.Drawing.Size(40, 20)
        Me.c_rall.TabIndex = 113
        '
        'Button16
        '
        Me.Button16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.Image = CType(resources.GetObject("Button16.Image"), System.Drawing.Image)
        Me.Button16.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button16.Location = New System.Drawing.Point(149, 39)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(25, 25)
        Me.Button16.TabIndex = 112
        Me.ToolTip1.SetToolTip(Me.Button16, "Arresta la rappresentazione del moto")
        Me.Button16.UseVisualStyleBackColor = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(49, 47)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(63, 12)
        Me.Label22.TabIndex = 111
        Me.Label22.Text = "ANIMAZIONE"
        '
        'Button13
        '
        Me.Button13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.Image = CType(resources.GetObject("Button13.Image"), System.Drawing.Image)
        Me.Button13.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button13.Location = New System.Drawing.Point(118, 39)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(25, 25)
        Me.Button13.TabIndex = 110
        Me.ToolTip1.SetToolTip(Me.Button13, "Avvia la rappresentazione del moto")
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button5.Location = New System.Drawing.Point(118, 11)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(25, 25)
        Me.Button5.TabIndex = 85
        Me.ToolTip1.SetToolTip(Me.Button5, "Avvia l'analisi del moto")
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(42, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 12)
        Me.Label18.TabIndex = 92
        Me.Label18.Text = "AVVIA ANALISI"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(181, 30)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(62, 12)
        Me.Label26.TabIndex = 114
        Me.Label26.Text = "(scala tempo)"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(336, 746)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Opzioni"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.cb_traiett)
        Me.Panel4.Controls.Add(Me.lb_col_traMin)
        Me.Panel4.Controls.Add(Me.Button6)
        Me.Panel4.Controls.Add(Me.lb_col_traMed)
        Me.Panel4.Controls.Add(Me.Button10)
        Me.Panel4.Controls.Add(Me.lb_col_traMax)
        Me.Panel4.Controls.Add(Me.Button11)
        Me.Panel4.Controls.Add(Me.lb_col_enerMin)
        Me.Panel4.Controls.Add(Me.Button19)
        Me.Panel4.Controls.Add(Me.lb_col_enerMed)
        Me.Panel4.Controls.Add(Me.Button20)
        Me.Panel4.Controls.Add(Me.lb_col_enerMax)
        Me.Panel4.Controls.Add(Me.Button21)
        Me.Panel4.Controls.Add(Me.cb_quoFron)
        Me.Panel4.Controls.Add(Me.Label21)
        Me.Panel4.Controls.Add(Me.cb_carter)
        Me.Panel4.Controls.Add(Me.Label23)
        Me.Panel4.Controls.Add(Me.lb_col_bar)
        Me.Panel4.Controls.Add(Me.Button12)
        Me.Panel4.Controls.Add(Me.lb_col_sfondo)
        Me.Panel4.Controls.Add(Me.Button7)
        Me.Panel4.Controls.Add(Me.cb_coordVert)
        Me.Panel4.Controls.Add(Me.cb_numVert)
        Me.Panel4.Controls.Add(Me.cb_griglia)
        Me.Panel4.Controls.Add(Me.c_gri_dy)
        Me.Panel4.Controls.Add(Me.cb_spostVert)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.c_gri_dx)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Location = New System.Drawing.Point(6, 6)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(322, 319)
        Me.Panel4.TabIndex = 80
        '
        'cb_traiett
        '
        Me.cb_traiett.AutoSize = True
        Me.cb_traiett.Checked = True
        Me.cb_traiett.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_traiett.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_traiett.Location = New System.Drawing.Point(7, 220)
        Me.cb_traiett.Name = "cb_traiett"
        Me.cb_traiett.Size = New System.Drawing.Size(65, 16)
        Me.cb_traiett.TabIndex = 140
        Me.cb_traiett.Text = "Traiettorie"
        Me.cb_traiett.UseVisualStyleBackColor = True
        '
        'lb_col_traMin
        '
        Me.lb_col_traMin.BackColor = System.Drawing.Color.Transparent
        Me.lb_col_traMin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_col_traMin.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_col_traMin.Location = New System.Drawing.Point(195, 153)
        Me.lb_col_traMin.Name = "lb_col_traMin"
        Me.lb_col_traMin.Size = New System.Drawing.Size(90, 14)
        Me.lb_col_traMin.TabIndex = 120
        Me.lb_col_traMin.Text = "traiettorie (Min)"
        Me.lb_col_traMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button6.Location = New System.Drawing.Point(169, 147)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(25, 25)
        Me.Button6.TabIndex = 119
        Me.ToolTip1.SetToolTip(Me.Button6, "modifica colore delle traiettorie a % minima")
        Me.Button6.UseVisualStyleBackColor = False
        '
        'lb_col_traMed
        '
        Me.lb_col_traMed.BackColor = System.Drawing.Color.Black
        Me.lb_col_traMed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_col_traMed.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_col_traMed.ForeColor = System.Drawing.Color.White
        Me.lb_col_traMed.Location = New System.Drawing.Point(195, 105)
        Me.lb_col_traMed.Name = "lb_col_traMed"
        Me.lb_col_traMed.Size = New System.Drawing.Size(90, 14)
        Me.lb_col_traMed.TabIndex = 118
        Me.lb_col_traMed.Text = "traiettorie"
        Me.lb_col_traMed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button10.Location = New System.Drawing.Point(169, 99)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(25, 25)
        Me.Button10.TabIndex = 117
        Me.ToolTip1.SetToolTip(Me.Button10, "modifica colore della traiettoria media")
        Me.Button10.UseVisualStyleBackColor = False
        '
        'lb_col_traMax
        '
        Me.lb_col_traMax.BackColor = System.Drawing.Color.Transparent
        Me.lb_col_traMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_col_traMax.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_col_traMax.Location = New System.Drawing.Point(195, 129)
        Me.lb_col_traMax.Name = "lb_col_traMax"
        Me.lb_col_traMax.Size = New System.Drawing.Size(90, 14)
        Me.lb_col_traMax.TabIndex = 116
        Me.lb_col_traMax.Text = "traiettorie (Max)"
        Me.lb_col_traMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button11
        '
        Me.Button11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.Image = CType(resources.GetObject("Button11.Image"), System.Drawing.Image)
        Me.Button11.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button11.Location = New System.Drawing.Point(169, 123)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(25, 25)
        Me.Button11.TabIndex = 115
        Me.ToolTip1.SetToolTip(Me.Button11, "modifica colore delle traiettorie a % massima")
        Me.Button11.UseVisualStyleBackColor = False
        '
        'lb_col_enerMin
        '
        Me.lb_col_enerMin.BackColor = System.Drawing.Color.Transparent
        Me.lb_col_enerMin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_col_enerMin.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_col_enerMin.Location = New System.Drawing.Point(194, 232)
        Me.lb_col_enerMin.Name = "lb_col_enerMin"
        Me.lb_col_enerMin.Size = New System.Drawing.Size(90, 14)
        Me.lb_col_enerMin.TabIndex = 114
        Me.lb_col_enerMin.Text = "grafici (Min)"
        Me.lb_col_enerMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button19
        '
        Me.Button19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button19.Image = CType(resources.GetObject("Button19.Image"), System.Drawing.Image)
        Me.Button19.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button19.Location = New System.Drawing.Point(168, 226)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(25, 25)
        Me.Button19.TabIndex = 113
        Me.ToolTip1.SetToolTip(Me.Button19, "modifica colore delle traiettorie a % minima")
        Me.Button19.UseVisualStyleBackColor = False
        '
        'lb_col_enerMed
        '
        Me.lb_col_enerMed.BackColor = System.Drawing.Color.Black
        Me.lb_col_enerMed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_col_enerMed.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_col_enerMed.ForeColor = System.Drawing.Color.White
        Me.lb_col_enerMed.Location = New System.Drawing.Point(194, 184)
        Me.lb_col_enerMed.Name = "lb_col_enerMed"
        Me.lb_col_enerMed.Size = New System.Drawing.Size(90, 14)
        Me.lb_col_enerMed.TabIndex = 112
        Me.lb_col_enerMed.Text = "grafici"
        Me.lb_col_enerMed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button20
        '
        Me.Button20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.Image = CType(resources.GetObject("Button20.Image"), System.Drawing.Image)
        Me.Button20.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button20.Location = New System.Drawing.Point(168, 178)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(25, 25)
        Me.Button20.TabIndex = 111
        Me.ToolTip1.SetToolTip(Me.Button20, "modifica colore della traiettoria media")
        Me.Button20.UseVisualStyleBackColor = False
        '
        'lb_col_enerMax
        '
        Me.lb_col_enerMax.BackColor = System.Drawing.Color.Transparent
        Me.lb_col_enerMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_col_enerMax.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_col_enerMax.Location = New System.Drawing.Point(194, 208)
        Me.lb_col_enerMax.Name = "lb_col_enerMax"
        Me.lb_col_enerMax.Size = New System.Drawing.Size(90, 14)
        Me.lb_col_enerMax.TabIndex = 110
        Me.lb_col_enerMax.Text = "grafici (Max)"
        Me.lb_col_enerMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button21
        '
        Me.Button21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.Image = CType(resources.GetObject("Button21.Image"), System.Drawing.Image)
        Me.Button21.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button21.Location = New System.Drawing.Point(168, 202)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(25, 25)
        Me.Button21.TabIndex = 109
        Me.ToolTip1.SetToolTip(Me.Button21, "modifica colore delle traiettorie a % massima")
        Me.Button21.UseVisualStyleBackColor = False
        '
        'cb_quoFron
        '
        Me.cb_quoFron.AutoSize = True
        Me.cb_quoFron.Checked = True
        Me.cb_quoFron.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_quoFron.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_quoFron.Location = New System.Drawing.Point(8, 154)
        Me.cb_quoFron.Name = "cb_quoFron"
        Me.cb_quoFron.Size = New System.Drawing.Size(79, 16)
        Me.cb_quoFron.TabIndex = 108
        Me.cb_quoFron.Text = "Quote Profilo"
        Me.cb_quoFron.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(5, 113)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 14)
        Me.Label21.TabIndex = 103
        Me.Label21.Text = "Visualizza:"
        '
        'cb_carter
        '
        Me.cb_carter.AutoSize = True
        Me.cb_carter.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_carter.Location = New System.Drawing.Point(7, 198)
        Me.cb_carter.Name = "cb_carter"
        Me.cb_carter.Size = New System.Drawing.Size(86, 16)
        Me.cb_carter.TabIndex = 102
        Me.cb_carter.Text = "Caratt. Terreno"
        Me.cb_carter.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(166, 11)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(37, 14)
        Me.Label23.TabIndex = 99
        Me.Label23.Text = "Colori:"
        '
        'lb_col_bar
        '
        Me.lb_col_bar.BackColor = System.Drawing.Color.Transparent
        Me.lb_col_bar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_col_bar.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_col_bar.Location = New System.Drawing.Point(195, 67)
        Me.lb_col_bar.Name = "lb_col_bar"
        Me.lb_col_bar.Size = New System.Drawing.Size(90, 14)
        Me.lb_col_bar.TabIndex = 98
        Me.lb_col_bar.Text = "barriere"
        Me.lb_col_bar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button12
        '
        Me.Button12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.Image = CType(resources.GetObject("Button12.Image"), System.Drawing.Image)
        Me.Button12.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button12.Location = New System.Drawing.Point(169, 61)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(25, 25)
        Me.Button12.TabIndex = 97
        Me.ToolTip1.SetToolTip(Me.Button12, "modifica colore delle barriere")
        Me.Button12.UseVisualStyleBackColor = False
        '
        'lb_col_sfondo
        '
        Me.lb_col_sfondo.BackColor = System.Drawing.Color.Transparent
        Me.lb_col_sfondo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_col_sfondo.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_col_sfondo.Location = New System.Drawing.Point(194, 36)
        Me.lb_col_sfondo.Name = "lb_col_sfondo"
        Me.lb_col_sfondo.Size = New System.Drawing.Size(90, 14)
        Me.lb_col_sfondo.TabIndex = 92
        Me.lb_col_sfondo.Text = "sfondo"
        Me.lb_col_sfondo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button7.Location = New System.Drawing.Point(168, 30)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(25, 25)
        Me.Button7.TabIndex = 90
        Me.ToolTip1.SetToolTip(Me.Button7, "modifica colore dello sfondo del disegno")
        Me.Button7.UseVisualStyleBackColor = False
        '
        'cb_coordVert
        '
        Me.cb_coordVert.AutoSize = True
        Me.cb_coordVert.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_coordVert.Location = New System.Drawing.Point(7, 176)
        Me.cb_coordVert.Name = "cb_coordVert"
        Me.cb_coordVert.Size = New System.Drawing.Size(81, 16)
        Me.cb_coordVert.TabIndex = 76
        Me.cb_coordVert.Text = "Coord. Vertici"
        Me.cb_coordVert.UseVisualStyleBackColor = True
        '
        'cb_numVert
        '
        Me.cb_numVert.AutoSize = True
        Me.cb_numVert.Checked = True
        Me.cb_numVert.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_numVert.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_numVert.Location = New System.Drawing.Point(8, 132)
        Me.cb_numVert.Name = "cb_numVert"
        Me.cb_numVert.Size = New System.Drawing.Size(83, 16)
        Me.cb_numVert.TabIndex = 75
        Me.cb_numVert.Text = "Numeri Vertici"
        Me.cb_numVert.UseVisualStyleBackColor = True
        '
        'cb_griglia
        '
        Me.cb_griglia.AutoSize = True
        Me.cb_griglia.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_griglia.Location = New System.Drawing.Point(8, 6)
        Me.cb_griglia.Name = "cb_griglia"
        Me.cb_griglia.Size = New System.Drawing.Size(91, 16)
        Me.cb_griglia.TabIndex = 72
        Me.cb_griglia.Text = "visualizza griglia"
        Me.cb_griglia.UseVisualStyleBackColor = True
        '
        'c_gri_dy
        '
        Me.c_gri_dy.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_gri_dy.ForeColor = System.Drawing.Color.Black
        Me.c_gri_dy.Location = New System.Drawing.Point(54, 39)
        Me.c_gri_dy.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.c_gri_dy.Name = "c_gri_dy"
        Me.c_gri_dy.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.c_Cinematica, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_gri_dy.NumValore = 50.0R
        Me.c_gri_dy.Size = New System.Drawing.Size(58, 18)
        Me.c_gri_dy.TabIndex = 69
        '
        'cb_spostVert
        '
        Me.cb_spostVert.AutoSize = True
        Me.cb_spostVert.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_spostVert.Location = New System.Drawing.Point(8, 78)
        Me.cb_spostVert.Name = "cb_spostVert"
        Me.cb_spostVert.Size = New System.Drawing.Size(120, 16)
        Me.cb_spostVert.TabIndex = 74
        Me.cb_spostVert.Text = "Sposta Vertici elementi"
        Me.cb_spostVert.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(5, 42)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 12)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = "passo Z ="
        '
        'c_gri_dx
        '
        Me.c_gri_dx.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_gri_dx.ForeColor = System.Drawing.Color.Black
        Me.c_gri_dx.Location = New System.Drawing.Point(54, 22)
        Me.c_gri_dx.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.c_gri_dx.Name = "c_gri_dx"
        Me.c_gri_dx.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.c_Cinematica, MideVan.UMis.TipoDimensione.mm_Lunghezza, 1.0R)
        Me.c_gri_dx.NumValore = 50.0R
        Me.c_gri_dx.Size = New System.Drawing.Size(58, 18)
        Me.c_gri_dx.TabIndex = 67
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 25)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 12)
        Me.Label11.TabIndex = 66
        Me.Label11.Text = "passo X ="
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(976, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'c_cmd_coda
        '
        Me.c_cmd_coda.NumeroMax = 2
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 200
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'rb_ris_scartoNul
        '
        Me.rb_ris_scartoNul.AutoSize = True
        Me.rb_ris_scartoNul.Checked = True
        Me.rb_ris_scartoNul.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ris_scartoNul.Location = New System.Drawing.Point(8, 19)
        Me.rb_ris_scartoNul.Name = "rb_ris_scartoNul"
        Me.rb_ris_scartoNul.Size = New System.Drawing.Size(68, 18)
        Me.rb_ris_scartoNul.TabIndex = 222
        Me.rb_ris_scartoNul.Text = "Nessuno"
        Me.rb_ris_scartoNul.UseVisualStyleBackColor = True
        '
        'CadutaMassi
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(976, 798)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "CadutaMassi"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Caduta Massi"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.cad_cm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.menu_mouse.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.CtrPancolonna_dati.ResumeLayout(False)
        Me.CtrPanTendina_terreno.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.CtrPanTendina_profilo.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.CtrPanTendina_masso.ResumeLayout(False)
        Me.CtrPanTendina_barriere.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class

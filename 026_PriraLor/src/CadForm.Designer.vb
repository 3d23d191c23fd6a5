Partial Class CadForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CadForm))
        Me.c_status = New System.Windows.Forms.StatusStrip()
        Me.c_status_pan_info = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_pan_dispix = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_pan_dismm = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_pan_foglio = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_pan_reale = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_tscont = New System.Windows.Forms.ToolStripContainer()
        Me.c_spcont = New System.Windows.Forms.SplitContainer()
        Me.c_spcont2 = New System.Windows.Forms.SplitContainer()
        Me.c_cad = New MideVan.CtrMiniCad()
        Me.c_meco = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.c_meco_ottimizza = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_meco_centra = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_meco_elimina = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_inptast = New MideVan.CtrTestoComandi()
        Me.c_cmd_coda = New MideVan.AppCodaComandi(Me.components)
        Me.c_tab = New System.Windows.Forms.TabControl()
        Me.c_tab_sti = New System.Windows.Forms.TabPage()
        Me.c_sti_allin = New MideVan.CtrAllineamento()
        Me.c_sti_col = New MideVan.CtrColore()
        Me.c_cad_sti = New MideVan.CtrMiniCadStili()
        Me.c_tab_liv = New System.Windows.Forms.TabPage()
        Me.c_cad_liv = New MideVan.CtrMiniCadLivelli()
        Me.c_tab_sel = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.c_tra_att_din = New System.Windows.Forms.CheckBox()
        Me.c_tra_att_orto = New System.Windows.Forms.CheckBox()
        Me.c_tra_gri_dy = New System.Windows.Forms.TextBox()
        Me.c_tra_gri_dx = New System.Windows.Forms.TextBox()
        Me.c_tra_gri_y0 = New System.Windows.Forms.TextBox()
        Me.c_tra_gri_x0 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c_tra_att_gri = New System.Windows.Forms.CheckBox()
        Me.c_tra_att_perp = New System.Windows.Forms.CheckBox()
        Me.c_tra_att_inte = New System.Windows.Forms.CheckBox()
        Me.c_tra_att_vici = New System.Windows.Forms.CheckBox()
        Me.c_tra_att_nodi = New System.Windows.Forms.CheckBox()
        Me.c_tra_attiva = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.c_sel_per_esc = New System.Windows.Forms.RadioButton()
        Me.c_sel_per_int = New System.Windows.Forms.RadioButton()
        Me.c_sel_per_uni = New System.Windows.Forms.RadioButton()
        Me.c_sel_num = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_tab_vista = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.c_vista_scala = New System.Windows.Forms.TextBox()
        Me.c_vista_alt = New System.Windows.Forms.TextBox()
        Me.c_vista_lar = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.c_vista_zoom = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.c_tab_cmd = New System.Windows.Forms.TabPage()
        Me.c_cmd_ctr = New MideVan.CtrCodaComandi()
        Me.c_menu = New System.Windows.Forms.MenuStrip()
        Me.c_menu_file = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_file_stampa = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_menu_file_opzioni = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_mod = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_mod_copia = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_mod_copia_sel = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_mod_copia_tutto = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_mod_incolla = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_mod_incolla_agg = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_mod_incolla_sost = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_vis = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_vis_zoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_vis_zoom_centra = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_vis_zoom_ottimizza = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_vis_zoom_finestrain = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_vis_zoom_finestraout = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_vis_trasla = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_seg = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_arco = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_cerchio = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_polilin = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_poligono = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_testo = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_quota = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_quota_all = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_quota_ori = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_quota_ver = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_quotaconnessa = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_vettore = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_scalagrad = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_dis_retta = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_sel = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_sel_tutti = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_sel_nessuno = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_sel_inverti = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_menu_sel_fin = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_sel_seg = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_sel_dis = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_op = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_op_trasla = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_op_ruota = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_op_copia = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_op_elimina = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_info = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool = New System.Windows.Forms.ToolStrip()
        Me.c_tool_zdt = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_zdz = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_segmento = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_arco = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_cerchio = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_polilinea = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_poligono = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_quota = New System.Windows.Forms.ToolStripSplitButton()
        Me.c_tool_quota_all = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_quota_ori = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_quota_ver = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_vettore = New System.Windows.Forms.ToolStripButton()
        Me.c_errp = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.c_tra_att_pmed = New System.Windows.Forms.CheckBox()
        Me.c_status.SuspendLayout()
        Me.c_tscont.BottomToolStripPanel.SuspendLayout()
        Me.c_tscont.ContentPanel.SuspendLayout()
        Me.c_tscont.TopToolStripPanel.SuspendLayout()
        Me.c_tscont.SuspendLayout()
        Me.c_spcont.Panel1.SuspendLayout()
        Me.c_spcont.Panel2.SuspendLayout()
        Me.c_spcont.SuspendLayout()
        Me.c_spcont2.Panel1.SuspendLayout()
        Me.c_spcont2.Panel2.SuspendLayout()
        Me.c_spcont2.SuspendLayout()
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_meco.SuspendLayout()
        Me.c_tab.SuspendLayout()
        Me.c_tab_sti.SuspendLayout()
        Me.c_tab_liv.SuspendLayout()
        Me.c_tab_sel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.c_tab_vista.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.c_tab_cmd.SuspendLayout()
        Me.c_menu.SuspendLayout()
        Me.c_tool.SuspendLayout()
        CType(Me.c_errp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'c_status
        '
        Me.c_status.Dock = System.Windows.Forms.DockStyle.None
        Me.c_status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_status_pan_info, Me.c_status_pan_dispix, Me.c_status_pan_dismm, Me.c_status_pan_foglio, Me.c_status_pan_reale})
        Me.c_status.Location = New System.Drawing.Point(0, 0)
        Me.c_status.Name = "c_status"
        Me.c_status.Size = New System.Drawing.Size(895, 22)
        Me.c_status.TabIndex = 0
        '
        'c_status_pan_info
        '
        Me.c_status_pan_info.Name = "c_status_pan_info"
        Me.c_status_pan_info.Size = New System.Drawing.Size(792, 17)
        Me.c_status_pan_info.Spring = True
        Me.c_status_pan_info.Text = "Inserire un comando."
        Me.c_status_pan_info.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_status_pan_dispix
        '
        Me.c_status_pan_dispix.Name = "c_status_pan_dispix"
        Me.c_status_pan_dispix.Size = New System.Drawing.Size(21, 17)
        Me.c_status_pan_dispix.Text = "pix"
        Me.c_status_pan_dispix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_status_pan_dispix.ToolTipText = "Coordinate finestra [pixel]"
        '
        'c_status_pan_dismm
        '
        Me.c_status_pan_dismm.Name = "c_status_pan_dismm"
        Me.c_status_pan_dismm.Size = New System.Drawing.Size(23, 17)
        Me.c_status_pan_dismm.Text = "mm"
        Me.c_status_pan_dismm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_status_pan_dismm.ToolTipText = "Coordinate finestra [mm]"
        '
        'c_status_pan_foglio
        '
        Me.c_status_pan_foglio.Name = "c_status_pan_foglio"
        Me.c_status_pan_foglio.Size = New System.Drawing.Size(21, 17)
        Me.c_status_pan_foglio.Text = "for"
        Me.c_status_pan_foglio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_status_pan_foglio.ToolTipText = "Coordinate foglio [mm]"
        '
        'c_status_pan_reale
        '
        Me.c_status_pan_reale.Name = "c_status_pan_reale"
        Me.c_status_pan_reale.Size = New System.Drawing.Size(23, 17)
        Me.c_status_pan_reale.Text = "rea"
        Me.c_status_pan_reale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_status_pan_reale.ToolTipText = "Dimensioni reali"
        '
        'c_tscont
        '
        '
        'c_tscont.BottomToolStripPanel
        '
        Me.c_tscont.BottomToolStripPanel.Controls.Add(Me.c_status)
        '
        'c_tscont.ContentPanel
        '
        Me.c_tscont.ContentPanel.Controls.Add(Me.c_spcont)
        Me.c_tscont.ContentPanel.Size = New System.Drawing.Size(895, 517)
        Me.c_tscont.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_tscont.Location = New System.Drawing.Point(0, 0)
        Me.c_tscont.Name = "c_tscont"
        Me.c_tscont.Size = New System.Drawing.Size(895, 594)
        Me.c_tscont.TabIndex = 1
        Me.c_tscont.Text = "ToolStripContainer1"
        '
        'c_tscont.TopToolStripPanel
        '
        Me.c_tscont.TopToolStripPanel.Controls.Add(Me.c_menu)
        Me.c_tscont.TopToolStripPanel.Controls.Add(Me.c_tool)
        '
        'c_spcont
        '
        Me.c_spcont.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_spcont.Location = New System.Drawing.Point(0, 0)
        Me.c_spcont.Name = "c_spcont"
        '
        'c_spcont.Panel1
        '
        Me.c_spcont.Panel1.Controls.Add(Me.c_spcont2)
        '
        'c_spcont.Panel2
        '
        Me.c_spcont.Panel2.Controls.Add(Me.c_tab)
        Me.c_spcont.Size = New System.Drawing.Size(895, 517)
        Me.c_spcont.SplitterDistance = 633
        Me.c_spcont.TabIndex = 0
        '
        'c_spcont2
        '
        Me.c_spcont2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_spcont2.Location = New System.Drawing.Point(0, 0)
        Me.c_spcont2.Name = "c_spcont2"
        Me.c_spcont2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'c_spcont2.Panel1
        '
        Me.c_spcont2.Panel1.Controls.Add(Me.c_cad)
        '
        'c_spcont2.Panel2
        '
        Me.c_spcont2.Panel2.Controls.Add(Me.c_inptast)
        Me.c_spcont2.Size = New System.Drawing.Size(633, 517)
        Me.c_spcont2.SplitterDistance = 456
        Me.c_spcont2.TabIndex = 0
        '
        'c_cad
        '
        Me.c_cad.BackColor = System.Drawing.SystemColors.Window
        Me.c_cad.CadDisegnaLimiti = True
        Me.c_cad.CadModoMargini = MideVan.CtrMiniCad.ModoMargini.Domanda
        Me.c_cad.CadNodiAttivi = True
        Me.c_cad.ContextMenuStrip = Me.c_meco
        Me.c_cad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_cad.Location = New System.Drawing.Point(0, 0)
        Me.c_cad.Name = "c_cad"
        Me.c_cad.Size = New System.Drawing.Size(633, 456)
        Me.c_cad.TabIndex = 0
        '
        'c_meco
        '
        Me.c_meco.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_meco_ottimizza, Me.c_meco_centra, Me.ToolStripSeparator4, Me.c_meco_elimina})
        Me.c_meco.Name = "c_meco"
        Me.c_meco.Size = New System.Drawing.Size(130, 76)
        '
        'c_meco_ottimizza
        '
        Me.c_meco_ottimizza.Name = "c_meco_ottimizza"
        Me.c_meco_ottimizza.Size = New System.Drawing.Size(129, 22)
        Me.c_meco_ottimizza.Text = "Ottimizza"
        '
        'c_meco_centra
        '
        Me.c_meco_centra.Name = "c_meco_centra"
        Me.c_meco_centra.Size = New System.Drawing.Size(129, 22)
        Me.c_meco_centra.Text = "Centra"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(126, 6)
        '
        'c_meco_elimina
        '
        Me.c_meco_elimina.Name = "c_meco_elimina"
        Me.c_meco_elimina.Size = New System.Drawing.Size(129, 22)
        Me.c_meco_elimina.Text = "Cancella"
        '
        'c_inptast
        '
        Me.c_inptast.CmdCoda = Me.c_cmd_coda
        Me.c_inptast.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_inptast.Location = New System.Drawing.Point(0, 0)
        Me.c_inptast.Name = "c_inptast"
        Me.c_inptast.Size = New System.Drawing.Size(633, 57)
        Me.c_inptast.TabIndex = 0
        '
        'c_tab
        '
        Me.c_tab.Controls.Add(Me.c_tab_sti)
        Me.c_tab.Controls.Add(Me.c_tab_liv)
        Me.c_tab.Controls.Add(Me.c_tab_sel)
        Me.c_tab.Controls.Add(Me.c_tab_vista)
        Me.c_tab.Controls.Add(Me.c_tab_cmd)
        Me.c_tab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_tab.Location = New System.Drawing.Point(0, 0)
        Me.c_tab.Name = "c_tab"
        Me.c_tab.SelectedIndex = 0
        Me.c_tab.Size = New System.Drawing.Size(258, 517)
        Me.c_tab.TabIndex = 0
        '
        'c_tab_sti
        '
        Me.c_tab_sti.Controls.Add(Me.c_sti_allin)
        Me.c_tab_sti.Controls.Add(Me.c_sti_col)
        Me.c_tab_sti.Controls.Add(Me.c_cad_sti)
        Me.c_tab_sti.Location = New System.Drawing.Point(4, 22)
        Me.c_tab_sti.Name = "c_tab_sti"
        Me.c_tab_sti.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_sti.Size = New System.Drawing.Size(250, 491)
        Me.c_tab_sti.TabIndex = 0
        Me.c_tab_sti.Text = "Stili"
        Me.c_tab_sti.UseVisualStyleBackColor = True
        '
        'c_sti_allin
        '
        Me.c_sti_allin.AllineamentoOrizzontale = MideVan.G2d.AllinOriz.Left
        Me.c_sti_allin.AllineamentoVerticale = MideVan.G2d.AllinVert.Baseline
        Me.c_sti_allin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sti_allin.Location = New System.Drawing.Point(8, 390)
        Me.c_sti_allin.Name = "c_sti_allin"
        Me.c_sti_allin.Size = New System.Drawing.Size(234, 75)
        Me.c_sti_allin.TabIndex = 2
        '
        'c_sti_col
        '
        Me.c_sti_col.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sti_col.ColColore = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.c_sti_col.Location = New System.Drawing.Point(8, 284)
        Me.c_sti_col.Name = "c_sti_col"
        Me.c_sti_col.Size = New System.Drawing.Size(234, 100)
        Me.c_sti_col.TabIndex = 1
        '
        'c_cad_sti
        '
        Me.c_cad_sti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_cad_sti.Location = New System.Drawing.Point(8, 8)
        Me.c_cad_sti.Name = "c_cad_sti"
        Me.c_cad_sti.Size = New System.Drawing.Size(234, 270)
        Me.c_cad_sti.TabIndex = 0
        '
        'c_tab_liv
        '
        Me.c_tab_liv.Controls.Add(Me.c_cad_liv)
        Me.c_tab_liv.Location = New System.Drawing.Point(4, 22)
        Me.c_tab_liv.Name = "c_tab_liv"
        Me.c_tab_liv.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_liv.Size = New System.Drawing.Size(250, 491)
        Me.c_tab_liv.TabIndex = 1
        Me.c_tab_liv.Text = "Livelli"
        Me.c_tab_liv.UseVisualStyleBackColor = True
        '
        'c_cad_liv
        '
        Me.c_cad_liv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_cad_liv.Location = New System.Drawing.Point(3, 3)
        Me.c_cad_liv.Name = "c_cad_liv"
        Me.c_cad_liv.Size = New System.Drawing.Size(244, 485)
        Me.c_cad_liv.TabIndex = 0
        '
        'c_tab_sel
        '
        Me.c_tab_sel.Controls.Add(Me.GroupBox2)
        Me.c_tab_sel.Controls.Add(Me.c_tra_attiva)
        Me.c_tab_sel.Controls.Add(Me.GroupBox1)
        Me.c_tab_sel.Controls.Add(Me.c_sel_num)
        Me.c_tab_sel.Controls.Add(Me.Label1)
        Me.c_tab_sel.Location = New System.Drawing.Point(4, 22)
        Me.c_tab_sel.Name = "c_tab_sel"
        Me.c_tab_sel.Size = New System.Drawing.Size(250, 491)
        Me.c_tab_sel.TabIndex = 2
        Me.c_tab_sel.Text = "Selezione"
        Me.c_tab_sel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.c_tra_att_pmed)
        Me.GroupBox2.Controls.Add(Me.c_tra_att_din)
        Me.GroupBox2.Controls.Add(Me.c_tra_att_orto)
        Me.GroupBox2.Controls.Add(Me.c_tra_gri_dy)
        Me.GroupBox2.Controls.Add(Me.c_tra_gri_dx)
        Me.GroupBox2.Controls.Add(Me.c_tra_gri_y0)
        Me.GroupBox2.Controls.Add(Me.c_tra_gri_x0)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.c_tra_att_gri)
        Me.GroupBox2.Controls.Add(Me.c_tra_att_perp)
        Me.GroupBox2.Controls.Add(Me.c_tra_att_inte)
        Me.GroupBox2.Controls.Add(Me.c_tra_att_vici)
        Me.GroupBox2.Controls.Add(Me.c_tra_att_nodi)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 145)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(231, 264)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Opzioni trappola"
        '
        'c_tra_att_din
        '
        Me.c_tra_att_din.AutoSize = True
        Me.c_tra_att_din.Location = New System.Drawing.Point(6, 241)
        Me.c_tra_att_din.Name = "c_tra_att_din"
        Me.c_tra_att_din.Size = New System.Drawing.Size(122, 17)
        Me.c_tra_att_din.TabIndex = 14
        Me.c_tra_att_din.Text = "Proiezioni dinamiche"
        Me.c_tra_att_din.UseVisualStyleBackColor = True
        '
        'c_tra_att_orto
        '
        Me.c_tra_att_orto.AutoSize = True
        Me.c_tra_att_orto.Location = New System.Drawing.Point(6, 218)
        Me.c_tra_att_orto.Name = "c_tra_att_orto"
        Me.c_tra_att_orto.Size = New System.Drawing.Size(164, 17)
        Me.c_tra_att_orto.TabIndex = 13
        Me.c_tra_att_orto.Text = "Ortogonale (da punto chiave)"
        Me.c_tra_att_orto.UseVisualStyleBackColor = True
        '
        'c_tra_gri_dy
        '
        Me.c_tra_gri_dy.Location = New System.Drawing.Point(146, 190)
        Me.c_tra_gri_dy.Name = "c_tra_gri_dy"
        Me.c_tra_gri_dy.Size = New System.Drawing.Size(56, 20)
        Me.c_tra_gri_dy.TabIndex = 12
        '
        'c_tra_gri_dx
        '
        Me.c_tra_gri_dx.Location = New System.Drawing.Point(146, 159)
        Me.c_tra_gri_dx.Name = "c_tra_gri_dx"
        Me.c_tra_gri_dx.Size = New System.Drawing.Size(56, 20)
        Me.c_tra_gri_dx.TabIndex = 11
        '
        'c_tra_gri_y0
        '
        Me.c_tra_gri_y0.Location = New System.Drawing.Point(33, 192)
        Me.c_tra_gri_y0.Name = "c_tra_gri_y0"
        Me.c_tra_gri_y0.Size = New System.Drawing.Size(55, 20)
        Me.c_tra_gri_y0.TabIndex = 10
        '
        'c_tra_gri_x0
        '
        Me.c_tra_gri_x0.Location = New System.Drawing.Point(33, 161)
        Me.c_tra_gri_x0.Name = "c_tra_gri_x0"
        Me.c_tra_gri_x0.Size = New System.Drawing.Size(55, 20)
        Me.c_tra_gri_x0.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(94, 195)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "passo y:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(94, 164)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "passo x:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 195)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "y0:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "x0:"
        '
        'c_tra_att_gri
        '
        Me.c_tra_att_gri.AutoSize = True
        Me.c_tra_att_gri.Location = New System.Drawing.Point(6, 134)
        Me.c_tra_att_gri.Name = "c_tra_att_gri"
        Me.c_tra_att_gri.Size = New System.Drawing.Size(55, 17)
        Me.c_tra_att_gri.TabIndex = 4
        Me.c_tra_att_gri.Text = "Griglia"
        Me.c_tra_att_gri.UseVisualStyleBackColor = True
        '
        'c_tra_att_perp
        '
        Me.c_tra_att_perp.AutoSize = True
        Me.c_tra_att_perp.Location = New System.Drawing.Point(6, 111)
        Me.c_tra_att_perp.Name = "c_tra_att_perp"
        Me.c_tra_att_perp.Size = New System.Drawing.Size(183, 17)
        Me.c_tra_att_perp.TabIndex = 3
        Me.c_tra_att_perp.Text = "Perpendicolare (da punto chiave)"
        Me.c_tra_att_perp.UseVisualStyleBackColor = True
        '
        'c_tra_att_inte
        '
        Me.c_tra_att_inte.AutoSize = True
        Me.c_tra_att_inte.Location = New System.Drawing.Point(6, 88)
        Me.c_tra_att_inte.Name = "c_tra_att_inte"
        Me.c_tra_att_inte.Size = New System.Drawing.Size(79, 17)
        Me.c_tra_att_inte.TabIndex = 2
        Me.c_tra_att_inte.Text = "Intersezioni"
        Me.c_tra_att_inte.UseVisualStyleBackColor = True
        '
        'c_tra_att_vici
        '
        Me.c_tra_att_vici.AutoSize = True
        Me.c_tra_att_vici.Location = New System.Drawing.Point(6, 65)
        Me.c_tra_att_vici.Name = "c_tra_att_vici"
        Me.c_tra_att_vici.Size = New System.Drawing.Size(67, 17)
        Me.c_tra_att_vici.TabIndex = 1
        Me.c_tra_att_vici.Text = "Distanza"
        Me.c_tra_att_vici.UseVisualStyleBackColor = True
        '
        'c_tra_att_nodi
        '
        Me.c_tra_att_nodi.AutoSize = True
        Me.c_tra_att_nodi.Location = New System.Drawing.Point(6, 19)
        Me.c_tra_att_nodi.Name = "c_tra_att_nodi"
        Me.c_tra_att_nodi.Size = New System.Drawing.Size(48, 17)
        Me.c_tra_att_nodi.TabIndex = 0
        Me.c_tra_att_nodi.Text = "Nodi"
        Me.c_tra_att_nodi.UseVisualStyleBackColor = True
        '
        'c_tra_attiva
        '
        Me.c_tra_attiva.AutoSize = True
        Me.c_tra_attiva.Location = New System.Drawing.Point(11, 122)
        Me.c_tra_attiva.Name = "c_tra_attiva"
        Me.c_tra_attiva.Size = New System.Drawing.Size(97, 17)
        Me.c_tra_attiva.TabIndex = 3
        Me.c_tra_attiva.Text = "Trappola attiva"
        Me.c_tra_attiva.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.c_sel_per_esc)
        Me.GroupBox1.Controls.Add(Me.c_sel_per_int)
        Me.GroupBox1.Controls.Add(Me.c_sel_per_uni)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(231, 89)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo di selezione"
        '
        'c_sel_per_esc
        '
        Me.c_sel_per_esc.AutoSize = True
        Me.c_sel_per_esc.Location = New System.Drawing.Point(6, 65)
        Me.c_sel_per_esc.Name = "c_sel_per_esc"
        Me.c_sel_per_esc.Size = New System.Drawing.Size(94, 17)
        Me.c_sel_per_esc.TabIndex = 2
        Me.c_sel_per_esc.Text = "Per esclusione"
        Me.c_sel_per_esc.UseVisualStyleBackColor = True
        '
        'c_sel_per_int
        '
        Me.c_sel_per_int.AutoSize = True
        Me.c_sel_per_int.Location = New System.Drawing.Point(6, 42)
        Me.c_sel_per_int.Name = "c_sel_per_int"
        Me.c_sel_per_int.Size = New System.Drawing.Size(100, 17)
        Me.c_sel_per_int.TabIndex = 1
        Me.c_sel_per_int.Text = "Per intersezione"
        Me.c_sel_per_int.UseVisualStyleBackColor = True
        '
        'c_sel_per_uni
        '
        Me.c_sel_per_uni.AutoSize = True
        Me.c_sel_per_uni.Checked = True
        Me.c_sel_per_uni.Location = New System.Drawing.Point(6, 19)
        Me.c_sel_per_uni.Name = "c_sel_per_uni"
        Me.c_sel_per_uni.Size = New System.Drawing.Size(76, 17)
        Me.c_sel_per_uni.TabIndex = 0
        Me.c_sel_per_uni.TabStop = True
        Me.c_sel_per_uni.Text = "Per unione"
        Me.c_sel_per_uni.UseVisualStyleBackColor = True
        '
        'c_sel_num
        '
        Me.c_sel_num.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sel_num.Location = New System.Drawing.Point(144, 8)
        Me.c_sel_num.Name = "c_sel_num"
        Me.c_sel_num.Size = New System.Drawing.Size(98, 16)
        Me.c_sel_num.TabIndex = 1
        Me.c_sel_num.Text = "0"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Elementi selezionati:"
        '
        'c_tab_vista
        '
        Me.c_tab_vista.Controls.Add(Me.GroupBox3)
        Me.c_tab_vista.Controls.Add(Me.c_vista_zoom)
        Me.c_tab_vista.Controls.Add(Me.Label6)
        Me.c_tab_vista.Location = New System.Drawing.Point(4, 22)
        Me.c_tab_vista.Name = "c_tab_vista"
        Me.c_tab_vista.Size = New System.Drawing.Size(250, 491)
        Me.c_tab_vista.TabIndex = 3
        Me.c_tab_vista.Text = "Vista"
        Me.c_tab_vista.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.c_vista_scala)
        Me.GroupBox3.Controls.Add(Me.c_vista_alt)
        Me.GroupBox3.Controls.Add(Me.c_vista_lar)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 29)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(236, 92)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Disegno"
        '
        'c_vista_scala
        '
        Me.c_vista_scala.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vista_scala.Location = New System.Drawing.Point(93, 65)
        Me.c_vista_scala.Name = "c_vista_scala"
        Me.c_vista_scala.Size = New System.Drawing.Size(137, 20)
        Me.c_vista_scala.TabIndex = 5
        '
        'c_vista_alt
        '
        Me.c_vista_alt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vista_alt.Location = New System.Drawing.Point(93, 39)
        Me.c_vista_alt.Name = "c_vista_alt"
        Me.c_vista_alt.ReadOnly = True
        Me.c_vista_alt.Size = New System.Drawing.Size(137, 20)
        Me.c_vista_alt.TabIndex = 4
        '
        'c_vista_lar
        '
        Me.c_vista_lar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vista_lar.Location = New System.Drawing.Point(93, 13)
        Me.c_vista_lar.Name = "c_vista_lar"
        Me.c_vista_lar.ReadOnly = True
        Me.c_vista_lar.Size = New System.Drawing.Size(137, 20)
        Me.c_vista_lar.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Scala"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Altezza [mm]"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Larghezza [mm]"
        '
        'c_vista_zoom
        '
        Me.c_vista_zoom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vista_zoom.Location = New System.Drawing.Point(60, 3)
        Me.c_vista_zoom.Name = "c_vista_zoom"
        Me.c_vista_zoom.Size = New System.Drawing.Size(182, 20)
        Me.c_vista_zoom.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Zoom [%]"
        '
        'c_tab_cmd
        '
        Me.c_tab_cmd.Controls.Add(Me.c_cmd_ctr)
        Me.c_tab_cmd.Location = New System.Drawing.Point(4, 22)
        Me.c_tab_cmd.Name = "c_tab_cmd"
        Me.c_tab_cmd.Size = New System.Drawing.Size(250, 491)
        Me.c_tab_cmd.TabIndex = 4
        Me.c_tab_cmd.Text = "Comandi"
        Me.c_tab_cmd.UseVisualStyleBackColor = True
        '
        'c_cmd_ctr
        '
        Me.c_cmd_ctr.CmdCoda = Me.c_cmd_coda
        Me.c_cmd_ctr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_cmd_ctr.Location = New System.Drawing.Point(0, 0)
        Me.c_cmd_ctr.Name = "c_cmd_ctr"
        Me.c_cmd_ctr.Size = New System.Drawing.Size(250, 491)
        Me.c_cmd_ctr.TabIndex = 0
        '
        'c_menu
        '
        Me.c_menu.Dock = System.Windows.Forms.DockStyle.None
        Me.c_menu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.c_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_file, Me.c_menu_mod, Me.c_menu_vis, Me.c_menu_dis, Me.c_menu_sel, Me.c_menu_op, Me.c_menu_info})
        Me.c_menu.Location = New System.Drawing.Point(0, 0)
        Me.c_menu.Name = "c_menu"
        Me.c_menu.Size = New System.Drawing.Size(895, 24)
        Me.c_menu.TabIndex = 0
        '
        'c_menu_file
        '
        Me.c_menu_file.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_file_stampa, Me.ToolStripSeparator1, Me.c_menu_file_opzioni})
        Me.c_menu_file.Name = "c_menu_file"
        Me.c_menu_file.Size = New System.Drawing.Size(35, 20)
        Me.c_menu_file.Text = "File"
        '
        'c_menu_file_stampa
        '
        Me.c_menu_file_stampa.Name = "c_menu_file_stampa"
        Me.c_menu_file_stampa.Size = New System.Drawing.Size(133, 22)
        Me.c_menu_file_stampa.Text = "Stampa..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(130, 6)
        '
        'c_menu_file_opzioni
        '
        Me.c_menu_file_opzioni.Name = "c_menu_file_opzioni"
        Me.c_menu_file_opzioni.Size = New System.Drawing.Size(133, 22)
        Me.c_menu_file_opzioni.Text = "Opzioni..."
        '
        'c_menu_mod
        '
        Me.c_menu_mod.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_mod_copia, Me.c_menu_mod_incolla})
        Me.c_menu_mod.Name = "c_menu_mod"
        Me.c_menu_mod.Size = New System.Drawing.Size(58, 20)
        Me.c_menu_mod.Text = "Modifica"
        '
        'c_menu_mod_copia
        '
        Me.c_menu_mod_copia.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_mod_copia_sel, Me.c_menu_mod_copia_tutto})
        Me.c_menu_mod_copia.Name = "c_menu_mod_copia"
        Me.c_menu_mod_copia.Size = New System.Drawing.Size(116, 22)
        Me.c_menu_mod_copia.Text = "Copia"
        '
        'c_menu_mod_copia_sel
        '
        Me.c_menu_mod_copia_sel.Name = "c_menu_mod_copia_sel"
        Me.c_menu_mod_copia_sel.Size = New System.Drawing.Size(130, 22)
        Me.c_menu_mod_copia_sel.Text = "Selezione"
        '
        'c_menu_mod_copia_tutto
        '
        Me.c_menu_mod_copia_tutto.Name = "c_menu_mod_copia_tutto"
        Me.c_menu_mod_copia_tutto.Size = New System.Drawing.Size(130, 22)
        Me.c_menu_mod_copia_tutto.Text = "Tutto"
        '
        'c_menu_mod_incolla
        '
        Me.c_menu_mod_incolla.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_mod_incolla_agg, Me.c_menu_mod_incolla_sost})
        Me.c_menu_mod_incolla.Name = "c_menu_mod_incolla"
        Me.c_menu_mod_incolla.Size = New System.Drawing.Size(116, 22)
        Me.c_menu_mod_incolla.Text = "Incolla"
        '
        'c_menu_mod_incolla_agg
        '
        Me.c_menu_mod_incolla_agg.Name = "c_menu_mod_incolla_agg"
        Me.c_menu_mod_incolla_agg.Size = New System.Drawing.Size(132, 22)
        Me.c_menu_mod_incolla_agg.Text = "Aggiungi"
        '
        'c_menu_mod_incolla_sost
        '
        Me.c_menu_mod_incolla_sost.Name = "c_menu_mod_incolla_sost"
        Me.c_menu_mod_incolla_sost.Size = New System.Drawing.Size(132, 22)
        Me.c_menu_mod_incolla_sost.Text = "Sostituisci"
        '
        'c_menu_vis
        '
        Me.c_menu_vis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_vis_zoom, Me.c_menu_vis_trasla})
        Me.c_menu_vis.Name = "c_menu_vis"
        Me.c_menu_vis.Size = New System.Drawing.Size(64, 20)
        Me.c_menu_vis.Text = "Visualizza"
        '
        'c_menu_vis_zoom
        '
        Me.c_menu_vis_zoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_vis_zoom_centra, Me.c_menu_vis_zoom_ottimizza, Me.c_menu_vis_zoom_finestrain, Me.c_menu_vis_zoom_finestraout})
        Me.c_menu_vis_zoom.Name = "c_menu_vis_zoom"
        Me.c_menu_vis_zoom.Size = New System.Drawing.Size(114, 22)
        Me.c_menu_vis_zoom.Text = "Zoom"
        '
        'c_menu_vis_zoom_centra
        '
        Me.c_menu_vis_zoom_centra.Name = "c_menu_vis_zoom_centra"
        Me.c_menu_vis_zoom_centra.Size = New System.Drawing.Size(143, 22)
        Me.c_menu_vis_zoom_centra.Text = "Centra"
        '
        'c_menu_vis_zoom_ottimizza
        '
        Me.c_menu_vis_zoom_ottimizza.Name = "c_menu_vis_zoom_ottimizza"
        Me.c_menu_vis_zoom_ottimizza.Size = New System.Drawing.Size(143, 22)
        Me.c_menu_vis_zoom_ottimizza.Text = "Ottimizza"
        '
        'c_menu_vis_zoom_finestrain
        '
        Me.c_menu_vis_zoom_finestrain.Name = "c_menu_vis_zoom_finestrain"
        Me.c_menu_vis_zoom_finestrain.Size = New System.Drawing.Size(143, 22)
        Me.c_menu_vis_zoom_finestrain.Text = "Finestra (+)"
        '
        'c_menu_vis_zoom_finestraout
        '
        Me.c_menu_vis_zoom_finestraout.Name = "c_menu_vis_zoom_finestraout"
        Me.c_menu_vis_zoom_finestraout.Size = New System.Drawing.Size(143, 22)
        Me.c_menu_vis_zoom_finestraout.Text = "Finestra (-)"
        '
        'c_menu_vis_trasla
        '
        Me.c_menu_vis_trasla.Name = "c_menu_vis_trasla"
        Me.c_menu_vis_trasla.Size = New System.Drawing.Size(114, 22)
        Me.c_menu_vis_trasla.Text = "Trasla"
        '
        'c_menu_dis
        '
        Me.c_menu_dis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_dis_seg, Me.c_menu_dis_arco, Me.c_menu_dis_cerchio, Me.c_menu_dis_polilin, Me.c_menu_dis_poligono, Me.c_menu_dis_testo, Me.c_menu_dis_quota, Me.c_menu_dis_quotaconnessa, Me.c_menu_dis_vettore, Me.c_menu_dis_scalagrad, Me.c_menu_dis_retta})
        Me.c_menu_dis.Name = "c_menu_dis"
        Me.c_menu_dis.Size = New System.Drawing.Size(57, 20)
        Me.c_menu_dis.Text = "Disegna"
        '
        'c_menu_dis_seg
        '
        Me.c_menu_dis_seg.Name = "c_menu_dis_seg"
        Me.c_menu_dis_seg.Size = New System.Drawing.Size(163, 22)
        Me.c_menu_dis_seg.Text = "Segmento"
        '
        'c_menu_dis_arco
        '
        Me.c_menu_dis_arco.Name = "c_menu_dis_arco"
        Me.c_menu_dis_arco.Size = New System.Drawing.Size(163, 22)
        Me.c_menu_dis_arco.Text = "Arco"
        '
        'c_menu_dis_cerchio
        '
        Me.c_menu_dis_cerchio.Name = "c_menu_dis_cerchio"
        Me.c_menu_dis_cerchio.Size = New System.Drawing.Size(163, 22)
        Me.c_menu_dis_cerchio.Text = "Cerchio"
        '
        'c_menu_dis_polilin
        '
        Me.c_menu_dis_polilin.Name = "c_menu_dis_polilin"
        Me.c_menu_dis_polilin.Size = New System.Drawing.Size(163, 22)
        Me.c_menu_dis_polilin.Text = "Polilinea"
        '
        'c_menu_dis_poligono
        '
        Me.c_menu_dis_poligono.Name = "c_menu_dis_poligono"
        Me.c_menu_dis_poligono.Size = New System.Drawing.Size(163, 22)
        Me.c_menu_dis_poligono.Text = "Poligono"
        '
        'c_menu_dis_testo
        '
        Me.c_menu_dis_testo.Name = "c_menu_dis_testo"
        Me.c_menu_dis_testo.Size = New System.Drawing.Size(163, 22)
        Me.c_menu_dis_testo.Text = "Testo"
        '
        'c_menu_dis_quota
        '
        Me.c_menu_dis_quota.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_dis_quota_all, Me.c_menu_dis_quota_ori, Me.c_menu_dis_quota_ver})
        Me.c_menu_dis_quota.Name = "c_menu_dis_quota"
        Me.c_menu_dis_quota.Size = New System.Drawing.Size(163, 22)
        Me.c_menu_dis_quota.Text = "Quota"
        '
        'c_menu_dis_quota_all
        '
        Me.c_menu_dis_quota_all.Name = "c_menu_dis_quota_all"
        Me.c_menu_dis_quota_all.Size = New System.Drawing.Size(139, 22)
        Me.c_menu_dis_quota_all.Text = "Allineata"
        '
        'c_menu_dis_quota_ori
        '
        Me.c_menu_dis_quota_ori.Name = "c_menu_dis_quota_ori"
        Me.c_menu_dis_quota_ori.Size = New System.Drawing.Size(139, 22)
        Me.c_menu_dis_quota_ori.Text = "Orizzontale"
        '
        'c_menu_dis_quota_ver
        '
        Me.c_menu_dis_quota_ver.Name = "c_menu_dis_quota_ver"
        Me.c_menu_dis_quota_ver.Size = New System.Drawing.Size(139, 22)
        Me.c_menu_dis_quota_ver.Text = "Verticale"
        '
        'c_menu_dis_quotaconnessa
        '
        Me.c_menu_dis_quotaconnessa.Name = "c_menu_dis_quotaconnessa"
        Me.c_menu_dis_quotaconnessa.Size = New System.Drawing.Size(163, 22)
        Me.c_menu_dis_quotaconnessa.Text = "Quota connessa"
        '
        'c_menu_dis_vettore
        '
        Me.c_menu_dis_vettore.Name = "c_menu_dis_vettore"
        Me.c_menu_dis_vettore.Size = New System.Drawing.Size(163, 22)
        Me.c_menu_dis_vettore.Text = "Vettore"
        '
        'c_menu_dis_scalagrad
        '
        Me.c_menu_dis_scalagrad.Name = "c_menu_dis_scalagrad"
        Me.c_menu_dis_scalagrad.Size = New System.Drawing.Size(163, 22)
        Me.c_menu_dis_scalagrad.Text = "Scala Graduata"
        '
        'c_menu_dis_retta
        '
        Me.c_menu_dis_retta.Name = "c_menu_dis_retta"
        Me.c_menu_dis_retta.Size = New System.Drawing.Size(163, 22)
        Me.c_menu_dis_retta.Text = "Retta"
        '
        'c_menu_sel
        '
        Me.c_menu_sel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_sel_tutti, Me.c_menu_sel_nessuno, Me.c_menu_sel_inverti, Me.ToolStripSeparator2, Me.c_menu_sel_fin, Me.c_menu_sel_seg, Me.c_menu_sel_dis})
        Me.c_menu_sel.Name = "c_menu_sel"
        Me.c_menu_sel.Size = New System.Drawing.Size(64, 20)
        Me.c_menu_sel.Text = "Seleziona"
        '
        'c_menu_sel_tutti
        '
        Me.c_menu_sel_tutti.Name = "c_menu_sel_tutti"
        Me.c_menu_sel_tutti.Size = New System.Drawing.Size(133, 22)
        Me.c_menu_sel_tutti.Text = "Tutti"
        '
        'c_menu_sel_nessuno
        '
        Me.c_menu_sel_nessuno.Name = "c_menu_sel_nessuno"
        Me.c_menu_sel_nessuno.Size = New System.Drawing.Size(133, 22)
        Me.c_menu_sel_nessuno.Text = "Nessuno"
        '
        'c_menu_sel_inverti
        '
        Me.c_menu_sel_inverti.Name = "c_menu_sel_inverti"
        Me.c_menu_sel_inverti.Size = New System.Drawing.Size(133, 22)
        Me.c_menu_sel_inverti.Text = "Inverti"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(130, 6)
        '
        'c_menu_sel_fin
        '
        Me.c_menu_sel_fin.Name = "c_menu_sel_fin"
        Me.c_menu_sel_fin.Size = New System.Drawing.Size(133, 22)
        Me.c_menu_sel_fin.Text = "Finestra"
        '
        'c_menu_sel_seg
        '
        Me.c_menu_sel_seg.Name = "c_menu_sel_seg"
        Me.c_menu_sel_seg.Size = New System.Drawing.Size(133, 22)
        Me.c_menu_sel_seg.Text = "Segmento"
        '
        'c_menu_sel_dis
        '
        Me.c_menu_sel_dis.Name = "c_menu_sel_dis"
        Me.c_menu_sel_dis.Size = New System.Drawing.Size(133, 22)
        Me.c_menu_sel_dis.Text = "Distanza"
        '
        'c_menu_op
        '
        Me.c_menu_op.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_op_trasla, Me.c_menu_op_ruota, Me.c_menu_op_copia, Me.c_menu_op_elimina})
        Me.c_menu_op.Name = "c_menu_op"
        Me.c_menu_op.Size = New System.Drawing.Size(70, 20)
        Me.c_menu_op.Text = "Operazioni"
        '
        'c_menu_op_trasla
        '
        Me.c_menu_op_trasla.Name = "c_menu_op_trasla"
        Me.c_menu_op_trasla.Size = New System.Drawing.Size(165, 22)
        Me.c_menu_op_trasla.Text = "Trasla Selezione"
        '
        'c_menu_op_ruota
        '
        Me.c_menu_op_ruota.Name = "c_menu_op_ruota"
        Me.c_menu_op_ruota.Size = New System.Drawing.Size(165, 22)
        Me.c_menu_op_ruota.Text = "Ruota Selezione"
        '
        'c_menu_op_copia
        '
        Me.c_menu_op_copia.Name = "c_menu_op_copia"
        Me.c_menu_op_copia.Size = New System.Drawing.Size(165, 22)
        Me.c_menu_op_copia.Text = "Copia Selezione"
        '
        'c_menu_op_elimina
        '
        Me.c_menu_op_elimina.Name = "c_menu_op_elimina"
        Me.c_menu_op_elimina.Size = New System.Drawing.Size(165, 22)
        Me.c_menu_op_elimina.Text = "Elimina Selezione"
        '
        'c_menu_info
        '
        Me.c_menu_info.Name = "c_menu_info"
        Me.c_menu_info.Size = New System.Drawing.Size(24, 20)
        Me.c_menu_info.Text = "?"
        '
        'c_tool
        '
        Me.c_tool.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.c_tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_zdt, Me.c_tool_zdz, Me.ToolStripSeparator3, Me.c_tool_segmento, Me.c_tool_arco, Me.c_tool_cerchio, Me.c_tool_polilinea, Me.c_tool_poligono, Me.c_tool_quota, Me.c_tool_vettore})
        Me.c_tool.Location = New System.Drawing.Point(3, 24)
        Me.c_tool.Name = "c_tool"
        Me.c_tool.Size = New System.Drawing.Size(282, 31)
        Me.c_tool.TabIndex = 1
        '
        'c_tool_zdt
        '
        Me.c_tool_zdt.CheckOnClick = True
        Me.c_tool_zdt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_zdt.Image = CType(resources.GetObject("c_tool_zdt.Image"), System.Drawing.Image)
        Me.c_tool_zdt.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.c_tool_zdt.Name = "c_tool_zdt"
        Me.c_tool_zdt.Size = New System.Drawing.Size(28, 28)
        Me.c_tool_zdt.Text = "ToolStripButton1"
        Me.c_tool_zdt.ToolTipText = "Traslazione dinamica"
        '
        'c_tool_zdz
        '
        Me.c_tool_zdz.CheckOnClick = True
        Me.c_tool_zdz.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_zdz.Image = CType(resources.GetObject("c_tool_zdz.Image"), System.Drawing.Image)
        Me.c_tool_zdz.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.c_tool_zdz.Name = "c_tool_zdz"
        Me.c_tool_zdz.Size = New System.Drawing.Size(28, 28)
        Me.c_tool_zdz.Text = "ToolStripButton2"
        Me.c_tool_zdz.ToolTipText = "Zoom dinamico"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
        '
        'c_tool_segmento
        '
        Me.c_tool_segmento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_segmento.Image = CType(resources.GetObject("c_tool_segmento.Image"), System.Drawing.Image)
        Me.c_tool_segmento.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.c_tool_segmento.Name = "c_tool_segmento"
        Me.c_tool_segmento.Size = New System.Drawing.Size(28, 28)
        Me.c_tool_segmento.Text = "ToolStripButton3"
        Me.c_tool_segmento.ToolTipText = "Disegna un segmento"
        '
        'c_tool_arco
        '
        Me.c_tool_arco.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_arco.Image = CType(resources.GetObject("c_tool_arco.Image"), System.Drawing.Image)
        Me.c_tool_arco.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.c_tool_arco.Name = "c_tool_arco"
        Me.c_tool_arco.Size = New System.Drawing.Size(28, 28)
        Me.c_tool_arco.Text = "ToolStripButton4"
        Me.c_tool_arco.ToolTipText = "Disegna un arco di cerchio"
        '
        'c_tool_cerchio
        '
        Me.c_tool_cerchio.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_cerchio.Image = CType(resources.GetObject("c_tool_cerchio.Image"), System.Drawing.Image)
        Me.c_tool_cerchio.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.c_tool_cerchio.Name = "c_tool_cerchio"
        Me.c_tool_cerchio.Size = New System.Drawing.Size(28, 28)
        Me.c_tool_cerchio.Text = "ToolStripButton5"
        Me.c_tool_cerchio.ToolTipText = "Disegna un cerchio"
        '
        'c_tool_polilinea
        '
        Me.c_tool_polilinea.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_polilinea.Image = CType(resources.GetObject("c_tool_polilinea.Image"), System.Drawing.Image)
        Me.c_tool_polilinea.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.c_tool_polilinea.Name = "c_tool_polilinea"
        Me.c_tool_polilinea.Size = New System.Drawing.Size(28, 28)
        Me.c_tool_polilinea.Text = "ToolStripButton6"
        Me.c_tool_polilinea.ToolTipText = "Disegna una polilinea"
        '
        'c_tool_poligono
        '
        Me.c_tool_poligono.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_poligono.Image = CType(resources.GetObject("c_tool_poligono.Image"), System.Drawing.Image)
        Me.c_tool_poligono.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.c_tool_poligono.Name = "c_tool_poligono"
        Me.c_tool_poligono.Size = New System.Drawing.Size(28, 28)
        Me.c_tool_poligono.Text = "ToolStripButton7"
        Me.c_tool_poligono.ToolTipText = "Disegna un poligono"
        '
        'c_tool_quota
        '
        Me.c_tool_quota.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_quota.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_quota_all, Me.c_tool_quota_ori, Me.c_tool_quota_ver})
        Me.c_tool_quota.Image = CType(resources.GetObject("c_tool_quota.Image"), System.Drawing.Image)
        Me.c_tool_quota.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.c_tool_quota.Name = "c_tool_quota"
        Me.c_tool_quota.Size = New System.Drawing.Size(40, 28)
        Me.c_tool_quota.Text = "ToolStripSplitButton1"
        Me.c_tool_quota.ToolTipText = "Disegna una quota allineata"
        '
        'c_tool_quota_all
        '
        Me.c_tool_quota_all.Image = CType(resources.GetObject("c_tool_quota_all.Image"), System.Drawing.Image)
        Me.c_tool_quota_all.Name = "c_tool_quota_all"
        Me.c_tool_quota_all.Size = New System.Drawing.Size(139, 22)
        Me.c_tool_quota_all.Text = "Allineata"
        '
        'c_tool_quota_ori
        '
        Me.c_tool_quota_ori.Image = CType(resources.GetObject("c_tool_quota_ori.Image"), System.Drawing.Image)
        Me.c_tool_quota_ori.Name = "c_tool_quota_ori"
        Me.c_tool_quota_ori.Size = New System.Drawing.Size(139, 22)
        Me.c_tool_quota_ori.Text = "Orizzontale"
        '
        'c_tool_quota_ver
        '
        Me.c_tool_quota_ver.Image = CType(resources.GetObject("c_tool_quota_ver.Image"), System.Drawing.Image)
        Me.c_tool_quota_ver.Name = "c_tool_quota_ver"
        Me.c_tool_quota_ver.Size = New System.Drawing.Size(139, 22)
        Me.c_tool_quota_ver.Text = "Verticale"
        '
        'c_tool_vettore
        '
        Me.c_tool_vettore.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_vettore.Image = CType(resources.GetObject("c_tool_vettore.Image"), System.Drawing.Image)
        Me.c_tool_vettore.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.c_tool_vettore.Name = "c_tool_vettore"
        Me.c_tool_vettore.Size = New System.Drawing.Size(28, 28)
        Me.c_tool_vettore.Text = "ToolStripButton8"
        Me.c_tool_vettore.ToolTipText = "Disegna un vettore"
        '
        'c_errp
        '
        Me.c_errp.ContainerControl = Me
        '
        'c_tra_att_pmed
        '
        Me.c_tra_att_pmed.AutoSize = True
        Me.c_tra_att_pmed.Location = New System.Drawing.Point(6, 42)
        Me.c_tra_att_pmed.Name = "c_tra_att_pmed"
        Me.c_tra_att_pmed.Size = New System.Drawing.Size(75, 17)
        Me.c_tra_att_pmed.TabIndex = 15
        Me.c_tra_att_pmed.Text = "Punti medi"
        Me.c_tra_att_pmed.UseVisualStyleBackColor = True
        '
        'CadForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(895, 594)
        Me.Controls.Add(Me.c_tscont)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.c_menu
        Me.Name = "CadForm"
        Me.Text = "calrara IS Cad - www.midevan.it"
        Me.c_status.ResumeLayout(False)
        Me.c_status.PerformLayout()
        Me.c_tscont.BottomToolStripPanel.ResumeLayout(False)
        Me.c_tscont.BottomToolStripPanel.PerformLayout()
        Me.c_tscont.ContentPanel.ResumeLayout(False)
        Me.c_tscont.TopToolStripPanel.ResumeLayout(False)
        Me.c_tscont.TopToolStripPanel.PerformLayout()
        Me.c_tscont.ResumeLayout(False)
        Me.c_tscont.PerformLayout()
        Me.c_spcont.Panel1.ResumeLayout(False)
        Me.c_spcont.Panel2.ResumeLayout(False)
        Me.c_spcont.ResumeLayout(False)
        Me.c_spcont2.Panel1.ResumeLayout(False)
        Me.c_spcont2.Panel2.ResumeLayout(False)
        Me.c_spcont2.ResumeLayout(False)
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_meco.ResumeLayout(False)
        Me.c_tab.ResumeLayout(False)
        Me.c_tab_sti.ResumeLayout(False)
        Me.c_tab_liv.ResumeLayout(False)
        Me.c_tab_sel.ResumeLayout(False)
        Me.c_tab_sel.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.c_tab_vista.ResumeLayout(False)
        Me.c_tab_vista.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.c_tab_cmd.ResumeLayout(False)
        Me.c_menu.ResumeLayout(False)
        Me.c_menu.PerformLayout()
        Me.c_tool.ResumeLayout(False)
        Me.c_tool.PerformLayout()
        CType(Me.c_errp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class

Partial Class Form6
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form6))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.IpostaComeD1PerTestDiMarklandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImoostaComeD1PerTestDiMarklandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bt_conci_elim = New System.Windows.Forms.Button()
        Me.bt_conci_agg = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.bt_elim_giac = New System.Windows.Forms.Button()
        Me.err_prov2 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.p_piani = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.p_poli = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lb_dipXmark = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Ctr_densita1 = New CalroRia.ctr_densita()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.cm_test = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.p_markland = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.c_attr = New MideVan.CtrNumero()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.c_markl_dip1 = New MideVan.CtrNumero()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.c_markl_dipdir1 = New MideVan.CtrNumero()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.c_markl_dip2 = New MideVan.CtrNumero()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.c_markl_dipdir2 = New MideVan.CtrNumero()
        Me.lb_dipdir_fr = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lb_dip_fr = New System.Windows.Forms.Label()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.tp_giaciture = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cb_fronte = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.c_dipdir_fronte = New MideVan.CtrNumero()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.c_dip_fronte = New MideVan.CtrNumero()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.bt_giac_insExcel = New System.Windows.Forms.Button()
        Me.bt_agg_giac = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.CtrGri_Giaciture = New MideVan.CtrGriStringhe()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txt_dipdir = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_dip = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.err_prov2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.p_piani.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.p_poli.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.p_markland.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.tp_giaciture.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IpostaComeD1PerTestDiMarklandToolStripMenuItem, Me.ImoostaComeD1PerTestDiMarklandToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(279, 48)
        '
        'IpostaComeD1PerTestDiMarklandToolStripMenuItem
        '
        Me.IpostaComeD1PerTestDiMarklandToolStripMenuItem.Name = "IpostaComeD1PerTestDiMarklandToolStripMenuItem"
        Me.IpostaComeD1PerTestDiMarklandToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.IpostaComeD1PerTestDiMarklandToolStripMenuItem.Text = "imposta come D1 per Test di Markland"
        '
        'ImoostaComeD1PerTestDiMarklandToolStripMenuItem
        '
        Me.ImoostaComeD1PerTestDiMarklandToolStripMenuItem.Name = "ImoostaComeD1PerTestDiMarklandToolStripMenuItem"
        Me.ImoostaComeD1PerTestDiMarklandToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.ImoostaComeD1PerTestDiMarklandToolStripMenuItem.Text = "imposta come D2 per Test di Markland"
        '
        'bt_conci_elim
        '
        Me.bt_conci_elim.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_conci_elim.Image = CType(resources.GetObject("bt_conci_elim.Image"), System.Drawing.Image)
        Me.bt_conci_elim.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.bt_conci_elim.Location = New System.Drawing.Point(226, 3)
        Me.bt_conci_elim.Name = "bt_conci_elim"
        Me.bt_conci_elim.Size = New System.Drawing.Size(25, 25)
        Me.bt_conci_elim.TabIndex = 217
        Me.ToolTip1.SetToolTip(Me.bt_conci_elim, "elimina il test di Markland selezionato")
        Me.bt_conci_elim.UseVisualStyleBackColor = False
        '
        'bt_conci_agg
        '
        Me.bt_conci_agg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.bt_conci_agg.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_conci_agg.Image = CType(resources.GetObject("bt_conci_agg.Image"), System.Drawing.Image)
        Me.bt_conci_agg.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.bt_conci_agg.Location = New System.Drawing.Point(201, 3)
        Me.bt_conci_agg.Name = "bt_conci_agg"
        Me.bt_conci_agg.Size = New System.Drawing.Size(25, 25)
        Me.bt_conci_agg.TabIndex = 216
        Me.ToolTip1.SetToolTip(Me.bt_conci_agg, "aggiunge nuovo test di Markland")
        Me.bt_conci_agg.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(437, 36)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(24, 24)
        Me.Button6.TabIndex = 68
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Button6, "salva immagine")
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(437, 60)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(24, 23)
        Me.Button4.TabIndex = 63
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Button4, "Visualizza esempi di lettura test di Markland")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'bt_elim_giac
        '
        Me.bt_elim_giac.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt_elim_giac.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_elim_giac.Image = CType(resources.GetObject("bt_elim_giac.Image"), System.Drawing.Image)
        Me.bt_elim_giac.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_elim_giac.Location = New System.Drawing.Point(130, 604)
        Me.bt_elim_giac.Name = "bt_elim_giac"
        Me.bt_elim_giac.Size = New System.Drawing.Size(75, 25)
        Me.bt_elim_giac.TabIndex = 13
        Me.bt_elim_giac.Text = "     Elimina"
        Me.ToolTip1.SetToolTip(Me.bt_elim_giac, "elimina il punto selezionato o l'ultimo dell'elenco")
        '
        'err_prov2
        '
        Me.err_prov2.ContainerControl = Me
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControl2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Size = New System.Drawing.Size(976, 801)
        Me.SplitContainer1.SplitterDistance = 713
        Me.SplitContainer1.TabIndex = 158
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(277, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(696, 706)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.Controls.Add(Me.p_piani)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(688, 678)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Piani"
        '
        'p_piani
        '
        Me.p_piani.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.p_piani.BackColor = System.Drawing.Color.White
        Me.p_piani.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_piani.Controls.Add(Me.Label4)
        Me.p_piani.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p_piani.ForeColor = System.Drawing.Color.Red
        Me.p_piani.Location = New System.Drawing.Point(8, 8)
        Me.p_piani.Name = "p_piani"
        Me.p_piani.Size = New System.Drawing.Size(675, 666)
        Me.p_piani.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(277, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Versione DEMO (giaciure non modificabili)"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.p_poli)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(688, 678)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Poli"
        '
        'p_poli
        '
        Me.p_poli.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.p_poli.BackColor = System.Drawing.Color.White
        Me.p_poli.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_poli.Controls.Add(Me.Label5)
        Me.p_poli.Location = New System.Drawing.Point(8, 8)
        Me.p_poli.Name = "p_poli"
        Me.p_poli.Size = New System.Drawing.Size(675, 666)
        Me.p_poli.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(16, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(342, 16)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Versione DEMO (giaciure non modificabili)"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lb_dipXmark)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Ctr_densita1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(688, 678)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "% Densità"
        '
        'lb_dipXmark
        '
        Me.lb_dipXmark.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_dipXmark.BackColor = System.Drawing.Color.FromArgb(236, 255, 236)
        Me.lb_dipXmark.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lb_dipXmark.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_dipXmark.Location = New System.Drawing.Point(526, 15)
        Me.lb_dipXmark.Name = "lb_dipXmark"
        Me.lb_dipXmark.Size = New System.Drawing.Size(149, 42)
        Me.lb_dipXmark.TabIndex = 5
        Me.lb_dipXmark.Text = "D1  dip:          dipdir:" & vbCrLf & "D2  dip:          dipdir:"
        Me.lb_dipXmark.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb_dipXmark.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(25, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(289, 16)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Versione DEMO (giaciure non modificabili)"
        '
        'Ctr_densita1
        '
        Me.Ctr_densita1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ctr_densita1.BackColor = System.Drawing.Color.White
        Me.Ctr_densita1.Bloccato = True
        Me.Ctr_densita1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Ctr_densita1.ColSter = False
        Me.Ctr_densita1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Ctr_densita1.Location = New System.Drawing.Point(8, 8)
        Me.Ctr_densita1.Name = "Ctr_densita1"
        Me.Ctr_densita1.Size = New System.Drawing.Size(675, 666)
        Me.Ctr_densita1.TabIndex = 4
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.bt_conci_elim)
        Me.TabPage4.Controls.Add(Me.bt_conci_agg)
        Me.TabPage4.Controls.Add(Me.cm_test)
        Me.TabPage4.Controls.Add(Me.GroupBox5)
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(688, 678)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Test di Markland"
        '
        'cm_test
        '
        Me.cm_test.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cm_test.FormattingEnabled = True
        Me.cm_test.Location = New System.Drawing.Point(138, 4)
        Me.cm_test.Name = "cm_test"
        Me.cm_test.Size = New System.Drawing.Size(62, 23)
        Me.cm_test.TabIndex = 217
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.Button5)
        Me.GroupBox5.Controls.Add(Me.Button6)
        Me.GroupBox5.Controls.Add(Me.Button4)
        Me.GroupBox5.Controls.Add(Me.Label36)
        Me.GroupBox5.Controls.Add(Me.Button7)
        Me.GroupBox5.Controls.Add(Me.Label35)
        Me.GroupBox5.Controls.Add(Me.Label34)
        Me.GroupBox5.Controls.Add(Me.Label33)
        Me.GroupBox5.Controls.Add(Me.Label32)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.p_markland)
        Me.GroupBox5.Controls.Add(Me.c_attr)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Panel11)
        Me.GroupBox5.Controls.Add(Me.c_markl_dip1)
        Me.GroupBox5.Controls.Add(Me.Label27)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.Panel10)
        Me.GroupBox5.Controls.Add(Me.c_markl_dipdir1)
        Me.GroupBox5.Controls.Add(Me.Label26)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.Panel9)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Controls.Add(Me.c_markl_dip2)
        Me.GroupBox5.Controls.Add(Me.Panel8)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.Label24)
        Me.GroupBox5.Controls.Add(Me.c_markl_dipdir2)
        Me.GroupBox5.Controls.Add(Me.lb_dipdir_fr)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.lb_dip_fr)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(671, 666)
        Me.GroupBox5.TabIndex = 216
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Test di Markland n° = "
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(437, 83)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(24, 24)
        Me.Button5.TabIndex = 66
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(467, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(161, 12)
        Me.Label36.TabIndex = 76
        Me.Label36.Text = "Relazione singola del test evidenziato" & vbCrLf
        '
        'Button7
        '
        Me.Button7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button7.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button7.Location = New System.Drawing.Point(437, 12)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(24, 24)
        Me.Button7.TabIndex = 214
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(467, 42)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(72, 12)
        Me.Label35.TabIndex = 75
        Me.Label35.Text = "Salva immagine"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(467, 66)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(200, 12)
        Me.Label34.TabIndex = 74
        Me.Label34.Text = "Visualizza esempi di lettura del Test d Markland"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(467, 89)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(170, 12)
        Me.Label33.TabIndex = 73
        Me.Label33.Text = "Apri ""Stabilità cuneo 3D"" con questi dati"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(201, 31)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(27, 14)
        Me.Label32.TabIndex = 72
        Me.Label32.Text = "Ø = "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(48, 33)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(136, 14)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "Angolo d'attrito medio :"
        '
        'p_markland
        '
        Me.p_markland.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.p_markland.BackColor = System.Drawing.Color.White
        Me.p_markland.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_markland.Controls.Add(Me.Label13)
        Me.p_markland.Location = New System.Drawing.Point(6, 112)
        Me.p_markland.Name = "p_markland"
        Me.p_markland.Size = New System.Drawing.Size(659, 549)
        Me.p_markland.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(16, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(291, 16)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Versione DEMO (giaciure non modificabili)"
        '
        'c_attr
        '
        Me.c_attr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_attr.Location = New System.Drawing.Point(230, 28)
        Me.c_attr.Name = "c_attr"
        Me.c_attr.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_attr.Size = New System.Drawing.Size(52, 20)
        Me.c_attr.TabIndex = 35
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(136, 52)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 14)
        Me.Label15.TabIndex = 36
        Me.Label15.Text = "Fronte:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(195, 51)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(33, 14)
        Me.Label17.TabIndex = 39
        Me.Label17.Text = "dip = "
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(289, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 14)
        Me.Label16.TabIndex = 41
        Me.Label16.Text = "dip-dir = "
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(63, 71)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(119, 14)
        Me.Label20.TabIndex = 42
        Me.Label20.Text = "Prima discontinuità :"
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Location = New System.Drawing.Point(26, 34)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(12, 12)
        Me.Panel11.TabIndex = 61
        '
        'c_markl_dip1
        '
        Me.c_markl_dip1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_markl_dip1.Location = New System.Drawing.Point(230, 67)
        Me.c_markl_dip1.Name = "c_markl_dip1"
        Me.c_markl_dip1.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_markl_dip1.Size = New System.Drawing.Size(52, 20)
        Me.c_markl_dip1.TabIndex = 43
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(18, 32)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(30, 14)
        Me.Label27.TabIndex = 62
        Me.Label27.Text = "(     )"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(195, 70)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(33, 14)
        Me.Label19.TabIndex = 44
        Me.Label19.Text = "dip = "
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Black
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.ForeColor = System.Drawing.Color.Black
        Me.Panel10.Location = New System.Drawing.Point(26, 54)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(12, 12)
        Me.Panel10.TabIndex = 59
        '
        'c_markl_dipdir1
        '
        Me.c_markl_dipdir1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_markl_dipdir1.Location = New System.Drawing.Point(340, 68)
        Me.c_markl_dipdir1.Name = "c_markl_dipdir1"
        Me.c_markl_dipdir1.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_markl_dipdir1.Size = New System.Drawing.Size(52, 20)
        Me.c_markl_dipdir1.TabIndex = 45
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(9, 52)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 14)
        Me.Label26.TabIndex = 60
        Me.Label26.Text = "(fr     )"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(289, 71)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(49, 14)
        Me.Label18.TabIndex = 46
        Me.Label18.Text = "dip-dir = "
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Blue
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Location = New System.Drawing.Point(26, 91)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(12, 12)
        Me.Panel9.TabIndex = 57
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(48, 89)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(134, 14)
        Me.Label23.TabIndex = 47
        Me.Label23.Text = "Seconda discontinuità :"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(5, 89)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(43, 14)
        Me.Label25.TabIndex = 58
        Me.Label25.Text = "(D2     )"
        '
        'c_markl_dip2
        '
        Me.c_markl_dip2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_markl_dip2.Location = New System.Drawing.Point(230, 89)
        Me.c_markl_dip2.Name = "c_markl_dip2"
        Me.c_markl_dip2.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_markl_dip2.Size = New System.Drawing.Size(52, 20)
        Me.c_markl_dip2.TabIndex = 48
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Red
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Location = New System.Drawing.Point(26, 73)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(12, 12)
        Me.Panel8.TabIndex = 55
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(195, 92)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(33, 14)
        Me.Label22.TabIndex = 49
        Me.Label22.Text = "dip = "
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(5, 71)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(43, 14)
        Me.Label24.TabIndex = 56
        Me.Label24.Text = "(D1     )"
        '
        'c_markl_dipdir2
        '
        Me.c_markl_dipdir2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_markl_dipdir2.Location = New System.Drawing.Point(340, 90)
        Me.c_markl_dipdir2.Name = "c_markl_dipdir2"
        Me.c_markl_dipdir2.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_markl_dipdir2.Size = New System.Drawing.Size(52, 20)
        Me.c_markl_dipdir2.TabIndex = 50
        '
        'lb_dipdir_fr
        '
        Me.lb_dipdir_fr.BackColor = System.Drawing.Color.White
        Me.lb_dipdir_fr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lb_dipdir_fr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_dipdir_fr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_dipdir_fr.Location = New System.Drawing.Point(340, 51)
        Me.lb_dipdir_fr.Name = "lb_dipdir_fr"
        Me.lb_dipdir_fr.Size = New System.Drawing.Size(40, 14)
        Me.lb_dipdir_fr.TabIndex = 54
        Me.lb_dipdir_fr.Text = "- - - "
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(289, 93)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(49, 14)
        Me.Label21.TabIndex = 51
        Me.Label21.Text = "dip-dir = "
        '
        'lb_dip_fr
        '
        Me.lb_dip_fr.BackColor = System.Drawing.Color.White
        Me.lb_dip_fr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lb_dip_fr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_dip_fr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_dip_fr.Location = New System.Drawing.Point(230, 50)
        Me.lb_dip_fr.Name = "lb_dip_fr"
        Me.lb_dip_fr.Size = New System.Drawing.Size(40, 14)
        Me.lb_dip_fr.TabIndex = 53
        Me.lb_dip_fr.Text = "- - - "
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.tp_giaciture)
        Me.TabControl2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl2.Location = New System.Drawing.Point(4, 3)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(271, 706)
        Me.TabControl2.TabIndex = 159
        '
        'tp_giaciture
        '
        Me.tp_giaciture.BackColor = System.Drawing.SystemColors.Control
        Me.tp_giaciture.Controls.Add(Me.Panel5)
        Me.tp_giaciture.Location = New System.Drawing.Point(4, 24)
        Me.tp_giaciture.Name = "tp_giaciture"
        Me.tp_giaciture.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_giaciture.Size = New System.Drawing.Size(263, 678)
        Me.tp_giaciture.TabIndex = 0
        Me.tp_giaciture.Text = "Giaciture"
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.cb_fronte)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.c_dipdir_fronte)
        Me.Panel5.Controls.Add(Me.Label11)
        Me.Panel5.Controls.Add(Me.c_dip_fronte)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Controls.Add(Me.bt_giac_insExcel)
        Me.Panel5.Controls.Add(Me.bt_elim_giac)
        Me.Panel5.Controls.Add(Me.bt_agg_giac)
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel5.Location = New System.Drawing.Point(4, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(256, 669)
        Me.Panel5.TabIndex = 158
        '
        'cb_fronte
        '
        Me.cb_fronte.AutoSize = True
        Me.cb_fronte.Location = New System.Drawing.Point(12, 58)
        Me.cb_fronte.Name = "cb_fronte"
        Me.cb_fronte.Size = New System.Drawing.Size(15, 14)
        Me.cb_fronte.TabIndex = 38
        Me.cb_fronte.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(134, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 15)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "dip-dir = "
        '
        'c_dipdir_fronte
        '
        Me.c_dipdir_fronte.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_dipdir_fronte.Location = New System.Drawing.Point(191, 54)
        Me.c_dipdir_fronte.Name = "c_dipdir_fronte"
        Me.c_dipdir_fronte.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_dipdir_fronte.Size = New System.Drawing.Size(52, 20)
        Me.c_dipdir_fronte.TabIndex = 36
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(33, 55)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 15)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "dip = "
        '
        'c_dip_fronte
        '
        Me.c_dip_fronte.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_dip_fronte.Location = New System.Drawing.Point(72, 53)
        Me.c_dip_fronte.Name = "c_dip_fronte"
        Me.c_dip_fronte.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R)
        Me.c_dip_fronte.Size = New System.Drawing.Size(52, 20)
        Me.c_dip_fronte.TabIndex = 34
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(7, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(170, 12)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "(Dip (inclinazione); DipDir (immersione))"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label9.Location = New System.Drawing.Point(4, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 18)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Fronte :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 107)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(170, 12)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "(Dip (inclinazione); DipDir (immersione))"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7.Location = New System.Drawing.Point(6, 86)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 18)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Giaciture :"
        '
        'bt_giac_insExcel
        '
        Me.bt_giac_insExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt_giac_insExcel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_giac_insExcel.Image = CType(resources.GetObject("bt_giac_insExcel.Image"), System.Drawing.Image)
        Me.bt_giac_insExcel.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_giac_insExcel.Location = New System.Drawing.Point(66, 633)
        Me.bt_giac_insExcel.Name = "bt_giac_insExcel"
        Me.bt_giac_insExcel.Size = New System.Drawing.Size(111, 30)
        Me.bt_giac_insExcel.TabIndex = 29
        Me.bt_giac_insExcel.Text = "      Incolla da Excel" & vbCrLf
        Me.bt_giac_insExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bt_agg_giac
        '
        Me.bt_agg_giac.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt_agg_giac.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_agg_giac.Image = CType(resources.GetObject("bt_agg_giac.Image"), System.Drawing.Image)
        Me.bt_agg_giac.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_agg_giac.Location = New System.Drawing.Point(49, 604)
        Me.bt_agg_giac.Name = "bt_agg_giac"
        Me.bt_agg_giac.Size = New System.Drawing.Size(75, 25)
        Me.bt_agg_giac.TabIndex = 12
        Me.bt_agg_giac.Text = "    Aggiungi"
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.CtrGri_Giaciture)
        Me.Panel6.Location = New System.Drawing.Point(5, 122)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(244, 476)
        Me.Panel6.TabIndex = 1
        '
        'CtrGri_Giaciture
        '
        Me.CtrGri_Giaciture.AutoScroll = True
        Me.CtrGri_Giaciture.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.CtrGri_Giaciture.BackColor = System.Drawing.Color.Azure
        Me.CtrGri_Giaciture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrGri_Giaciture.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrGri_Giaciture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CtrGri_Giaciture.GriAttivaCSV = True
        Me.CtrGri_Giaciture.Location = New System.Drawing.Point(0, 0)
        Me.CtrGri_Giaciture.Name = "CtrGri_Giaciture"
        Me.CtrGri_Giaciture.Size = New System.Drawing.Size(240, 472)
        Me.CtrGri_Giaciture.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RadioButton7)
        Me.GroupBox4.Controls.Add(Me.RadioButton9)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(16, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(112, 72)
        Me.GroupBox4.TabIndex = 157
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "visualizzazione giaciture"
        '
        'RadioButton7
        '
        Me.RadioButton7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton7.Location = New System.Drawing.Point(16, 32)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(88, 16)
        Me.RadioButton7.TabIndex = 6
        Me.RadioButton7.Text = "semi - cerchi"
        '
        'RadioButton9
        '
        Me.RadioButton9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton9.Location = New System.Drawing.Point(16, 48)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(88, 16)
        Me.RadioButton9.TabIndex = 5
        Me.RadioButton9.Text = "semi - ellissi"
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(877, 46)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 26)
        Me.Button3.TabIndex = 148
        Me.Button3.Text = "   Annulla"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(877, 15)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 25)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "    Conferma"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.txt_dipdir)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txt_dip)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.RadioButton8)
        Me.GroupBox3.Controls.Add(Me.RadioButton10)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(427, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(444, 72)
        Me.GroupBox3.TabIndex = 156
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Elaborazione desità"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {" area:  1 %", " area:  5 %", " area:  10 %", " area:  0.5 %", " area:  0.1 %"})
        Me.ComboBox1.Location = New System.Drawing.Point(257, 32)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(88, 22)
        Me.ComboBox1.TabIndex = 15
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(359, 30)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(70, 24)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "     elabora"
        '
        'txt_dipdir
        '
        Me.txt_dipdir.Location = New System.Drawing.Point(207, 24)
        Me.txt_dipdir.Name = "txt_dipdir"
        Me.txt_dipdir.Size = New System.Drawing.Size(40, 20)
        Me.txt_dipdir.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(175, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "dip-dir:"
        '
        'txt_dip
        '
        Me.txt_dip.Location = New System.Drawing.Point(130, 24)
        Me.txt_dip.Name = "txt_dip"
        Me.txt_dip.Size = New System.Drawing.Size(40, 20)
        Me.txt_dip.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(111, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "dip:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(143, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "linea di stendimento :"
        '
        'RadioButton8
        '
        Me.RadioButton8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton8.Location = New System.Drawing.Point(8, 24)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(104, 16)
        Me.RadioButton8.TabIndex = 7
        Me.RadioButton8.Text = "con correzione :"
        '
        'RadioButton10
        '
        Me.RadioButton10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton10.Location = New System.Drawing.Point(8, 48)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(112, 16)
        Me.RadioButton10.TabIndex = 5
        Me.RadioButton10.Text = "senza correzione"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(134, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(90, 72)
        Me.GroupBox1.TabIndex = 152
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "colore sfondo"
        '
        'RadioButton2
        '
        Me.RadioButton2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(16, 40)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(48, 16)
        Me.RadioButton2.TabIndex = 6
        Me.RadioButton2.Text = "nero"
        '
        'RadioButton1
        '
        Me.RadioButton1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(16, 24)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(63, 16)
        Me.RadioButton1.TabIndex = 5
        Me.RadioButton1.Text = "bianco"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton6)
        Me.GroupBox2.Controls.Add(Me.RadioButton5)
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(230, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(191, 72)
        Me.GroupBox2.TabIndex = 153
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "stereogramma"
        '
        'RadioButton6
        '
        Me.RadioButton6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton6.Location = New System.Drawing.Point(99, 24)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(80, 16)
        Me.RadioButton6.TabIndex = 8
        Me.RadioButton6.Text = "passo di 5°"
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton5.Location = New System.Drawing.Point(10, 40)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(79, 18)
        Me.RadioButton5.TabIndex = 7
        Me.RadioButton5.Text = "passo di 2°"
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(99, 40)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(85, 18)
        Me.RadioButton3.TabIndex = 6
        Me.RadioButton3.Text = "passo di 10°"
        '
        'RadioButton4
        '
        Me.RadioButton4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton4.Location = New System.Drawing.Point(10, 24)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(80, 16)
        Me.RadioButton4.TabIndex = 5
        Me.RadioButton4.Text = "invisibile"
        '
        'Form6
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(976, 801)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(30, 105)
        Me.Name = "Form6"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Giaciture - Densità poli - Stabilità"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.err_prov2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.p_piani.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.p_poli.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.p_markland.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.tp_giaciture.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents p_piani As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents p_poli As System.Windows.Forms.Panel
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents txt_dipdir As System.Windows.Forms.TextBox
    Friend WithEvents txt_dip As System.Windows.Forms.TextBox
    Friend WithEvents err_prov2 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents CtrGri_Giaciture As MideVan.CtrGriStringhe
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents bt_elim_giac As System.Windows.Forms.Button
    Friend WithEvents bt_agg_giac As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents bt_giac_insExcel As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents c_dipdir_fronte As MideVan.CtrNumero
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents c_dip_fronte As MideVan.CtrNumero
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents tp_giaciture As System.Windows.Forms.TabPage
    Friend WithEvents cb_fronte As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents c_markl_dipdir2 As MideVan.CtrNumero
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents c_markl_dip2 As MideVan.CtrNumero
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents c_markl_dipdir1 As MideVan.CtrNumero
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents c_markl_dip1 As MideVan.CtrNumero
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents c_attr As MideVan.CtrNumero
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents p_markland As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lb_dipdir_fr As System.Windows.Forms.Label
    Friend WithEvents lb_dip_fr As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents IpostaComeD1PerTestDiMarklandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImoostaComeD1PerTestDiMarklandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Ctr_densita1 As CalroRia.ctr_densita
    Friend WithEvents lb_dipXmark As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cm_test As System.Windows.Forms.ComboBox
    Friend WithEvents bt_conci_elim As System.Windows.Forms.Button
    Friend WithEvents bt_conci_agg As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class

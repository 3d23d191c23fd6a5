Partial Class RiepilogoSpt
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue é richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RiepilogoSpt))
        Me.tabcontrol = New System.Windows.Forms.TabControl()
        Me.Tab_DensRel = New System.Windows.Forms.TabPage()
        Me.fogliodr = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsb_copia = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salva = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proppag = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampa = New System.Windows.Forms.ToolStripButton()
        Me.Tab_Fi = New System.Windows.Forms.TabPage()
        Me.fogliofi = New System.Windows.Forms.Panel()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.tsb_copiafi = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salvafi = New System.Windows.Forms.ToolStripButton()
        Me.tsb_propagfi = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampafi = New System.Windows.Forms.ToolStripButton()
        Me.Tab_E = New System.Windows.Forms.TabPage()
        Me.foglioe = New System.Windows.Forms.Panel()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.tsb_copiae = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salvae = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proppage = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampae = New System.Windows.Forms.ToolStripButton()
        Me.Tab_G0 = New System.Windows.Forms.TabPage()
        Me.fogliog = New System.Windows.Forms.Panel()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.tsb_copiag = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salvag = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proppagg = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampag = New System.Windows.Forms.ToolStripButton()
        Me.Tab_Cu = New System.Windows.Forms.TabPage()
        Me.fogliocu = New System.Windows.Forms.Panel()
        Me.ToolStrip6 = New System.Windows.Forms.ToolStrip()
        Me.tsb_copiacu = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salvacu = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proppagcu = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampacu = New System.Windows.Forms.ToolStripButton()
        Me.Tab_M = New System.Windows.Forms.TabPage()
        Me.fogliom = New System.Windows.Forms.Panel()
        Me.ToolStrip7 = New System.Windows.Forms.ToolStrip()
        Me.tsb_copiam = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salvam = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proppagm = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampam = New System.Windows.Forms.ToolStripButton()
        Me.Tab_Eu = New System.Windows.Forms.TabPage()
        Me.foglioeu = New System.Windows.Forms.Panel()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tsb_copiaeu = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salvaeu = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proppageu = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampaeu = New System.Windows.Forms.ToolStripButton()
        Me.Tab_Liq = New System.Windows.Forms.TabPage()
        Me.foglioliq = New System.Windows.Forms.Panel()
        Me.ToolStrip8 = New System.Windows.Forms.ToolStrip()
        Me.tsb_copialiq = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salvaliq = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proprpagliq = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampaliq = New System.Windows.Forms.ToolStripButton()
        Me.Tab_Vs = New System.Windows.Forms.TabPage()
        Me.fogliovs = New System.Windows.Forms.Panel()
        Me.ToolStrip9 = New System.Windows.Forms.ToolStrip()
        Me.tsb_copiavs = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salvavs = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proppagvs = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampavs = New System.Windows.Forms.ToolStripButton()
        Me.Tab_Addens = New System.Windows.Forms.TabPage()
        Me.foglioaddens = New System.Windows.Forms.Panel()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip10 = New System.Windows.Forms.ToolStrip()
        Me.tsb_copia_addens = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salva_addens = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proppag_addens = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampa_addens = New System.Windows.Forms.ToolStripButton()
        Me.tabcontrol.SuspendLayout()
        Me.Tab_DensRel.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Tab_Fi.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.Tab_E.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.Tab_G0.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.Tab_Cu.SuspendLayout()
        Me.ToolStrip6.SuspendLayout()
        Me.Tab_M.SuspendLayout()
        Me.ToolStrip7.SuspendLayout()
        Me.Tab_Eu.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Tab_Liq.SuspendLayout()
        Me.ToolStrip8.SuspendLayout()
        Me.Tab_Vs.SuspendLayout()
        Me.ToolStrip9.SuspendLayout()
        Me.Tab_Addens.SuspendLayout()
        Me.ToolStrip10.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabcontrol
        '
        Me.tabcontrol.Controls.Add(Me.Tab_DensRel)
        Me.tabcontrol.Controls.Add(Me.Tab_Fi)
        Me.tabcontrol.Controls.Add(Me.Tab_E)
        Me.tabcontrol.Controls.Add(Me.Tab_G0)
        Me.tabcontrol.Controls.Add(Me.Tab_Cu)
        Me.tabcontrol.Controls.Add(Me.Tab_M)
        Me.tabcontrol.Controls.Add(Me.Tab_Eu)
        Me.tabcontrol.Controls.Add(Me.Tab_Liq)
        Me.tabcontrol.Controls.Add(Me.Tab_Vs)
        Me.tabcontrol.Controls.Add(Me.Tab_Addens)
        Me.tabcontrol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabcontrol.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabcontrol.ImageList = Me.ImageList2
        Me.tabcontrol.Location = New System.Drawing.Point(0, 0)
        Me.tabcontrol.Multiline = True
        Me.tabcontrol.Name = "tabcontrol"
        Me.tabcontrol.SelectedIndex = 0
        Me.tabcontrol.Size = New System.Drawing.Size(751, 545)
        Me.tabcontrol.TabIndex = 1
        '
        'Tab_DensRel
        '
        Me.Tab_DensRel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_DensRel.Controls.Add(Me.fogliodr)
        Me.Tab_DensRel.Controls.Add(Me.ToolStrip1)
        Me.Tab_DensRel.ImageIndex = 0
        Me.Tab_DensRel.Location = New System.Drawing.Point(4, 28)
        Me.Tab_DensRel.Name = "Tab_DensRel"
        Me.Tab_DensRel.Size = New System.Drawing.Size(743, 513)
        Me.Tab_DensRel.TabIndex = 0
        Me.Tab_DensRel.Text = "Dr"
        Me.Tab_DensRel.UseVisualStyleBackColor = True
        '
        'fogliodr
        '
        Me.fogliodr.BackColor = System.Drawing.SystemColors.Window
        Me.fogliodr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fogliodr.Location = New System.Drawing.Point(0, 25)
        Me.fogliodr.Name = "fogliodr"
        Me.fogliodr.Size = New System.Drawing.Size(743, 488)
        Me.fogliodr.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copia, Me.tsb_salva, Me.tsb_proppag, Me.tsb_stampa})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(743, 25)
        Me.ToolStrip1.TabIndex = 19
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsb_copia
        '
        Me.tsb_copia.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copia.Image = CType(resources.GetObject("tsb_copia.Image"), System.Drawing.Image)
        Me.tsb_copia.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copia.Name = "tsb_copia"
        Me.tsb_copia.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copia.Text = "Copia"
        '
        'tsb_salva
        '
        Me.tsb_salva.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salva.Image = CType(resources.GetObject("tsb_salva.Image"), System.Drawing.Image)
        Me.tsb_salva.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salva.Name = "tsb_salva"
        Me.tsb_salva.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salva.Text = "Salva"
        '
        'tsb_proppag
        '
        Me.tsb_proppag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppag.Image = CType(resources.GetObject("tsb_proppag.Image"), System.Drawing.Image)
        Me.tsb_proppag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppag.Name = "tsb_proppag"
        Me.tsb_proppag.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppag.Text = "Proprietà pagina"
        '
        'tsb_stampa
        '
        Me.tsb_stampa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampa.Image = CType(resources.GetObject("tsb_stampa.Image"), System.Drawing.Image)
        Me.tsb_stampa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampa.Name = "tsb_stampa"
        Me.tsb_stampa.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampa.Text = "Stampa"
        '
        'Tab_Fi
        '
        Me.Tab_Fi.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_Fi.Controls.Add(Me.fogliofi)
        Me.Tab_Fi.Controls.Add(Me.ToolStrip4)
        Me.Tab_Fi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tab_Fi.ImageIndex = 2
        Me.Tab_Fi.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Fi.Name = "Tab_Fi"
        Me.Tab_Fi.Size = New System.Drawing.Size(743, 513)
        Me.Tab_Fi.TabIndex = 1
        Me.Tab_Fi.Text = "Fi"
        Me.Tab_Fi.UseVisualStyleBackColor = True
        Me.Tab_Fi.Visible = False
        '
        'fogliofi
        '
        Me.fogliofi.BackColor = System.Drawing.SystemColors.Window
        Me.fogliofi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fogliofi.Location = New System.Drawing.Point(0, 25)
        Me.fogliofi.Name = "fogliofi"
        Me.fogliofi.Size = New System.Drawing.Size(743, 488)
        Me.fogliofi.TabIndex = 0
        '
        'ToolStrip4
        '
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiafi, Me.tsb_salvafi, Me.tsb_propagfi, Me.tsb_stampafi})
        Me.ToolStrip4.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(743, 25)
        Me.ToolStrip4.TabIndex = 22
        Me.ToolStrip4.Text = "ToolStrip4"
        '
        'tsb_copiafi
        '
        Me.tsb_copiafi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copiafi.Image = CType(resources.GetObject("tsb_copiafi.Image"), System.Drawing.Image)
        Me.tsb_copiafi.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copiafi.Name = "tsb_copiafi"
        Me.tsb_copiafi.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copiafi.Text = "Copia"
        '
        'tsb_salvafi
        '
        Me.tsb_salvafi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salvafi.Image = CType(resources.GetObject("tsb_salvafi.Image"), System.Drawing.Image)
        Me.tsb_salvafi.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salvafi.Name = "tsb_salvafi"
        Me.tsb_salvafi.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salvafi.Text = "Salva"
        '
        'tsb_propagfi
        '
        Me.tsb_propagfi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_propagfi.Image = CType(resources.GetObject("tsb_propagfi.Image"), System.Drawing.Image)
        Me.tsb_propagfi.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_propagfi.Name = "tsb_propagfi"
        Me.tsb_propagfi.Size = New System.Drawing.Size(23, 22)
        Me.tsb_propagfi.Text = "Proprietà pagina"
        '
        'tsb_stampafi
        '
        Me.tsb_stampafi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampafi.Image = CType(resources.GetObject("tsb_stampafi.Image"), System.Drawing.Image)
        Me.tsb_stampafi.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampafi.Name = "tsb_stampafi"
        Me.tsb_stampafi.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampafi.Text = "Stampa"
        '
        'Tab_E
        '
        Me.Tab_E.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_E.Controls.Add(Me.foglioe)
        Me.Tab_E.Controls.Add(Me.ToolStrip3)
        Me.Tab_E.ImageIndex = 4
        Me.Tab_E.Location = New System.Drawing.Point(4, 28)
        Me.Tab_E.Name = "Tab_E"
        Me.Tab_E.Size = New System.Drawing.Size(743, 513)
        Me.Tab_E.TabIndex = 2
        Me.Tab_E.Text = "E"
        Me.Tab_E.UseVisualStyleBackColor = True
        Me.Tab_E.Visible = False
        '
        'foglioe
        '
        Me.foglioe.BackColor = System.Drawing.SystemColors.Window
        Me.foglioe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.foglioe.Location = New System.Drawing.Point(0, 25)
        Me.foglioe.Name = "foglioe"
        Me.foglioe.Size = New System.Drawing.Size(743, 488)
        Me.foglioe.TabIndex = 0
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiae, Me.tsb_salvae, Me.tsb_proppage, Me.tsb_stampae})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(743, 25)
        Me.ToolStrip3.TabIndex = 21
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'tsb_copiae
        '
        Me.tsb_copiae.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copiae.Image = CType(resources.GetObject("tsb_copiae.Image"), System.Drawing.Image)
        Me.tsb_copiae.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copiae.Name = "tsb_copiae"
        Me.tsb_copiae.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copiae.Text = "Copia"
        '
        'tsb_salvae
        '
        Me.tsb_salvae.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salvae.Image = CType(resources.GetObject("tsb_salvae.Image"), System.Drawing.Image)
        Me.tsb_salvae.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salvae.Name = "tsb_salvae"
        Me.tsb_salvae.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salvae.Text = "Salva"
        '
        'tsb_proppage
        '
        Me.tsb_proppage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppage.Image = CType(resources.GetObject("tsb_proppage.Image"), System.Drawing.Image)
        Me.tsb_proppage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppage.Name = "tsb_proppage"
        Me.tsb_proppage.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppage.Text = "Proprietà pagina"
        '
        'tsb_stampae
        '
        Me.tsb_stampae.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampae.Image = CType(resources.GetObject("tsb_stampae.Image"), System.Drawing.Image)
        Me.tsb_stampae.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampae.Name = "tsb_stampae"
        Me.tsb_stampae.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampae.Text = "Stampa"
        '
        'Tab_G0
        '
        Me.Tab_G0.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_G0.Controls.Add(Me.fogliog)
        Me.Tab_G0.Controls.Add(Me.ToolStrip5)
        Me.Tab_G0.ImageIndex = 3
        Me.Tab_G0.Location = New System.Drawing.Point(4, 28)
        Me.Tab_G0.Name = "Tab_G0"
        Me.Tab_G0.Size = New System.Drawing.Size(743, 513)
        Me.Tab_G0.TabIndex = 4
        Me.Tab_G0.Text = "Go"
        Me.Tab_G0.UseVisualStyleBackColor = True
        Me.Tab_G0.Visible = False
        '
        'fogliog
        '
        Me.fogliog.BackColor = System.Drawing.SystemColors.Window
        Me.fogliog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fogliog.Location = New System.Drawing.Point(0, 25)
        Me.fogliog.Name = "fogliog"
        Me.fogliog.Size = New System.Drawing.Size(743, 488)
        Me.fogliog.TabIndex = 0
        '
        'ToolStrip5
        '
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiag, Me.tsb_salvag, Me.tsb_proppagg, Me.tsb_stampag})
        Me.ToolStrip5.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.Size = New System.Drawing.Size(743, 25)
        Me.ToolStrip5.TabIndex = 23
        Me.ToolStrip5.Text = "ToolStrip5"
        '
        'tsb_copiag
        '
        Me.tsb_copiag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copiag.Image = CType(resources.GetObject("tsb_copiag.Image"), System.Drawing.Image)
        Me.tsb_copiag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copiag.Name = "tsb_copiag"
        Me.tsb_copiag.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copiag.Text = "Copia"
        '
        'tsb_salvag
        '
        Me.tsb_salvag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salvag.Image = CType(resources.GetObject("tsb_salvag.Image"), System.Drawing.Image)
        Me.tsb_salvag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salvag.Name = "tsb_salvag"
        Me.tsb_salvag.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salvag.Text = "Salva"
        '
        'tsb_proppagg
        '
        Me.tsb_proppagg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppagg.Image = CType(resources.GetObject("tsb_proppagg.Image"), System.Drawing.Image)
        Me.tsb_proppagg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppagg.Name = "tsb_proppagg"
        Me.tsb_proppagg.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppagg.Text = "Proprietà pagina"
        '
        'tsb_stampag
        '
        Me.tsb_stampag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampag.Image = CType(resources.GetObject("tsb_stampag.Image"), System.Drawing.Image)
        Me.tsb_stampag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampag.Name = "tsb_stampag"
        Me.tsb_stampag.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampag.Text = "Stampa"
        '
        'Tab_Cu
        '
        Me.Tab_Cu.Controls.Add(Me.fogliocu)
        Me.Tab_Cu.Controls.Add(Me.ToolStrip6)
        Me.Tab_Cu.ImageIndex = 1
        Me.Tab_Cu.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Cu.Name = "Tab_Cu"
        Me.Tab_Cu.Size = New System.Drawing.Size(743, 513)
        Me.Tab_Cu.TabIndex = 5
        Me.Tab_Cu.Text = "Cu"
        Me.Tab_Cu.UseVisualStyleBackColor = True
        '
        'fogliocu
        '
        Me.fogliocu.BackColor = System.Drawing.SystemColors.Window
        Me.fogliocu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fogliocu.Location = New System.Drawing.Point(0, 25)
        Me.fogliocu.Name = "fogliocu"
        Me.fogliocu.Size = New System.Drawing.Size(743, 488)
        Me.fogliocu.TabIndex = 21
        '
        'ToolStrip6
        '
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiacu, Me.tsb_salvacu, Me.tsb_proppagcu, Me.tsb_stampacu})
        Me.ToolStrip6.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip6.Name = "ToolStrip6"
        Me.ToolStrip6.Size = New System.Drawing.Size(743, 25)
        Me.ToolStrip6.TabIndex = 20
        Me.ToolStrip6.Text = "ToolStrip6"
        '
        'tsb_copiacu
        '
        Me.tsb_copiacu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copiacu.Image = CType(resources.GetObject("tsb_copiacu.Image"), System.Drawing.Image)
        Me.tsb_copiacu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copiacu.Name = "tsb_copiacu"
        Me.tsb_copiacu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copiacu.Text = "Copia"
        '
        'tsb_salvacu
        '
        Me.tsb_salvacu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salvacu.Image = CType(resources.GetObject("tsb_salvacu.Image"), System.Drawing.Image)
        Me.tsb_salvacu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salvacu.Name = "tsb_salvacu"
        Me.tsb_salvacu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salvacu.Text = "Salva"
        '
        'tsb_proppagcu
        '
        Me.tsb_proppagcu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppagcu.Image = CType(resources.GetObject("tsb_proppagcu.Image"), System.Drawing.Image)
        Me.tsb_proppagcu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppagcu.Name = "tsb_proppagcu"
        Me.tsb_proppagcu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppagcu.Text = "Proprietà pagina"
        '
        'tsb_stampacu
        '
        Me.tsb_stampacu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampacu.Image = CType(resources.GetObject("tsb_stampacu.Image"), System.Drawing.Image)
        Me.tsb_stampacu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampacu.Name = "tsb_stampacu"
        Me.tsb_stampacu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampacu.Text = "Stampa"
        '
        'Tab_M
        '
        Me.Tab_M.Controls.Add(Me.fogliom)
        Me.Tab_M.Controls.Add(Me.ToolStrip7)
        Me.Tab_M.ImageIndex = 6
        Me.Tab_M.Location = New System.Drawing.Point(4, 28)
        Me.Tab_M.Name = "Tab_M"
        Me.Tab_M.Size = New System.Drawing.Size(743, 513)
        Me.Tab_M.TabIndex = 6
        Me.Tab_M.Text = "M"
        Me.Tab_M.UseVisualStyleBackColor = True
        '
        'fogliom
        '
        Me.fogliom.BackColor = System.Drawing.SystemColors.Window
        Me.fogliom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fogliom.Location = New System.Drawing.Point(0, 25)
        Me.fogliom.Name = "fogliom"
        Me.fogliom.Size = New System.Drawing.Size(743, 488)
        Me.fogliom.TabIndex = 21
        '
        'ToolStrip7
        '
        Me.ToolStrip7.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiam, Me.tsb_salvam, Me.tsb_proppagm, Me.tsb_stampam})
        Me.ToolStrip7.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip7.Name = "ToolStrip7"
        Me.ToolStrip7.Size = New System.Drawing.Size(743, 25)
        Me.ToolStrip7.TabIndex = 20
        Me.ToolStrip7.Text = "ToolStrip7"
        '
        'tsb_copiam
        '
        Me.tsb_copiam.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copiam.Image = CType(resources.GetObject("tsb_copiam.Image"), System.Drawing.Image)
        Me.tsb_copiam.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copiam.Name = "tsb_copiam"
        Me.tsb_copiam.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copiam.Text = "Copia"
        '
        'tsb_salvam
        '
        Me.tsb_salvam.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salvam.Image = CType(resources.GetObject("tsb_salvam.Image"), System.Drawing.Image)
        Me.tsb_salvam.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salvam.Name = "tsb_salvam"
        Me.tsb_salvam.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salvam.Text = "Salva"
        '
        'tsb_proppagm
        '
        Me.tsb_proppagm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppagm.Image = CType(resources.GetObject("tsb_proppagm.Image"), System.Drawing.Image)
        Me.tsb_proppagm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppagm.Name = "tsb_proppagm"
        Me.tsb_proppagm.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppagm.Text = "Proprietà pagina"
        '
        'tsb_stampam
        '
        Me.tsb_stampam.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampam.Image = CType(resources.GetObject("tsb_stampam.Image"), System.Drawing.Image)
        Me.tsb_stampam.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampam.Name = "tsb_stampam"
        Me.tsb_stampam.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampam.Text = "Stampa"
        '
        'Tab_Eu
        '
        Me.Tab_Eu.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_Eu.Controls.Add(Me.foglioeu)
        Me.Tab_Eu.Controls.Add(Me.ToolStrip2)
        Me.Tab_Eu.ImageIndex = 5
        Me.Tab_Eu.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Eu.Name = "Tab_Eu"
        Me.Tab_Eu.Size = New System.Drawing.Size(743, 513)
        Me.Tab_Eu.TabIndex = 3
        Me.Tab_Eu.Text = "Eu"
        Me.Tab_Eu.UseVisualStyleBackColor = True
        Me.Tab_Eu.Visible = False
        '
        'foglioeu
        '
        Me.foglioeu.BackColor = System.Drawing.SystemColors.Window
        Me.foglioeu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.foglioeu.Location = New System.Drawing.Point(0, 25)
        Me.foglioeu.Name = "foglioeu"
        Me.foglioeu.Size = New System.Drawing.Size(743, 488)
        Me.foglioeu.TabIndex = 0
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiaeu, Me.tsb_salvaeu, Me.tsb_proppageu, Me.tsb_stampaeu})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(743, 25)
        Me.ToolStrip2.TabIndex = 20
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tsb_copiaeu
        '
        Me.tsb_copiaeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copiaeu.Image = CType(resources.GetObject("tsb_copiaeu.Image"), System.Drawing.Image)
        Me.tsb_copiaeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copiaeu.Name = "tsb_copiaeu"
        Me.tsb_copiaeu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copiaeu.Text = "Copia"
        '
        'tsb_salvaeu
        '
        Me.tsb_salvaeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salvaeu.Image = CType(resources.GetObject("tsb_salvaeu.Image"), System.Drawing.Image)
        Me.tsb_salvaeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salvaeu.Name = "tsb_salvaeu"
        Me.tsb_salvaeu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salvaeu.Text = "Salva"
        '
        'tsb_proppageu
        '
        Me.tsb_proppageu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppageu.Image = CType(resources.GetObject("tsb_proppageu.Image"), System.Drawing.Image)
        Me.tsb_proppageu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppageu.Name = "tsb_proppageu"
        Me.tsb_proppageu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppageu.Text = "Proprietà pagina"
        '
        'tsb_stampaeu
        '
        Me.tsb_stampaeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampaeu.Image = CType(resources.GetObject("tsb_stampaeu.Image"), System.Drawing.Image)
        Me.tsb_stampaeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampaeu.Name = "tsb_stampaeu"
        Me.tsb_stampaeu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampaeu.Text = "Stampa"
        '
        'Tab_Liq
        '
        Me.Tab_Liq.Controls.Add(Me.foglioliq)
        Me.Tab_Liq.Controls.Add(Me.ToolStrip8)
        Me.Tab_Liq.ImageIndex = 7
        Me.Tab_Liq.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Liq.Name = "Tab_Liq"
        Me.Tab_Liq.Size = New System.Drawing.Size(743, 513)
        Me.Tab_Liq.TabIndex = 7
        Me.Tab_Liq.Text = "Liq"
        Me.Tab_Liq.UseVisualStyleBackColor = True
        '
        'foglioliq
        '
        Me.foglioliq.BackColor = System.Drawing.SystemColors.Window
        Me.foglioliq.Dock = System.Windows.Forms.DockStyle.Fill
        Me.foglioliq.Location = New System.Drawing.Point(0, 25)
        Me.foglioliq.Name = "foglioliq"
        Me.foglioliq.Size = New System.Drawing.Size(743, 488)
        Me.foglioliq.TabIndex = 20
        '
        'ToolStrip8
        '
        Me.ToolStrip8.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copialiq, Me.tsb_salvaliq, Me.tsb_proprpagliq, Me.tsb_stampaliq})
        Me.ToolStrip8.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip8.Name = "ToolStrip8"
        Me.ToolStrip8.Size = New System.Drawing.Size(743, 25)
        Me.ToolStrip8.TabIndex = 21
        Me.ToolStrip8.Text = "ToolStrip8"
        '
        'tsb_copialiq
        '
        Me.tsb_copialiq.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copialiq.Image = CType(resources.GetObject("tsb_copialiq.Image"), System.Drawing.Image)
        Me.tsb_copialiq.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copialiq.Name = "tsb_copialiq"
        Me.tsb_copialiq.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copialiq.Text = "Copia"
        '
        'tsb_salvaliq
        '
        Me.tsb_salvaliq.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salvaliq.Image = CType(resources.GetObject("tsb_salvaliq.Image"), System.Drawing.Image)
        Me.tsb_salvaliq.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salvaliq.Name = "tsb_salvaliq"
        Me.tsb_salvaliq.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salvaliq.Text = "Salva"
        '
        'tsb_proprpagliq
        '
        Me.tsb_proprpagliq.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proprpagliq.Image = CType(resources.GetObject("tsb_proprpagliq.Image"), System.Drawing.Image)
        Me.tsb_proprpagliq.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proprpagliq.Name = "tsb_proprpagliq"
        Me.tsb_proprpagliq.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proprpagliq.Text = "Proprietà pagina"
        '
        'tsb_stampaliq
        '
        Me.tsb_stampaliq.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampaliq.Image = CType(resources.GetObject("tsb_stampaliq.Image"), System.Drawing.Image)
        Me.tsb_stampaliq.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampaliq.Name = "tsb_stampaliq"
        Me.tsb_stampaliq.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampaliq.Text = "Stampa"
        '
        'Tab_Vs
        '
        Me.Tab_Vs.Controls.Add(Me.fogliovs)
        Me.Tab_Vs.Controls.Add(Me.ToolStrip9)
        Me.Tab_Vs.ImageIndex = 9
        Me.Tab_Vs.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Vs.Name = "Tab_Vs"
        Me.Tab_Vs.Size = New System.Drawing.Size(743, 513)
        Me.Tab_Vs.TabIndex = 8
        Me.Tab_Vs.Text = "Vs"
        Me.Tab_Vs.UseVisualStyleBackColor = True
        '
        'fogliovs
        '
        Me.fogliovs.BackColor = System.Drawing.SystemColors.Window
        Me.fogliovs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fogliovs.Location = New System.Drawing.Point(0, 25)
        Me.fogliovs.Name = "fogliovs"
        Me.fogliovs.Size = New System.Drawing.Size(743, 488)
        Me.fogliovs.TabIndex = 20
        '
        'ToolStrip9
        '
        Me.ToolStrip9.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiavs, Me.tsb_salvavs, Me.tsb_proppagvs, Me.tsb_stampavs})
        Me.ToolStrip9.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip9.Name = "ToolStrip9"
        Me.ToolStrip9.Size = New System.Drawing.Size(743, 25)
        Me.ToolStrip9.TabIndex = 21
        Me.ToolStrip9.Text = "ToolStrip9"
        '
        'tsb_copiavs
        '
        Me.tsb_copiavs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copiavs.Image = CType(resources.GetObject("tsb_copiavs.Image"), System.Drawing.Image)
        Me.tsb_copiavs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copiavs.Name = "tsb_copiavs"
        Me.tsb_copiavs.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copiavs.Text = "Copia"
        '
        'tsb_salvavs
        '
        Me.tsb_salvavs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salvavs.Image = CType(resources.GetObject("tsb_salvavs.Image"), System.Drawing.Image)
        Me.tsb_salvavs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salvavs.Name = "tsb_salvavs"
        Me.tsb_salvavs.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salvavs.Text = "Salva"
        '
        'tsb_proppagvs
        '
        Me.tsb_proppagvs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppagvs.Image = CType(resources.GetObject("tsb_proppagvs.Image"), System.Drawing.Image)
        Me.tsb_proppagvs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppagvs.Name = "tsb_proppagvs"
        Me.tsb_proppagvs.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppagvs.Text = "Proprietà pagina"
        '
        'tsb_stampavs
        '
        Me.tsb_stampavs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampavs.Image = CType(resources.GetObject("tsb_stampavs.Image"), System.Drawing.Image)
        Me.tsb_stampavs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampavs.Name = "tsb_stampavs"
        Me.tsb_stampavs.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampavs.Text = "Stampa"
        '
        'Tab_Addens
        '
        Me.Tab_Addens.Controls.Add(Me.foglioaddens)
        Me.Tab_Addens.Controls.Add(Me.ToolStrip10)
        Me.Tab_Addens.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Addens.Name = "Tab_Addens"
        Me.Tab_Addens.Size = New System.Drawing.Size(743, 513)
        Me.Tab_Addens.TabIndex = 9
        Me.Tab_Addens.Text = "Addens"
        Me.Tab_Addens.UseVisualStyleBackColor = True
        '
        'foglioaddens
        '
        Me.foglioaddens.BackColor = System.Drawing.SystemColors.Window
        Me.foglioaddens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.foglioaddens.Location = New System.Drawing.Point(0, 25)
        Me.foglioaddens.Name = "foglioaddens"
        Me.foglioaddens.Size = New System.Drawing.Size(743, 488)
        Me.foglioaddens.TabIndex = 21
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "dr.gif")
        Me.ImageList2.Images.SetKeyName(1, "cu.gif")
        Me.ImageList2.Images.SetKeyName(2, "fi.gif")
        Me.ImageList2.Images.SetKeyName(3, "mod_g.gif")
        Me.ImageList2.Images.SetKeyName(4, "mod_e.gif")
        Me.ImageList2.Images.SetKeyName(5, "mod_eu.gif")
        Me.ImageList2.Images.SetKeyName(6, "mod_m.gif")
        Me.ImageList2.Images.SetKeyName(7, "liquefazione.bmp")
        Me.ImageList2.Images.SetKeyName(8, "vs.gif")
        Me.ImageList2.Images.SetKeyName(9, "vs_4.gif")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        Me.PageSetupDialog1.MinMargins = New System.Drawing.Printing.Margins(50, 50, 50, 50)
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Copia"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Salva"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Proprietà pagina"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "Stampa"
        '
        'ToolStrip10
        '
        Me.ToolStrip10.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copia_addens, Me.tsb_salva_addens, Me.tsb_proppag_addens, Me.tsb_stampa_addens})
        Me.ToolStrip10.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip10.Name = "ToolStrip10"
        Me.ToolStrip10.Size = New System.Drawing.Size(743, 25)
        Me.ToolStrip10.TabIndex = 22
        Me.ToolStrip10.Text = "ToolStrip10"
        '
        'tsb_copia_addens
        '
        Me.tsb_copia_addens.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copia_addens.Image = CType(resources.GetObject("tsb_copia_addens.Image"), System.Drawing.Image)
        Me.tsb_copia_addens.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copia_addens.Name = "tsb_copia_addens"
        Me.tsb_copia_addens.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copia_addens.Text = "Copia"
        '
        'tsb_salva_addens
        '
        Me.tsb_salva_addens.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salva_addens.Image = CType(resources.GetObject("tsb_salva_addens.Image"), System.Drawing.Image)
        Me.tsb_salva_addens.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salva_addens.Name = "tsb_salva_addens"
        Me.tsb_salva_addens.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salva_addens.Text = "Salva"
        '
        'tsb_proppag_addens
        '
        Me.tsb_proppag_addens.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppag_addens.Image = CType(resources.GetObject("tsb_proppag_addens.Image"), System.Drawing.Image)
        Me.tsb_proppag_addens.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppag_addens.Name = "tsb_proppag_addens"
        Me.tsb_proppag_addens.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppag_addens.Text = "Proprietà pagina"
        '
        'tsb_stampa_addens
        '
        Me.tsb_stampa_addens.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampa_addens.Image = CType(resources.GetObject("tsb_stampa_addens.Image"), System.Drawing.Image)
        Me.tsb_stampa_addens.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampa_addens.Name = "tsb_stampa_addens"
        Me.tsb_stampa_addens.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampa_addens.Text = "Stampa"
        '
        'RiepilogoSpt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(751, 545)
        Me.Controls.Add(Me.tabcontrol)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RiepilogoSpt"
        Me.ShowInTaskbar = False
        Me.Text = "Riepilogo risultati prova S.P.T."
        Me.tabcontrol.ResumeLayout(False)
        Me.Tab_DensRel.ResumeLayout(False)
        Me.Tab_DensRel.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Tab_Fi.ResumeLayout(False)
        Me.Tab_Fi.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.Tab_E.ResumeLayout(False)
        Me.Tab_E.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.Tab_G0.ResumeLayout(False)
        Me.Tab_G0.PerformLayout()
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.Tab_Cu.ResumeLayout(False)
        Me.Tab_Cu.PerformLayout()
        Me.ToolStrip6.ResumeLayout(False)
        Me.ToolStrip6.PerformLayout()
        Me.Tab_M.ResumeLayout(False)
        Me.Tab_M.PerformLayout()
        Me.ToolStrip7.ResumeLayout(False)
        Me.ToolStrip7.PerformLayout()
        Me.Tab_Eu.ResumeLayout(False)
        Me.Tab_Eu.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.Tab_Liq.ResumeLayout(False)
        Me.Tab_Liq.PerformLayout()
        Me.ToolStrip8.ResumeLayout(False)
        Me.ToolStrip8.PerformLayout()
        Me.Tab_Vs.ResumeLayout(False)
        Me.Tab_Vs.PerformLayout()
        Me.ToolStrip9.ResumeLayout(False)
        Me.ToolStrip9.PerformLayout()
        Me.Tab_Addens.ResumeLayout(False)
        Me.Tab_Addens.PerformLayout()
        Me.ToolStrip10.ResumeLayout(False)
        Me.ToolStrip10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class

Partial Class RiepilogoCpt
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RiepilogoCpt))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Tab_DR = New System.Windows.Forms.TabPage
        Me.fogliodr = New System.Windows.Forms.Panel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsb_copia = New System.Windows.Forms.ToolStripButton
        Me.tsb_salva = New System.Windows.Forms.ToolStripButton
        Me.tsb_proppag = New System.Windows.Forms.ToolStripButton
        Me.tsb_stampa = New System.Windows.Forms.ToolStripButton
        Me.Tab_M = New System.Windows.Forms.TabPage
        Me.fogliom = New System.Windows.Forms.Panel
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip
        Me.tsb_copiam = New System.Windows.Forms.ToolStripButton
        Me.tsb_salvam = New System.Windows.Forms.ToolStripButton
        Me.tsb_proppagm = New System.Windows.Forms.ToolStripButton
        Me.tsb_stampam = New System.Windows.Forms.ToolStripButton
        Me.Tab_Fi = New System.Windows.Forms.TabPage
        Me.fogliofi = New System.Windows.Forms.Panel
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.tsb_copiafi = New System.Windows.Forms.ToolStripButton
        Me.tsb_salvafi = New System.Windows.Forms.ToolStripButton
        Me.tsb_propagfi = New System.Windows.Forms.ToolStripButton
        Me.tsb_stampafi = New System.Windows.Forms.ToolStripButton
        Me.Tab_E = New System.Windows.Forms.TabPage
        Me.foglioe = New System.Windows.Forms.Panel
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip
        Me.tsb_copiae = New System.Windows.Forms.ToolStripButton
        Me.tsb_salvae = New System.Windows.Forms.ToolStripButton
        Me.tsb_propage = New System.Windows.Forms.ToolStripButton
        Me.tsb_stampae = New System.Windows.Forms.ToolStripButton
        Me.Tab_Su = New System.Windows.Forms.TabPage
        Me.fogliosu = New System.Windows.Forms.Panel
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip
        Me.tsb_copiasu = New System.Windows.Forms.ToolStripButton
        Me.tsb_salvasu = New System.Windows.Forms.ToolStripButton
        Me.tsb_proppagsu = New System.Windows.Forms.ToolStripButton
        Me.tsb_stampasu = New System.Windows.Forms.ToolStripButton
        Me.Tab_G0 = New System.Windows.Forms.TabPage
        Me.fogliog = New System.Windows.Forms.Panel
        Me.ToolStrip6 = New System.Windows.Forms.ToolStrip
        Me.tsb_copiag = New System.Windows.Forms.ToolStripButton
        Me.tsb_salvag = New System.Windows.Forms.ToolStripButton
        Me.tsb_proppagg = New System.Windows.Forms.ToolStripButton
        Me.tsb_stampag = New System.Windows.Forms.ToolStripButton
        Me.Tab_OCR = New System.Windows.Forms.TabPage
        Me.foglioocr = New System.Windows.Forms.Panel
        Me.ToolStrip7 = New System.Windows.Forms.ToolStrip
        Me.tsb_copiaocr = New System.Windows.Forms.ToolStripButton
        Me.tsb_salvaocr = New System.Windows.Forms.ToolStripButton
        Me.tsb_proppagocr = New System.Windows.Forms.ToolStripButton
        Me.tsb_stampaocr = New System.Windows.Forms.ToolStripButton
        Me.Tab_k0 = New System.Windows.Forms.TabPage
        Me.fogliok0 = New System.Windows.Forms.Panel
        Me.ToolStrip8 = New System.Windows.Forms.ToolStrip
        Me.tsb_copiak0 = New System.Windows.Forms.ToolStripButton
        Me.tsb_salvak0 = New System.Windows.Forms.ToolStripButton
        Me.tsb_proppagk0 = New System.Windows.Forms.ToolStripButton
        Me.tsb_stampak0 = New System.Windows.Forms.ToolStripButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.TabControl1.SuspendLayout()
        Me.Tab_DR.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Tab_M.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.Tab_Fi.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Tab_E.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.Tab_Su.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.Tab_G0.SuspendLayout()
        Me.ToolStrip6.SuspendLayout()
        Me.Tab_OCR.SuspendLayout()
        Me.ToolStrip7.SuspendLayout()
        Me.Tab_k0.SuspendLayout()
        Me.ToolStrip8.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_DR)
        Me.TabControl1.Controls.Add(Me.Tab_Fi)
        Me.TabControl1.Controls.Add(Me.Tab_E)
        Me.TabControl1.Controls.Add(Me.Tab_Su)
        Me.TabControl1.Controls.Add(Me.Tab_G0)
        Me.TabControl1.Controls.Add(Me.Tab_M)
        Me.TabControl1.Controls.Add(Me.Tab_OCR)
        Me.TabControl1.Controls.Add(Me.Tab_k0)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(730, 521)
        Me.TabControl1.TabIndex = 2
        '
        'Tab_DR
        '
        Me.Tab_DR.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_DR.Controls.Add(Me.fogliodr)
        Me.Tab_DR.Controls.Add(Me.ToolStrip1)
        Me.Tab_DR.ImageIndex = 7
        Me.Tab_DR.Location = New System.Drawing.Point(4, 28)
        Me.Tab_DR.Name = "Tab_DR"
        Me.Tab_DR.Size = New System.Drawing.Size(722, 489)
        Me.Tab_DR.TabIndex = 0
        Me.Tab_DR.Text = "Dr"
        Me.Tab_DR.UseVisualStyleBackColor = True
        '
        'fogliodr
        '
        Me.fogliodr.BackColor = System.Drawing.SystemColors.Window
        Me.fogliodr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fogliodr.Location = New System.Drawing.Point(0, 25)
        Me.fogliodr.Name = "fogliodr"
        Me.fogliodr.Size = New System.Drawing.Size(722, 464)
        Me.fogliodr.TabIndex = 18
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copia, Me.tsb_salva, Me.tsb_proppag, Me.tsb_stampa})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(722, 25)
        Me.ToolStrip1.TabIndex = 17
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
        'Tab_M
        '
        Me.Tab_M.Controls.Add(Me.fogliom)
        Me.Tab_M.Controls.Add(Me.ToolStrip4)
        Me.Tab_M.ImageIndex = 13
        Me.Tab_M.Location = New System.Drawing.Point(4, 28)
        Me.Tab_M.Name = "Tab_M"
        Me.Tab_M.Size = New System.Drawing.Size(722, 489)
        Me.Tab_M.TabIndex = 5
        Me.Tab_M.Text = "M"
        Me.Tab_M.UseVisualStyleBackColor = True
        Me.Tab_M.Visible = False
        '
        'fogliom
        '
        Me.fogliom.BackColor = System.Drawing.SystemColors.Menu
        Me.fogliom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fogliom.Location = New System.Drawing.Point(0, 25)
        Me.fogliom.Name = "fogliom"
        Me.fogliom.Size = New System.Drawing.Size(722, 464)
        Me.fogliom.TabIndex = 25
        '
        'ToolStrip4
        '
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiam, Me.tsb_salvam, Me.tsb_proppagm, Me.tsb_stampam})
        Me.ToolStrip4.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(722, 25)
        Me.ToolStrip4.TabIndex = 24
        Me.ToolStrip4.Text = "ToolStrip4"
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
        'Tab_Fi
        '
        Me.Tab_Fi.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_Fi.Controls.Add(Me.fogliofi)
        Me.Tab_Fi.Controls.Add(Me.ToolStrip2)
        Me.Tab_Fi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tab_Fi.ImageIndex = 8
        Me.Tab_Fi.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Fi.Name = "Tab_Fi"
        Me.Tab_Fi.Size = New System.Drawing.Size(722, 489)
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
        Me.fogliofi.Size = New System.Drawing.Size(722, 464)
        Me.fogliofi.TabIndex = 26
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiafi, Me.tsb_salvafi, Me.tsb_propagfi, Me.tsb_stampafi})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(722, 25)
        Me.ToolStrip2.TabIndex = 27
        Me.ToolStrip2.Text = "ToolStrip2"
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
        Me.Tab_E.ImageIndex = 10
        Me.Tab_E.Location = New System.Drawing.Point(4, 28)
        Me.Tab_E.Name = "Tab_E"
        Me.Tab_E.Size = New System.Drawing.Size(722, 489)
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
        Me.foglioe.Size = New System.Drawing.Size(722, 464)
        Me.foglioe.TabIndex = 1
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiae, Me.tsb_salvae, Me.tsb_propage, Me.tsb_stampae})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(722, 25)
        Me.ToolStrip3.TabIndex = 28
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
        'tsb_propage
        '
        Me.tsb_propage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_propage.Image = CType(resources.GetObject("tsb_propage.Image"), System.Drawing.Image)
        Me.tsb_propage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_propage.Name = "tsb_propage"
        Me.tsb_propage.Size = New System.Drawing.Size(23, 22)
        Me.tsb_propage.Text = "Proprietà pagina"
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
        'Tab_Su
        '
        Me.Tab_Su.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_Su.Controls.Add(Me.fogliosu)
        Me.Tab_Su.Controls.Add(Me.ToolStrip5)
        Me.Tab_Su.ImageIndex = 5
        Me.Tab_Su.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Su.Name = "Tab_Su"
        Me.Tab_Su.Size = New System.Drawing.Size(722, 489)
        Me.Tab_Su.TabIndex = 3
        Me.Tab_Su.Text = "Su"
        Me.Tab_Su.UseVisualStyleBackColor = True
        Me.Tab_Su.Visible = False
        '
        'fogliosu
        '
        Me.fogliosu.BackColor = System.Drawing.SystemColors.Window
        Me.fogliosu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fogliosu.Location = New System.Drawing.Point(0, 25)
        Me.fogliosu.Name = "fogliosu"
        Me.fogliosu.Size = New System.Drawing.Size(722, 464)
        Me.fogliosu.TabIndex = 1
        '
        'ToolStrip5
        '
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiasu, Me.tsb_salvasu, Me.tsb_proppagsu, Me.tsb_stampasu})
        Me.ToolStrip5.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.Size = New System.Drawing.Size(722, 25)
        Me.ToolStrip5.TabIndex = 29
        Me.ToolStrip5.Text = "ToolStrip5"
        '
        'tsb_copiasu
        '
        Me.tsb_copiasu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copiasu.Image = CType(resources.GetObject("tsb_copiasu.Image"), System.Drawing.Image)
        Me.tsb_copiasu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copiasu.Name = "tsb_copiasu"
        Me.tsb_copiasu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copiasu.Text = "Copia"
        '
        'tsb_salvasu
        '
        Me.tsb_salvasu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salvasu.Image = CType(resources.GetObject("tsb_salvasu.Image"), System.Drawing.Image)
        Me.tsb_salvasu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salvasu.Name = "tsb_salvasu"
        Me.tsb_salvasu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salvasu.Text = "Salva"
        '
        'tsb_proppagsu
        '
        Me.tsb_proppagsu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppagsu.Image = CType(resources.GetObject("tsb_proppagsu.Image"), System.Drawing.Image)
        Me.tsb_proppagsu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppagsu.Name = "tsb_proppagsu"
        Me.tsb_proppagsu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppagsu.Text = "Proprietà pagina"
        '
        'tsb_stampasu
        '
        Me.tsb_stampasu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampasu.Image = CType(resources.GetObject("tsb_stampasu.Image"), System.Drawing.Image)
        Me.tsb_stampasu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampasu.Name = "tsb_stampasu"
        Me.tsb_stampasu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampasu.Text = "Stampa"
        '
        'Tab_G0
        '
        Me.Tab_G0.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_G0.Controls.Add(Me.fogliog)
        Me.Tab_G0.Controls.Add(Me.ToolStrip6)
        Me.Tab_G0.ImageIndex = 12
        Me.Tab_G0.Location = New System.Drawing.Point(4, 28)
        Me.Tab_G0.Name = "Tab_G0"
        Me.Tab_G0.Size = New System.Drawing.Size(722, 489)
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
        Me.fogliog.Size = New System.Drawing.Size(722, 464)
        Me.fogliog.TabIndex = 1
        '
        'ToolStrip6
        '
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiag, Me.tsb_salvag, Me.tsb_proppagg, Me.tsb_stampag})
        Me.ToolStrip6.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip6.Name = "ToolStrip6"
        Me.ToolStrip6.Size = New System.Drawing.Size(722, 25)
        Me.ToolStrip6.TabIndex = 30
        Me.ToolStrip6.Text = "ToolStrip6"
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
        'Tab_OCR
        '
        Me.Tab_OCR.Controls.Add(Me.foglioocr)
        Me.Tab_OCR.Controls.Add(Me.ToolStrip7)
        Me.Tab_OCR.ImageIndex = 14
        Me.Tab_OCR.Location = New System.Drawing.Point(4, 28)
        Me.Tab_OCR.Name = "Tab_OCR"
        Me.Tab_OCR.Size = New System.Drawing.Size(722, 489)
        Me.Tab_OCR.TabIndex = 6
        Me.Tab_OCR.Text = "OCR"
        Me.Tab_OCR.UseVisualStyleBackColor = True
        '
        'foglioocr
        '
        Me.foglioocr.BackColor = System.Drawing.SystemColors.Window
        Me.foglioocr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.foglioocr.Location = New System.Drawing.Point(0, 25)
        Me.foglioocr.Name = "foglioocr"
        Me.foglioocr.Size = New System.Drawing.Size(722, 464)
        Me.foglioocr.TabIndex = 1
        '
        'ToolStrip7
        '
        Me.ToolStrip7.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiaocr, Me.tsb_salvaocr, Me.tsb_proppagocr, Me.tsb_stampaocr})
        Me.ToolStrip7.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip7.Name = "ToolStrip7"
        Me.ToolStrip7.Size = New System.Drawing.Size(722, 25)
        Me.ToolStrip7.TabIndex = 31
        Me.ToolStrip7.Text = "ToolStrip7"
        '
        'tsb_copiaocr
        '
        Me.tsb_copiaocr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copiaocr.Image = CType(resources.GetObject("tsb_copiaocr.Image"), System.Drawing.Image)
        Me.tsb_copiaocr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copiaocr.Name = "tsb_copiaocr"
        Me.tsb_copiaocr.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copiaocr.Text = "Copia"
        '
        'tsb_salvaocr
        '
        Me.tsb_salvaocr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salvaocr.Image = CType(resources.GetObject("tsb_salvaocr.Image"), System.Drawing.Image)
        Me.tsb_salvaocr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salvaocr.Name = "tsb_salvaocr"
        Me.tsb_salvaocr.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salvaocr.Text = "Salva"
        '
        'tsb_proppagocr
        '
        Me.tsb_proppagocr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppagocr.Image = CType(resources.GetObject("tsb_proppagocr.Image"), System.Drawing.Image)
        Me.tsb_proppagocr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppagocr.Name = "tsb_proppagocr"
        Me.tsb_proppagocr.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppagocr.Text = "Proprietà pagina"
        '
        'tsb_stampaocr
        '
        Me.tsb_stampaocr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampaocr.Image = CType(resources.GetObject("tsb_stampaocr.Image"), System.Drawing.Image)
        Me.tsb_stampaocr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampaocr.Name = "tsb_stampaocr"
        Me.tsb_stampaocr.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampaocr.Text = "Stampa"
        '
        'Tab_k0
        '
        Me.Tab_k0.Controls.Add(Me.fogliok0)
        Me.Tab_k0.Controls.Add(Me.ToolStrip8)
        Me.Tab_k0.ImageIndex = 9
        Me.Tab_k0.Location = New System.Drawing.Point(4, 28)
        Me.Tab_k0.Name = "Tab_k0"
        Me.Tab_k0.Size = New System.Drawing.Size(722, 489)
        Me.Tab_k0.TabIndex = 7
        Me.Tab_k0.Text = "Ko"
        Me.Tab_k0.UseVisualStyleBackColor = True
        '
        'fogliok0
        '
        Me.fogliok0.BackColor = System.Drawing.SystemColors.Window
        Me.fogliok0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fogliok0.Location = New System.Drawing.Point(0, 25)
        Me.fogliok0.Name = "fogliok0"
        Me.fogliok0.Size = New System.Drawing.Size(722, 464)
        Me.fogliok0.TabIndex = 1
        '
        'ToolStrip8
        '
        Me.ToolStrip8.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copiak0, Me.tsb_salvak0, Me.tsb_proppagk0, Me.tsb_stampak0})
        Me.ToolStrip8.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip8.Name = "ToolStrip8"
        Me.ToolStrip8.Size = New System.Drawing.Size(722, 25)
        Me.ToolStrip8.TabIndex = 32
        Me.ToolStrip8.Text = "ToolStrip8"
        '
        'tsb_copiak0
        '
        Me.tsb_copiak0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copiak0.Image = CType(resources.GetObject("tsb_copiak0.Image"), System.Drawing.Image)
        Me.tsb_copiak0.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copiak0.Name = "tsb_copiak0"
        Me.tsb_copiak0.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copiak0.Text = "Copia"
        '
        'tsb_salvak0
        '
        Me.tsb_salvak0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salvak0.Image = CType(resources.GetObject("tsb_salvak0.Image"), System.Drawing.Image)
        Me.tsb_salvak0.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salvak0.Name = "tsb_salvak0"
        Me.tsb_salvak0.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salvak0.Text = "Salva"
        '
        'tsb_proppagk0
        '
        Me.tsb_proppagk0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppagk0.Image = CType(resources.GetObject("tsb_proppagk0.Image"), System.Drawing.Image)
        Me.tsb_proppagk0.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppagk0.Name = "tsb_proppagk0"
        Me.tsb_proppagk0.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppagk0.Text = "Proprietà pagina"
        '
        'tsb_stampak0
        '
        Me.tsb_stampak0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampak0.Image = CType(resources.GetObject("tsb_stampak0.Image"), System.Drawing.Image)
        Me.tsb_stampak0.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampak0.Name = "tsb_stampak0"
        Me.tsb_stampak0.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampak0.Text = "Stampa"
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
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "")
        Me.ImageList1.Images.SetKeyName(13, "")
        Me.ImageList1.Images.SetKeyName(14, "")
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'RiepilogoCpt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(730, 521)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RiepilogoCpt"
        Me.ShowInTaskbar = False
        Me.Text = "Riepilogo risultati prova C.P.T."
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_DR.ResumeLayout(False)
        Me.Tab_DR.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Tab_M.ResumeLayout(False)
        Me.Tab_M.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.Tab_Fi.ResumeLayout(False)
        Me.Tab_Fi.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.Tab_E.ResumeLayout(False)
        Me.Tab_E.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.Tab_Su.ResumeLayout(False)
        Me.Tab_Su.PerformLayout()
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.Tab_G0.ResumeLayout(False)
        Me.Tab_G0.PerformLayout()
        Me.ToolStrip6.ResumeLayout(False)
        Me.ToolStrip6.PerformLayout()
        Me.Tab_OCR.ResumeLayout(False)
        Me.Tab_OCR.PerformLayout()
        Me.ToolStrip7.ResumeLayout(False)
        Me.ToolStrip7.PerformLayout()
        Me.Tab_k0.ResumeLayout(False)
        Me.Tab_k0.PerformLayout()
        Me.ToolStrip8.ResumeLayout(False)
        Me.ToolStrip8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class

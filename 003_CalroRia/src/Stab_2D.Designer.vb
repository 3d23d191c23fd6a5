<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Stab_2D
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Stab_2D))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cad_cm = New MideVan.CtrMiniCad()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OttimizzaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalvaImmagineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaVIstaCorrenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaDXFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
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
        Me.Label29 = New System.Windows.Forms.Label()
        Me.c_coeff_c = New MideVan.CtrNumero()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.Label233 = New System.Windows.Forms.Label()
        Me.lb_fs = New System.Windows.Forms.Label()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.c_fe_int = New MideVan.CtrNumero()
        Me.Label176 = New System.Windows.Forms.Label()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.c_fe_inc = New MideVan.CtrNumero()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.c_gamma = New MideVan.CtrNumero()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.c_phi = New MideVan.CtrNumero()
        Me.c_c = New MideVan.CtrNumero()
        Me.Label167 = New System.Windows.Forms.Label()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.c_Zw = New MideVan.CtrNumero()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.c_Z = New MideVan.CtrNumero()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.c_H = New MideVan.CtrNumero()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.c_inc_psci = New MideVan.CtrNumero()
        Me.c_inc_psup = New MideVan.CtrNumero()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_inc_fr = New MideVan.CtrNumero()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cb_info = New System.Windows.Forms.CheckBox()
        Me.cb_scritte = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cb_quote = New System.Windows.Forms.CheckBox()
        Me.cb_riempimenti = New System.Windows.Forms.CheckBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cad_cm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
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
        Me.SplitContainer1.Size = New System.Drawing.Size(976, 798)
        Me.SplitContainer1.SplitterDistance = 626
        Me.SplitContainer1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.cad_cm)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(626, 798)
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
        Me.cad_cm.CadModoMargini = MideVan.CtrMiniCad.ModoMargini.FissoPixel
        Me.cad_cm.CadNodiAttivi = True
        Me.cad_cm.CadSoloLimitiTZ = False
        Me.cad_cm.ContextMenuStrip = Me.ContextMenuStrip1
        Me.cad_cm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cad_cm.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cad_cm.Location = New System.Drawing.Point(0, 0)
        Me.cad_cm.Margin = New System.Windows.Forms.Padding(4)
        Me.cad_cm.Name = "cad_cm"
        Me.cad_cm.Size = New System.Drawing.Size(622, 794)
        Me.cad_cm.TabIndex = 2
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OttimizzaToolStripMenuItem, Me.ToolStripSeparator2, Me.SalvaImmagineToolStripMenuItem, Me.SalvaVIstaCorrenteToolStripMenuItem, Me.SalvaDXFToolStripMenuItem, Me.ToolStripSeparator4})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(179, 104)
        '
        'OttimizzaToolStripMenuItem
        '
        Me.OttimizzaToolStripMenuItem.Image = CType(resources.GetObject("OttimizzaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OttimizzaToolStripMenuItem.Name = "OttimizzaToolStripMenuItem"
        Me.OttimizzaToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.OttimizzaToolStripMenuItem.Text = "Ottimizza"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(175, 6)
        '
        'SalvaImmagineToolStripMenuItem
        '
        Me.SalvaImmagineToolStripMenuItem.Image = CType(resources.GetObject("SalvaImmagineToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvaImmagineToolStripMenuItem.Name = "SalvaImmagineToolStripMenuItem"
        Me.SalvaImmagineToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.SalvaImmagineToolStripMenuItem.Text = "Salva Immagine"
        '
        'SalvaVIstaCorrenteToolStripMenuItem
        '
        Me.SalvaVIstaCorrenteToolStripMenuItem.Image = CType(resources.GetObject("SalvaVIstaCorrenteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvaVIstaCorrenteToolStripMenuItem.Name = "SalvaVIstaCorrenteToolStripMenuItem"
        Me.SalvaVIstaCorrenteToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.SalvaVIstaCorrenteToolStripMenuItem.Text = "Salva Vista Corrente"
        '
        'SalvaDXFToolStripMenuItem
        '
        Me.SalvaDXFToolStripMenuItem.Image = CType(resources.GetObject("SalvaDXFToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvaDXFToolStripMenuItem.Name = "SalvaDXFToolStripMenuItem"
        Me.SalvaDXFToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.SalvaDXFToolStripMenuItem.Text = "Salva DXF"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(175, 6)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(346, 798)
        Me.Panel2.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(344, 796)
        Me.TabControl1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.Label36)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.Panel5)
        Me.TabPage1.Controls.Add(Me.Panel46)
        Me.TabPage1.Controls.Add(Me.c_fe_int)
        Me.TabPage1.Controls.Add(Me.Label176)
        Me.TabPage1.Controls.Add(Me.Label181)
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.c_fe_inc)
        Me.TabPage1.Controls.Add(Me.Label26)
        Me.TabPage1.Controls.Add(Me.Label27)
        Me.TabPage1.Controls.Add(Me.Label28)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.Label22)
        Me.TabPage1.Controls.Add(Me.c_gamma)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.Label165)
        Me.TabPage1.Controls.Add(Me.c_phi)
        Me.TabPage1.Controls.Add(Me.c_c)
        Me.TabPage1.Controls.Add(Me.Label167)
        Me.TabPage1.Controls.Add(Me.Label166)
        Me.TabPage1.Controls.Add(Me.Label24)
        Me.TabPage1.Controls.Add(Me.c_Zw)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.c_Z)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.c_H)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.c_inc_psci)
        Me.TabPage1.Controls.Add(Me.c_inc_psup)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.c_inc_fr)
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(336, 769)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Dati / Analisi"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(269, 508)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(47, 12)
        Me.Label36.TabIndex = 213
        Me.Label36.Text = "(relazione)"
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button1.Location = New System.Drawing.Point(271, 522)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 24)
        Me.Button1.TabIndex = 212
        Me.Button1.UseVisualStyleBackColor = False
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
        Me.Panel5.Controls.Add(Me.Label29)
        Me.Panel5.Controls.Add(Me.c_coeff_c)
        Me.Panel5.Controls.Add(Me.Label18)
        Me.Panel5.Location = New System.Drawing.Point(3, 580)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(322, 125)
        Me.Panel5.TabIndex = 81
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
        Me.c_coeff_gammaW.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, Short), CType(0, Short), 1.0R)
        Me.c_coeff_gammaW.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, Short), 2, 6, -1, CType(0, Byte))
        Me.c_coeff_gammaW.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_coeff_gammaW.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_gammaW.TabIndex = 3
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
        Me.c_coeff_forza.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, Short), CType(0, Short), 1.0R)
        Me.c_coeff_forza.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, Short), 2, 6, -1, CType(0, Byte))
        Me.c_coeff_forza.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_coeff_forza.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_forza.TabIndex = 4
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
        Me.c_coeff_gamma.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, Short), CType(0, Short), 1.0R)
        Me.c_coeff_gamma.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, Short), 2, 6, -1, CType(0, Byte))
        Me.c_coeff_gamma.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_coeff_gamma.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_gamma.TabIndex = 2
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
        Me.c_coeff_fs.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, Short), CType(0, Short), 1.0R)
        Me.c_coeff_fs.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, Short), 2, 6, -1, CType(0, Byte))
        Me.c_coeff_fs.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_coeff_fs.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_fs.TabIndex = 5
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
        Me.c_coeff_phi.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, Short), CType(0, Short), 1.0R)
        Me.c_coeff_phi.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, Short), 2, 6, -1, CType(0, Byte))
        Me.c_coeff_phi.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_coeff_phi.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_phi.TabIndex = 1
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(51, 24)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(24, 14)
        Me.Label29.TabIndex = 120
        Me.Label29.Text = "c' ="
        '
        'c_coeff_c
        '
        Me.c_coeff_c.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.c_coeff_c.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_coeff_c.Location = New System.Drawing.Point(77, 21)
        Me.c_coeff_c.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coeff_c.Name = "c_coeff_c"
        Me.c_coeff_c.NumGrandezza = New MideVan.UMisGrandezza("", CType(0, Short), CType(0, Short), 1.0R)
        Me.c_coeff_c.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, Short), 2, 6, -1, CType(0, Byte))
        Me.c_coeff_c.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_coeff_c.Size = New System.Drawing.Size(45, 20)
        Me.c_coeff_c.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(22, 2)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(101, 14)
        Me.Label18.TabIndex = 103
        Me.Label18.Text = "coeff. da applicare:"
        '
        'Panel46
        '
        Me.Panel46.BackColor = System.Drawing.Color.White
        Me.Panel46.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel46.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel46.Controls.Add(Me.Label233)
        Me.Panel46.Controls.Add(Me.lb_fs)
        Me.Panel46.Controls.Add(Me.Button23)
        Me.Panel46.Location = New System.Drawing.Point(24, 495)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(237, 67)
        Me.Panel46.TabIndex = 211
        '
        'Label233
        '
        Me.Label233.AutoSize = True
        Me.Label233.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label233.Location = New System.Drawing.Point(3, 4)
        Me.Label233.Name = "Label233"
        Me.Label233.Size = New System.Drawing.Size(63, 12)
        Me.Label233.TabIndex = 209
        Me.Label233.Text = "avvia Calcolo"
        '
        'lb_fs
        '
        Me.lb_fs.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_fs.Location = New System.Drawing.Point(64, 6)
        Me.lb_fs.Name = "lb_fs"
        Me.lb_fs.Size = New System.Drawing.Size(166, 57)
        Me.lb_fs.TabIndex = 138
        Me.lb_fs.Text = "-" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lb_fs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button23
        '
        Me.Button23.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button23.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button23.Image = CType(resources.GetObject("Button23.Image"), System.Drawing.Image)
        Me.Button23.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button23.Location = New System.Drawing.Point(14, 18)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(40, 40)
        Me.Button23.TabIndex = 207
        Me.Button23.UseVisualStyleBackColor = False
        '
        'c_fe_int
        '
        Me.c_fe_int.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_fe_int.ForeColor = System.Drawing.Color.Black
        Me.c_fe_int.Location = New System.Drawing.Point(66, 457)
        Me.c_fe_int.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_fe_int.Name = "c_fe_int"
        Me.c_fe_int.NumGrandezza = New MideVan.UMisGrandezza("", CType(8, Short), CType(0, Short), 1.0R)
        Me.c_fe_int.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, Short), 2, 6, -1, CType(0, Byte))
        Me.c_fe_int.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_fe_int.NumValore = 40.0R
        Me.c_fe_int.Size = New System.Drawing.Size(89, 20)
        Me.c_fe_int.TabIndex = 136
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label176.Location = New System.Drawing.Point(162, 461)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(46, 12)
        Me.Label176.TabIndex = 135
        Me.Label176.Text = "(intensità)"
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label181.Location = New System.Drawing.Point(34, 460)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(30, 14)
        Me.Label181.TabIndex = 134
        Me.Label181.Text = "int. ="
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(116, 442)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(178, 12)
        Me.Label25.TabIndex = 133
        Me.Label25.Text = "(angolo di inclinazione della forza esterna)"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_fe_inc
        '
        Me.c_fe_inc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_fe_inc.ForeColor = System.Drawing.Color.Black
        Me.c_fe_inc.Location = New System.Drawing.Point(66, 438)
        Me.c_fe_inc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_fe_inc.Name = "c_fe_inc"
        Me.c_fe_inc.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, Short), CType(0, Short), 1.0R)
        Me.c_fe_inc.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, Short), 2, 6, -1, CType(0, Byte))
        Me.c_fe_inc.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_fe_inc.Size = New System.Drawing.Size(48, 20)
        Me.c_fe_inc.TabIndex = 132
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(38, 448)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(16, 14)
        Me.Label26.TabIndex = 130
        Me.Label26.Text = "fe"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(51, 441)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(13, 14)
        Me.Label27.TabIndex = 131
        Me.Label27.Text = "="
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label28.Location = New System.Drawing.Point(28, 441)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(16, 13)
        Me.Label28.TabIndex = 129
        Me.Label28.Text = "Y"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(10, 419)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(92, 18)
        Me.CheckBox1.TabIndex = 128
        Me.CheckBox1.Text = "forza esterna"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(148, 394)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(75, 12)
        Me.Label20.TabIndex = 127
        Me.Label20.Text = "(peso di volume)"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Label22.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label22.Location = New System.Drawing.Point(14, 391)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(12, 15)
        Me.Label22.TabIndex = 125
        Me.Label22.Text = "g"
        '
        'c_gamma
        '
        Me.c_gamma.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.c_gamma.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_gamma.Location = New System.Drawing.Point(40, 390)
        Me.c_gamma.Margin = New System.Windows.Forms.Padding(4)
        Me.c_gamma.Name = "c_gamma"
        Me.c_gamma.NumGrandezza = New MideVan.UMisGrandezza("", CType(10, Short), CType(0, Short), 1.0R)
        Me.c_gamma.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, Short), 2, 6, -1, CType(0, Byte))
        Me.c_gamma.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_gamma.Size = New System.Drawing.Size(105, 20)
        Me.c_gamma.TabIndex = 124
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(22, 393)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(16, 14)
        Me.Label23.TabIndex = 126
        Me.Label23.Text = " ="
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(128, 375)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(75, 12)
        Me.Label19.TabIndex = 123
        Me.Label19.Text = "(angolo di attrito)"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(128, 357)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 12)
        Me.Label17.TabIndex = 122
        Me.Label17.Text = "(coesione)"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Label165.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label165.Location = New System.Drawing.Point(12, 372)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(12, 15)
        Me.Label165.TabIndex = 120
        Me.Label165.Text = "f"
        '
        'c_phi
        '
        Me.c_phi.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.c_phi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_phi.Location = New System.Drawing.Point(40, 371)
        Me.c_phi.Margin = New System.Windows.Forms.Padding(4)
        Me.c_phi.Name = "c_phi"
        Me.c_phi.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, Short), CType(0, Short), 1.0R)
        Me.c_phi.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, Short), 2, 6, -1, CType(0, Byte))
        Me.c_phi.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_phi.Size = New System.Drawing.Size(45, 20)
        Me.c_phi.TabIndex = 118
        '
        'c_c
        '
        Me.c_c.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.c_c.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_c.Location = New System.Drawing.Point(40, 352)
        Me.c_c.Margin = New System.Windows.Forms.Padding(4)
        Me.c_c.Name = "c_c"
        Me.c_c.NumGrandezza = New MideVan.UMisGrandezza("", CType(9, Short), CType(0, Short), 1.0R)
        Me.c_c.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, Short), 2, 6, -1, CType(0, Byte))
        Me.c_c.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_c.Size = New System.Drawing.Size(86, 20)
        Me.c_c.TabIndex = 117
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Label167.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label167.Location = New System.Drawing.Point(14, 355)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(24, 14)
        Me.Label167.TabIndex = 119
        Me.Label167.Text = "c' ="
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Label166.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.Location = New System.Drawing.Point(20, 374)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(18, 14)
        Me.Label166.TabIndex = 121
        Me.Label166.Text = "' ="
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(101, 333)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(141, 12)
        Me.Label24.TabIndex = 116
        Me.Label24.Text = "(profondità del giunto di trazione)"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_Zw
        '
        Me.c_Zw.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_Zw.ForeColor = System.Drawing.Color.Black
        Me.c_Zw.Location = New System.Drawing.Point(40, 328)
        Me.c_Zw.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_Zw.Name = "c_Zw"
        Me.c_Zw.NumGrandezza = New MideVan.UMisGrandezza("", CType(2, Short), CType(0, Short), 1.0R)
        Me.c_Zw.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, Short), 2, 6, -1, CType(0, Byte))
        Me.c_Zw.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_Zw.Size = New System.Drawing.Size(59, 20)
        Me.c_Zw.TabIndex = 109
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(2, 331)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(36, 14)
        Me.Label16.TabIndex = 108
        Me.Label16.Text = "Zw  ="
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_Z
        '
        Me.c_Z.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_Z.ForeColor = System.Drawing.Color.Black
        Me.c_Z.Location = New System.Drawing.Point(40, 309)
        Me.c_Z.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_Z.Name = "c_Z"
        Me.c_Z.NumGrandezza = New MideVan.UMisGrandezza("", CType(2, Short), CType(0, Short), 1.0R)
        Me.c_Z.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, Short), 2, 6, -1, CType(0, Byte))
        Me.c_Z.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_Z.Size = New System.Drawing.Size(59, 20)
        Me.c_Z.TabIndex = 107
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(12, 312)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(26, 14)
        Me.Label15.TabIndex = 106
        Me.Label15.Text = "Z  ="
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(101, 295)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 12)
        Me.Label14.TabIndex = 105
        Me.Label14.Text = "(altezza del pendio)"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(90, 270)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(207, 12)
        Me.Label13.TabIndex = 104
        Me.Label13.Text = "(angolo di inclinazione del piano di scivolamento)"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(90, 252)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(179, 12)
        Me.Label11.TabIndex = 103
        Me.Label11.Text = "(angolo di inclinazione del piano superiore)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(90, 233)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(141, 12)
        Me.Label10.TabIndex = 102
        Me.Label10.Text = "(angolo di inclinazione del fronte)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_H
        '
        Me.c_H.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_H.ForeColor = System.Drawing.Color.Black
        Me.c_H.Location = New System.Drawing.Point(40, 290)
        Me.c_H.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_H.Name = "c_H"
        Me.c_H.NumGrandezza = New MideVan.UMisGrandezza("", CType(2, Short), CType(0, Short), 1.0R)
        Me.c_H.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, Short), 2, 6, -1, CType(0, Byte))
        Me.c_H.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_H.Size = New System.Drawing.Size(59, 20)
        Me.c_H.TabIndex = 101
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 293)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(26, 14)
        Me.Label12.TabIndex = 98
        Me.Label12.Text = "H  ="
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_inc_psci
        '
        Me.c_inc_psci.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_inc_psci.ForeColor = System.Drawing.Color.Black
        Me.c_inc_psci.Location = New System.Drawing.Point(40, 266)
        Me.c_inc_psci.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_inc_psci.Name = "c_inc_psci"
        Me.c_inc_psci.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, Short), CType(0, Short), 1.0R)
        Me.c_inc_psci.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, Short), 2, 6, -1, CType(0, Byte))
        Me.c_inc_psci.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_inc_psci.Size = New System.Drawing.Size(48, 20)
        Me.c_inc_psci.TabIndex = 97
        '
        'c_inc_psup
        '
        Me.c_inc_psup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_inc_psup.ForeColor = System.Drawing.Color.Black
        Me.c_inc_psup.Location = New System.Drawing.Point(40, 247)
        Me.c_inc_psup.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_inc_psup.Name = "c_inc_psup"
        Me.c_inc_psup.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, Short), CType(0, Short), 1.0R)
        Me.c_inc_psup.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, Short), 2, 6, -1, CType(0, Byte))
        Me.c_inc_psup.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_inc_psup.Size = New System.Drawing.Size(48, 20)
        Me.c_inc_psup.TabIndex = 96
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(15, 276)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 14)
        Me.Label7.TabIndex = 94
        Me.Label7.Text = "p"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(25, 269)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 14)
        Me.Label8.TabIndex = 95
        Me.Label8.Text = "="
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 269)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(16, 13)
        Me.Label9.TabIndex = 93
        Me.Label9.Text = "Y"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 257)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 14)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "s"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(25, 250)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 14)
        Me.Label5.TabIndex = 91
        Me.Label5.Text = "="
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 250)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 13)
        Me.Label6.TabIndex = 89
        Me.Label6.Text = "Y"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 238)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(10, 14)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "f"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(25, 231)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 14)
        Me.Label3.TabIndex = 87
        Me.Label3.Text = "="
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 231)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 13)
        Me.Label1.TabIndex = 85
        Me.Label1.Text = "Y"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_inc_fr
        '
        Me.c_inc_fr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_inc_fr.ForeColor = System.Drawing.Color.Black
        Me.c_inc_fr.Location = New System.Drawing.Point(40, 228)
        Me.c_inc_fr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c_inc_fr.Name = "c_inc_fr"
        Me.c_inc_fr.NumGrandezza = New MideVan.UMisGrandezza("", CType(1, Short), CType(0, Short), 1.0R)
        Me.c_inc_fr.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(0, Short), 2, 6, -1, CType(0, Byte))
        Me.c_inc_fr.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErrVuotoZero
        Me.c_inc_fr.Size = New System.Drawing.Size(48, 20)
        Me.c_inc_fr.TabIndex = 83
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(322, 210)
        Me.Panel3.TabIndex = 82
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(336, 769)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Opzioni"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.cb_info)
        Me.Panel4.Controls.Add(Me.cb_scritte)
        Me.Panel4.Controls.Add(Me.Label21)
        Me.Panel4.Controls.Add(Me.cb_quote)
        Me.Panel4.Controls.Add(Me.cb_riempimenti)
        Me.Panel4.Location = New System.Drawing.Point(6, 6)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(322, 114)
        Me.Panel4.TabIndex = 80
        '
        'cb_info
        '
        Me.cb_info.AutoSize = True
        Me.cb_info.Checked = True
        Me.cb_info.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_info.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_info.Location = New System.Drawing.Point(10, 78)
        Me.cb_info.Name = "cb_info"
        Me.cb_info.Size = New System.Drawing.Size(44, 18)
        Me.cb_info.TabIndex = 142
        Me.cb_info.Text = "info"
        Me.cb_info.UseVisualStyleBackColor = True
        '
        'cb_scritte
        '
        Me.cb_scritte.AutoSize = True
        Me.cb_scritte.Checked = True
        Me.cb_scritte.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_scritte.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_scritte.Location = New System.Drawing.Point(10, 61)
        Me.cb_scritte.Name = "cb_scritte"
        Me.cb_scritte.Size = New System.Drawing.Size(81, 18)
        Me.cb_scritte.TabIndex = 141
        Me.cb_scritte.Text = "scritte piani"
        Me.cb_scritte.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(3, 10)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 14)
        Me.Label21.TabIndex = 103
        Me.Label21.Text = "Visualizza:"
        '
        'cb_quote
        '
        Me.cb_quote.AutoSize = True
        Me.cb_quote.Checked = True
        Me.cb_quote.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_quote.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_quote.Location = New System.Drawing.Point(10, 27)
        Me.cb_quote.Name = "cb_quote"
        Me.cb_quote.Size = New System.Drawing.Size(53, 18)
        Me.cb_quote.TabIndex = 139
        Me.cb_quote.Text = "quote"
        Me.cb_quote.UseVisualStyleBackColor = True
        '
        'cb_riempimenti
        '
        Me.cb_riempimenti.AutoSize = True
        Me.cb_riempimenti.Checked = True
        Me.cb_riempimenti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_riempimenti.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_riempimenti.Location = New System.Drawing.Point(10, 44)
        Me.cb_riempimenti.Name = "cb_riempimenti"
        Me.cb_riempimenti.Size = New System.Drawing.Size(79, 18)
        Me.cb_riempimenti.TabIndex = 140
        Me.cb_riempimenti.Text = "riempimenti"
        Me.cb_riempimenti.UseVisualStyleBackColor = True
        '
        'Stab_2D
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(976, 798)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Stab_2D"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stabilità Planare"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.cad_cm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel46.ResumeLayout(False)
        Me.Panel46.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cad_cm As MideVan.CtrMiniCad
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_inc_fr As MideVan.CtrNumero
    Friend WithEvents c_inc_psci As MideVan.CtrNumero
    Friend WithEvents c_inc_psup As MideVan.CtrNumero
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents c_H As MideVan.CtrNumero
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents c_Zw As MideVan.CtrNumero
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents c_Z As MideVan.CtrNumero
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label165 As System.Windows.Forms.Label
    Friend WithEvents c_phi As MideVan.CtrNumero
    Friend WithEvents c_c As MideVan.CtrNumero
    Friend WithEvents Label167 As System.Windows.Forms.Label
    Friend WithEvents Label166 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents c_gamma As MideVan.CtrNumero
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents c_fe_inc As MideVan.CtrNumero
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents c_fe_int As MideVan.CtrNumero
    Friend WithEvents Label176 As System.Windows.Forms.Label
    Friend WithEvents Label181 As System.Windows.Forms.Label
    Friend WithEvents lb_fs As System.Windows.Forms.Label
    Friend WithEvents cb_scritte As System.Windows.Forms.CheckBox
    Friend WithEvents cb_riempimenti As System.Windows.Forms.CheckBox
    Friend WithEvents cb_quote As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OttimizzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SalvaImmagineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalvaDXFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend WithEvents Label233 As System.Windows.Forms.Label
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents cb_info As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents c_coeff_phi As MideVan.CtrNumero
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents c_coeff_c As MideVan.CtrNumero
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents c_coeff_gamma As MideVan.CtrNumero
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents c_coeff_fs As MideVan.CtrNumero
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents c_coeff_forza As MideVan.CtrNumero
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents c_coeff_gammaW As MideVan.CtrNumero
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SalvaVIstaCorrenteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class

Partial Class SPTparametri
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SPTparametri))
        Me.pannello = New System.Windows.Forms.TabControl()
        Me.Tab_DensRel = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Sc_Dr_ScMenz = New System.Windows.Forms.RadioButton()
        Me.Dr_ScMenz = New System.Windows.Forms.CheckBox()
        Me.txt_dr = New System.Windows.Forms.TextBox()
        Me.Sc_dr_CubIsc = New System.Windows.Forms.RadioButton()
        Me.Sc_dr_Bazaraa = New System.Windows.Forms.RadioButton()
        Me.Sc_dr_Meyerhof = New System.Windows.Forms.RadioButton()
        Me.Sc_dr_GibbsHolts = New System.Windows.Forms.RadioButton()
        Me.Sc_dr_Skempton = New System.Windows.Forms.RadioButton()
        Me.Dr_Cubrinowski = New System.Windows.Forms.CheckBox()
        Me.Dr_Bazaraa = New System.Windows.Forms.CheckBox()
        Me.Dr_Meyerhof = New System.Windows.Forms.CheckBox()
        Me.Dr_Gibbs = New System.Windows.Forms.CheckBox()
        Me.Dr_Skempton = New System.Windows.Forms.CheckBox()
        Me.Tab_Fi = New System.Windows.Forms.TabPage()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.bt_deseleziona = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Fi_DeMello = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_ShifukJNR = New System.Windows.Forms.RadioButton()
        Me.Fi_Peck = New System.Windows.Forms.CheckBox()
        Me.Fi_ShifukJNR = New System.Windows.Forms.CheckBox()
        Me.Fi_Mitchell = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_Meyer2 = New System.Windows.Forms.RadioButton()
        Me.Fi_Hatanaka = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_Meyer1 = New System.Windows.Forms.RadioButton()
        Me.Fi_Schmertmann75 = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_Malcev = New System.Windows.Forms.RadioButton()
        Me.Fi_Schmertmann78 = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_Sowers = New System.Windows.Forms.RadioButton()
        Me.dr_correlaz = New System.Windows.Forms.ComboBox()
        Me.Sc_fi_OwaIwa = New System.Windows.Forms.RadioButton()
        Me.Sc_fi_DeMello = New System.Windows.Forms.RadioButton()
        Me.Sc_fi_ShifukRBS = New System.Windows.Forms.RadioButton()
        Me.Sc_fi_PecHans = New System.Windows.Forms.RadioButton()
        Me.Fi_Meyer2 = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_Mitchell = New System.Windows.Forms.RadioButton()
        Me.Fi_Meyer1 = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_HatUch = New System.Windows.Forms.RadioButton()
        Me.Fi_Malcev = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_Schm75 = New System.Windows.Forms.RadioButton()
        Me.Fi_Sowers = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_Schm78 = New System.Windows.Forms.RadioButton()
        Me.Fi_OwaIwa = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Fi_ShifukRBS = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.bt_seleziona = New System.Windows.Forms.Button()
        Me.txt_fi = New System.Windows.Forms.TextBox()
        Me.Tab_E = New System.Windows.Forms.TabPage()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ModE_webb = New System.Windows.Forms.CheckBox()
        Me.ModE_SchMenz = New System.Windows.Forms.CheckBox()
        Me.ModE_Dapollonia = New System.Windows.Forms.CheckBox()
        Me.ModE_Schmert = New System.Windows.Forms.CheckBox()
        Me.ModE_Tornaghi = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_e = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dr_correlaz2 = New System.Windows.Forms.ComboBox()
        Me.ModE_Jamiol = New System.Windows.Forms.CheckBox()
        Me.ModE_BeB = New System.Windows.Forms.CheckBox()
        Me.ModE_Stroud = New System.Windows.Forms.CheckBox()
        Me.Tab_G0 = New System.Windows.Forms.TabPage()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.G_CrespVan = New System.Windows.Forms.CheckBox()
        Me.G_OhsaIwa = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_g = New System.Windows.Forms.TextBox()
        Me.G_Otha = New System.Windows.Forms.CheckBox()
        Me.Tab_cu = New System.Windows.Forms.TabPage()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Cu_ShioFukuni = New System.Windows.Forms.CheckBox()
        Me.Cu_Sanglerat = New System.Windows.Forms.CheckBox()
        Me.Cu_DM7 = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_cu = New System.Windows.Forms.TextBox()
        Me.Cu_TerzPeck = New System.Windows.Forms.CheckBox()
        Me.Tab_M = New System.Windows.Forms.TabPage()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.M_MenzMelc = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_m = New System.Windows.Forms.TextBox()
        Me.M_Farrent = New System.Windows.Forms.CheckBox()
        Me.Tab_Eu = New System.Windows.Forms.TabPage()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_eu = New System.Windows.Forms.TextBox()
        Me.Eu_Stroud = New System.Windows.Forms.CheckBox()
        Me.Tab_Liq = New System.Windows.Forms.TabPage()
        Me.lb_liquefazione = New System.Windows.Forms.Label()
        Me.liq_toki = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.bt_info = New System.Windows.Forms.Button()
        Me.txt_amax = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_magn = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.bt_liq_seed_idriss = New System.Windows.Forms.Button()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.liq_seed = New System.Windows.Forms.CheckBox()
        Me.liq_iwasaki = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_liq = New System.Windows.Forms.TextBox()
        Me.liq_seedidr = New System.Windows.Forms.CheckBox()
        Me.Tab_Vs = New System.Windows.Forms.TabPage()
        Me.Vs_yoshmoto = New System.Windows.Forms.CheckBox()
        Me.bt_etageol = New System.Windows.Forms.Button()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_vs = New System.Windows.Forms.TextBox()
        Me.Vs_ohtagoto = New System.Windows.Forms.CheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Applicabilità = New System.Windows.Forms.Button()
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.pannello.SuspendLayout()
        Me.Tab_DensRel.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Fi.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_E.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_G0.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_cu.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_M.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Eu.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Liq.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Vs.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pannello
        '
        Me.pannello.Controls.Add(Me.Tab_DensRel)
        Me.pannello.Controls.Add(Me.Tab_Fi)
        Me.pannello.Controls.Add(Me.Tab_E)
        Me.pannello.Controls.Add(Me.Tab_G0)
        Me.pannello.Controls.Add(Me.Tab_cu)
        Me.pannello.Controls.Add(Me.Tab_M)
        Me.pannello.Controls.Add(Me.Tab_Eu)
        Me.pannello.Controls.Add(Me.Tab_Liq)
        Me.pannello.Controls.Add(Me.Tab_Vs)
        Me.pannello.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pannello.ImageList = Me.ImageList1
        Me.pannello.Location = New System.Drawing.Point(18, 19)
        Me.pannello.Multiline = True
        Me.pannello.Name = "pannello"
        Me.pannello.SelectedIndex = 0
        Me.pannello.Size = New System.Drawing.Size(554, 370)
        Me.pannello.TabIndex = 0
        '
        'Tab_DensRel
        '
        Me.Tab_DensRel.BackColor = System.Drawing.Color.Transparent
        Me.Tab_DensRel.BackgroundImage = CType(resources.GetObject("Tab_DensRel.BackgroundImage"), System.Drawing.Image)
        Me.Tab_DensRel.Controls.Add(Me.Label14)
        Me.Tab_DensRel.Controls.Add(Me.PictureBox7)
        Me.Tab_DensRel.Controls.Add(Me.Label3)
        Me.Tab_DensRel.Controls.Add(Me.Sc_Dr_ScMenz)
        Me.Tab_DensRel.Controls.Add(Me.Dr_ScMenz)
        Me.Tab_DensRel.Controls.Add(Me.txt_dr)
        Me.Tab_DensRel.Controls.Add(Me.Sc_dr_CubIsc)
        Me.Tab_DensRel.Controls.Add(Me.Sc_dr_Bazaraa)
        Me.Tab_DensRel.Controls.Add(Me.Sc_dr_Meyerhof)
        Me.Tab_DensRel.Controls.Add(Me.Sc_dr_GibbsHolts)
        Me.Tab_DensRel.Controls.Add(Me.Sc_dr_Skempton)
        Me.Tab_DensRel.Controls.Add(Me.Dr_Cubrinowski)
        Me.Tab_DensRel.Controls.Add(Me.Dr_Bazaraa)
        Me.Tab_DensRel.Controls.Add(Me.Dr_Meyerhof)
        Me.Tab_DensRel.Controls.Add(Me.Dr_Gibbs)
        Me.Tab_DensRel.Controls.Add(Me.Dr_Skempton)
        Me.Tab_DensRel.ImageIndex = 1
        Me.Tab_DensRel.Location = New System.Drawing.Point(4, 28)
        Me.Tab_DensRel.Name = "Tab_DensRel"
        Me.Tab_DensRel.Size = New System.Drawing.Size(546, 338)
        Me.Tab_DensRel.TabIndex = 0
        Me.Tab_DensRel.Text = "Dr"
        Me.Tab_DensRel.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(334, 260)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(175, 28)
        Me.Label14.TabIndex = 93
        Me.Label14.Text = "I risultati della correlazione ""Scelta""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel ""Modello""."
        '
        'PictureBox7
        '
        Me.PictureBox7.BackgroundImage = CType(resources.GetObject("PictureBox7.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox7.Location = New System.Drawing.Point(19, 29)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox7.TabIndex = 91
        Me.PictureBox7.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(45, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(237, 19)
        Me.Label3.TabIndex = 90
        Me.Label3.Text = "Densità relativa calcolata con:"
        '
        'Sc_Dr_ScMenz
        '
        Me.Sc_Dr_ScMenz.AutoSize = True
        Me.Sc_Dr_ScMenz.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_Dr_ScMenz.ForeColor = System.Drawing.Color.Purple
        Me.Sc_Dr_ScMenz.Location = New System.Drawing.Point(228, 227)
        Me.Sc_Dr_ScMenz.Name = "Sc_Dr_ScMenz"
        Me.Sc_Dr_ScMenz.Size = New System.Drawing.Size(63, 20)
        Me.Sc_Dr_ScMenz.TabIndex = 39
        Me.Sc_Dr_ScMenz.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_Dr_ScMenz, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Dr_ScMenz
        '
        Me.Dr_ScMenz.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dr_ScMenz.ForeColor = System.Drawing.Color.Purple
        Me.Dr_ScMenz.Location = New System.Drawing.Point(19, 227)
        Me.Dr_ScMenz.Name = "Dr_ScMenz"
        Me.Dr_ScMenz.Size = New System.Drawing.Size(200, 21)
        Me.Dr_ScMenz.TabIndex = 38
        Me.Dr_ScMenz.Text = "Schultze e Mezembach"
        '
        'txt_dr
        '
        Me.txt_dr.BackColor = System.Drawing.Color.White
        Me.txt_dr.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dr.Location = New System.Drawing.Point(323, 69)
        Me.txt_dr.Multiline = True
        Me.txt_dr.Name = "txt_dr"
        Me.txt_dr.ReadOnly = True
        Me.txt_dr.Size = New System.Drawing.Size(192, 187)
        Me.txt_dr.TabIndex = 36
        '
        'Sc_dr_CubIsc
        '
        Me.Sc_dr_CubIsc.AutoSize = True
        Me.Sc_dr_CubIsc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_dr_CubIsc.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_dr_CubIsc.Location = New System.Drawing.Point(228, 266)
        Me.Sc_dr_CubIsc.Name = "Sc_dr_CubIsc"
        Me.Sc_dr_CubIsc.Size = New System.Drawing.Size(63, 20)
        Me.Sc_dr_CubIsc.TabIndex = 9
        Me.Sc_dr_CubIsc.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_dr_CubIsc, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Sc_dr_Bazaraa
        '
        Me.Sc_dr_Bazaraa.AutoSize = True
        Me.Sc_dr_Bazaraa.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_dr_Bazaraa.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_dr_Bazaraa.Location = New System.Drawing.Point(228, 186)
        Me.Sc_dr_Bazaraa.Name = "Sc_dr_Bazaraa"
        Me.Sc_dr_Bazaraa.Size = New System.Drawing.Size(63, 20)
        Me.Sc_dr_Bazaraa.TabIndex = 8
        Me.Sc_dr_Bazaraa.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_dr_Bazaraa, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Sc_dr_Meyerhof
        '
        Me.Sc_dr_Meyerhof.AutoSize = True
        Me.Sc_dr_Meyerhof.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_dr_Meyerhof.ForeColor = System.Drawing.Color.Purple
        Me.Sc_dr_Meyerhof.Location = New System.Drawing.Point(228, 146)
        Me.Sc_dr_Meyerhof.Name = "Sc_dr_Meyerhof"
        Me.Sc_dr_Meyerhof.Size = New System.Drawing.Size(63, 20)
        Me.Sc_dr_Meyerhof.TabIndex = 7
        Me.Sc_dr_Meyerhof.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_dr_Meyerhof, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Sc_dr_GibbsHolts
        '
        Me.Sc_dr_GibbsHolts.AutoSize = True
        Me.Sc_dr_GibbsHolts.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_dr_GibbsHolts.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_dr_GibbsHolts.Location = New System.Drawing.Point(228, 106)
        Me.Sc_dr_GibbsHolts.Name = "Sc_dr_GibbsHolts"
        Me.Sc_dr_GibbsHolts.Size = New System.Drawing.Size(63, 20)
        Me.Sc_dr_GibbsHolts.TabIndex = 6
        Me.Sc_dr_GibbsHolts.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_dr_GibbsHolts, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Sc_dr_Skempton
        '
        Me.Sc_dr_Skempton.AutoSize = True
        Me.Sc_dr_Skempton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_dr_Skempton.ForeColor = System.Drawing.Color.Purple
        Me.Sc_dr_Skempton.Location = New System.Drawing.Point(228, 67)
        Me.Sc_dr_Skempton.Name = "Sc_dr_Skempton"
        Me.Sc_dr_Skempton.Size = New System.Drawing.Size(63, 20)
        Me.Sc_dr_Skempton.TabIndex = 5
        Me.Sc_dr_Skempton.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_dr_Skempton, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Dr_Cubrinowski
        '
        Me.Dr_Cubrinowski.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dr_Cubrinowski.ForeColor = System.Drawing.Color.DarkCyan
        Me.Dr_Cubrinowski.Location = New System.Drawing.Point(19, 267)
        Me.Dr_Cubrinowski.Name = "Dr_Cubrinowski"
        Me.Dr_Cubrinowski.Size = New System.Drawing.Size(200, 21)
        Me.Dr_Cubrinowski.TabIndex = 4
        Me.Dr_Cubrinowski.Text = "Cubrinowski e Ischiara"
        '
        'Dr_Bazaraa
        '
        Me.Dr_Bazaraa.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dr_Bazaraa.ForeColor = System.Drawing.Color.DarkCyan
        Me.Dr_Bazaraa.Location = New System.Drawing.Point(19, 187)
        Me.Dr_Bazaraa.Name = "Dr_Bazaraa"
        Me.Dr_Bazaraa.Size = New System.Drawing.Size(92, 21)
        Me.Dr_Bazaraa.TabIndex = 3
        Me.Dr_Bazaraa.Text = "Bazaraa"
        '
        'Dr_Meyerhof
        '
        Me.Dr_Meyerhof.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dr_Meyerhof.ForeColor = System.Drawing.Color.Purple
        Me.Dr_Meyerhof.Location = New System.Drawing.Point(19, 147)
        Me.Dr_Meyerhof.Name = "Dr_Meyerhof"
        Me.Dr_Meyerhof.Size = New System.Drawing.Size(105, 21)
        Me.Dr_Meyerhof.TabIndex = 2
        Me.Dr_Meyerhof.Text = "Meyerhof"
        '
        'Dr_Gibbs
        '
        Me.Dr_Gibbs.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dr_Gibbs.ForeColor = System.Drawing.Color.DarkCyan
        Me.Dr_Gibbs.Location = New System.Drawing.Point(19, 107)
        Me.Dr_Gibbs.Name = "Dr_Gibbs"
        Me.Dr_Gibbs.Size = New System.Drawing.Size(126, 21)
        Me.Dr_Gibbs.TabIndex = 1
        Me.Dr_Gibbs.Text = "Gibbs e Holts"
        '
        'Dr_Skempton
        '
        Me.Dr_Skempton.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dr_Skempton.ForeColor = System.Drawing.Color.Purple
        Me.Dr_Skempton.Location = New System.Drawing.Point(19, 67)
        Me.Dr_Skempton.Name = "Dr_Skempton"
        Me.Dr_Skempton.Size = New System.Drawing.Size(105, 21)
        Me.Dr_Skempton.TabIndex = 0
        Me.Dr_Skempton.Text = "Skempton"
        '
        'Tab_Fi
        '
        Me.Tab_Fi.BackColor = System.Drawing.Color.Transparent
        Me.Tab_Fi.BackgroundImage = CType(resources.GetObject("Tab_Fi.BackgroundImage"), System.Drawing.Image)
        Me.Tab_Fi.Controls.Add(Me.Label15)
        Me.Tab_Fi.Controls.Add(Me.bt_deseleziona)
        Me.Tab_Fi.Controls.Add(Me.Panel1)
        Me.Tab_Fi.Controls.Add(Me.bt_seleziona)
        Me.Tab_Fi.Controls.Add(Me.txt_fi)
        Me.Tab_Fi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tab_Fi.ImageIndex = 2
        Me.Tab_Fi.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Fi.Name = "Tab_Fi"
        Me.Tab_Fi.Size = New System.Drawing.Size(546, 338)
        Me.Tab_Fi.TabIndex = 1
        Me.Tab_Fi.Text = "Fi"
        Me.Tab_Fi.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(349, 27)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(175, 28)
        Me.Label15.TabIndex = 126
        Me.Label15.Text = "I risultati della correlazione ""Scelta""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel ""Modello""."
        '
        'bt_deseleziona
        '
        Me.bt_deseleziona.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_deseleziona.Location = New System.Drawing.Point(394, 291)
        Me.bt_deseleziona.Name = "bt_deseleziona"
        Me.bt_deseleziona.Size = New System.Drawing.Size(100, 24)
        Me.bt_deseleziona.TabIndex = 125
        Me.bt_deseleziona.Text = "Deseleziona tutte"
        Me.ToolTip1.SetToolTip(Me.bt_deseleziona, "Deseleziona tutte le correlazioni")
        Me.bt_deseleziona.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Fi_DeMello)
        Me.Panel1.Controls.Add(Me.Sc_fi_ShifukJNR)
        Me.Panel1.Controls.Add(Me.Fi_Peck)
        Me.Panel1.Controls.Add(Me.Fi_ShifukJNR)
        Me.Panel1.Controls.Add(Me.Fi_Mitchell)
        Me.Panel1.Controls.Add(Me.Sc_fi_Meyer2)
        Me.Panel1.Controls.Add(Me.Fi_Hatanaka)
        Me.Panel1.Controls.Add(Me.Sc_fi_Meyer1)
        Me.Panel1.Controls.Add(Me.Fi_Schmertmann75)
        Me.Panel1.Controls.Add(Me.Sc_fi_Malcev)
        Me.Panel1.Controls.Add(Me.Fi_Schmertmann78)
        Me.Panel1.Controls.Add(Me.Sc_fi_Sowers)
        Me.Panel1.Controls.Add(Me.dr_correlaz)
        Me.Panel1.Controls.Add(Me.Sc_fi_OwaIwa)
        Me.Panel1.Controls.Add(Me.Sc_fi_DeMello)
        Me.Panel1.Controls.Add(Me.Sc_fi_ShifukRBS)
        Me.Panel1.Controls.Add(Me.Sc_fi_PecHans)
        Me.Panel1.Controls.Add(Me.Fi_Meyer2)
        Me.Panel1.Controls.Add(Me.Sc_fi_Mitchell)
        Me.Panel1.Controls.Add(Me.Fi_Meyer1)
        Me.Panel1.Controls.Add(Me.Sc_fi_HatUch)
        Me.Panel1.Controls.Add(Me.Fi_Malcev)
        Me.Panel1.Controls.Add(Me.Sc_fi_Schm75)
        Me.Panel1.Controls.Add(Me.Fi_Sowers)
        Me.Panel1.Controls.Add(Me.Sc_fi_Schm78)
        Me.Panel1.Controls.Add(Me.Fi_OwaIwa)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Fi_ShifukRBS)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(-1, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(333, 337)
        Me.Panel1.TabIndex = 124
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(17, 28)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox1.TabIndex = 91
        Me.PictureBox1.TabStop = False
        '
        'Fi_DeMello
        '
        Me.Fi_DeMello.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_DeMello.ForeColor = System.Drawing.Color.Purple
        Me.Fi_DeMello.Location = New System.Drawing.Point(17, 347)
        Me.Fi_DeMello.Name = "Fi_DeMello"
        Me.Fi_DeMello.Size = New System.Drawing.Size(99, 21)
        Me.Fi_DeMello.TabIndex = 6
        Me.Fi_DeMello.Text = "De Mello"
        '
        'Sc_fi_ShifukJNR
        '
        Me.Sc_fi_ShifukJNR.AutoSize = True
        Me.Sc_fi_ShifukJNR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_ShifukJNR.ForeColor = System.Drawing.Color.Purple
        Me.Sc_fi_ShifukJNR.Location = New System.Drawing.Point(231, 106)
        Me.Sc_fi_ShifukJNR.Name = "Sc_fi_ShifukJNR"
        Me.Sc_fi_ShifukJNR.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_ShifukJNR.TabIndex = 122
        Me.Sc_fi_ShifukJNR.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_ShifukJNR, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Fi_Peck
        '
        Me.Fi_Peck.AutoSize = True
        Me.Fi_Peck.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_Peck.ForeColor = System.Drawing.Color.DarkCyan
        Me.Fi_Peck.Location = New System.Drawing.Point(17, 387)
        Me.Fi_Peck.Name = "Fi_Peck"
        Me.Fi_Peck.Size = New System.Drawing.Size(202, 22)
        Me.Fi_Peck.TabIndex = 7
        Me.Fi_Peck.Text = "Peck, Hanson e Thorburn"
        '
        'Fi_ShifukJNR
        '
        Me.Fi_ShifukJNR.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_ShifukJNR.ForeColor = System.Drawing.Color.Purple
        Me.Fi_ShifukJNR.Location = New System.Drawing.Point(17, 106)
        Me.Fi_ShifukJNR.Name = "Fi_ShifukJNR"
        Me.Fi_ShifukJNR.Size = New System.Drawing.Size(197, 21)
        Me.Fi_ShifukJNR.TabIndex = 121
        Me.Fi_ShifukJNR.Text = "Shioi e Fukuni (J.N.R.)"
        '
        'Fi_Mitchell
        '
        Me.Fi_Mitchell.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_Mitchell.ForeColor = System.Drawing.Color.Purple
        Me.Fi_Mitchell.Location = New System.Drawing.Point(17, 427)
        Me.Fi_Mitchell.Name = "Fi_Mitchell"
        Me.Fi_Mitchell.Size = New System.Drawing.Size(83, 21)
        Me.Fi_Mitchell.TabIndex = 8
        Me.Fi_Mitchell.Text = "Mitchell"
        '
        'Sc_fi_Meyer2
        '
        Me.Sc_fi_Meyer2.AutoSize = True
        Me.Sc_fi_Meyer2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_Meyer2.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_fi_Meyer2.Location = New System.Drawing.Point(231, 306)
        Me.Sc_fi_Meyer2.Name = "Sc_fi_Meyer2"
        Me.Sc_fi_Meyer2.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_Meyer2.TabIndex = 120
        Me.Sc_fi_Meyer2.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_Meyer2, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Fi_Hatanaka
        '
        Me.Fi_Hatanaka.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_Hatanaka.ForeColor = System.Drawing.Color.DarkCyan
        Me.Fi_Hatanaka.Location = New System.Drawing.Point(17, 467)
        Me.Fi_Hatanaka.Name = "Fi_Hatanaka"
        Me.Fi_Hatanaka.Size = New System.Drawing.Size(165, 21)
        Me.Fi_Hatanaka.TabIndex = 9
        Me.Fi_Hatanaka.Text = "Hatanaka e Uchida"
        '
        'Sc_fi_Meyer1
        '
        Me.Sc_fi_Meyer1.AutoSize = True
        Me.Sc_fi_Meyer1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_Meyer1.ForeColor = System.Drawing.Color.Purple
        Me.Sc_fi_Meyer1.Location = New System.Drawing.Point(231, 266)
        Me.Sc_fi_Meyer1.Name = "Sc_fi_Meyer1"
        Me.Sc_fi_Meyer1.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_Meyer1.TabIndex = 119
        Me.Sc_fi_Meyer1.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_Meyer1, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Fi_Schmertmann75
        '
        Me.Fi_Schmertmann75.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_Schmertmann75.ForeColor = System.Drawing.Color.Purple
        Me.Fi_Schmertmann75.Location = New System.Drawing.Point(17, 507)
        Me.Fi_Schmertmann75.Name = "Fi_Schmertmann75"
        Me.Fi_Schmertmann75.Size = New System.Drawing.Size(178, 21)
        Me.Fi_Schmertmann75.TabIndex = 10
        Me.Fi_Schmertmann75.Text = "Schmertmann 1975"
        '
        'Sc_fi_Malcev
        '
        Me.Sc_fi_Malcev.AutoSize = True
        Me.Sc_fi_Malcev.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_Malcev.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_fi_Malcev.Location = New System.Drawing.Point(231, 226)
        Me.Sc_fi_Malcev.Name = "Sc_fi_Malcev"
        Me.Sc_fi_Malcev.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_Malcev.TabIndex = 118
        Me.Sc_fi_Malcev.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_Malcev, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Fi_Schmertmann78
        '
        Me.Fi_Schmertmann78.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_Schmertmann78.ForeColor = System.Drawing.Color.DarkCyan
        Me.Fi_Schmertmann78.Location = New System.Drawing.Point(17, 547)
        Me.Fi_Schmertmann78.Name = "Fi_Schmertmann78"
        Me.Fi_Schmertmann78.Size = New System.Drawing.Size(178, 21)
        Me.Fi_Schmertmann78.TabIndex = 11
        Me.Fi_Schmertmann78.Text = "Schmertmann 1978"
        '
        'Sc_fi_Sowers
        '
        Me.Sc_fi_Sowers.AutoSize = True
        Me.Sc_fi_Sowers.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_Sowers.ForeColor = System.Drawing.Color.Purple
        Me.Sc_fi_Sowers.Location = New System.Drawing.Point(231, 186)
        Me.Sc_fi_Sowers.Name = "Sc_fi_Sowers"
        Me.Sc_fi_Sowers.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_Sowers.TabIndex = 117
        Me.Sc_fi_Sowers.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_Sowers, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'dr_correlaz
        '
        Me.dr_correlaz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dr_correlaz.ForeColor = System.Drawing.Color.DarkCyan
        Me.dr_correlaz.Location = New System.Drawing.Point(123, 572)
        Me.dr_correlaz.Name = "dr_correlaz"
        Me.dr_correlaz.Size = New System.Drawing.Size(140, 22)
        Me.dr_correlaz.TabIndex = 12
        '
        'Sc_fi_OwaIwa
        '
        Me.Sc_fi_OwaIwa.AutoSize = True
        Me.Sc_fi_OwaIwa.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_OwaIwa.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_fi_OwaIwa.Location = New System.Drawing.Point(231, 146)
        Me.Sc_fi_OwaIwa.Name = "Sc_fi_OwaIwa"
        Me.Sc_fi_OwaIwa.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_OwaIwa.TabIndex = 116
        Me.Sc_fi_OwaIwa.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_OwaIwa, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Sc_fi_DeMello
        '
        Me.Sc_fi_DeMello.AutoSize = True
        Me.Sc_fi_DeMello.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_DeMello.ForeColor = System.Drawing.Color.Purple
        Me.Sc_fi_DeMello.Location = New System.Drawing.Point(231, 346)
        Me.Sc_fi_DeMello.Name = "Sc_fi_DeMello"
        Me.Sc_fi_DeMello.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_DeMello.TabIndex = 14
        Me.Sc_fi_DeMello.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_DeMello, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Sc_fi_ShifukRBS
        '
        Me.Sc_fi_ShifukRBS.AutoSize = True
        Me.Sc_fi_ShifukRBS.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_ShifukRBS.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_fi_ShifukRBS.Location = New System.Drawing.Point(231, 66)
        Me.Sc_fi_ShifukRBS.Name = "Sc_fi_ShifukRBS"
        Me.Sc_fi_ShifukRBS.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_ShifukRBS.TabIndex = 115
        Me.Sc_fi_ShifukRBS.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_ShifukRBS, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Sc_fi_PecHans
        '
        Me.Sc_fi_PecHans.AutoSize = True
        Me.Sc_fi_PecHans.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_PecHans.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_fi_PecHans.Location = New System.Drawing.Point(231, 387)
        Me.Sc_fi_PecHans.Name = "Sc_fi_PecHans"
        Me.Sc_fi_PecHans.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_PecHans.TabIndex = 15
        Me.Sc_fi_PecHans.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_PecHans, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Fi_Meyer2
        '
        Me.Fi_Meyer2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_Meyer2.ForeColor = System.Drawing.Color.DarkCyan
        Me.Fi_Meyer2.Location = New System.Drawing.Point(17, 307)
        Me.Fi_Meyer2.Name = "Fi_Meyer2"
        Me.Fi_Meyer2.Size = New System.Drawing.Size(178, 21)
        Me.Fi_Meyer2.TabIndex = 114
        Me.Fi_Meyer2.Text = "Meyerhof (>5% limo)"
        '
        'Sc_fi_Mitchell
        '
        Me.Sc_fi_Mitchell.AutoSize = True
        Me.Sc_fi_Mitchell.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_Mitchell.ForeColor = System.Drawing.Color.Purple
        Me.Sc_fi_Mitchell.Location = New System.Drawing.Point(231, 427)
        Me.Sc_fi_Mitchell.Name = "Sc_fi_Mitchell"
        Me.Sc_fi_Mitchell.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_Mitchell.TabIndex = 16
        Me.Sc_fi_Mitchell.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_Mitchell, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Fi_Meyer1
        '
        Me.Fi_Meyer1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_Meyer1.ForeColor = System.Drawing.Color.Purple
        Me.Fi_Meyer1.Location = New System.Drawing.Point(17, 266)
        Me.Fi_Meyer1.Name = "Fi_Meyer1"
        Me.Fi_Meyer1.Size = New System.Drawing.Size(178, 21)
        Me.Fi_Meyer1.TabIndex = 113
        Me.Fi_Meyer1.Text = "Meyerhof (<5% limo)"
        '
        'Sc_fi_HatUch
        '
        Me.Sc_fi_HatUch.AutoSize = True
        Me.Sc_fi_HatUch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_HatUch.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_fi_HatUch.Location = New System.Drawing.Point(231, 467)
        Me.Sc_fi_HatUch.Name = "Sc_fi_HatUch"
        Me.Sc_fi_HatUch.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_HatUch.TabIndex = 17
        Me.Sc_fi_HatUch.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_HatUch, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Fi_Malcev
        '
        Me.Fi_Malcev.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_Malcev.ForeColor = System.Drawing.Color.DarkCyan
        Me.Fi_Malcev.Location = New System.Drawing.Point(17, 226)
        Me.Fi_Malcev.Name = "Fi_Malcev"
        Me.Fi_Malcev.Size = New System.Drawing.Size(83, 21)
        Me.Fi_Malcev.TabIndex = 112
        Me.Fi_Malcev.Text = "Malcev"
        '
        'Sc_fi_Schm75
        '
        Me.Sc_fi_Schm75.AutoSize = True
        Me.Sc_fi_Schm75.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_Schm75.ForeColor = System.Drawing.Color.Purple
        Me.Sc_fi_Schm75.Location = New System.Drawing.Point(231, 507)
        Me.Sc_fi_Schm75.Name = "Sc_fi_Schm75"
        Me.Sc_fi_Schm75.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_Schm75.TabIndex = 18
        Me.Sc_fi_Schm75.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_Schm75, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Fi_Sowers
        '
        Me.Fi_Sowers.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_Sowers.ForeColor = System.Drawing.Color.Purple
        Me.Fi_Sowers.Location = New System.Drawing.Point(17, 186)
        Me.Fi_Sowers.Name = "Fi_Sowers"
        Me.Fi_Sowers.Size = New System.Drawing.Size(83, 21)
        Me.Fi_Sowers.TabIndex = 111
        Me.Fi_Sowers.Text = "Sowers"
        '
        'Sc_fi_Schm78
        '
        Me.Sc_fi_Schm78.AutoSize = True
        Me.Sc_fi_Schm78.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_Schm78.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_fi_Schm78.Location = New System.Drawing.Point(231, 547)
        Me.Sc_fi_Schm78.Name = "Sc_fi_Schm78"
        Me.Sc_fi_Schm78.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_Schm78.TabIndex = 19
        Me.Sc_fi_Schm78.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_Schm78, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        '
        'Fi_OwaIwa
        '
        Me.Fi_OwaIwa.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_OwaIwa.ForeColor = System.Drawing.Color.DarkCyan
        Me.Fi_OwaIwa.Location = New System.Drawing.Point(17, 146)
        Me.Fi_OwaIwa.Name = "Fi_OwaIwa"
        Me.Fi_OwaIwa.Size = New System.Drawing.Size(165, 21)
        Me.Fi_OwaIwa.TabIndex = 110
        Me.Fi_OwaIwa.Text = "Owasaki e Iwasaki"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label1.Location = New System.Drawing.Point(48, 575)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 22)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Calcolo Dr"
        '
        'Fi_ShifukRBS
        '
        Me.Fi_ShifukRBS.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_ShifukRBS.ForeColor = System.Drawing.Color.DarkCyan
        Me.Fi_ShifukRBS.Location = New System.Drawing.Point(17, 66)
        Me.Fi_ShifukRBS.Name = "Fi_ShifukRBS"
        Me.Fi_ShifukRBS.Size = New System.Drawing.Size(197, 21)
        Me.Fi_ShifukRBS.TabIndex = 109
        Me.Fi_ShifukRBS.Text = "Shioi e Fukuni (R.B.S.)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(45, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(242, 19)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Angolo di attrito calcolato con:"
        '
        'bt_seleziona
        '
        Me.bt_seleziona.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_seleziona.Location = New System.Drawing.Point(394, 264)
        Me.bt_seleziona.Name = "bt_seleziona"
        Me.bt_seleziona.Size = New System.Drawing.Size(100, 24)
        Me.bt_seleziona.TabIndex = 123
        Me.bt_seleziona.Text = "Seleziona tutte"
        Me.ToolTip1.SetToolTip(Me.bt_seleziona, "Seleziona tutte le correlazioni")
        Me.bt_seleziona.UseVisualStyleBackColor = True
        '
        'txt_fi
        '
        Me.txt_fi.BackColor = System.Drawing.Color.White
        Me.txt_fi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fi.Location = New System.Drawing.Point(342, 69)
        Me.txt_fi.Multiline = True
        Me.txt_fi.Name = "txt_fi"
        Me.txt_fi.ReadOnly = True
        Me.txt_fi.Size = New System.Drawing.Size(192, 187)
        Me.txt_fi.TabIndex = 34
        '
        'Tab_E
        '
        Me.Tab_E.BackColor = System.Drawing.Color.Transparent
        Me.Tab_E.BackgroundImage = CType(resources.GetObject("Tab_E.BackgroundImage"), System.Drawing.Image)
        Me.Tab_E.Controls.Add(Me.PictureBox2)
        Me.Tab_E.Controls.Add(Me.ModE_webb)
        Me.Tab_E.Controls.Add(Me.ModE_SchMenz)
        Me.Tab_E.Controls.Add(Me.ModE_Dapollonia)
        Me.Tab_E.Controls.Add(Me.ModE_Schmert)
        Me.Tab_E.Controls.Add(Me.ModE_Tornaghi)
        Me.Tab_E.Controls.Add(Me.Label5)
        Me.Tab_E.Controls.Add(Me.txt_e)
        Me.Tab_E.Controls.Add(Me.Label2)
        Me.Tab_E.Controls.Add(Me.dr_correlaz2)
        Me.Tab_E.Controls.Add(Me.ModE_Jamiol)
        Me.Tab_E.Controls.Add(Me.ModE_BeB)
        Me.Tab_E.Controls.Add(Me.ModE_Stroud)
        Me.Tab_E.ImageIndex = 4
        Me.Tab_E.Location = New System.Drawing.Point(4, 28)
        Me.Tab_E.Name = "Tab_E"
        Me.Tab_E.Size = New System.Drawing.Size(546, 338)
        Me.Tab_E.TabIndex = 2
        Me.Tab_E.Text = "E"
        Me.Tab_E.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(19, 27)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox2.TabIndex = 91
        Me.PictureBox2.TabStop = False
        '
        'ModE_webb
        '
        Me.ModE_webb.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModE_webb.ForeColor = System.Drawing.Color.Purple
        Me.ModE_webb.Location = New System.Drawing.Point(19, 247)
        Me.ModE_webb.Name = "ModE_webb"
        Me.ModE_webb.Size = New System.Drawing.Size(78, 23)
        Me.ModE_webb.TabIndex = 46
        Me.ModE_webb.Text = "Webb"
        '
        'ModE_SchMenz
        '
        Me.ModE_SchMenz.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModE_SchMenz.ForeColor = System.Drawing.Color.DarkCyan
        Me.ModE_SchMenz.Location = New System.Drawing.Point(19, 217)
        Me.ModE_SchMenz.Name = "ModE_SchMenz"
        Me.ModE_SchMenz.Size = New System.Drawing.Size(194, 23)
        Me.ModE_SchMenz.TabIndex = 43
        Me.ModE_SchMenz.Text = "Schultze e Menzebach"
        '
        'ModE_Dapollonia
        '
        Me.ModE_Dapollonia.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModE_Dapollonia.ForeColor = System.Drawing.Color.Purple
        Me.ModE_Dapollonia.Location = New System.Drawing.Point(19, 187)
        Me.ModE_Dapollonia.Name = "ModE_Dapollonia"
        Me.ModE_Dapollonia.Size = New System.Drawing.Size(111, 23)
        Me.ModE_Dapollonia.TabIndex = 42
        Me.ModE_Dapollonia.Text = "D'Apollonia"
        '
        'ModE_Schmert
        '
        Me.ModE_Schmert.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModE_Schmert.ForeColor = System.Drawing.Color.DarkCyan
        Me.ModE_Schmert.Location = New System.Drawing.Point(19, 157)
        Me.ModE_Schmert.Name = "ModE_Schmert"
        Me.ModE_Schmert.Size = New System.Drawing.Size(129, 23)
        Me.ModE_Schmert.TabIndex = 39
        Me.ModE_Schmert.Text = "Schmertmann"
        '
        'ModE_Tornaghi
        '
        Me.ModE_Tornaghi.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModE_Tornaghi.ForeColor = System.Drawing.Color.Purple
        Me.ModE_Tornaghi.Location = New System.Drawing.Point(19, 127)
        Me.ModE_Tornaghi.Name = "ModE_Tornaghi"
        Me.ModE_Tornaghi.Size = New System.Drawing.Size(96, 23)
        Me.ModE_Tornaghi.TabIndex = 38
        Me.ModE_Tornaghi.Text = "Tornaghi"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(45, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(241, 19)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Modulo elastico calcolato con:"
        '
        'txt_e
        '
        Me.txt_e.BackColor = System.Drawing.Color.White
        Me.txt_e.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_e.Location = New System.Drawing.Point(323, 67)
        Me.txt_e.Multiline = True
        Me.txt_e.Name = "txt_e"
        Me.txt_e.ReadOnly = True
        Me.txt_e.Size = New System.Drawing.Size(192, 187)
        Me.txt_e.TabIndex = 36
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label2.Location = New System.Drawing.Point(61, 305)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 21)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Calcolo Dr"
        '
        'dr_correlaz2
        '
        Me.dr_correlaz2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dr_correlaz2.ForeColor = System.Drawing.Color.DarkCyan
        Me.dr_correlaz2.Location = New System.Drawing.Point(142, 304)
        Me.dr_correlaz2.Name = "dr_correlaz2"
        Me.dr_correlaz2.Size = New System.Drawing.Size(140, 22)
        Me.dr_correlaz2.TabIndex = 23
        '
        'ModE_Jamiol
        '
        Me.ModE_Jamiol.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModE_Jamiol.ForeColor = System.Drawing.Color.DarkCyan
        Me.ModE_Jamiol.Location = New System.Drawing.Point(19, 277)
        Me.ModE_Jamiol.Name = "ModE_Jamiol"
        Me.ModE_Jamiol.Size = New System.Drawing.Size(127, 21)
        Me.ModE_Jamiol.TabIndex = 10
        Me.ModE_Jamiol.Text = "Jamiolkowski"
        '
        'ModE_BeB
        '
        Me.ModE_BeB.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModE_BeB.ForeColor = System.Drawing.Color.DarkCyan
        Me.ModE_BeB.Location = New System.Drawing.Point(19, 97)
        Me.ModE_BeB.Name = "ModE_BeB"
        Me.ModE_BeB.Size = New System.Drawing.Size(167, 23)
        Me.ModE_BeB.TabIndex = 9
        Me.ModE_BeB.Text = "Burland e Burbidge"
        '
        'ModE_Stroud
        '
        Me.ModE_Stroud.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModE_Stroud.ForeColor = System.Drawing.Color.Purple
        Me.ModE_Stroud.Location = New System.Drawing.Point(19, 67)
        Me.ModE_Stroud.Name = "ModE_Stroud"
        Me.ModE_Stroud.Size = New System.Drawing.Size(78, 21)
        Me.ModE_Stroud.TabIndex = 8
        Me.ModE_Stroud.Text = "Stroud"
        '
        'Tab_G0
        '
        Me.Tab_G0.BackColor = System.Drawing.Color.Transparent
        Me.Tab_G0.BackgroundImage = CType(resources.GetObject("Tab_G0.BackgroundImage"), System.Drawing.Image)
        Me.Tab_G0.Controls.Add(Me.PictureBox4)
        Me.Tab_G0.Controls.Add(Me.G_CrespVan)
        Me.Tab_G0.Controls.Add(Me.G_OhsaIwa)
        Me.Tab_G0.Controls.Add(Me.Label7)
        Me.Tab_G0.Controls.Add(Me.txt_g)
        Me.Tab_G0.Controls.Add(Me.G_Otha)
        Me.Tab_G0.ImageIndex = 6
        Me.Tab_G0.Location = New System.Drawing.Point(4, 28)
        Me.Tab_G0.Name = "Tab_G0"
        Me.Tab_G0.Size = New System.Drawing.Size(546, 338)
        Me.Tab_G0.TabIndex = 4
        Me.Tab_G0.Text = "Go"
        Me.Tab_G0.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.BackgroundImage = CType(resources.GetObject("PictureBox4.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox4.Location = New System.Drawing.Point(19, 27)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox4.TabIndex = 91
        Me.PictureBox4.TabStop = False
        '
        'G_CrespVan
        '
        Me.G_CrespVan.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.G_CrespVan.ForeColor = System.Drawing.Color.DarkCyan
        Me.G_CrespVan.Location = New System.Drawing.Point(19, 149)
        Me.G_CrespVan.Name = "G_CrespVan"
        Me.G_CrespVan.Size = New System.Drawing.Size(204, 21)
        Me.G_CrespVan.TabIndex = 42
        Me.G_CrespVan.Text = "Crespellani e Vannucchi"
        '
        'G_OhsaIwa
        '
        Me.G_OhsaIwa.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.G_OhsaIwa.ForeColor = System.Drawing.Color.Purple
        Me.G_OhsaIwa.Location = New System.Drawing.Point(19, 109)
        Me.G_OhsaIwa.Name = "G_OhsaIwa"
        Me.G_OhsaIwa.Size = New System.Drawing.Size(150, 21)
        Me.G_OhsaIwa.TabIndex = 40
        Me.G_OhsaIwa.Text = "Ohsaki e Iwasaki"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(45, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(242, 19)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Modulo di taglio calcolato con:"
        '
        'txt_g
        '
        Me.txt_g.BackColor = System.Drawing.Color.White
        Me.txt_g.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_g.Location = New System.Drawing.Point(323, 69)
        Me.txt_g.Multiline = True
        Me.txt_g.Name = "txt_g"
        Me.txt_g.ReadOnly = True
        Me.txt_g.Size = New System.Drawing.Size(192, 187)
        Me.txt_g.TabIndex = 38
        '
        'G_Otha
        '
        Me.G_Otha.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.G_Otha.ForeColor = System.Drawing.Color.DarkCyan
        Me.G_Otha.Location = New System.Drawing.Point(19, 69)
        Me.G_Otha.Name = "G_Otha"
        Me.G_Otha.Size = New System.Drawing.Size(119, 21)
        Me.G_Otha.TabIndex = 10
        Me.G_Otha.Text = "Otha e Goto"
        '
        'Tab_cu
        '
        Me.Tab_cu.BackColor = System.Drawing.Color.Transparent
        Me.Tab_cu.BackgroundImage = CType(resources.GetObject("Tab_cu.BackgroundImage"), System.Drawing.Image)
        Me.Tab_cu.Controls.Add(Me.PictureBox3)
        Me.Tab_cu.Controls.Add(Me.Cu_ShioFukuni)
        Me.Tab_cu.Controls.Add(Me.Cu_Sanglerat)
        Me.Tab_cu.Controls.Add(Me.Cu_DM7)
        Me.Tab_cu.Controls.Add(Me.Label8)
        Me.Tab_cu.Controls.Add(Me.txt_cu)
        Me.Tab_cu.Controls.Add(Me.Cu_TerzPeck)
        Me.Tab_cu.ImageIndex = 0
        Me.Tab_cu.Location = New System.Drawing.Point(4, 28)
        Me.Tab_cu.Name = "Tab_cu"
        Me.Tab_cu.Size = New System.Drawing.Size(546, 338)
        Me.Tab_cu.TabIndex = 5
        Me.Tab_cu.Text = "Cu"
        Me.Tab_cu.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Location = New System.Drawing.Point(19, 27)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox3.TabIndex = 91
        Me.PictureBox3.TabStop = False
        '
        'Cu_ShioFukuni
        '
        Me.Cu_ShioFukuni.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cu_ShioFukuni.ForeColor = System.Drawing.Color.DarkCyan
        Me.Cu_ShioFukuni.Location = New System.Drawing.Point(19, 190)
        Me.Cu_ShioFukuni.Name = "Cu_ShioFukuni"
        Me.Cu_ShioFukuni.Size = New System.Drawing.Size(123, 23)
        Me.Cu_ShioFukuni.TabIndex = 52
        Me.Cu_ShioFukuni.Text = "Shioi e Fukui"
        '
        'Cu_Sanglerat
        '
        Me.Cu_Sanglerat.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cu_Sanglerat.ForeColor = System.Drawing.Color.Purple
        Me.Cu_Sanglerat.Location = New System.Drawing.Point(19, 150)
        Me.Cu_Sanglerat.Name = "Cu_Sanglerat"
        Me.Cu_Sanglerat.Size = New System.Drawing.Size(100, 23)
        Me.Cu_Sanglerat.TabIndex = 50
        Me.Cu_Sanglerat.Text = "Sanglerat"
        '
        'Cu_DM7
        '
        Me.Cu_DM7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cu_DM7.ForeColor = System.Drawing.Color.DarkCyan
        Me.Cu_DM7.Location = New System.Drawing.Point(19, 110)
        Me.Cu_DM7.Name = "Cu_DM7"
        Me.Cu_DM7.Size = New System.Drawing.Size(82, 23)
        Me.Cu_DM7.TabIndex = 48
        Me.Cu_DM7.Text = "DM - 7"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(45, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(289, 19)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "Coesione non drenata calcolata con:"
        '
        'txt_cu
        '
        Me.txt_cu.BackColor = System.Drawing.Color.White
        Me.txt_cu.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_cu.Location = New System.Drawing.Point(323, 69)
        Me.txt_cu.Multiline = True
        Me.txt_cu.Name = "txt_cu"
        Me.txt_cu.ReadOnly = True
        Me.txt_cu.Size = New System.Drawing.Size(192, 187)
        Me.txt_cu.TabIndex = 46
        '
        'Cu_TerzPeck
        '
        Me.Cu_TerzPeck.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cu_TerzPeck.ForeColor = System.Drawing.Color.Purple
        Me.Cu_TerzPeck.Location = New System.Drawing.Point(19, 70)
        Me.Cu_TerzPeck.Name = "Cu_TerzPeck"
        Me.Cu_TerzPeck.Size = New System.Drawing.Size(146, 23)
        Me.Cu_TerzPeck.TabIndex = 44
        Me.Cu_TerzPeck.Text = "Terzaghi e Peck"
        '
        'Tab_M
        '
        Me.Tab_M.BackColor = System.Drawing.Color.Transparent
        Me.Tab_M.BackgroundImage = CType(resources.GetObject("Tab_M.BackgroundImage"), System.Drawing.Image)
        Me.Tab_M.Controls.Add(Me.PictureBox5)
        Me.Tab_M.Controls.Add(Me.M_MenzMelc)
        Me.Tab_M.Controls.Add(Me.Label9)
        Me.Tab_M.Controls.Add(Me.txt_m)
        Me.Tab_M.Controls.Add(Me.M_Farrent)
        Me.Tab_M.ImageIndex = 3
        Me.Tab_M.Location = New System.Drawing.Point(4, 28)
        Me.Tab_M.Name = "Tab_M"
        Me.Tab_M.Size = New System.Drawing.Size(546, 338)
        Me.Tab_M.TabIndex = 6
        Me.Tab_M.Text = "M"
        Me.Tab_M.UseVisualStyleBackColor = True
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImage = CType(resources.GetObject("PictureBox5.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox5.Location = New System.Drawing.Point(19, 27)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(19, 23)
        Me.PictureBox5.TabIndex = 91
        Me.PictureBox5.TabStop = False
        '
        'M_MenzMelc
        '
        Me.M_MenzMelc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.M_MenzMelc.ForeColor = System.Drawing.Color.Purple
        Me.M_MenzMelc.Location = New System.Drawing.Point(19, 122)
        Me.M_MenzMelc.Name = "M_MenzMelc"
        Me.M_MenzMelc.Size = New System.Drawing.Size(189, 21)
        Me.M_MenzMelc.TabIndex = 48
        Me.M_MenzMelc.Text = "Menzebach e Malcev"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(45, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(394, 19)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "Modulo di deformazione edometrica calcolato con:"
        '
        'txt_m
        '
        Me.txt_m.BackColor = System.Drawing.Color.White
        Me.txt_m.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_m.Location = New System.Drawing.Point(323, 69)
        Me.txt_m.Multiline = True
        Me.txt_m.Name = "txt_m"
        Me.txt_m.ReadOnly = True
        Me.txt_m.Size = New System.Drawing.Size(192, 187)
        Me.txt_m.TabIndex = 46
        '
        'M_Farrent
        '
        Me.M_Farrent.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.M_Farrent.ForeColor = System.Drawing.Color.DarkCyan
        Me.M_Farrent.Location = New System.Drawing.Point(19, 70)
        Me.M_Farrent.Name = "M_Farrent"
        Me.M_Farrent.Size = New System.Drawing.Size(91, 21)
        Me.M_Farrent.TabIndex = 44
        Me.M_Farrent.Text = "Farrent"
        '
        'Tab_Eu
        '
        Me.Tab_Eu.BackColor = System.Drawing.Color.Transparent
        Me.Tab_Eu.BackgroundImage = CType(resources.GetObject("Tab_Eu.BackgroundImage"), System.Drawing.Image)
        Me.Tab_Eu.Controls.Add(Me.PictureBox6)
        Me.Tab_Eu.Controls.Add(Me.Label6)
        Me.Tab_Eu.Controls.Add(Me.txt_eu)
        Me.Tab_Eu.Controls.Add(Me.Eu_Stroud)
        Me.Tab_Eu.ImageIndex = 5
        Me.Tab_Eu.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Eu.Name = "Tab_Eu"
        Me.Tab_Eu.Size = New System.Drawing.Size(546, 338)
        Me.Tab_Eu.TabIndex = 3
        Me.Tab_Eu.Text = "Eu"
        Me.Tab_Eu.UseVisualStyleBackColor = True
        '
        'PictureBox6
        '
        Me.PictureBox6.BackgroundImage = CType(resources.GetObject("PictureBox6.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox6.Location = New System.Drawing.Point(19, 27)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox6.TabIndex = 91
        Me.PictureBox6.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(45, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(338, 19)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Modulo elastico non drenato calcolato con:"
        '
        'txt_eu
        '
        Me.txt_eu.BackColor = System.Drawing.Color.White
        Me.txt_eu.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_eu.Location = New System.Drawing.Point(323, 69)
        Me.txt_eu.Multiline = True
        Me.txt_eu.Name = "txt_eu"
        Me.txt_eu.ReadOnly = True
        Me.txt_eu.Size = New System.Drawing.Size(192, 187)
        Me.txt_eu.TabIndex = 36
        '
        'Eu_Stroud
        '
        Me.Eu_Stroud.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Eu_Stroud.ForeColor = System.Drawing.Color.Purple
        Me.Eu_Stroud.Location = New System.Drawing.Point(19, 70)
        Me.Eu_Stroud.Name = "Eu_Stroud"
        Me.Eu_Stroud.Size = New System.Drawing.Size(85, 21)
        Me.Eu_Stroud.TabIndex = 9
        Me.Eu_Stroud.Text = "Stroud"
        '
        'Tab_Liq
        '
        Me.Tab_Liq.BackgroundImage = CType(resources.GetObject("Tab_Liq.BackgroundImage"), System.Drawing.Image)
        Me.Tab_Liq.Controls.Add(Me.lb_liquefazione)
        Me.Tab_Liq.Controls.Add(Me.liq_toki)
        Me.Tab_Liq.Controls.Add(Me.GroupBox1)
        Me.Tab_Liq.Controls.Add(Me.bt_liq_seed_idriss)
        Me.Tab_Liq.Controls.Add(Me.PictureBox8)
        Me.Tab_Liq.Controls.Add(Me.liq_seed)
        Me.Tab_Liq.Controls.Add(Me.liq_iwasaki)
        Me.Tab_Liq.Controls.Add(Me.Label10)
        Me.Tab_Liq.Controls.Add(Me.txt_liq)
        Me.Tab_Liq.Controls.Add(Me.liq_seedidr)
        Me.Tab_Liq.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tab_Liq.ImageIndex = 7
        Me.Tab_Liq.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Liq.Name = "Tab_Liq"
        Me.Tab_Liq.Size = New System.Drawing.Size(546, 338)
        Me.Tab_Liq.TabIndex = 7
        Me.Tab_Liq.Text = "Liq."
        Me.Tab_Liq.UseVisualStyleBackColor = True
        '
        'lb_liquefazione
        '
        Me.lb_liquefazione.AutoSize = True
        Me.lb_liquefazione.Location = New System.Drawing.Point(275, 306)
        Me.lb_liquefazione.Name = "lb_liquefazione"
        Me.lb_liquefazione.Size = New System.Drawing.Size(262, 15)
        Me.lb_liquefazione.TabIndex = 101
        Me.lb_liquefazione.Text = "Correlazione non disponibile per la prova D.P."
        '
        'liq_toki
        '
        Me.liq_toki.AutoSize = True
        Me.liq_toki.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.liq_toki.ForeColor = System.Drawing.Color.Purple
        Me.liq_toki.Location = New System.Drawing.Point(19, 189)
        Me.liq_toki.Name = "liq_toki"
        Me.liq_toki.Size = New System.Drawing.Size(171, 22)
        Me.liq_toki.TabIndex = 100
        Me.liq_toki.Text = "Tokimatsu e Yoshimi"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.bt_info)
        Me.GroupBox1.Controls.Add(Me.txt_amax)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txt_magn)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 229)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(250, 92)
        Me.GroupBox1.TabIndex = 99
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parametri per il calcolo con tutti i metodi"
        '
        'bt_info
        '
        Me.bt_info.Image = CType(resources.GetObject("bt_info.Image"), System.Drawing.Image)
        Me.bt_info.Location = New System.Drawing.Point(219, 40)
        Me.bt_info.Name = "bt_info"
        Me.bt_info.Size = New System.Drawing.Size(22, 22)
        Me.bt_info.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.bt_info, "Suggerimenti sui parametri sismici")
        Me.bt_info.UseVisualStyleBackColor = True
        '
        'txt_amax
        '
        Me.txt_amax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_amax.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_amax.Location = New System.Drawing.Point(131, 21)
        Me.txt_amax.Name = "txt_amax"
        Me.txt_amax.Size = New System.Drawing.Size(70, 23)
        Me.txt_amax.TabIndex = 32
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 57)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 16)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "Magnitudo M"
        '
        'txt_magn
        '
        Me.txt_magn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_magn.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_magn.Location = New System.Drawing.Point(131, 54)
        Me.txt_magn.Name = "txt_magn"
        Me.txt_magn.Size = New System.Drawing.Size(70, 23)
        Me.txt_magn.TabIndex = 30
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(119, 16)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Accelerazione max"
        '
        'bt_liq_seed_idriss
        '
        Me.bt_liq_seed_idriss.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_liq_seed_idriss.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_liq_seed_idriss.Image = CType(resources.GetObject("bt_liq_seed_idriss.Image"), System.Drawing.Image)
        Me.bt_liq_seed_idriss.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_liq_seed_idriss.Location = New System.Drawing.Point(229, 67)
        Me.bt_liq_seed_idriss.Name = "bt_liq_seed_idriss"
        Me.bt_liq_seed_idriss.Size = New System.Drawing.Size(88, 26)
        Me.bt_liq_seed_idriss.TabIndex = 98
        Me.bt_liq_seed_idriss.Text = "Parametri"
        Me.bt_liq_seed_idriss.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_liq_seed_idriss.UseVisualStyleBackColor = False
        Me.bt_liq_seed_idriss.Visible = False
        '
        'PictureBox8
        '
        Me.PictureBox8.BackgroundImage = CType(resources.GetObject("PictureBox8.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox8.Location = New System.Drawing.Point(19, 27)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox8.TabIndex = 97
        Me.PictureBox8.TabStop = False
        '
        'liq_seed
        '
        Me.liq_seed.AutoSize = True
        Me.liq_seed.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.liq_seed.ForeColor = System.Drawing.Color.DarkCyan
        Me.liq_seed.Location = New System.Drawing.Point(19, 149)
        Me.liq_seed.Name = "liq_seed"
        Me.liq_seed.Size = New System.Drawing.Size(98, 22)
        Me.liq_seed.TabIndex = 96
        Me.liq_seed.Text = "Seed e al."
        '
        'liq_iwasaki
        '
        Me.liq_iwasaki.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.liq_iwasaki.ForeColor = System.Drawing.Color.Purple
        Me.liq_iwasaki.Location = New System.Drawing.Point(19, 109)
        Me.liq_iwasaki.Name = "liq_iwasaki"
        Me.liq_iwasaki.Size = New System.Drawing.Size(119, 21)
        Me.liq_iwasaki.TabIndex = 95
        Me.liq_iwasaki.Text = "Iwasaki e al."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(45, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(219, 19)
        Me.Label10.TabIndex = 94
        Me.Label10.Text = "Liquefazione calcolata con:"
        '
        'txt_liq
        '
        Me.txt_liq.BackColor = System.Drawing.Color.White
        Me.txt_liq.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_liq.Location = New System.Drawing.Point(323, 69)
        Me.txt_liq.Multiline = True
        Me.txt_liq.Name = "txt_liq"
        Me.txt_liq.ReadOnly = True
        Me.txt_liq.Size = New System.Drawing.Size(192, 187)
        Me.txt_liq.TabIndex = 93
        '
        'liq_seedidr
        '
        Me.liq_seedidr.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.liq_seedidr.ForeColor = System.Drawing.Color.DarkCyan
        Me.liq_seedidr.Location = New System.Drawing.Point(19, 69)
        Me.liq_seedidr.Name = "liq_seedidr"
        Me.liq_seedidr.Size = New System.Drawing.Size(119, 21)
        Me.liq_seedidr.TabIndex = 92
        Me.liq_seedidr.Text = "Seed e Idriss"
        '
        'Tab_Vs
        '
        Me.Tab_Vs.BackgroundImage = CType(resources.GetObject("Tab_Vs.BackgroundImage"), System.Drawing.Image)
        Me.Tab_Vs.Controls.Add(Me.Vs_yoshmoto)
        Me.Tab_Vs.Controls.Add(Me.bt_etageol)
        Me.Tab_Vs.Controls.Add(Me.PictureBox9)
        Me.Tab_Vs.Controls.Add(Me.Label13)
        Me.Tab_Vs.Controls.Add(Me.txt_vs)
        Me.Tab_Vs.Controls.Add(Me.Vs_ohtagoto)
        Me.Tab_Vs.ImageIndex = 10
        Me.Tab_Vs.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Vs.Name = "Tab_Vs"
        Me.Tab_Vs.Size = New System.Drawing.Size(546, 338)
        Me.Tab_Vs.TabIndex = 8
        Me.Tab_Vs.Text = "Vs"
        Me.Tab_Vs.UseVisualStyleBackColor = True
        '
        'Vs_yoshmoto
        '
        Me.Vs_yoshmoto.AutoSize = True
        Me.Vs_yoshmoto.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Vs_yoshmoto.ForeColor = System.Drawing.Color.DarkCyan
        Me.Vs_yoshmoto.Location = New System.Drawing.Point(19, 164)
        Me.Vs_yoshmoto.Name = "Vs_yoshmoto"
        Me.Vs_yoshmoto.Size = New System.Drawing.Size(161, 22)
        Me.Vs_yoshmoto.TabIndex = 104
        Me.Vs_yoshmoto.Text = "Yoshida e Motonori"
        '
        'bt_etageol
        '
        Me.bt_etageol.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_etageol.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_etageol.ForeColor = System.Drawing.Color.Purple
        Me.bt_etageol.Image = CType(resources.GetObject("bt_etageol.Image"), System.Drawing.Image)
        Me.bt_etageol.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_etageol.Location = New System.Drawing.Point(39, 98)
        Me.bt_etageol.Name = "bt_etageol"
        Me.bt_etageol.Size = New System.Drawing.Size(91, 38)
        Me.bt_etageol.TabIndex = 103
        Me.bt_etageol.Text = "Defin. età" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "geologica"
        Me.bt_etageol.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.bt_etageol, "Definizione dell'età geologica per" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "applicare il metodo di Ohta e Goto.")
        Me.bt_etageol.UseVisualStyleBackColor = False
        '
        'PictureBox9
        '
        Me.PictureBox9.BackgroundImage = CType(resources.GetObject("PictureBox9.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox9.Location = New System.Drawing.Point(19, 27)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox9.TabIndex = 95
        Me.PictureBox9.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(45, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(288, 19)
        Me.Label13.TabIndex = 94
        Me.Label13.Text = "Velocità onde di taglio calcolata con:"
        '
        'txt_vs
        '
        Me.txt_vs.BackColor = System.Drawing.Color.White
        Me.txt_vs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_vs.Location = New System.Drawing.Point(323, 69)
        Me.txt_vs.Multiline = True
        Me.txt_vs.Name = "txt_vs"
        Me.txt_vs.ReadOnly = True
        Me.txt_vs.Size = New System.Drawing.Size(192, 187)
        Me.txt_vs.TabIndex = 93
        '
        'Vs_ohtagoto
        '
        Me.Vs_ohtagoto.AutoSize = True
        Me.Vs_ohtagoto.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Vs_ohtagoto.ForeColor = System.Drawing.Color.Purple
        Me.Vs_ohtagoto.Location = New System.Drawing.Point(19, 70)
        Me.Vs_ohtagoto.Name = "Vs_ohtagoto"
        Me.Vs_ohtagoto.Size = New System.Drawing.Size(111, 22)
        Me.Vs_ohtagoto.TabIndex = 92
        Me.Vs_ohtagoto.Text = "Ohta e Goto"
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
        Me.ImageList1.Images.SetKeyName(7, "liquefazione.bmp")
        Me.ImageList1.Images.SetKeyName(8, "liquefazione_2.bmp")
        Me.ImageList1.Images.SetKeyName(9, "vs.gif")
        Me.ImageList1.Images.SetKeyName(10, "vs_4.gif")
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(472, 395)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(100, 26)
        Me.Annulla.TabIndex = 56
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(357, 395)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(100, 26)
        Me.Conferma.TabIndex = 55
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Applicabilità
        '
        Me.Applicabilità.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Applicabilità.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Applicabilità.Image = CType(resources.GetObject("Applicabilità.Image"), System.Drawing.Image)
        Me.Applicabilità.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Applicabilità.Location = New System.Drawing.Point(239, 395)
        Me.Applicabilità.Name = "Applicabilità"
        Me.Applicabilità.Size = New System.Drawing.Size(100, 26)
        Me.Applicabilità.TabIndex = 57
        Me.Applicabilità.Text = "    Applicabilità"
        Me.Applicabilità.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Applicabilità, "Strato per strato riassume" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "le correlazioni applicabili.")
        Me.Applicabilità.UseVisualStyleBackColor = False
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'SPTparametri
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(594, 438)
        Me.ControlBox = False
        Me.Controls.Add(Me.Applicabilità)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.pannello)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SPTparametri"
        Me.ShowInTaskbar = False
        Me.Text = "Scelta correlazioni prova S.P.T."
        Me.pannello.ResumeLayout(False)
        Me.Tab_DensRel.ResumeLayout(False)
        Me.Tab_DensRel.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Fi.ResumeLayout(False)
        Me.Tab_Fi.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_E.ResumeLayout(False)
        Me.Tab_E.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_G0.ResumeLayout(False)
        Me.Tab_G0.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_cu.ResumeLayout(False)
        Me.Tab_cu.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_M.ResumeLayout(False)
        Me.Tab_M.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Eu.ResumeLayout(False)
        Me.Tab_Eu.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Liq.ResumeLayout(False)
        Me.Tab_Liq.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Vs.ResumeLayout(False)
        Me.Tab_Vs.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

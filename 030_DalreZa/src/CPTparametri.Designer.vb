<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPTparametri
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CPTparametri))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Tab_DensRel = New System.Windows.Forms.TabPage()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.sc_dr_lancellotta = New System.Windows.Forms.RadioButton()
        Me.dr_lancellotta = New System.Windows.Forms.CheckBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Sc_dr_schmer = New System.Windows.Forms.RadioButton()
        Me.Sc_dr_harman = New System.Windows.Forms.RadioButton()
        Me.dr_schmer = New System.Windows.Forms.CheckBox()
        Me.dr_harman = New System.Windows.Forms.CheckBox()
        Me.txt_dr = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Sc_dr_Jamiol = New System.Windows.Forms.RadioButton()
        Me.Sc_dr_Baldi = New System.Windows.Forms.RadioButton()
        Me.Dr_Jamiol = New System.Windows.Forms.CheckBox()
        Me.Dr_Baldi = New System.Windows.Forms.CheckBox()
        Me.Tab_Fi = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.bt_deseleziona = New System.Windows.Forms.Button()
        Me.bt_seleziona = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Fi_Schmert = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_debeer = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Fi_debeer = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_Shmert = New System.Windows.Forms.RadioButton()
        Me.Sc_fi_durmitc = New System.Windows.Forms.RadioButton()
        Me.Fi_Kleven = New System.Windows.Forms.CheckBox()
        Me.Fi_durmitc = New System.Windows.Forms.CheckBox()
        Me.Fi_koppejan = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_caquot = New System.Windows.Forms.RadioButton()
        Me.Sc_fi_Kleven = New System.Windows.Forms.RadioButton()
        Me.Fi_caquot = New System.Windows.Forms.CheckBox()
        Me.dr_correlaz = New System.Windows.Forms.ComboBox()
        Me.Sc_fi_koppejan = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dr_correlaz2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Fi_RobCam = New System.Windows.Forms.CheckBox()
        Me.Sc_fi_RobCam = New System.Windows.Forms.RadioButton()
        Me.dr_correlaz3 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_fi = New System.Windows.Forms.TextBox()
        Me.Tab_E = New System.Windows.Forms.TabPage()
        Me.E_Bowles = New System.Windows.Forms.CheckBox()
        Me.E_Debeer = New System.Windows.Forms.CheckBox()
        Me.dr_correlazE = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.txt_e = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.E_Jamiol = New System.Windows.Forms.CheckBox()
        Me.E_Schmert = New System.Windows.Forms.CheckBox()
        Me.Tab_Su = New System.Windows.Forms.TabPage()
        Me.bt_indiceplast = New System.Windows.Forms.Button()
        Me.Su_LumEid = New System.Windows.Forms.CheckBox()
        Me.Su_agi77 = New System.Windows.Forms.CheckBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_su = New System.Windows.Forms.TextBox()
        Me.Su_LevBal = New System.Windows.Forms.CheckBox()
        Me.Tab_G0 = New System.Windows.Forms.TabPage()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.txt_g = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.G_ImaTom = New System.Windows.Forms.CheckBox()
        Me.G_MayRix = New System.Windows.Forms.CheckBox()
        Me.Tab_M = New System.Windows.Forms.TabPage()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.txt_m = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.M_LumnChri = New System.Windows.Forms.CheckBox()
        Me.M_MitcGard = New System.Windows.Forms.CheckBox()
        Me.Tab_OCR = New System.Windows.Forms.TabPage()
        Me.lb_ocr = New System.Windows.Forms.Label()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.txt_ocr = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ocr_mayhol = New System.Windows.Forms.CheckBox()
        Me.ocr_sully = New System.Windows.Forms.CheckBox()
        Me.Tab_k0 = New System.Windows.Forms.TabPage()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.txt_k0 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.k0_KulMay = New System.Windows.Forms.CheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Applicabilità = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.Tab_DensRel.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Fi.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_E.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Su.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_G0.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_M.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_OCR.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_k0.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_DensRel)
        Me.TabControl1.Controls.Add(Me.Tab_Fi)
        Me.TabControl1.Controls.Add(Me.Tab_E)
        Me.TabControl1.Controls.Add(Me.Tab_Su)
        Me.TabControl1.Controls.Add(Me.Tab_G0)
        Me.TabControl1.Controls.Add(Me.Tab_M)
        Me.TabControl1.Controls.Add(Me.Tab_OCR)
        Me.TabControl1.Controls.Add(Me.Tab_k0)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.Location = New System.Drawing.Point(17, 19)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(510, 349)
        Me.TabControl1.TabIndex = 1
        '
        'Tab_DensRel
        '
        Me.Tab_DensRel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_DensRel.BackgroundImage = CType(resources.GetObject("Tab_DensRel.BackgroundImage"), System.Drawing.Image)
        Me.Tab_DensRel.Controls.Add(Me.Label12)
        Me.Tab_DensRel.Controls.Add(Me.sc_dr_lancellotta)
        Me.Tab_DensRel.Controls.Add(Me.dr_lancellotta)
        Me.Tab_DensRel.Controls.Add(Me.PictureBox7)
        Me.Tab_DensRel.Controls.Add(Me.Sc_dr_schmer)
        Me.Tab_DensRel.Controls.Add(Me.Sc_dr_harman)
        Me.Tab_DensRel.Controls.Add(Me.dr_schmer)
        Me.Tab_DensRel.Controls.Add(Me.dr_harman)
        Me.Tab_DensRel.Controls.Add(Me.txt_dr)
        Me.Tab_DensRel.Controls.Add(Me.Label5)
        Me.Tab_DensRel.Controls.Add(Me.Sc_dr_Jamiol)
        Me.Tab_DensRel.Controls.Add(Me.Sc_dr_Baldi)
        Me.Tab_DensRel.Controls.Add(Me.Dr_Jamiol)
        Me.Tab_DensRel.Controls.Add(Me.Dr_Baldi)
        Me.Tab_DensRel.ImageIndex = 1
        Me.Tab_DensRel.Location = New System.Drawing.Point(4, 28)
        Me.Tab_DensRel.Name = "Tab_DensRel"
        Me.Tab_DensRel.Size = New System.Drawing.Size(502, 317)
        Me.Tab_DensRel.TabIndex = 0
        Me.Tab_DensRel.Text = "Dr"
        Me.Tab_DensRel.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(279, 271)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(175, 28)
        Me.Label12.TabIndex = 92
        Me.Label12.Text = "I risultati della correlazione ""Scelta""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel ""Modello""."
        '
        'sc_dr_lancellotta
        '
        Me.sc_dr_lancellotta.AutoSize = True
        Me.sc_dr_lancellotta.BackColor = System.Drawing.Color.Transparent
        Me.sc_dr_lancellotta.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sc_dr_lancellotta.ForeColor = System.Drawing.Color.Purple
        Me.sc_dr_lancellotta.Location = New System.Drawing.Point(183, 281)
        Me.sc_dr_lancellotta.Name = "sc_dr_lancellotta"
        Me.sc_dr_lancellotta.Size = New System.Drawing.Size(63, 20)
        Me.sc_dr_lancellotta.TabIndex = 91
        Me.sc_dr_lancellotta.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.sc_dr_lancellotta, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.sc_dr_lancellotta.UseVisualStyleBackColor = False
        '
        'dr_lancellotta
        '
        Me.dr_lancellotta.AutoSize = True
        Me.dr_lancellotta.BackColor = System.Drawing.Color.Transparent
        Me.dr_lancellotta.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dr_lancellotta.ForeColor = System.Drawing.Color.Purple
        Me.dr_lancellotta.Location = New System.Drawing.Point(17, 280)
        Me.dr_lancellotta.Name = "dr_lancellotta"
        Me.dr_lancellotta.Size = New System.Drawing.Size(102, 22)
        Me.dr_lancellotta.TabIndex = 90
        Me.dr_lancellotta.Text = "Lancellotta"
        Me.dr_lancellotta.UseVisualStyleBackColor = False
        '
        'PictureBox7
        '
        Me.PictureBox7.BackgroundImage = CType(resources.GetObject("PictureBox7.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox7.Location = New System.Drawing.Point(17, 23)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox7.TabIndex = 89
        Me.PictureBox7.TabStop = False
        '
        'Sc_dr_schmer
        '
        Me.Sc_dr_schmer.AutoSize = True
        Me.Sc_dr_schmer.BackColor = System.Drawing.Color.Transparent
        Me.Sc_dr_schmer.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_dr_schmer.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_dr_schmer.Location = New System.Drawing.Point(185, 230)
        Me.Sc_dr_schmer.Name = "Sc_dr_schmer"
        Me.Sc_dr_schmer.Size = New System.Drawing.Size(63, 20)
        Me.Sc_dr_schmer.TabIndex = 37
        Me.Sc_dr_schmer.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_dr_schmer, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.Sc_dr_schmer.UseVisualStyleBackColor = False
        '
        'Sc_dr_harman
        '
        Me.Sc_dr_harman.AutoSize = True
        Me.Sc_dr_harman.BackColor = System.Drawing.Color.Transparent
        Me.Sc_dr_harman.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_dr_harman.ForeColor = System.Drawing.Color.Purple
        Me.Sc_dr_harman.Location = New System.Drawing.Point(185, 176)
        Me.Sc_dr_harman.Name = "Sc_dr_harman"
        Me.Sc_dr_harman.Size = New System.Drawing.Size(63, 20)
        Me.Sc_dr_harman.TabIndex = 36
        Me.Sc_dr_harman.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_dr_harman, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.Sc_dr_harman.UseVisualStyleBackColor = False
        '
        'dr_schmer
        '
        Me.dr_schmer.AutoSize = True
        Me.dr_schmer.BackColor = System.Drawing.Color.Transparent
        Me.dr_schmer.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dr_schmer.ForeColor = System.Drawing.Color.DarkCyan
        Me.dr_schmer.Location = New System.Drawing.Point(19, 229)
        Me.dr_schmer.Name = "dr_schmer"
        Me.dr_schmer.Size = New System.Drawing.Size(123, 22)
        Me.dr_schmer.TabIndex = 35
        Me.dr_schmer.Text = "Schmertmann"
        Me.dr_schmer.UseVisualStyleBackColor = False
        '
        'dr_harman
        '
        Me.dr_harman.AutoSize = True
        Me.dr_harman.BackColor = System.Drawing.Color.Transparent
        Me.dr_harman.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dr_harman.ForeColor = System.Drawing.Color.Purple
        Me.dr_harman.Location = New System.Drawing.Point(19, 175)
        Me.dr_harman.Name = "dr_harman"
        Me.dr_harman.Size = New System.Drawing.Size(82, 22)
        Me.dr_harman.TabIndex = 34
        Me.dr_harman.Text = "Harman"
        Me.dr_harman.UseVisualStyleBackColor = False
        '
        'txt_dr
        '
        Me.txt_dr.BackColor = System.Drawing.Color.White
        Me.txt_dr.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dr.Location = New System.Drawing.Point(270, 70)
        Me.txt_dr.Multiline = True
        Me.txt_dr.Name = "txt_dr"
        Me.txt_dr.ReadOnly = True
        Me.txt_dr.Size = New System.Drawing.Size(192, 187)
        Me.txt_dr.TabIndex = 33
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(45, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(237, 19)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "Densità relativa calcolata con:"
        '
        'Sc_dr_Jamiol
        '
        Me.Sc_dr_Jamiol.AutoSize = True
        Me.Sc_dr_Jamiol.BackColor = System.Drawing.Color.Transparent
        Me.Sc_dr_Jamiol.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_dr_Jamiol.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_dr_Jamiol.Location = New System.Drawing.Point(185, 123)
        Me.Sc_dr_Jamiol.Name = "Sc_dr_Jamiol"
        Me.Sc_dr_Jamiol.Size = New System.Drawing.Size(63, 20)
        Me.Sc_dr_Jamiol.TabIndex = 6
        Me.Sc_dr_Jamiol.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_dr_Jamiol, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.Sc_dr_Jamiol.UseVisualStyleBackColor = False
        '
        'Sc_dr_Baldi
        '
        Me.Sc_dr_Baldi.AutoSize = True
        Me.Sc_dr_Baldi.BackColor = System.Drawing.Color.Transparent
        Me.Sc_dr_Baldi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_dr_Baldi.ForeColor = System.Drawing.Color.Purple
        Me.Sc_dr_Baldi.Location = New System.Drawing.Point(185, 71)
        Me.Sc_dr_Baldi.Name = "Sc_dr_Baldi"
        Me.Sc_dr_Baldi.Size = New System.Drawing.Size(63, 20)
        Me.Sc_dr_Baldi.TabIndex = 5
        Me.Sc_dr_Baldi.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_dr_Baldi, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.Sc_dr_Baldi.UseVisualStyleBackColor = False
        '
        'Dr_Jamiol
        '
        Me.Dr_Jamiol.AutoSize = True
        Me.Dr_Jamiol.BackColor = System.Drawing.Color.Transparent
        Me.Dr_Jamiol.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dr_Jamiol.ForeColor = System.Drawing.Color.DarkCyan
        Me.Dr_Jamiol.Location = New System.Drawing.Point(19, 122)
        Me.Dr_Jamiol.Name = "Dr_Jamiol"
        Me.Dr_Jamiol.Size = New System.Drawing.Size(121, 22)
        Me.Dr_Jamiol.TabIndex = 1
        Me.Dr_Jamiol.Text = "Jamiolkowski"
        Me.Dr_Jamiol.UseVisualStyleBackColor = False
        '
        'Dr_Baldi
        '
        Me.Dr_Baldi.AutoSize = True
        Me.Dr_Baldi.BackColor = System.Drawing.Color.Transparent
        Me.Dr_Baldi.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dr_Baldi.ForeColor = System.Drawing.Color.Purple
        Me.Dr_Baldi.Location = New System.Drawing.Point(19, 70)
        Me.Dr_Baldi.Name = "Dr_Baldi"
        Me.Dr_Baldi.Size = New System.Drawing.Size(63, 22)
        Me.Dr_Baldi.TabIndex = 0
        Me.Dr_Baldi.Text = "Baldi"
        Me.Dr_Baldi.UseVisualStyleBackColor = False
        '
        'Tab_Fi
        '
        Me.Tab_Fi.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_Fi.BackgroundImage = CType(resources.GetObject("Tab_Fi.BackgroundImage"), System.Drawing.Image)
        Me.Tab_Fi.Controls.Add(Me.Label13)
        Me.Tab_Fi.Controls.Add(Me.bt_deseleziona)
        Me.Tab_Fi.Controls.Add(Me.bt_seleziona)
        Me.Tab_Fi.Controls.Add(Me.Panel1)
        Me.Tab_Fi.Controls.Add(Me.txt_fi)
        Me.Tab_Fi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tab_Fi.ImageIndex = 2
        Me.Tab_Fi.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Fi.Name = "Tab_Fi"
        Me.Tab_Fi.Size = New System.Drawing.Size(502, 317)
        Me.Tab_Fi.TabIndex = 1
        Me.Tab_Fi.Text = "Fi"
        Me.Tab_Fi.UseVisualStyleBackColor = True
        Me.Tab_Fi.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(315, 279)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(175, 28)
        Me.Label13.TabIndex = 128
        Me.Label13.Text = "I risultati della correlazione ""Scelta""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel ""Modello""."
        '
        'bt_deseleziona
        '
        Me.bt_deseleziona.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_deseleziona.Location = New System.Drawing.Point(348, 247)
        Me.bt_deseleziona.Name = "bt_deseleziona"
        Me.bt_deseleziona.Size = New System.Drawing.Size(100, 24)
        Me.bt_deseleziona.TabIndex = 127
        Me.bt_deseleziona.Text = "Deseleziona tutte"
        Me.ToolTip1.SetToolTip(Me.bt_deseleziona, "Deseleziona tutte le correlazioni")
        Me.bt_deseleziona.UseVisualStyleBackColor = True
        '
        'bt_seleziona
        '
        Me.bt_seleziona.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_seleziona.Location = New System.Drawing.Point(348, 220)
        Me.bt_seleziona.Name = "bt_seleziona"
        Me.bt_seleziona.Size = New System.Drawing.Size(100, 24)
        Me.bt_seleziona.TabIndex = 126
        Me.bt_seleziona.Text = "Seleziona tutte"
        Me.ToolTip1.SetToolTip(Me.bt_seleziona, "Seleziona tutte le correlazioni")
        Me.bt_seleziona.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Fi_Schmert)
        Me.Panel1.Controls.Add(Me.Sc_fi_debeer)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Fi_debeer)
        Me.Panel1.Controls.Add(Me.Sc_fi_Shmert)
        Me.Panel1.Controls.Add(Me.Sc_fi_durmitc)
        Me.Panel1.Controls.Add(Me.Fi_Kleven)
        Me.Panel1.Controls.Add(Me.Fi_durmitc)
        Me.Panel1.Controls.Add(Me.Fi_koppejan)
        Me.Panel1.Controls.Add(Me.Sc_fi_caquot)
        Me.Panel1.Controls.Add(Me.Sc_fi_Kleven)
        Me.Panel1.Controls.Add(Me.Fi_caquot)
        Me.Panel1.Controls.Add(Me.dr_correlaz)
        Me.Panel1.Controls.Add(Me.Sc_fi_koppejan)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.dr_correlaz2)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Fi_RobCam)
        Me.Panel1.Controls.Add(Me.Sc_fi_RobCam)
        Me.Panel1.Controls.Add(Me.dr_correlaz3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(-4, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(307, 314)
        Me.Panel1.TabIndex = 91
        '
        'Fi_Schmert
        '
        Me.Fi_Schmert.AutoSize = True
        Me.Fi_Schmert.BackColor = System.Drawing.Color.Transparent
        Me.Fi_Schmert.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_Schmert.ForeColor = System.Drawing.Color.DarkCyan
        Me.Fi_Schmert.Location = New System.Drawing.Point(12, 65)
        Me.Fi_Schmert.Name = "Fi_Schmert"
        Me.Fi_Schmert.Size = New System.Drawing.Size(123, 22)
        Me.Fi_Schmert.TabIndex = 11
        Me.Fi_Schmert.Text = "Schmertmann"
        Me.Fi_Schmert.UseVisualStyleBackColor = False
        '
        'Sc_fi_debeer
        '
        Me.Sc_fi_debeer.AutoSize = True
        Me.Sc_fi_debeer.BackColor = System.Drawing.Color.Transparent
        Me.Sc_fi_debeer.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_debeer.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_fi_debeer.Location = New System.Drawing.Point(213, 351)
        Me.Sc_fi_debeer.Name = "Sc_fi_debeer"
        Me.Sc_fi_debeer.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_debeer.TabIndex = 44
        Me.Sc_fi_debeer.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_debeer, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.Sc_fi_debeer.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(12, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox1.TabIndex = 90
        Me.PictureBox1.TabStop = False
        '
        'Fi_debeer
        '
        Me.Fi_debeer.AutoSize = True
        Me.Fi_debeer.BackColor = System.Drawing.Color.Transparent
        Me.Fi_debeer.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_debeer.ForeColor = System.Drawing.Color.DarkCyan
        Me.Fi_debeer.Location = New System.Drawing.Point(12, 350)
        Me.Fi_debeer.Name = "Fi_debeer"
        Me.Fi_debeer.Size = New System.Drawing.Size(86, 22)
        Me.Fi_debeer.TabIndex = 43
        Me.Fi_debeer.Text = "De Beer"
        Me.Fi_debeer.UseVisualStyleBackColor = False
        '
        'Sc_fi_Shmert
        '
        Me.Sc_fi_Shmert.AutoSize = True
        Me.Sc_fi_Shmert.BackColor = System.Drawing.Color.Transparent
        Me.Sc_fi_Shmert.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_Shmert.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_fi_Shmert.Location = New System.Drawing.Point(213, 66)
        Me.Sc_fi_Shmert.Name = "Sc_fi_Shmert"
        Me.Sc_fi_Shmert.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_Shmert.TabIndex = 13
        Me.Sc_fi_Shmert.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_Shmert, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.Sc_fi_Shmert.UseVisualStyleBackColor = False
        '
        'Sc_fi_durmitc
        '
        Me.Sc_fi_durmitc.AutoSize = True
        Me.Sc_fi_durmitc.BackColor = System.Drawing.Color.Transparent
        Me.Sc_fi_durmitc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_durmitc.ForeColor = System.Drawing.Color.Purple
        Me.Sc_fi_durmitc.Location = New System.Drawing.Point(213, 311)
        Me.Sc_fi_durmitc.Name = "Sc_fi_durmitc"
        Me.Sc_fi_durmitc.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_durmitc.TabIndex = 42
        Me.Sc_fi_durmitc.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_durmitc, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.Sc_fi_durmitc.UseVisualStyleBackColor = False
        '
        'Fi_Kleven
        '
        Me.Fi_Kleven.AutoSize = True
        Me.Fi_Kleven.BackColor = System.Drawing.Color.Transparent
        Me.Fi_Kleven.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_Kleven.ForeColor = System.Drawing.Color.Purple
        Me.Fi_Kleven.Location = New System.Drawing.Point(12, 120)
        Me.Fi_Kleven.Name = "Fi_Kleven"
        Me.Fi_Kleven.Size = New System.Drawing.Size(74, 22)
        Me.Fi_Kleven.TabIndex = 20
        Me.Fi_Kleven.Text = "Kleven"
        Me.Fi_Kleven.UseVisualStyleBackColor = False
        '
        'Fi_durmitc
        '
        Me.Fi_durmitc.AutoSize = True
        Me.Fi_durmitc.BackColor = System.Drawing.Color.Transparent
        Me.Fi_durmitc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_durmitc.ForeColor = System.Drawing.Color.Purple
        Me.Fi_durmitc.Location = New System.Drawing.Point(12, 310)
        Me.Fi_durmitc.Name = "Fi_durmitc"
        Me.Fi_durmitc.Size = New System.Drawing.Size(139, 22)
        Me.Fi_durmitc.TabIndex = 35
        Me.Fi_durmitc.Text = "Durgun. e Mitch."
        Me.Fi_durmitc.UseVisualStyleBackColor = False
        '
        'Fi_koppejan
        '
        Me.Fi_koppejan.AutoSize = True
        Me.Fi_koppejan.BackColor = System.Drawing.Color.Transparent
        Me.Fi_koppejan.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_koppejan.ForeColor = System.Drawing.Color.Purple
        Me.Fi_koppejan.Location = New System.Drawing.Point(12, 230)
        Me.Fi_koppejan.Name = "Fi_koppejan"
        Me.Fi_koppejan.Size = New System.Drawing.Size(94, 22)
        Me.Fi_koppejan.TabIndex = 41
        Me.Fi_koppejan.Text = "Koppejan"
        Me.Fi_koppejan.UseVisualStyleBackColor = False
        '
        'Sc_fi_caquot
        '
        Me.Sc_fi_caquot.AutoSize = True
        Me.Sc_fi_caquot.BackColor = System.Drawing.Color.Transparent
        Me.Sc_fi_caquot.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_caquot.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_fi_caquot.Location = New System.Drawing.Point(213, 271)
        Me.Sc_fi_caquot.Name = "Sc_fi_caquot"
        Me.Sc_fi_caquot.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_caquot.TabIndex = 40
        Me.Sc_fi_caquot.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_caquot, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.Sc_fi_caquot.UseVisualStyleBackColor = False
        '
        'Sc_fi_Kleven
        '
        Me.Sc_fi_Kleven.AutoSize = True
        Me.Sc_fi_Kleven.BackColor = System.Drawing.Color.Transparent
        Me.Sc_fi_Kleven.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_Kleven.ForeColor = System.Drawing.Color.Purple
        Me.Sc_fi_Kleven.Location = New System.Drawing.Point(213, 120)
        Me.Sc_fi_Kleven.Name = "Sc_fi_Kleven"
        Me.Sc_fi_Kleven.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_Kleven.TabIndex = 21
        Me.Sc_fi_Kleven.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_Kleven, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.Sc_fi_Kleven.UseVisualStyleBackColor = False
        '
        'Fi_caquot
        '
        Me.Fi_caquot.AutoSize = True
        Me.Fi_caquot.BackColor = System.Drawing.Color.Transparent
        Me.Fi_caquot.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_caquot.ForeColor = System.Drawing.Color.DarkCyan
        Me.Fi_caquot.Location = New System.Drawing.Point(12, 270)
        Me.Fi_caquot.Name = "Fi_caquot"
        Me.Fi_caquot.Size = New System.Drawing.Size(78, 22)
        Me.Fi_caquot.TabIndex = 39
        Me.Fi_caquot.Text = "Caquot"
        Me.Fi_caquot.UseVisualStyleBackColor = False
        '
        'dr_correlaz
        '
        Me.dr_correlaz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dr_correlaz.ForeColor = System.Drawing.Color.DarkCyan
        Me.dr_correlaz.Location = New System.Drawing.Point(176, 87)
        Me.dr_correlaz.Name = "dr_correlaz"
        Me.dr_correlaz.Size = New System.Drawing.Size(93, 22)
        Me.dr_correlaz.TabIndex = 23
        '
        'Sc_fi_koppejan
        '
        Me.Sc_fi_koppejan.AutoSize = True
        Me.Sc_fi_koppejan.BackColor = System.Drawing.Color.Transparent
        Me.Sc_fi_koppejan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_koppejan.ForeColor = System.Drawing.Color.Purple
        Me.Sc_fi_koppejan.Location = New System.Drawing.Point(213, 231)
        Me.Sc_fi_koppejan.Name = "Sc_fi_koppejan"
        Me.Sc_fi_koppejan.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_koppejan.TabIndex = 36
        Me.Sc_fi_koppejan.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_koppejan, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.Sc_fi_koppejan.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label1.Location = New System.Drawing.Point(104, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 16)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Calcolo Dr"
        '
        'dr_correlaz2
        '
        Me.dr_correlaz2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dr_correlaz2.ForeColor = System.Drawing.Color.Purple
        Me.dr_correlaz2.Location = New System.Drawing.Point(176, 141)
        Me.dr_correlaz2.Name = "dr_correlaz2"
        Me.dr_correlaz2.Size = New System.Drawing.Size(93, 22)
        Me.dr_correlaz2.TabIndex = 25
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Purple
        Me.Label2.Location = New System.Drawing.Point(104, 142)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 16)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Calcolo Dr"
        '
        'Fi_RobCam
        '
        Me.Fi_RobCam.AutoSize = True
        Me.Fi_RobCam.BackColor = System.Drawing.Color.Transparent
        Me.Fi_RobCam.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fi_RobCam.ForeColor = System.Drawing.Color.DarkCyan
        Me.Fi_RobCam.Location = New System.Drawing.Point(12, 175)
        Me.Fi_RobCam.Name = "Fi_RobCam"
        Me.Fi_RobCam.Size = New System.Drawing.Size(159, 22)
        Me.Fi_RobCam.TabIndex = 27
        Me.Fi_RobCam.Text = "Robert. e Campan."
        Me.Fi_RobCam.UseVisualStyleBackColor = False
        '
        'Sc_fi_RobCam
        '
        Me.Sc_fi_RobCam.AutoSize = True
        Me.Sc_fi_RobCam.BackColor = System.Drawing.Color.Transparent
        Me.Sc_fi_RobCam.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sc_fi_RobCam.ForeColor = System.Drawing.Color.DarkCyan
        Me.Sc_fi_RobCam.Location = New System.Drawing.Point(213, 176)
        Me.Sc_fi_RobCam.Name = "Sc_fi_RobCam"
        Me.Sc_fi_RobCam.Size = New System.Drawing.Size(63, 20)
        Me.Sc_fi_RobCam.TabIndex = 28
        Me.Sc_fi_RobCam.Text = "Scelta"
        Me.ToolTip1.SetToolTip(Me.Sc_fi_RobCam, "I risultati della correlazione scelta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verranno riportati nel Modello")
        Me.Sc_fi_RobCam.UseVisualStyleBackColor = False
        '
        'dr_correlaz3
        '
        Me.dr_correlaz3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dr_correlaz3.ForeColor = System.Drawing.Color.DarkCyan
        Me.dr_correlaz3.Location = New System.Drawing.Point(176, 197)
        Me.dr_correlaz3.Name = "dr_correlaz3"
        Me.dr_correlaz3.Size = New System.Drawing.Size(93, 22)
        Me.dr_correlaz3.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(38, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(242, 19)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "Angolo di attrito calcolato con:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label3.Location = New System.Drawing.Point(104, 198)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 16)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Calcolo Dr"
        '
        'txt_fi
        '
        Me.txt_fi.BackColor = System.Drawing.Color.White
        Me.txt_fi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fi.Location = New System.Drawing.Point(307, 52)
        Me.txt_fi.Multiline = True
        Me.txt_fi.Name = "txt_fi"
        Me.txt_fi.ReadOnly = True
        Me.txt_fi.Size = New System.Drawing.Size(187, 162)
        Me.txt_fi.TabIndex = 34
        '
        'Tab_E
        '
        Me.Tab_E.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_E.BackgroundImage = CType(resources.GetObject("Tab_E.BackgroundImage"), System.Drawing.Image)
        Me.Tab_E.Controls.Add(Me.E_Bowles)
        Me.Tab_E.Controls.Add(Me.E_Debeer)
        Me.Tab_E.Controls.Add(Me.dr_correlazE)
        Me.Tab_E.Controls.Add(Me.Label14)
        Me.Tab_E.Controls.Add(Me.PictureBox2)
        Me.Tab_E.Controls.Add(Me.txt_e)
        Me.Tab_E.Controls.Add(Me.Label6)
        Me.Tab_E.Controls.Add(Me.E_Jamiol)
        Me.Tab_E.Controls.Add(Me.E_Schmert)
        Me.Tab_E.ImageIndex = 4
        Me.Tab_E.Location = New System.Drawing.Point(4, 28)
        Me.Tab_E.Name = "Tab_E"
        Me.Tab_E.Size = New System.Drawing.Size(502, 317)
        Me.Tab_E.TabIndex = 2
        Me.Tab_E.Text = "E"
        Me.Tab_E.UseVisualStyleBackColor = True
        Me.Tab_E.Visible = False
        '
        'E_Bowles
        '
        Me.E_Bowles.AutoSize = True
        Me.E_Bowles.BackColor = System.Drawing.Color.Transparent
        Me.E_Bowles.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.E_Bowles.ForeColor = System.Drawing.Color.DarkCyan
        Me.E_Bowles.Location = New System.Drawing.Point(19, 235)
        Me.E_Bowles.Name = "E_Bowles"
        Me.E_Bowles.Size = New System.Drawing.Size(78, 22)
        Me.E_Bowles.TabIndex = 95
        Me.E_Bowles.Text = "Bowles"
        Me.E_Bowles.UseVisualStyleBackColor = False
        '
        'E_Debeer
        '
        Me.E_Debeer.AutoSize = True
        Me.E_Debeer.BackColor = System.Drawing.Color.Transparent
        Me.E_Debeer.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.E_Debeer.ForeColor = System.Drawing.Color.Purple
        Me.E_Debeer.Location = New System.Drawing.Point(19, 174)
        Me.E_Debeer.Name = "E_Debeer"
        Me.E_Debeer.Size = New System.Drawing.Size(86, 22)
        Me.E_Debeer.TabIndex = 91
        Me.E_Debeer.Text = "De Beer"
        Me.E_Debeer.UseVisualStyleBackColor = False
        '
        'dr_correlazE
        '
        Me.dr_correlazE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dr_correlazE.ForeColor = System.Drawing.Color.Purple
        Me.dr_correlazE.Location = New System.Drawing.Point(106, 198)
        Me.dr_correlazE.Name = "dr_correlazE"
        Me.dr_correlazE.Size = New System.Drawing.Size(93, 22)
        Me.dr_correlazE.TabIndex = 93
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Purple
        Me.Label14.Location = New System.Drawing.Point(34, 199)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 16)
        Me.Label14.TabIndex = 94
        Me.Label14.Text = "Calcolo Dr"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(19, 22)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox2.TabIndex = 90
        Me.PictureBox2.TabStop = False
        '
        'txt_e
        '
        Me.txt_e.BackColor = System.Drawing.Color.White
        Me.txt_e.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_e.Location = New System.Drawing.Point(270, 70)
        Me.txt_e.Multiline = True
        Me.txt_e.Name = "txt_e"
        Me.txt_e.ReadOnly = True
        Me.txt_e.Size = New System.Drawing.Size(192, 187)
        Me.txt_e.TabIndex = 34
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(45, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(241, 19)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Modulo elastico calcolato con:"
        '
        'E_Jamiol
        '
        Me.E_Jamiol.AutoSize = True
        Me.E_Jamiol.BackColor = System.Drawing.Color.Transparent
        Me.E_Jamiol.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.E_Jamiol.ForeColor = System.Drawing.Color.DarkCyan
        Me.E_Jamiol.Location = New System.Drawing.Point(19, 122)
        Me.E_Jamiol.Name = "E_Jamiol"
        Me.E_Jamiol.Size = New System.Drawing.Size(121, 22)
        Me.E_Jamiol.TabIndex = 10
        Me.E_Jamiol.Text = "Jamiolkowski"
        Me.E_Jamiol.UseVisualStyleBackColor = False
        '
        'E_Schmert
        '
        Me.E_Schmert.AutoSize = True
        Me.E_Schmert.BackColor = System.Drawing.Color.Transparent
        Me.E_Schmert.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.E_Schmert.ForeColor = System.Drawing.Color.Purple
        Me.E_Schmert.Location = New System.Drawing.Point(19, 70)
        Me.E_Schmert.Name = "E_Schmert"
        Me.E_Schmert.Size = New System.Drawing.Size(123, 22)
        Me.E_Schmert.TabIndex = 8
        Me.E_Schmert.Text = "Schmertmann"
        Me.E_Schmert.UseVisualStyleBackColor = False
        '
        'Tab_Su
        '
        Me.Tab_Su.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_Su.BackgroundImage = CType(resources.GetObject("Tab_Su.BackgroundImage"), System.Drawing.Image)
        Me.Tab_Su.Controls.Add(Me.bt_indiceplast)
        Me.Tab_Su.Controls.Add(Me.Su_LumEid)
        Me.Tab_Su.Controls.Add(Me.Su_agi77)
        Me.Tab_Su.Controls.Add(Me.PictureBox3)
        Me.Tab_Su.Controls.Add(Me.Label7)
        Me.Tab_Su.Controls.Add(Me.txt_su)
        Me.Tab_Su.Controls.Add(Me.Su_LevBal)
        Me.Tab_Su.ImageIndex = 9
        Me.Tab_Su.Location = New System.Drawing.Point(4, 28)
        Me.Tab_Su.Name = "Tab_Su"
        Me.Tab_Su.Size = New System.Drawing.Size(502, 317)
        Me.Tab_Su.TabIndex = 3
        Me.Tab_Su.Text = "Su"
        Me.Tab_Su.UseVisualStyleBackColor = True
        Me.Tab_Su.Visible = False
        '
        'bt_indiceplast
        '
        Me.bt_indiceplast.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_indiceplast.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_indiceplast.ForeColor = System.Drawing.Color.DarkCyan
        Me.bt_indiceplast.Image = CType(resources.GetObject("bt_indiceplast.Image"), System.Drawing.Image)
        Me.bt_indiceplast.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_indiceplast.Location = New System.Drawing.Point(149, 166)
        Me.bt_indiceplast.Name = "bt_indiceplast"
        Me.bt_indiceplast.Size = New System.Drawing.Size(91, 38)
        Me.bt_indiceplast.TabIndex = 104
        Me.bt_indiceplast.Text = "Indice di" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "plasticità"
        Me.bt_indiceplast.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.bt_indiceplast, "Definizione dell'età geologica per" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "applicare il metodo di Ohta e Goto.")
        Me.bt_indiceplast.UseVisualStyleBackColor = False
        '
        'Su_LumEid
        '
        Me.Su_LumEid.AutoSize = True
        Me.Su_LumEid.BackColor = System.Drawing.Color.Transparent
        Me.Su_LumEid.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Su_LumEid.ForeColor = System.Drawing.Color.DarkCyan
        Me.Su_LumEid.Location = New System.Drawing.Point(19, 174)
        Me.Su_LumEid.Name = "Su_LumEid"
        Me.Su_LumEid.Size = New System.Drawing.Size(124, 22)
        Me.Su_LumEid.TabIndex = 92
        Me.Su_LumEid.Text = "Lumne e Eide"
        Me.Su_LumEid.UseVisualStyleBackColor = False
        '
        'Su_agi77
        '
        Me.Su_agi77.AutoSize = True
        Me.Su_agi77.BackColor = System.Drawing.Color.Transparent
        Me.Su_agi77.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Su_agi77.ForeColor = System.Drawing.Color.Purple
        Me.Su_agi77.Location = New System.Drawing.Point(19, 122)
        Me.Su_agi77.Name = "Su_agi77"
        Me.Su_agi77.Size = New System.Drawing.Size(182, 22)
        Me.Su_agi77.TabIndex = 91
        Me.Su_agi77.Text = "Raccomandazioni AGI"
        Me.Su_agi77.UseVisualStyleBackColor = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Location = New System.Drawing.Point(19, 23)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox3.TabIndex = 90
        Me.PictureBox3.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(45, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(301, 19)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Resistenza non drenata calcolata con:"
        '
        'txt_su
        '
        Me.txt_su.BackColor = System.Drawing.Color.White
        Me.txt_su.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_su.Location = New System.Drawing.Point(270, 70)
        Me.txt_su.Multiline = True
        Me.txt_su.Name = "txt_su"
        Me.txt_su.ReadOnly = True
        Me.txt_su.Size = New System.Drawing.Size(187, 187)
        Me.txt_su.TabIndex = 35
        '
        'Su_LevBal
        '
        Me.Su_LevBal.AutoSize = True
        Me.Su_LevBal.BackColor = System.Drawing.Color.Transparent
        Me.Su_LevBal.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Su_LevBal.ForeColor = System.Drawing.Color.DarkCyan
        Me.Su_LevBal.Location = New System.Drawing.Point(19, 70)
        Me.Su_LevBal.Name = "Su_LevBal"
        Me.Su_LevBal.Size = New System.Drawing.Size(155, 22)
        Me.Su_LevBal.TabIndex = 9
        Me.Su_LevBal.Text = "Levadoux e Baligh"
        Me.Su_LevBal.UseVisualStyleBackColor = False
        '
        'Tab_G0
        '
        Me.Tab_G0.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_G0.BackgroundImage = CType(resources.GetObject("Tab_G0.BackgroundImage"), System.Drawing.Image)
        Me.Tab_G0.Controls.Add(Me.PictureBox4)
        Me.Tab_G0.Controls.Add(Me.txt_g)
        Me.Tab_G0.Controls.Add(Me.Label8)
        Me.Tab_G0.Controls.Add(Me.G_ImaTom)
        Me.Tab_G0.Controls.Add(Me.G_MayRix)
        Me.Tab_G0.ImageIndex = 6
        Me.Tab_G0.Location = New System.Drawing.Point(4, 28)
        Me.Tab_G0.Name = "Tab_G0"
        Me.Tab_G0.Size = New System.Drawing.Size(502, 317)
        Me.Tab_G0.TabIndex = 4
        Me.Tab_G0.Text = "Go"
        Me.Tab_G0.UseVisualStyleBackColor = True
        Me.Tab_G0.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackgroundImage = CType(resources.GetObject("PictureBox4.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox4.Location = New System.Drawing.Point(19, 21)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox4.TabIndex = 90
        Me.PictureBox4.TabStop = False
        '
        'txt_g
        '
        Me.txt_g.BackColor = System.Drawing.Color.White
        Me.txt_g.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_g.Location = New System.Drawing.Point(270, 70)
        Me.txt_g.Multiline = True
        Me.txt_g.Name = "txt_g"
        Me.txt_g.ReadOnly = True
        Me.txt_g.Size = New System.Drawing.Size(192, 187)
        Me.txt_g.TabIndex = 34
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(45, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(242, 19)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "Modulo di taglio calcolato con:"
        '
        'G_ImaTom
        '
        Me.G_ImaTom.AutoSize = True
        Me.G_ImaTom.BackColor = System.Drawing.Color.Transparent
        Me.G_ImaTom.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.G_ImaTom.ForeColor = System.Drawing.Color.DarkCyan
        Me.G_ImaTom.Location = New System.Drawing.Point(19, 122)
        Me.G_ImaTom.Name = "G_ImaTom"
        Me.G_ImaTom.Size = New System.Drawing.Size(137, 22)
        Me.G_ImaTom.TabIndex = 11
        Me.G_ImaTom.Text = "Imai e Tomaichi"
        Me.G_ImaTom.UseVisualStyleBackColor = False
        '
        'G_MayRix
        '
        Me.G_MayRix.AutoSize = True
        Me.G_MayRix.BackColor = System.Drawing.Color.Transparent
        Me.G_MayRix.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.G_MayRix.ForeColor = System.Drawing.Color.Purple
        Me.G_MayRix.Location = New System.Drawing.Point(19, 70)
        Me.G_MayRix.Name = "G_MayRix"
        Me.G_MayRix.Size = New System.Drawing.Size(112, 22)
        Me.G_MayRix.TabIndex = 10
        Me.G_MayRix.Text = "Mayne e Rix"
        Me.G_MayRix.UseVisualStyleBackColor = False
        '
        'Tab_M
        '
        Me.Tab_M.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_M.BackgroundImage = CType(resources.GetObject("Tab_M.BackgroundImage"), System.Drawing.Image)
        Me.Tab_M.Controls.Add(Me.PictureBox5)
        Me.Tab_M.Controls.Add(Me.txt_m)
        Me.Tab_M.Controls.Add(Me.Label9)
        Me.Tab_M.Controls.Add(Me.M_LumnChri)
        Me.Tab_M.Controls.Add(Me.M_MitcGard)
        Me.Tab_M.ImageIndex = 3
        Me.Tab_M.Location = New System.Drawing.Point(4, 28)
        Me.Tab_M.Name = "Tab_M"
        Me.Tab_M.Size = New System.Drawing.Size(502, 317)
        Me.Tab_M.TabIndex = 5
        Me.Tab_M.Text = "M"
        Me.Tab_M.UseVisualStyleBackColor = True
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImage = CType(resources.GetObject("PictureBox5.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox5.Location = New System.Drawing.Point(19, 22)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox5.TabIndex = 90
        Me.PictureBox5.TabStop = False
        '
        'txt_m
        '
        Me.txt_m.BackColor = System.Drawing.Color.White
        Me.txt_m.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_m.Location = New System.Drawing.Point(270, 70)
        Me.txt_m.Multiline = True
        Me.txt_m.Name = "txt_m"
        Me.txt_m.ReadOnly = True
        Me.txt_m.Size = New System.Drawing.Size(192, 187)
        Me.txt_m.TabIndex = 36
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(45, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(254, 19)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "Modulo confinato calcolato con:"
        '
        'M_LumnChri
        '
        Me.M_LumnChri.AutoSize = True
        Me.M_LumnChri.BackColor = System.Drawing.Color.Transparent
        Me.M_LumnChri.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.M_LumnChri.ForeColor = System.Drawing.Color.Purple
        Me.M_LumnChri.Location = New System.Drawing.Point(19, 122)
        Me.M_LumnChri.Name = "M_LumnChri"
        Me.M_LumnChri.Size = New System.Drawing.Size(197, 22)
        Me.M_LumnChri.TabIndex = 13
        Me.M_LumnChri.Text = "Lumne e Christophersen"
        Me.M_LumnChri.UseVisualStyleBackColor = False
        '
        'M_MitcGard
        '
        Me.M_MitcGard.AutoSize = True
        Me.M_MitcGard.BackColor = System.Drawing.Color.Transparent
        Me.M_MitcGard.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.M_MitcGard.ForeColor = System.Drawing.Color.DarkCyan
        Me.M_MitcGard.Location = New System.Drawing.Point(19, 70)
        Me.M_MitcGard.Name = "M_MitcGard"
        Me.M_MitcGard.Size = New System.Drawing.Size(153, 22)
        Me.M_MitcGard.TabIndex = 12
        Me.M_MitcGard.Text = "Mitchell e Gardner"
        Me.M_MitcGard.UseVisualStyleBackColor = False
        '
        'Tab_OCR
        '
        Me.Tab_OCR.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_OCR.BackgroundImage = CType(resources.GetObject("Tab_OCR.BackgroundImage"), System.Drawing.Image)
        Me.Tab_OCR.Controls.Add(Me.lb_ocr)
        Me.Tab_OCR.Controls.Add(Me.PictureBox6)
        Me.Tab_OCR.Controls.Add(Me.txt_ocr)
        Me.Tab_OCR.Controls.Add(Me.Label10)
        Me.Tab_OCR.Controls.Add(Me.ocr_mayhol)
        Me.Tab_OCR.Controls.Add(Me.ocr_sully)
        Me.Tab_OCR.ImageIndex = 7
        Me.Tab_OCR.Location = New System.Drawing.Point(4, 28)
        Me.Tab_OCR.Name = "Tab_OCR"
        Me.Tab_OCR.Size = New System.Drawing.Size(502, 317)
        Me.Tab_OCR.TabIndex = 6
        Me.Tab_OCR.Text = "OCR"
        Me.Tab_OCR.UseVisualStyleBackColor = True
        '
        'lb_ocr
        '
        Me.lb_ocr.AutoSize = True
        Me.lb_ocr.BackColor = System.Drawing.Color.Transparent
        Me.lb_ocr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_ocr.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ocr.Location = New System.Drawing.Point(15, 277)
        Me.lb_ocr.Name = "lb_ocr"
        Me.lb_ocr.Size = New System.Drawing.Size(251, 17)
        Me.lb_ocr.TabIndex = 91
        Me.lb_ocr.Text = "Correlazioni disponibili solo per il piezocono"
        '
        'PictureBox6
        '
        Me.PictureBox6.BackgroundImage = CType(resources.GetObject("PictureBox6.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox6.Location = New System.Drawing.Point(19, 21)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox6.TabIndex = 90
        Me.PictureBox6.TabStop = False
        '
        'txt_ocr
        '
        Me.txt_ocr.BackColor = System.Drawing.Color.White
        Me.txt_ocr.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ocr.Location = New System.Drawing.Point(270, 70)
        Me.txt_ocr.Multiline = True
        Me.txt_ocr.Name = "txt_ocr"
        Me.txt_ocr.ReadOnly = True
        Me.txt_ocr.Size = New System.Drawing.Size(192, 187)
        Me.txt_ocr.TabIndex = 38
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(45, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(358, 19)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Grado di siìovraconsolidazione calcolato con:"
        '
        'ocr_mayhol
        '
        Me.ocr_mayhol.AutoSize = True
        Me.ocr_mayhol.BackColor = System.Drawing.Color.Transparent
        Me.ocr_mayhol.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocr_mayhol.ForeColor = System.Drawing.Color.DarkCyan
        Me.ocr_mayhol.Location = New System.Drawing.Point(19, 122)
        Me.ocr_mayhol.Name = "ocr_mayhol"
        Me.ocr_mayhol.Size = New System.Drawing.Size(125, 22)
        Me.ocr_mayhol.TabIndex = 8
        Me.ocr_mayhol.Text = "Mayne e Holts"
        Me.ocr_mayhol.UseVisualStyleBackColor = False
        '
        'ocr_sully
        '
        Me.ocr_sully.AutoSize = True
        Me.ocr_sully.BackColor = System.Drawing.Color.Transparent
        Me.ocr_sully.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocr_sully.ForeColor = System.Drawing.Color.Purple
        Me.ocr_sully.Location = New System.Drawing.Point(19, 70)
        Me.ocr_sully.Name = "ocr_sully"
        Me.ocr_sully.Size = New System.Drawing.Size(59, 22)
        Me.ocr_sully.TabIndex = 7
        Me.ocr_sully.Text = "Sully"
        Me.ocr_sully.UseVisualStyleBackColor = False
        '
        'Tab_k0
        '
        Me.Tab_k0.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tab_k0.BackgroundImage = CType(resources.GetObject("Tab_k0.BackgroundImage"), System.Drawing.Image)
        Me.Tab_k0.Controls.Add(Me.PictureBox8)
        Me.Tab_k0.Controls.Add(Me.txt_k0)
        Me.Tab_k0.Controls.Add(Me.Label11)
        Me.Tab_k0.Controls.Add(Me.k0_KulMay)
        Me.Tab_k0.ImageIndex = 8
        Me.Tab_k0.Location = New System.Drawing.Point(4, 28)
        Me.Tab_k0.Name = "Tab_k0"
        Me.Tab_k0.Size = New System.Drawing.Size(502, 317)
        Me.Tab_k0.TabIndex = 7
        Me.Tab_k0.Text = "ko"
        Me.Tab_k0.UseVisualStyleBackColor = True
        '
        'PictureBox8
        '
        Me.PictureBox8.BackgroundImage = CType(resources.GetObject("PictureBox8.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox8.Location = New System.Drawing.Point(19, 23)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox8.TabIndex = 90
        Me.PictureBox8.TabStop = False
        '
        'txt_k0
        '
        Me.txt_k0.BackColor = System.Drawing.Color.White
        Me.txt_k0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_k0.Location = New System.Drawing.Point(270, 70)
        Me.txt_k0.Multiline = True
        Me.txt_k0.Name = "txt_k0"
        Me.txt_k0.ReadOnly = True
        Me.txt_k0.Size = New System.Drawing.Size(192, 187)
        Me.txt_k0.TabIndex = 40
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(45, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(347, 19)
        Me.Label11.TabIndex = 39
        Me.Label11.Text = "Coefficiente di spinta a riposo calcolato con:"
        '
        'k0_KulMay
        '
        Me.k0_KulMay.AutoSize = True
        Me.k0_KulMay.BackColor = System.Drawing.Color.Transparent
        Me.k0_KulMay.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.k0_KulMay.ForeColor = System.Drawing.Color.Purple
        Me.k0_KulMay.Location = New System.Drawing.Point(19, 70)
        Me.k0_KulMay.Name = "k0_KulMay"
        Me.k0_KulMay.Size = New System.Drawing.Size(147, 22)
        Me.k0_KulMay.TabIndex = 7
        Me.k0_KulMay.Text = "Kulhawy e Mayne"
        Me.k0_KulMay.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(7, "ocr.gif")
        Me.ImageList1.Images.SetKeyName(8, "k0.gif")
        Me.ImageList1.Images.SetKeyName(9, "su.gif")
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(427, 374)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(100, 26)
        Me.Annulla.TabIndex = 58
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(311, 374)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(100, 26)
        Me.Conferma.TabIndex = 57
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Applicabilità
        '
        Me.Applicabilità.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Applicabilità.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Applicabilità.Image = CType(resources.GetObject("Applicabilità.Image"), System.Drawing.Image)
        Me.Applicabilità.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Applicabilità.Location = New System.Drawing.Point(196, 374)
        Me.Applicabilità.Name = "Applicabilità"
        Me.Applicabilità.Size = New System.Drawing.Size(100, 26)
        Me.Applicabilità.TabIndex = 59
        Me.Applicabilità.Text = "    Applicabilità"
        Me.Applicabilità.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Applicabilità, "Strato per strato riassume" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "le correlazioni applicabili.")
        Me.Applicabilità.UseVisualStyleBackColor = False
        '
        'CPTparametri
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(206, 255, 206)
        Me.ClientSize = New System.Drawing.Size(547, 416)
        Me.Controls.Add(Me.Applicabilità)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CPTparametri"
        Me.ShowInTaskbar = False
        Me.Text = "Scelta correlazioni prova C.P.T."
        Me.TabControl1.ResumeLayout(False)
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
        Me.Tab_Su.ResumeLayout(False)
        Me.Tab_Su.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_G0.ResumeLayout(False)
        Me.Tab_G0.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_M.ResumeLayout(False)
        Me.Tab_M.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_OCR.ResumeLayout(False)
        Me.Tab_OCR.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_k0.ResumeLayout(False)
        Me.Tab_k0.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_DensRel As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Fi As System.Windows.Forms.TabPage
    Friend WithEvents Tab_E As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Su As System.Windows.Forms.TabPage
    Friend WithEvents Tab_G0 As System.Windows.Forms.TabPage
    Friend WithEvents Sc_dr_Jamiol As System.Windows.Forms.RadioButton
    Friend WithEvents Sc_dr_Baldi As System.Windows.Forms.RadioButton
    Friend WithEvents Dr_Jamiol As System.Windows.Forms.CheckBox
    Friend WithEvents Dr_Baldi As System.Windows.Forms.CheckBox
    Friend WithEvents Sc_fi_Kleven As System.Windows.Forms.RadioButton
    Friend WithEvents Fi_Kleven As System.Windows.Forms.CheckBox
    Friend WithEvents Sc_fi_Shmert As System.Windows.Forms.RadioButton
    Friend WithEvents Fi_Schmert As System.Windows.Forms.CheckBox
    Friend WithEvents G_ImaTom As System.Windows.Forms.CheckBox
    Friend WithEvents G_MayRix As System.Windows.Forms.CheckBox
    Friend WithEvents Tab_M As System.Windows.Forms.TabPage
    Friend WithEvents M_LumnChri As System.Windows.Forms.CheckBox
    Friend WithEvents M_MitcGard As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dr_correlaz As System.Windows.Forms.ComboBox
    Friend WithEvents E_Jamiol As System.Windows.Forms.CheckBox
    Friend WithEvents E_Schmert As System.Windows.Forms.CheckBox
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dr_correlaz2 As System.Windows.Forms.ComboBox
    Friend WithEvents Su_LevBal As System.Windows.Forms.CheckBox
    Friend WithEvents ocr_mayhol As System.Windows.Forms.CheckBox
    Friend WithEvents ocr_sully As System.Windows.Forms.CheckBox
    Friend WithEvents Tab_OCR As System.Windows.Forms.TabPage
    Friend WithEvents Tab_k0 As System.Windows.Forms.TabPage
    Friend WithEvents k0_KulMay As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dr_correlaz3 As System.Windows.Forms.ComboBox
    Friend WithEvents Sc_fi_RobCam As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_dr As System.Windows.Forms.TextBox
    Friend WithEvents txt_fi As System.Windows.Forms.TextBox
    Friend WithEvents txt_e As System.Windows.Forms.TextBox
    Friend WithEvents txt_su As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_g As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_m As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_ocr As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_k0 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Sc_dr_schmer As System.Windows.Forms.RadioButton
    Friend WithEvents Sc_dr_harman As System.Windows.Forms.RadioButton
    Friend WithEvents dr_schmer As System.Windows.Forms.CheckBox
    Friend WithEvents dr_harman As System.Windows.Forms.CheckBox
    Friend WithEvents Sc_fi_debeer As System.Windows.Forms.RadioButton
    Friend WithEvents Fi_debeer As System.Windows.Forms.CheckBox
    Friend WithEvents Sc_fi_durmitc As System.Windows.Forms.RadioButton
    Friend WithEvents Fi_koppejan As System.Windows.Forms.CheckBox
    Friend WithEvents Sc_fi_caquot As System.Windows.Forms.RadioButton
    Friend WithEvents Fi_caquot As System.Windows.Forms.CheckBox
    Friend WithEvents Sc_fi_koppejan As System.Windows.Forms.RadioButton
    Friend WithEvents Fi_durmitc As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents bt_deseleziona As System.Windows.Forms.Button
    Friend WithEvents bt_seleziona As System.Windows.Forms.Button
    Friend WithEvents lb_ocr As System.Windows.Forms.Label
    Friend WithEvents sc_dr_lancellotta As System.Windows.Forms.RadioButton
    Friend WithEvents dr_lancellotta As System.Windows.Forms.CheckBox
    Friend WithEvents Su_agi77 As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents E_Debeer As System.Windows.Forms.CheckBox
    Friend WithEvents dr_correlazE As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Su_LumEid As System.Windows.Forms.CheckBox
    Friend WithEvents bt_indiceplast As System.Windows.Forms.Button
    Friend WithEvents E_Bowles As System.Windows.Forms.CheckBox
    Friend WithEvents Applicabilità As System.Windows.Forms.Button
    Friend WithEvents Fi_RobCam As System.Windows.Forms.CheckBox
End Class

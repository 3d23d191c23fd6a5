Partial Class PilastriB
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PilastriB))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_nutiliz = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_ncalcol = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_nfuoco = New System.Windows.Forms.TextBox()
        Me.lb_nfuoco = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.rb_calcola_dimensioni = New System.Windows.Forms.RadioButton()
        Me.rb_calcola_resist = New System.Windows.Forms.RadioButton()
        Me.gb_calcola_resist = New System.Windows.Forms.GroupBox()
        Me.cb_bmin_a = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_rminuti = New System.Windows.Forms.TextBox()
        Me.bt_calcola_res = New System.Windows.Forms.Button()
        Me.gb_calcola_dimensioni = New System.Windows.Forms.GroupBox()
        Me.cb_bmin_a_ricav = New System.Windows.Forms.ComboBox()
        Me.cb_rminuti = New System.Windows.Forms.ComboBox()
        Me.bt_calcola_dim = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txt_fyd = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_as = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cb_tipoacc = New System.Windows.Forms.ComboBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txt_fcd = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_ac = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cb_classecls = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_omega_util = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_omega_calc = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.Relazione = New System.Windows.Forms.Button()
        Me.txt_descri = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Err_Prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_calcola_resist.SuspendLayout()
        Me.gb_calcola_dimensioni.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txt_nutiliz)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt_ncalcol)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txt_nfuoco)
        Me.GroupBox1.Controls.Add(Me.lb_nfuoco)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Purple
        Me.GroupBox1.Location = New System.Drawing.Point(228, 187)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(333, 85)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Calcolo livello di carico a temperatura normale"
        '
        'txt_nutiliz
        '
        Me.txt_nutiliz.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_nutiliz.ForeColor = System.Drawing.Color.Black
        Me.txt_nutiliz.Location = New System.Drawing.Point(265, 53)
        Me.txt_nutiliz.Name = "txt_nutiliz"
        Me.txt_nutiliz.ReadOnly = True
        Me.txt_nutiliz.Size = New System.Drawing.Size(56, 22)
        Me.txt_nutiliz.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(188, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "n utilizzato"
        '
        'txt_ncalcol
        '
        Me.txt_ncalcol.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ncalcol.ForeColor = System.Drawing.Color.Black
        Me.txt_ncalcol.Location = New System.Drawing.Point(85, 53)
        Me.txt_ncalcol.Name = "txt_ncalcol"
        Me.txt_ncalcol.ReadOnly = True
        Me.txt_ncalcol.Size = New System.Drawing.Size(56, 22)
        Me.txt_ncalcol.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "n calcolato"
        '
        'txt_nfuoco
        '
        Me.txt_nfuoco.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_nfuoco.ForeColor = System.Drawing.Color.Black
        Me.txt_nfuoco.Location = New System.Drawing.Point(246, 21)
        Me.txt_nfuoco.Name = "txt_nfuoco"
        Me.txt_nfuoco.Size = New System.Drawing.Size(75, 22)
        Me.txt_nfuoco.TabIndex = 5
        '
        'lb_nfuoco
        '
        Me.lb_nfuoco.AutoSize = True
        Me.lb_nfuoco.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_nfuoco.ForeColor = System.Drawing.Color.Black
        Me.lb_nfuoco.Location = New System.Drawing.Point(8, 24)
        Me.lb_nfuoco.Name = "lb_nfuoco"
        Me.lb_nfuoco.Size = New System.Drawing.Size(229, 16)
        Me.lb_nfuoco.TabIndex = 4
        Me.lb_nfuoco.Text = "Carico in caso di incendio Ned,fi [daN]"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox3.Location = New System.Drawing.Point(12, 178)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(203, 150)
        Me.PictureBox3.TabIndex = 23
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox2.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(203, 150)
        Me.PictureBox2.TabIndex = 22
        Me.PictureBox2.TabStop = False
        '
        'rb_calcola_dimensioni
        '
        Me.rb_calcola_dimensioni.AutoSize = True
        Me.rb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_dimensioni.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_dimensioni.ForeColor = System.Drawing.Color.Purple
        Me.rb_calcola_dimensioni.Location = New System.Drawing.Point(20, 457)
        Me.rb_calcola_dimensioni.Name = "rb_calcola_dimensioni"
        Me.rb_calcola_dimensioni.Size = New System.Drawing.Size(227, 20)
        Me.rb_calcola_dimensioni.TabIndex = 32
        Me.rb_calcola_dimensioni.TabStop = True
        Me.rb_calcola_dimensioni.Text = "Calcola dimensioni  con tabella"
        Me.rb_calcola_dimensioni.UseVisualStyleBackColor = False
        '
        'rb_calcola_resist
        '
        Me.rb_calcola_resist.AutoSize = True
        Me.rb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_resist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_resist.ForeColor = System.Drawing.Color.Purple
        Me.rb_calcola_resist.Location = New System.Drawing.Point(20, 366)
        Me.rb_calcola_resist.Name = "rb_calcola_resist"
        Me.rb_calcola_resist.Size = New System.Drawing.Size(217, 20)
        Me.rb_calcola_resist.TabIndex = 31
        Me.rb_calcola_resist.TabStop = True
        Me.rb_calcola_resist.Text = "Calcola resistenza con tabella"
        Me.rb_calcola_resist.UseVisualStyleBackColor = False
        '
        'gb_calcola_resist
        '
        Me.gb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_resist.Controls.Add(Me.cb_bmin_a)
        Me.gb_calcola_resist.Controls.Add(Me.Label2)
        Me.gb_calcola_resist.Controls.Add(Me.Label9)
        Me.gb_calcola_resist.Controls.Add(Me.txt_rminuti)
        Me.gb_calcola_resist.Controls.Add(Me.bt_calcola_res)
        Me.gb_calcola_resist.Location = New System.Drawing.Point(12, 369)
        Me.gb_calcola_resist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Name = "gb_calcola_resist"
        Me.gb_calcola_resist.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Size = New System.Drawing.Size(256, 86)
        Me.gb_calcola_resist.TabIndex = 29
        Me.gb_calcola_resist.TabStop = False
        '
        'cb_bmin_a
        '
        Me.cb_bmin_a.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_bmin_a.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_bmin_a.FormattingEnabled = True
        Me.cb_bmin_a.Location = New System.Drawing.Point(64, 22)
        Me.cb_bmin_a.Name = "cb_bmin_a"
        Me.cb_bmin_a.Size = New System.Drawing.Size(85, 23)
        Me.cb_bmin_a.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(11, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 15)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "bmin/a"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Purple
        Me.Label9.Location = New System.Drawing.Point(11, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(147, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "La resistanza ricavata"
        '
        'txt_rminuti
        '
        Me.txt_rminuti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_rminuti.Location = New System.Drawing.Point(164, 54)
        Me.txt_rminuti.Name = "txt_rminuti"
        Me.txt_rminuti.ReadOnly = True
        Me.txt_rminuti.Size = New System.Drawing.Size(80, 21)
        Me.txt_rminuti.TabIndex = 8
        '
        'bt_calcola_res
        '
        Me.bt_calcola_res.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola_res.Image = CType(resources.GetObject("bt_calcola_res.Image"), System.Drawing.Image)
        Me.bt_calcola_res.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola_res.Location = New System.Drawing.Point(164, 21)
        Me.bt_calcola_res.Name = "bt_calcola_res"
        Me.bt_calcola_res.Size = New System.Drawing.Size(80, 25)
        Me.bt_calcola_res.TabIndex = 4
        Me.bt_calcola_res.Text = "Calcola"
        Me.bt_calcola_res.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola_res.UseVisualStyleBackColor = True
        '
        'gb_calcola_dimensioni
        '
        Me.gb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_dimensioni.Controls.Add(Me.cb_bmin_a_ricav)
        Me.gb_calcola_dimensioni.Controls.Add(Me.cb_rminuti)
        Me.gb_calcola_dimensioni.Controls.Add(Me.bt_calcola_dim)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label10)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label7)
        Me.gb_calcola_dimensioni.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_calcola_dimensioni.Location = New System.Drawing.Point(12, 459)
        Me.gb_calcola_dimensioni.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Name = "gb_calcola_dimensioni"
        Me.gb_calcola_dimensioni.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Size = New System.Drawing.Size(256, 86)
        Me.gb_calcola_dimensioni.TabIndex = 30
        Me.gb_calcola_dimensioni.TabStop = False
        '
        'cb_bmin_a_ricav
        '
        Me.cb_bmin_a_ricav.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_bmin_a_ricav.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_bmin_a_ricav.FormattingEnabled = True
        Me.cb_bmin_a_ricav.Location = New System.Drawing.Point(163, 53)
        Me.cb_bmin_a_ricav.Name = "cb_bmin_a_ricav"
        Me.cb_bmin_a_ricav.Size = New System.Drawing.Size(80, 23)
        Me.cb_bmin_a_ricav.TabIndex = 16
        '
        'cb_rminuti
        '
        Me.cb_rminuti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_rminuti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_rminuti.FormattingEnabled = True
        Me.cb_rminuti.Location = New System.Drawing.Point(64, 23)
        Me.cb_rminuti.Name = "cb_rminuti"
        Me.cb_rminuti.Size = New System.Drawing.Size(85, 23)
        Me.cb_rminuti.TabIndex = 12
        '
        'bt_calcola_dim
        '
        Me.bt_calcola_dim.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola_dim.Image = CType(resources.GetObject("bt_calcola_dim.Image"), System.Drawing.Image)
        Me.bt_calcola_dim.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola_dim.Location = New System.Drawing.Point(163, 21)
        Me.bt_calcola_dim.Name = "bt_calcola_dim"
        Me.bt_calcola_dim.Size = New System.Drawing.Size(80, 25)
        Me.bt_calcola_dim.TabIndex = 11
        Me.bt_calcola_dim.Text = "Calcola"
        Me.bt_calcola_dim.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola_dim.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Purple
        Me.Label10.Location = New System.Drawing.Point(11, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(151, 16)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "I valori ricavati bmin/a"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 15)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Resist."
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.txt_fyd)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.txt_as)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.cb_tipoacc)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Purple
        Me.GroupBox5.Location = New System.Drawing.Point(228, 98)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(333, 85)
        Me.GroupBox5.TabIndex = 34
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Acciaio"
        '
        'txt_fyd
        '
        Me.txt_fyd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fyd.ForeColor = System.Drawing.Color.Black
        Me.txt_fyd.Location = New System.Drawing.Point(265, 19)
        Me.txt_fyd.Name = "txt_fyd"
        Me.txt_fyd.ReadOnly = True
        Me.txt_fyd.Size = New System.Drawing.Size(62, 22)
        Me.txt_fyd.TabIndex = 9
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(170, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 16)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "fyd [daN/cmq]"
        '
        'txt_as
        '
        Me.txt_as.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_as.ForeColor = System.Drawing.Color.Black
        Me.txt_as.Location = New System.Drawing.Point(103, 55)
        Me.txt_as.Name = "txt_as"
        Me.txt_as.Size = New System.Drawing.Size(56, 22)
        Me.txt_as.TabIndex = 5
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(8, 58)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(92, 16)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Area As [cmq]"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(8, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(32, 16)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "Tipo"
        '
        'cb_tipoacc
        '
        Me.cb_tipoacc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_tipoacc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_tipoacc.ForeColor = System.Drawing.Color.Black
        Me.cb_tipoacc.FormattingEnabled = True
        Me.cb_tipoacc.Location = New System.Drawing.Point(62, 17)
        Me.cb_tipoacc.Name = "cb_tipoacc"
        Me.cb_tipoacc.Size = New System.Drawing.Size(97, 24)
        Me.cb_tipoacc.TabIndex = 2
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.txt_fcd)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.txt_ac)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Controls.Add(Me.cb_classecls)
        Me.GroupBox6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.Purple
        Me.GroupBox6.Location = New System.Drawing.Point(228, 9)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(333, 85)
        Me.GroupBox6.TabIndex = 33
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Calcestruzzo"
        '
        'txt_fcd
        '
        Me.txt_fcd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fcd.ForeColor = System.Drawing.Color.Black
        Me.txt_fcd.Location = New System.Drawing.Point(265, 18)
        Me.txt_fcd.Name = "txt_fcd"
        Me.txt_fcd.ReadOnly = True
        Me.txt_fcd.Size = New System.Drawing.Size(62, 22)
        Me.txt_fcd.TabIndex = 7
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(170, 21)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(89, 16)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "fcd [daN/cmq]"
        '
        'txt_ac
        '
        Me.txt_ac.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ac.ForeColor = System.Drawing.Color.Black
        Me.txt_ac.Location = New System.Drawing.Point(103, 54)
        Me.txt_ac.Name = "txt_ac"
        Me.txt_ac.Size = New System.Drawing.Size(56, 22)
        Me.txt_ac.TabIndex = 5
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(8, 57)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(92, 16)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Area Ac [cmq]"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(8, 21)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(48, 16)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "Classe"
        '
        'cb_classecls
        '
        Me.cb_classecls.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_classecls.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_classecls.ForeColor = System.Drawing.Color.Black
        Me.cb_classecls.FormattingEnabled = True
        Me.cb_classecls.Location = New System.Drawing.Point(62, 18)
        Me.cb_classecls.Name = "cb_classecls"
        Me.cb_classecls.Size = New System.Drawing.Size(97, 24)
        Me.cb_classecls.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txt_omega_util)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txt_omega_calc)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Purple
        Me.GroupBox2.Location = New System.Drawing.Point(228, 276)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(333, 55)
        Me.GroupBox2.TabIndex = 35
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Calcolo rapporto meccanico di armatura"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Symbol", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(6, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 16)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "w"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Symbol", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(188, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "w"
        '
        'txt_omega_util
        '
        Me.txt_omega_util.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_omega_util.ForeColor = System.Drawing.Color.Black
        Me.txt_omega_util.Location = New System.Drawing.Point(265, 22)
        Me.txt_omega_util.Name = "txt_omega_util"
        Me.txt_omega_util.ReadOnly = True
        Me.txt_omega_util.Size = New System.Drawing.Size(56, 22)
        Me.txt_omega_util.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(193, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "  utilizzato"
        '
        'txt_omega_calc
        '
        Me.txt_omega_calc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_omega_calc.ForeColor = System.Drawing.Color.Black
        Me.txt_omega_calc.Location = New System.Drawing.Point(85, 22)
        Me.txt_omega_calc.Name = "txt_omega_calc"
        Me.txt_omega_calc.ReadOnly = True
        Me.txt_omega_calc.Size = New System.Drawing.Size(56, 22)
        Me.txt_omega_calc.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(11, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "  calcolato"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(291, 375)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(150, 170)
        Me.PictureBox1.TabIndex = 36
        Me.PictureBox1.TabStop = False
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(461, 476)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(100, 26)
        Me.Annulla.TabIndex = 62
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(461, 435)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(100, 26)
        Me.Conferma.TabIndex = 61
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Relazione
        '
        Me.Relazione.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Relazione.Image = CType(resources.GetObject("Relazione.Image"), System.Drawing.Image)
        Me.Relazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Relazione.Location = New System.Drawing.Point(461, 519)
        Me.Relazione.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Relazione.Name = "Relazione"
        Me.Relazione.Size = New System.Drawing.Size(100, 26)
        Me.Relazione.TabIndex = 63
        Me.Relazione.Text = "Relazione"
        Me.Relazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Relazione.UseVisualStyleBackColor = True
        '
        'txt_descri
        '
        Me.txt_descri.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descri.ForeColor = System.Drawing.Color.Black
        Me.txt_descri.Location = New System.Drawing.Point(123, 340)
        Me.txt_descri.Name = "txt_descri"
        Me.txt_descri.Size = New System.Drawing.Size(438, 22)
        Me.txt_descri.TabIndex = 68
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(9, 343)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 16)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "Descrizione caso"
        '
        'Err_Prov
        '
        Me.Err_Prov.ContainerControl = Me
        '
        'PilastriB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(575, 564)
        Me.Controls.Add(Me.txt_descri)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Relazione)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.rb_calcola_dimensioni)
        Me.Controls.Add(Me.rb_calcola_resist)
        Me.Controls.Add(Me.gb_calcola_resist)
        Me.Controls.Add(Me.gb_calcola_dimensioni)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PilastriB"
        Me.ShowInTaskbar = False
        Me.Text = "Pilastri - Calcolo secondo il Metodo B"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_calcola_resist.ResumeLayout(False)
        Me.gb_calcola_resist.PerformLayout()
        Me.gb_calcola_dimensioni.ResumeLayout(False)
        Me.gb_calcola_dimensioni.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

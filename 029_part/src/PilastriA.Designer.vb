Partial Class PilastriA
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PilastriA))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Calcola_fattore = New System.Windows.Forms.Button()
        Me.txt_mufiutilizzato = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_muficalcolato = New System.Windows.Forms.TextBox()
        Me.lb_muficalcolato = New System.Windows.Forms.Label()
        Me.txt_nfuoco = New System.Windows.Forms.TextBox()
        Me.lb_nfuoco = New System.Windows.Forms.Label()
        Me.txt_nresist = New System.Windows.Forms.TextBox()
        Me.lb_nresist = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rb_piulati = New System.Windows.Forms.RadioButton()
        Me.rb_solounlato = New System.Windows.Forms.RadioButton()
        Me.gb_calcola_resist = New System.Windows.Forms.GroupBox()
        Me.cb_bmin_a = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_rminuti_1 = New System.Windows.Forms.TextBox()
        Me.bt_calcola1 = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.gb_calcola_dimensioni = New System.Windows.Forms.GroupBox()
        Me.cb_bmin_a_ricav = New System.Windows.Forms.ComboBox()
        Me.cb_rminuti_1 = New System.Windows.Forms.ComboBox()
        Me.bt_calcola2 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rb_calcola_dimensioni = New System.Windows.Forms.RadioButton()
        Me.rb_calcola_resist = New System.Windows.Forms.RadioButton()
        Me.txt_rminuti = New System.Windows.Forms.TextBox()
        Me.bt_calcola = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txt_axis = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_bmin = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_lungh = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_largh = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txt_numbarre = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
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
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.barra = New System.Windows.Forms.Panel()
        Me.Err_Prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Relazione = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.Formula = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.RelazioneFormula = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Tabella = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.gb_calcola_resist.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_calcola_dimensioni.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(12, 13)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(150, 204)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Calcola_fattore)
        Me.GroupBox2.Controls.Add(Me.txt_mufiutilizzato)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.txt_muficalcolato)
        Me.GroupBox2.Controls.Add(Me.lb_muficalcolato)
        Me.GroupBox2.Controls.Add(Me.txt_nfuoco)
        Me.GroupBox2.Controls.Add(Me.lb_nfuoco)
        Me.GroupBox2.Controls.Add(Me.txt_nresist)
        Me.GroupBox2.Controls.Add(Me.lb_nresist)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Purple
        Me.GroupBox2.Location = New System.Drawing.Point(174, 65)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(331, 152)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Calcolo fattore di riduzione"
        '
        'Calcola_fattore
        '
        Me.Calcola_fattore.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Calcola_fattore.ForeColor = System.Drawing.Color.Black
        Me.Calcola_fattore.Image = CType(resources.GetObject("Calcola_fattore.Image"), System.Drawing.Image)
        Me.Calcola_fattore.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Calcola_fattore.Location = New System.Drawing.Point(10, 96)
        Me.Calcola_fattore.Name = "Calcola_fattore"
        Me.Calcola_fattore.Size = New System.Drawing.Size(80, 25)
        Me.Calcola_fattore.TabIndex = 8
        Me.Calcola_fattore.Text = "Calcola"
        Me.Calcola_fattore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Calcola_fattore.UseVisualStyleBackColor = True
        '
        'txt_mufiutilizzato
        '
        Me.txt_mufiutilizzato.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_mufiutilizzato.ForeColor = System.Drawing.Color.Black
        Me.txt_mufiutilizzato.Location = New System.Drawing.Point(241, 118)
        Me.txt_mufiutilizzato.Name = "txt_mufiutilizzato"
        Me.txt_mufiutilizzato.ReadOnly = True
        Me.txt_mufiutilizzato.Size = New System.Drawing.Size(74, 22)
        Me.txt_mufiutilizzato.TabIndex = 7
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(127, 121)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(105, 16)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "Fattore utilizzato"
        '
        'txt_muficalcolato
        '
        Me.txt_muficalcolato.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_muficalcolato.ForeColor = System.Drawing.Color.Black
        Me.txt_muficalcolato.Location = New System.Drawing.Point(241, 87)
        Me.txt_muficalcolato.Name = "txt_muficalcolato"
        Me.txt_muficalcolato.ReadOnly = True
        Me.txt_muficalcolato.Size = New System.Drawing.Size(74, 22)
        Me.txt_muficalcolato.TabIndex = 5
        '
        'lb_muficalcolato
        '
        Me.lb_muficalcolato.AutoSize = True
        Me.lb_muficalcolato.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_muficalcolato.ForeColor = System.Drawing.Color.Black
        Me.lb_muficalcolato.Location = New System.Drawing.Point(127, 90)
        Me.lb_muficalcolato.Name = "lb_muficalcolato"
        Me.lb_muficalcolato.Size = New System.Drawing.Size(105, 16)
        Me.lb_muficalcolato.TabIndex = 4
        Me.lb_muficalcolato.Text = "Fattore calcolato"
        '
        'txt_nfuoco
        '
        Me.txt_nfuoco.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_nfuoco.ForeColor = System.Drawing.Color.Black
        Me.txt_nfuoco.Location = New System.Drawing.Point(241, 23)
        Me.txt_nfuoco.Name = "txt_nfuoco"
        Me.txt_nfuoco.Size = New System.Drawing.Size(75, 22)
        Me.txt_nfuoco.TabIndex = 3
        '
        'lb_nfuoco
        '
        Me.lb_nfuoco.AutoSize = True
        Me.lb_nfuoco.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_nfuoco.ForeColor = System.Drawing.Color.Black
        Me.lb_nfuoco.Location = New System.Drawing.Point(7, 26)
        Me.lb_nfuoco.Name = "lb_nfuoco"
        Me.lb_nfuoco.Size = New System.Drawing.Size(229, 16)
        Me.lb_nfuoco.TabIndex = 2
        Me.lb_nfuoco.Text = "Carico in caso di incendio Ned,fi [daN]"
        '
        'txt_nresist
        '
        Me.txt_nresist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_nresist.ForeColor = System.Drawing.Color.Black
        Me.txt_nresist.Location = New System.Drawing.Point(241, 55)
        Me.txt_nresist.Name = "txt_nresist"
        Me.txt_nresist.Size = New System.Drawing.Size(74, 22)
        Me.txt_nresist.TabIndex = 1
        '
        'lb_nresist
        '
        Me.lb_nresist.AutoSize = True
        Me.lb_nresist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_nresist.ForeColor = System.Drawing.Color.Black
        Me.lb_nresist.Location = New System.Drawing.Point(7, 58)
        Me.lb_nresist.Name = "lb_nresist"
        Me.lb_nresist.Size = New System.Drawing.Size(230, 16)
        Me.lb_nresist.TabIndex = 0
        Me.lb_nresist.Text = "Resistenza a temp. normale Nrd [daN]"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.rb_piulati)
        Me.GroupBox3.Controls.Add(Me.rb_solounlato)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Purple
        Me.GroupBox3.Location = New System.Drawing.Point(173, 13)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(332, 50)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Applicazione dell'incendio"
        '
        'rb_piulati
        '
        Me.rb_piulati.AutoSize = True
        Me.rb_piulati.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_piulati.ForeColor = System.Drawing.Color.Black
        Me.rb_piulati.Location = New System.Drawing.Point(205, 20)
        Me.rb_piulati.Name = "rb_piulati"
        Me.rb_piulati.Size = New System.Drawing.Size(112, 20)
        Me.rb_piulati.TabIndex = 1
        Me.rb_piulati.TabStop = True
        Me.rb_piulati.Text = "Più lati esposti"
        Me.rb_piulati.UseVisualStyleBackColor = True
        '
        'rb_solounlato
        '
        Me.rb_solounlato.AutoSize = True
        Me.rb_solounlato.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_solounlato.ForeColor = System.Drawing.Color.Black
        Me.rb_solounlato.Location = New System.Drawing.Point(15, 20)
        Me.rb_solounlato.Name = "rb_solounlato"
        Me.rb_solounlato.Size = New System.Drawing.Size(117, 20)
        Me.rb_solounlato.TabIndex = 0
        Me.rb_solounlato.TabStop = True
        Me.rb_solounlato.Text = "Un lato esposto"
        Me.rb_solounlato.UseVisualStyleBackColor = True
        '
        'gb_calcola_resist
        '
        Me.gb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_resist.Controls.Add(Me.cb_bmin_a)
        Me.gb_calcola_resist.Controls.Add(Me.Label1)
        Me.gb_calcola_resist.Controls.Add(Me.Label9)
        Me.gb_calcola_resist.Controls.Add(Me.txt_rminuti_1)
        Me.gb_calcola_resist.Controls.Add(Me.bt_calcola1)
        Me.gb_calcola_resist.Location = New System.Drawing.Point(12, 223)
        Me.gb_calcola_resist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Name = "gb_calcola_resist"
        Me.gb_calcola_resist.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Size = New System.Drawing.Size(493, 55)
        Me.gb_calcola_resist.TabIndex = 4
        Me.gb_calcola_resist.TabStop = False
        '
        'cb_bmin_a
        '
        Me.cb_bmin_a.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_bmin_a.FormattingEnabled = True
        Me.cb_bmin_a.Location = New System.Drawing.Point(64, 22)
        Me.cb_bmin_a.Name = "cb_bmin_a"
        Me.cb_bmin_a.Size = New System.Drawing.Size(85, 24)
        Me.cb_bmin_a.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "bmin/a"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Purple
        Me.Label9.Location = New System.Drawing.Point(250, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(147, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "La resistanza ricavata"
        '
        'txt_rminuti_1
        '
        Me.txt_rminuti_1.Location = New System.Drawing.Point(403, 24)
        Me.txt_rminuti_1.Name = "txt_rminuti_1"
        Me.txt_rminuti_1.ReadOnly = True
        Me.txt_rminuti_1.Size = New System.Drawing.Size(74, 22)
        Me.txt_rminuti_1.TabIndex = 8
        '
        'bt_calcola1
        '
        Me.bt_calcola1.Image = CType(resources.GetObject("bt_calcola1.Image"), System.Drawing.Image)
        Me.bt_calcola1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola1.Location = New System.Drawing.Point(155, 21)
        Me.bt_calcola1.Name = "bt_calcola1"
        Me.bt_calcola1.Size = New System.Drawing.Size(80, 25)
        Me.bt_calcola1.TabIndex = 4
        Me.bt_calcola1.Text = "Calcola"
        Me.bt_calcola1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola1.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox2.Location = New System.Drawing.Point(13, 383)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(200, 150)
        Me.PictureBox2.TabIndex = 5
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox3.Location = New System.Drawing.Point(219, 383)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(203, 150)
        Me.PictureBox3.TabIndex = 6
        Me.PictureBox3.TabStop = False
        '
        'gb_calcola_dimensioni
        '
        Me.gb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_dimensioni.Controls.Add(Me.cb_bmin_a_ricav)
        Me.gb_calcola_dimensioni.Controls.Add(Me.cb_rminuti_1)
        Me.gb_calcola_dimensioni.Controls.Add(Me.bt_calcola2)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label10)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label7)
        Me.gb_calcola_dimensioni.Location = New System.Drawing.Point(12, 285)
        Me.gb_calcola_dimensioni.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Name = "gb_calcola_dimensioni"
        Me.gb_calcola_dimensioni.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Size = New System.Drawing.Size(493, 55)
        Me.gb_calcola_dimensioni.TabIndex = 7
        Me.gb_calcola_dimensioni.TabStop = False
        '
        'cb_bmin_a_ricav
        '
        Me.cb_bmin_a_ricav.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_bmin_a_ricav.FormattingEnabled = True
        Me.cb_bmin_a_ricav.Location = New System.Drawing.Point(402, 23)
        Me.cb_bmin_a_ricav.Name = "cb_bmin_a_ricav"
        Me.cb_bmin_a_ricav.Size = New System.Drawing.Size(75, 24)
        Me.cb_bmin_a_ricav.TabIndex = 16
        '
        'cb_rminuti_1
        '
        Me.cb_rminuti_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_rminuti_1.FormattingEnabled = True
        Me.cb_rminuti_1.Location = New System.Drawing.Point(64, 23)
        Me.cb_rminuti_1.Name = "cb_rminuti_1"
        Me.cb_rminuti_1.Size = New System.Drawing.Size(85, 24)
        Me.cb_rminuti_1.TabIndex = 12
        '
        'bt_calcola2
        '
        Me.bt_calcola2.Image = CType(resources.GetObject("bt_calcola2.Image"), System.Drawing.Image)
        Me.bt_calcola2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola2.Location = New System.Drawing.Point(155, 22)
        Me.bt_calcola2.Name = "bt_calcola2"
        Me.bt_calcola2.Size = New System.Drawing.Size(80, 25)
        Me.bt_calcola2.TabIndex = 11
        Me.bt_calcola2.Text = "Calcola"
        Me.bt_calcola2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola2.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Purple
        Me.Label10.Location = New System.Drawing.Point(250, 27)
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
        Me.Label7.Size = New System.Drawing.Size(49, 16)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Resist."
        '
        'rb_calcola_dimensioni
        '
        Me.rb_calcola_dimensioni.AutoSize = True
        Me.rb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_dimensioni.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_dimensioni.ForeColor = System.Drawing.Color.Purple
        Me.rb_calcola_dimensioni.Location = New System.Drawing.Point(23, 283)
        Me.rb_calcola_dimensioni.Name = "rb_calcola_dimensioni"
        Me.rb_calcola_dimensioni.Size = New System.Drawing.Size(227, 20)
        Me.rb_calcola_dimensioni.TabIndex = 9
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
        Me.rb_calcola_resist.Location = New System.Drawing.Point(24, 220)
        Me.rb_calcola_resist.Name = "rb_calcola_resist"
        Me.rb_calcola_resist.Size = New System.Drawing.Size(217, 20)
        Me.rb_calcola_resist.TabIndex = 8
        Me.rb_calcola_resist.TabStop = True
        Me.rb_calcola_resist.Text = "Calcola resistenza con tabella"
        Me.rb_calcola_resist.UseVisualStyleBackColor = False
        '
        'txt_rminuti
        '
        Me.txt_rminuti.Location = New System.Drawing.Point(201, 478)
        Me.txt_rminuti.Name = "txt_rminuti"
        Me.txt_rminuti.ReadOnly = True
        Me.txt_rminuti.Size = New System.Drawing.Size(71, 22)
        Me.txt_rminuti.TabIndex = 20
        '
        'bt_calcola
        '
        Me.bt_calcola.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola.ForeColor = System.Drawing.Color.Black
        Me.bt_calcola.Image = CType(resources.GetObject("bt_calcola.Image"), System.Drawing.Image)
        Me.bt_calcola.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola.Location = New System.Drawing.Point(20, 477)
        Me.bt_calcola.Name = "bt_calcola"
        Me.bt_calcola.Size = New System.Drawing.Size(80, 25)
        Me.bt_calcola.TabIndex = 18
        Me.bt_calcola.Text = "Calcola"
        Me.bt_calcola.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.txt_axis)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.txt_bmin)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txt_lungh)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.txt_largh)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Purple
        Me.GroupBox4.Location = New System.Drawing.Point(9, 280)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(277, 174)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Dimensioni pilastro [mm]"
        '
        'txt_axis
        '
        Me.txt_axis.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_axis.ForeColor = System.Drawing.Color.Black
        Me.txt_axis.Location = New System.Drawing.Point(210, 138)
        Me.txt_axis.Name = "txt_axis"
        Me.txt_axis.Size = New System.Drawing.Size(53, 22)
        Me.txt_axis.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(8, 141)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(197, 16)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "a = dist. assiale delle barre long."
        '
        'txt_bmin
        '
        Me.txt_bmin.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_bmin.ForeColor = System.Drawing.Color.Black
        Me.txt_bmin.Location = New System.Drawing.Point(210, 101)
        Me.txt_bmin.Name = "txt_bmin"
        Me.txt_bmin.Size = New System.Drawing.Size(53, 22)
        Me.txt_bmin.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(8, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(187, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "b = lato minore rett. o diametro"
        '
        'txt_lungh
        '
        Me.txt_lungh.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_lungh.ForeColor = System.Drawing.Color.Black
        Me.txt_lungh.Location = New System.Drawing.Point(210, 27)
        Me.txt_lungh.Name = "txt_lungh"
        Me.txt_lungh.Size = New System.Drawing.Size(53, 22)
        Me.txt_lungh.TabIndex = 9
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(8, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(201, 16)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "h = lato maggiore rett. o diametro"
        '
        'txt_largh
        '
        Me.txt_largh.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_largh.ForeColor = System.Drawing.Color.Black
        Me.txt_largh.Location = New System.Drawing.Point(210, 63)
        Me.txt_largh.Name = "txt_largh"
        Me.txt_largh.Size = New System.Drawing.Size(53, 22)
        Me.txt_largh.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(8, 30)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(201, 16)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "lofi = lungh. in condiz. di incendio"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.txt_numbarre)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.txt_fyd)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.txt_as)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.cb_tipoacc)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Purple
        Me.GroupBox5.Location = New System.Drawing.Point(9, 134)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(277, 132)
        Me.GroupBox5.TabIndex = 16
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Acciaio"
        '
        'txt_numbarre
        '
        Me.txt_numbarre.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_numbarre.ForeColor = System.Drawing.Color.Black
        Me.txt_numbarre.Location = New System.Drawing.Point(103, 92)
        Me.txt_numbarre.Name = "txt_numbarre"
        Me.txt_numbarre.Size = New System.Drawing.Size(56, 22)
        Me.txt_numbarre.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Numero barre"
        '
        'txt_fyd
        '
        Me.txt_fyd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fyd.ForeColor = System.Drawing.Color.Black
        Me.txt_fyd.Location = New System.Drawing.Point(182, 39)
        Me.txt_fyd.Name = "txt_fyd"
        Me.txt_fyd.ReadOnly = True
        Me.txt_fyd.Size = New System.Drawing.Size(81, 22)
        Me.txt_fyd.TabIndex = 9
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(179, 20)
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
        Me.GroupBox6.Location = New System.Drawing.Point(9, 29)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(277, 89)
        Me.GroupBox6.TabIndex = 15
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Calcestruzzo"
        '
        'txt_fcd
        '
        Me.txt_fcd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fcd.ForeColor = System.Drawing.Color.Black
        Me.txt_fcd.Location = New System.Drawing.Point(182, 40)
        Me.txt_fcd.Name = "txt_fcd"
        Me.txt_fcd.ReadOnly = True
        Me.txt_fcd.Size = New System.Drawing.Size(81, 22)
        Me.txt_fcd.TabIndex = 7
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(179, 21)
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
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.GroupBox5)
        Me.GroupBox7.Controls.Add(Me.txt_rminuti)
        Me.GroupBox7.Controls.Add(Me.GroupBox6)
        Me.GroupBox7.Controls.Add(Me.Label12)
        Me.GroupBox7.Controls.Add(Me.GroupBox4)
        Me.GroupBox7.Controls.Add(Me.bt_calcola)
        Me.GroupBox7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.ForeColor = System.Drawing.Color.Purple
        Me.GroupBox7.Location = New System.Drawing.Point(539, 13)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(297, 520)
        Me.GroupBox7.TabIndex = 22
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Richiesta dati aggiuntivi"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.Color.Purple
        Me.Label12.Location = New System.Drawing.Point(119, 481)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 16)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Resistenza"
        '
        'barra
        '
        Me.barra.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.barra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.barra.Location = New System.Drawing.Point(517, 13)
        Me.barra.Name = "barra"
        Me.barra.Size = New System.Drawing.Size(10, 521)
        Me.barra.TabIndex = 23
        '
        'Err_Prov
        '
        Me.Err_Prov.ContainerControl = Me
        '
        'Relazione
        '
        Me.Relazione.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Relazione.Image = CType(resources.GetObject("Relazione.Image"), System.Drawing.Image)
        Me.Relazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Relazione.Location = New System.Drawing.Point(173, 540)
        Me.Relazione.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Relazione.Name = "Relazione"
        Me.Relazione.Size = New System.Drawing.Size(100, 26)
        Me.Relazione.TabIndex = 29
        Me.Relazione.Text = "Rel. tabella"
        Me.Relazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Relazione.UseVisualStyleBackColor = True
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(399, 540)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(100, 26)
        Me.Annulla.TabIndex = 60
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(286, 540)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(100, 26)
        Me.Conferma.TabIndex = 59
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Formula
        '
        Me.Formula.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Formula.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Formula.Image = CType(resources.GetObject("Formula.Image"), System.Drawing.Image)
        Me.Formula.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Formula.Location = New System.Drawing.Point(428, 433)
        Me.Formula.Name = "Formula"
        Me.Formula.Size = New System.Drawing.Size(78, 57)
        Me.Formula.TabIndex = 61
        Me.Formula.Text = "Calcola R" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "con" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "la formula"
        Me.Formula.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Formula.UseVisualStyleBackColor = False
        '
        'RelazioneFormula
        '
        Me.RelazioneFormula.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.RelazioneFormula.Image = CType(resources.GetObject("RelazioneFormula.Image"), System.Drawing.Image)
        Me.RelazioneFormula.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.RelazioneFormula.Location = New System.Drawing.Point(12, 541)
        Me.RelazioneFormula.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RelazioneFormula.Name = "RelazioneFormula"
        Me.RelazioneFormula.Size = New System.Drawing.Size(100, 26)
        Me.RelazioneFormula.TabIndex = 62
        Me.RelazioneFormula.Text = "Rel. formula"
        Me.RelazioneFormula.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RelazioneFormula.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Black
        Me.TextBox1.Location = New System.Drawing.Point(137, 351)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(352, 22)
        Me.TextBox1.TabIndex = 64
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(23, 354)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 16)
        Me.Label5.TabIndex = 63
        Me.Label5.Text = "Descrizione caso"
        '
        'Tabella
        '
        Me.Tabella.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Tabella.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tabella.Image = CType(resources.GetObject("Tabella.Image"), System.Drawing.Image)
        Me.Tabella.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Tabella.Location = New System.Drawing.Point(427, 377)
        Me.Tabella.Name = "Tabella"
        Me.Tabella.Size = New System.Drawing.Size(78, 57)
        Me.Tabella.TabIndex = 65
        Me.Tabella.Text = "Ricava i" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "valori" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "da tabella"
        Me.Tabella.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Tabella.UseVisualStyleBackColor = False
        '
        'PilastriA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(849, 578)
        Me.Controls.Add(Me.Tabella)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.RelazioneFormula)
        Me.Controls.Add(Me.Formula)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.Relazione)
        Me.Controls.Add(Me.barra)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.rb_calcola_dimensioni)
        Me.Controls.Add(Me.rb_calcola_resist)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.gb_calcola_resist)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.gb_calcola_dimensioni)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PilastriA"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Pilastri - Calcolo secondo il Metodo A"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.gb_calcola_resist.ResumeLayout(False)
        Me.gb_calcola_resist.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_calcola_dimensioni.ResumeLayout(False)
        Me.gb_calcola_dimensioni.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

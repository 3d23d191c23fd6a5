<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MuriPortanti
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MuriPortanti))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rb_duelati = New System.Windows.Forms.RadioButton()
        Me.rb_solounlato = New System.Windows.Forms.RadioButton()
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
        Me.rb_calcola_resist = New System.Windows.Forms.RadioButton()
        Me.gb_calcola_resist = New System.Windows.Forms.GroupBox()
        Me.cb_smin_a = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_rminuti = New System.Windows.Forms.TextBox()
        Me.bt_calcola1 = New System.Windows.Forms.Button()
        Me.rb_calcola_dimensioni = New System.Windows.Forms.RadioButton()
        Me.gb_calcola_dimensioni = New System.Windows.Forms.GroupBox()
        Me.txt_smin_a = New System.Windows.Forms.TextBox()
        Me.cb_rminuti = New System.Windows.Forms.ComboBox()
        Me.bt_calcola2 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.Relazione = New System.Windows.Forms.Button()
        Me.Err_Prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.txt_descri = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gb_calcola_resist.SuspendLayout()
        Me.gb_calcola_dimensioni.SuspendLayout()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(365, 26)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(262, 480)
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Yellow
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(14, 232)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(330, 5)
        Me.Panel1.TabIndex = 17
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.rb_duelati)
        Me.GroupBox3.Controls.Add(Me.rb_solounlato)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.OrangeRed
        Me.GroupBox3.Location = New System.Drawing.Point(14, 174)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(331, 50)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Applicazione dell'incendio"
        '
        'rb_duelati
        '
        Me.rb_duelati.AutoSize = True
        Me.rb_duelati.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_duelati.ForeColor = System.Drawing.Color.Black
        Me.rb_duelati.Location = New System.Drawing.Point(203, 20)
        Me.rb_duelati.Name = "rb_duelati"
        Me.rb_duelati.Size = New System.Drawing.Size(116, 20)
        Me.rb_duelati.TabIndex = 1
        Me.rb_duelati.TabStop = True
        Me.rb_duelati.Text = "Due lati esposti"
        Me.rb_duelati.UseVisualStyleBackColor = True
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
        Me.GroupBox2.ForeColor = System.Drawing.Color.OrangeRed
        Me.GroupBox2.Location = New System.Drawing.Point(14, 19)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(331, 152)
        Me.GroupBox2.TabIndex = 21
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
        'rb_calcola_resist
        '
        Me.rb_calcola_resist.AutoSize = True
        Me.rb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_resist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_resist.ForeColor = System.Drawing.Color.OrangeRed
        Me.rb_calcola_resist.Location = New System.Drawing.Point(26, 283)
        Me.rb_calcola_resist.Name = "rb_calcola_resist"
        Me.rb_calcola_resist.Size = New System.Drawing.Size(217, 20)
        Me.rb_calcola_resist.TabIndex = 23
        Me.rb_calcola_resist.TabStop = True
        Me.rb_calcola_resist.Text = "Calcola resistenza con tabella"
        Me.rb_calcola_resist.UseVisualStyleBackColor = False
        '
        'gb_calcola_resist
        '
        Me.gb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_resist.Controls.Add(Me.cb_smin_a)
        Me.gb_calcola_resist.Controls.Add(Me.Label1)
        Me.gb_calcola_resist.Controls.Add(Me.Label9)
        Me.gb_calcola_resist.Controls.Add(Me.txt_rminuti)
        Me.gb_calcola_resist.Controls.Add(Me.bt_calcola1)
        Me.gb_calcola_resist.Location = New System.Drawing.Point(14, 286)
        Me.gb_calcola_resist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Name = "gb_calcola_resist"
        Me.gb_calcola_resist.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Size = New System.Drawing.Size(331, 90)
        Me.gb_calcola_resist.TabIndex = 22
        Me.gb_calcola_resist.TabStop = False
        '
        'cb_smin_a
        '
        Me.cb_smin_a.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_smin_a.FormattingEnabled = True
        Me.cb_smin_a.Location = New System.Drawing.Point(64, 23)
        Me.cb_smin_a.Name = "cb_smin_a"
        Me.cb_smin_a.Size = New System.Drawing.Size(119, 24)
        Me.cb_smin_a.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "smin/a"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label9.Location = New System.Drawing.Point(12, 61)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(147, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "La resistanza ricavata"
        '
        'txt_rminuti
        '
        Me.txt_rminuti.Location = New System.Drawing.Point(165, 59)
        Me.txt_rminuti.Name = "txt_rminuti"
        Me.txt_rminuti.ReadOnly = True
        Me.txt_rminuti.Size = New System.Drawing.Size(98, 22)
        Me.txt_rminuti.TabIndex = 8
        '
        'bt_calcola1
        '
        Me.bt_calcola1.Image = CType(resources.GetObject("bt_calcola1.Image"), System.Drawing.Image)
        Me.bt_calcola1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola1.Location = New System.Drawing.Point(235, 24)
        Me.bt_calcola1.Name = "bt_calcola1"
        Me.bt_calcola1.Size = New System.Drawing.Size(80, 25)
        Me.bt_calcola1.TabIndex = 4
        Me.bt_calcola1.Text = "Calcola"
        Me.bt_calcola1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola1.UseVisualStyleBackColor = True
        '
        'rb_calcola_dimensioni
        '
        Me.rb_calcola_dimensioni.AutoSize = True
        Me.rb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_dimensioni.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_dimensioni.ForeColor = System.Drawing.Color.OrangeRed
        Me.rb_calcola_dimensioni.Location = New System.Drawing.Point(26, 379)
        Me.rb_calcola_dimensioni.Name = "rb_calcola_dimensioni"
        Me.rb_calcola_dimensioni.Size = New System.Drawing.Size(227, 20)
        Me.rb_calcola_dimensioni.TabIndex = 25
        Me.rb_calcola_dimensioni.TabStop = True
        Me.rb_calcola_dimensioni.Text = "Calcola dimensioni  con tabella"
        Me.rb_calcola_dimensioni.UseVisualStyleBackColor = False
        '
        'gb_calcola_dimensioni
        '
        Me.gb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_dimensioni.Controls.Add(Me.txt_smin_a)
        Me.gb_calcola_dimensioni.Controls.Add(Me.cb_rminuti)
        Me.gb_calcola_dimensioni.Controls.Add(Me.bt_calcola2)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label10)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label7)
        Me.gb_calcola_dimensioni.Location = New System.Drawing.Point(15, 381)
        Me.gb_calcola_dimensioni.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Name = "gb_calcola_dimensioni"
        Me.gb_calcola_dimensioni.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Size = New System.Drawing.Size(330, 90)
        Me.gb_calcola_dimensioni.TabIndex = 24
        Me.gb_calcola_dimensioni.TabStop = False
        '
        'txt_smin_a
        '
        Me.txt_smin_a.Location = New System.Drawing.Point(164, 58)
        Me.txt_smin_a.Name = "txt_smin_a"
        Me.txt_smin_a.ReadOnly = True
        Me.txt_smin_a.Size = New System.Drawing.Size(98, 22)
        Me.txt_smin_a.TabIndex = 13
        '
        'cb_rminuti
        '
        Me.cb_rminuti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_rminuti.FormattingEnabled = True
        Me.cb_rminuti.Location = New System.Drawing.Point(46, 26)
        Me.cb_rminuti.Name = "cb_rminuti"
        Me.cb_rminuti.Size = New System.Drawing.Size(85, 24)
        Me.cb_rminuti.TabIndex = 12
        '
        'bt_calcola2
        '
        Me.bt_calcola2.Image = CType(resources.GetObject("bt_calcola2.Image"), System.Drawing.Image)
        Me.bt_calcola2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola2.Location = New System.Drawing.Point(234, 26)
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
        Me.Label10.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label10.Location = New System.Drawing.Point(12, 61)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(149, 16)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "I valori ricavati smin/a"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 16)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "REI"
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(246, 480)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(100, 26)
        Me.Annulla.TabIndex = 63
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(130, 480)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(100, 26)
        Me.Conferma.TabIndex = 62
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Relazione
        '
        Me.Relazione.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Relazione.Image = CType(resources.GetObject("Relazione.Image"), System.Drawing.Image)
        Me.Relazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Relazione.Location = New System.Drawing.Point(15, 480)
        Me.Relazione.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Relazione.Name = "Relazione"
        Me.Relazione.Size = New System.Drawing.Size(100, 26)
        Me.Relazione.TabIndex = 61
        Me.Relazione.Text = "    Relazione"
        Me.Relazione.UseVisualStyleBackColor = True
        '
        'Err_Prov
        '
        Me.Err_Prov.ContainerControl = Me
        '
        'txt_descri
        '
        Me.txt_descri.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descri.ForeColor = System.Drawing.Color.Black
        Me.txt_descri.Location = New System.Drawing.Point(125, 245)
        Me.txt_descri.Name = "txt_descri"
        Me.txt_descri.Size = New System.Drawing.Size(219, 22)
        Me.txt_descri.TabIndex = 70
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(11, 248)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 16)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "Descrizione caso"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Yellow
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Location = New System.Drawing.Point(14, 276)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(330, 5)
        Me.Panel2.TabIndex = 71
        '
        'MuriPortanti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(648, 530)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.txt_descri)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.Relazione)
        Me.Controls.Add(Me.rb_calcola_dimensioni)
        Me.Controls.Add(Me.gb_calcola_dimensioni)
        Me.Controls.Add(Me.rb_calcola_resist)
        Me.Controls.Add(Me.gb_calcola_resist)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MuriPortanti"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Muri Portanti"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gb_calcola_resist.ResumeLayout(False)
        Me.gb_calcola_resist.PerformLayout()
        Me.gb_calcola_dimensioni.ResumeLayout(False)
        Me.gb_calcola_dimensioni.PerformLayout()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_duelati As System.Windows.Forms.RadioButton
    Friend WithEvents rb_solounlato As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Calcola_fattore As System.Windows.Forms.Button
    Friend WithEvents txt_mufiutilizzato As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_muficalcolato As System.Windows.Forms.TextBox
    Friend WithEvents lb_muficalcolato As System.Windows.Forms.Label
    Friend WithEvents txt_nfuoco As System.Windows.Forms.TextBox
    Friend WithEvents lb_nfuoco As System.Windows.Forms.Label
    Friend WithEvents txt_nresist As System.Windows.Forms.TextBox
    Friend WithEvents lb_nresist As System.Windows.Forms.Label
    Friend WithEvents rb_calcola_resist As System.Windows.Forms.RadioButton
    Friend WithEvents gb_calcola_resist As System.Windows.Forms.GroupBox
    Friend WithEvents cb_smin_a As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_rminuti As System.Windows.Forms.TextBox
    Friend WithEvents bt_calcola1 As System.Windows.Forms.Button
    Friend WithEvents rb_calcola_dimensioni As System.Windows.Forms.RadioButton
    Friend WithEvents gb_calcola_dimensioni As System.Windows.Forms.GroupBox
    Friend WithEvents cb_rminuti As System.Windows.Forms.ComboBox
    Friend WithEvents bt_calcola2 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents Relazione As System.Windows.Forms.Button
    Friend WithEvents Err_Prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents txt_descri As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txt_smin_a As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class

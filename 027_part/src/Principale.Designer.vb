Partial Class Principale
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata mediante Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principale))
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.b_elimina = New MideVan.CtrTastoTondo()
        Me.b_aggiungi = New MideVan.CtrTastoTondo()
        Me.pannello = New System.Windows.Forms.TabControl()
        Me.Tab_CarNom = New System.Windows.Forms.TabPage()
        Me.bt_maunale1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.b_calcola = New MideVan.CtrTastoTondo()
        Me.txt_cariconom = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gri_combustibili = New MideVan.CtrGriStringhe()
        Me.num_superficie = New MideVan.CtrNumero()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Tab_delta1 = New System.Windows.Forms.TabPage()
        Me.rb_a6 = New System.Windows.Forms.RadioButton()
        Me.rb_a5 = New System.Windows.Forms.RadioButton()
        Me.rb_a4 = New System.Windows.Forms.RadioButton()
        Me.rb_a3 = New System.Windows.Forms.RadioButton()
        Me.rb_a2 = New System.Windows.Forms.RadioButton()
        Me.rb_a1 = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Tab_delta2 = New System.Windows.Forms.TabPage()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rb_classe3 = New System.Windows.Forms.RadioButton()
        Me.rb_classe2 = New System.Windows.Forms.RadioButton()
        Me.rb_classe1 = New System.Windows.Forms.RadioButton()
        Me.Tab_delta3 = New System.Windows.Forms.TabPage()
        Me.cb_nessuno = New System.Windows.Forms.CheckBox()
        Me.cb_n9 = New System.Windows.Forms.CheckBox()
        Me.cb_n8 = New System.Windows.Forms.CheckBox()
        Me.pn_n6n7 = New System.Windows.Forms.Panel()
        Me.rb_n7 = New System.Windows.Forms.RadioButton()
        Me.rb_n6 = New System.Windows.Forms.RadioButton()
        Me.cb_idrica = New System.Windows.Forms.CheckBox()
        Me.cb_n5 = New System.Windows.Forms.CheckBox()
        Me.cb_n4 = New System.Windows.Forms.CheckBox()
        Me.cb_n3 = New System.Windows.Forms.CheckBox()
        Me.pn_n1n2 = New System.Windows.Forms.Panel()
        Me.rb_n2 = New System.Windows.Forms.RadioButton()
        Me.rb_n1 = New System.Windows.Forms.RadioButton()
        Me.cb_estinz = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Tab_livelli = New System.Windows.Forms.TabPage()
        Me.lb_liv5 = New System.Windows.Forms.Label()
        Me.lb_liv4 = New System.Windows.Forms.Label()
        Me.lb_liv3 = New System.Windows.Forms.Label()
        Me.lb_liv2 = New System.Windows.Forms.Label()
        Me.lb_liv1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rb_liv5 = New System.Windows.Forms.RadioButton()
        Me.rb_liv4 = New System.Windows.Forms.RadioButton()
        Me.rb_liv3 = New System.Windows.Forms.RadioButton()
        Me.rb_liv2 = New System.Windows.Forms.RadioButton()
        Me.rb_liv1 = New System.Windows.Forms.RadioButton()
        Me.Tab_risultati = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lb_risultato_cl3 = New System.Windows.Forms.Label()
        Me.lb_risul_valore = New System.Windows.Forms.Label()
        Me.lb_risul_carico = New System.Windows.Forms.Label()
        Me.lb_risultato = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuovoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaConNomeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreaRelazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChiudiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualeUntenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContattiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalcolatriceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvioFilePerAssistenzaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsb_nuovo = New System.Windows.Forms.ToolStripButton()
        Me.tsb_apri = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salva = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Annulla = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_crearelazione = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_manuale = New System.Windows.Forms.ToolStripButton()
        Me.tsb_contatti = New System.Windows.Forms.ToolStripButton()
        Me.Calcolatrice = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sb_pan1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sb_pan2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lb_carico = New System.Windows.Forms.Label()
        Me.lb_carico_ped = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lb_carnom = New System.Windows.Forms.Label()
        Me.lb_carnom_ped = New System.Windows.Forms.Label()
        Me.lb_delta1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lb_delta1_ped = New System.Windows.Forms.Label()
        Me.lb_delta2_ped = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lb_delta2 = New System.Windows.Forms.Label()
        Me.lb_deltan_ped = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lb_deltan = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pannello.SuspendLayout()
        Me.Tab_CarNom.SuspendLayout()
        Me.Tab_delta1.SuspendLayout()
        Me.Tab_delta2.SuspendLayout()
        Me.Tab_delta3.SuspendLayout()
        Me.pn_n6n7.SuspendLayout()
        Me.pn_n1n2.SuspendLayout()
        Me.Tab_livelli.SuspendLayout()
        Me.Tab_risultati.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'b_elimina
        '
        Me.b_elimina.AltezzaSmussatura = 2
        Me.b_elimina.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.b_elimina.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.b_elimina.Cupola = True
        Me.b_elimina.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_elimina.Location = New System.Drawing.Point(497, 258)
        Me.b_elimina.Name = "b_elimina"
        Me.b_elimina.Nicchia = 0
        Me.b_elimina.ProfonditaSmussatura = 2
        Me.b_elimina.Size = New System.Drawing.Size(78, 30)
        Me.b_elimina.TabIndex = 135
        Me.b_elimina.Text = "Elimina"
        Me.ToolTip1.SetToolTip(Me.b_elimina, "Elimina un  combustibile" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dall'elenco")
        Me.b_elimina.UseVisualStyleBackColor = False
        '
        'b_aggiungi
        '
        Me.b_aggiungi.AltezzaSmussatura = 2
        Me.b_aggiungi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.b_aggiungi.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.b_aggiungi.Cupola = True
        Me.b_aggiungi.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_aggiungi.Location = New System.Drawing.Point(406, 258)
        Me.b_aggiungi.Name = "b_aggiungi"
        Me.b_aggiungi.Nicchia = 0
        Me.b_aggiungi.ProfonditaSmussatura = 2
        Me.b_aggiungi.Size = New System.Drawing.Size(78, 30)
        Me.b_aggiungi.TabIndex = 134
        Me.b_aggiungi.Text = "Aggiungi"
        Me.ToolTip1.SetToolTip(Me.b_aggiungi, "Aggiunge un combustibile" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "nell'elenco")
        Me.b_aggiungi.UseVisualStyleBackColor = False
        '
        'pannello
        '
        Me.pannello.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pannello.Controls.Add(Me.Tab_CarNom)
        Me.pannello.Controls.Add(Me.Tab_delta1)
        Me.pannello.Controls.Add(Me.Tab_delta2)
        Me.pannello.Controls.Add(Me.Tab_delta3)
        Me.pannello.Controls.Add(Me.Tab_livelli)
        Me.pannello.Controls.Add(Me.Tab_risultati)
        Me.pannello.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pannello.ImageList = Me.ImageList1
        Me.pannello.Location = New System.Drawing.Point(31, 82)
        Me.pannello.Multiline = True
        Me.pannello.Name = "pannello"
        Me.pannello.SelectedIndex = 0
        Me.pannello.Size = New System.Drawing.Size(640, 370)
        Me.pannello.TabIndex = 136
        '
        'Tab_CarNom
        '
        Me.Tab_CarNom.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Tab_CarNom.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Tab_CarNom.Controls.Add(Me.bt_maunale1)
        Me.Tab_CarNom.Controls.Add(Me.Label4)
        Me.Tab_CarNom.Controls.Add(Me.Label13)
        Me.Tab_CarNom.Controls.Add(Me.b_calcola)
        Me.Tab_CarNom.Controls.Add(Me.txt_cariconom)
        Me.Tab_CarNom.Controls.Add(Me.Label2)
        Me.Tab_CarNom.Controls.Add(Me.gri_combustibili)
        Me.Tab_CarNom.Controls.Add(Me.b_elimina)
        Me.Tab_CarNom.Controls.Add(Me.num_superficie)
        Me.Tab_CarNom.Controls.Add(Me.b_aggiungi)
        Me.Tab_CarNom.Controls.Add(Me.Label1)
        Me.Tab_CarNom.ImageIndex = 3
        Me.Tab_CarNom.Location = New System.Drawing.Point(4, 25)
        Me.Tab_CarNom.Name = "Tab_CarNom"
        Me.Tab_CarNom.Size = New System.Drawing.Size(632, 341)
        Me.Tab_CarNom.TabIndex = 0
        Me.Tab_CarNom.Text = "Carico nominale"
        '
        'bt_maunale1
        '
        Me.bt_maunale1.BackgroundImage = CType(resources.GetObject("bt_maunale1.BackgroundImage"), System.Drawing.Image)
        Me.bt_maunale1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.bt_maunale1.Location = New System.Drawing.Point(497, 302)
        Me.bt_maunale1.Name = "bt_maunale1"
        Me.bt_maunale1.Size = New System.Drawing.Size(25, 25)
        Me.bt_maunale1.TabIndex = 141
        Me.ToolTip1.SetToolTip(Me.bt_maunale1, "Visualizza manuale")
        Me.bt_maunale1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(118, 236)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(397, 11)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Cliccare due volte sulla cella o cliccare il triangolino in alto a destra nella ce" & _
            "lla stessa"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label13.Location = New System.Drawing.Point(27, 31)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(376, 18)
        Me.Label13.TabIndex = 139
        Me.Label13.Text = "COMBUSTIBILI PRESENTI NEL COMPARTIMENTO:"
        '
        'b_calcola
        '
        Me.b_calcola.AltezzaSmussatura = 2
        Me.b_calcola.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.b_calcola.BackColor = System.Drawing.Color.DarkCyan
        Me.b_calcola.Cupola = True
        Me.b_calcola.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_calcola.ForeColor = System.Drawing.Color.Black
        Me.b_calcola.Location = New System.Drawing.Point(406, 298)
        Me.b_calcola.Name = "b_calcola"
        Me.b_calcola.Nicchia = 0
        Me.b_calcola.ProfonditaSmussatura = 2
        Me.b_calcola.Size = New System.Drawing.Size(78, 30)
        Me.b_calcola.TabIndex = 138
        Me.b_calcola.Text = " Calcola"
        Me.ToolTip1.SetToolTip(Me.b_calcola, "Calcola il valore nominale" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "del carico di incendio")
        Me.b_calcola.UseVisualStyleBackColor = False
        '
        'txt_cariconom
        '
        Me.txt_cariconom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_cariconom.Location = New System.Drawing.Point(297, 302)
        Me.txt_cariconom.Name = "txt_cariconom"
        Me.txt_cariconom.ReadOnly = True
        Me.txt_cariconom.Size = New System.Drawing.Size(68, 22)
        Me.txt_cariconom.TabIndex = 137
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label2.Location = New System.Drawing.Point(81, 305)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(208, 16)
        Me.Label2.TabIndex = 136
        Me.Label2.Text = "CARICO D'INCENDIO NOMINALE"
        '
        'gri_combustibili
        '
        Me.gri_combustibili.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gri_combustibili.AutoScroll = True
        Me.gri_combustibili.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_combustibili.BackColor = System.Drawing.SystemColors.Window
        Me.gri_combustibili.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_combustibili.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gri_combustibili.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_combustibili.GriBloccaIntestazione = True
        Me.gri_combustibili.GriSelezioneMultipla = True
        Me.gri_combustibili.Location = New System.Drawing.Point(16, 63)
        Me.gri_combustibili.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.gri_combustibili.Name = "gri_combustibili"
        Me.gri_combustibili.Size = New System.Drawing.Size(600, 169)
        Me.gri_combustibili.TabIndex = 121
        '
        'num_superficie
        '
        Me.num_superficie.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.num_superficie.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_superficie.Location = New System.Drawing.Point(297, 265)
        Me.num_superficie.Name = "num_superficie"
        Me.num_superficie.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Area, MideVan.UMis.TipoDimensione.GrandezzaDerivata, 1.0R)
        Me.num_superficie.NumIndiceUnita = 1
        Me.num_superficie.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ValoreNonValido
        Me.num_superficie.Size = New System.Drawing.Size(96, 21)
        Me.num_superficie.TabIndex = 59
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label1.Location = New System.Drawing.Point(81, 265)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(210, 16)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Superficie lorda compartimento"
        '
        'Tab_delta1
        '
        Me.Tab_delta1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Tab_delta1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Tab_delta1.Controls.Add(Me.rb_a6)
        Me.Tab_delta1.Controls.Add(Me.rb_a5)
        Me.Tab_delta1.Controls.Add(Me.rb_a4)
        Me.Tab_delta1.Controls.Add(Me.rb_a3)
        Me.Tab_delta1.Controls.Add(Me.rb_a2)
        Me.Tab_delta1.Controls.Add(Me.rb_a1)
        Me.Tab_delta1.Controls.Add(Me.Label6)
        Me.Tab_delta1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tab_delta1.ImageIndex = 1
        Me.Tab_delta1.Location = New System.Drawing.Point(4, 25)
        Me.Tab_delta1.Name = "Tab_delta1"
        Me.Tab_delta1.Size = New System.Drawing.Size(632, 341)
        Me.Tab_delta1.TabIndex = 1
        Me.Tab_delta1.Text = "Delta1"
        '
        'rb_a6
        '
        Me.rb_a6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_a6.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_a6.Location = New System.Drawing.Point(237, 280)
        Me.rb_a6.Name = "rb_a6"
        Me.rb_a6.Size = New System.Drawing.Size(125, 22)
        Me.rb_a6.TabIndex = 65
        Me.rb_a6.Text = "A > 10000 mq"
        Me.rb_a6.UseVisualStyleBackColor = True
        '
        'rb_a5
        '
        Me.rb_a5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_a5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_a5.Location = New System.Drawing.Point(237, 238)
        Me.rb_a5.Name = "rb_a5"
        Me.rb_a5.Size = New System.Drawing.Size(203, 22)
        Me.rb_a5.TabIndex = 64
        Me.rb_a5.Text = "5000 mq < A < 10000 mq"
        Me.rb_a5.UseVisualStyleBackColor = True
        '
        'rb_a4
        '
        Me.rb_a4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_a4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_a4.Location = New System.Drawing.Point(237, 196)
        Me.rb_a4.Name = "rb_a4"
        Me.rb_a4.Size = New System.Drawing.Size(195, 22)
        Me.rb_a4.TabIndex = 63
        Me.rb_a4.Text = "2500 mq < A < 5000 mq"
        Me.rb_a4.UseVisualStyleBackColor = True
        '
        'rb_a3
        '
        Me.rb_a3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_a3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_a3.Location = New System.Drawing.Point(237, 154)
        Me.rb_a3.Name = "rb_a3"
        Me.rb_a3.Size = New System.Drawing.Size(195, 22)
        Me.rb_a3.TabIndex = 62
        Me.rb_a3.Text = "1000 mq < A < 2500 mq"
        Me.rb_a3.UseVisualStyleBackColor = True
        '
        'rb_a2
        '
        Me.rb_a2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_a2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_a2.Location = New System.Drawing.Point(237, 112)
        Me.rb_a2.Name = "rb_a2"
        Me.rb_a2.Size = New System.Drawing.Size(185, 22)
        Me.rb_a2.TabIndex = 61
        Me.rb_a2.Text = "500 mq < A < 1000 mq"
        Me.rb_a2.UseVisualStyleBackColor = True
        '
        'rb_a1
        '
        Me.rb_a1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_a1.Checked = True
        Me.rb_a1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_a1.Location = New System.Drawing.Point(237, 70)
        Me.rb_a1.Name = "rb_a1"
        Me.rb_a1.Size = New System.Drawing.Size(110, 22)
        Me.rb_a1.TabIndex = 60
        Me.rb_a1.TabStop = True
        Me.rb_a1.Text = "A < 500 mq"
        Me.rb_a1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label6.Location = New System.Drawing.Point(27, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(408, 18)
        Me.Label6.TabIndex = 59
        Me.Label6.Text = "SUPERFICIE IN PIANTA LORDA DEL COMPARTIMENTO:"
        '
        'Tab_delta2
        '
        Me.Tab_delta2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Tab_delta2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Tab_delta2.Controls.Add(Me.Label17)
        Me.Tab_delta2.Controls.Add(Me.Label10)
        Me.Tab_delta2.Controls.Add(Me.Label8)
        Me.Tab_delta2.Controls.Add(Me.Label7)
        Me.Tab_delta2.Controls.Add(Me.rb_classe3)
        Me.Tab_delta2.Controls.Add(Me.rb_classe2)
        Me.Tab_delta2.Controls.Add(Me.rb_classe1)
        Me.Tab_delta2.ImageIndex = 2
        Me.Tab_delta2.Location = New System.Drawing.Point(4, 25)
        Me.Tab_delta2.Name = "Tab_delta2"
        Me.Tab_delta2.Size = New System.Drawing.Size(632, 341)
        Me.Tab_delta2.TabIndex = 2
        Me.Tab_delta2.Text = "Delta2"
        '
        'Label17
        '
        Me.Label17.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(85, 253)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(479, 48)
        Me.Label17.TabIndex = 69
        Me.Label17.Text = resources.GetString("Label17.Text")
        '
        'Label10
        '
        Me.Label10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(85, 173)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(500, 48)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = resources.GetString("Label10.Text")
        '
        'Label8
        '
        Me.Label8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(85, 93)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(491, 48)
        Me.Label8.TabIndex = 67
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label7.Location = New System.Drawing.Point(27, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(254, 18)
        Me.Label7.TabIndex = 66
        Me.Label7.Text = "CLASSE DI RISCHIO DI INCENDIO:"
        '
        'rb_classe3
        '
        Me.rb_classe3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_classe3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_classe3.Location = New System.Drawing.Point(66, 230)
        Me.rb_classe3.Name = "rb_classe3"
        Me.rb_classe3.Size = New System.Drawing.Size(105, 22)
        Me.rb_classe3.TabIndex = 65
        Me.rb_classe3.Text = "CLASSE III"
        Me.rb_classe3.UseVisualStyleBackColor = True
        '
        'rb_classe2
        '
        Me.rb_classe2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_classe2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_classe2.Location = New System.Drawing.Point(66, 150)
        Me.rb_classe2.Name = "rb_classe2"
        Me.rb_classe2.Size = New System.Drawing.Size(101, 22)
        Me.rb_classe2.TabIndex = 64
        Me.rb_classe2.Text = "CLASSE II"
        Me.rb_classe2.UseVisualStyleBackColor = True
        '
        'rb_classe1
        '
        Me.rb_classe1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_classe1.Checked = True
        Me.rb_classe1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_classe1.Location = New System.Drawing.Point(66, 70)
        Me.rb_classe1.Name = "rb_classe1"
        Me.rb_classe1.Size = New System.Drawing.Size(100, 22)
        Me.rb_classe1.TabIndex = 63
        Me.rb_classe1.TabStop = True
        Me.rb_classe1.Text = "CLASSE I"
        Me.rb_classe1.UseVisualStyleBackColor = True
        '
        'Tab_delta3
        '
        Me.Tab_delta3.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Tab_delta3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Tab_delta3.Controls.Add(Me.cb_nessuno)
        Me.Tab_delta3.Controls.Add(Me.cb_n9)
        Me.Tab_delta3.Controls.Add(Me.cb_n8)
        Me.Tab_delta3.Controls.Add(Me.pn_n6n7)
        Me.Tab_delta3.Controls.Add(Me.cb_idrica)
        Me.Tab_delta3.Controls.Add(Me.cb_n5)
        Me.Tab_delta3.Controls.Add(Me.cb_n4)
        Me.Tab_delta3.Controls.Add(Me.cb_n3)
        Me.Tab_delta3.Controls.Add(Me.pn_n1n2)
        Me.Tab_delta3.Controls.Add(Me.cb_estinz)
        Me.Tab_delta3.Controls.Add(Me.Label11)
        Me.Tab_delta3.ImageIndex = 0
        Me.Tab_delta3.Location = New System.Drawing.Point(4, 25)
        Me.Tab_delta3.Name = "Tab_delta3"
        Me.Tab_delta3.Size = New System.Drawing.Size(632, 341)
        Me.Tab_delta3.TabIndex = 4
        Me.Tab_delta3.Text = "DeltaN"
        '
        'cb_nessuno
        '
        Me.cb_nessuno.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_nessuno.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_nessuno.ForeColor = System.Drawing.Color.DarkCyan
        Me.cb_nessuno.Location = New System.Drawing.Point(66, 299)
        Me.cb_nessuno.Name = "cb_nessuno"
        Me.cb_nessuno.Size = New System.Drawing.Size(245, 22)
        Me.cb_nessuno.TabIndex = 77
        Me.cb_nessuno.Text = "Nessuna misura di protezione"
        Me.cb_nessuno.UseVisualStyleBackColor = True
        '
        'cb_n9
        '
        Me.cb_n9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_n9.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_n9.Location = New System.Drawing.Point(66, 271)
        Me.cb_n9.Name = "cb_n9"
        Me.cb_n9.Size = New System.Drawing.Size(308, 22)
        Me.cb_n9.TabIndex = 76
        Me.cb_n9.Text = "Accessibilità ai mezzi di soccorso VVF"
        Me.cb_n9.UseVisualStyleBackColor = True
        '
        'cb_n8
        '
        Me.cb_n8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_n8.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_n8.Location = New System.Drawing.Point(66, 243)
        Me.cb_n8.Name = "cb_n8"
        Me.cb_n8.Size = New System.Drawing.Size(228, 22)
        Me.cb_n8.TabIndex = 75
        Me.cb_n8.Text = "Percorsi protetti di accesso"
        Me.cb_n8.UseVisualStyleBackColor = True
        '
        'pn_n6n7
        '
        Me.pn_n6n7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pn_n6n7.BackColor = System.Drawing.Color.Transparent
        Me.pn_n6n7.Controls.Add(Me.rb_n7)
        Me.pn_n6n7.Controls.Add(Me.rb_n6)
        Me.pn_n6n7.Location = New System.Drawing.Point(256, 188)
        Me.pn_n6n7.Name = "pn_n6n7"
        Me.pn_n6n7.Size = New System.Drawing.Size(167, 50)
        Me.pn_n6n7.TabIndex = 74
        '
        'rb_n7
        '
        Me.rb_n7.AutoSize = True
        Me.rb_n7.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_n7.ForeColor = System.Drawing.Color.Black
        Me.rb_n7.Location = New System.Drawing.Point(9, 25)
        Me.rb_n7.Name = "rb_n7"
        Me.rb_n7.Size = New System.Drawing.Size(156, 22)
        Me.rb_n7.TabIndex = 1
        Me.rb_n7.TabStop = True
        Me.rb_n7.Text = "Interna ed esterna"
        Me.rb_n7.UseVisualStyleBackColor = True
        '
        'rb_n6
        '
        Me.rb_n6.AutoSize = True
        Me.rb_n6.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_n6.ForeColor = System.Drawing.Color.Black
        Me.rb_n6.Location = New System.Drawing.Point(9, 3)
        Me.rb_n6.Name = "rb_n6"
        Me.rb_n6.Size = New System.Drawing.Size(76, 22)
        Me.rb_n6.TabIndex = 0
        Me.rb_n6.TabStop = True
        Me.rb_n6.Text = "Interna"
        Me.rb_n6.UseVisualStyleBackColor = True
        '
        'cb_idrica
        '
        Me.cb_idrica.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_idrica.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_idrica.Location = New System.Drawing.Point(66, 201)
        Me.cb_idrica.Name = "cb_idrica"
        Me.cb_idrica.Size = New System.Drawing.Size(194, 22)
        Me.cb_idrica.TabIndex = 73
        Me.cb_idrica.Text = "Rete idrica antincendio"
        Me.cb_idrica.UseVisualStyleBackColor = True
        '
        'cb_n5
        '
        Me.cb_n5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_n5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_n5.Location = New System.Drawing.Point(66, 162)
        Me.cb_n5.Name = "cb_n5"
        Me.cb_n5.Size = New System.Drawing.Size(400, 22)
        Me.cb_n5.TabIndex = 72
        Me.cb_n5.Text = "Squadra aziendale dedicata alla lotta antincendio"
        Me.cb_n5.UseVisualStyleBackColor = True
        '
        'cb_n4
        '
        Me.cb_n4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_n4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_n4.Location = New System.Drawing.Point(66, 134)
        Me.cb_n4.Name = "cb_n4"
        Me.cb_n4.Size = New System.Drawing.Size(530, 22)
        Me.cb_n4.TabIndex = 71
        Me.cb_n4.Text = "Sistemi automatici di rilevazione, segnalazione e allarme di incendio"
        Me.cb_n4.UseVisualStyleBackColor = True
        '
        'cb_n3
        '
        Me.cb_n3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_n3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_n3.Location = New System.Drawing.Point(66, 106)
        Me.cb_n3.Name = "cb_n3"
        Me.cb_n3.Size = New System.Drawing.Size(410, 22)
        Me.cb_n3.TabIndex = 70
        Me.cb_n3.Text = "Sistemi di evacuazione automatica di fumo e calore"
        Me.cb_n3.UseVisualStyleBackColor = True
        '
        'pn_n1n2
        '
        Me.pn_n1n2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pn_n1n2.BackColor = System.Drawing.Color.Transparent
        Me.pn_n1n2.Controls.Add(Me.rb_n2)
        Me.pn_n1n2.Controls.Add(Me.rb_n1)
        Me.pn_n1n2.Location = New System.Drawing.Point(320, 52)
        Me.pn_n1n2.Name = "pn_n1n2"
        Me.pn_n1n2.Size = New System.Drawing.Size(103, 50)
        Me.pn_n1n2.TabIndex = 69
        '
        'rb_n2
        '
        Me.rb_n2.AutoSize = True
        Me.rb_n2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_n2.ForeColor = System.Drawing.Color.Black
        Me.rb_n2.Location = New System.Drawing.Point(9, 25)
        Me.rb_n2.Name = "rb_n2"
        Me.rb_n2.Size = New System.Drawing.Size(59, 22)
        Me.rb_n2.TabIndex = 1
        Me.rb_n2.TabStop = True
        Me.rb_n2.Text = "Altro"
        Me.rb_n2.UseVisualStyleBackColor = True
        '
        'rb_n1
        '
        Me.rb_n1.AutoSize = True
        Me.rb_n1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_n1.ForeColor = System.Drawing.Color.Black
        Me.rb_n1.Location = New System.Drawing.Point(9, 3)
        Me.rb_n1.Name = "rb_n1"
        Me.rb_n1.Size = New System.Drawing.Size(90, 22)
        Me.rb_n1.TabIndex = 0
        Me.rb_n1.TabStop = True
        Me.rb_n1.Text = "Ad acqua"
        Me.rb_n1.UseVisualStyleBackColor = True
        '
        'cb_estinz
        '
        Me.cb_estinz.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_estinz.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_estinz.Location = New System.Drawing.Point(66, 64)
        Me.cb_estinz.Name = "cb_estinz"
        Me.cb_estinz.Size = New System.Drawing.Size(300, 22)
        Me.cb_estinz.TabIndex = 68
        Me.cb_estinz.Text = "Sistemi automatici di estinzione"
        Me.cb_estinz.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label11.Location = New System.Drawing.Point(27, 31)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(272, 18)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "MISURE DI PROTEZIONE PRESENTI:"
        '
        'Tab_livelli
        '
        Me.Tab_livelli.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Tab_livelli.Controls.Add(Me.lb_liv5)
        Me.Tab_livelli.Controls.Add(Me.lb_liv4)
        Me.Tab_livelli.Controls.Add(Me.lb_liv3)
        Me.Tab_livelli.Controls.Add(Me.lb_liv2)
        Me.Tab_livelli.Controls.Add(Me.lb_liv1)
        Me.Tab_livelli.Controls.Add(Me.Label3)
        Me.Tab_livelli.Controls.Add(Me.rb_liv5)
        Me.Tab_livelli.Controls.Add(Me.rb_liv4)
        Me.Tab_livelli.Controls.Add(Me.rb_liv3)
        Me.Tab_livelli.Controls.Add(Me.rb_liv2)
        Me.Tab_livelli.Controls.Add(Me.rb_liv1)
        Me.Tab_livelli.ImageIndex = 4
        Me.Tab_livelli.Location = New System.Drawing.Point(4, 25)
        Me.Tab_livelli.Name = "Tab_livelli"
        Me.Tab_livelli.Size = New System.Drawing.Size(632, 341)
        Me.Tab_livelli.TabIndex = 6
        Me.Tab_livelli.Text = "Livelli"
        '
        'lb_liv5
        '
        Me.lb_liv5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_liv5.Location = New System.Drawing.Point(163, 269)
        Me.lb_liv5.Name = "lb_liv5"
        Me.lb_liv5.Size = New System.Drawing.Size(463, 30)
        Me.lb_liv5.TabIndex = 76
        Me.lb_liv5.Text = "Requisiti di resistenza al fuoco tali da garantire, dopo la fine dell’incendio, il" & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "mantenimento della totale funzionalità della costruzi" & _
            "one stessa."
        '
        'lb_liv4
        '
        Me.lb_liv4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_liv4.Location = New System.Drawing.Point(163, 219)
        Me.lb_liv4.Name = "lb_liv4"
        Me.lb_liv4.Size = New System.Drawing.Size(463, 30)
        Me.lb_liv4.TabIndex = 75
        Me.lb_liv4.Text = "Requisiti di resistenza al fuoco tali da garantire, dopo la fine dell’incendio, un" & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "limitato danneggiamento della c" & _
            "ostruzione." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lb_liv3
        '
        Me.lb_liv3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_liv3.ForeColor = System.Drawing.Color.DarkCyan
        Me.lb_liv3.Location = New System.Drawing.Point(163, 167)
        Me.lb_liv3.Name = "lb_liv3"
        Me.lb_liv3.Size = New System.Drawing.Size(463, 30)
        Me.lb_liv3.TabIndex = 74
        Me.lb_liv3.Text = "Mantenimento dei requisiti di resistenza al fuoco per un periodo congruo con la" & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "gestione dell’emergenza"
        '
        'lb_liv2
        '
        Me.lb_liv2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_liv2.Location = New System.Drawing.Point(163, 112)
        Me.lb_liv2.Name = "lb_liv2"
        Me.lb_liv2.Size = New System.Drawing.Size(463, 30)
        Me.lb_liv2.TabIndex = 73
        Me.lb_liv2.Text = "Mantenimento dei requisiti di resistenza al fuoco per un periodo sufficiente alla" & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "evacuazione degli occupanti in luogo sicur" & _
            "o all’esterno della costruzione." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lb_liv1
        '
        Me.lb_liv1.AutoSize = True
        Me.lb_liv1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_liv1.Location = New System.Drawing.Point(163, 62)
        Me.lb_liv1.Name = "lb_liv1"
        Me.lb_liv1.Size = New System.Drawing.Size(463, 30)
        Me.lb_liv1.TabIndex = 72
        Me.lb_liv1.Text = "Nessun requisito specifico di resistenza al fuoco dove le conseguenze della perdi" & _
            "ta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dei requisiti stessi siano accettabili o dove il rischio di incendio sia trascu" & _
            "rabile."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label3.Location = New System.Drawing.Point(27, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(194, 18)
        Me.Label3.TabIndex = 71
        Me.Label3.Text = "LIVELLI DI PRESTAZIONE:"
        '
        'rb_liv5
        '
        Me.rb_liv5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_liv5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_liv5.Location = New System.Drawing.Point(52, 274)
        Me.rb_liv5.Name = "rb_liv5"
        Me.rb_liv5.Size = New System.Drawing.Size(112, 22)
        Me.rb_liv5.TabIndex = 70
        Me.rb_liv5.Text = "LIVELLO V"
        Me.rb_liv5.UseVisualStyleBackColor = True
        '
        'rb_liv4
        '
        Me.rb_liv4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_liv4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_liv4.Location = New System.Drawing.Point(52, 222)
        Me.rb_liv4.Name = "rb_liv4"
        Me.rb_liv4.Size = New System.Drawing.Size(112, 22)
        Me.rb_liv4.TabIndex = 69
        Me.rb_liv4.Text = "LIVELLO IV"
        Me.rb_liv4.UseVisualStyleBackColor = True
        '
        'rb_liv3
        '
        Me.rb_liv3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_liv3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_liv3.ForeColor = System.Drawing.Color.DarkCyan
        Me.rb_liv3.Location = New System.Drawing.Point(52, 170)
        Me.rb_liv3.Name = "rb_liv3"
        Me.rb_liv3.Size = New System.Drawing.Size(112, 22)
        Me.rb_liv3.TabIndex = 68
        Me.rb_liv3.Text = "LIVELLO III"
        Me.rb_liv3.UseVisualStyleBackColor = True
        '
        'rb_liv2
        '
        Me.rb_liv2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_liv2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_liv2.Location = New System.Drawing.Point(52, 118)
        Me.rb_liv2.Name = "rb_liv2"
        Me.rb_liv2.Size = New System.Drawing.Size(112, 22)
        Me.rb_liv2.TabIndex = 67
        Me.rb_liv2.Text = "LIVELLO II"
        Me.rb_liv2.UseVisualStyleBackColor = True
        '
        'rb_liv1
        '
        Me.rb_liv1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rb_liv1.Checked = True
        Me.rb_liv1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_liv1.Location = New System.Drawing.Point(52, 66)
        Me.rb_liv1.Name = "rb_liv1"
        Me.rb_liv1.Size = New System.Drawing.Size(112, 22)
        Me.rb_liv1.TabIndex = 66
        Me.rb_liv1.TabStop = True
        Me.rb_liv1.Text = "LIVELLO I"
        Me.rb_liv1.UseVisualStyleBackColor = True
        '
        'Tab_risultati
        '
        Me.Tab_risultati.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Tab_risultati.Controls.Add(Me.Button1)
        Me.Tab_risultati.Controls.Add(Me.Label14)
        Me.Tab_risultati.Controls.Add(Me.Panel1)
        Me.Tab_risultati.Controls.Add(Me.lb_risultato_cl3)
        Me.Tab_risultati.Controls.Add(Me.lb_risul_valore)
        Me.Tab_risultati.Controls.Add(Me.lb_risul_carico)
        Me.Tab_risultati.Controls.Add(Me.lb_risultato)
        Me.Tab_risultati.ImageIndex = 5
        Me.Tab_risultati.Location = New System.Drawing.Point(4, 25)
        Me.Tab_risultati.Name = "Tab_risultati"
        Me.Tab_risultati.Size = New System.Drawing.Size(632, 341)
        Me.Tab_risultati.TabIndex = 5
        Me.Tab_risultati.Text = "Risultati"
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(422, 258)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(93, 26)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "IS Fuoco"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(190, 233)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(145, 64)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Potete completare la" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verifica di resistenza" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "al fuoco utilizzando il" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "software IS Fuoco"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(24, 205)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(147, 115)
        Me.Panel1.TabIndex = 4
        '
        'lb_risultato_cl3
        '
        Me.lb_risultato_cl3.AutoSize = True
        Me.lb_risultato_cl3.BackColor = System.Drawing.Color.Transparent
        Me.lb_risultato_cl3.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_risultato_cl3.ForeColor = System.Drawing.Color.Red
        Me.lb_risultato_cl3.Location = New System.Drawing.Point(259, 142)
        Me.lb_risultato_cl3.Name = "lb_risultato_cl3"
        Me.lb_risultato_cl3.Size = New System.Drawing.Size(114, 24)
        Me.lb_risultato_cl3.TabIndex = 3
        Me.lb_risultato_cl3.Text = "120 minuti"
        '
        'lb_risul_valore
        '
        Me.lb_risul_valore.AutoSize = True
        Me.lb_risul_valore.BackColor = System.Drawing.Color.Transparent
        Me.lb_risul_valore.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_risul_valore.ForeColor = System.Drawing.Color.Red
        Me.lb_risul_valore.Location = New System.Drawing.Point(254, 62)
        Me.lb_risul_valore.Name = "lb_risul_valore"
        Me.lb_risul_valore.Size = New System.Drawing.Size(125, 24)
        Me.lb_risul_valore.TabIndex = 2
        Me.lb_risul_valore.Text = "XXX MJ/mq"
        '
        'lb_risul_carico
        '
        Me.lb_risul_carico.AutoSize = True
        Me.lb_risul_carico.BackColor = System.Drawing.Color.Transparent
        Me.lb_risul_carico.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_risul_carico.ForeColor = System.Drawing.Color.DarkCyan
        Me.lb_risul_carico.Location = New System.Drawing.Point(21, 34)
        Me.lb_risul_carico.Name = "lb_risul_carico"
        Me.lb_risul_carico.Size = New System.Drawing.Size(132, 18)
        Me.lb_risul_carico.TabIndex = 1
        Me.lb_risul_carico.Text = "Carico d'incendio"
        '
        'lb_risultato
        '
        Me.lb_risultato.AutoSize = True
        Me.lb_risultato.BackColor = System.Drawing.Color.Transparent
        Me.lb_risultato.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_risultato.ForeColor = System.Drawing.Color.DarkCyan
        Me.lb_risultato.Location = New System.Drawing.Point(21, 112)
        Me.lb_risultato.Name = "lb_risultato"
        Me.lb_risultato.Size = New System.Drawing.Size(71, 18)
        Me.lb_risultato.TabIndex = 0
        Me.lb_risultato.Text = "Risultato"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "deltan.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delta1.bmp")
        Me.ImageList1.Images.SetKeyName(2, "delta2.bmp")
        Me.ImageList1.Images.SetKeyName(3, "qf.bmp")
        Me.ImageList1.Images.SetKeyName(4, "livelli.jpg")
        Me.ImageList1.Images.SetKeyName(5, "risultati.jpg")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(703, 24)
        Me.MenuStrip1.TabIndex = 137
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuovoToolStripMenuItem, Me.ApriToolStripMenuItem, Me.SalvaConNomeToolStripMenuItem, Me.SalvaToolStripMenuItem, Me.CreaRelazioneToolStripMenuItem, Me.ChiudiToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'NuovoToolStripMenuItem
        '
        Me.NuovoToolStripMenuItem.Image = CType(resources.GetObject("NuovoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NuovoToolStripMenuItem.Name = "NuovoToolStripMenuItem"
        Me.NuovoToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.NuovoToolStripMenuItem.Text = "Nuovo"
        '
        'ApriToolStripMenuItem
        '
        Me.ApriToolStripMenuItem.Image = CType(resources.GetObject("ApriToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ApriToolStripMenuItem.Name = "ApriToolStripMenuItem"
        Me.ApriToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ApriToolStripMenuItem.Text = "Apri"
        '
        'SalvaConNomeToolStripMenuItem
        '
        Me.SalvaConNomeToolStripMenuItem.Image = CType(resources.GetObject("SalvaConNomeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvaConNomeToolStripMenuItem.Name = "SalvaConNomeToolStripMenuItem"
        Me.SalvaConNomeToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SalvaConNomeToolStripMenuItem.Text = "Salva con nome"
        '
        'SalvaToolStripMenuItem
        '
        Me.SalvaToolStripMenuItem.Image = CType(resources.GetObject("SalvaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvaToolStripMenuItem.Name = "SalvaToolStripMenuItem"
        Me.SalvaToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SalvaToolStripMenuItem.Text = "Salva"
        '
        'CreaRelazioneToolStripMenuItem
        '
        Me.CreaRelazioneToolStripMenuItem.Image = CType(resources.GetObject("CreaRelazioneToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CreaRelazioneToolStripMenuItem.Name = "CreaRelazioneToolStripMenuItem"
        Me.CreaRelazioneToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.CreaRelazioneToolStripMenuItem.Text = "Crea relazione"
        '
        'ChiudiToolStripMenuItem
        '
        Me.ChiudiToolStripMenuItem.Image = CType(resources.GetObject("ChiudiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ChiudiToolStripMenuItem.Name = "ChiudiToolStripMenuItem"
        Me.ChiudiToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ChiudiToolStripMenuItem.Text = "Esci"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManualeUntenteToolStripMenuItem, Me.ContattiToolStripMenuItem, Me.CalcolatriceToolStripMenuItem, Me.InvioFilePerAssistenzaToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'ManualeUntenteToolStripMenuItem
        '
        Me.ManualeUntenteToolStripMenuItem.Image = CType(resources.GetObject("ManualeUntenteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManualeUntenteToolStripMenuItem.Name = "ManualeUntenteToolStripMenuItem"
        Me.ManualeUntenteToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ManualeUntenteToolStripMenuItem.Text = "Manuale untente"
        '
        'ContattiToolStripMenuItem
        '
        Me.ContattiToolStripMenuItem.Image = CType(resources.GetObject("ContattiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ContattiToolStripMenuItem.Name = "ContattiToolStripMenuItem"
        Me.ContattiToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ContattiToolStripMenuItem.Text = "Contatti"
        '
        'CalcolatriceToolStripMenuItem
        '
        Me.CalcolatriceToolStripMenuItem.Image = CType(resources.GetObject("CalcolatriceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CalcolatriceToolStripMenuItem.Name = "CalcolatriceToolStripMenuItem"
        Me.CalcolatriceToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.CalcolatriceToolStripMenuItem.Text = "Calcolatrice"
        '
        'InvioFilePerAssistenzaToolStripMenuItem
        '
        Me.InvioFilePerAssistenzaToolStripMenuItem.Image = CType(resources.GetObject("InvioFilePerAssistenzaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InvioFilePerAssistenzaToolStripMenuItem.Name = "InvioFilePerAssistenzaToolStripMenuItem"
        Me.InvioFilePerAssistenzaToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.InvioFilePerAssistenzaToolStripMenuItem.Text = "Invio file per assistenza"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_nuovo, Me.tsb_apri, Me.tsb_salva, Me.ToolStripSeparator1, Me.Annulla, Me.ToolStripSeparator2, Me.tsb_crearelazione, Me.ToolStripSeparator4, Me.tsb_manuale, Me.tsb_contatti, Me.Calcolatrice, Me.ToolStripSeparator6})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(703, 25)
        Me.ToolStrip1.TabIndex = 138
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsb_nuovo
        '
        Me.tsb_nuovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_nuovo.Image = CType(resources.GetObject("tsb_nuovo.Image"), System.Drawing.Image)
        Me.tsb_nuovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_nuovo.Name = "tsb_nuovo"
        Me.tsb_nuovo.Size = New System.Drawing.Size(23, 22)
        Me.tsb_nuovo.Text = "Nuovo"
        '
        'tsb_apri
        '
        Me.tsb_apri.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_apri.Image = CType(resources.GetObject("tsb_apri.Image"), System.Drawing.Image)
        Me.tsb_apri.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_apri.Name = "tsb_apri"
        Me.tsb_apri.Size = New System.Drawing.Size(23, 22)
        Me.tsb_apri.Text = "Apri"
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Annulla
        '
        Me.Annulla.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(23, 22)
        Me.Annulla.Text = "Annulla"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_crearelazione
        '
        Me.tsb_crearelazione.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_crearelazione.Image = CType(resources.GetObject("tsb_crearelazione.Image"), System.Drawing.Image)
        Me.tsb_crearelazione.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_crearelazione.Name = "tsb_crearelazione"
        Me.tsb_crearelazione.Size = New System.Drawing.Size(23, 22)
        Me.tsb_crearelazione.Text = "Crea relazione"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_manuale
        '
        Me.tsb_manuale.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_manuale.Image = CType(resources.GetObject("tsb_manuale.Image"), System.Drawing.Image)
        Me.tsb_manuale.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_manuale.Name = "tsb_manuale"
        Me.tsb_manuale.Size = New System.Drawing.Size(23, 22)
        Me.tsb_manuale.Text = "Manuale utente"
        '
        'tsb_contatti
        '
        Me.tsb_contatti.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_contatti.Image = CType(resources.GetObject("tsb_contatti.Image"), System.Drawing.Image)
        Me.tsb_contatti.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_contatti.Name = "tsb_contatti"
        Me.tsb_contatti.Size = New System.Drawing.Size(23, 22)
        Me.tsb_contatti.Text = "Contatti"
        '
        'Calcolatrice
        '
        Me.Calcolatrice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Calcolatrice.Image = CType(resources.GetObject("Calcolatrice.Image"), System.Drawing.Image)
        Me.Calcolatrice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Calcolatrice.Name = "Calcolatrice"
        Me.Calcolatrice.Size = New System.Drawing.Size(23, 22)
        Me.Calcolatrice.Text = "Calcolatrice"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.sb_pan1, Me.sb_pan2, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 522)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(703, 22)
        Me.StatusStrip1.TabIndex = 139
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'sb_pan1
        '
        Me.sb_pan1.Name = "sb_pan1"
        Me.sb_pan1.Size = New System.Drawing.Size(0, 17)
        '
        'sb_pan2
        '
        Me.sb_pan2.Name = "sb_pan2"
        Me.sb_pan2.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel2.ForeColor = System.Drawing.Color.DarkCyan
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(585, 17)
        Me.ToolStripStatusLabel2.Text = "                         Studio Esempio e Software Esempio srl - studio@esempio.example - info@" & _
            "softwareesempio.example - Tel. 000 0000000"
        '
        'lb_carico
        '
        Me.lb_carico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_carico.AutoSize = True
        Me.lb_carico.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_carico.Location = New System.Drawing.Point(200, 461)
        Me.lb_carico.Name = "lb_carico"
        Me.lb_carico.Size = New System.Drawing.Size(22, 22)
        Me.lb_carico.TabIndex = 140
        Me.lb_carico.Text = "q"
        '
        'lb_carico_ped
        '
        Me.lb_carico_ped.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_carico_ped.AutoSize = True
        Me.lb_carico_ped.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_carico_ped.Location = New System.Drawing.Point(217, 473)
        Me.lb_carico_ped.Name = "lb_carico_ped"
        Me.lb_carico_ped.Size = New System.Drawing.Size(24, 16)
        Me.lb_carico_ped.TabIndex = 141
        Me.lb_carico_ped.Text = "f,d"
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(241, 461)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 22)
        Me.Label5.TabIndex = 142
        Me.Label5.Text = "="
        '
        'lb_carnom
        '
        Me.lb_carnom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_carnom.AutoSize = True
        Me.lb_carnom.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_carnom.Location = New System.Drawing.Point(481, 461)
        Me.lb_carnom.Name = "lb_carnom"
        Me.lb_carnom.Size = New System.Drawing.Size(22, 22)
        Me.lb_carnom.TabIndex = 143
        Me.lb_carnom.Text = "q"
        '
        'lb_carnom_ped
        '
        Me.lb_carnom_ped.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_carnom_ped.AutoSize = True
        Me.lb_carnom_ped.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_carnom_ped.Location = New System.Drawing.Point(501, 473)
        Me.lb_carnom_ped.Name = "lb_carnom_ped"
        Me.lb_carnom_ped.Size = New System.Drawing.Size(12, 16)
        Me.lb_carnom_ped.TabIndex = 144
        Me.lb_carnom_ped.Text = "f"
        '
        'lb_delta1
        '
        Me.lb_delta1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_delta1.AutoSize = True
        Me.lb_delta1.Font = New System.Drawing.Font("Symbol", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lb_delta1.Location = New System.Drawing.Point(267, 458)
        Me.lb_delta1.Name = "lb_delta1"
        Me.lb_delta1.Size = New System.Drawing.Size(26, 30)
        Me.lb_delta1.TabIndex = 145
        Me.lb_delta1.Text = "d"
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(462, 455)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(15, 22)
        Me.Label9.TabIndex = 146
        Me.Label9.Text = "."
        '
        'lb_delta1_ped
        '
        Me.lb_delta1_ped.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_delta1_ped.AutoSize = True
        Me.lb_delta1_ped.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_delta1_ped.Location = New System.Drawing.Point(286, 471)
        Me.lb_delta1_ped.Name = "lb_delta1_ped"
        Me.lb_delta1_ped.Size = New System.Drawing.Size(23, 16)
        Me.lb_delta1_ped.TabIndex = 147
        Me.lb_delta1_ped.Text = "q1"
        '
        'lb_delta2_ped
        '
        Me.lb_delta2_ped.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_delta2_ped.AutoSize = True
        Me.lb_delta2_ped.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_delta2_ped.Location = New System.Drawing.Point(359, 471)
        Me.lb_delta2_ped.Name = "lb_delta2_ped"
        Me.lb_delta2_ped.Size = New System.Drawing.Size(23, 16)
        Me.lb_delta2_ped.TabIndex = 150
        Me.lb_delta2_ped.Text = "q2"
        '
        'Label12
        '
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(315, 457)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(15, 22)
        Me.Label12.TabIndex = 149
        Me.Label12.Text = "."
        '
        'lb_delta2
        '
        Me.lb_delta2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_delta2.AutoSize = True
        Me.lb_delta2.Font = New System.Drawing.Font("Symbol", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lb_delta2.Location = New System.Drawing.Point(339, 458)
        Me.lb_delta2.Name = "lb_delta2"
        Me.lb_delta2.Size = New System.Drawing.Size(26, 30)
        Me.lb_delta2.TabIndex = 148
        Me.lb_delta2.Text = "d"
        '
        'lb_deltan_ped
        '
        Me.lb_deltan_ped.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_deltan_ped.AutoSize = True
        Me.lb_deltan_ped.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_deltan_ped.Location = New System.Drawing.Point(436, 473)
        Me.lb_deltan_ped.Name = "lb_deltan_ped"
        Me.lb_deltan_ped.Size = New System.Drawing.Size(16, 16)
        Me.lb_deltan_ped.TabIndex = 153
        Me.lb_deltan_ped.Text = "n"
        '
        'Label15
        '
        Me.Label15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(389, 455)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(15, 22)
        Me.Label15.TabIndex = 152
        Me.Label15.Text = "."
        '
        'lb_deltan
        '
        Me.lb_deltan.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_deltan.AutoSize = True
        Me.lb_deltan.Font = New System.Drawing.Font("Symbol", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lb_deltan.Location = New System.Drawing.Point(414, 458)
        Me.lb_deltan.Name = "lb_deltan"
        Me.lb_deltan.Size = New System.Drawing.Size(26, 30)
        Me.lb_deltan.TabIndex = 151
        Me.lb_deltan.Text = "d"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Principale
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(703, 544)
        Me.Controls.Add(Me.lb_deltan_ped)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lb_deltan)
        Me.Controls.Add(Me.lb_delta2_ped)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lb_delta2)
        Me.Controls.Add(Me.lb_delta1_ped)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lb_delta1)
        Me.Controls.Add(Me.lb_carnom_ped)
        Me.Controls.Add(Me.lb_carnom)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lb_carico_ped)
        Me.Controls.Add(Me.lb_carico)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.pannello)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Principale"
        Me.Text = "IS CarInc"
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pannello.ResumeLayout(False)
        Me.Tab_CarNom.ResumeLayout(False)
        Me.Tab_CarNom.PerformLayout()
        Me.Tab_delta1.ResumeLayout(False)
        Me.Tab_delta1.PerformLayout()
        Me.Tab_delta2.ResumeLayout(False)
        Me.Tab_delta2.PerformLayout()
        Me.Tab_delta3.ResumeLayout(False)
        Me.Tab_delta3.PerformLayout()
        Me.pn_n6n7.ResumeLayout(False)
        Me.pn_n6n7.PerformLayout()
        Me.pn_n1n2.ResumeLayout(False)
        Me.pn_n1n2.PerformLayout()
        Me.Tab_livelli.ResumeLayout(False)
        Me.Tab_livelli.PerformLayout()
        Me.Tab_risultati.ResumeLayout(False)
        Me.Tab_risultati.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

Partial Class L00_principale
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(L00_principale))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.archivio_c = New System.Windows.Forms.Button()
        Me.aiuto_tabMatNorma_c = New System.Windows.Forms.Button()
        Me.mat_G005_c = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.mat_classe_c = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.mat_norma_c = New System.Windows.Forms.TextBox()
        Me.SalvaCus_c = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.mat_descrizione_c = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.mat_rom_c = New System.Windows.Forms.TextBox()
        Me.mat_rok_c = New System.Windows.Forms.TextBox()
        Me.mat_Gm_c = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.mat_E90m_c = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.mat_E005_c = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.mat_E0m_c = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.mat_fvk_c = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.mat_fc90k_c = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.mat_fc0k_c = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.mat_ft90k_c = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.mat_ft0k_c = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mat_fmk_c = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cerca_c = New System.Windows.Forms.Button()
        Me.tb_colore_c = New System.Windows.Forms.TextBox()
        Me.cb_colore_c = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cb_desast_c = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cb_materiale_c = New System.Windows.Forms.ComboBox()
        Me.sel_nomasteelenco_c = New System.Windows.Forms.TextBox()
        Me.sel_nomiaste_c = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.fileoutput_c = New System.Windows.Forms.Panel()
        Me.aiuto_relaz_c = New System.Windows.Forms.Button()
        Me.aprifileSintetico_c = New System.Windows.Forms.Button()
        Me.nomfilout_sintetico_c = New System.Windows.Forms.TextBox()
        Me.aprifile_c = New System.Windows.Forms.Button()
        Me.nomfilout_c = New System.Windows.Forms.TextBox()
        Me.nomfilAssegnato_c = New System.Windows.Forms.RadioButton()
        Me.nomfilauto_c = New System.Windows.Forms.RadioButton()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.esegui_c = New System.Windows.Forms.Button()
        Me.chiudi_c = New System.Windows.Forms.Button()
        Me.annulla_c = New System.Windows.Forms.Button()
        Me.betatest_c = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tabella_4_4_II_c = New System.Windows.Forms.PictureBox()
        Me.tabella_11_7_I_c = New System.Windows.Forms.PictureBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.tauMinTor_c = New System.Windows.Forms.TextBox()
        Me.riferimento_c = New System.Windows.Forms.TextBox()
        Me.label_rif = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tipolegno_c = New System.Windows.Forms.ComboBox()
        Me.aiuto_tabClassi_c = New System.Windows.Forms.Button()
        Me.modifica_casi_c = New System.Windows.Forms.Button()
        Me.reset_casi_c = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.betaC_c = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.fvd4_c = New System.Windows.Forms.TextBox()
        Me.fvd3_c = New System.Windows.Forms.TextBox()
        Me.fvd2_c = New System.Windows.Forms.TextBox()
        Me.fvd1_c = New System.Windows.Forms.TextBox()
        Me.fvd0_c = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.fmd4_c = New System.Windows.Forms.TextBox()
        Me.fmd3_c = New System.Windows.Forms.TextBox()
        Me.fmd2_c = New System.Windows.Forms.TextBox()
        Me.fmd1_c = New System.Windows.Forms.TextBox()
        Me.fmd0_c = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.fc0d4_c = New System.Windows.Forms.TextBox()
        Me.fc0d3_c = New System.Windows.Forms.TextBox()
        Me.fc0d2_c = New System.Windows.Forms.TextBox()
        Me.fc0d1_c = New System.Windows.Forms.TextBox()
        Me.fc0d0_c = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ft0d4_c = New System.Windows.Forms.TextBox()
        Me.ft0d3_c = New System.Windows.Forms.TextBox()
        Me.ft0d2_c = New System.Windows.Forms.TextBox()
        Me.ft0d1_c = New System.Windows.Forms.TextBox()
        Me.ft0d0_c = New System.Windows.Forms.TextBox()
        Me.kdef_c = New System.Windows.Forms.TextBox()
        Me.casiLabel_c = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.casi3D4_c = New System.Windows.Forms.TextBox()
        Me.casi3D3_c = New System.Windows.Forms.TextBox()
        Me.casi3D2_c = New System.Windows.Forms.TextBox()
        Me.casi3D1_c = New System.Windows.Forms.TextBox()
        Me.casi3D0_c = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.gammaM_c = New System.Windows.Forms.TextBox()
        Me.kmod4_c = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.kmod3_c = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.kmod2_c = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.kmod1_c = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.kmod0_c = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.classeServizio_c = New System.Windows.Forms.ComboBox()
        Me.reset_c = New System.Windows.Forms.Button()
        Me.stampaestesa_c = New System.Windows.Forms.CheckBox()
        Me.info_c = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.manuale_c = New System.Windows.Forms.Button()
        Me.ordinaPerSezione_c = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.fileoutput_c.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.tabella_4_4_II_c, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabella_11_7_I_c, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.archivio_c)
        Me.Panel1.Controls.Add(Me.aiuto_tabMatNorma_c)
        Me.Panel1.Controls.Add(Me.mat_G005_c)
        Me.Panel1.Controls.Add(Me.Label40)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.mat_classe_c)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.mat_norma_c)
        Me.Panel1.Controls.Add(Me.SalvaCus_c)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.mat_descrizione_c)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label41)
        Me.Panel1.Controls.Add(Me.Label42)
        Me.Panel1.Controls.Add(Me.mat_rom_c)
        Me.Panel1.Controls.Add(Me.mat_rok_c)
        Me.Panel1.Controls.Add(Me.mat_Gm_c)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.mat_E90m_c)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.mat_E005_c)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.mat_E0m_c)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.mat_fvk_c)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.mat_fc90k_c)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.mat_fc0k_c)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.mat_ft90k_c)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.mat_ft0k_c)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.mat_fmk_c)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Location = New System.Drawing.Point(260, 11)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(408, 264)
        Me.Panel1.TabIndex = 0
        '
        'archivio_c
        '
        Me.archivio_c.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.archivio_c.Location = New System.Drawing.Point(331, 4)
        Me.archivio_c.Name = "archivio_c"
        Me.archivio_c.Size = New System.Drawing.Size(61, 22)
        Me.archivio_c.TabIndex = 91
        Me.archivio_c.Text = "ARCHIVIO"
        Me.archivio_c.UseVisualStyleBackColor = True
        '
        'aiuto_tabMatNorma_c
        '
        Me.aiuto_tabMatNorma_c.Location = New System.Drawing.Point(331, 127)
        Me.aiuto_tabMatNorma_c.Name = "aiuto_tabMatNorma_c"
        Me.aiuto_tabMatNorma_c.Size = New System.Drawing.Size(21, 22)
        Me.aiuto_tabMatNorma_c.TabIndex = 90
        Me.aiuto_tabMatNorma_c.Text = "<"
        Me.aiuto_tabMatNorma_c.UseVisualStyleBackColor = True
        '
        'mat_G005_c
        '
        Me.mat_G005_c.Location = New System.Drawing.Point(201, 170)
        Me.mat_G005_c.Name = "mat_G005_c"
        Me.mat_G005_c.ReadOnly = True
        Me.mat_G005_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_G005_c.TabIndex = 89
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(153, 173)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(36, 13)
        Me.Label40.TabIndex = 88
        Me.Label40.Text = "G0,05"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(285, 49)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(38, 13)
        Me.Label20.TabIndex = 87
        Me.Label20.Text = "Classe"
        '
        'mat_classe_c
        '
        Me.mat_classe_c.Location = New System.Drawing.Point(332, 46)
        Me.mat_classe_c.Name = "mat_classe_c"
        Me.mat_classe_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_classe_c.TabIndex = 86
        Me.mat_classe_c.Text = "C20"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(17, 49)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 13)
        Me.Label19.TabIndex = 85
        Me.Label19.Text = "Norma"
        '
        'mat_norma_c
        '
        Me.mat_norma_c.Location = New System.Drawing.Point(69, 46)
        Me.mat_norma_c.Name = "mat_norma_c"
        Me.mat_norma_c.Size = New System.Drawing.Size(192, 20)
        Me.mat_norma_c.TabIndex = 84
        Me.mat_norma_c.Text = "UNI EN 338"
        '
        'SalvaCus_c
        '
        Me.SalvaCus_c.AutoSize = True
        Me.SalvaCus_c.Location = New System.Drawing.Point(212, 236)
        Me.SalvaCus_c.Name = "SalvaCus_c"
        Me.SalvaCus_c.Size = New System.Drawing.Size(181, 17)
        Me.SalvaCus_c.TabIndex = 83
        Me.SalvaCus_c.Text = "Salva in custom per i nuovi lavori"
        Me.SalvaCus_c.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(1, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(62, 13)
        Me.Label14.TabIndex = 81
        Me.Label14.Text = "Descrizione"
        '
        'mat_descrizione_c
        '
        Me.mat_descrizione_c.Location = New System.Drawing.Point(69, 22)
        Me.mat_descrizione_c.Name = "mat_descrizione_c"
        Me.mat_descrizione_c.Size = New System.Drawing.Size(192, 20)
        Me.mat_descrizione_c.TabIndex = 80
        Me.mat_descrizione_c.Text = "Legno massiccio"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(308, 107)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(15, 13)
        Me.Label12.TabIndex = 79
        Me.Label12.Text = "m"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label13.Location = New System.Drawing.Point(297, 99)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(18, 20)
        Me.Label13.TabIndex = 78
        Me.Label13.Text = "r"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(307, 83)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(13, 13)
        Me.Label41.TabIndex = 77
        Me.Label41.Text = "k"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label42.Location = New System.Drawing.Point(296, 75)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(18, 20)
        Me.Label42.TabIndex = 76
        Me.Label42.Text = "r"
        '
        'mat_rom_c
        '
        Me.mat_rom_c.Location = New System.Drawing.Point(332, 101)
        Me.mat_rom_c.Name = "mat_rom_c"
        Me.mat_rom_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_rom_c.TabIndex = 33
        '
        'mat_rok_c
        '
        Me.mat_rok_c.Location = New System.Drawing.Point(332, 78)
        Me.mat_rok_c.Name = "mat_rok_c"
        Me.mat_rok_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_rok_c.TabIndex = 31
        '
        'mat_Gm_c
        '
        Me.mat_Gm_c.Location = New System.Drawing.Point(201, 147)
        Me.mat_Gm_c.Name = "mat_Gm_c"
        Me.mat_Gm_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_Gm_c.TabIndex = 29
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(153, 150)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(23, 13)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Gm"
        '
        'mat_E90m_c
        '
        Me.mat_E90m_c.Location = New System.Drawing.Point(201, 124)
        Me.mat_E90m_c.Name = "mat_E90m_c"
        Me.mat_E90m_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_E90m_c.TabIndex = 27
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(152, 127)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 13)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "E90,m"
        '
        'mat_E005_c
        '
        Me.mat_E005_c.Location = New System.Drawing.Point(201, 101)
        Me.mat_E005_c.Name = "mat_E005_c"
        Me.mat_E005_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_E005_c.TabIndex = 25
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(152, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "E0,05"
        '
        'mat_E0m_c
        '
        Me.mat_E0m_c.Location = New System.Drawing.Point(201, 78)
        Me.mat_E0m_c.Name = "mat_E0m_c"
        Me.mat_E0m_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_E0m_c.TabIndex = 23
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(151, 81)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "E0,m"
        '
        'mat_fvk_c
        '
        Me.mat_fvk_c.Location = New System.Drawing.Point(72, 192)
        Me.mat_fvk_c.Name = "mat_fvk_c"
        Me.mat_fvk_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_fvk_c.TabIndex = 21
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 195)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "fv,k"
        '
        'mat_fc90k_c
        '
        Me.mat_fc90k_c.Location = New System.Drawing.Point(72, 169)
        Me.mat_fc90k_c.Name = "mat_fc90k_c"
        Me.mat_fc90k_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_fc90k_c.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 172)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "fc,90,k"
        '
        'mat_fc0k_c
        '
        Me.mat_fc0k_c.Location = New System.Drawing.Point(72, 147)
        Me.mat_fc0k_c.Name = "mat_fc0k_c"
        Me.mat_fc0k_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_fc0k_c.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 150)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "fc,0,k"
        '
        'mat_ft90k_c
        '
        Me.mat_ft90k_c.Location = New System.Drawing.Point(72, 124)
        Me.mat_ft90k_c.Name = "mat_ft90k_c"
        Me.mat_ft90k_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_ft90k_c.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "ft,90,k"
        '
        'mat_ft0k_c
        '
        Me.mat_ft0k_c.Location = New System.Drawing.Point(72, 101)
        Me.mat_ft0k_c.Name = "mat_ft0k_c"
        Me.mat_ft0k_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_ft0k_c.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "ft,0,k"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "DATI MATERIALE"
        '
        'mat_fmk_c
        '
        Me.mat_fmk_c.Location = New System.Drawing.Point(72, 78)
        Me.mat_fmk_c.Name = "mat_fmk_c"
        Me.mat_fmk_c.Size = New System.Drawing.Size(60, 20)
        Me.mat_fmk_c.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(21, 81)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "fm,k"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.cerca_c)
        Me.Panel2.Controls.Add(Me.tb_colore_c)
        Me.Panel2.Controls.Add(Me.cb_colore_c)
        Me.Panel2.Controls.Add(Me.Label33)
        Me.Panel2.Controls.Add(Me.cb_desast_c)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.cb_materiale_c)
        Me.Panel2.Controls.Add(Me.sel_nomasteelenco_c)
        Me.Panel2.Controls.Add(Me.sel_nomiaste_c)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Location = New System.Drawing.Point(7, 11)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(250, 175)
        Me.Panel2.TabIndex = 1
        '
        'cerca_c
        '
        Me.cerca_c.Location = New System.Drawing.Point(180, 20)
        Me.cerca_c.Name = "cerca_c"
        Me.cerca_c.Size = New System.Drawing.Size(58, 22)
        Me.cerca_c.TabIndex = 107
        Me.cerca_c.Text = "CERCA"
        Me.cerca_c.UseVisualStyleBackColor = True
        '
        'tb_colore_c
        '
        Me.tb_colore_c.Enabled = False
        Me.tb_colore_c.Location = New System.Drawing.Point(185, 147)
        Me.tb_colore_c.Name = "tb_colore_c"
        Me.tb_colore_c.ReadOnly = True
        Me.tb_colore_c.Size = New System.Drawing.Size(54, 20)
        Me.tb_colore_c.TabIndex = 106
        '
        'cb_colore_c
        '
        Me.cb_colore_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_colore_c.FormattingEnabled = True
        Me.cb_colore_c.Location = New System.Drawing.Point(86, 146)
        Me.cb_colore_c.Name = "cb_colore_c"
        Me.cb_colore_c.Size = New System.Drawing.Size(95, 21)
        Me.cb_colore_c.TabIndex = 87
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(4, 147)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(43, 13)
        Me.Label33.TabIndex = 88
        Me.Label33.Text = "Colore :"
        '
        'cb_desast_c
        '
        Me.cb_desast_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_desast_c.FormattingEnabled = True
        Me.cb_desast_c.Location = New System.Drawing.Point(86, 121)
        Me.cb_desast_c.Name = "cb_desast_c"
        Me.cb_desast_c.Size = New System.Drawing.Size(153, 21)
        Me.cb_desast_c.TabIndex = 85
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(4, 122)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(68, 13)
        Me.Label17.TabIndex = 86
        Me.Label17.Text = "Descrizione :"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(5, 97)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 84
        Me.Label16.Text = "Materiale :"
        '
        'cb_materiale_c
        '
        Me.cb_materiale_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_materiale_c.FormattingEnabled = True
        Me.cb_materiale_c.Location = New System.Drawing.Point(85, 95)
        Me.cb_materiale_c.Name = "cb_materiale_c"
        Me.cb_materiale_c.Size = New System.Drawing.Size(154, 21)
        Me.cb_materiale_c.TabIndex = 83
        '
        'sel_nomasteelenco_c
        '
        Me.sel_nomasteelenco_c.Location = New System.Drawing.Point(9, 44)
        Me.sel_nomasteelenco_c.Multiline = True
        Me.sel_nomasteelenco_c.Name = "sel_nomasteelenco_c"
        Me.sel_nomasteelenco_c.Size = New System.Drawing.Size(230, 45)
        Me.sel_nomasteelenco_c.TabIndex = 81
        '
        'sel_nomiaste_c
        '
        Me.sel_nomiaste_c.AutoSize = True
        Me.sel_nomiaste_c.Location = New System.Drawing.Point(11, 23)
        Me.sel_nomiaste_c.Name = "sel_nomiaste_c"
        Me.sel_nomiaste_c.Size = New System.Drawing.Size(79, 17)
        Me.sel_nomiaste_c.TabIndex = 13
        Me.sel_nomiaste_c.Text = "Nomi aste :"
        Me.sel_nomiaste_c.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(7, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(119, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "ASTE DA VERIFICARE"
        '
        'fileoutput_c
        '
        Me.fileoutput_c.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.fileoutput_c.Controls.Add(Me.aiuto_relaz_c)
        Me.fileoutput_c.Controls.Add(Me.aprifileSintetico_c)
        Me.fileoutput_c.Controls.Add(Me.nomfilout_sintetico_c)
        Me.fileoutput_c.Controls.Add(Me.aprifile_c)
        Me.fileoutput_c.Controls.Add(Me.nomfilout_c)
        Me.fileoutput_c.Controls.Add(Me.nomfilAssegnato_c)
        Me.fileoutput_c.Controls.Add(Me.nomfilauto_c)
        Me.fileoutput_c.Controls.Add(Me.Label18)
        Me.fileoutput_c.Location = New System.Drawing.Point(8, 190)
        Me.fileoutput_c.Name = "fileoutput_c"
        Me.fileoutput_c.Size = New System.Drawing.Size(251, 85)
        Me.fileoutput_c.TabIndex = 2
        '
        'aiuto_relaz_c
        '
        Me.aiuto_relaz_c.Location = New System.Drawing.Point(228, 27)
        Me.aiuto_relaz_c.Name = "aiuto_relaz_c"
        Me.aiuto_relaz_c.Size = New System.Drawing.Size(18, 22)
        Me.aiuto_relaz_c.TabIndex = 91
        Me.aiuto_relaz_c.Text = "<"
        Me.aiuto_relaz_c.UseVisualStyleBackColor = True
        '
        'aprifileSintetico_c
        '
        Me.aprifileSintetico_c.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aprifileSintetico_c.ForeColor = System.Drawing.Color.Black
        Me.aprifileSintetico_c.Location = New System.Drawing.Point(185, 55)
        Me.aprifileSintetico_c.Name = "aprifileSintetico_c"
        Me.aprifileSintetico_c.Size = New System.Drawing.Size(41, 22)
        Me.aprifileSintetico_c.TabIndex = 84
        Me.aprifileSintetico_c.Text = "APRI"
        Me.aprifileSintetico_c.UseVisualStyleBackColor = True
        '
        'nomfilout_sintetico_c
        '
        Me.nomfilout_sintetico_c.Location = New System.Drawing.Point(9, 54)
        Me.nomfilout_sintetico_c.Name = "nomfilout_sintetico_c"
        Me.nomfilout_sintetico_c.ReadOnly = True
        Me.nomfilout_sintetico_c.Size = New System.Drawing.Size(174, 20)
        Me.nomfilout_sintetico_c.TabIndex = 83
        '
        'aprifile_c
        '
        Me.aprifile_c.Location = New System.Drawing.Point(185, 27)
        Me.aprifile_c.Name = "aprifile_c"
        Me.aprifile_c.Size = New System.Drawing.Size(41, 22)
        Me.aprifile_c.TabIndex = 82
        Me.aprifile_c.Text = "APRI"
        Me.aprifile_c.UseVisualStyleBackColor = True
        '
        'nomfilout_c
        '
        Me.nomfilout_c.Location = New System.Drawing.Point(9, 26)
        Me.nomfilout_c.Name = "nomfilout_c"
        Me.nomfilout_c.Size = New System.Drawing.Size(174, 20)
        Me.nomfilout_c.TabIndex = 81
        '
        'nomfilAssegnato_c
        '
        Me.nomfilAssegnato_c.AutoSize = True
        Me.nomfilAssegnato_c.Enabled = False
        Me.nomfilAssegnato_c.Location = New System.Drawing.Point(192, 9)
        Me.nomfilAssegnato_c.Name = "nomfilAssegnato_c"
        Me.nomfilAssegnato_c.Size = New System.Drawing.Size(75, 17)
        Me.nomfilAssegnato_c.TabIndex = 15
        Me.nomfilAssegnato_c.Text = "Assegnato"
        Me.nomfilAssegnato_c.UseVisualStyleBackColor = True
        Me.nomfilAssegnato_c.Visible = False
        '
        'nomfilauto_c
        '
        Me.nomfilauto_c.AutoSize = True
        Me.nomfilauto_c.Checked = True
        Me.nomfilauto_c.Location = New System.Drawing.Point(158, 5)
        Me.nomfilauto_c.Name = "nomfilauto_c"
        Me.nomfilauto_c.Size = New System.Drawing.Size(78, 17)
        Me.nomfilauto_c.TabIndex = 14
        Me.nomfilauto_c.TabStop = True
        Me.nomfilauto_c.Text = "Automatico"
        Me.nomfilauto_c.UseVisualStyleBackColor = True
        Me.nomfilauto_c.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(9, 7)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(126, 13)
        Me.Label18.TabIndex = 13
        Me.Label18.Text = "NOME FILE DI OUTPUT"
        '
        'esegui_c
        '
        Me.esegui_c.Location = New System.Drawing.Point(449, 502)
        Me.esegui_c.Name = "esegui_c"
        Me.esegui_c.Size = New System.Drawing.Size(68, 28)
        Me.esegui_c.TabIndex = 3
        Me.esegui_c.Text = "Esegui"
        Me.esegui_c.UseVisualStyleBackColor = True
        '
        'chiudi_c
        '
        Me.chiudi_c.Location = New System.Drawing.Point(523, 502)
        Me.chiudi_c.Name = "chiudi_c"
        Me.chiudi_c.Size = New System.Drawing.Size(68, 28)
        Me.chiudi_c.TabIndex = 4
        Me.chiudi_c.Text = "Chiudi"
        Me.chiudi_c.UseVisualStyleBackColor = True
        '
        'annulla_c
        '
        Me.annulla_c.Location = New System.Drawing.Point(597, 502)
        Me.annulla_c.Name = "annulla_c"
        Me.annulla_c.Size = New System.Drawing.Size(68, 28)
        Me.annulla_c.TabIndex = 5
        Me.annulla_c.Text = "Annulla"
        Me.annulla_c.UseVisualStyleBackColor = True
        '
        'betatest_c
        '
        Me.betatest_c.AutoSize = True
        Me.betatest_c.BackColor = System.Drawing.Color.Black
        Me.betatest_c.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.betatest_c.ForeColor = System.Drawing.Color.Red
        Me.betatest_c.Location = New System.Drawing.Point(238, 496)
        Me.betatest_c.Name = "betatest_c"
        Me.betatest_c.Size = New System.Drawing.Size(83, 16)
        Me.betatest_c.TabIndex = 6
        Me.betatest_c.Text = "BETA TEST"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.tabella_4_4_II_c)
        Me.Panel3.Controls.Add(Me.tabella_11_7_I_c)
        Me.Panel3.Controls.Add(Me.Label43)
        Me.Panel3.Controls.Add(Me.Label44)
        Me.Panel3.Controls.Add(Me.tauMinTor_c)
        Me.Panel3.Controls.Add(Me.riferimento_c)
        Me.Panel3.Controls.Add(Me.label_rif)
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Controls.Add(Me.tipolegno_c)
        Me.Panel3.Controls.Add(Me.aiuto_tabClassi_c)
        Me.Panel3.Controls.Add(Me.modifica_casi_c)
        Me.Panel3.Controls.Add(Me.reset_casi_c)
        Me.Panel3.Controls.Add(Me.Label39)
        Me.Panel3.Controls.Add(Me.Label38)
        Me.Panel3.Controls.Add(Me.betaC_c)
        Me.Panel3.Controls.Add(Me.Label37)
        Me.Panel3.Controls.Add(Me.fvd4_c)
        Me.Panel3.Controls.Add(Me.fvd3_c)
        Me.Panel3.Controls.Add(Me.fvd2_c)
        Me.Panel3.Controls.Add(Me.fvd1_c)
        Me.Panel3.Controls.Add(Me.fvd0_c)
        Me.Panel3.Controls.Add(Me.Label36)
        Me.Panel3.Controls.Add(Me.Label35)
        Me.Panel3.Controls.Add(Me.fmd4_c)
        Me.Panel3.Controls.Add(Me.fmd3_c)
        Me.Panel3.Controls.Add(Me.fmd2_c)
        Me.Panel3.Controls.Add(Me.fmd1_c)
        Me.Panel3.Controls.Add(Me.fmd0_c)
        Me.Panel3.Controls.Add(Me.Label34)
        Me.Panel3.Controls.Add(Me.fc0d4_c)
        Me.Panel3.Controls.Add(Me.fc0d3_c)
        Me.Panel3.Controls.Add(Me.fc0d2_c)
        Me.Panel3.Controls.Add(Me.fc0d1_c)
        Me.Panel3.Controls.Add(Me.fc0d0_c)
        Me.Panel3.Controls.Add(Me.Label23)
        Me.Panel3.Controls.Add(Me.ft0d4_c)
        Me.Panel3.Controls.Add(Me.ft0d3_c)
        Me.Panel3.Controls.Add(Me.ft0d2_c)
        Me.Panel3.Controls.Add(Me.ft0d1_c)
        Me.Panel3.Controls.Add(Me.ft0d0_c)
        Me.Panel3.Controls.Add(Me.kdef_c)
        Me.Panel3.Controls.Add(Me.casiLabel_c)
        Me.Panel3.Controls.Add(Me.Label32)
        Me.Panel3.Controls.Add(Me.casi3D4_c)
        Me.Panel3.Controls.Add(Me.casi3D3_c)
        Me.Panel3.Controls.Add(Me.casi3D2_c)
        Me.Panel3.Controls.Add(Me.casi3D1_c)
        Me.Panel3.Controls.Add(Me.casi3D0_c)
        Me.Panel3.Controls.Add(Me.Label31)
        Me.Panel3.Controls.Add(Me.Label28)
        Me.Panel3.Controls.Add(Me.Label30)
        Me.Panel3.Controls.Add(Me.gammaM_c)
        Me.Panel3.Controls.Add(Me.kmod4_c)
        Me.Panel3.Controls.Add(Me.Label29)
        Me.Panel3.Controls.Add(Me.kmod3_c)
        Me.Panel3.Controls.Add(Me.Label26)
        Me.Panel3.Controls.Add(Me.kmod2_c)
        Me.Panel3.Controls.Add(Me.Label27)
        Me.Panel3.Controls.Add(Me.kmod1_c)
        Me.Panel3.Controls.Add(Me.Label25)
        Me.Panel3.Controls.Add(Me.kmod0_c)
        Me.Panel3.Controls.Add(Me.Label24)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.classeServizio_c)
        Me.Panel3.Location = New System.Drawing.Point(5, 278)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(661, 218)
        Me.Panel3.TabIndex = 7
        '
        'tabella_4_4_II_c
        '
        Me.tabella_4_4_II_c.Image = CType(resources.GetObject("tabella_4_4_II_c.Image"), System.Drawing.Image)
        Me.tabella_4_4_II_c.Location = New System.Drawing.Point(488, 112)
        Me.tabella_4_4_II_c.Name = "tabella_4_4_II_c"
        Me.tabella_4_4_II_c.Size = New System.Drawing.Size(34, 76)
        Me.tabella_4_4_II_c.TabIndex = 159
        Me.tabella_4_4_II_c.TabStop = False
        Me.tabella_4_4_II_c.Visible = False
        '
        'tabella_11_7_I_c
        '
        Me.tabella_11_7_I_c.Image = CType(resources.GetObject("tabella_11_7_I_c.Image"), System.Drawing.Image)
        Me.tabella_11_7_I_c.Location = New System.Drawing.Point(493, 41)
        Me.tabella_11_7_I_c.Name = "tabella_11_7_I_c"
        Me.tabella_11_7_I_c.Size = New System.Drawing.Size(43, 68)
        Me.tabella_11_7_I_c.TabIndex = 92
        Me.tabella_11_7_I_c.TabStop = False
        Me.tabella_11_7_I_c.Visible = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label43.Location = New System.Drawing.Point(527, 132)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(16, 20)
        Me.Label43.TabIndex = 157
        Me.Label43.Text = "t"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(544, 144)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(38, 13)
        Me.Label44.TabIndex = 158
        Me.Label44.Text = "min tor"
        '
        'tauMinTor_c
        '
        Me.tauMinTor_c.Location = New System.Drawing.Point(584, 135)
        Me.tauMinTor_c.Name = "tauMinTor_c"
        Me.tauMinTor_c.Size = New System.Drawing.Size(60, 20)
        Me.tauMinTor_c.TabIndex = 156
        '
        'riferimento_c
        '
        Me.riferimento_c.Location = New System.Drawing.Point(530, 12)
        Me.riferimento_c.Name = "riferimento_c"
        Me.riferimento_c.Size = New System.Drawing.Size(114, 20)
        Me.riferimento_c.TabIndex = 154
        '
        'label_rif
        '
        Me.label_rif.AutoSize = True
        Me.label_rif.Location = New System.Drawing.Point(453, 15)
        Me.label_rif.Name = "label_rif"
        Me.label_rif.Size = New System.Drawing.Size(66, 13)
        Me.label_rif.TabIndex = 153
        Me.label_rif.Text = "Riferimento :"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(187, 15)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(63, 13)
        Me.Label22.TabIndex = 152
        Me.Label22.Text = "Tipo legno :"
        '
        'tipolegno_c
        '
        Me.tipolegno_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tipolegno_c.FormattingEnabled = True
        Me.tipolegno_c.Location = New System.Drawing.Point(254, 11)
        Me.tipolegno_c.Name = "tipolegno_c"
        Me.tipolegno_c.Size = New System.Drawing.Size(167, 21)
        Me.tipolegno_c.TabIndex = 151
        '
        'aiuto_tabClassi_c
        '
        Me.aiuto_tabClassi_c.Location = New System.Drawing.Point(144, 8)
        Me.aiuto_tabClassi_c.Name = "aiuto_tabClassi_c"
        Me.aiuto_tabClassi_c.Size = New System.Drawing.Size(18, 23)
        Me.aiuto_tabClassi_c.TabIndex = 150
        Me.aiuto_tabClassi_c.Text = "<"
        Me.aiuto_tabClassi_c.UseVisualStyleBackColor = True
        '
        'modifica_casi_c
        '
        Me.modifica_casi_c.Location = New System.Drawing.Point(181, 186)
        Me.modifica_casi_c.Name = "modifica_casi_c"
        Me.modifica_casi_c.Size = New System.Drawing.Size(22, 22)
        Me.modifica_casi_c.TabIndex = 149
        Me.modifica_casi_c.Text = "M"
        Me.modifica_casi_c.UseVisualStyleBackColor = True
        '
        'reset_casi_c
        '
        Me.reset_casi_c.Location = New System.Drawing.Point(148, 186)
        Me.reset_casi_c.Name = "reset_casi_c"
        Me.reset_casi_c.Size = New System.Drawing.Size(23, 22)
        Me.reset_casi_c.TabIndex = 148
        Me.reset_casi_c.Text = "R"
        Me.reset_casi_c.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label39.Location = New System.Drawing.Point(549, 105)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(19, 20)
        Me.Label39.TabIndex = 146
        Me.Label39.Text = "b"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(566, 117)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(13, 13)
        Me.Label38.TabIndex = 147
        Me.Label38.Text = "c"
        '
        'betaC_c
        '
        Me.betaC_c.Location = New System.Drawing.Point(584, 109)
        Me.betaC_c.Name = "betaC_c"
        Me.betaC_c.Size = New System.Drawing.Size(60, 20)
        Me.betaC_c.TabIndex = 145
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(440, 44)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(25, 13)
        Me.Label37.TabIndex = 144
        Me.Label37.Text = "fv,d"
        '
        'fvd4_c
        '
        Me.fvd4_c.Location = New System.Drawing.Point(430, 163)
        Me.fvd4_c.Name = "fvd4_c"
        Me.fvd4_c.ReadOnly = True
        Me.fvd4_c.Size = New System.Drawing.Size(54, 20)
        Me.fvd4_c.TabIndex = 143
        '
        'fvd3_c
        '
        Me.fvd3_c.Location = New System.Drawing.Point(430, 139)
        Me.fvd3_c.Name = "fvd3_c"
        Me.fvd3_c.ReadOnly = True
        Me.fvd3_c.Size = New System.Drawing.Size(54, 20)
        Me.fvd3_c.TabIndex = 142
        '
        'fvd2_c
        '
        Me.fvd2_c.Location = New System.Drawing.Point(430, 114)
        Me.fvd2_c.Name = "fvd2_c"
        Me.fvd2_c.ReadOnly = True
        Me.fvd2_c.Size = New System.Drawing.Size(54, 20)
        Me.fvd2_c.TabIndex = 141
        '
        'fvd1_c
        '
        Me.fvd1_c.Location = New System.Drawing.Point(430, 90)
        Me.fvd1_c.Name = "fvd1_c"
        Me.fvd1_c.ReadOnly = True
        Me.fvd1_c.Size = New System.Drawing.Size(54, 20)
        Me.fvd1_c.TabIndex = 140
        '
        'fvd0_c
        '
        Me.fvd0_c.Location = New System.Drawing.Point(430, 65)
        Me.fvd0_c.Name = "fvd0_c"
        Me.fvd0_c.ReadOnly = True
        Me.fvd0_c.Size = New System.Drawing.Size(54, 20)
        Me.fvd0_c.TabIndex = 139
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(253, 190)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(91, 13)
        Me.Label36.TabIndex = 138
        Me.Label36.Text = "(*) valori per Kh=1"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(380, 44)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(40, 13)
        Me.Label35.TabIndex = 137
        Me.Label35.Text = "fm,d (*)"
        '
        'fmd4_c
        '
        Me.fmd4_c.Location = New System.Drawing.Point(370, 163)
        Me.fmd4_c.Name = "fmd4_c"
        Me.fmd4_c.ReadOnly = True
        Me.fmd4_c.Size = New System.Drawing.Size(54, 20)
        Me.fmd4_c.TabIndex = 136
        '
        'fmd3_c
        '
        Me.fmd3_c.Location = New System.Drawing.Point(370, 139)
        Me.fmd3_c.Name = "fmd3_c"
        Me.fmd3_c.ReadOnly = True
        Me.fmd3_c.Size = New System.Drawing.Size(54, 20)
        Me.fmd3_c.TabIndex = 135
        '
        'fmd2_c
        '
        Me.fmd2_c.Location = New System.Drawing.Point(370, 114)
        Me.fmd2_c.Name = "fmd2_c"
        Me.fmd2_c.ReadOnly = True
        Me.fmd2_c.Size = New System.Drawing.Size(54, 20)
        Me.fmd2_c.TabIndex = 134
        '
        'fmd1_c
        '
        Me.fmd1_c.Location = New System.Drawing.Point(370, 90)
        Me.fmd1_c.Name = "fmd1_c"
        Me.fmd1_c.ReadOnly = True
        Me.fmd1_c.Size = New System.Drawing.Size(54, 20)
        Me.fmd1_c.TabIndex = 133
        '
        'fmd0_c
        '
        Me.fmd0_c.Location = New System.Drawing.Point(370, 65)
        Me.fmd0_c.Name = "fmd0_c"
        Me.fmd0_c.ReadOnly = True
        Me.fmd0_c.Size = New System.Drawing.Size(54, 20)
        Me.fmd0_c.TabIndex = 132
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(320, 44)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(34, 13)
        Me.Label34.TabIndex = 131
        Me.Label34.Text = "fc,0,d"
        '
        'fc0d4_c
        '
        Me.fc0d4_c.Location = New System.Drawing.Point(310, 163)
        Me.fc0d4_c.Name = "fc0d4_c"
        Me.fc0d4_c.ReadOnly = True
        Me.fc0d4_c.Size = New System.Drawing.Size(54, 20)
        Me.fc0d4_c.TabIndex = 130
        '
        'fc0d3_c
        '
        Me.fc0d3_c.Location = New System.Drawing.Point(310, 139)
        Me.fc0d3_c.Name = "fc0d3_c"
        Me.fc0d3_c.ReadOnly = True
        Me.fc0d3_c.Size = New System.Drawing.Size(54, 20)
        Me.fc0d3_c.TabIndex = 129
        '
        'fc0d2_c
        '
        Me.fc0d2_c.Location = New System.Drawing.Point(310, 114)
        Me.fc0d2_c.Name = "fc0d2_c"
        Me.fc0d2_c.ReadOnly = True
        Me.fc0d2_c.Size = New System.Drawing.Size(54, 20)
        Me.fc0d2_c.TabIndex = 128
        '
        'fc0d1_c
        '
        Me.fc0d1_c.Location = New System.Drawing.Point(310, 90)
        Me.fc0d1_c.Name = "fc0d1_c"
        Me.fc0d1_c.ReadOnly = True
        Me.fc0d1_c.Size = New System.Drawing.Size(54, 20)
        Me.fc0d1_c.TabIndex = 127
        '
        'fc0d0_c
        '
        Me.fc0d0_c.Location = New System.Drawing.Point(310, 65)
        Me.fc0d0_c.Name = "fc0d0_c"
        Me.fc0d0_c.ReadOnly = True
        Me.fc0d0_c.Size = New System.Drawing.Size(54, 20)
        Me.fc0d0_c.TabIndex = 126
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(256, 44)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(44, 13)
        Me.Label23.TabIndex = 125
        Me.Label23.Text = "ft,0,d (*)"
        '
        'ft0d4_c
        '
        Me.ft0d4_c.Location = New System.Drawing.Point(250, 163)
        Me.ft0d4_c.Name = "ft0d4_c"
        Me.ft0d4_c.ReadOnly = True
        Me.ft0d4_c.Size = New System.Drawing.Size(54, 20)
        Me.ft0d4_c.TabIndex = 124
        '
        'ft0d3_c
        '
        Me.ft0d3_c.Location = New System.Drawing.Point(250, 139)
        Me.ft0d3_c.Name = "ft0d3_c"
        Me.ft0d3_c.ReadOnly = True
        Me.ft0d3_c.Size = New System.Drawing.Size(54, 20)
        Me.ft0d3_c.TabIndex = 123
        '
        'ft0d2_c
        '
        Me.ft0d2_c.Location = New System.Drawing.Point(250, 114)
        Me.ft0d2_c.Name = "ft0d2_c"
        Me.ft0d2_c.ReadOnly = True
        Me.ft0d2_c.Size = New System.Drawing.Size(54, 20)
        Me.ft0d2_c.TabIndex = 122
        '
        'ft0d1_c
        '
        Me.ft0d1_c.Location = New System.Drawing.Point(250, 90)
        Me.ft0d1_c.Name = "ft0d1_c"
        Me.ft0d1_c.ReadOnly = True
        Me.ft0d1_c.Size = New System.Drawing.Size(54, 20)
        Me.ft0d1_c.TabIndex = 121
        '
        'ft0d0_c
        '
        Me.ft0d0_c.Location = New System.Drawing.Point(250, 65)
        Me.ft0d0_c.Name = "ft0d0_c"
        Me.ft0d0_c.ReadOnly = True
        Me.ft0d0_c.Size = New System.Drawing.Size(54, 20)
        Me.ft0d0_c.TabIndex = 120
        '
        'kdef_c
        '
        Me.kdef_c.Location = New System.Drawing.Point(584, 83)
        Me.kdef_c.Name = "kdef_c"
        Me.kdef_c.Size = New System.Drawing.Size(60, 20)
        Me.kdef_c.TabIndex = 117
        '
        'casiLabel_c
        '
        Me.casiLabel_c.AutoSize = True
        Me.casiLabel_c.Location = New System.Drawing.Point(160, 44)
        Me.casiLabel_c.Name = "casiLabel_c"
        Me.casiLabel_c.Size = New System.Drawing.Size(27, 13)
        Me.casiLabel_c.TabIndex = 116
        Me.casiLabel_c.Text = "Casi"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(546, 88)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(29, 13)
        Me.Label32.TabIndex = 110
        Me.Label32.Text = "Kdef"
        '
        'casi3D4_c
        '
        Me.casi3D4_c.Location = New System.Drawing.Point(149, 163)
        Me.casi3D4_c.Name = "casi3D4_c"
        Me.casi3D4_c.ReadOnly = True
        Me.casi3D4_c.Size = New System.Drawing.Size(54, 20)
        Me.casi3D4_c.TabIndex = 109
        '
        'casi3D3_c
        '
        Me.casi3D3_c.Location = New System.Drawing.Point(149, 139)
        Me.casi3D3_c.Name = "casi3D3_c"
        Me.casi3D3_c.ReadOnly = True
        Me.casi3D3_c.Size = New System.Drawing.Size(54, 20)
        Me.casi3D3_c.TabIndex = 108
        '
        'casi3D2_c
        '
        Me.casi3D2_c.Location = New System.Drawing.Point(149, 114)
        Me.casi3D2_c.Name = "casi3D2_c"
        Me.casi3D2_c.ReadOnly = True
        Me.casi3D2_c.Size = New System.Drawing.Size(54, 20)
        Me.casi3D2_c.TabIndex = 107
        '
        'casi3D1_c
        '
        Me.casi3D1_c.Location = New System.Drawing.Point(149, 90)
        Me.casi3D1_c.Name = "casi3D1_c"
        Me.casi3D1_c.ReadOnly = True
        Me.casi3D1_c.Size = New System.Drawing.Size(54, 20)
        Me.casi3D1_c.TabIndex = 106
        '
        'casi3D0_c
        '
        Me.casi3D0_c.Location = New System.Drawing.Point(149, 65)
        Me.casi3D0_c.Name = "casi3D0_c"
        Me.casi3D0_c.ReadOnly = True
        Me.casi3D0_c.Size = New System.Drawing.Size(54, 20)
        Me.casi3D0_c.TabIndex = 105
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(94, 44)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(34, 13)
        Me.Label31.TabIndex = 104
        Me.Label31.Text = "Kmod"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(560, 65)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(15, 13)
        Me.Label28.TabIndex = 103
        Me.Label28.Text = "m"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label30.Location = New System.Drawing.Point(549, 55)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(16, 20)
        Me.Label30.TabIndex = 102
        Me.Label30.Text = "g"
        '
        'gammaM_c
        '
        Me.gammaM_c.Location = New System.Drawing.Point(584, 59)
        Me.gammaM_c.Name = "gammaM_c"
        Me.gammaM_c.Size = New System.Drawing.Size(60, 20)
        Me.gammaM_c.TabIndex = 101
        '
        'kmod4_c
        '
        Me.kmod4_c.Location = New System.Drawing.Point(89, 163)
        Me.kmod4_c.Name = "kmod4_c"
        Me.kmod4_c.Size = New System.Drawing.Size(54, 20)
        Me.kmod4_c.TabIndex = 100
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(12, 165)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(57, 13)
        Me.Label29.TabIndex = 99
        Me.Label29.Text = "Istantanea"
        '
        'kmod3_c
        '
        Me.kmod3_c.Location = New System.Drawing.Point(89, 139)
        Me.kmod3_c.Name = "kmod3_c"
        Me.kmod3_c.Size = New System.Drawing.Size(54, 20)
        Me.kmod3_c.TabIndex = 98
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(12, 141)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(35, 13)
        Me.Label26.TabIndex = 97
        Me.Label26.Text = "Breve"
        '
        'kmod2_c
        '
        Me.kmod2_c.Location = New System.Drawing.Point(89, 114)
        Me.kmod2_c.Name = "kmod2_c"
        Me.kmod2_c.Size = New System.Drawing.Size(54, 20)
        Me.kmod2_c.TabIndex = 96
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(12, 116)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(36, 13)
        Me.Label27.TabIndex = 95
        Me.Label27.Text = "Media"
        '
        'kmod1_c
        '
        Me.kmod1_c.Location = New System.Drawing.Point(89, 90)
        Me.kmod1_c.Name = "kmod1_c"
        Me.kmod1_c.Size = New System.Drawing.Size(54, 20)
        Me.kmod1_c.TabIndex = 94
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(12, 92)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(37, 13)
        Me.Label25.TabIndex = 93
        Me.Label25.Text = "Lunga"
        '
        'kmod0_c
        '
        Me.kmod0_c.Location = New System.Drawing.Point(89, 65)
        Me.kmod0_c.Name = "kmod0_c"
        Me.kmod0_c.Size = New System.Drawing.Size(54, 20)
        Me.kmod0_c.TabIndex = 92
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(12, 67)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(64, 13)
        Me.Label24.TabIndex = 91
        Me.Label24.Text = "Permanente"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(11, 12)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(93, 13)
        Me.Label21.TabIndex = 86
        Me.Label21.Text = "Classe di servizio :"
        '
        'classeServizio_c
        '
        Me.classeServizio_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.classeServizio_c.FormattingEnabled = True
        Me.classeServizio_c.Location = New System.Drawing.Point(108, 9)
        Me.classeServizio_c.Name = "classeServizio_c"
        Me.classeServizio_c.Size = New System.Drawing.Size(34, 21)
        Me.classeServizio_c.TabIndex = 85
        '
        'reset_c
        '
        Me.reset_c.Location = New System.Drawing.Point(6, 500)
        Me.reset_c.Name = "reset_c"
        Me.reset_c.Size = New System.Drawing.Size(24, 28)
        Me.reset_c.TabIndex = 8
        Me.reset_c.Text = "R"
        Me.reset_c.UseVisualStyleBackColor = True
        '
        'stampaestesa_c
        '
        Me.stampaestesa_c.AutoSize = True
        Me.stampaestesa_c.Location = New System.Drawing.Point(333, 498)
        Me.stampaestesa_c.Name = "stampaestesa_c"
        Me.stampaestesa_c.Size = New System.Drawing.Size(96, 17)
        Me.stampaestesa_c.TabIndex = 14
        Me.stampaestesa_c.Text = "Stampa estesa"
        Me.stampaestesa_c.UseVisualStyleBackColor = True
        '
        'info_c
        '
        Me.info_c.AutoSize = True
        Me.info_c.Location = New System.Drawing.Point(69, 502)
        Me.info_c.Name = "info_c"
        Me.info_c.Size = New System.Drawing.Size(24, 13)
        Me.info_c.TabIndex = 89
        Me.info_c.Text = "info"
        '
        'manuale_c
        '
        Me.manuale_c.Image = CType(resources.GetObject("manuale_c.Image"), System.Drawing.Image)
        Me.manuale_c.Location = New System.Drawing.Point(32, 500)
        Me.manuale_c.Name = "manuale_c"
        Me.manuale_c.Size = New System.Drawing.Size(24, 28)
        Me.manuale_c.TabIndex = 90
        Me.manuale_c.UseVisualStyleBackColor = True
        '
        'ordinaPerSezione_c
        '
        Me.ordinaPerSezione_c.AutoSize = True
        Me.ordinaPerSezione_c.Location = New System.Drawing.Point(333, 516)
        Me.ordinaPerSezione_c.Name = "ordinaPerSezione_c"
        Me.ordinaPerSezione_c.Size = New System.Drawing.Size(114, 17)
        Me.ordinaPerSezione_c.TabIndex = 91
        Me.ordinaPerSezione_c.Text = "Ordina per sezione"
        Me.ordinaPerSezione_c.UseVisualStyleBackColor = True
        '
        'L00_principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(672, 534)
        Me.Controls.Add(Me.ordinaPerSezione_c)
        Me.Controls.Add(Me.betatest_c)
        Me.Controls.Add(Me.manuale_c)
        Me.Controls.Add(Me.info_c)
        Me.Controls.Add(Me.stampaestesa_c)
        Me.Controls.Add(Me.reset_c)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.annulla_c)
        Me.Controls.Add(Me.chiudi_c)
        Me.Controls.Add(Me.esegui_c)
        Me.Controls.Add(Me.fileoutput_c)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "L00_principale"
        Me.Text = "VERIFICA ASTE IN LEGNO"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.fileoutput_c.ResumeLayout(False)
        Me.fileoutput_c.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.tabella_4_4_II_c, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabella_11_7_I_c, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

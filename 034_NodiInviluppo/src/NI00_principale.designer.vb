Partial Class NI00_principale
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NI00_principale))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.c_aggiorna_3d = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.soloNodoBase_c = New System.Windows.Forms.RadioButton()
        Me.betatest_c = New System.Windows.Forms.Label()
        Me.selezPerDescr_c = New System.Windows.Forms.RadioButton()
        Me.selezPerNome_c = New System.Windows.Forms.RadioButton()
        Me.c_nomeastabase04 = New System.Windows.Forms.TextBox()
        Me.c_labelastabase04 = New System.Windows.Forms.Label()
        Me.c_astepundes04 = New System.Windows.Forms.ComboBox()
        Me.c_stringanomiaste04 = New System.Windows.Forms.TextBox()
        Me.c_nomeastabase03 = New System.Windows.Forms.TextBox()
        Me.c_labelastabase03 = New System.Windows.Forms.Label()
        Me.c_astepundes03 = New System.Windows.Forms.ComboBox()
        Me.c_stringanomiaste03 = New System.Windows.Forms.TextBox()
        Me.c_nomeastabase02 = New System.Windows.Forms.TextBox()
        Me.c_labelastabase02 = New System.Windows.Forms.Label()
        Me.c_astepundes02 = New System.Windows.Forms.ComboBox()
        Me.c_stringanomiaste02 = New System.Windows.Forms.TextBox()
        Me.c_nomeastabase01 = New System.Windows.Forms.TextBox()
        Me.c_labelastabase01 = New System.Windows.Forms.Label()
        Me.c_astepundes01 = New System.Windows.Forms.ComboBox()
        Me.c_stringanomiaste01 = New System.Windows.Forms.TextBox()
        Me.c_nomeastabase00 = New System.Windows.Forms.TextBox()
        Me.c_labelastabase00 = New System.Windows.Forms.Label()
        Me.c_astepundes00 = New System.Windows.Forms.ComboBox()
        Me.c_stringanomiaste00 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_nomenodobase = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c_nroastebase = New System.Windows.Forms.ComboBox()
        Me.c_nodipundes = New System.Windows.Forms.ComboBox()
        Me.c_stringanominodi = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.c_casi_slu = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.c_sesOper = New System.Windows.Forms.ComboBox()
        Me.c_tipver09 = New System.Windows.Forms.TextBox()
        Me.c_tipver08 = New System.Windows.Forms.TextBox()
        Me.c_tipver07 = New System.Windows.Forms.TextBox()
        Me.c_tipver06 = New System.Windows.Forms.TextBox()
        Me.c_tipver05 = New System.Windows.Forms.TextBox()
        Me.c_tipver04 = New System.Windows.Forms.TextBox()
        Me.c_tipver03 = New System.Windows.Forms.TextBox()
        Me.c_tipver02 = New System.Windows.Forms.TextBox()
        Me.c_tipver01 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.c_tipver00 = New System.Windows.Forms.TextBox()
        Me.c_selCas09 = New System.Windows.Forms.CheckBox()
        Me.c_selCas08 = New System.Windows.Forms.CheckBox()
        Me.c_selCas07 = New System.Windows.Forms.CheckBox()
        Me.c_selCas06 = New System.Windows.Forms.CheckBox()
        Me.c_selCas05 = New System.Windows.Forms.CheckBox()
        Me.c_selCas04 = New System.Windows.Forms.CheckBox()
        Me.c_selCas03 = New System.Windows.Forms.CheckBox()
        Me.c_selCas02 = New System.Windows.Forms.CheckBox()
        Me.c_selCas01 = New System.Windows.Forms.CheckBox()
        Me.c_des09 = New System.Windows.Forms.TextBox()
        Me.c_des08 = New System.Windows.Forms.TextBox()
        Me.c_des07 = New System.Windows.Forms.TextBox()
        Me.c_des06 = New System.Windows.Forms.TextBox()
        Me.c_des05 = New System.Windows.Forms.TextBox()
        Me.c_des04 = New System.Windows.Forms.TextBox()
        Me.c_des03 = New System.Windows.Forms.TextBox()
        Me.c_des02 = New System.Windows.Forms.TextBox()
        Me.c_des01 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.c_des00 = New System.Windows.Forms.TextBox()
        Me.c_Vscroll1 = New System.Windows.Forms.VScrollBar()
        Me.c_indice09 = New System.Windows.Forms.Label()
        Me.c_nses09 = New System.Windows.Forms.TextBox()
        Me.c_nome09 = New System.Windows.Forms.TextBox()
        Me.c_indice08 = New System.Windows.Forms.Label()
        Me.c_nses08 = New System.Windows.Forms.TextBox()
        Me.c_nome08 = New System.Windows.Forms.TextBox()
        Me.c_indice07 = New System.Windows.Forms.Label()
        Me.c_nses07 = New System.Windows.Forms.TextBox()
        Me.c_nome07 = New System.Windows.Forms.TextBox()
        Me.c_indice06 = New System.Windows.Forms.Label()
        Me.c_nses06 = New System.Windows.Forms.TextBox()
        Me.c_nome06 = New System.Windows.Forms.TextBox()
        Me.c_indice05 = New System.Windows.Forms.Label()
        Me.c_nses05 = New System.Windows.Forms.TextBox()
        Me.c_nome05 = New System.Windows.Forms.TextBox()
        Me.c_indice04 = New System.Windows.Forms.Label()
        Me.c_nses04 = New System.Windows.Forms.TextBox()
        Me.c_nome04 = New System.Windows.Forms.TextBox()
        Me.c_indice03 = New System.Windows.Forms.Label()
        Me.c_nses03 = New System.Windows.Forms.TextBox()
        Me.c_nome03 = New System.Windows.Forms.TextBox()
        Me.c_indice02 = New System.Windows.Forms.Label()
        Me.c_nses02 = New System.Windows.Forms.TextBox()
        Me.c_nome02 = New System.Windows.Forms.TextBox()
        Me.c_indice01 = New System.Windows.Forms.Label()
        Me.c_nses01 = New System.Windows.Forms.TextBox()
        Me.c_nome01 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.c_indice00 = New System.Windows.Forms.Label()
        Me.c_nses00 = New System.Windows.Forms.TextBox()
        Me.c_nome00 = New System.Windows.Forms.TextBox()
        Me.c_selCas00 = New System.Windows.Forms.CheckBox()
        Me.c_nrocas = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.c_soltot = New System.Windows.Forms.TextBox()
        Me.c_titoloTabella = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.c_copIncludiMassimi = New System.Windows.Forms.CheckBox()
        Me.c_copTesto = New System.Windows.Forms.Button()
        Me.c_massimi = New System.Windows.Forms.CheckBox()
        Me.c_copiaExcel = New System.Windows.Forms.Button()
        Me.c_tabellarisultati = New System.Windows.Forms.ListBox()
        Me.c_dischema = New System.Windows.Forms.Button()
        Me.annulla_c = New System.Windows.Forms.Button()
        Me.chiudi_c = New System.Windows.Forms.Button()
        Me.esegui_c = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.c_rifris_nomeasta = New System.Windows.Forms.TextBox()
        Me.c_rifris_reazioni = New System.Windows.Forms.CheckBox()
        Me.c_rifris_coordsuNodobase = New System.Windows.Forms.CheckBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.c_rifris_fine = New System.Windows.Forms.RadioButton()
        Me.c_rifris_inizio = New System.Windows.Forms.RadioButton()
        Me.c_rifris_dato = New System.Windows.Forms.RadioButton()
        Me.c_rifris_astapilota = New System.Windows.Forms.RadioButton()
        Me.c_rifris_globale = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.c_assiris_ori2 = New System.Windows.Forms.TextBox()
        Me.c_assiris_ori1 = New System.Windows.Forms.TextBox()
        Me.c_assiris_ori0 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.c_assiris_Y2 = New System.Windows.Forms.TextBox()
        Me.c_assiris_Y1 = New System.Windows.Forms.TextBox()
        Me.c_assiris_Y0 = New System.Windows.Forms.TextBox()
        Me.c_assiris_X2 = New System.Windows.Forms.TextBox()
        Me.c_assiris_X1 = New System.Windows.Forms.TextBox()
        Me.c_assiris_X0 = New System.Windows.Forms.TextBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape3 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_descrizione = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.apri_c = New System.Windows.Forms.Button()
        Me.salva_c = New System.Windows.Forms.Button()
        Me.manuale_c = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.c_aggiorna_3d)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.soloNodoBase_c)
        Me.Panel2.Controls.Add(Me.betatest_c)
        Me.Panel2.Controls.Add(Me.selezPerDescr_c)
        Me.Panel2.Controls.Add(Me.selezPerNome_c)
        Me.Panel2.Controls.Add(Me.c_nomeastabase04)
        Me.Panel2.Controls.Add(Me.c_labelastabase04)
        Me.Panel2.Controls.Add(Me.c_astepundes04)
        Me.Panel2.Controls.Add(Me.c_stringanomiaste04)
        Me.Panel2.Controls.Add(Me.c_nomeastabase03)
        Me.Panel2.Controls.Add(Me.c_labelastabase03)
        Me.Panel2.Controls.Add(Me.c_astepundes03)
        Me.Panel2.Controls.Add(Me.c_stringanomiaste03)
        Me.Panel2.Controls.Add(Me.c_nomeastabase02)
        Me.Panel2.Controls.Add(Me.c_labelastabase02)
        Me.Panel2.Controls.Add(Me.c_astepundes02)
        Me.Panel2.Controls.Add(Me.c_stringanomiaste02)
        Me.Panel2.Controls.Add(Me.c_nomeastabase01)
        Me.Panel2.Controls.Add(Me.c_labelastabase01)
        Me.Panel2.Controls.Add(Me.c_astepundes01)
        Me.Panel2.Controls.Add(Me.c_stringanomiaste01)
        Me.Panel2.Controls.Add(Me.c_nomeastabase00)
        Me.Panel2.Controls.Add(Me.c_labelastabase00)
        Me.Panel2.Controls.Add(Me.c_astepundes00)
        Me.Panel2.Controls.Add(Me.c_stringanomiaste00)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.c_nomenodobase)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.c_nroastebase)
        Me.Panel2.Controls.Add(Me.c_nodipundes)
        Me.Panel2.Controls.Add(Me.c_stringanominodi)
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(593, 207)
        Me.Panel2.TabIndex = 2
        '
        'c_aggiorna_3d
        '
        Me.c_aggiorna_3d.Location = New System.Drawing.Point(513, 4)
        Me.c_aggiorna_3d.Name = "c_aggiorna_3d"
        Me.c_aggiorna_3d.Size = New System.Drawing.Size(68, 28)
        Me.c_aggiorna_3d.TabIndex = 191
        Me.c_aggiorna_3d.Text = "Aggiorna"
        Me.c_aggiorna_3d.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(49, 39)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 190
        Me.Label6.Text = "Nodo base"
        '
        'soloNodoBase_c
        '
        Me.soloNodoBase_c.AutoSize = True
        Me.soloNodoBase_c.Location = New System.Drawing.Point(155, 7)
        Me.soloNodoBase_c.Name = "soloNodoBase_c"
        Me.soloNodoBase_c.Size = New System.Drawing.Size(99, 17)
        Me.soloNodoBase_c.TabIndex = 189
        Me.soloNodoBase_c.TabStop = True
        Me.soloNodoBase_c.Text = "Solo nodo base"
        Me.soloNodoBase_c.UseVisualStyleBackColor = True
        '
        'betatest_c
        '
        Me.betatest_c.AutoSize = True
        Me.betatest_c.BackColor = System.Drawing.Color.Black
        Me.betatest_c.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.betatest_c.ForeColor = System.Drawing.Color.Red
        Me.betatest_c.Location = New System.Drawing.Point(328, 5)
        Me.betatest_c.Name = "betatest_c"
        Me.betatest_c.Size = New System.Drawing.Size(83, 16)
        Me.betatest_c.TabIndex = 142
        Me.betatest_c.Text = "BETA TEST"
        '
        'selezPerDescr_c
        '
        Me.selezPerDescr_c.AutoSize = True
        Me.selezPerDescr_c.Location = New System.Drawing.Point(346, 35)
        Me.selezPerDescr_c.Name = "selezPerDescr_c"
        Me.selezPerDescr_c.Size = New System.Drawing.Size(141, 17)
        Me.selezPerDescr_c.TabIndex = 133
        Me.selezPerDescr_c.TabStop = True
        Me.selezPerDescr_c.Text = "Altri nodi per Descrizione"
        Me.selezPerDescr_c.UseVisualStyleBackColor = True
        '
        'selezPerNome_c
        '
        Me.selezPerNome_c.AutoSize = True
        Me.selezPerNome_c.Location = New System.Drawing.Point(156, 36)
        Me.selezPerNome_c.Name = "selezPerNome_c"
        Me.selezPerNome_c.Size = New System.Drawing.Size(117, 17)
        Me.selezPerNome_c.TabIndex = 132
        Me.selezPerNome_c.TabStop = True
        Me.selezPerNome_c.Text = "Altri nodi  per Nome"
        Me.selezPerNome_c.UseVisualStyleBackColor = True
        '
        'c_nomeastabase04
        '
        Me.c_nomeastabase04.Location = New System.Drawing.Point(47, 178)
        Me.c_nomeastabase04.Name = "c_nomeastabase04"
        Me.c_nomeastabase04.Size = New System.Drawing.Size(60, 20)
        Me.c_nomeastabase04.TabIndex = 131
        '
        'c_labelastabase04
        '
        Me.c_labelastabase04.AutoSize = True
        Me.c_labelastabase04.Location = New System.Drawing.Point(8, 182)
        Me.c_labelastabase04.Name = "c_labelastabase04"
        Me.c_labelastabase04.Size = New System.Drawing.Size(37, 13)
        Me.c_labelastabase04.TabIndex = 130
        Me.c_labelastabase04.Text = "Aste 5"
        '
        'c_astepundes04
        '
        Me.c_astepundes04.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_astepundes04.FormattingEnabled = True
        Me.c_astepundes04.Location = New System.Drawing.Point(343, 177)
        Me.c_astepundes04.Name = "c_astepundes04"
        Me.c_astepundes04.Size = New System.Drawing.Size(153, 21)
        Me.c_astepundes04.TabIndex = 129
        '
        'c_stringanomiaste04
        '
        Me.c_stringanomiaste04.Location = New System.Drawing.Point(110, 178)
        Me.c_stringanomiaste04.Name = "c_stringanomiaste04"
        Me.c_stringanomiaste04.Size = New System.Drawing.Size(230, 20)
        Me.c_stringanomiaste04.TabIndex = 128
        '
        'c_nomeastabase03
        '
        Me.c_nomeastabase03.Location = New System.Drawing.Point(47, 154)
        Me.c_nomeastabase03.Name = "c_nomeastabase03"
        Me.c_nomeastabase03.Size = New System.Drawing.Size(60, 20)
        Me.c_nomeastabase03.TabIndex = 127
        '
        'c_labelastabase03
        '
        Me.c_labelastabase03.AutoSize = True
        Me.c_labelastabase03.Location = New System.Drawing.Point(8, 158)
        Me.c_labelastabase03.Name = "c_labelastabase03"
        Me.c_labelastabase03.Size = New System.Drawing.Size(37, 13)
        Me.c_labelastabase03.TabIndex = 126
        Me.c_labelastabase03.Text = "Aste 4"
        '
        'c_astepundes03
        '
        Me.c_astepundes03.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_astepundes03.FormattingEnabled = True
        Me.c_astepundes03.Location = New System.Drawing.Point(343, 153)
        Me.c_astepundes03.Name = "c_astepundes03"
        Me.c_astepundes03.Size = New System.Drawing.Size(153, 21)
        Me.c_astepundes03.TabIndex = 125
        '
        'c_stringanomiaste03
        '
        Me.c_stringanomiaste03.Location = New System.Drawing.Point(110, 154)
        Me.c_stringanomiaste03.Name = "c_stringanomiaste03"
        Me.c_stringanomiaste03.Size = New System.Drawing.Size(230, 20)
        Me.c_stringanomiaste03.TabIndex = 124
        '
        'c_nomeastabase02
        '
        Me.c_nomeastabase02.Location = New System.Drawing.Point(47, 130)
        Me.c_nomeastabase02.Name = "c_nomeastabase02"
        Me.c_nomeastabase02.Size = New System.Drawing.Size(60, 20)
        Me.c_nomeastabase02.TabIndex = 123
        '
        'c_labelastabase02
        '
        Me.c_labelastabase02.AutoSize = True
        Me.c_labelastabase02.Location = New System.Drawing.Point(8, 134)
        Me.c_labelastabase02.Name = "c_labelastabase02"
        Me.c_labelastabase02.Size = New System.Drawing.Size(37, 13)
        Me.c_labelastabase02.TabIndex = 122
        Me.c_labelastabase02.Text = "Aste 3"
        '
        'c_astepundes02
        '
        Me.c_astepundes02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_astepundes02.FormattingEnabled = True
        Me.c_astepundes02.Location = New System.Drawing.Point(343, 129)
        Me.c_astepundes02.Name = "c_astepundes02"
        Me.c_astepundes02.Size = New System.Drawing.Size(153, 21)
        Me.c_astepundes02.TabIndex = 121
        '
        'c_stringanomiaste02
        '
        Me.c_stringanomiaste02.Location = New System.Drawing.Point(110, 130)
        Me.c_stringanomiaste02.Name = "c_stringanomiaste02"
        Me.c_stringanomiaste02.Size = New System.Drawing.Size(230, 20)
        Me.c_stringanomiaste02.TabIndex = 120
        '
        'c_nomeastabase01
        '
        Me.c_nomeastabase01.Location = New System.Drawing.Point(47, 106)
        Me.c_nomeastabase01.Name = "c_nomeastabase01"
        Me.c_nomeastabase01.Size = New System.Drawing.Size(60, 20)
        Me.c_nomeastabase01.TabIndex = 119
        '
        'c_labelastabase01
        '
        Me.c_labelastabase01.AutoSize = True
        Me.c_labelastabase01.Location = New System.Drawing.Point(8, 110)
        Me.c_labelastabase01.Name = "c_labelastabase01"
        Me.c_labelastabase01.Size = New System.Drawing.Size(37, 13)
        Me.c_labelastabase01.TabIndex = 118
        Me.c_labelastabase01.Text = "Aste 2"
        '
        'c_astepundes01
        '
        Me.c_astepundes01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_astepundes01.FormattingEnabled = True
        Me.c_astepundes01.Location = New System.Drawing.Point(343, 105)
        Me.c_astepundes01.Name = "c_astepundes01"
        Me.c_astepundes01.Size = New System.Drawing.Size(153, 21)
        Me.c_astepundes01.TabIndex = 117
        '
        'c_stringanomiaste01
        '
        Me.c_stringanomiaste01.Location = New System.Drawing.Point(110, 106)
        Me.c_stringanomiaste01.Name = "c_stringanomiaste01"
        Me.c_stringanomiaste01.Size = New System.Drawing.Size(230, 20)
        Me.c_stringanomiaste01.TabIndex = 116
        '
        'c_nomeastabase00
        '
        Me.c_nomeastabase00.Location = New System.Drawing.Point(47, 82)
        Me.c_nomeastabase00.Name = "c_nomeastabase00"
        Me.c_nomeastabase00.Size = New System.Drawing.Size(60, 20)
        Me.c_nomeastabase00.TabIndex = 115
        '
        'c_labelastabase00
        '
        Me.c_labelastabase00.AutoSize = True
        Me.c_labelastabase00.Location = New System.Drawing.Point(8, 86)
        Me.c_labelastabase00.Name = "c_labelastabase00"
        Me.c_labelastabase00.Size = New System.Drawing.Size(37, 13)
        Me.c_labelastabase00.TabIndex = 114
        Me.c_labelastabase00.Text = "Aste 1"
        '
        'c_astepundes00
        '
        Me.c_astepundes00.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_astepundes00.FormattingEnabled = True
        Me.c_astepundes00.Location = New System.Drawing.Point(343, 81)
        Me.c_astepundes00.Name = "c_astepundes00"
        Me.c_astepundes00.Size = New System.Drawing.Size(153, 21)
        Me.c_astepundes00.TabIndex = 113
        '
        'c_stringanomiaste00
        '
        Me.c_stringanomiaste00.Location = New System.Drawing.Point(110, 82)
        Me.c_stringanomiaste00.Name = "c_stringanomiaste00"
        Me.c_stringanomiaste00.Size = New System.Drawing.Size(230, 20)
        Me.c_stringanomiaste00.TabIndex = 112
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, NI40_NRORIG_CASI)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 110
        Me.Label1.Text = "Numero aste :"
        '
        'c_nomenodobase
        '
        Me.c_nomenodobase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_nomenodobase.Location = New System.Drawing.Point(47, 58)
        Me.c_nomenodobase.Name = "c_nomenodobase"
        Me.c_nomenodobase.Size = New System.Drawing.Size(60, 20)
        Me.c_nomenodobase.TabIndex = 109
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 108
        Me.Label2.Text = "Nodi"
        '
        'c_nroastebase
        '
        Me.c_nroastebase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_nroastebase.FormattingEnabled = True
        Me.c_nroastebase.Location = New System.Drawing.Point(81, 5)
        Me.c_nroastebase.Name = "c_nroastebase"
        Me.c_nroastebase.Size = New System.Drawing.Size(42, 21)
        Me.c_nroastebase.TabIndex = 87
        '
        'c_nodipundes
        '
        Me.c_nodipundes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_nodipundes.FormattingEnabled = True
        Me.c_nodipundes.Location = New System.Drawing.Point(343, 57)
        Me.c_nodipundes.Name = "c_nodipundes"
        Me.c_nodipundes.Size = New System.Drawing.Size(153, 21)
        Me.c_nodipundes.TabIndex = 85
        '
        'c_stringanominodi
        '
        Me.c_stringanominodi.Location = New System.Drawing.Point(110, 58)
        Me.c_stringanominodi.Name = "c_stringanominodi"
        Me.c_stringanominodi.Size = New System.Drawing.Size(230, 20)
        Me.c_stringanominodi.TabIndex = 81
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.c_casi_slu)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.c_sesOper)
        Me.Panel1.Controls.Add(Me.c_tipver09)
        Me.Panel1.Controls.Add(Me.c_tipver08)
        Me.Panel1.Controls.Add(Me.c_tipver07)
        Me.Panel1.Controls.Add(Me.c_tipver06)
        Me.Panel1.Controls.Add(Me.c_tipver05)
        Me.Panel1.Controls.Add(Me.c_tipver04)
        Me.Panel1.Controls.Add(Me.c_tipver03)
        Me.Panel1.Controls.Add(Me.c_tipver02)
        Me.Panel1.Controls.Add(Me.c_tipver01)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.c_tipver00)
        Me.Panel1.Controls.Add(Me.c_selCas09)
        Me.Panel1.Controls.Add(Me.c_selCas08)
        Me.Panel1.Controls.Add(Me.c_selCas07)
        Me.Panel1.Controls.Add(Me.c_selCas06)
        Me.Panel1.Controls.Add(Me.c_selCas05)
        Me.Panel1.Controls.Add(Me.c_selCas04)
        Me.Panel1.Controls.Add(Me.c_selCas03)
        Me.Panel1.Controls.Add(Me.c_selCas02)
        Me.Panel1.Controls.Add(Me.c_selCas01)
        Me.Panel1.Controls.Add(Me.c_des09)
        Me.Panel1.Controls.Add(Me.c_des08)
        Me.Panel1.Controls.Add(Me.c_des07)
        Me.Panel1.Controls.Add(Me.c_des06)
        Me.Panel1.Controls.Add(Me.c_des05)
        Me.Panel1.Controls.Add(Me.c_des04)
        Me.Panel1.Controls.Add(Me.c_des03)
        Me.Panel1.Controls.Add(Me.c_des02)
        Me.Panel1.Controls.Add(Me.c_des01)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.c_des00)
        Me.Panel1.Controls.Add(Me.c_Vscroll1)
        Me.Panel1.Controls.Add(Me.c_indice09)
        Me.Panel1.Controls.Add(Me.c_nses09)
        Me.Panel1.Controls.Add(Me.c_nome09)
        Me.Panel1.Controls.Add(Me.c_indice08)
        Me.Panel1.Controls.Add(Me.c_nses08)
        Me.Panel1.Controls.Add(Me.c_nome08)
        Me.Panel1.Controls.Add(Me.c_indice07)
        Me.Panel1.Controls.Add(Me.c_nses07)
        Me.Panel1.Controls.Add(Me.c_nome07)
        Me.Panel1.Controls.Add(Me.c_indice06)
        Me.Panel1.Controls.Add(Me.c_nses06)
        Me.Panel1.Controls.Add(Me.c_nome06)
        Me.Panel1.Controls.Add(Me.c_indice05)
        Me.Panel1.Controls.Add(Me.c_nses05)
        Me.Panel1.Controls.Add(Me.c_nome05)
        Me.Panel1.Controls.Add(Me.c_indice04)
        Me.Panel1.Controls.Add(Me.c_nses04)
        Me.Panel1.Controls.Add(Me.c_nome04)
        Me.Panel1.Controls.Add(Me.c_indice03)
        Me.Panel1.Controls.Add(Me.c_nses03)
        Me.Panel1.Controls.Add(Me.c_nome03)
        Me.Panel1.Controls.Add(Me.c_indice02)
        Me.Panel1.Controls.Add(Me.c_nses02)
        Me.Panel1.Controls.Add(Me.c_nome02)
        Me.Panel1.Controls.Add(Me.c_indice01)
        Me.Panel1.Controls.Add(Me.c_nses01)
        Me.Panel1.Controls.Add(Me.c_nome01)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.c_indice00)
        Me.Panel1.Controls.Add(Me.c_nses00)
        Me.Panel1.Controls.Add(Me.c_nome00)
        Me.Panel1.Controls.Add(Me.c_selCas00)
        Me.Panel1.Controls.Add(Me.c_nrocas)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Location = New System.Drawing.Point(599, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(363, 321)
        Me.Panel1.TabIndex = 3
        '
        'c_casi_slu
        '
        Me.c_casi_slu.Location = New System.Drawing.Point(3, 53)
        Me.c_casi_slu.Name = "c_casi_slu"
        Me.c_casi_slu.Size = New System.Drawing.Size(39, 21)
        Me.c_casi_slu.TabIndex = 214
        Me.c_casi_slu.Text = "SLU"
        Me.c_casi_slu.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(214, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 186
        Me.Label12.Text = "Sestetto :"
        '
        'c_sesOper
        '
        Me.c_sesOper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_sesOper.FormattingEnabled = True
        Me.c_sesOper.Location = New System.Drawing.Point(276, 12)
        Me.c_sesOper.Name = "c_sesOper"
        Me.c_sesOper.Size = New System.Drawing.Size(74, 21)
        Me.c_sesOper.TabIndex = 185
        '
        'c_tipver09
        '
        Me.c_tipver09.Location = New System.Drawing.Point(260, 291)
        Me.c_tipver09.Name = "c_tipver09"
        Me.c_tipver09.ReadOnly = True
        Me.c_tipver09.Size = New System.Drawing.Size(74, 20)
        Me.c_tipver09.TabIndex = 184
        Me.c_tipver09.Text = "1234567890"
        '
        'c_tipver08
        '
        Me.c_tipver08.Location = New System.Drawing.Point(260, 267)
        Me.c_tipver08.Name = "c_tipver08"
        Me.c_tipver08.ReadOnly = True
        Me.c_tipver08.Size = New System.Drawing.Size(74, 20)
        Me.c_tipver08.TabIndex = 183
        Me.c_tipver08.Text = "1234567890"
        '
        'c_tipver07
        '
        Me.c_tipver07.Location = New System.Drawing.Point(260, 243)
        Me.c_tipver07.Name = "c_tipver07"
        Me.c_tipver07.ReadOnly = True
        Me.c_tipver07.Size = New System.Drawing.Size(74, 20)
        Me.c_tipver07.TabIndex = 182
        Me.c_tipver07.Text = "1234567890"
        '
        'c_tipver06
        '
        Me.c_tipver06.Location = New System.Drawing.Point(260, 219)
        Me.c_tipver06.Name = "c_tipver06"
        Me.c_tipver06.ReadOnly = True
        Me.c_tipver06.Size = New System.Drawing.Size(74, 20)
        Me.c_tipver06.TabIndex = 181
        Me.c_tipver06.Text = "1234567890"
        '
        'c_tipver05
        '
        Me.c_tipver05.Location = New System.Drawing.Point(260, 195)
        Me.c_tipver05.Name = "c_tipver05"
        Me.c_tipver05.ReadOnly = True
        Me.c_tipver05.Size = New System.Drawing.Size(74, 20)
        Me.c_tipver05.TabIndex = 180
        Me.c_tipver05.Text = "1234567890"
        '
        'c_tipver04
        '
        Me.c_tipver04.Location = New System.Drawing.Point(260, 171)
        Me.c_tipver04.Name = "c_tipver04"
        Me.c_tipver04.ReadOnly = True
        Me.c_tipver04.Size = New System.Drawing.Size(74, 20)
        Me.c_tipver04.TabIndex = 179
        Me.c_tipver04.Text = "1234567890"
        '
        'c_tipver03
        '
        Me.c_tipver03.Location = New System.Drawing.Point(260, 147)
        Me.c_tipver03.Name = "c_tipver03"
        Me.c_tipver03.ReadOnly = True
        Me.c_tipver03.Size = New System.Drawing.Size(74, 20)
        Me.c_tipver03.TabIndex = 178
        Me.c_tipver03.Text = "1234567890"
        '
        'c_tipver02
        '
        Me.c_tipver02.Location = New System.Drawing.Point(260, 123)
        Me.c_tipver02.Name = "c_tipver02"
        Me.c_tipver02.ReadOnly = True
        Me.c_tipver02.Size = New System.Drawing.Size(74, 20)
        Me.c_tipver02.TabIndex = 177
        Me.c_tipver02.Text = "1234567890"
        '
        'c_tipver01
        '
        Me.c_tipver01.Location = New System.Drawing.Point(260, 99)
        Me.c_tipver01.Name = "c_tipver01"
        Me.c_tipver01.ReadOnly = True
        Me.c_tipver01.Size = New System.Drawing.Size(74, 20)
        Me.c_tipver01.TabIndex = 176
        Me.c_tipver01.Text = "1234567890"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(265, 57)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 13)
        Me.Label13.TabIndex = 175
        Me.Label13.Text = "TIPO VER."
        '
        'c_tipver00
        '
        Me.c_tipver00.Location = New System.Drawing.Point(260, 75)
        Me.c_tipver00.Name = "c_tipver00"
        Me.c_tipver00.ReadOnly = True
        Me.c_tipver00.Size = New System.Drawing.Size(74, 20)
        Me.c_tipver00.TabIndex = 174
        Me.c_tipver00.Text = "1234567890"
        '
        'c_selCas09
        '
        Me.c_selCas09.AutoSize = True
        Me.c_selCas09.Location = New System.Drawing.Point(8, 295)
        Me.c_selCas09.Name = "c_selCas09"
        Me.c_selCas09.Size = New System.Drawing.Size(15, 14)
        Me.c_selCas09.TabIndex = 173
        Me.c_selCas09.UseVisualStyleBackColor = True
        '
        'c_selCas08
        '
        Me.c_selCas08.AutoSize = True
        Me.c_selCas08.Location = New System.Drawing.Point(8, 271)
        Me.c_selCas08.Name = "c_selCas08"
        Me.c_selCas08.Size = New System.Drawing.Size(15, 14)
        Me.c_selCas08.TabIndex = 172
        Me.c_selCas08.UseVisualStyleBackColor = True
        '
        'c_selCas07
        '
        Me.c_selCas07.AutoSize = True
        Me.c_selCas07.Location = New System.Drawing.Point(8, 247)
        Me.c_selCas07.Name = "c_selCas07"
        Me.c_selCas07.Size = New System.Drawing.Size(15, 14)
        Me.c_selCas07.TabIndex = 171
        Me.c_selCas07.UseVisualStyleBackColor = True
        '
        'c_selCas06
        '
        Me.c_selCas06.AutoSize = True
        Me.c_selCas06.Location = New System.Drawing.Point(8, 223)
        Me.c_selCas06.Name = "c_selCas06"
        Me.c_selCas06.Size = New System.Drawing.Size(15, 14)
        Me.c_selCas06.TabIndex = 170
        Me.c_selCas06.UseVisualStyleBackColor = True
        '
        'c_selCas05
        '
        Me.c_selCas05.AutoSize = True
        Me.c_selCas05.Location = New System.Drawing.Point(8, 199)
        Me.c_selCas05.Name = "c_selCas05"
        Me.c_selCas05.Size = New System.Drawing.Size(15, 14)
        Me.c_selCas05.TabIndex = 169
        Me.c_selCas05.UseVisualStyleBackColor = True
        '
        'c_selCas04
        '
        Me.c_selCas04.AutoSize = True
        Me.c_selCas04.Location = New System.Drawing.Point(8, 175)
        Me.c_selCas04.Name = "c_selCas04"
        Me.c_selCas04.Size = New System.Drawing.Size(15, 14)
        Me.c_selCas04.TabIndex = 168
        Me.c_selCas04.UseVisualStyleBackColor = True
        '
        'c_selCas03
        '
        Me.c_selCas03.AutoSize = True
        Me.c_selCas03.Location = New System.Drawing.Point(8, 151)
        Me.c_selCas03.Name = "c_selCas03"
        Me.c_selCas03.Size = New System.Drawing.Size(15, 14)
        Me.c_selCas03.TabIndex = 167
        Me.c_selCas03.UseVisualStyleBackColor = True
        '
        'c_selCas02
        '
        Me.c_selCas02.AutoSize = True
        Me.c_selCas02.Location = New System.Drawing.Point(8, 127)
        Me.c_selCas02.Name = "c_selCas02"
        Me.c_selCas02.Size = New System.Drawing.Size(15, 14)
        Me.c_selCas02.TabIndex = 166
        Me.c_selCas02.UseVisualStyleBackColor = True
        '
        'c_selCas01
        '
        Me.c_selCas01.AutoSize = True
        Me.c_selCas01.Location = New System.Drawing.Point(8, 103)
        Me.c_selCas01.Name = "c_selCas01"
        Me.c_selCas01.Size = New System.Drawing.Size(15, 14)
        Me.c_selCas01.TabIndex = 165
        Me.c_selCas01.UseVisualStyleBackColor = True
        '
        'c_des09
        '
        Me.c_des09.Location = New System.Drawing.Point(126, 291)
        Me.c_des09.Name = "c_des09"
        Me.c_des09.ReadOnly = True
        Me.c_des09.Size = New System.Drawing.Size(132, 20)
        Me.c_des09.TabIndex = 164
        '
        'c_des08
        '
        Me.c_des08.Location = New System.Drawing.Point(126, 267)
        Me.c_des08.Name = "c_des08"
        Me.c_des08.ReadOnly = True
        Me.c_des08.Size = New System.Drawing.Size(132, 20)
        Me.c_des08.TabIndex = 163
        '
        'c_des07
        '
        Me.c_des07.Location = New System.Drawing.Point(126, 243)
        Me.c_des07.Name = "c_des07"
        Me.c_des07.ReadOnly = True
        Me.c_des07.Size = New System.Drawing.Size(132, 20)
        Me.c_des07.TabIndex = 162
        '
        'c_des06
        '
        Me.c_des06.Location = New System.Drawing.Point(126, 219)
        Me.c_des06.Name = "c_des06"
        Me.c_des06.ReadOnly = True
        Me.c_des06.Size = New System.Drawing.Size(132, 20)
        Me.c_des06.TabIndex = 161
        '
        'c_des05
        '
        Me.c_des05.Location = New System.Drawing.Point(126, 195)
        Me.c_des05.Name = "c_des05"
        Me.c_des05.ReadOnly = True
        Me.c_des05.Size = New System.Drawing.Size(132, 20)
        Me.c_des05.TabIndex = 160
        '
        'c_des04
        '
        Me.c_des04.Location = New System.Drawing.Point(126, 171)
        Me.c_des04.Name = "c_des04"
        Me.c_des04.ReadOnly = True
        Me.c_des04.Size = New System.Drawing.Size(132, 20)
        Me.c_des04.TabIndex = 159
        '
        'c_des03
        '
        Me.c_des03.Location = New System.Drawing.Point(126, 147)
        Me.c_des03.Name = "c_des03"
        Me.c_des03.ReadOnly = True
        Me.c_des03.Size = New System.Drawing.Size(132, 20)
        Me.c_des03.TabIndex = 158
        '
        'c_des02
        '
        Me.c_des02.Location = New System.Drawing.Point(126, 123)
        Me.c_des02.Name = "c_des02"
        Me.c_des02.ReadOnly = True
        Me.c_des02.Size = New System.Drawing.Size(132, 20)
        Me.c_des02.TabIndex = 157
        '
        'c_des01
        '
        Me.c_des01.Location = New System.Drawing.Point(126, 99)
        Me.c_des01.Name = "c_des01"
        Me.c_des01.ReadOnly = True
        Me.c_des01.Size = New System.Drawing.Size(132, 20)
        Me.c_des01.TabIndex = 156
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(144, 57)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 13)
        Me.Label14.TabIndex = 155
        Me.Label14.Text = "DESCRIZIONE"
        '
        'c_des00
        '
        Me.c_des00.Location = New System.Drawing.Point(126, 75)
        Me.c_des00.Name = "c_des00"
        Me.c_des00.ReadOnly = True
        Me.c_des00.Size = New System.Drawing.Size(132, 20)
        Me.c_des00.TabIndex = 154
        Me.c_des00.Text = "12345678901234567890"
        '
        'c_Vscroll1
        '
        Me.c_Vscroll1.Location = New System.Drawing.Point(338, 77)
        Me.c_Vscroll1.Name = "c_Vscroll1"
        Me.c_Vscroll1.Size = New System.Drawing.Size(18, 234)
        Me.c_Vscroll1.TabIndex = 153
        '
        'c_indice09
        '
        Me.c_indice09.AutoSize = True
        Me.c_indice09.Location = New System.Drawing.Point(28, 295)
        Me.c_indice09.Name = "c_indice09"
        Me.c_indice09.Size = New System.Drawing.Size(13, 13)
        Me.c_indice09.TabIndex = 152
        Me.c_indice09.Text = "1"
        '
        'c_nses09
        '
        Me.c_nses09.Location = New System.Drawing.Point(98, 291)
        Me.c_nses09.Name = "c_nses09"
        Me.c_nses09.ReadOnly = True
        Me.c_nses09.Size = New System.Drawing.Size(24, 20)
        Me.c_nses09.TabIndex = 151
        '
        'c_nome09
        '
        Me.c_nome09.Location = New System.Drawing.Point(56, 291)
        Me.c_nome09.Name = "c_nome09"
        Me.c_nome09.ReadOnly = True
        Me.c_nome09.Size = New System.Drawing.Size(32, 20)
        Me.c_nome09.TabIndex = 150
        '
        'c_indice08
        '
        Me.c_indice08.AutoSize = True
        Me.c_indice08.Location = New System.Drawing.Point(28, 271)
        Me.c_indice08.Name = "c_indice08"
        Me.c_indice08.Size = New System.Drawing.Size(13, 13)
        Me.c_indice08.TabIndex = 149
        Me.c_indice08.Text = "1"
        '
        'c_nses08
        '
        Me.c_nses08.Location = New System.Drawing.Point(98, 267)
        Me.c_nses08.Name = "c_nses08"
        Me.c_nses08.ReadOnly = True
        Me.c_nses08.Size = New System.Drawing.Size(24, 20)
        Me.c_nses08.TabIndex = 148
        '
        'c_nome08
        '
        Me.c_nome08.Location = New System.Drawing.Point(56, 267)
        Me.c_nome08.Name = "c_nome08"
        Me.c_nome08.ReadOnly = True
        Me.c_nome08.Size = New System.Drawing.Size(32, 20)
        Me.c_nome08.TabIndex = 147
        '
        'c_indice07
        '
        Me.c_indice07.AutoSize = True
        Me.c_indice07.Location = New System.Drawing.Point(28, 247)
        Me.c_indice07.Name = "c_indice07"
        Me.c_indice07.Size = New System.Drawing.Size(13, 13)
        Me.c_indice07.TabIndex = 146
        Me.c_indice07.Text = "1"
        '
        'c_nses07
        '
        Me.c_nses07.Location = New System.Drawing.Point(98, 243)
        Me.c_nses07.Name = "c_nses07"
        Me.c_nses07.ReadOnly = True
        Me.c_nses07.Size = New System.Drawing.Size(24, 20)
        Me.c_nses07.TabIndex = 145
        '
        'c_nome07
        '
        Me.c_nome07.Location = New System.Drawing.Point(56, 243)
        Me.c_nome07.Name = "c_nome07"
        Me.c_nome07.ReadOnly = True
        Me.c_nome07.Size = New System.Drawing.Size(32, 20)
        Me.c_nome07.TabIndex = 144
        '
        'c_indice06
        '
        Me.c_indice06.AutoSize = True
        Me.c_indice06.Location = New System.Drawing.Point(28, 223)
        Me.c_indice06.Name = "c_indice06"
        Me.c_indice06.Size = New System.Drawing.Size(13, 13)
        Me.c_indice06.TabIndex = 143
        Me.c_indice06.Text = "1"
        '
        'c_nses06
        '
        Me.c_nses06.Location = New System.Drawing.Point(98, 219)
        Me.c_nses06.Name = "c_nses06"
        Me.c_nses06.ReadOnly = True
        Me.c_nses06.Size = New System.Drawing.Size(24, 20)
        Me.c_nses06.TabIndex = 142
        '
        'c_nome06
        '
        Me.c_nome06.Location = New System.Drawing.Point(56, 219)
        Me.c_nome06.Name = "c_nome06"
        Me.c_nome06.ReadOnly = True
        Me.c_nome06.Size = New System.Drawing.Size(32, 20)
        Me.c_nome06.TabIndex = 141
        '
        'c_indice05
        '
        Me.c_indice05.AutoSize = True
        Me.c_indice05.Location = New System.Drawing.Point(28, 199)
        Me.c_indice05.Name = "c_indice05"
        Me.c_indice05.Size = New System.Drawing.Size(13, 13)
        Me.c_indice05.TabIndex = 140
        Me.c_indice05.Text = "1"
        '
        'c_nses05
        '
        Me.c_nses05.Location = New System.Drawing.Point(98, 195)
        Me.c_nses05.Name = "c_nses05"
        Me.c_nses05.ReadOnly = True
        Me.c_nses05.Size = New System.Drawing.Size(24, 20)
        Me.c_nses05.TabIndex = 139
        '
        'c_nome05
        '
        Me.c_nome05.Location = New System.Drawing.Point(56, 195)
        Me.c_nome05.Name = "c_nome05"
        Me.c_nome05.ReadOnly = True
        Me.c_nome05.Size = New System.Drawing.Size(32, 20)
        Me.c_nome05.TabIndex = 138
        '
        'c_indice04
        '
        Me.c_indice04.AutoSize = True
        Me.c_indice04.Location = New System.Drawing.Point(28, 175)
        Me.c_indice04.Name = "c_indice04"
        Me.c_indice04.Size = New System.Drawing.Size(13, 13)
        Me.c_indice04.TabIndex = 137
        Me.c_indice04.Text = "1"
        '
        'c_nses04
        '
        Me.c_nses04.Location = New System.Drawing.Point(98, 171)
        Me.c_nses04.Name = "c_nses04"
        Me.c_nses04.ReadOnly = True
        Me.c_nses04.Size = New System.Drawing.Size(24, 20)
        Me.c_nses04.TabIndex = 136
        '
        'c_nome04
        '
        Me.c_nome04.Location = New System.Drawing.Point(56, 171)
        Me.c_nome04.Name = "c_nome04"
        Me.c_nome04.ReadOnly = True
        Me.c_nome04.Size = New System.Drawing.Size(32, 20)
        Me.c_nome04.TabIndex = 135
        '
        'c_indice03
        '
        Me.c_indice03.AutoSize = True
        Me.c_indice03.Location = New System.Drawing.Point(28, 151)
        Me.c_indice03.Name = "c_indice03"
        Me.c_indice03.Size = New System.Drawing.Size(13, 13)
        Me.c_indice03.TabIndex = 134
        Me.c_indice03.Text = "1"
        '
        'c_nses03
        '
        Me.c_nses03.Location = New System.Drawing.Point(98, 147)
        Me.c_nses03.Name = "c_nses03"
        Me.c_nses03.ReadOnly = True
        Me.c_nses03.Size = New System.Drawing.Size(24, 20)
        Me.c_nses03.TabIndex = 133
        '
        'c_nome03
        '
        Me.c_nome03.Location = New System.Drawing.Point(56, 147)
        Me.c_nome03.Name = "c_nome03"
        Me.c_nome03.ReadOnly = True
        Me.c_nome03.Size = New System.Drawing.Size(32, 20)
        Me.c_nome03.TabIndex = 132
        '
        'c_indice02
        '
        Me.c_indice02.AutoSize = True
        Me.c_indice02.Location = New System.Drawing.Point(28, 127)
        Me.c_indice02.Name = "c_indice02"
        Me.c_indice02.Size = New System.Drawing.Size(13, 13)
        Me.c_indice02.TabIndex = 131
        Me.c_indice02.Text = "1"
        '
        'c_nses02
        '
        Me.c_nses02.Location = New System.Drawing.Point(98, 123)
        Me.c_nses02.Name = "c_nses02"
        Me.c_nses02.ReadOnly = True
        Me.c_nses02.Size = New System.Drawing.Size(24, 20)
        Me.c_nses02.TabIndex = 130
        '
        'c_nome02
        '
        Me.c_nome02.Location = New System.Drawing.Point(56, 123)
        Me.c_nome02.Name = "c_nome02"
        Me.c_nome02.ReadOnly = True
        Me.c_nome02.Size = New System.Drawing.Size(32, 20)
        Me.c_nome02.TabIndex = 129
        '
        'c_indice01
        '
        Me.c_indice01.AutoSize = True
        Me.c_indice01.Location = New System.Drawing.Point(28, 103)
        Me.c_indice01.Name = "c_indice01"
        Me.c_indice01.Size = New System.Drawing.Size(13, 13)
        Me.c_indice01.TabIndex = 128
        Me.c_indice01.Text = "1"
        '
        'c_nses01
        '
        Me.c_nses01.Location = New System.Drawing.Point(98, 99)
        Me.c_nses01.Name = "c_nses01"
        Me.c_nses01.ReadOnly = True
        Me.c_nses01.Size = New System.Drawing.Size(24, 20)
        Me.c_nses01.TabIndex = 127
        '
        'c_nome01
        '
        Me.c_nome01.Location = New System.Drawing.Point(56, 99)
        Me.c_nome01.Name = "c_nome01"
        Me.c_nome01.ReadOnly = True
        Me.c_nome01.Size = New System.Drawing.Size(32, 20)
        Me.c_nome01.TabIndex = 126
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(97, 57)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(28, 13)
        Me.Label15.TabIndex = 125
        Me.Label15.Text = "SES"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(51, 57)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 13)
        Me.Label16.TabIndex = 124
        Me.Label16.Text = "NOME"
        '
        'c_indice00
        '
        Me.c_indice00.AutoSize = True
        Me.c_indice00.Location = New System.Drawing.Point(28, 79)
        Me.c_indice00.Name = "c_indice00"
        Me.c_indice00.Size = New System.Drawing.Size(13, 13)
        Me.c_indice00.TabIndex = 123
        Me.c_indice00.Text = "1"
        '
        'c_nses00
        '
        Me.c_nses00.Location = New System.Drawing.Point(98, 75)
        Me.c_nses00.Name = "c_nses00"
        Me.c_nses00.ReadOnly = True
        Me.c_nses00.Size = New System.Drawing.Size(24, 20)
        Me.c_nses00.TabIndex = 122
        Me.c_nses00.Text = "12"
        '
        'c_nome00
        '
        Me.c_nome00.Location = New System.Drawing.Point(56, 75)
        Me.c_nome00.Name = "c_nome00"
        Me.c_nome00.ReadOnly = True
        Me.c_nome00.Size = New System.Drawing.Size(32, 20)
        Me.c_nome00.TabIndex = 121
        Me.c_nome00.Text = "102"
        '
        'c_selCas00
        '
        Me.c_selCas00.AutoSize = True
        Me.c_selCas00.Location = New System.Drawing.Point(8, 79)
        Me.c_selCas00.Name = "c_selCas00"
        Me.c_selCas00.Size = New System.Drawing.Size(15, 14)
        Me.c_selCas00.TabIndex = 4
        Me.c_selCas00.UseVisualStyleBackColor = True
        '
        'c_nrocas
        '
        Me.c_nrocas.Location = New System.Drawing.Point(72, 12)
        Me.c_nrocas.Name = "c_nrocas"
        Me.c_nrocas.ReadOnly = True
        Me.c_nrocas.Size = New System.Drawing.Size(78, 20)
        Me.c_nrocas.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(NI40_NRORIG_CASI, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Nro Casi :"
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(777, 31)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 13)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Nro Sollecitazioni :"
        '
        'c_soltot
        '
        Me.c_soltot.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_soltot.Location = New System.Drawing.Point(902, 27)
        Me.c_soltot.Name = "c_soltot"
        Me.c_soltot.ReadOnly = True
        Me.c_soltot.Size = New System.Drawing.Size(40, 20)
        Me.c_soltot.TabIndex = 5
        '
        'c_titoloTabella
        '
        Me.c_titoloTabella.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_titoloTabella.AutoSize = True
        Me.c_titoloTabella.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_titoloTabella.Location = New System.Drawing.Point(8, 3)
        Me.c_titoloTabella.Name = "c_titoloTabella"
        Me.c_titoloTabella.Size = New System.Drawing.Size(28, 15)
        Me.c_titoloTabella.TabIndex = 175
        Me.c_titoloTabella.Text = " N "
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.c_copIncludiMassimi)
        Me.Panel3.Controls.Add(Me.c_copTesto)
        Me.Panel3.Controls.Add(Me.c_massimi)
        Me.Panel3.Controls.Add(Me.c_copiaExcel)
        Me.Panel3.Controls.Add(Me.c_tabellarisultati)
        Me.Panel3.Controls.Add(Me.c_titoloTabella)
        Me.Panel3.Controls.Add(Me.c_soltot)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Location = New System.Drawing.Point(2, 329)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(960, 247)
        Me.Panel3.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(778, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 13)
        Me.Label5.TabIndex = 215
        Me.Label5.Text = "Unita' di misura : daN ; daN * cm"
        '
        'c_copIncludiMassimi
        '
        Me.c_copIncludiMassimi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_copIncludiMassimi.AutoSize = True
        Me.c_copIncludiMassimi.Location = New System.Drawing.Point(781, 184)
        Me.c_copIncludiMassimi.Name = "c_copIncludiMassimi"
        Me.c_copIncludiMassimi.Size = New System.Drawing.Size(163, 17)
        Me.c_copIncludiMassimi.TabIndex = 214
        Me.c_copIncludiMassimi.Text = "Copia: includi Minimi/Massimi"
        Me.c_copIncludiMassimi.UseVisualStyleBackColor = True
        '
        'c_copTesto
        '
        Me.c_copTesto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_copTesto.Location = New System.Drawing.Point(863, 207)
        Me.c_copTesto.Name = "c_copTesto"
        Me.c_copTesto.Size = New System.Drawing.Size(84, 28)
        Me.c_copTesto.TabIndex = 213
        Me.c_copTesto.Text = "Copia Testo"
        Me.c_copTesto.UseVisualStyleBackColor = True
        '
        'c_massimi
        '
        Me.c_massimi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_massimi.AutoSize = True
        Me.c_massimi.Location = New System.Drawing.Point(781, 162)
        Me.c_massimi.Name = "c_massimi"
        Me.c_massimi.Size = New System.Drawing.Size(155, 17)
        Me.c_massimi.TabIndex = 212
        Me.c_massimi.Text = "Cerca solo i Minimi/Massimi"
        Me.c_massimi.UseVisualStyleBackColor = True
        '
        'c_copiaExcel
        '
        Me.c_copiaExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_copiaExcel.Location = New System.Drawing.Point(778, 207)
        Me.c_copiaExcel.Name = "c_copiaExcel"
        Me.c_copiaExcel.Size = New System.Drawing.Size(82, 28)
        Me.c_copiaExcel.TabIndex = 182
        Me.c_copiaExcel.Text = "Copia Excel"
        Me.c_copiaExcel.UseVisualStyleBackColor = True
        '
        'c_tabellarisultati
        '
        Me.c_tabellarisultati.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tabellarisultati.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_tabellarisultati.FormattingEnabled = True
        Me.c_tabellarisultati.ItemHeight = 15
        Me.c_tabellarisultati.Location = New System.Drawing.Point(6, 25)
        Me.c_tabellarisultati.Name = "c_tabellarisultati"
        Me.c_tabellarisultati.Size = New System.Drawing.Size(758, 214)
        Me.c_tabellarisultati.TabIndex = 176
        '
        'c_dischema
        '
        Me.c_dischema.Location = New System.Drawing.Point(639, 582)
        Me.c_dischema.Name = "c_dischema"
        Me.c_dischema.Size = New System.Drawing.Size(68, 23)
        Me.c_dischema.TabIndex = 181
        Me.c_dischema.Text = "Schema"
        Me.c_dischema.UseVisualStyleBackColor = True
        '
        'annulla_c
        '
        Me.annulla_c.Location = New System.Drawing.Point(892, 582)
        Me.annulla_c.Name = "annulla_c"
        Me.annulla_c.Size = New System.Drawing.Size(68, 23)
        Me.annulla_c.TabIndex = 180
        Me.annulla_c.Text = "Annulla"
        Me.annulla_c.UseVisualStyleBackColor = True
        '
        'chiudi_c
        '
        Me.chiudi_c.Location = New System.Drawing.Point(818, 582)
        Me.chiudi_c.Name = "chiudi_c"
        Me.chiudi_c.Size = New System.Drawing.Size(68, 23)
        Me.chiudi_c.TabIndex = 179
        Me.chiudi_c.Text = "Chiudi"
        Me.chiudi_c.UseVisualStyleBackColor = True
        '
        'esegui_c
        '
        Me.esegui_c.Location = New System.Drawing.Point(744, 582)
        Me.esegui_c.Name = "esegui_c"
        Me.esegui_c.Size = New System.Drawing.Size(68, 23)
        Me.esegui_c.TabIndex = 178
        Me.esegui_c.Text = "Esegui"
        Me.esegui_c.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.c_rifris_nomeasta)
        Me.Panel4.Controls.Add(Me.c_rifris_reazioni)
        Me.Panel4.Controls.Add(Me.c_rifris_coordsuNodobase)
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Controls.Add(Me.c_rifris_dato)
        Me.Panel4.Controls.Add(Me.c_rifris_astapilota)
        Me.Panel4.Controls.Add(Me.c_rifris_globale)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.c_assiris_ori2)
        Me.Panel4.Controls.Add(Me.c_assiris_ori1)
        Me.Panel4.Controls.Add(Me.c_assiris_ori0)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.c_assiris_Y2)
        Me.Panel4.Controls.Add(Me.c_assiris_Y1)
        Me.Panel4.Controls.Add(Me.c_assiris_Y0)
        Me.Panel4.Controls.Add(Me.c_assiris_X2)
        Me.Panel4.Controls.Add(Me.c_assiris_X1)
        Me.Panel4.Controls.Add(Me.c_assiris_X0)
        Me.Panel4.Controls.Add(Me.ShapeContainer1)
        Me.Panel4.Location = New System.Drawing.Point(2, 214)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(593, 110)
        Me.Panel4.TabIndex = 5
        '
        'c_rifris_nomeasta
        '
        Me.c_rifris_nomeasta.Location = New System.Drawing.Point(224, NI40_NRORIG_CASI)
        Me.c_rifris_nomeasta.Name = "c_rifris_nomeasta"
        Me.c_rifris_nomeasta.Size = New System.Drawing.Size(60, 20)
        Me.c_rifris_nomeasta.TabIndex = 206
        '
        'c_rifris_reazioni
        '
        Me.c_rifris_reazioni.AutoSize = True
        Me.c_rifris_reazioni.Location = New System.Drawing.Point(170, 83)
        Me.c_rifris_reazioni.Name = "c_rifris_reazioni"
        Me.c_rifris_reazioni.Size = New System.Drawing.Size(109, 17)
        Me.c_rifris_reazioni.TabIndex = 212
        Me.c_rifris_reazioni.Text = "Reazioni vincolari"
        Me.c_rifris_reazioni.UseVisualStyleBackColor = True
        '
        'c_rifris_coordsuNodobase
        '
        Me.c_rifris_coordsuNodobase.AutoSize = True
        Me.c_rifris_coordsuNodobase.Location = New System.Drawing.Point(19, 83)
        Me.c_rifris_coordsuNodobase.Name = "c_rifris_coordsuNodobase"
        Me.c_rifris_coordsuNodobase.Size = New System.Drawing.Size(127, 17)
        Me.c_rifris_coordsuNodobase.TabIndex = 211
        Me.c_rifris_coordsuNodobase.Text = "Geometria nodo base"
        Me.c_rifris_coordsuNodobase.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.c_rifris_fine)
        Me.Panel5.Controls.Add(Me.c_rifris_inizio)
        Me.Panel5.Location = New System.Drawing.Point(171, 34)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(110, 43)
        Me.Panel5.TabIndex = 210
        '
        'c_rifris_fine
        '
        Me.c_rifris_fine.AutoSize = True
        Me.c_rifris_fine.Location = New System.Drawing.Point(19, 22)
        Me.c_rifris_fine.Name = "c_rifris_fine"
        Me.c_rifris_fine.Size = New System.Drawing.Size(65, 17)
        Me.c_rifris_fine.TabIndex = 210
        Me.c_rifris_fine.TabStop = True
        Me.c_rifris_fine.Text = "fine asta"
        Me.c_rifris_fine.UseVisualStyleBackColor = True
        '
        'c_rifris_inizio
        '
        Me.c_rifris_inizio.AutoSize = True
        Me.c_rifris_inizio.Location = New System.Drawing.Point(19, 3)
        Me.c_rifris_inizio.Name = "c_rifris_inizio"
        Me.c_rifris_inizio.Size = New System.Drawing.Size(71, 17)
        Me.c_rifris_inizio.TabIndex = 209
        Me.c_rifris_inizio.TabStop = True
        Me.c_rifris_inizio.Text = "inizio asta"
        Me.c_rifris_inizio.UseVisualStyleBackColor = True
        '
        'c_rifris_dato
        '
        Me.c_rifris_dato.AutoSize = True
        Me.c_rifris_dato.Location = New System.Drawing.Point(301, 12)
        Me.c_rifris_dato.Name = "c_rifris_dato"
        Me.c_rifris_dato.Size = New System.Drawing.Size(92, 17)
        Me.c_rifris_dato.TabIndex = 203
        Me.c_rifris_dato.TabStop = True
        Me.c_rifris_dato.Text = "Sistema dato :"
        Me.c_rifris_dato.UseVisualStyleBackColor = True
        '
        'c_rifris_astapilota
        '
        Me.c_rifris_astapilota.AutoSize = True
        Me.c_rifris_astapilota.Location = New System.Drawing.Point(147, 12)
        Me.c_rifris_astapilota.Name = "c_rifris_astapilota"
        Me.c_rifris_astapilota.Size = New System.Drawing.Size(80, 17)
        Me.c_rifris_astapilota.TabIndex = 202
        Me.c_rifris_astapilota.TabStop = True
        Me.c_rifris_astapilota.Text = "Asta pilota :"
        Me.c_rifris_astapilota.UseVisualStyleBackColor = True
        '
        'c_rifris_globale
        '
        Me.c_rifris_globale.AutoSize = True
        Me.c_rifris_globale.Location = New System.Drawing.Point(19, 12)
        Me.c_rifris_globale.Name = "c_rifris_globale"
        Me.c_rifris_globale.Size = New System.Drawing.Size(115, 17)
        Me.c_rifris_globale.TabIndex = 201
        Me.c_rifris_globale.TabStop = True
        Me.c_rifris_globale.Text = "Riferimento globale"
        Me.c_rifris_globale.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(313, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 200
        Me.Label4.Text = "origine assi"
        '
        'c_assiris_ori2
        '
        Me.c_assiris_ori2.Location = New System.Drawing.Point(511, 34)
        Me.c_assiris_ori2.Name = "c_assiris_ori2"
        Me.c_assiris_ori2.Size = New System.Drawing.Size(60, 20)
        Me.c_assiris_ori2.TabIndex = 199
        '
        'c_assiris_ori1
        '
        Me.c_assiris_ori1.Location = New System.Drawing.Point(447, 34)
        Me.c_assiris_ori1.Name = "c_assiris_ori1"
        Me.c_assiris_ori1.Size = New System.Drawing.Size(60, 20)
        Me.c_assiris_ori1.TabIndex = 198
        '
        'c_assiris_ori0
        '
        Me.c_assiris_ori0.Location = New System.Drawing.Point(383, 34)
        Me.c_assiris_ori0.Name = "c_assiris_ori0"
        Me.c_assiris_ori0.Size = New System.Drawing.Size(60, 20)
        Me.c_assiris_ori0.TabIndex = 197
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(315, 84)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 196
        Me.Label9.Text = "asse Y"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(314, 61)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 195
        Me.Label8.Text = "asse X"
        '
        'c_assiris_Y2
        '
        Me.c_assiris_Y2.Location = New System.Drawing.Point(511, 80)
        Me.c_assiris_Y2.Name = "c_assiris_Y2"
        Me.c_assiris_Y2.Size = New System.Drawing.Size(60, 20)
        Me.c_assiris_Y2.TabIndex = 194
        '
        'c_assiris_Y1
        '
        Me.c_assiris_Y1.Location = New System.Drawing.Point(447, 80)
        Me.c_assiris_Y1.Name = "c_assiris_Y1"
        Me.c_assiris_Y1.Size = New System.Drawing.Size(60, 20)
        Me.c_assiris_Y1.TabIndex = 193
        '
        'c_assiris_Y0
        '
        Me.c_assiris_Y0.Location = New System.Drawing.Point(383, 80)
        Me.c_assiris_Y0.Name = "c_assiris_Y0"
        Me.c_assiris_Y0.Size = New System.Drawing.Size(60, 20)
        Me.c_assiris_Y0.TabIndex = 192
        '
        'c_assiris_X2
        '
        Me.c_assiris_X2.Location = New System.Drawing.Point(511, 57)
        Me.c_assiris_X2.Name = "c_assiris_X2"
        Me.c_assiris_X2.Size = New System.Drawing.Size(60, 20)
        Me.c_assiris_X2.TabIndex = 191
        '
        'c_assiris_X1
        '
        Me.c_assiris_X1.Location = New System.Drawing.Point(447, 57)
        Me.c_assiris_X1.Name = "c_assiris_X1"
        Me.c_assiris_X1.Size = New System.Drawing.Size(60, 20)
        Me.c_assiris_X1.TabIndex = 190
        '
        'c_assiris_X0
        '
        Me.c_assiris_X0.Location = New System.Drawing.Point(383, 57)
        Me.c_assiris_X0.Name = "c_assiris_X0"
        Me.c_assiris_X0.Size = New System.Drawing.Size(60, 20)
        Me.c_assiris_X0.TabIndex = 189
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape3, Me.RectangleShape2, Me.RectangleShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(589, 106)
        Me.ShapeContainer1.TabIndex = 213
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape3
        '
        Me.RectangleShape3.BorderColor = System.Drawing.Color.Gray
        Me.RectangleShape3.Location = New System.Drawing.Point(6, 5)
        Me.RectangleShape3.Name = "RectangleShape3"
        Me.RectangleShape3.Size = New System.Drawing.Size(132, 75)
        '
        'RectangleShape2
        '
        Me.RectangleShape2.BorderColor = System.Drawing.Color.Gray
        Me.RectangleShape2.Location = New System.Drawing.Point(143, 5)
        Me.RectangleShape2.Name = "RectangleShape2"
        Me.RectangleShape2.Size = New System.Drawing.Size(145, 75)
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BorderColor = System.Drawing.Color.Gray
        Me.RectangleShape1.Location = New System.Drawing.Point(293, 5)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(291, 98)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 611)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(439, 13)
        Me.Label3.TabIndex = 111
        Me.Label3.Text = "<Ctrl q> incolla da CAD3D  nelle celle nomi di nodi e aste ( CAD3D: File --> Copia" & _
    " selezione )"
        '
        'c_descrizione
        '
        Me.c_descrizione.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_descrizione.Location = New System.Drawing.Point(74, 584)
        Me.c_descrizione.Name = "c_descrizione"
        Me.c_descrizione.Size = New System.Drawing.Size(464, 20)
        Me.c_descrizione.TabIndex = 185
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(6, 587)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 13)
        Me.Label7.TabIndex = 184
        Me.Label7.Text = "Descrizione :"
        '
        'apri_c
        '
        Me.apri_c.Image = My.Resources.Resources.m_filApri
        Me.apri_c.Location = New System.Drawing.Point(883, 608)
        Me.apri_c.Name = "apri_c"
        Me.apri_c.Size = New System.Drawing.Size(24, 23)
        Me.apri_c.TabIndex = 187
        Me.apri_c.UseVisualStyleBackColor = True
        '
        'salva_c
        '
        Me.salva_c.Image = My.Resources.Resources.m_filSalva
        Me.salva_c.Location = New System.Drawing.Point(909, 608)
        Me.salva_c.Name = "salva_c"
        Me.salva_c.Size = New System.Drawing.Size(24, 23)
        Me.salva_c.TabIndex = 186
        Me.salva_c.UseVisualStyleBackColor = True
        '
        'manuale_c
        '
        Me.manuale_c.Image = My.Resources.Resources.m_book_open
        Me.manuale_c.Location = New System.Drawing.Point(936, 608)
        Me.manuale_c.Name = "manuale_c"
        Me.manuale_c.Size = New System.Drawing.Size(24, 23)
        Me.manuale_c.TabIndex = 182
        Me.manuale_c.UseVisualStyleBackColor = True
        '
        'NI00_principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(965, 634)
        Me.Controls.Add(Me.apri_c)
        Me.Controls.Add(Me.salva_c)
        Me.Controls.Add(Me.c_descrizione)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.manuale_c)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.c_dischema)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.annulla_c)
        Me.Controls.Add(Me.chiudi_c)
        Me.Controls.Add(Me.esegui_c)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "NI00_principale"
        Me.Text = "Form1"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

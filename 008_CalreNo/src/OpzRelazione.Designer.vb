<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpzRelazione
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OpzRelazione))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btn_datiGen_confEsci = New System.Windows.Forms.Button
        Me.cb_2 = New System.Windows.Forms.CheckBox
        Me.cb_1 = New System.Windows.Forms.CheckBox
        Me.cb_4 = New System.Windows.Forms.CheckBox
        Me.cb_3 = New System.Windows.Forms.CheckBox
        Me.cb_8 = New System.Windows.Forms.CheckBox
        Me.cb_7 = New System.Windows.Forms.CheckBox
        Me.cb_6 = New System.Windows.Forms.CheckBox
        Me.cb_5 = New System.Windows.Forms.CheckBox
        Me.cb_12 = New System.Windows.Forms.CheckBox
        Me.cb_11 = New System.Windows.Forms.CheckBox
        Me.cb_10 = New System.Windows.Forms.CheckBox
        Me.cb_9 = New System.Windows.Forms.CheckBox
        Me.cb_13 = New System.Windows.Forms.CheckBox
        Me.cb_14 = New System.Windows.Forms.CheckBox
        Me.cb_15 = New System.Windows.Forms.CheckBox
        Me.cb_21 = New System.Windows.Forms.CheckBox
        Me.cb_20 = New System.Windows.Forms.CheckBox
        Me.cb_19 = New System.Windows.Forms.CheckBox
        Me.cb_18 = New System.Windows.Forms.CheckBox
        Me.cb_17 = New System.Windows.Forms.CheckBox
        Me.cb_16 = New System.Windows.Forms.CheckBox
        Me.cb_22 = New System.Windows.Forms.CheckBox
        Me.cb_23 = New System.Windows.Forms.CheckBox
        Me.cb_24 = New System.Windows.Forms.CheckBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Button6 = New System.Windows.Forms.Button
        Me.cb_11b = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(289, 54)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(174, 37)
        Me.GroupBox1.TabIndex = 185
        Me.GroupBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button2.Location = New System.Drawing.Point(87, 11)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 20)
        Me.Button2.TabIndex = 165
        Me.Button2.Text = "deseleziona Tutto"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button1.Location = New System.Drawing.Point(2, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 20)
        Me.Button1.TabIndex = 164
        Me.Button1.Text = "seleziona Tutto"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 16)
        Me.Label1.TabIndex = 182
        Me.Label1.Text = "ELENCO CAPITOLI E PARAGRAFI :"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(262, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(231, 50)
        Me.Label2.TabIndex = 184
        Me.Label2.Text = "Selezionare i Capitoli ed i Paragrafi che si desidera inserire in relazione,premer" & _
            "e ""Crea Relazione"" e selezionare il formato di compilazione."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_datiGen_confEsci
        '
        Me.btn_datiGen_confEsci.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btn_datiGen_confEsci.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_datiGen_confEsci.Image = CType(resources.GetObject("btn_datiGen_confEsci.Image"), System.Drawing.Image)
        Me.btn_datiGen_confEsci.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_datiGen_confEsci.Location = New System.Drawing.Point(335, 323)
        Me.btn_datiGen_confEsci.Name = "btn_datiGen_confEsci"
        Me.btn_datiGen_confEsci.Size = New System.Drawing.Size(72, 39)
        Me.btn_datiGen_confEsci.TabIndex = 183
        Me.btn_datiGen_confEsci.Text = "    Crea Relazione"
        Me.btn_datiGen_confEsci.UseVisualStyleBackColor = False
        '
        'cb_2
        '
        Me.cb_2.AutoSize = True
        Me.cb_2.BackColor = System.Drawing.Color.Transparent
        Me.cb_2.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_2.Location = New System.Drawing.Point(21, 46)
        Me.cb_2.Name = "cb_2"
        Me.cb_2.Size = New System.Drawing.Size(176, 17)
        Me.cb_2.TabIndex = 171
        Me.cb_2.Text = "Distribuzione Punti Maglia"
        Me.cb_2.UseVisualStyleBackColor = False
        '
        'cb_1
        '
        Me.cb_1.AutoSize = True
        Me.cb_1.BackColor = System.Drawing.Color.Transparent
        Me.cb_1.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_1.Location = New System.Drawing.Point(21, 30)
        Me.cb_1.Name = "cb_1"
        Me.cb_1.Size = New System.Drawing.Size(81, 17)
        Me.cb_1.TabIndex = 170
        Me.cb_1.Text = "Copertina"
        Me.cb_1.UseVisualStyleBackColor = False
        '
        'cb_4
        '
        Me.cb_4.AutoSize = True
        Me.cb_4.BackColor = System.Drawing.Color.Transparent
        Me.cb_4.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_4.Location = New System.Drawing.Point(21, 78)
        Me.cb_4.Name = "cb_4"
        Me.cb_4.Size = New System.Drawing.Size(91, 17)
        Me.cb_4.TabIndex = 189
        Me.cb_4.Text = "Stratigrafia"
        Me.cb_4.UseVisualStyleBackColor = False
        '
        'cb_3
        '
        Me.cb_3.AutoSize = True
        Me.cb_3.BackColor = System.Drawing.Color.Transparent
        Me.cb_3.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_3.Location = New System.Drawing.Point(21, 62)
        Me.cb_3.Name = "cb_3"
        Me.cb_3.Size = New System.Drawing.Size(196, 17)
        Me.cb_3.TabIndex = 188
        Me.cb_3.Text = "Tipologie Strutturali Utilizzate"
        Me.cb_3.UseVisualStyleBackColor = False
        '
        'cb_8
        '
        Me.cb_8.AutoSize = True
        Me.cb_8.BackColor = System.Drawing.Color.Transparent
        Me.cb_8.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_8.Location = New System.Drawing.Point(21, 142)
        Me.cb_8.Name = "cb_8"
        Me.cb_8.Size = New System.Drawing.Size(242, 17)
        Me.cb_8.TabIndex = 193
        Me.cb_8.Text = "Tipo verifica / Caratteristiche Materiali"
        Me.cb_8.UseVisualStyleBackColor = False
        '
        'cb_7
        '
        Me.cb_7.AutoSize = True
        Me.cb_7.BackColor = System.Drawing.Color.Transparent
        Me.cb_7.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_7.Location = New System.Drawing.Point(21, 126)
        Me.cb_7.Name = "cb_7"
        Me.cb_7.Size = New System.Drawing.Size(84, 17)
        Me.cb_7.TabIndex = 192
        Me.cb_7.Text = "Normativa"
        Me.cb_7.UseVisualStyleBackColor = False
        '
        'cb_6
        '
        Me.cb_6.AutoSize = True
        Me.cb_6.BackColor = System.Drawing.Color.Transparent
        Me.cb_6.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_6.Location = New System.Drawing.Point(33, 110)
        Me.cb_6.Name = "cb_6"
        Me.cb_6.Size = New System.Drawing.Size(152, 17)
        Me.cb_6.TabIndex = 191
        Me.cb_6.Text = "Prove Penetrometriche"
        Me.cb_6.UseVisualStyleBackColor = False
        '
        'cb_5
        '
        Me.cb_5.AutoSize = True
        Me.cb_5.BackColor = System.Drawing.Color.Transparent
        Me.cb_5.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_5.Location = New System.Drawing.Point(33, 94)
        Me.cb_5.Name = "cb_5"
        Me.cb_5.Size = New System.Drawing.Size(379, 17)
        Me.cb_5.TabIndex = 190
        Me.cb_5.Text = "Distribuzione tipi di stratigrafie su Pianta ed Elenco Stratigrafie"
        Me.cb_5.UseVisualStyleBackColor = False
        '
        'cb_12
        '
        Me.cb_12.AutoSize = True
        Me.cb_12.BackColor = System.Drawing.Color.Transparent
        Me.cb_12.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_12.Location = New System.Drawing.Point(33, 206)
        Me.cb_12.Name = "cb_12"
        Me.cb_12.Size = New System.Drawing.Size(82, 17)
        Me.cb_12.TabIndex = 197
        Me.cb_12.Text = "Cedimenti"
        Me.cb_12.UseVisualStyleBackColor = False
        '
        'cb_11
        '
        Me.cb_11.AutoSize = True
        Me.cb_11.BackColor = System.Drawing.Color.Transparent
        Me.cb_11.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_11.Location = New System.Drawing.Point(33, 190)
        Me.cb_11.Name = "cb_11"
        Me.cb_11.Size = New System.Drawing.Size(127, 17)
        Me.cb_11.TabIndex = 196
        Me.cb_11.Text = "Capacità Portante"
        Me.cb_11.UseVisualStyleBackColor = False
        '
        'cb_10
        '
        Me.cb_10.AutoSize = True
        Me.cb_10.BackColor = System.Drawing.Color.Transparent
        Me.cb_10.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_10.Location = New System.Drawing.Point(21, 174)
        Me.cb_10.Name = "cb_10"
        Me.cb_10.Size = New System.Drawing.Size(146, 17)
        Me.cb_10.TabIndex = 195
        Me.cb_10.Text = "Verifiche Geotecniche"
        Me.cb_10.UseVisualStyleBackColor = False
        '
        'cb_9
        '
        Me.cb_9.AutoSize = True
        Me.cb_9.BackColor = System.Drawing.Color.Transparent
        Me.cb_9.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_9.Location = New System.Drawing.Point(21, 158)
        Me.cb_9.Name = "cb_9"
        Me.cb_9.Size = New System.Drawing.Size(104, 17)
        Me.cb_9.TabIndex = 194
        Me.cb_9.Text = "Casi di Carico"
        Me.cb_9.UseVisualStyleBackColor = False
        '
        'cb_13
        '
        Me.cb_13.AutoSize = True
        Me.cb_13.BackColor = System.Drawing.Color.Transparent
        Me.cb_13.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_13.Location = New System.Drawing.Point(33, 222)
        Me.cb_13.Name = "cb_13"
        Me.cb_13.Size = New System.Drawing.Size(94, 17)
        Me.cb_13.TabIndex = 198
        Me.cb_13.Text = "Scorrimento"
        Me.cb_13.UseVisualStyleBackColor = False
        '
        'cb_14
        '
        Me.cb_14.AutoSize = True
        Me.cb_14.BackColor = System.Drawing.Color.Transparent
        Me.cb_14.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_14.Location = New System.Drawing.Point(33, 238)
        Me.cb_14.Name = "cb_14"
        Me.cb_14.Size = New System.Drawing.Size(145, 17)
        Me.cb_14.TabIndex = 199
        Me.cb_14.Text = "Tensioni sul Magrone"
        Me.cb_14.UseVisualStyleBackColor = False
        '
        'cb_15
        '
        Me.cb_15.AutoSize = True
        Me.cb_15.BackColor = System.Drawing.Color.Transparent
        Me.cb_15.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_15.Location = New System.Drawing.Point(33, 254)
        Me.cb_15.Name = "cb_15"
        Me.cb_15.Size = New System.Drawing.Size(138, 17)
        Me.cb_15.TabIndex = 200
        Me.cb_15.Text = "Tensioni sul Terreno"
        Me.cb_15.UseVisualStyleBackColor = False
        '
        'cb_21
        '
        Me.cb_21.AutoSize = True
        Me.cb_21.BackColor = System.Drawing.Color.Transparent
        Me.cb_21.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_21.Location = New System.Drawing.Point(33, 350)
        Me.cb_21.Name = "cb_21"
        Me.cb_21.Size = New System.Drawing.Size(237, 17)
        Me.cb_21.TabIndex = 206
        Me.cb_21.Text = "Sollecitazioni Massime in testa ai Pali"
        Me.cb_21.UseVisualStyleBackColor = False
        '
        'cb_20
        '
        Me.cb_20.AutoSize = True
        Me.cb_20.BackColor = System.Drawing.Color.Transparent
        Me.cb_20.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_20.Location = New System.Drawing.Point(33, 334)
        Me.cb_20.Name = "cb_20"
        Me.cb_20.Size = New System.Drawing.Size(186, 17)
        Me.cb_20.TabIndex = 205
        Me.cb_20.Text = "Sollecitazioni in testa ai Pali"
        Me.cb_20.UseVisualStyleBackColor = False
        '
        'cb_19
        '
        Me.cb_19.AutoSize = True
        Me.cb_19.BackColor = System.Drawing.Color.Transparent
        Me.cb_19.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_19.Location = New System.Drawing.Point(33, 318)
        Me.cb_19.Name = "cb_19"
        Me.cb_19.Size = New System.Drawing.Size(109, 17)
        Me.cb_19.TabIndex = 204
        Me.cb_19.Text = "Punzonamento"
        Me.cb_19.UseVisualStyleBackColor = False
        '
        'cb_18
        '
        Me.cb_18.AutoSize = True
        Me.cb_18.BackColor = System.Drawing.Color.Transparent
        Me.cb_18.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_18.Location = New System.Drawing.Point(33, 302)
        Me.cb_18.Name = "cb_18"
        Me.cb_18.Size = New System.Drawing.Size(62, 17)
        Me.cb_18.TabIndex = 203
        Me.cb_18.Text = "Taglio"
        Me.cb_18.UseVisualStyleBackColor = False
        '
        'cb_17
        '
        Me.cb_17.AutoSize = True
        Me.cb_17.BackColor = System.Drawing.Color.Transparent
        Me.cb_17.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_17.Location = New System.Drawing.Point(33, 286)
        Me.cb_17.Name = "cb_17"
        Me.cb_17.Size = New System.Drawing.Size(78, 17)
        Me.cb_17.TabIndex = 202
        Me.cb_17.Text = "Momento"
        Me.cb_17.UseVisualStyleBackColor = False
        '
        'cb_16
        '
        Me.cb_16.AutoSize = True
        Me.cb_16.BackColor = System.Drawing.Color.Transparent
        Me.cb_16.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_16.Location = New System.Drawing.Point(21, 270)
        Me.cb_16.Name = "cb_16"
        Me.cb_16.Size = New System.Drawing.Size(136, 17)
        Me.cb_16.TabIndex = 201
        Me.cb_16.Text = "Verifiche Strutturali"
        Me.cb_16.UseVisualStyleBackColor = False
        '
        'cb_22
        '
        Me.cb_22.AutoSize = True
        Me.cb_22.BackColor = System.Drawing.Color.Transparent
        Me.cb_22.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_22.Location = New System.Drawing.Point(33, 366)
        Me.cb_22.Name = "cb_22"
        Me.cb_22.Size = New System.Drawing.Size(192, 17)
        Me.cb_22.TabIndex = 207
        Me.cb_22.Text = "Spostamenti del Plinto su Pali"
        Me.cb_22.UseVisualStyleBackColor = False
        '
        'cb_23
        '
        Me.cb_23.AutoSize = True
        Me.cb_23.BackColor = System.Drawing.Color.Transparent
        Me.cb_23.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_23.Location = New System.Drawing.Point(33, 382)
        Me.cb_23.Name = "cb_23"
        Me.cb_23.Size = New System.Drawing.Size(217, 17)
        Me.cb_23.TabIndex = 208
        Me.cb_23.Text = "Verifica CNR 10025/84 dei Bicchieri"
        Me.cb_23.UseVisualStyleBackColor = False
        '
        'cb_24
        '
        Me.cb_24.AutoSize = True
        Me.cb_24.BackColor = System.Drawing.Color.Transparent
        Me.cb_24.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_24.Location = New System.Drawing.Point(21, 398)
        Me.cb_24.Name = "cb_24"
        Me.cb_24.Size = New System.Drawing.Size(219, 17)
        Me.cb_24.TabIndex = 209
        Me.cb_24.Text = "Armature Plinti e Computo metrico"
        Me.cb_24.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(37, 423)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(179, 15)
        Me.Label19.TabIndex = 211
        Me.Label19.Text = "Salva in custom per nuovi lavori"
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button6.Location = New System.Drawing.Point(11, 418)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(25, 25)
        Me.Button6.TabIndex = 210
        Me.Button6.Text = "      "
        Me.Button6.UseVisualStyleBackColor = False
        '
        'cb_11b
        '
        Me.cb_11b.AutoSize = True
        Me.cb_11b.BackColor = System.Drawing.Color.Transparent
        Me.cb_11b.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_11b.Location = New System.Drawing.Point(166, 190)
        Me.cb_11b.Name = "cb_11b"
        Me.cb_11b.Size = New System.Drawing.Size(108, 17)
        Me.cb_11b.TabIndex = 212
        Me.cb_11b.Text = "Pressione Max "
        Me.cb_11b.UseVisualStyleBackColor = False
        '
        'OpzRelazione
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(505, 447)
        Me.Controls.Add(Me.cb_11b)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.cb_24)
        Me.Controls.Add(Me.cb_23)
        Me.Controls.Add(Me.cb_22)
        Me.Controls.Add(Me.cb_21)
        Me.Controls.Add(Me.cb_20)
        Me.Controls.Add(Me.cb_19)
        Me.Controls.Add(Me.cb_18)
        Me.Controls.Add(Me.cb_17)
        Me.Controls.Add(Me.cb_16)
        Me.Controls.Add(Me.cb_15)
        Me.Controls.Add(Me.cb_14)
        Me.Controls.Add(Me.cb_13)
        Me.Controls.Add(Me.cb_12)
        Me.Controls.Add(Me.cb_11)
        Me.Controls.Add(Me.cb_10)
        Me.Controls.Add(Me.cb_9)
        Me.Controls.Add(Me.cb_8)
        Me.Controls.Add(Me.cb_7)
        Me.Controls.Add(Me.cb_6)
        Me.Controls.Add(Me.cb_5)
        Me.Controls.Add(Me.cb_4)
        Me.Controls.Add(Me.cb_3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn_datiGen_confEsci)
        Me.Controls.Add(Me.cb_2)
        Me.Controls.Add(Me.cb_1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpzRelazione"
        Me.ShowInTaskbar = False
        Me.Text = "Relazione Personalizzata"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_datiGen_confEsci As System.Windows.Forms.Button
    Friend WithEvents cb_2 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_1 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_4 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_3 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_8 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_7 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_6 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_5 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_12 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_11 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_10 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_9 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_13 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_14 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_15 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_21 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_20 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_19 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_18 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_17 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_16 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_22 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_23 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_24 As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents cb_11b As System.Windows.Forms.CheckBox
End Class

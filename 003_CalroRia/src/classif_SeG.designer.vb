<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class classif_SeG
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(classif_SeG))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ctr_a2_rqd = New MideVan.CtrNumero()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ctr_a1_Is = New MideVan.CtrNumero()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ctr_a1_r = New MideVan.CtrNumero()
        Me.p_a1_r = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.p_a1_k = New System.Windows.Forms.Panel()
        Me.rb_A1_R = New System.Windows.Forms.RadioButton()
        Me.rb_A1_K = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bt_azzera = New System.Windows.Forms.Button()
        Me.bt_elabora = New System.Windows.Forms.Button()
        Me.bt_annulla = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.rb_A6_2_5 = New System.Windows.Forms.RadioButton()
        Me.rb_A6_2_4 = New System.Windows.Forms.RadioButton()
        Me.rb_A6_2_3 = New System.Windows.Forms.RadioButton()
        Me.rb_A6_2_2 = New System.Windows.Forms.RadioButton()
        Me.rb_A6_2_1 = New System.Windows.Forms.RadioButton()
        Me.rb_A6_1_5 = New System.Windows.Forms.RadioButton()
        Me.rb_A6_1_4 = New System.Windows.Forms.RadioButton()
        Me.rb_A6_1_3 = New System.Windows.Forms.RadioButton()
        Me.rb_A6_1_2 = New System.Windows.Forms.RadioButton()
        Me.rb_A6_1_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rb_jn_9 = New System.Windows.Forms.RadioButton()
        Me.rb_jn_8 = New System.Windows.Forms.RadioButton()
        Me.rb_jn_7 = New System.Windows.Forms.RadioButton()
        Me.rb_jn_6 = New System.Windows.Forms.RadioButton()
        Me.rb_jn_5 = New System.Windows.Forms.RadioButton()
        Me.rb_jn_4 = New System.Windows.Forms.RadioButton()
        Me.rb_jn_3 = New System.Windows.Forms.RadioButton()
        Me.rb_jn_2 = New System.Windows.Forms.RadioButton()
        Me.rb_jn_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.rb_jr_9 = New System.Windows.Forms.RadioButton()
        Me.rb_jr_8 = New System.Windows.Forms.RadioButton()
        Me.rb_jr_7 = New System.Windows.Forms.RadioButton()
        Me.rb_jr_6 = New System.Windows.Forms.RadioButton()
        Me.rb_jr_5 = New System.Windows.Forms.RadioButton()
        Me.rb_jr_4 = New System.Windows.Forms.RadioButton()
        Me.rb_jr_3 = New System.Windows.Forms.RadioButton()
        Me.rb_jr_2 = New System.Windows.Forms.RadioButton()
        Me.rb_jr_1 = New System.Windows.Forms.RadioButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.rb_ja_3_8 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_3_7 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_3_6 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_3_5 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_3_4 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_3_3 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_3_2 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_3_1 = New System.Windows.Forms.RadioButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.rb_ja_2_4 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_2_3 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_2_2 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_2_1 = New System.Windows.Forms.RadioButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.rb_ja_1_5 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_1_4 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_1_3 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_1_2 = New System.Windows.Forms.RadioButton()
        Me.rb_ja_1_1 = New System.Windows.Forms.RadioButton()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.rb_jw_5 = New System.Windows.Forms.RadioButton()
        Me.rb_jw_3 = New System.Windows.Forms.RadioButton()
        Me.rb_jw_6 = New System.Windows.Forms.RadioButton()
        Me.rb_jw_4 = New System.Windows.Forms.RadioButton()
        Me.rb_jw_2 = New System.Windows.Forms.RadioButton()
        Me.rb_jw_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.ctr_a2_rqd)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 68)
        Me.GroupBox2.TabIndex = 185
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "RQD :"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(110, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 16)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "%"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(135, 18)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "VALORE DI RQD (%)"
        '
        'ctr_a2_rqd
        '
        Me.ctr_a2_rqd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctr_a2_rqd.Location = New System.Drawing.Point(73, 42)
        Me.ctr_a2_rqd.Margin = New System.Windows.Forms.Padding(4)
        Me.ctr_a2_rqd.Name = "ctr_a2_rqd"
        Me.ctr_a2_rqd.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.FORZA_LUNGHEZZA, MideVan.UMis.TipoDimensione.INFINITO, 1.0R)
        Me.ctr_a2_rqd.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ARROTONDAMENTO, 2, 6, -1, 0)
        Me.ctr_a2_rqd.NumValore = 70.0R
        Me.ctr_a2_rqd.Size = New System.Drawing.Size(37, 22)
        Me.ctr_a2_rqd.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "RQD = "
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ctr_a1_Is)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.p_a1_k)
        Me.GroupBox1.Controls.Add(Me.rb_A1_R)
        Me.GroupBox1.Controls.Add(Me.rb_A1_K)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 252)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(481, 136)
        Me.GroupBox1.TabIndex = 184
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "A1 :"
        '
        'ctr_a1_Is
        '
        Me.ctr_a1_Is.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctr_a1_Is.Location = New System.Drawing.Point(57, 88)
        Me.ctr_a1_Is.Margin = New System.Windows.Forms.Padding(4)
        Me.ctr_a1_Is.Name = "ctr_a1_Is"
        Me.ctr_a1_Is.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.FORZA_LUNGHEZZA, MideVan.UMis.TipoDimensione.INFINITO, 1.0R)
        Me.ctr_a1_Is.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ARROTONDAMENTO, 2, 6, -1, 0)
        Me.ctr_a1_Is.NumValore = 5.0R
        Me.ctr_a1_Is.Size = New System.Drawing.Size(37, 22)
        Me.ctr_a1_Is.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Is = "
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.ctr_a1_r)
        Me.Panel2.Controls.Add(Me.p_a1_r)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(227, 45)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(231, 78)
        Me.Panel2.TabIndex = 3
        '
        'ctr_a1_r
        '
        Me.ctr_a1_r.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctr_a1_r.Location = New System.Drawing.Point(100, 42)
        Me.ctr_a1_r.Margin = New System.Windows.Forms.Padding(4)
        Me.ctr_a1_r.Name = "ctr_a1_r"
        Me.ctr_a1_r.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.FORZA_LUNGHEZZA, MideVan.UMis.TipoDimensione.INFINITO, 1.0R)
        Me.ctr_a1_r.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ARROTONDAMENTO, 2, 6, -1, 0)
        Me.ctr_a1_r.NumValore = 1.0R
        Me.ctr_a1_r.Size = New System.Drawing.Size(37, 22)
        Me.ctr_a1_r.TabIndex = 1
        '
        'p_a1_r
        '
        Me.p_a1_r.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p_a1_r.Location = New System.Drawing.Point(6, 3)
        Me.p_a1_r.Name = "p_a1_r"
        Me.p_a1_r.Size = New System.Drawing.Size(220, 41)
        Me.p_a1_r.TabIndex = 2
        Me.p_a1_r.Text = "R = indice di rimbalzo del martello di Schmidt. Lo si correla alla resistenza alla" & _
            " compressione uniassiale con la relazione di IRFAN e DEARMAN (1978) "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(68, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "R = "
        '
        'p_a1_k
        '
        Me.p_a1_k.BackgroundImage = CType(resources.GetObject("p_a1_k.BackgroundImage"), System.Drawing.Image)
        Me.p_a1_k.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.p_a1_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_a1_k.Location = New System.Drawing.Point(107, 54)
        Me.p_a1_k.Name = "p_a1_k"
        Me.p_a1_k.Size = New System.Drawing.Size(66, 69)
        Me.p_a1_k.TabIndex = 2
        '
        'rb_A1_R
        '
        Me.rb_A1_R.AutoSize = True
        Me.rb_A1_R.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A1_R.Location = New System.Drawing.Point(215, 21)
        Me.rb_A1_R.Name = "rb_A1_R"
        Me.rb_A1_R.Size = New System.Drawing.Size(140, 19)
        Me.rb_A1_R.TabIndex = 1
        Me.rb_A1_R.Text = "Su = 0.775 * R + 21.3"
        Me.rb_A1_R.UseVisualStyleBackColor = True
        '
        'rb_A1_K
        '
        Me.rb_A1_K.AutoSize = True
        Me.rb_A1_K.Checked = True
        Me.rb_A1_K.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A1_K.Location = New System.Drawing.Point(18, 21)
        Me.rb_A1_K.Name = "rb_A1_K"
        Me.rb_A1_K.Size = New System.Drawing.Size(82, 19)
        Me.rb_A1_K.TabIndex = 0
        Me.rb_A1_K.TabStop = True
        Me.rb_A1_K.Text = "Su = K * Is"
        Me.rb_A1_K.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(405, 24)
        Me.Label1.TabIndex = 183
        Me.Label1.Text = "Selezionare i parametri per la determinazione del parametro ""N""  :"
        '
        'bt_azzera
        '
        Me.bt_azzera.Image = CType(resources.GetObject("bt_azzera.Image"), System.Drawing.Image)
        Me.bt_azzera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_azzera.Location = New System.Drawing.Point(607, 636)
        Me.bt_azzera.Name = "bt_azzera"
        Me.bt_azzera.Size = New System.Drawing.Size(85, 32)
        Me.bt_azzera.TabIndex = 182
        Me.bt_azzera.Text = "    Azzera dati"
        '
        'bt_elabora
        '
        Me.bt_elabora.Image = CType(resources.GetObject("bt_elabora.Image"), System.Drawing.Image)
        Me.bt_elabora.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_elabora.Location = New System.Drawing.Point(425, 636)
        Me.bt_elabora.Name = "bt_elabora"
        Me.bt_elabora.Size = New System.Drawing.Size(85, 32)
        Me.bt_elabora.TabIndex = 180
        Me.bt_elabora.Text = "    Elabora"
        '
        'bt_annulla
        '
        Me.bt_annulla.Image = CType(resources.GetObject("bt_annulla.Image"), System.Drawing.Image)
        Me.bt_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_annulla.Location = New System.Drawing.Point(516, 636)
        Me.bt_annulla.Name = "bt_annulla"
        Me.bt_annulla.Size = New System.Drawing.Size(85, 32)
        Me.bt_annulla.TabIndex = 181
        Me.bt_annulla.Text = "    Annulla"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Panel11)
        Me.GroupBox6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(3, 399)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(663, 106)
        Me.GroupBox6.TabIndex = 186
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "A6 :"
        '
        'Panel11
        '
        Me.Panel11.BackgroundImage = CType(resources.GetObject("Panel11.BackgroundImage"), System.Drawing.Image)
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.rb_A6_2_5)
        Me.Panel11.Controls.Add(Me.rb_A6_2_4)
        Me.Panel11.Controls.Add(Me.rb_A6_2_3)
        Me.Panel11.Controls.Add(Me.rb_A6_2_2)
        Me.Panel11.Controls.Add(Me.rb_A6_2_1)
        Me.Panel11.Controls.Add(Me.rb_A6_1_5)
        Me.Panel11.Controls.Add(Me.rb_A6_1_4)
        Me.Panel11.Controls.Add(Me.rb_A6_1_3)
        Me.Panel11.Controls.Add(Me.rb_A6_1_2)
        Me.Panel11.Controls.Add(Me.rb_A6_1_1)
        Me.Panel11.Location = New System.Drawing.Point(10, 21)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(645, 78)
        Me.Panel11.TabIndex = 3
        '
        'rb_A6_2_5
        '
        Me.rb_A6_2_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_A6_2_5.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rb_A6_2_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A6_2_5.Location = New System.Drawing.Point(542, 57)
        Me.rb_A6_2_5.Name = "rb_A6_2_5"
        Me.rb_A6_2_5.Size = New System.Drawing.Size(100, 16)
        Me.rb_A6_2_5.TabIndex = 12
        Me.rb_A6_2_5.UseVisualStyleBackColor = False
        '
        'rb_A6_2_4
        '
        Me.rb_A6_2_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_A6_2_4.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rb_A6_2_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A6_2_4.Location = New System.Drawing.Point(440, 57)
        Me.rb_A6_2_4.Name = "rb_A6_2_4"
        Me.rb_A6_2_4.Size = New System.Drawing.Size(99, 16)
        Me.rb_A6_2_4.TabIndex = 11
        Me.rb_A6_2_4.UseVisualStyleBackColor = False
        '
        'rb_A6_2_3
        '
        Me.rb_A6_2_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_A6_2_3.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rb_A6_2_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A6_2_3.Location = New System.Drawing.Point(338, 57)
        Me.rb_A6_2_3.Name = "rb_A6_2_3"
        Me.rb_A6_2_3.Size = New System.Drawing.Size(99, 16)
        Me.rb_A6_2_3.TabIndex = 10
        Me.rb_A6_2_3.UseVisualStyleBackColor = False
        '
        'rb_A6_2_2
        '
        Me.rb_A6_2_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_A6_2_2.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rb_A6_2_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A6_2_2.Location = New System.Drawing.Point(236, 57)
        Me.rb_A6_2_2.Name = "rb_A6_2_2"
        Me.rb_A6_2_2.Size = New System.Drawing.Size(99, 16)
        Me.rb_A6_2_2.TabIndex = 9
        Me.rb_A6_2_2.UseVisualStyleBackColor = False
        '
        'rb_A6_2_1
        '
        Me.rb_A6_2_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_A6_2_1.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rb_A6_2_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A6_2_1.Location = New System.Drawing.Point(134, 57)
        Me.rb_A6_2_1.Name = "rb_A6_2_1"
        Me.rb_A6_2_1.Size = New System.Drawing.Size(99, 16)
        Me.rb_A6_2_1.TabIndex = 8
        Me.rb_A6_2_1.UseVisualStyleBackColor = False
        '
        'rb_A6_1_5
        '
        Me.rb_A6_1_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_A6_1_5.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rb_A6_1_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A6_1_5.Location = New System.Drawing.Point(542, 38)
        Me.rb_A6_1_5.Name = "rb_A6_1_5"
        Me.rb_A6_1_5.Size = New System.Drawing.Size(100, 16)
        Me.rb_A6_1_5.TabIndex = 7
        Me.rb_A6_1_5.UseVisualStyleBackColor = False
        '
        'rb_A6_1_4
        '
        Me.rb_A6_1_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_A6_1_4.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rb_A6_1_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A6_1_4.Location = New System.Drawing.Point(440, 38)
        Me.rb_A6_1_4.Name = "rb_A6_1_4"
        Me.rb_A6_1_4.Size = New System.Drawing.Size(99, 16)
        Me.rb_A6_1_4.TabIndex = 6
        Me.rb_A6_1_4.UseVisualStyleBackColor = False
        '
        'rb_A6_1_3
        '
        Me.rb_A6_1_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_A6_1_3.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rb_A6_1_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A6_1_3.Location = New System.Drawing.Point(338, 38)
        Me.rb_A6_1_3.Name = "rb_A6_1_3"
        Me.rb_A6_1_3.Size = New System.Drawing.Size(99, 16)
        Me.rb_A6_1_3.TabIndex = 5
        Me.rb_A6_1_3.UseVisualStyleBackColor = False
        '
        'rb_A6_1_2
        '
        Me.rb_A6_1_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_A6_1_2.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rb_A6_1_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A6_1_2.Location = New System.Drawing.Point(236, 38)
        Me.rb_A6_1_2.Name = "rb_A6_1_2"
        Me.rb_A6_1_2.Size = New System.Drawing.Size(99, 16)
        Me.rb_A6_1_2.TabIndex = 4
        Me.rb_A6_1_2.UseVisualStyleBackColor = False
        '
        'rb_A6_1_1
        '
        Me.rb_A6_1_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_A6_1_1.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rb_A6_1_1.Checked = True
        Me.rb_A6_1_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A6_1_1.Location = New System.Drawing.Point(134, 38)
        Me.rb_A6_1_1.Name = "rb_A6_1_1"
        Me.rb_A6_1_1.Size = New System.Drawing.Size(99, 16)
        Me.rb_A6_1_1.TabIndex = 3
        Me.rb_A6_1_1.TabStop = True
        Me.rb_A6_1_1.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Panel1)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(6, 80)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(481, 219)
        Me.GroupBox3.TabIndex = 187
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Jn :"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rb_jn_9)
        Me.Panel1.Controls.Add(Me.rb_jn_8)
        Me.Panel1.Controls.Add(Me.rb_jn_7)
        Me.Panel1.Controls.Add(Me.rb_jn_6)
        Me.Panel1.Controls.Add(Me.rb_jn_5)
        Me.Panel1.Controls.Add(Me.rb_jn_4)
        Me.Panel1.Controls.Add(Me.rb_jn_3)
        Me.Panel1.Controls.Add(Me.rb_jn_2)
        Me.Panel1.Controls.Add(Me.rb_jn_1)
        Me.Panel1.Location = New System.Drawing.Point(9, 21)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(464, 193)
        Me.Panel1.TabIndex = 3
        '
        'rb_jn_9
        '
        Me.rb_jn_9.BackColor = System.Drawing.Color.Transparent
        Me.rb_jn_9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jn_9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jn_9.Location = New System.Drawing.Point(1, 172)
        Me.rb_jn_9.Name = "rb_jn_9"
        Me.rb_jn_9.Size = New System.Drawing.Size(460, 18)
        Me.rb_jn_9.TabIndex = 15
        Me.rb_jn_9.UseVisualStyleBackColor = False
        '
        'rb_jn_8
        '
        Me.rb_jn_8.BackColor = System.Drawing.Color.Transparent
        Me.rb_jn_8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jn_8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jn_8.Location = New System.Drawing.Point(1, 153)
        Me.rb_jn_8.Name = "rb_jn_8"
        Me.rb_jn_8.Size = New System.Drawing.Size(460, 16)
        Me.rb_jn_8.TabIndex = 14
        Me.rb_jn_8.UseVisualStyleBackColor = False
        '
        'rb_jn_7
        '
        Me.rb_jn_7.BackColor = System.Drawing.Color.Transparent
        Me.rb_jn_7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jn_7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jn_7.Location = New System.Drawing.Point(1, 134)
        Me.rb_jn_7.Name = "rb_jn_7"
        Me.rb_jn_7.Size = New System.Drawing.Size(460, 16)
        Me.rb_jn_7.TabIndex = 13
        Me.rb_jn_7.UseVisualStyleBackColor = False
        '
        'rb_jn_6
        '
        Me.rb_jn_6.BackColor = System.Drawing.Color.Transparent
        Me.rb_jn_6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jn_6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jn_6.Location = New System.Drawing.Point(1, 114)
        Me.rb_jn_6.Name = "rb_jn_6"
        Me.rb_jn_6.Size = New System.Drawing.Size(460, 17)
        Me.rb_jn_6.TabIndex = 12
        Me.rb_jn_6.UseVisualStyleBackColor = False
        '
        'rb_jn_5
        '
        Me.rb_jn_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_jn_5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jn_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jn_5.Location = New System.Drawing.Point(1, 95)
        Me.rb_jn_5.Name = "rb_jn_5"
        Me.rb_jn_5.Size = New System.Drawing.Size(460, 16)
        Me.rb_jn_5.TabIndex = 11
        Me.rb_jn_5.UseVisualStyleBackColor = False
        '
        'rb_jn_4
        '
        Me.rb_jn_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_jn_4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jn_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jn_4.Location = New System.Drawing.Point(1, 76)
        Me.rb_jn_4.Name = "rb_jn_4"
        Me.rb_jn_4.Size = New System.Drawing.Size(460, 16)
        Me.rb_jn_4.TabIndex = 10
        Me.rb_jn_4.UseVisualStyleBackColor = False
        '
        'rb_jn_3
        '
        Me.rb_jn_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_jn_3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jn_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jn_3.Location = New System.Drawing.Point(1, 57)
        Me.rb_jn_3.Name = "rb_jn_3"
        Me.rb_jn_3.Size = New System.Drawing.Size(460, 16)
        Me.rb_jn_3.TabIndex = 9
        Me.rb_jn_3.UseVisualStyleBackColor = False
        '
        'rb_jn_2
        '
        Me.rb_jn_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_jn_2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jn_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jn_2.Location = New System.Drawing.Point(1, 38)
        Me.rb_jn_2.Name = "rb_jn_2"
        Me.rb_jn_2.Size = New System.Drawing.Size(460, 16)
        Me.rb_jn_2.TabIndex = 8
        Me.rb_jn_2.UseVisualStyleBackColor = False
        '
        'rb_jn_1
        '
        Me.rb_jn_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_jn_1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jn_1.Checked = True
        Me.rb_jn_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jn_1.Location = New System.Drawing.Point(1, 19)
        Me.rb_jn_1.Name = "rb_jn_1"
        Me.rb_jn_1.Size = New System.Drawing.Size(460, 16)
        Me.rb_jn_1.TabIndex = 7
        Me.rb_jn_1.TabStop = True
        Me.rb_jn_1.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Panel3)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(6, 305)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(481, 251)
        Me.GroupBox4.TabIndex = 188
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Jr :"
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rb_jr_9)
        Me.Panel3.Controls.Add(Me.rb_jr_8)
        Me.Panel3.Controls.Add(Me.rb_jr_7)
        Me.Panel3.Controls.Add(Me.rb_jr_6)
        Me.Panel3.Controls.Add(Me.rb_jr_5)
        Me.Panel3.Controls.Add(Me.rb_jr_4)
        Me.Panel3.Controls.Add(Me.rb_jr_3)
        Me.Panel3.Controls.Add(Me.rb_jr_2)
        Me.Panel3.Controls.Add(Me.rb_jr_1)
        Me.Panel3.Location = New System.Drawing.Point(9, 21)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(464, 223)
        Me.Panel3.TabIndex = 3
        '
        'rb_jr_9
        '
        Me.rb_jr_9.BackColor = System.Drawing.Color.Transparent
        Me.rb_jr_9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jr_9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jr_9.Location = New System.Drawing.Point(1, 188)
        Me.rb_jr_9.Name = "rb_jr_9"
        Me.rb_jr_9.Size = New System.Drawing.Size(460, 32)
        Me.rb_jr_9.TabIndex = 15
        Me.rb_jr_9.UseVisualStyleBackColor = False
        '
        'rb_jr_8
        '
        Me.rb_jr_8.BackColor = System.Drawing.Color.Transparent
        Me.rb_jr_8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jr_8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jr_8.Location = New System.Drawing.Point(1, 153)
        Me.rb_jr_8.Name = "rb_jr_8"
        Me.rb_jr_8.Size = New System.Drawing.Size(460, 32)
        Me.rb_jr_8.TabIndex = 14
        Me.rb_jr_8.UseVisualStyleBackColor = False
        '
        'rb_jr_7
        '
        Me.rb_jr_7.BackColor = System.Drawing.Color.Transparent
        Me.rb_jr_7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jr_7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jr_7.Location = New System.Drawing.Point(1, 134)
        Me.rb_jr_7.Name = "rb_jr_7"
        Me.rb_jr_7.Size = New System.Drawing.Size(460, 16)
        Me.rb_jr_7.TabIndex = 13
        Me.rb_jr_7.UseVisualStyleBackColor = False
        '
        'rb_jr_6
        '
        Me.rb_jr_6.BackColor = System.Drawing.Color.Transparent
        Me.rb_jr_6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jr_6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jr_6.Location = New System.Drawing.Point(1, 114)
        Me.rb_jr_6.Name = "rb_jr_6"
        Me.rb_jr_6.Size = New System.Drawing.Size(460, 17)
        Me.rb_jr_6.TabIndex = 12
        Me.rb_jr_6.UseVisualStyleBackColor = False
        '
        'rb_jr_5
        '
        Me.rb_jr_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_jr_5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jr_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jr_5.Location = New System.Drawing.Point(1, 95)
        Me.rb_jr_5.Name = "rb_jr_5"
        Me.rb_jr_5.Size = New System.Drawing.Size(460, 16)
        Me.rb_jr_5.TabIndex = 11
        Me.rb_jr_5.UseVisualStyleBackColor = False
        '
        'rb_jr_4
        '
        Me.rb_jr_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_jr_4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jr_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jr_4.Location = New System.Drawing.Point(1, 76)
        Me.rb_jr_4.Name = "rb_jr_4"
        Me.rb_jr_4.Size = New System.Drawing.Size(460, 16)
        Me.rb_jr_4.TabIndex = 10
        Me.rb_jr_4.UseVisualStyleBackColor = False
        '
        'rb_jr_3
        '
        Me.rb_jr_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_jr_3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jr_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jr_3.Location = New System.Drawing.Point(1, 57)
        Me.rb_jr_3.Name = "rb_jr_3"
        Me.rb_jr_3.Size = New System.Drawing.Size(460, 16)
        Me.rb_jr_3.TabIndex = 9
        Me.rb_jr_3.UseVisualStyleBackColor = False
        '
        'rb_jr_2
        '
        Me.rb_jr_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_jr_2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jr_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jr_2.Location = New System.Drawing.Point(1, 38)
        Me.rb_jr_2.Name = "rb_jr_2"
        Me.rb_jr_2.Size = New System.Drawing.Size(460, 16)
        Me.rb_jr_2.TabIndex = 8
        Me.rb_jr_2.UseVisualStyleBackColor = False
        '
        'rb_jr_1
        '
        Me.rb_jr_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_jr_1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jr_1.Checked = True
        Me.rb_jr_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jr_1.Location = New System.Drawing.Point(1, 19)
        Me.rb_jr_1.Name = "rb_jr_1"
        Me.rb_jr_1.Size = New System.Drawing.Size(460, 16)
        Me.rb_jr_1.TabIndex = 7
        Me.rb_jr_1.TabStop = True
        Me.rb_jr_1.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(12, 36)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(686, 594)
        Me.TabControl1.TabIndex = 189
        '
        'TabPage1
        '
        Me.TabPage1.BackgroundImage = CType(resources.GetObject("TabPage1.BackgroundImage"), System.Drawing.Image)
        Me.TabPage1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(678, 567)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "RQD, Jn, Jr"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackgroundImage = CType(resources.GetObject("TabPage2.BackgroundImage"), System.Drawing.Image)
        Me.TabPage2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(678, 567)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Ja"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.Panel6)
        Me.GroupBox5.Controls.Add(Me.Panel5)
        Me.GroupBox5.Controls.Add(Me.Panel4)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(666, 555)
        Me.GroupBox5.TabIndex = 188
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Ja :"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(0, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(527, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "- se GIUNTI SOSTANZIALMENTE CHIUSI (apertura 1 - 3 mm) cojn pareti a contatto :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(0, 192)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(659, 32)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "- se GIUNTI MEDIAMENTE APERTI (< 5 mm) e presenza di riempimento che permette anco" & _
            "ra il contatto " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "fra le pareti in caso di scorrimento :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(0, 340)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(570, 16)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "- se GIUNTI APERTI (> 5 mm) senza nessun contatto fra le pareti nel caso di scorri" & _
            "mento :"
        '
        'Panel6
        '
        Me.Panel6.BackgroundImage = CType(resources.GetObject("Panel6.BackgroundImage"), System.Drawing.Image)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rb_ja_3_8)
        Me.Panel6.Controls.Add(Me.rb_ja_3_7)
        Me.Panel6.Controls.Add(Me.rb_ja_3_6)
        Me.Panel6.Controls.Add(Me.rb_ja_3_5)
        Me.Panel6.Controls.Add(Me.rb_ja_3_4)
        Me.Panel6.Controls.Add(Me.rb_ja_3_3)
        Me.Panel6.Controls.Add(Me.rb_ja_3_2)
        Me.Panel6.Controls.Add(Me.rb_ja_3_1)
        Me.Panel6.Location = New System.Drawing.Point(9, 363)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(651, 173)
        Me.Panel6.TabIndex = 5
        '
        'rb_ja_3_8
        '
        Me.rb_ja_3_8.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_3_8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_3_8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_3_8.Location = New System.Drawing.Point(1, 153)
        Me.rb_ja_3_8.Name = "rb_ja_3_8"
        Me.rb_ja_3_8.Size = New System.Drawing.Size(647, 17)
        Me.rb_ja_3_8.TabIndex = 14
        Me.rb_ja_3_8.UseVisualStyleBackColor = False
        '
        'rb_ja_3_7
        '
        Me.rb_ja_3_7.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_3_7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_3_7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_3_7.Location = New System.Drawing.Point(1, 134)
        Me.rb_ja_3_7.Name = "rb_ja_3_7"
        Me.rb_ja_3_7.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_3_7.TabIndex = 13
        Me.rb_ja_3_7.UseVisualStyleBackColor = False
        '
        'rb_ja_3_6
        '
        Me.rb_ja_3_6.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_3_6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_3_6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_3_6.Location = New System.Drawing.Point(1, 115)
        Me.rb_ja_3_6.Name = "rb_ja_3_6"
        Me.rb_ja_3_6.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_3_6.TabIndex = 12
        Me.rb_ja_3_6.UseVisualStyleBackColor = False
        '
        'rb_ja_3_5
        '
        Me.rb_ja_3_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_3_5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_3_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_3_5.Location = New System.Drawing.Point(1, 95)
        Me.rb_ja_3_5.Name = "rb_ja_3_5"
        Me.rb_ja_3_5.Size = New System.Drawing.Size(647, 17)
        Me.rb_ja_3_5.TabIndex = 11
        Me.rb_ja_3_5.UseVisualStyleBackColor = False
        '
        'rb_ja_3_4
        '
        Me.rb_ja_3_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_3_4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_3_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_3_4.Location = New System.Drawing.Point(1, 76)
        Me.rb_ja_3_4.Name = "rb_ja_3_4"
        Me.rb_ja_3_4.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_3_4.TabIndex = 10
        Me.rb_ja_3_4.UseVisualStyleBackColor = False
        '
        'rb_ja_3_3
        '
        Me.rb_ja_3_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_3_3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_3_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_3_3.Location = New System.Drawing.Point(1, 57)
        Me.rb_ja_3_3.Name = "rb_ja_3_3"
        Me.rb_ja_3_3.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_3_3.TabIndex = 9
        Me.rb_ja_3_3.UseVisualStyleBackColor = False
        '
        'rb_ja_3_2
        '
        Me.rb_ja_3_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_3_2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_3_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_3_2.Location = New System.Drawing.Point(1, 38)
        Me.rb_ja_3_2.Name = "rb_ja_3_2"
        Me.rb_ja_3_2.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_3_2.TabIndex = 8
        Me.rb_ja_3_2.UseVisualStyleBackColor = False
        '
        'rb_ja_3_1
        '
        Me.rb_ja_3_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_3_1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_3_1.Checked = True
        Me.rb_ja_3_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_3_1.Location = New System.Drawing.Point(1, 19)
        Me.rb_ja_3_1.Name = "rb_ja_3_1"
        Me.rb_ja_3_1.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_3_1.TabIndex = 7
        Me.rb_ja_3_1.TabStop = True
        Me.rb_ja_3_1.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.rb_ja_2_4)
        Me.Panel5.Controls.Add(Me.rb_ja_2_3)
        Me.Panel5.Controls.Add(Me.rb_ja_2_2)
        Me.Panel5.Controls.Add(Me.rb_ja_2_1)
        Me.Panel5.Location = New System.Drawing.Point(8, 231)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(651, 96)
        Me.Panel5.TabIndex = 4
        '
        'rb_ja_2_4
        '
        Me.rb_ja_2_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_2_4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_2_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_2_4.Location = New System.Drawing.Point(1, 77)
        Me.rb_ja_2_4.Name = "rb_ja_2_4"
        Me.rb_ja_2_4.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_2_4.TabIndex = 10
        Me.rb_ja_2_4.UseVisualStyleBackColor = False
        '
        'rb_ja_2_3
        '
        Me.rb_ja_2_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_2_3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_2_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_2_3.Location = New System.Drawing.Point(1, 58)
        Me.rb_ja_2_3.Name = "rb_ja_2_3"
        Me.rb_ja_2_3.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_2_3.TabIndex = 9
        Me.rb_ja_2_3.UseVisualStyleBackColor = False
        '
        'rb_ja_2_2
        '
        Me.rb_ja_2_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_2_2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_2_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_2_2.Location = New System.Drawing.Point(1, 39)
        Me.rb_ja_2_2.Name = "rb_ja_2_2"
        Me.rb_ja_2_2.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_2_2.TabIndex = 8
        Me.rb_ja_2_2.UseVisualStyleBackColor = False
        '
        'rb_ja_2_1
        '
        Me.rb_ja_2_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_2_1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_2_1.Checked = True
        Me.rb_ja_2_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_2_1.Location = New System.Drawing.Point(1, 20)
        Me.rb_ja_2_1.Name = "rb_ja_2_1"
        Me.rb_ja_2_1.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_2_1.TabIndex = 7
        Me.rb_ja_2_1.TabStop = True
        Me.rb_ja_2_1.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rb_ja_1_5)
        Me.Panel4.Controls.Add(Me.rb_ja_1_4)
        Me.Panel4.Controls.Add(Me.rb_ja_1_3)
        Me.Panel4.Controls.Add(Me.rb_ja_1_2)
        Me.Panel4.Controls.Add(Me.rb_ja_1_1)
        Me.Panel4.Location = New System.Drawing.Point(7, 43)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(651, 136)
        Me.Panel4.TabIndex = 3
        '
        'rb_ja_1_5
        '
        Me.rb_ja_1_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_1_5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_1_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_1_5.Location = New System.Drawing.Point(1, 96)
        Me.rb_ja_1_5.Name = "rb_ja_1_5"
        Me.rb_ja_1_5.Size = New System.Drawing.Size(647, 37)
        Me.rb_ja_1_5.TabIndex = 11
        Me.rb_ja_1_5.UseVisualStyleBackColor = False
        '
        'rb_ja_1_4
        '
        Me.rb_ja_1_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_1_4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_1_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_1_4.Location = New System.Drawing.Point(1, 77)
        Me.rb_ja_1_4.Name = "rb_ja_1_4"
        Me.rb_ja_1_4.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_1_4.TabIndex = 10
        Me.rb_ja_1_4.UseVisualStyleBackColor = False
        '
        'rb_ja_1_3
        '
        Me.rb_ja_1_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_1_3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_1_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_1_3.Location = New System.Drawing.Point(1, 58)
        Me.rb_ja_1_3.Name = "rb_ja_1_3"
        Me.rb_ja_1_3.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_1_3.TabIndex = 9
        Me.rb_ja_1_3.UseVisualStyleBackColor = False
        '
        'rb_ja_1_2
        '
        Me.rb_ja_1_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_1_2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_1_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_1_2.Location = New System.Drawing.Point(1, 39)
        Me.rb_ja_1_2.Name = "rb_ja_1_2"
        Me.rb_ja_1_2.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_1_2.TabIndex = 8
        Me.rb_ja_1_2.UseVisualStyleBackColor = False
        '
        'rb_ja_1_1
        '
        Me.rb_ja_1_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_ja_1_1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_ja_1_1.Checked = True
        Me.rb_ja_1_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_ja_1_1.Location = New System.Drawing.Point(1, 20)
        Me.rb_ja_1_1.Name = "rb_ja_1_1"
        Me.rb_ja_1_1.Size = New System.Drawing.Size(647, 16)
        Me.rb_ja_1_1.TabIndex = 7
        Me.rb_ja_1_1.TabStop = True
        Me.rb_ja_1_1.UseVisualStyleBackColor = False
        '
        'TabPage3
        '
        Me.TabPage3.BackgroundImage = CType(resources.GetObject("TabPage3.BackgroundImage"), System.Drawing.Image)
        Me.TabPage3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage3.Controls.Add(Me.GroupBox7)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(678, 567)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Jw, A1, A6"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Panel9)
        Me.GroupBox7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(6, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(660, 222)
        Me.GroupBox7.TabIndex = 189
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Jw :"
        '
        'Panel9
        '
        Me.Panel9.BackgroundImage = CType(resources.GetObject("Panel9.BackgroundImage"), System.Drawing.Image)
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.rb_jw_5)
        Me.Panel9.Controls.Add(Me.rb_jw_3)
        Me.Panel9.Controls.Add(Me.rb_jw_6)
        Me.Panel9.Controls.Add(Me.rb_jw_4)
        Me.Panel9.Controls.Add(Me.rb_jw_2)
        Me.Panel9.Controls.Add(Me.rb_jw_1)
        Me.Panel9.Location = New System.Drawing.Point(3, 21)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(651, 191)
        Me.Panel9.TabIndex = 3
        '
        'rb_jw_5
        '
        Me.rb_jw_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_jw_5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jw_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jw_5.Location = New System.Drawing.Point(1, 114)
        Me.rb_jw_5.Name = "rb_jw_5"
        Me.rb_jw_5.Size = New System.Drawing.Size(647, 34)
        Me.rb_jw_5.TabIndex = 13
        Me.rb_jw_5.UseVisualStyleBackColor = False
        '
        'rb_jw_3
        '
        Me.rb_jw_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_jw_3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jw_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jw_3.Location = New System.Drawing.Point(1, 57)
        Me.rb_jw_3.Name = "rb_jw_3"
        Me.rb_jw_3.Size = New System.Drawing.Size(647, 35)
        Me.rb_jw_3.TabIndex = 12
        Me.rb_jw_3.UseVisualStyleBackColor = False
        '
        'rb_jw_6
        '
        Me.rb_jw_6.BackColor = System.Drawing.Color.Transparent
        Me.rb_jw_6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jw_6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jw_6.Location = New System.Drawing.Point(1, 151)
        Me.rb_jw_6.Name = "rb_jw_6"
        Me.rb_jw_6.Size = New System.Drawing.Size(647, 37)
        Me.rb_jw_6.TabIndex = 11
        Me.rb_jw_6.UseVisualStyleBackColor = False
        '
        'rb_jw_4
        '
        Me.rb_jw_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_jw_4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jw_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jw_4.Location = New System.Drawing.Point(1, 95)
        Me.rb_jw_4.Name = "rb_jw_4"
        Me.rb_jw_4.Size = New System.Drawing.Size(647, 16)
        Me.rb_jw_4.TabIndex = 9
        Me.rb_jw_4.UseVisualStyleBackColor = False
        '
        'rb_jw_2
        '
        Me.rb_jw_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_jw_2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jw_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jw_2.Location = New System.Drawing.Point(1, 38)
        Me.rb_jw_2.Name = "rb_jw_2"
        Me.rb_jw_2.Size = New System.Drawing.Size(647, 16)
        Me.rb_jw_2.TabIndex = 8
        Me.rb_jw_2.UseVisualStyleBackColor = False
        '
        'rb_jw_1
        '
        Me.rb_jw_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_jw_1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rb_jw_1.Checked = True
        Me.rb_jw_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_jw_1.Location = New System.Drawing.Point(1, 19)
        Me.rb_jw_1.Name = "rb_jw_1"
        Me.rb_jw_1.Size = New System.Drawing.Size(647, 16)
        Me.rb_jw_1.TabIndex = 7
        Me.rb_jw_1.TabStop = True
        Me.rb_jw_1.UseVisualStyleBackColor = False
        '
        'classif_SeG
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(710, 690)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bt_azzera)
        Me.Controls.Add(Me.bt_elabora)
        Me.Controls.Add(Me.bt_annulla)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "classif_SeG"
        Me.ShowInTaskbar = False
        Me.Text = "Metodo N, classificazione di Sing - Goel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ctr_a2_rqd As MideVan.CtrNumero
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ctr_a1_Is As MideVan.CtrNumero
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ctr_a1_r As MideVan.CtrNumero
    Friend WithEvents p_a1_r As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents p_a1_k As System.Windows.Forms.Panel
    Friend WithEvents rb_A1_R As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A1_K As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bt_azzera As System.Windows.Forms.Button
    Friend WithEvents bt_elabora As System.Windows.Forms.Button
    Friend WithEvents bt_annulla As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents rb_A6_2_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_2_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_1_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_1_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rb_jn_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jn_9 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jn_8 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jn_7 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jn_6 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jn_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jn_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jn_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jn_2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rb_jr_9 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jr_8 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jr_7 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jr_6 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jr_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jr_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jr_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jr_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jr_1 As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rb_ja_1_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_1_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rb_ja_3_8 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_3_7 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_3_6 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_3_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_3_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_3_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_3_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_3_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rb_ja_2_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ja_2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents rb_jw_6 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jw_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jw_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jw_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jw_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jw_3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class

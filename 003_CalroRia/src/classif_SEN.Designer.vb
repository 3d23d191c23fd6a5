<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class classif_SEN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(classif_SEN))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bt_azzera = New System.Windows.Forms.Button()
        Me.bt_elabora = New System.Windows.Forms.Button()
        Me.bt_annulla = New System.Windows.Forms.Button()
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ctr_a2_rqd = New MideVan.CtrNumero()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ctr_a3_s = New MideVan.CtrNumero()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.rb_A4_5_5 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_5_4 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_5_3 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_5_2 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_5_1 = New System.Windows.Forms.RadioButton()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.rb_A4_4_5 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_4_4 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_4_3 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_4_2 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_4_1 = New System.Windows.Forms.RadioButton()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.rb_A4_3_5 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_3_4 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_3_3 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_3_2 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_3_1 = New System.Windows.Forms.RadioButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.rb_A4_2_5 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_2_4 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_2_3 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_2_2 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_2_1 = New System.Windows.Forms.RadioButton()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.rb_A4_1_5 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_1_4 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_1_3 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_1_2 = New System.Windows.Forms.RadioButton()
        Me.rb_A4_1_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.rb_A5_5 = New System.Windows.Forms.RadioButton()
        Me.rb_A5_4 = New System.Windows.Forms.RadioButton()
        Me.rb_A5_3 = New System.Windows.Forms.RadioButton()
        Me.rb_A5_2 = New System.Windows.Forms.RadioButton()
        Me.rb_A5_1 = New System.Windows.Forms.RadioButton()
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
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(581, 24)
        Me.Label1.TabIndex = 176
        Me.Label1.Text = "Selezionare i parametri per la determinazione del parametro ""RMR Modificato""  :"
        '
        'bt_azzera
        '
        Me.bt_azzera.Image = CType(resources.GetObject("bt_azzera.Image"), System.Drawing.Image)
        Me.bt_azzera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_azzera.Location = New System.Drawing.Point(593, 649)
        Me.bt_azzera.Name = "bt_azzera"
        Me.bt_azzera.Size = New System.Drawing.Size(85, 32)
        Me.bt_azzera.TabIndex = 175
        Me.bt_azzera.Text = "    Azzera dati"
        '
        'bt_elabora
        '
        Me.bt_elabora.Image = CType(resources.GetObject("bt_elabora.Image"), System.Drawing.Image)
        Me.bt_elabora.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_elabora.Location = New System.Drawing.Point(411, 649)
        Me.bt_elabora.Name = "bt_elabora"
        Me.bt_elabora.Size = New System.Drawing.Size(85, 32)
        Me.bt_elabora.TabIndex = 173
        Me.bt_elabora.Text = "    Elabora"
        '
        'bt_annulla
        '
        Me.bt_annulla.Image = CType(resources.GetObject("bt_annulla.Image"), System.Drawing.Image)
        Me.bt_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_annulla.Location = New System.Drawing.Point(502, 649)
        Me.bt_annulla.Name = "bt_annulla"
        Me.bt_annulla.Size = New System.Drawing.Size(85, 32)
        Me.bt_annulla.TabIndex = 174
        Me.bt_annulla.Text = "    Annulla"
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
        Me.GroupBox1.Location = New System.Drawing.Point(15, 49)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(497, 136)
        Me.GroupBox1.TabIndex = 178
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "A1 :"
        '
        'ctr_a1_Is
        '
        Me.ctr_a1_Is.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctr_a1_Is.Location = New System.Drawing.Point(61, 88)
        Me.ctr_a1_Is.Margin = New System.Windows.Forms.Padding(4)
        Me.ctr_a1_Is.Name = "ctr_a1_Is"
        Me.ctr_a1_Is.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Relativa, 1.0!)
        Me.ctr_a1_Is.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Libero, 2, 6, -1, 0)
        Me.ctr_a1_Is.NumValore = 5.0R
        Me.ctr_a1_Is.Size = New System.Drawing.Size(37, 22)
        Me.ctr_a1_Is.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 91)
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
        Me.Panel2.Location = New System.Drawing.Point(247, 45)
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
        Me.ctr_a1_r.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Relativa, 1.0!)
        Me.ctr_a1_r.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Libero, 2, 6, -1, 0)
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
        Me.p_a1_r.Text = "R = indice di rimbalzo del martello di Schmidt. Lo si correla alla resistenza all" & _
            "a compressione uniassiale con la relazione di IRFAN e DEARMAN (1978) "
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
        Me.p_a1_k.Location = New System.Drawing.Point(111, 54)
        Me.p_a1_k.Name = "p_a1_k"
        Me.p_a1_k.Size = New System.Drawing.Size(66, 69)
        Me.p_a1_k.TabIndex = 2
        '
        'rb_A1_R
        '
        Me.rb_A1_R.AutoSize = True
        Me.rb_A1_R.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A1_R.Location = New System.Drawing.Point(235, 21)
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
        Me.rb_A1_K.Location = New System.Drawing.Point(12, 21)
        Me.rb_A1_K.Name = "rb_A1_K"
        Me.rb_A1_K.Size = New System.Drawing.Size(82, 19)
        Me.rb_A1_K.TabIndex = 0
        Me.rb_A1_K.TabStop = True
        Me.rb_A1_K.Text = "Su = K * Is"
        Me.rb_A1_K.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.ctr_a2_rqd)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(518, 49)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 68)
        Me.GroupBox2.TabIndex = 179
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "A2 :"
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
        Me.ctr_a2_rqd.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Relativa, 1.0!)
        Me.ctr_a2_rqd.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Libero, 2, 6, -1, 0)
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
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.ctr_a3_s)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(518, 117)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(160, 68)
        Me.GroupBox3.TabIndex = 180
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "A3 :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(110, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 16)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "m"
        '
        'ctr_a3_s
        '
        Me.ctr_a3_s.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctr_a3_s.Location = New System.Drawing.Point(73, 42)
        Me.ctr_a3_s.Margin = New System.Windows.Forms.Padding(4)
        Me.ctr_a3_s.Name = "ctr_a3_s"
        Me.ctr_a3_s.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Relativa, 1.0!)
        Me.ctr_a3_s.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Libero, 2, 6, -1, 0)
        Me.ctr_a3_s.NumValore = 0.5R
        Me.ctr_a3_s.Size = New System.Drawing.Size(37, 22)
        Me.ctr_a3_s.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(38, 45)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "S = "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(23, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 18)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "SPAZIATURA (m)"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox4.Controls.Add(Me.Panel9)
        Me.GroupBox4.Controls.Add(Me.Panel8)
        Me.GroupBox4.Controls.Add(Me.Panel7)
        Me.GroupBox4.Controls.Add(Me.Panel5)
        Me.GroupBox4.Controls.Add(Me.Panel6)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(15, 186)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(663, 264)
        Me.GroupBox4.TabIndex = 181
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "A4 :"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.White
        Me.Panel9.BackgroundImage = CType(resources.GetObject("Panel9.BackgroundImage"), System.Drawing.Image)
        Me.Panel9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.rb_A4_5_5)
        Me.Panel9.Controls.Add(Me.rb_A4_5_4)
        Me.Panel9.Controls.Add(Me.rb_A4_5_3)
        Me.Panel9.Controls.Add(Me.rb_A4_5_2)
        Me.Panel9.Controls.Add(Me.rb_A4_5_1)
        Me.Panel9.Location = New System.Drawing.Point(233, 143)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(420, 115)
        Me.Panel9.TabIndex = 6
        '
        'rb_A4_5_5
        '
        Me.rb_A4_5_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_5_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_5_5.Location = New System.Drawing.Point(1, 96)
        Me.rb_A4_5_5.Name = "rb_A4_5_5"
        Me.rb_A4_5_5.Size = New System.Drawing.Size(414, 16)
        Me.rb_A4_5_5.TabIndex = 13
        Me.rb_A4_5_5.UseVisualStyleBackColor = False
        '
        'rb_A4_5_4
        '
        Me.rb_A4_5_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_5_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_5_4.Location = New System.Drawing.Point(1, 77)
        Me.rb_A4_5_4.Name = "rb_A4_5_4"
        Me.rb_A4_5_4.Size = New System.Drawing.Size(414, 16)
        Me.rb_A4_5_4.TabIndex = 12
        Me.rb_A4_5_4.UseVisualStyleBackColor = False
        '
        'rb_A4_5_3
        '
        Me.rb_A4_5_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_5_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_5_3.Location = New System.Drawing.Point(1, 58)
        Me.rb_A4_5_3.Name = "rb_A4_5_3"
        Me.rb_A4_5_3.Size = New System.Drawing.Size(414, 16)
        Me.rb_A4_5_3.TabIndex = 11
        Me.rb_A4_5_3.UseVisualStyleBackColor = False
        '
        'rb_A4_5_2
        '
        Me.rb_A4_5_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_5_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_5_2.Location = New System.Drawing.Point(1, 39)
        Me.rb_A4_5_2.Name = "rb_A4_5_2"
        Me.rb_A4_5_2.Size = New System.Drawing.Size(414, 16)
        Me.rb_A4_5_2.TabIndex = 10
        Me.rb_A4_5_2.UseVisualStyleBackColor = False
        '
        'rb_A4_5_1
        '
        Me.rb_A4_5_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_5_1.Checked = True
        Me.rb_A4_5_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_5_1.Location = New System.Drawing.Point(1, 19)
        Me.rb_A4_5_1.Name = "rb_A4_5_1"
        Me.rb_A4_5_1.Size = New System.Drawing.Size(414, 17)
        Me.rb_A4_5_1.TabIndex = 9
        Me.rb_A4_5_1.TabStop = True
        Me.rb_A4_5_1.UseVisualStyleBackColor = False
        '
        'Panel8
        '
        Me.Panel8.BackgroundImage = CType(resources.GetObject("Panel8.BackgroundImage"), System.Drawing.Image)
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.rb_A4_4_5)
        Me.Panel8.Controls.Add(Me.rb_A4_4_4)
        Me.Panel8.Controls.Add(Me.rb_A4_4_3)
        Me.Panel8.Controls.Add(Me.rb_A4_4_2)
        Me.Panel8.Controls.Add(Me.rb_A4_4_1)
        Me.Panel8.Location = New System.Drawing.Point(10, 143)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(197, 115)
        Me.Panel8.TabIndex = 5
        '
        'rb_A4_4_5
        '
        Me.rb_A4_4_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_4_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_4_5.Location = New System.Drawing.Point(1, 96)
        Me.rb_A4_4_5.Name = "rb_A4_4_5"
        Me.rb_A4_4_5.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_4_5.TabIndex = 13
        Me.rb_A4_4_5.UseVisualStyleBackColor = False
        '
        'rb_A4_4_4
        '
        Me.rb_A4_4_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_4_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_4_4.Location = New System.Drawing.Point(1, 77)
        Me.rb_A4_4_4.Name = "rb_A4_4_4"
        Me.rb_A4_4_4.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_4_4.TabIndex = 12
        Me.rb_A4_4_4.UseVisualStyleBackColor = False
        '
        'rb_A4_4_3
        '
        Me.rb_A4_4_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_4_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_4_3.Location = New System.Drawing.Point(1, 58)
        Me.rb_A4_4_3.Name = "rb_A4_4_3"
        Me.rb_A4_4_3.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_4_3.TabIndex = 11
        Me.rb_A4_4_3.UseVisualStyleBackColor = False
        '
        'rb_A4_4_2
        '
        Me.rb_A4_4_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_4_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_4_2.Location = New System.Drawing.Point(1, 39)
        Me.rb_A4_4_2.Name = "rb_A4_4_2"
        Me.rb_A4_4_2.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_4_2.TabIndex = 10
        Me.rb_A4_4_2.UseVisualStyleBackColor = False
        '
        'rb_A4_4_1
        '
        Me.rb_A4_4_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_4_1.Checked = True
        Me.rb_A4_4_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_4_1.Location = New System.Drawing.Point(1, 19)
        Me.rb_A4_4_1.Name = "rb_A4_4_1"
        Me.rb_A4_4_1.Size = New System.Drawing.Size(193, 17)
        Me.rb_A4_4_1.TabIndex = 9
        Me.rb_A4_4_1.TabStop = True
        Me.rb_A4_4_1.UseVisualStyleBackColor = False
        '
        'Panel7
        '
        Me.Panel7.BackgroundImage = CType(resources.GetObject("Panel7.BackgroundImage"), System.Drawing.Image)
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.rb_A4_3_5)
        Me.Panel7.Controls.Add(Me.rb_A4_3_4)
        Me.Panel7.Controls.Add(Me.rb_A4_3_3)
        Me.Panel7.Controls.Add(Me.rb_A4_3_2)
        Me.Panel7.Controls.Add(Me.rb_A4_3_1)
        Me.Panel7.Location = New System.Drawing.Point(456, 22)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(197, 115)
        Me.Panel7.TabIndex = 4
        '
        'rb_A4_3_5
        '
        Me.rb_A4_3_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_3_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_3_5.Location = New System.Drawing.Point(1, 96)
        Me.rb_A4_3_5.Name = "rb_A4_3_5"
        Me.rb_A4_3_5.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_3_5.TabIndex = 13
        Me.rb_A4_3_5.UseVisualStyleBackColor = False
        '
        'rb_A4_3_4
        '
        Me.rb_A4_3_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_3_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_3_4.Location = New System.Drawing.Point(1, 76)
        Me.rb_A4_3_4.Name = "rb_A4_3_4"
        Me.rb_A4_3_4.Size = New System.Drawing.Size(193, 17)
        Me.rb_A4_3_4.TabIndex = 12
        Me.rb_A4_3_4.UseVisualStyleBackColor = False
        '
        'rb_A4_3_3
        '
        Me.rb_A4_3_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_3_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_3_3.Location = New System.Drawing.Point(1, 58)
        Me.rb_A4_3_3.Name = "rb_A4_3_3"
        Me.rb_A4_3_3.Size = New System.Drawing.Size(193, 15)
        Me.rb_A4_3_3.TabIndex = 11
        Me.rb_A4_3_3.UseVisualStyleBackColor = False
        '
        'rb_A4_3_2
        '
        Me.rb_A4_3_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_3_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_3_2.Location = New System.Drawing.Point(1, 39)
        Me.rb_A4_3_2.Name = "rb_A4_3_2"
        Me.rb_A4_3_2.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_3_2.TabIndex = 10
        Me.rb_A4_3_2.UseVisualStyleBackColor = False
        '
        'rb_A4_3_1
        '
        Me.rb_A4_3_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_3_1.Checked = True
        Me.rb_A4_3_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_3_1.Location = New System.Drawing.Point(1, 19)
        Me.rb_A4_3_1.Name = "rb_A4_3_1"
        Me.rb_A4_3_1.Size = New System.Drawing.Size(193, 17)
        Me.rb_A4_3_1.TabIndex = 9
        Me.rb_A4_3_1.TabStop = True
        Me.rb_A4_3_1.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.rb_A4_2_5)
        Me.Panel5.Controls.Add(Me.rb_A4_2_4)
        Me.Panel5.Controls.Add(Me.rb_A4_2_3)
        Me.Panel5.Controls.Add(Me.rb_A4_2_2)
        Me.Panel5.Controls.Add(Me.rb_A4_2_1)
        Me.Panel5.Location = New System.Drawing.Point(233, 22)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(197, 115)
        Me.Panel5.TabIndex = 3
        '
        'rb_A4_2_5
        '
        Me.rb_A4_2_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_2_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_2_5.Location = New System.Drawing.Point(1, 96)
        Me.rb_A4_2_5.Name = "rb_A4_2_5"
        Me.rb_A4_2_5.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_2_5.TabIndex = 13
        Me.rb_A4_2_5.UseVisualStyleBackColor = False
        '
        'rb_A4_2_4
        '
        Me.rb_A4_2_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_2_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_2_4.Location = New System.Drawing.Point(1, 77)
        Me.rb_A4_2_4.Name = "rb_A4_2_4"
        Me.rb_A4_2_4.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_2_4.TabIndex = 12
        Me.rb_A4_2_4.UseVisualStyleBackColor = False
        '
        'rb_A4_2_3
        '
        Me.rb_A4_2_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_2_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_2_3.Location = New System.Drawing.Point(1, 58)
        Me.rb_A4_2_3.Name = "rb_A4_2_3"
        Me.rb_A4_2_3.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_2_3.TabIndex = 11
        Me.rb_A4_2_3.UseVisualStyleBackColor = False
        '
        'rb_A4_2_2
        '
        Me.rb_A4_2_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_2_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_2_2.Location = New System.Drawing.Point(1, 39)
        Me.rb_A4_2_2.Name = "rb_A4_2_2"
        Me.rb_A4_2_2.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_2_2.TabIndex = 10
        Me.rb_A4_2_2.UseVisualStyleBackColor = False
        '
        'rb_A4_2_1
        '
        Me.rb_A4_2_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_2_1.Checked = True
        Me.rb_A4_2_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_2_1.Location = New System.Drawing.Point(1, 20)
        Me.rb_A4_2_1.Name = "rb_A4_2_1"
        Me.rb_A4_2_1.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_2_1.TabIndex = 9
        Me.rb_A4_2_1.TabStop = True
        Me.rb_A4_2_1.UseVisualStyleBackColor = False
        '
        'Panel6
        '
        Me.Panel6.BackgroundImage = CType(resources.GetObject("Panel6.BackgroundImage"), System.Drawing.Image)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.rb_A4_1_5)
        Me.Panel6.Controls.Add(Me.rb_A4_1_4)
        Me.Panel6.Controls.Add(Me.rb_A4_1_3)
        Me.Panel6.Controls.Add(Me.rb_A4_1_2)
        Me.Panel6.Controls.Add(Me.rb_A4_1_1)
        Me.Panel6.Location = New System.Drawing.Point(10, 21)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(197, 115)
        Me.Panel6.TabIndex = 2
        '
        'rb_A4_1_5
        '
        Me.rb_A4_1_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_1_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_1_5.Location = New System.Drawing.Point(1, 96)
        Me.rb_A4_1_5.Name = "rb_A4_1_5"
        Me.rb_A4_1_5.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_1_5.TabIndex = 8
        Me.rb_A4_1_5.UseVisualStyleBackColor = False
        '
        'rb_A4_1_4
        '
        Me.rb_A4_1_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_1_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_1_4.Location = New System.Drawing.Point(1, 77)
        Me.rb_A4_1_4.Name = "rb_A4_1_4"
        Me.rb_A4_1_4.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_1_4.TabIndex = 7
        Me.rb_A4_1_4.UseVisualStyleBackColor = False
        '
        'rb_A4_1_3
        '
        Me.rb_A4_1_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_1_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_1_3.Location = New System.Drawing.Point(1, 58)
        Me.rb_A4_1_3.Name = "rb_A4_1_3"
        Me.rb_A4_1_3.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_1_3.TabIndex = 6
        Me.rb_A4_1_3.UseVisualStyleBackColor = False
        '
        'rb_A4_1_2
        '
        Me.rb_A4_1_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_1_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_1_2.Location = New System.Drawing.Point(1, 39)
        Me.rb_A4_1_2.Name = "rb_A4_1_2"
        Me.rb_A4_1_2.Size = New System.Drawing.Size(193, 16)
        Me.rb_A4_1_2.TabIndex = 5
        Me.rb_A4_1_2.UseVisualStyleBackColor = False
        '
        'rb_A4_1_1
        '
        Me.rb_A4_1_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_A4_1_1.Checked = True
        Me.rb_A4_1_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A4_1_1.Location = New System.Drawing.Point(1, 19)
        Me.rb_A4_1_1.Name = "rb_A4_1_1"
        Me.rb_A4_1_1.Size = New System.Drawing.Size(193, 17)
        Me.rb_A4_1_1.TabIndex = 4
        Me.rb_A4_1_1.TabStop = True
        Me.rb_A4_1_1.UseVisualStyleBackColor = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Panel10)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(15, 451)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(663, 85)
        Me.GroupBox5.TabIndex = 182
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "A5 :"
        '
        'Panel10
        '
        Me.Panel10.BackgroundImage = CType(resources.GetObject("Panel10.BackgroundImage"), System.Drawing.Image)
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.rb_A5_5)
        Me.Panel10.Controls.Add(Me.rb_A5_4)
        Me.Panel10.Controls.Add(Me.rb_A5_3)
        Me.Panel10.Controls.Add(Me.rb_A5_2)
        Me.Panel10.Controls.Add(Me.rb_A5_1)
        Me.Panel10.Location = New System.Drawing.Point(10, 21)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(645, 57)
        Me.Panel10.TabIndex = 3
        '
        'rb_A5_5
        '
        Me.rb_A5_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_A5_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A5_5.Location = New System.Drawing.Point(542, 1)
        Me.rb_A5_5.Name = "rb_A5_5"
        Me.rb_A5_5.Size = New System.Drawing.Size(100, 53)
        Me.rb_A5_5.TabIndex = 6
        Me.rb_A5_5.UseVisualStyleBackColor = False
        '
        'rb_A5_4
        '
        Me.rb_A5_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_A5_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A5_4.Location = New System.Drawing.Point(422, 1)
        Me.rb_A5_4.Name = "rb_A5_4"
        Me.rb_A5_4.Size = New System.Drawing.Size(117, 53)
        Me.rb_A5_4.TabIndex = 5
        Me.rb_A5_4.UseVisualStyleBackColor = False
        '
        'rb_A5_3
        '
        Me.rb_A5_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_A5_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A5_3.Location = New System.Drawing.Point(326, 1)
        Me.rb_A5_3.Name = "rb_A5_3"
        Me.rb_A5_3.Size = New System.Drawing.Size(93, 53)
        Me.rb_A5_3.TabIndex = 4
        Me.rb_A5_3.UseVisualStyleBackColor = False
        '
        'rb_A5_2
        '
        Me.rb_A5_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_A5_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A5_2.Location = New System.Drawing.Point(230, 1)
        Me.rb_A5_2.Name = "rb_A5_2"
        Me.rb_A5_2.Size = New System.Drawing.Size(93, 53)
        Me.rb_A5_2.TabIndex = 3
        Me.rb_A5_2.UseVisualStyleBackColor = False
        '
        'rb_A5_1
        '
        Me.rb_A5_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_A5_1.Checked = True
        Me.rb_A5_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_A5_1.Location = New System.Drawing.Point(135, 1)
        Me.rb_A5_1.Name = "rb_A5_1"
        Me.rb_A5_1.Size = New System.Drawing.Size(92, 53)
        Me.rb_A5_1.TabIndex = 2
        Me.rb_A5_1.TabStop = True
        Me.rb_A5_1.UseVisualStyleBackColor = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Panel11)
        Me.GroupBox6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(15, 537)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(663, 106)
        Me.GroupBox6.TabIndex = 183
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
        'classif_SEN
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(695, 687)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bt_azzera)
        Me.Controls.Add(Me.bt_elabora)
        Me.Controls.Add(Me.bt_annulla)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "classif_SEN"
        Me.ShowInTaskbar = False
        Me.Text = "Metodo RMR MODIFICATO, classificazione di Sen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bt_azzera As System.Windows.Forms.Button
    Friend WithEvents bt_elabora As System.Windows.Forms.Button
    Friend WithEvents bt_annulla As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_A1_R As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A1_K As System.Windows.Forms.RadioButton
    Friend WithEvents p_a1_k As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents p_a1_r As System.Windows.Forms.Label
    Friend WithEvents ctr_a1_r As MideVan.CtrNumero
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents rb_A4_5_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_5_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_5_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_5_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_5_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_4_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_4_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_4_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_4_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_4_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_3_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_3_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_3_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_3_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_3_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_2_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_2_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_1_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_1_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A4_1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A5_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A5_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A5_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A5_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A5_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_1_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_1_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents ctr_a1_Is As MideVan.CtrNumero
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ctr_a2_rqd As MideVan.CtrNumero
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ctr_a3_s As MideVan.CtrNumero
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents rb_A6_2_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_2_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_A6_2_1 As System.Windows.Forms.RadioButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class classif_ROMANA
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(classif_ROMANA))
        Me.bt_azzera = New System.Windows.Forms.Button
        Me.bt_annulla = New System.Windows.Forms.Button
        Me.bt_elabora = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cb_f = New System.Windows.Forms.CheckBox
        Me.cb_rmr = New System.Windows.Forms.CheckBox
        Me.Label104 = New System.Windows.Forms.Label
        Me.Label101 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lb_p5_rmr = New System.Windows.Forms.Label
        Me.lb_p4_rmr = New System.Windows.Forms.Label
        Me.lb_p3_rmr = New System.Windows.Forms.Label
        Me.lb_p2_rmr = New System.Windows.Forms.Label
        Me.lb_p1_rmr = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lb_errore_romana = New System.Windows.Forms.Label
        Me.Label105 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lb_f3 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.rb_F4_5 = New System.Windows.Forms.RadioButton
        Me.rb_F4_4 = New System.Windows.Forms.RadioButton
        Me.rb_F4_3 = New System.Windows.Forms.RadioButton
        Me.rb_F4_2 = New System.Windows.Forms.RadioButton
        Me.rb_F4_1 = New System.Windows.Forms.RadioButton
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txt_f3_1 = New System.Windows.Forms.TextBox
        Me.txt_f3_2 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.bt_calcola_f3 = New System.Windows.Forms.Button
        Me.txt_F3 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txt_f2_1 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.bt_calcola_f2 = New System.Windows.Forms.Button
        Me.txt_F2 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txt_f1_1 = New System.Windows.Forms.TextBox
        Me.txt_f1_2 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.bt_calcola_f1 = New System.Windows.Forms.Button
        Me.txt_F1 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label106 = New System.Windows.Forms.Label
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bt_azzera
        '
        Me.bt_azzera.Image = CType(resources.GetObject("bt_azzera.Image"), System.Drawing.Image)
        Me.bt_azzera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_azzera.Location = New System.Drawing.Point(664, 456)
        Me.bt_azzera.Name = "bt_azzera"
        Me.bt_azzera.Size = New System.Drawing.Size(85, 32)
        Me.bt_azzera.TabIndex = 163
        Me.bt_azzera.Text = "    Azzera dati"
        '
        'bt_annulla
        '
        Me.bt_annulla.Image = CType(resources.GetObject("bt_annulla.Image"), System.Drawing.Image)
        Me.bt_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_annulla.Location = New System.Drawing.Point(568, 456)
        Me.bt_annulla.Name = "bt_annulla"
        Me.bt_annulla.Size = New System.Drawing.Size(80, 32)
        Me.bt_annulla.TabIndex = 162
        Me.bt_annulla.Text = "    Annulla"
        '
        'bt_elabora
        '
        Me.bt_elabora.Image = CType(resources.GetObject("bt_elabora.Image"), System.Drawing.Image)
        Me.bt_elabora.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_elabora.Location = New System.Drawing.Point(472, 456)
        Me.bt_elabora.Name = "bt_elabora"
        Me.bt_elabora.Size = New System.Drawing.Size(80, 32)
        Me.bt_elabora.TabIndex = 161
        Me.bt_elabora.Text = "    Elabora"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 24)
        Me.Label1.TabIndex = 160
        Me.Label1.Text = "Selezionare e definire i 5 parametri:"
        '
        'cb_f
        '
        Me.cb_f.AutoSize = True
        Me.cb_f.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_f.Location = New System.Drawing.Point(301, 461)
        Me.cb_f.Name = "cb_f"
        Me.cb_f.Size = New System.Drawing.Size(15, 14)
        Me.cb_f.TabIndex = 183
        Me.cb_f.UseVisualStyleBackColor = True
        '
        'cb_rmr
        '
        Me.cb_rmr.AutoSize = True
        Me.cb_rmr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_rmr.Location = New System.Drawing.Point(301, 437)
        Me.cb_rmr.Name = "cb_rmr"
        Me.cb_rmr.Size = New System.Drawing.Size(15, 14)
        Me.cb_rmr.TabIndex = 180
        Me.cb_rmr.UseVisualStyleBackColor = True
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label104.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(322, 460)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(18, 18)
        Me.Label104.TabIndex = 179
        Me.Label104.Text = "F"
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label101.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(322, 436)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(57, 18)
        Me.Label101.TabIndex = 176
        Me.Label101.Text = "da RMR"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(41, 45)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(710, 360)
        Me.TabControl1.TabIndex = 175
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.BackgroundImage = CType(resources.GetObject("TabPage1.BackgroundImage"), System.Drawing.Image)
        Me.TabPage1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage1.Controls.Add(Me.lb_p5_rmr)
        Me.TabPage1.Controls.Add(Me.lb_p4_rmr)
        Me.TabPage1.Controls.Add(Me.lb_p3_rmr)
        Me.TabPage1.Controls.Add(Me.lb_p2_rmr)
        Me.TabPage1.Controls.Add(Me.lb_p1_rmr)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.lb_errore_romana)
        Me.TabPage1.Controls.Add(Me.Label105)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabPage1.Size = New System.Drawing.Size(702, 333)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Parametri da RMR"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lb_p5_rmr
        '
        Me.lb_p5_rmr.AutoSize = True
        Me.lb_p5_rmr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_p5_rmr.Location = New System.Drawing.Point(375, 251)
        Me.lb_p5_rmr.Name = "lb_p5_rmr"
        Me.lb_p5_rmr.Size = New System.Drawing.Size(25, 14)
        Me.lb_p5_rmr.TabIndex = 95
        Me.lb_p5_rmr.Text = "- - -"
        '
        'lb_p4_rmr
        '
        Me.lb_p4_rmr.AutoSize = True
        Me.lb_p4_rmr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_p4_rmr.Location = New System.Drawing.Point(375, 227)
        Me.lb_p4_rmr.Name = "lb_p4_rmr"
        Me.lb_p4_rmr.Size = New System.Drawing.Size(25, 14)
        Me.lb_p4_rmr.TabIndex = 94
        Me.lb_p4_rmr.Text = "- - -"
        '
        'lb_p3_rmr
        '
        Me.lb_p3_rmr.AutoSize = True
        Me.lb_p3_rmr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_p3_rmr.Location = New System.Drawing.Point(375, 203)
        Me.lb_p3_rmr.Name = "lb_p3_rmr"
        Me.lb_p3_rmr.Size = New System.Drawing.Size(25, 14)
        Me.lb_p3_rmr.TabIndex = 93
        Me.lb_p3_rmr.Text = "- - -"
        '
        'lb_p2_rmr
        '
        Me.lb_p2_rmr.AutoSize = True
        Me.lb_p2_rmr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_p2_rmr.Location = New System.Drawing.Point(375, 179)
        Me.lb_p2_rmr.Name = "lb_p2_rmr"
        Me.lb_p2_rmr.Size = New System.Drawing.Size(25, 14)
        Me.lb_p2_rmr.TabIndex = 92
        Me.lb_p2_rmr.Text = "- - -"
        '
        'lb_p1_rmr
        '
        Me.lb_p1_rmr.AutoSize = True
        Me.lb_p1_rmr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_p1_rmr.Location = New System.Drawing.Point(375, 156)
        Me.lb_p1_rmr.Name = "lb_p1_rmr"
        Me.lb_p1_rmr.Size = New System.Drawing.Size(25, 14)
        Me.lb_p1_rmr.TabIndex = 91
        Me.lb_p1_rmr.Text = "- - -"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(238, 251)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(131, 14)
        Me.Label5.TabIndex = 90
        Me.Label5.Text = "Condizioni idrauliche ="
        '
        'lb_errore_romana
        '
        Me.lb_errore_romana.AutoSize = True
        Me.lb_errore_romana.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_errore_romana.ForeColor = System.Drawing.Color.Red
        Me.lb_errore_romana.Location = New System.Drawing.Point(424, 185)
        Me.lb_errore_romana.Name = "lb_errore_romana"
        Me.lb_errore_romana.Size = New System.Drawing.Size(134, 56)
        Me.lb_errore_romana.TabIndex = 89
        Me.lb_errore_romana.Text = "Attenzione, calcolare " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "prima l'indice RMR " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "per poter impor" & _
            "tare " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "i 5 parametri necessari"
        Me.lb_errore_romana.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lb_errore_romana.Visible = False
        '
        'Label105
        '
        Me.Label105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label105.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.Location = New System.Drawing.Point(604, 24)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(75, 32)
        Me.Label105.TabIndex = 24
        Me.Label105.Text = "da RMR"
        Me.Label105.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(40, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(538, 24)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Parametro relativi alla classificazione RMR (A1-A2-A3-A4-A5): "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(88, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(373, 18)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Parametri derivati dalla classificazione di Bieniawski (RMR 76):"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(125, 156)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(247, 14)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Resistenza a compressione monoassiale = "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(185, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(184, 14)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "RQD (Rock Quality Designation) ="
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(191, 227)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(178, 14)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Condizioni delle discontinuità ="
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(334, 131)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 12)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "( parametri corrispondenti)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(192, 203)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(177, 14)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Spaziatura delle discontinuità ="
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.BackgroundImage = CType(resources.GetObject("TabPage2.BackgroundImage"), System.Drawing.Image)
        Me.TabPage2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage2.Controls.Add(Me.lb_f3)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.Label106)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(702, 333)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "F1, F2, F3, F4"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lb_f3
        '
        Me.lb_f3.AutoSize = True
        Me.lb_f3.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f3.Location = New System.Drawing.Point(457, 230)
        Me.lb_f3.Name = "lb_f3"
        Me.lb_f3.Size = New System.Drawing.Size(20, 12)
        Me.lb_f3.TabIndex = 175
        Me.lb_f3.Text = "- - -"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rb_F4_5)
        Me.GroupBox4.Controls.Add(Me.rb_F4_4)
        Me.GroupBox4.Controls.Add(Me.rb_F4_3)
        Me.GroupBox4.Controls.Add(Me.rb_F4_2)
        Me.GroupBox4.Controls.Add(Me.rb_F4_1)
        Me.GroupBox4.Controls.Add(Me.Label31)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.Label30)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(36, 251)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(567, 69)
        Me.GroupBox4.TabIndex = 196
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "F4"
        '
        'rb_F4_5
        '
        Me.rb_F4_5.AutoSize = True
        Me.rb_F4_5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_F4_5.Location = New System.Drawing.Point(502, 41)
        Me.rb_F4_5.Name = "rb_F4_5"
        Me.rb_F4_5.Size = New System.Drawing.Size(36, 19)
        Me.rb_F4_5.TabIndex = 183
        Me.rb_F4_5.TabStop = True
        Me.rb_F4_5.Text = "-8"
        Me.rb_F4_5.UseVisualStyleBackColor = True
        '
        'rb_F4_4
        '
        Me.rb_F4_4.AutoSize = True
        Me.rb_F4_4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_F4_4.Location = New System.Drawing.Point(422, 41)
        Me.rb_F4_4.Name = "rb_F4_4"
        Me.rb_F4_4.Size = New System.Drawing.Size(32, 19)
        Me.rb_F4_4.TabIndex = 182
        Me.rb_F4_4.TabStop = True
        Me.rb_F4_4.Text = "0"
        Me.rb_F4_4.UseVisualStyleBackColor = True
        '
        'rb_F4_3
        '
        Me.rb_F4_3.AutoSize = True
        Me.rb_F4_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_F4_3.Location = New System.Drawing.Point(343, 41)
        Me.rb_F4_3.Name = "rb_F4_3"
        Me.rb_F4_3.Size = New System.Drawing.Size(32, 19)
        Me.rb_F4_3.TabIndex = 181
        Me.rb_F4_3.TabStop = True
        Me.rb_F4_3.Text = "8"
        Me.rb_F4_3.UseVisualStyleBackColor = True
        '
        'rb_F4_2
        '
        Me.rb_F4_2.AutoSize = True
        Me.rb_F4_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_F4_2.Location = New System.Drawing.Point(263, 41)
        Me.rb_F4_2.Name = "rb_F4_2"
        Me.rb_F4_2.Size = New System.Drawing.Size(39, 19)
        Me.rb_F4_2.TabIndex = 180
        Me.rb_F4_2.TabStop = True
        Me.rb_F4_2.Text = "10"
        Me.rb_F4_2.UseVisualStyleBackColor = True
        '
        'rb_F4_1
        '
        Me.rb_F4_1.AutoSize = True
        Me.rb_F4_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_F4_1.Location = New System.Drawing.Point(167, 41)
        Me.rb_F4_1.Name = "rb_F4_1"
        Me.rb_F4_1.Size = New System.Drawing.Size(39, 19)
        Me.rb_F4_1.TabIndex = 179
        Me.rb_F4_1.TabStop = True
        Me.rb_F4_1.Text = "15"
        Me.rb_F4_1.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(488, 11)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(52, 28)
        Me.Label31.TabIndex = 178
        Me.Label31.Text = "Deficent" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "blasting"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(401, 11)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(70, 28)
        Me.Label29.TabIndex = 177
        Me.Label29.Text = "Esplosivo o" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "meccanico"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(332, 11)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(53, 28)
        Me.Label28.TabIndex = 176
        Me.Label28.Text = "Smooth " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "blasting"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(248, 21)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(71, 14)
        Me.Label27.TabIndex = 175
        Me.Label27.Text = "Presplitting"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(133, 21)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(102, 14)
        Me.Label26.TabIndex = 47
        Me.Label26.Text = "Scarpata Naturale"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(5, 29)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(118, 18)
        Me.Label30.TabIndex = 174
        Me.Label30.Text = "Modalità di scavo :"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.txt_f3_1)
        Me.GroupBox3.Controls.Add(Me.txt_f3_2)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.bt_calcola_f3)
        Me.GroupBox3.Controls.Add(Me.txt_F3)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(36, 176)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(567, 69)
        Me.GroupBox3.TabIndex = 195
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "F3"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(12, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(230, 14)
        Me.Label20.TabIndex = 47
        Me.Label20.Text = "Inclinazione del giunto più sfavorevole = "
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(86, 43)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(156, 14)
        Me.Label22.TabIndex = 48
        Me.Label22.Text = "Inclinazione del versante = "
        '
        'txt_f3_1
        '
        Me.txt_f3_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_f3_1.Location = New System.Drawing.Point(244, 14)
        Me.txt_f3_1.Name = "txt_f3_1"
        Me.txt_f3_1.Size = New System.Drawing.Size(38, 22)
        Me.txt_f3_1.TabIndex = 49
        '
        'txt_f3_2
        '
        Me.txt_f3_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_f3_2.Location = New System.Drawing.Point(244, 40)
        Me.txt_f3_2.Name = "txt_f3_2"
        Me.txt_f3_2.Size = New System.Drawing.Size(38, 22)
        Me.txt_f3_2.TabIndex = 50
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(288, 14)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(11, 14)
        Me.Label23.TabIndex = 51
        Me.Label23.Text = "°"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(288, 40)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(11, 14)
        Me.Label24.TabIndex = 52
        Me.Label24.Text = "°"
        '
        'bt_calcola_f3
        '
        Me.bt_calcola_f3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola_f3.Image = CType(resources.GetObject("bt_calcola_f3.Image"), System.Drawing.Image)
        Me.bt_calcola_f3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola_f3.Location = New System.Drawing.Point(330, 25)
        Me.bt_calcola_f3.Name = "bt_calcola_f3"
        Me.bt_calcola_f3.Size = New System.Drawing.Size(64, 24)
        Me.bt_calcola_f3.TabIndex = 172
        Me.bt_calcola_f3.Text = "calcola"
        Me.bt_calcola_f3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_F3
        '
        Me.txt_F3.BackColor = System.Drawing.Color.White
        Me.txt_F3.Location = New System.Drawing.Point(479, 27)
        Me.txt_F3.Name = "txt_F3"
        Me.txt_F3.ReadOnly = True
        Me.txt_F3.Size = New System.Drawing.Size(56, 22)
        Me.txt_F3.TabIndex = 173
        '
        'Label25
        '
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(435, 28)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(38, 21)
        Me.Label25.TabIndex = 174
        Me.Label25.Text = "F3 ="
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txt_f2_1)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.bt_calcola_f2)
        Me.GroupBox2.Controls.Add(Me.txt_F2)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(36, 101)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(567, 69)
        Me.GroupBox2.TabIndex = 194
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "F2"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(12, 30)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(230, 14)
        Me.Label14.TabIndex = 47
        Me.Label14.Text = "Inclinazione del giunto più sfavorevole = "
        '
        'txt_f2_1
        '
        Me.txt_f2_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_f2_1.Location = New System.Drawing.Point(244, 27)
        Me.txt_f2_1.Name = "txt_f2_1"
        Me.txt_f2_1.Size = New System.Drawing.Size(38, 22)
        Me.txt_f2_1.TabIndex = 49
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(288, 27)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(11, 14)
        Me.Label17.TabIndex = 51
        Me.Label17.Text = "°"
        '
        'bt_calcola_f2
        '
        Me.bt_calcola_f2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola_f2.Image = CType(resources.GetObject("bt_calcola_f2.Image"), System.Drawing.Image)
        Me.bt_calcola_f2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola_f2.Location = New System.Drawing.Point(330, 25)
        Me.bt_calcola_f2.Name = "bt_calcola_f2"
        Me.bt_calcola_f2.Size = New System.Drawing.Size(64, 24)
        Me.bt_calcola_f2.TabIndex = 172
        Me.bt_calcola_f2.Text = "calcola"
        Me.bt_calcola_f2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_F2
        '
        Me.txt_F2.BackColor = System.Drawing.Color.White
        Me.txt_F2.Location = New System.Drawing.Point(479, 27)
        Me.txt_F2.Name = "txt_F2"
        Me.txt_F2.ReadOnly = True
        Me.txt_F2.Size = New System.Drawing.Size(56, 22)
        Me.txt_F2.TabIndex = 173
        '
        'Label19
        '
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(435, 28)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 21)
        Me.Label19.TabIndex = 174
        Me.Label19.Text = "F2 ="
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txt_f1_1)
        Me.GroupBox1.Controls.Add(Me.txt_f1_2)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.bt_calcola_f1)
        Me.GroupBox1.Controls.Add(Me.txt_F1)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(36, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(567, 69)
        Me.GroupBox1.TabIndex = 193
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "F1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(9, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(233, 14)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "Immersione del giunto più sfavorevole = "
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(98, 43)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(144, 14)
        Me.Label11.TabIndex = 48
        Me.Label11.Text = "Immersione del fronte = "
        '
        'txt_f1_1
        '
        Me.txt_f1_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_f1_1.Location = New System.Drawing.Point(244, 14)
        Me.txt_f1_1.Name = "txt_f1_1"
        Me.txt_f1_1.Size = New System.Drawing.Size(38, 22)
        Me.txt_f1_1.TabIndex = 49
        '
        'txt_f1_2
        '
        Me.txt_f1_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_f1_2.Location = New System.Drawing.Point(244, 40)
        Me.txt_f1_2.Name = "txt_f1_2"
        Me.txt_f1_2.Size = New System.Drawing.Size(38, 22)
        Me.txt_f1_2.TabIndex = 50
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(288, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(11, 14)
        Me.Label12.TabIndex = 51
        Me.Label12.Text = "°"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(288, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(11, 14)
        Me.Label13.TabIndex = 52
        Me.Label13.Text = "°"
        '
        'bt_calcola_f1
        '
        Me.bt_calcola_f1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola_f1.Image = CType(resources.GetObject("bt_calcola_f1.Image"), System.Drawing.Image)
        Me.bt_calcola_f1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola_f1.Location = New System.Drawing.Point(330, 25)
        Me.bt_calcola_f1.Name = "bt_calcola_f1"
        Me.bt_calcola_f1.Size = New System.Drawing.Size(64, 24)
        Me.bt_calcola_f1.TabIndex = 172
        Me.bt_calcola_f1.Text = "calcola"
        Me.bt_calcola_f1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_F1
        '
        Me.txt_F1.BackColor = System.Drawing.Color.White
        Me.txt_F1.Location = New System.Drawing.Point(479, 27)
        Me.txt_F1.Name = "txt_F1"
        Me.txt_F1.ReadOnly = True
        Me.txt_F1.Size = New System.Drawing.Size(56, 22)
        Me.txt_F1.TabIndex = 173
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(435, 28)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(38, 21)
        Me.Label15.TabIndex = 174
        Me.Label15.Text = "F1 ="
        '
        'Label106
        '
        Me.Label106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label106.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.Location = New System.Drawing.Point(624, 24)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(55, 32)
        Me.Label106.TabIndex = 46
        Me.Label106.Text = "F"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'classif_ROMANA
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(792, 516)
        Me.Controls.Add(Me.cb_f)
        Me.Controls.Add(Me.cb_rmr)
        Me.Controls.Add(Me.Label104)
        Me.Controls.Add(Me.Label101)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.bt_azzera)
        Me.Controls.Add(Me.bt_annulla)
        Me.Controls.Add(Me.bt_elabora)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "classif_ROMANA"
        Me.ShowInTaskbar = False
        Me.Text = "Metodo SMR, classificazione di Romana"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bt_azzera As System.Windows.Forms.Button
    Friend WithEvents bt_annulla As System.Windows.Forms.Button
    Friend WithEvents bt_elabora As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cb_f As System.Windows.Forms.CheckBox
    Friend WithEvents cb_rmr As System.Windows.Forms.CheckBox
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents lb_errore_romana As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lb_p5_rmr As System.Windows.Forms.Label
    Friend WithEvents lb_p4_rmr As System.Windows.Forms.Label
    Friend WithEvents lb_p3_rmr As System.Windows.Forms.Label
    Friend WithEvents lb_p2_rmr As System.Windows.Forms.Label
    Friend WithEvents lb_p1_rmr As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_f1_2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_f1_1 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_F1 As System.Windows.Forms.TextBox
    Friend WithEvents bt_calcola_f1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_f3_1 As System.Windows.Forms.TextBox
    Friend WithEvents txt_f3_2 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents bt_calcola_f3 As System.Windows.Forms.Button
    Friend WithEvents txt_F3 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_f2_1 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents bt_calcola_f2 As System.Windows.Forms.Button
    Friend WithEvents txt_F2 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_F4_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents rb_F4_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_F4_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_F4_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_F4_2 As System.Windows.Forms.RadioButton
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lb_f3 As System.Windows.Forms.Label
End Class

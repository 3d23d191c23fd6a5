<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MNA_00_principale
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MNA_00_principale))
        Me.pb_nodo1 = New System.Windows.Forms.PictureBox
        Me.bt_nodo5 = New System.Windows.Forms.Button
        Me.pb_nodo4 = New System.Windows.Forms.PictureBox
        Me.bt_nodo4 = New System.Windows.Forms.Button
        Me.bt_nodo6 = New System.Windows.Forms.Button
        Me.pb_nodo7 = New System.Windows.Forms.PictureBox
        Me.bt_nodo7 = New System.Windows.Forms.Button
        Me.pb_nodo5 = New System.Windows.Forms.PictureBox
        Me.pb_nodo6 = New System.Windows.Forms.PictureBox
        Me.pb_nodo2 = New System.Windows.Forms.PictureBox
        Me.pb_nodo12 = New System.Windows.Forms.PictureBox
        Me.bt_nodo10 = New System.Windows.Forms.Button
        Me.pb_nodo10 = New System.Windows.Forms.PictureBox
        Me.bt_nodo2 = New System.Windows.Forms.Button
        Me.bt_nodo9 = New System.Windows.Forms.Button
        Me.pb_nodo9 = New System.Windows.Forms.PictureBox
        Me.bt_nodo12 = New System.Windows.Forms.Button
        Me.pb_nodo8 = New System.Windows.Forms.PictureBox
        Me.bt_nodo8 = New System.Windows.Forms.Button
        Me.pb_nodo15 = New System.Windows.Forms.PictureBox
        Me.pb_nodo14 = New System.Windows.Forms.PictureBox
        Me.bt_nodo3 = New System.Windows.Forms.Button
        Me.pb_nodo3 = New System.Windows.Forms.PictureBox
        Me.bt_nodo15 = New System.Windows.Forms.Button
        Me.bt_nodo13 = New System.Windows.Forms.Button
        Me.pb_nodo13 = New System.Windows.Forms.PictureBox
        Me.bt_nodo14 = New System.Windows.Forms.Button
        Me.bt_nodo11 = New System.Windows.Forms.Button
        Me.pb_nodo11 = New System.Windows.Forms.PictureBox
        Me.pb_nodo18 = New System.Windows.Forms.PictureBox
        Me.pb_nodo17 = New System.Windows.Forms.PictureBox
        Me.bt_nodo101 = New System.Windows.Forms.Button
        Me.pb_nodo101 = New System.Windows.Forms.PictureBox
        Me.bt_nodo18 = New System.Windows.Forms.Button
        Me.bt_nodo16 = New System.Windows.Forms.Button
        Me.pb_nodo16 = New System.Windows.Forms.PictureBox
        Me.bt_nodo17 = New System.Windows.Forms.Button
        Me.bt_nodo1 = New System.Windows.Forms.Button
        Me.Rtb_elencofile = New System.Windows.Forms.RichTextBox
        Me.betatest_c = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.pb_nodo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo101, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_nodo16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pb_nodo1
        '
        Me.pb_nodo1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo1.Image = CType(resources.GetObject("pb_nodo1.Image"), System.Drawing.Image)
        Me.pb_nodo1.Location = New System.Drawing.Point(0, 1)
        Me.pb_nodo1.Name = "pb_nodo1"
        Me.pb_nodo1.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo1.TabIndex = 1
        Me.pb_nodo1.TabStop = False
        '
        'bt_nodo5
        '
        Me.bt_nodo5.AutoSize = True
        Me.bt_nodo5.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo5.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo5.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo5.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo5.Location = New System.Drawing.Point(342, 115)
        Me.bt_nodo5.Name = "bt_nodo5"
        Me.bt_nodo5.Size = New System.Drawing.Size(165, 26)
        Me.bt_nodo5.TabIndex = 3
        Me.bt_nodo5.Text = "5_TRAVE RETICOLARE SALD"
        Me.bt_nodo5.UseVisualStyleBackColor = False
        '
        'pb_nodo4
        '
        Me.pb_nodo4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo4.Image = CType(resources.GetObject("pb_nodo4.Image"), System.Drawing.Image)
        Me.pb_nodo4.Location = New System.Drawing.Point(171, 1)
        Me.pb_nodo4.Name = "pb_nodo4"
        Me.pb_nodo4.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo4.TabIndex = 4
        Me.pb_nodo4.TabStop = False
        '
        'bt_nodo4
        '
        Me.bt_nodo4.AutoSize = True
        Me.bt_nodo4.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo4.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo4.Location = New System.Drawing.Point(171, 115)
        Me.bt_nodo4.Name = "bt_nodo4"
        Me.bt_nodo4.Size = New System.Drawing.Size(164, 26)
        Me.bt_nodo4.TabIndex = 5
        Me.bt_nodo4.Text = "4_GIUNTO TESTA-TESTA"
        Me.bt_nodo4.UseVisualStyleBackColor = False
        '
        'bt_nodo6
        '
        Me.bt_nodo6.AutoSize = True
        Me.bt_nodo6.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo6.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo6.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo6.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo6.Location = New System.Drawing.Point(513, 115)
        Me.bt_nodo6.Name = "bt_nodo6"
        Me.bt_nodo6.Size = New System.Drawing.Size(165, 26)
        Me.bt_nodo6.TabIndex = 6
        Me.bt_nodo6.Text = "6_TRAVE RETICOLARE BULL."
        Me.bt_nodo6.UseVisualStyleBackColor = False
        '
        'pb_nodo7
        '
        Me.pb_nodo7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo7.Image = CType(resources.GetObject("pb_nodo7.Image"), System.Drawing.Image)
        Me.pb_nodo7.Location = New System.Drawing.Point(683, 1)
        Me.pb_nodo7.Name = "pb_nodo7"
        Me.pb_nodo7.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo7.TabIndex = 7
        Me.pb_nodo7.TabStop = False
        '
        'bt_nodo7
        '
        Me.bt_nodo7.AutoSize = True
        Me.bt_nodo7.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo7.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo7.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo7.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo7.Location = New System.Drawing.Point(683, 115)
        Me.bt_nodo7.Name = "bt_nodo7"
        Me.bt_nodo7.Size = New System.Drawing.Size(164, 26)
        Me.bt_nodo7.TabIndex = 8
        Me.bt_nodo7.Text = "7_TRAVE-TRAVE CON PIAST"
        Me.bt_nodo7.UseVisualStyleBackColor = False
        '
        'pb_nodo5
        '
        Me.pb_nodo5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo5.Image = CType(resources.GetObject("pb_nodo5.Image"), System.Drawing.Image)
        Me.pb_nodo5.Location = New System.Drawing.Point(342, 1)
        Me.pb_nodo5.Name = "pb_nodo5"
        Me.pb_nodo5.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo5.TabIndex = 9
        Me.pb_nodo5.TabStop = False
        '
        'pb_nodo6
        '
        Me.pb_nodo6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo6.Image = CType(resources.GetObject("pb_nodo6.Image"), System.Drawing.Image)
        Me.pb_nodo6.Location = New System.Drawing.Point(513, 1)
        Me.pb_nodo6.Name = "pb_nodo6"
        Me.pb_nodo6.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo6.TabIndex = 10
        Me.pb_nodo6.TabStop = False
        '
        'pb_nodo2
        '
        Me.pb_nodo2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo2.Image = CType(resources.GetObject("pb_nodo2.Image"), System.Drawing.Image)
        Me.pb_nodo2.Location = New System.Drawing.Point(514, 145)
        Me.pb_nodo2.Name = "pb_nodo2"
        Me.pb_nodo2.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo2.TabIndex = 20
        Me.pb_nodo2.TabStop = False
        '
        'pb_nodo12
        '
        Me.pb_nodo12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo12.Image = CType(resources.GetObject("pb_nodo12.Image"), System.Drawing.Image)
        Me.pb_nodo12.Location = New System.Drawing.Point(343, 145)
        Me.pb_nodo12.Name = "pb_nodo12"
        Me.pb_nodo12.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo12.TabIndex = 19
        Me.pb_nodo12.TabStop = False
        '
        'bt_nodo10
        '
        Me.bt_nodo10.AutoSize = True
        Me.bt_nodo10.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo10.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo10.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo10.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo10.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo10.Location = New System.Drawing.Point(684, 259)
        Me.bt_nodo10.Name = "bt_nodo10"
        Me.bt_nodo10.Size = New System.Drawing.Size(164, 26)
        Me.bt_nodo10.TabIndex = 18
        Me.bt_nodo10.Text = "10_TRAVE-COLONNA (ala)"
        Me.bt_nodo10.UseVisualStyleBackColor = False
        '
        'pb_nodo10
        '
        Me.pb_nodo10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo10.Image = CType(resources.GetObject("pb_nodo10.Image"), System.Drawing.Image)
        Me.pb_nodo10.Location = New System.Drawing.Point(684, 145)
        Me.pb_nodo10.Name = "pb_nodo10"
        Me.pb_nodo10.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo10.TabIndex = 17
        Me.pb_nodo10.TabStop = False
        '
        'bt_nodo2
        '
        Me.bt_nodo2.AutoSize = True
        Me.bt_nodo2.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo2.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo2.Location = New System.Drawing.Point(514, 259)
        Me.bt_nodo2.Margin = New System.Windows.Forms.Padding(2)
        Me.bt_nodo2.Name = "bt_nodo2"
        Me.bt_nodo2.Size = New System.Drawing.Size(163, 26)
        Me.bt_nodo2.TabIndex = 16
        Me.bt_nodo2.Text = "2_TRAVE-COL (cerniera)"
        Me.bt_nodo2.UseVisualStyleBackColor = False
        '
        'bt_nodo9
        '
        Me.bt_nodo9.AutoSize = True
        Me.bt_nodo9.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo9.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo9.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo9.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo9.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo9.Location = New System.Drawing.Point(172, 259)
        Me.bt_nodo9.Name = "bt_nodo9"
        Me.bt_nodo9.Size = New System.Drawing.Size(165, 26)
        Me.bt_nodo9.TabIndex = 15
        Me.bt_nodo9.Text = "9_COLMO TRAVE-TRAVE"
        Me.bt_nodo9.UseVisualStyleBackColor = False
        '
        'pb_nodo9
        '
        Me.pb_nodo9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo9.Image = CType(resources.GetObject("pb_nodo9.Image"), System.Drawing.Image)
        Me.pb_nodo9.Location = New System.Drawing.Point(172, 145)
        Me.pb_nodo9.Name = "pb_nodo9"
        Me.pb_nodo9.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo9.TabIndex = 14
        Me.pb_nodo9.TabStop = False
        '
        'bt_nodo12
        '
        Me.bt_nodo12.AutoSize = True
        Me.bt_nodo12.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo12.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo12.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo12.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo12.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo12.Location = New System.Drawing.Point(343, 259)
        Me.bt_nodo12.Name = "bt_nodo12"
        Me.bt_nodo12.Size = New System.Drawing.Size(165, 26)
        Me.bt_nodo12.TabIndex = 13
        Me.bt_nodo12.Text = "12_TRAVE SU COLONNA"
        Me.bt_nodo12.UseVisualStyleBackColor = False
        '
        'pb_nodo8
        '
        Me.pb_nodo8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo8.Image = CType(resources.GetObject("pb_nodo8.Image"), System.Drawing.Image)
        Me.pb_nodo8.Location = New System.Drawing.Point(1, 145)
        Me.pb_nodo8.Name = "pb_nodo8"
        Me.pb_nodo8.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo8.TabIndex = 12
        Me.pb_nodo8.TabStop = False
        '
        'bt_nodo8
        '
        Me.bt_nodo8.AutoSize = True
        Me.bt_nodo8.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo8.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo8.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo8.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo8.Location = New System.Drawing.Point(1, 259)
        Me.bt_nodo8.Name = "bt_nodo8"
        Me.bt_nodo8.Size = New System.Drawing.Size(165, 26)
        Me.bt_nodo8.TabIndex = 21
        Me.bt_nodo8.Text = "8_PIASTRA BULLONATA"
        Me.bt_nodo8.UseVisualStyleBackColor = False
        '
        'pb_nodo15
        '
        Me.pb_nodo15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo15.Image = CType(resources.GetObject("pb_nodo15.Image"), System.Drawing.Image)
        Me.pb_nodo15.Location = New System.Drawing.Point(515, 289)
        Me.pb_nodo15.Name = "pb_nodo15"
        Me.pb_nodo15.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo15.TabIndex = 29
        Me.pb_nodo15.TabStop = False
        '
        'pb_nodo14
        '
        Me.pb_nodo14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo14.Image = CType(resources.GetObject("pb_nodo14.Image"), System.Drawing.Image)
        Me.pb_nodo14.Location = New System.Drawing.Point(344, 289)
        Me.pb_nodo14.Name = "pb_nodo14"
        Me.pb_nodo14.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo14.TabIndex = 28
        Me.pb_nodo14.TabStop = False
        '
        'bt_nodo3
        '
        Me.bt_nodo3.AutoSize = True
        Me.bt_nodo3.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo3.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo3.Location = New System.Drawing.Point(685, 403)
        Me.bt_nodo3.Name = "bt_nodo3"
        Me.bt_nodo3.Size = New System.Drawing.Size(164, 26)
        Me.bt_nodo3.TabIndex = 27
        Me.bt_nodo3.Text = "3_COLONNA-PLINTO (H-I)"
        Me.bt_nodo3.UseVisualStyleBackColor = False
        '
        'pb_nodo3
        '
        Me.pb_nodo3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo3.Image = CType(resources.GetObject("pb_nodo3.Image"), System.Drawing.Image)
        Me.pb_nodo3.Location = New System.Drawing.Point(685, 289)
        Me.pb_nodo3.Name = "pb_nodo3"
        Me.pb_nodo3.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo3.TabIndex = 26
        Me.pb_nodo3.TabStop = False
        '
        'bt_nodo15
        '
        Me.bt_nodo15.AutoSize = True
        Me.bt_nodo15.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo15.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo15.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo15.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo15.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo15.Location = New System.Drawing.Point(515, 403)
        Me.bt_nodo15.Name = "bt_nodo15"
        Me.bt_nodo15.Size = New System.Drawing.Size(167, 26)
        Me.bt_nodo15.TabIndex = 25
        Me.bt_nodo15.Text = "15_TUB CON PIASTRA A 4 ALI"
        Me.bt_nodo15.UseVisualStyleBackColor = False
        '
        'bt_nodo13
        '
        Me.bt_nodo13.AutoSize = True
        Me.bt_nodo13.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo13.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo13.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo13.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo13.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo13.Location = New System.Drawing.Point(173, 403)
        Me.bt_nodo13.Name = "bt_nodo13"
        Me.bt_nodo13.Size = New System.Drawing.Size(165, 26)
        Me.bt_nodo13.TabIndex = 24
        Me.bt_nodo13.Text = "13_TUBOLARE CON PIASTRA"
        Me.bt_nodo13.UseVisualStyleBackColor = False
        '
        'pb_nodo13
        '
        Me.pb_nodo13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo13.Image = CType(resources.GetObject("pb_nodo13.Image"), System.Drawing.Image)
        Me.pb_nodo13.Location = New System.Drawing.Point(173, 289)
        Me.pb_nodo13.Name = "pb_nodo13"
        Me.pb_nodo13.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo13.TabIndex = 23
        Me.pb_nodo13.TabStop = False
        '
        'bt_nodo14
        '
        Me.bt_nodo14.AutoSize = True
        Me.bt_nodo14.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo14.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo14.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo14.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo14.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo14.Location = New System.Drawing.Point(344, 403)
        Me.bt_nodo14.Name = "bt_nodo14"
        Me.bt_nodo14.Size = New System.Drawing.Size(165, 26)
        Me.bt_nodo14.TabIndex = 22
        Me.bt_nodo14.Text = "14_TUB-PLINTO(pias quad)"
        Me.bt_nodo14.UseVisualStyleBackColor = False
        '
        'bt_nodo11
        '
        Me.bt_nodo11.AutoSize = True
        Me.bt_nodo11.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo11.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo11.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo11.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo11.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo11.Location = New System.Drawing.Point(2, 403)
        Me.bt_nodo11.Name = "bt_nodo11"
        Me.bt_nodo11.Size = New System.Drawing.Size(164, 26)
        Me.bt_nodo11.TabIndex = 31
        Me.bt_nodo11.Text = "11_TRAVE-COL (anima)"
        Me.bt_nodo11.UseVisualStyleBackColor = False
        '
        'pb_nodo11
        '
        Me.pb_nodo11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo11.Image = CType(resources.GetObject("pb_nodo11.Image"), System.Drawing.Image)
        Me.pb_nodo11.Location = New System.Drawing.Point(2, 289)
        Me.pb_nodo11.Name = "pb_nodo11"
        Me.pb_nodo11.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo11.TabIndex = 30
        Me.pb_nodo11.TabStop = False
        '
        'pb_nodo18
        '
        Me.pb_nodo18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo18.Image = CType(resources.GetObject("pb_nodo18.Image"), System.Drawing.Image)
        Me.pb_nodo18.Location = New System.Drawing.Point(343, 433)
        Me.pb_nodo18.Name = "pb_nodo18"
        Me.pb_nodo18.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo18.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo18.TabIndex = 39
        Me.pb_nodo18.TabStop = False
        '
        'pb_nodo17
        '
        Me.pb_nodo17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo17.Image = CType(resources.GetObject("pb_nodo17.Image"), System.Drawing.Image)
        Me.pb_nodo17.Location = New System.Drawing.Point(172, 433)
        Me.pb_nodo17.Name = "pb_nodo17"
        Me.pb_nodo17.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo17.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo17.TabIndex = 38
        Me.pb_nodo17.TabStop = False
        '
        'bt_nodo101
        '
        Me.bt_nodo101.AutoSize = True
        Me.bt_nodo101.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo101.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo101.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo101.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo101.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo101.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo101.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo101.Location = New System.Drawing.Point(513, 547)
        Me.bt_nodo101.Name = "bt_nodo101"
        Me.bt_nodo101.Size = New System.Drawing.Size(164, 26)
        Me.bt_nodo101.TabIndex = 37
        Me.bt_nodo101.Text = "101_TRAVE SU TRAVE"
        Me.bt_nodo101.UseVisualStyleBackColor = False
        '
        'pb_nodo101
        '
        Me.pb_nodo101.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo101.Image = CType(resources.GetObject("pb_nodo101.Image"), System.Drawing.Image)
        Me.pb_nodo101.Location = New System.Drawing.Point(513, 433)
        Me.pb_nodo101.Name = "pb_nodo101"
        Me.pb_nodo101.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo101.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo101.TabIndex = 36
        Me.pb_nodo101.TabStop = False
        '
        'bt_nodo18
        '
        Me.bt_nodo18.AutoSize = True
        Me.bt_nodo18.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo18.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo18.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo18.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo18.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo18.Location = New System.Drawing.Point(343, 547)
        Me.bt_nodo18.Name = "bt_nodo18"
        Me.bt_nodo18.Size = New System.Drawing.Size(165, 26)
        Me.bt_nodo18.TabIndex = 35
        Me.bt_nodo18.Text = "18_CAPRIATA-PILA"
        Me.bt_nodo18.UseVisualStyleBackColor = False
        '
        'bt_nodo16
        '
        Me.bt_nodo16.AutoSize = True
        Me.bt_nodo16.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo16.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo16.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo16.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo16.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo16.Location = New System.Drawing.Point(1, 547)
        Me.bt_nodo16.Name = "bt_nodo16"
        Me.bt_nodo16.Size = New System.Drawing.Size(166, 26)
        Me.bt_nodo16.TabIndex = 34
        Me.bt_nodo16.Text = "16_COL-PLINTO(scatolare)"
        Me.bt_nodo16.UseVisualStyleBackColor = False
        '
        'pb_nodo16
        '
        Me.pb_nodo16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nodo16.Image = CType(resources.GetObject("pb_nodo16.Image"), System.Drawing.Image)
        Me.pb_nodo16.Location = New System.Drawing.Point(1, 433)
        Me.pb_nodo16.Name = "pb_nodo16"
        Me.pb_nodo16.Size = New System.Drawing.Size(164, 114)
        Me.pb_nodo16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_nodo16.TabIndex = 33
        Me.pb_nodo16.TabStop = False
        '
        'bt_nodo17
        '
        Me.bt_nodo17.AutoSize = True
        Me.bt_nodo17.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo17.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo17.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo17.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo17.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo17.Location = New System.Drawing.Point(172, 547)
        Me.bt_nodo17.Name = "bt_nodo17"
        Me.bt_nodo17.Size = New System.Drawing.Size(165, 26)
        Me.bt_nodo17.TabIndex = 32
        Me.bt_nodo17.Text = "17_ATTACCO TIRANTE"
        Me.bt_nodo17.UseVisualStyleBackColor = False
        '
        'bt_nodo1
        '
        Me.bt_nodo1.AutoSize = True
        Me.bt_nodo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_nodo1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.bt_nodo1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bt_nodo1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_nodo1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_nodo1.Location = New System.Drawing.Point(1, 115)
        Me.bt_nodo1.Name = "bt_nodo1"
        Me.bt_nodo1.Size = New System.Drawing.Size(164, 26)
        Me.bt_nodo1.TabIndex = 40
        Me.bt_nodo1.Text = "1_TRAVE-TRAVE"
        Me.bt_nodo1.UseVisualStyleBackColor = False
        '
        'Rtb_elencofile
        '
        Me.Rtb_elencofile.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rtb_elencofile.Location = New System.Drawing.Point(681, 433)
        Me.Rtb_elencofile.Name = "Rtb_elencofile"
        Me.Rtb_elencofile.ReadOnly = True
        Me.Rtb_elencofile.Size = New System.Drawing.Size(165, 139)
        Me.Rtb_elencofile.TabIndex = 41
        Me.Rtb_elencofile.Text = ""
        '
        'betatest_c
        '
        Me.betatest_c.AutoSize = True
        Me.betatest_c.BackColor = System.Drawing.Color.Black
        Me.betatest_c.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.betatest_c.ForeColor = System.Drawing.Color.Red
        Me.betatest_c.Location = New System.Drawing.Point(132, 63)
        Me.betatest_c.Name = "betatest_c"
        Me.betatest_c.Size = New System.Drawing.Size(83, 16)
        Me.betatest_c.TabIndex = 70
        Me.betatest_c.Text = "BETA TEST"
        '
        'MNA_00_principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(849, 574)
        Me.Controls.Add(Me.betatest_c)
        Me.Controls.Add(Me.Rtb_elencofile)
        Me.Controls.Add(Me.bt_nodo1)
        Me.Controls.Add(Me.pb_nodo18)
        Me.Controls.Add(Me.pb_nodo17)
        Me.Controls.Add(Me.bt_nodo101)
        Me.Controls.Add(Me.pb_nodo101)
        Me.Controls.Add(Me.bt_nodo18)
        Me.Controls.Add(Me.bt_nodo16)
        Me.Controls.Add(Me.pb_nodo16)
        Me.Controls.Add(Me.bt_nodo17)
        Me.Controls.Add(Me.bt_nodo11)
        Me.Controls.Add(Me.pb_nodo11)
        Me.Controls.Add(Me.pb_nodo15)
        Me.Controls.Add(Me.pb_nodo14)
        Me.Controls.Add(Me.bt_nodo3)
        Me.Controls.Add(Me.pb_nodo3)
        Me.Controls.Add(Me.bt_nodo15)
        Me.Controls.Add(Me.bt_nodo13)
        Me.Controls.Add(Me.pb_nodo13)
        Me.Controls.Add(Me.bt_nodo14)
        Me.Controls.Add(Me.bt_nodo8)
        Me.Controls.Add(Me.pb_nodo2)
        Me.Controls.Add(Me.pb_nodo12)
        Me.Controls.Add(Me.bt_nodo10)
        Me.Controls.Add(Me.pb_nodo10)
        Me.Controls.Add(Me.bt_nodo2)
        Me.Controls.Add(Me.bt_nodo9)
        Me.Controls.Add(Me.pb_nodo9)
        Me.Controls.Add(Me.bt_nodo12)
        Me.Controls.Add(Me.pb_nodo8)
        Me.Controls.Add(Me.pb_nodo6)
        Me.Controls.Add(Me.pb_nodo5)
        Me.Controls.Add(Me.bt_nodo7)
        Me.Controls.Add(Me.pb_nodo7)
        Me.Controls.Add(Me.bt_nodo6)
        Me.Controls.Add(Me.bt_nodo4)
        Me.Controls.Add(Me.pb_nodo4)
        Me.Controls.Add(Me.bt_nodo5)
        Me.Controls.Add(Me.pb_nodo1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "MNA_00_principale"
        Me.Text = "NODI ACCIAIO"
        CType(Me.pb_nodo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo101, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_nodo16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pb_nodo1 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo5 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo4 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo4 As System.Windows.Forms.Button
    Friend WithEvents bt_nodo6 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo7 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo7 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo5 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_nodo6 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_nodo2 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_nodo12 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo10 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo10 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo2 As System.Windows.Forms.Button
    Friend WithEvents bt_nodo9 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo9 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo12 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo8 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo8 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo15 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_nodo14 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo3 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo3 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo15 As System.Windows.Forms.Button
    Friend WithEvents bt_nodo13 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo13 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo14 As System.Windows.Forms.Button
    Friend WithEvents bt_nodo11 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo11 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_nodo18 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_nodo17 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo101 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo101 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo18 As System.Windows.Forms.Button
    Friend WithEvents bt_nodo16 As System.Windows.Forms.Button
    Friend WithEvents pb_nodo16 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_nodo17 As System.Windows.Forms.Button
    Friend WithEvents bt_nodo1 As System.Windows.Forms.Button
    Friend WithEvents Rtb_elencofile As System.Windows.Forms.RichTextBox
    Friend WithEvents betatest_c As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class

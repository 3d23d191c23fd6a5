<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class stratigrafia
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire la lista dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents scorri As System.Windows.Forms.VScrollBar
    Friend WithEvents tasto_agg As System.Windows.Forms.Button
    Friend WithEvents tasto_eliult As System.Windows.Forms.Button
    Friend WithEvents z1 As System.Windows.Forms.TextBox
    Friend WithEvents z2 As System.Windows.Forms.TextBox
    Friend WithEvents z3 As System.Windows.Forms.TextBox
    Friend WithEvents z4 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents n1 As System.Windows.Forms.Label
    Friend WithEvents n2 As System.Windows.Forms.Label
    Friend WithEvents n3 As System.Windows.Forms.Label
    Friend WithEvents n4 As System.Windows.Forms.Label
    Friend WithEvents descr1 As System.Windows.Forms.TextBox
    Friend WithEvents descr2 As System.Windows.Forms.TextBox
    Friend WithEvents descr3 As System.Windows.Forms.TextBox
    Friend WithEvents descr4 As System.Windows.Forms.TextBox
    Friend WithEvents err As System.Windows.Forms.ErrorProvider
    Friend WithEvents ret1 As System.Windows.Forms.PictureBox
    Friend WithEvents ret2 As System.Windows.Forms.PictureBox
    Friend WithEvents ret3 As System.Windows.Forms.PictureBox
    Friend WithEvents ret4 As System.Windows.Forms.PictureBox
    Friend WithEvents nret1 As System.Windows.Forms.ComboBox
    Friend WithEvents nret4 As System.Windows.Forms.ComboBox
    Friend WithEvents nret3 As System.Windows.Forms.ComboBox
    Friend WithEvents nret2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gamma4 As System.Windows.Forms.TextBox
    Friend WithEvents gamma3 As System.Windows.Forms.TextBox
    Friend WithEvents gamma2 As System.Windows.Forms.TextBox
    Friend WithEvents gamma1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents OCR4 As System.Windows.Forms.TextBox
    Friend WithEvents OCR3 As System.Windows.Forms.TextBox
    Friend WithEvents OCR2 As System.Windows.Forms.TextBox
    Friend WithEvents OCR1 As System.Windows.Forms.TextBox
    Friend WithEvents ElimTutti As System.Windows.Forms.Button
    Friend WithEvents NumeroDati As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents num_spesultimo As MideVan.CtrNumero
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents AggEli As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(stratigrafia))
        Me.z1 = New System.Windows.Forms.TextBox
        Me.scorri = New System.Windows.Forms.VScrollBar
        Me.descr1 = New System.Windows.Forms.TextBox
        Me.descr2 = New System.Windows.Forms.TextBox
        Me.z2 = New System.Windows.Forms.TextBox
        Me.descr3 = New System.Windows.Forms.TextBox
        Me.z3 = New System.Windows.Forms.TextBox
        Me.descr4 = New System.Windows.Forms.TextBox
        Me.z4 = New System.Windows.Forms.TextBox
        Me.tasto_agg = New System.Windows.Forms.Button
        Me.tasto_eliult = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.n1 = New System.Windows.Forms.Label
        Me.n2 = New System.Windows.Forms.Label
        Me.n3 = New System.Windows.Forms.Label
        Me.n4 = New System.Windows.Forms.Label
        Me.err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ret1 = New System.Windows.Forms.PictureBox
        Me.ret2 = New System.Windows.Forms.PictureBox
        Me.ret3 = New System.Windows.Forms.PictureBox
        Me.ret4 = New System.Windows.Forms.PictureBox
        Me.nret1 = New System.Windows.Forms.ComboBox
        Me.nret4 = New System.Windows.Forms.ComboBox
        Me.nret3 = New System.Windows.Forms.ComboBox
        Me.nret2 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Conferma = New System.Windows.Forms.Button
        Me.Annulla = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.gamma4 = New System.Windows.Forms.TextBox
        Me.gamma3 = New System.Windows.Forms.TextBox
        Me.gamma2 = New System.Windows.Forms.TextBox
        Me.gamma1 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.OCR4 = New System.Windows.Forms.TextBox
        Me.OCR3 = New System.Windows.Forms.TextBox
        Me.OCR2 = New System.Windows.Forms.TextBox
        Me.OCR1 = New System.Windows.Forms.TextBox
        Me.ElimTutti = New System.Windows.Forms.Button
        Me.NumeroDati = New System.Windows.Forms.Label
        Me.AggEli = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.num_spesultimo = New MideVan.CtrNumero
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        CType(Me.err, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ret1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ret2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ret3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ret4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'z1
        '
        Me.z1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.z1.Location = New System.Drawing.Point(41, 72)
        Me.z1.Name = "z1"
        Me.z1.Size = New System.Drawing.Size(105, 23)
        Me.z1.TabIndex = 0
        Me.z1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'scorri
        '
        Me.scorri.Location = New System.Drawing.Point(789, 71)
        Me.scorri.Name = "scorri"
        Me.scorri.Size = New System.Drawing.Size(22, 96)
        Me.scorri.TabIndex = 2
        '
        'descr1
        '
        Me.descr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.descr1.Location = New System.Drawing.Point(146, 72)
        Me.descr1.Name = "descr1"
        Me.descr1.Size = New System.Drawing.Size(210, 23)
        Me.descr1.TabIndex = 4
        '
        'descr2
        '
        Me.descr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.descr2.Location = New System.Drawing.Point(146, 96)
        Me.descr2.Name = "descr2"
        Me.descr2.Size = New System.Drawing.Size(210, 23)
        Me.descr2.TabIndex = 9
        '
        'z2
        '
        Me.z2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.z2.Location = New System.Drawing.Point(41, 96)
        Me.z2.Name = "z2"
        Me.z2.Size = New System.Drawing.Size(105, 23)
        Me.z2.TabIndex = 6
        Me.z2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'descr3
        '
        Me.descr3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.descr3.Location = New System.Drawing.Point(146, 120)
        Me.descr3.Name = "descr3"
        Me.descr3.Size = New System.Drawing.Size(210, 23)
        Me.descr3.TabIndex = 14
        '
        'z3
        '
        Me.z3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.z3.Location = New System.Drawing.Point(41, 120)
        Me.z3.Name = "z3"
        Me.z3.Size = New System.Drawing.Size(105, 23)
        Me.z3.TabIndex = 11
        Me.z3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'descr4
        '
        Me.descr4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.descr4.Location = New System.Drawing.Point(146, 144)
        Me.descr4.Name = "descr4"
        Me.descr4.Size = New System.Drawing.Size(210, 23)
        Me.descr4.TabIndex = 19
        '
        'z4
        '
        Me.z4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.z4.Location = New System.Drawing.Point(41, 144)
        Me.z4.Name = "z4"
        Me.z4.Size = New System.Drawing.Size(105, 23)
        Me.z4.TabIndex = 16
        Me.z4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tasto_agg
        '
        Me.tasto_agg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tasto_agg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tasto_agg.Image = CType(resources.GetObject("tasto_agg.Image"), System.Drawing.Image)
        Me.tasto_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tasto_agg.Location = New System.Drawing.Point(465, 10)
        Me.tasto_agg.Name = "tasto_agg"
        Me.tasto_agg.Size = New System.Drawing.Size(90, 26)
        Me.tasto_agg.TabIndex = 21
        Me.tasto_agg.Text = "    Agg. ultimo"
        Me.tasto_agg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.tasto_agg, "Aggiunge uno strato sul fondo")
        Me.tasto_agg.UseVisualStyleBackColor = False
        '
        'tasto_eliult
        '
        Me.tasto_eliult.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tasto_eliult.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tasto_eliult.Image = CType(resources.GetObject("tasto_eliult.Image"), System.Drawing.Image)
        Me.tasto_eliult.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tasto_eliult.Location = New System.Drawing.Point(578, 10)
        Me.tasto_eliult.Name = "tasto_eliult"
        Me.tasto_eliult.Size = New System.Drawing.Size(90, 26)
        Me.tasto_eliult.TabIndex = 22
        Me.tasto_eliult.Text = "    Elim. ultim"
        Me.tasto_eliult.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.tasto_eliult, "Elimina l'ultimo strato")
        Me.tasto_eliult.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(41, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 26)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Quota sup  [m]"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label1, "Quota superiore strato")
        '
        'n1
        '
        Me.n1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.n1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.n1.Location = New System.Drawing.Point(11, 72)
        Me.n1.Name = "n1"
        Me.n1.Size = New System.Drawing.Size(27, 23)
        Me.n1.TabIndex = 24
        Me.n1.Text = "1"
        Me.n1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.n1, "Fare doppio clik per eliminare" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "o aggiungere uno strato")
        '
        'n2
        '
        Me.n2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.n2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.n2.Location = New System.Drawing.Point(11, 96)
        Me.n2.Name = "n2"
        Me.n2.Size = New System.Drawing.Size(27, 23)
        Me.n2.TabIndex = 25
        Me.n2.Text = "1"
        Me.n2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'n3
        '
        Me.n3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.n3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.n3.Location = New System.Drawing.Point(11, 120)
        Me.n3.Name = "n3"
        Me.n3.Size = New System.Drawing.Size(27, 23)
        Me.n3.TabIndex = 26
        Me.n3.Text = "1"
        Me.n3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'n4
        '
        Me.n4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.n4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.n4.Location = New System.Drawing.Point(11, 144)
        Me.n4.Name = "n4"
        Me.n4.Size = New System.Drawing.Size(27, 23)
        Me.n4.TabIndex = 27
        Me.n4.Text = "1"
        Me.n4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'err
        '
        Me.err.ContainerControl = Me
        '
        'ret1
        '
        Me.ret1.BackColor = System.Drawing.SystemColors.Window
        Me.ret1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ret1.Location = New System.Drawing.Point(569, 72)
        Me.ret1.Name = "ret1"
        Me.ret1.Size = New System.Drawing.Size(110, 24)
        Me.ret1.TabIndex = 28
        Me.ret1.TabStop = False
        '
        'ret2
        '
        Me.ret2.BackColor = System.Drawing.SystemColors.Window
        Me.ret2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ret2.Location = New System.Drawing.Point(569, 96)
        Me.ret2.Name = "ret2"
        Me.ret2.Size = New System.Drawing.Size(110, 24)
        Me.ret2.TabIndex = 29
        Me.ret2.TabStop = False
        '
        'ret3
        '
        Me.ret3.BackColor = System.Drawing.SystemColors.Window
        Me.ret3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ret3.Location = New System.Drawing.Point(569, 120)
        Me.ret3.Name = "ret3"
        Me.ret3.Size = New System.Drawing.Size(110, 24)
        Me.ret3.TabIndex = 30
        Me.ret3.TabStop = False
        '
        'ret4
        '
        Me.ret4.BackColor = System.Drawing.SystemColors.Window
        Me.ret4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ret4.Location = New System.Drawing.Point(569, 144)
        Me.ret4.Name = "ret4"
        Me.ret4.Size = New System.Drawing.Size(110, 24)
        Me.ret4.TabIndex = 31
        Me.ret4.TabStop = False
        '
        'nret1
        '
        Me.nret1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.nret1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nret1.Location = New System.Drawing.Point(461, 72)
        Me.nret1.Name = "nret1"
        Me.nret1.Size = New System.Drawing.Size(110, 24)
        Me.nret1.TabIndex = 32
        '
        'nret4
        '
        Me.nret4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.nret4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nret4.Location = New System.Drawing.Point(461, 144)
        Me.nret4.Name = "nret4"
        Me.nret4.Size = New System.Drawing.Size(110, 24)
        Me.nret4.TabIndex = 33
        '
        'nret3
        '
        Me.nret3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.nret3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nret3.Location = New System.Drawing.Point(461, 120)
        Me.nret3.Name = "nret3"
        Me.nret3.Size = New System.Drawing.Size(110, 24)
        Me.nret3.TabIndex = 34
        '
        'nret2
        '
        Me.nret2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.nret2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nret2.Location = New System.Drawing.Point(461, 96)
        Me.nret2.Name = "nret2"
        Me.nret2.Size = New System.Drawing.Size(110, 24)
        Me.nret2.TabIndex = 35
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(146, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(210, 26)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Descrizione litologica"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label2, "Descrizione litologica strato")
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(461, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(220, 26)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Riempimento"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label3, "Scelta riempimento")
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(578, 174)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(90, 26)
        Me.Conferma.TabIndex = 39
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(689, 174)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(90, 26)
        Me.Annulla.TabIndex = 40
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(356, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 26)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Gamma[kN/m3]"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label4, "Peso per unità di volume")
        '
        'gamma4
        '
        Me.gamma4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gamma4.Location = New System.Drawing.Point(356, 144)
        Me.gamma4.Name = "gamma4"
        Me.gamma4.Size = New System.Drawing.Size(105, 23)
        Me.gamma4.TabIndex = 44
        Me.gamma4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gamma3
        '
        Me.gamma3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gamma3.Location = New System.Drawing.Point(356, 120)
        Me.gamma3.Name = "gamma3"
        Me.gamma3.Size = New System.Drawing.Size(105, 23)
        Me.gamma3.TabIndex = 43
        Me.gamma3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gamma2
        '
        Me.gamma2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gamma2.Location = New System.Drawing.Point(356, 96)
        Me.gamma2.Name = "gamma2"
        Me.gamma2.Size = New System.Drawing.Size(105, 23)
        Me.gamma2.TabIndex = 42
        Me.gamma2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gamma1
        '
        Me.gamma1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gamma1.Location = New System.Drawing.Point(356, 72)
        Me.gamma1.Name = "gamma1"
        Me.gamma1.Size = New System.Drawing.Size(105, 23)
        Me.gamma1.TabIndex = 41
        Me.gamma1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Location = New System.Drawing.Point(681, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 26)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "OCR"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label5, "Grado di sovraconsolidazione")
        '
        'OCR4
        '
        Me.OCR4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OCR4.Location = New System.Drawing.Point(681, 144)
        Me.OCR4.Name = "OCR4"
        Me.OCR4.Size = New System.Drawing.Size(105, 23)
        Me.OCR4.TabIndex = 49
        Me.OCR4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'OCR3
        '
        Me.OCR3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OCR3.Location = New System.Drawing.Point(681, 120)
        Me.OCR3.Name = "OCR3"
        Me.OCR3.Size = New System.Drawing.Size(105, 23)
        Me.OCR3.TabIndex = 48
        Me.OCR3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'OCR2
        '
        Me.OCR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OCR2.Location = New System.Drawing.Point(681, 96)
        Me.OCR2.Name = "OCR2"
        Me.OCR2.Size = New System.Drawing.Size(105, 23)
        Me.OCR2.TabIndex = 47
        Me.OCR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'OCR1
        '
        Me.OCR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OCR1.Location = New System.Drawing.Point(681, 72)
        Me.OCR1.Name = "OCR1"
        Me.OCR1.Size = New System.Drawing.Size(105, 23)
        Me.OCR1.TabIndex = 46
        Me.OCR1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ElimTutti
        '
        Me.ElimTutti.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ElimTutti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ElimTutti.Image = CType(resources.GetObject("ElimTutti.Image"), System.Drawing.Image)
        Me.ElimTutti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ElimTutti.Location = New System.Drawing.Point(689, 10)
        Me.ElimTutti.Name = "ElimTutti"
        Me.ElimTutti.Size = New System.Drawing.Size(90, 26)
        Me.ElimTutti.TabIndex = 51
        Me.ElimTutti.Text = "    Elim. tutti"
        Me.ToolTip1.SetToolTip(Me.ElimTutti, "Elimina tutti gli strati")
        Me.ElimTutti.UseVisualStyleBackColor = False
        '
        'NumeroDati
        '
        Me.NumeroDati.BackColor = System.Drawing.Color.Transparent
        Me.NumeroDati.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumeroDati.Location = New System.Drawing.Point(39, 15)
        Me.NumeroDati.Name = "NumeroDati"
        Me.NumeroDati.Size = New System.Drawing.Size(210, 24)
        Me.NumeroDati.TabIndex = 53
        '
        'AggEli
        '
        Me.AggEli.BackColor = System.Drawing.Color.Salmon
        Me.AggEli.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AggEli.Location = New System.Drawing.Point(10, 42)
        Me.AggEli.Name = "AggEli"
        Me.AggEli.Size = New System.Drawing.Size(28, 25)
        Me.AggEli.TabIndex = 52
        Me.AggEli.Text = "E"
        Me.ToolTip1.SetToolTip(Me.AggEli, "Su E elimina lo strato cliccato" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Su A aggiunge uno strato intermedio")
        Me.AggEli.UseVisualStyleBackColor = False
        '
        'num_spesultimo
        '
        Me.num_spesultimo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_spesultimo.Location = New System.Drawing.Point(146, 179)
        Me.num_spesultimo.Name = "num_spesultimo"
        Me.num_spesultimo.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Generico, 1.0R)
        Me.num_spesultimo.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Verifica
        Me.num_spesultimo.Size = New System.Drawing.Size(68, 21)
        Me.num_spesultimo.TabIndex = 58
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(132, 15)
        Me.Label6.TabIndex = 57
        Me.Label6.Text = "Spessore ultimo strato"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(227, 180)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(331, 15)
        Me.Label7.TabIndex = 59
        Me.Label7.Text = "La scelta del riempimento serve per classificare lo strato"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'stratigrafia
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(822, 210)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.num_spesultimo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NumeroDati)
        Me.Controls.Add(Me.AggEli)
        Me.Controls.Add(Me.ElimTutti)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.OCR4)
        Me.Controls.Add(Me.OCR3)
        Me.Controls.Add(Me.OCR2)
        Me.Controls.Add(Me.OCR1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.gamma4)
        Me.Controls.Add(Me.gamma3)
        Me.Controls.Add(Me.gamma2)
        Me.Controls.Add(Me.gamma1)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nret2)
        Me.Controls.Add(Me.nret3)
        Me.Controls.Add(Me.nret4)
        Me.Controls.Add(Me.nret1)
        Me.Controls.Add(Me.ret4)
        Me.Controls.Add(Me.ret3)
        Me.Controls.Add(Me.ret2)
        Me.Controls.Add(Me.ret1)
        Me.Controls.Add(Me.n4)
        Me.Controls.Add(Me.n3)
        Me.Controls.Add(Me.n2)
        Me.Controls.Add(Me.n1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tasto_eliult)
        Me.Controls.Add(Me.tasto_agg)
        Me.Controls.Add(Me.descr4)
        Me.Controls.Add(Me.z4)
        Me.Controls.Add(Me.descr3)
        Me.Controls.Add(Me.z3)
        Me.Controls.Add(Me.descr2)
        Me.Controls.Add(Me.z2)
        Me.Controls.Add(Me.descr1)
        Me.Controls.Add(Me.z1)
        Me.Controls.Add(Me.scorri)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "stratigrafia"
        Me.ShowInTaskbar = False
        Me.Text = "Stratigrafia del sito"
        CType(Me.err, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ret1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ret2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ret3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ret4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

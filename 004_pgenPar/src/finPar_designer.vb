Partial Class finPar
    Inherits System.Windows.Forms.UserControl

    ' NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    ' Può essere modificata in Progettazione Windows Form.  
    ' Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.c_parametro14 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro13 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro12 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro11 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro10 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro09 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro08 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro07 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro06 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro05 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro04 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro03 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro02 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro01 = New System.Windows.Forms.LinkLabel()
        Me.c_parametro00 = New System.Windows.Forms.LinkLabel()
        Me.UltimoNodo_c = New System.Windows.Forms.Label()
        Me.titolo_c = New System.Windows.Forms.LinkLabel()
        Me.c_col14 = New System.Windows.Forms.Label()
        Me.c_col13 = New System.Windows.Forms.Label()
        Me.c_col12 = New System.Windows.Forms.Label()
        Me.c_col11 = New System.Windows.Forms.Label()
        Me.c_col10 = New System.Windows.Forms.Label()
        Me.c_col09 = New System.Windows.Forms.Label()
        Me.c_col08 = New System.Windows.Forms.Label()
        Me.c_col07 = New System.Windows.Forms.Label()
        Me.c_col06 = New System.Windows.Forms.Label()
        Me.c_col05 = New System.Windows.Forms.Label()
        Me.c_col04 = New System.Windows.Forms.Label()
        Me.c_col03 = New System.Windows.Forms.Label()
        Me.c_col02 = New System.Windows.Forms.Label()
        Me.c_col01 = New System.Windows.Forms.Label()
        Me.c_col00 = New System.Windows.Forms.Label()
        Me.c_info14 = New System.Windows.Forms.TextBox()
        Me.c_info13 = New System.Windows.Forms.TextBox()
        Me.c_info12 = New System.Windows.Forms.TextBox()
        Me.c_info11 = New System.Windows.Forms.TextBox()
        Me.c_info10 = New System.Windows.Forms.TextBox()
        Me.c_info09 = New System.Windows.Forms.TextBox()
        Me.c_info08 = New System.Windows.Forms.TextBox()
        Me.c_info07 = New System.Windows.Forms.TextBox()
        Me.c_info06 = New System.Windows.Forms.TextBox()
        Me.c_info05 = New System.Windows.Forms.TextBox()
        Me.c_info04 = New System.Windows.Forms.TextBox()
        Me.c_info03 = New System.Windows.Forms.TextBox()
        Me.c_info02 = New System.Windows.Forms.TextBox()
        Me.c_info01 = New System.Windows.Forms.TextBox()
        Me.c_info00 = New System.Windows.Forms.TextBox()
        Me.c_Check14 = New System.Windows.Forms.CheckBox()
        Me.c_Check13 = New System.Windows.Forms.CheckBox()
        Me.c_Check12 = New System.Windows.Forms.CheckBox()
        Me.c_Check11 = New System.Windows.Forms.CheckBox()
        Me.c_Check10 = New System.Windows.Forms.CheckBox()
        Me.c_Check09 = New System.Windows.Forms.CheckBox()
        Me.c_Check08 = New System.Windows.Forms.CheckBox()
        Me.c_Check07 = New System.Windows.Forms.CheckBox()
        Me.c_Check06 = New System.Windows.Forms.CheckBox()
        Me.c_Check05 = New System.Windows.Forms.CheckBox()
        Me.c_Check04 = New System.Windows.Forms.CheckBox()
        Me.c_Check03 = New System.Windows.Forms.CheckBox()
        Me.c_Check02 = New System.Windows.Forms.CheckBox()
        Me.c_Check01 = New System.Windows.Forms.CheckBox()
        Me.c_Check00 = New System.Windows.Forms.CheckBox()
        Me.c_descr14 = New System.Windows.Forms.TextBox()
        Me.c_valore14 = New System.Windows.Forms.TextBox()
        Me.c_descr13 = New System.Windows.Forms.TextBox()
        Me.c_valore13 = New System.Windows.Forms.TextBox()
        Me.c_descr12 = New System.Windows.Forms.TextBox()
        Me.c_valore12 = New System.Windows.Forms.TextBox()
        Me.c_descr11 = New System.Windows.Forms.TextBox()
        Me.c_valore11 = New System.Windows.Forms.TextBox()
        Me.c_descr10 = New System.Windows.Forms.TextBox()
        Me.c_valore10 = New System.Windows.Forms.TextBox()
        Me.c_descr09 = New System.Windows.Forms.TextBox()
        Me.c_valore09 = New System.Windows.Forms.TextBox()
        Me.c_descr08 = New System.Windows.Forms.TextBox()
        Me.c_valore08 = New System.Windows.Forms.TextBox()
        Me.c_descr07 = New System.Windows.Forms.TextBox()
        Me.c_valore07 = New System.Windows.Forms.TextBox()
        Me.c_descr06 = New System.Windows.Forms.TextBox()
        Me.c_valore06 = New System.Windows.Forms.TextBox()
        Me.c_descr05 = New System.Windows.Forms.TextBox()
        Me.c_valore05 = New System.Windows.Forms.TextBox()
        Me.c_descr04 = New System.Windows.Forms.TextBox()
        Me.c_valore04 = New System.Windows.Forms.TextBox()
        Me.c_descr03 = New System.Windows.Forms.TextBox()
        Me.c_valore03 = New System.Windows.Forms.TextBox()
        Me.c_descr02 = New System.Windows.Forms.TextBox()
        Me.c_valore02 = New System.Windows.Forms.TextBox()
        Me.c_descr01 = New System.Windows.Forms.TextBox()
        Me.c_valore01 = New System.Windows.Forms.TextBox()
        Me.c_descr00 = New System.Windows.Forms.TextBox()
        Me.c_valore00 = New System.Windows.Forms.TextBox()
        Me.c_scroollbar = New System.Windows.Forms.VScrollBar()
        Me.menu_c = New System.Windows.Forms.TreeView()
        Me.c_indice05 = New System.Windows.Forms.TextBox()
        Me.c_indice04 = New System.Windows.Forms.TextBox()
        Me.c_indice03 = New System.Windows.Forms.TextBox()
        Me.c_indice02 = New System.Windows.Forms.TextBox()
        Me.c_indice01 = New System.Windows.Forms.TextBox()
        Me.c_indice00 = New System.Windows.Forms.TextBox()
        Me.c_indice14 = New System.Windows.Forms.TextBox()
        Me.c_indice13 = New System.Windows.Forms.TextBox()
        Me.c_indice12 = New System.Windows.Forms.TextBox()
        Me.c_indice11 = New System.Windows.Forms.TextBox()
        Me.c_indice10 = New System.Windows.Forms.TextBox()
        Me.c_indice09 = New System.Windows.Forms.TextBox()
        Me.c_indice08 = New System.Windows.Forms.TextBox()
        Me.c_indice07 = New System.Windows.Forms.TextBox()
        Me.c_indice06 = New System.Windows.Forms.TextBox()
        Me.accetta_c = New System.Windows.Forms.Button()
        Me.annulla_c = New System.Windows.Forms.Button()
        Me.salva_c = New System.Windows.Forms.CheckBox()
        Me.reimposta_c = New System.Windows.Forms.Button()
        Me.simboli_c = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.c_parametro14)
        Me.Panel1.Controls.Add(Me.c_parametro13)
        Me.Panel1.Controls.Add(Me.c_parametro12)
        Me.Panel1.Controls.Add(Me.c_parametro11)
        Me.Panel1.Controls.Add(Me.c_parametro10)
        Me.Panel1.Controls.Add(Me.c_parametro09)
        Me.Panel1.Controls.Add(Me.c_parametro08)
        Me.Panel1.Controls.Add(Me.c_parametro07)
        Me.Panel1.Controls.Add(Me.c_parametro06)
        Me.Panel1.Controls.Add(Me.c_parametro05)
        Me.Panel1.Controls.Add(Me.c_parametro04)
        Me.Panel1.Controls.Add(Me.c_parametro03)
        Me.Panel1.Controls.Add(Me.c_parametro02)
        Me.Panel1.Controls.Add(Me.c_parametro01)
        Me.Panel1.Controls.Add(Me.c_parametro00)
        Me.Panel1.Controls.Add(Me.UltimoNodo_c)
        Me.Panel1.Controls.Add(Me.titolo_c)
        Me.Panel1.Controls.Add(Me.c_col14)
        Me.Panel1.Controls.Add(Me.c_col13)
        Me.Panel1.Controls.Add(Me.c_col12)
        Me.Panel1.Controls.Add(Me.c_col11)
        Me.Panel1.Controls.Add(Me.c_col10)
        Me.Panel1.Controls.Add(Me.c_col09)
        Me.Panel1.Controls.Add(Me.c_col08)
        Me.Panel1.Controls.Add(Me.c_col07)
        Me.Panel1.Controls.Add(Me.c_col06)
        Me.Panel1.Controls.Add(Me.c_col05)
        Me.Panel1.Controls.Add(Me.c_col04)
        Me.Panel1.Controls.Add(Me.c_col03)
        Me.Panel1.Controls.Add(Me.c_col02)
        Me.Panel1.Controls.Add(Me.c_col01)
        Me.Panel1.Controls.Add(Me.c_col00)
        Me.Panel1.Controls.Add(Me.c_info14)
        Me.Panel1.Controls.Add(Me.c_info13)
        Me.Panel1.Controls.Add(Me.c_info12)
        Me.Panel1.Controls.Add(Me.c_info11)
        Me.Panel1.Controls.Add(Me.c_info10)
        Me.Panel1.Controls.Add(Me.c_info09)
        Me.Panel1.Controls.Add(Me.c_info08)
        Me.Panel1.Controls.Add(Me.c_info07)
        Me.Panel1.Controls.Add(Me.c_info06)
        Me.Panel1.Controls.Add(Me.c_info05)
        Me.Panel1.Controls.Add(Me.c_info04)
        Me.Panel1.Controls.Add(Me.c_info03)
        Me.Panel1.Controls.Add(Me.c_info02)
        Me.Panel1.Controls.Add(Me.c_info01)
        Me.Panel1.Controls.Add(Me.c_info00)
        Me.Panel1.Controls.Add(Me.c_Check14)
        Me.Panel1.Controls.Add(Me.c_Check13)
        Me.Panel1.Controls.Add(Me.c_Check12)
        Me.Panel1.Controls.Add(Me.c_Check11)
        Me.Panel1.Controls.Add(Me.c_Check10)
        Me.Panel1.Controls.Add(Me.c_Check09)
        Me.Panel1.Controls.Add(Me.c_Check08)
        Me.Panel1.Controls.Add(Me.c_Check07)
        Me.Panel1.Controls.Add(Me.c_Check06)
        Me.Panel1.Controls.Add(Me.c_Check05)
        Me.Panel1.Controls.Add(Me.c_Check04)
        Me.Panel1.Controls.Add(Me.c_Check03)
        Me.Panel1.Controls.Add(Me.c_Check02)
        Me.Panel1.Controls.Add(Me.c_Check01)
        Me.Panel1.Controls.Add(Me.c_Check00)
        Me.Panel1.Controls.Add(Me.c_descr14)
        Me.Panel1.Controls.Add(Me.c_valore14)
        Me.Panel1.Controls.Add(Me.c_descr13)
        Me.Panel1.Controls.Add(Me.c_valore13)
        Me.Panel1.Controls.Add(Me.c_descr12)
        Me.Panel1.Controls.Add(Me.c_valore12)
        Me.Panel1.Controls.Add(Me.c_descr11)
        Me.Panel1.Controls.Add(Me.c_valore11)
        Me.Panel1.Controls.Add(Me.c_descr10)
        Me.Panel1.Controls.Add(Me.c_valore10)
        Me.Panel1.Controls.Add(Me.c_descr09)
        Me.Panel1.Controls.Add(Me.c_valore09)
        Me.Panel1.Controls.Add(Me.c_descr08)
        Me.Panel1.Controls.Add(Me.c_valore08)
        Me.Panel1.Controls.Add(Me.c_descr07)
        Me.Panel1.Controls.Add(Me.c_valore07)
        Me.Panel1.Controls.Add(Me.c_descr06)
        Me.Panel1.Controls.Add(Me.c_valore06)
        Me.Panel1.Controls.Add(Me.c_descr05)
        Me.Panel1.Controls.Add(Me.c_valore05)
        Me.Panel1.Controls.Add(Me.c_descr04)
        Me.Panel1.Controls.Add(Me.c_valore04)
        Me.Panel1.Controls.Add(Me.c_descr03)
        Me.Panel1.Controls.Add(Me.c_valore03)
        Me.Panel1.Controls.Add(Me.c_descr02)
        Me.Panel1.Controls.Add(Me.c_valore02)
        Me.Panel1.Controls.Add(Me.c_descr01)
        Me.Panel1.Controls.Add(Me.c_valore01)
        Me.Panel1.Controls.Add(Me.c_descr00)
        Me.Panel1.Controls.Add(Me.c_valore00)
        Me.Panel1.Controls.Add(Me.c_scroollbar)
        Me.Panel1.Controls.Add(Me.menu_c)
        Me.Panel1.Controls.Add(Me.c_indice05)
        Me.Panel1.Controls.Add(Me.c_indice04)
        Me.Panel1.Controls.Add(Me.c_indice03)
        Me.Panel1.Controls.Add(Me.c_indice02)
        Me.Panel1.Controls.Add(Me.c_indice01)
        Me.Panel1.Controls.Add(Me.c_indice00)
        Me.Panel1.Controls.Add(Me.c_indice14)
        Me.Panel1.Controls.Add(Me.c_indice13)
        Me.Panel1.Controls.Add(Me.c_indice12)
        Me.Panel1.Controls.Add(Me.c_indice11)
        Me.Panel1.Controls.Add(Me.c_indice10)
        Me.Panel1.Controls.Add(Me.c_indice09)
        Me.Panel1.Controls.Add(Me.c_indice08)
        Me.Panel1.Controls.Add(Me.c_indice07)
        Me.Panel1.Controls.Add(Me.c_indice06)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(967, 412)
        Me.Panel1.TabIndex = 1
        '
        'c_parametro14
        '
        Me.c_parametro14.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro14.Location = New System.Drawing.Point(359, 384)
        Me.c_parametro14.Name = "c_parametro14"
        Me.c_parametro14.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro14.TabIndex = 126
        Me.c_parametro14.TabStop = True
        Me.c_parametro14.Text = "244"
        Me.c_parametro14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro13
        '
        Me.c_parametro13.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro13.Location = New System.Drawing.Point(359, 359)
        Me.c_parametro13.Name = "c_parametro13"
        Me.c_parametro13.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro13.TabIndex = 125
        Me.c_parametro13.TabStop = True
        Me.c_parametro13.Text = "244"
        Me.c_parametro13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro12
        '
        Me.c_parametro12.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro12.Location = New System.Drawing.Point(359, 334)
        Me.c_parametro12.Name = "c_parametro12"
        Me.c_parametro12.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro12.TabIndex = 124
        Me.c_parametro12.TabStop = True
        Me.c_parametro12.Text = "244"
        Me.c_parametro12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro11
        '
        Me.c_parametro11.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro11.Location = New System.Drawing.Point(359, 308)
        Me.c_parametro11.Name = "c_parametro11"
        Me.c_parametro11.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro11.TabIndex = 123
        Me.c_parametro11.TabStop = True
        Me.c_parametro11.Text = "244"
        Me.c_parametro11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro10
        '
        Me.c_parametro10.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro10.Location = New System.Drawing.Point(359, 281)
        Me.c_parametro10.Name = "c_parametro10"
        Me.c_parametro10.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro10.TabIndex = 122
        Me.c_parametro10.TabStop = True
        Me.c_parametro10.Text = "244"
        Me.c_parametro10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro09
        '
        Me.c_parametro09.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro09.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro09.Location = New System.Drawing.Point(359, 256)
        Me.c_parametro09.Name = "c_parametro09"
        Me.c_parametro09.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro09.TabIndex = 121
        Me.c_parametro09.TabStop = True
        Me.c_parametro09.Text = "244"
        Me.c_parametro09.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro08
        '
        Me.c_parametro08.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro08.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro08.Location = New System.Drawing.Point(359, 229)
        Me.c_parametro08.Name = "c_parametro08"
        Me.c_parametro08.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro08.TabIndex = 120
        Me.c_parametro08.TabStop = True
        Me.c_parametro08.Text = "244"
        Me.c_parametro08.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro07
        '
        Me.c_parametro07.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro07.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro07.Location = New System.Drawing.Point(359, 204)
        Me.c_parametro07.Name = "c_parametro07"
        Me.c_parametro07.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro07.TabIndex = 119
        Me.c_parametro07.TabStop = True
        Me.c_parametro07.Text = "244"
        Me.c_parametro07.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro06
        '
        Me.c_parametro06.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro06.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro06.Location = New System.Drawing.Point(359, 177)
        Me.c_parametro06.Name = "c_parametro06"
        Me.c_parametro06.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro06.TabIndex = 118
        Me.c_parametro06.TabStop = True
        Me.c_parametro06.Text = "244"
        Me.c_parametro06.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro05
        '
        Me.c_parametro05.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro05.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro05.Location = New System.Drawing.Point(359, 152)
        Me.c_parametro05.Name = "c_parametro05"
        Me.c_parametro05.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro05.TabIndex = 117
        Me.c_parametro05.TabStop = True
        Me.c_parametro05.Text = "244"
        Me.c_parametro05.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro04
        '
        Me.c_parametro04.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro04.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro04.Location = New System.Drawing.Point(359, 126)
        Me.c_parametro04.Name = "c_parametro04"
        Me.c_parametro04.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro04.TabIndex = 116
        Me.c_parametro04.TabStop = True
        Me.c_parametro04.Text = "244"
        Me.c_parametro04.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro03
        '
        Me.c_parametro03.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro03.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro03.Location = New System.Drawing.Point(359, 99)
        Me.c_parametro03.Name = "c_parametro03"
        Me.c_parametro03.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro03.TabIndex = 115
        Me.c_parametro03.TabStop = True
        Me.c_parametro03.Text = "244"
        Me.c_parametro03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro02
        '
        Me.c_parametro02.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro02.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro02.Location = New System.Drawing.Point(359, 74)
        Me.c_parametro02.Name = "c_parametro02"
        Me.c_parametro02.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro02.TabIndex = 114
        Me.c_parametro02.TabStop = True
        Me.c_parametro02.Text = "244"
        Me.c_parametro02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro01
        '
        Me.c_parametro01.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro01.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro01.Location = New System.Drawing.Point(359, 47)
        Me.c_parametro01.Name = "c_parametro01"
        Me.c_parametro01.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro01.TabIndex = 113
        Me.c_parametro01.TabStop = True
        Me.c_parametro01.Text = "244"
        Me.c_parametro01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_parametro00
        '
        Me.c_parametro00.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_parametro00.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_parametro00.Location = New System.Drawing.Point(359, 21)
        Me.c_parametro00.Name = "c_parametro00"
        Me.c_parametro00.Size = New System.Drawing.Size(30, 17)
        Me.c_parametro00.TabIndex = 112
        Me.c_parametro00.TabStop = True
        Me.c_parametro00.Text = "244"
        Me.c_parametro00.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UltimoNodo_c
        '
        Me.UltimoNodo_c.Location = New System.Drawing.Point(890, 0)
        Me.UltimoNodo_c.Name = "UltimoNodo_c"
        Me.UltimoNodo_c.Size = New System.Drawing.Size(72, MAXRIGHE)
        Me.UltimoNodo_c.TabIndex = 111
        Me.UltimoNodo_c.Text = "Label1"
        Me.UltimoNodo_c.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'titolo_c
        '
        Me.titolo_c.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.titolo_c.Location = New System.Drawing.Point(262, 2)
        Me.titolo_c.Name = "titolo_c"
        Me.titolo_c.Size = New System.Drawing.Size(587, 13)
        Me.titolo_c.TabIndex = 7
        Me.titolo_c.TabStop = True
        Me.titolo_c.Text = "LinkLabel1"
        '
        'c_col14
        '
        Me.c_col14.BackColor = System.Drawing.Color.Red
        Me.c_col14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col14.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col14.Location = New System.Drawing.Point(319, 382)
        Me.c_col14.Name = "c_col14"
        Me.c_col14.Size = New System.Drawing.Size(37, 20)
        Me.c_col14.TabIndex = 110
        '
        'c_col13
        '
        Me.c_col13.BackColor = System.Drawing.Color.Red
        Me.c_col13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col13.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col13.Location = New System.Drawing.Point(319, 356)
        Me.c_col13.Name = "c_col13"
        Me.c_col13.Size = New System.Drawing.Size(37, 20)
        Me.c_col13.TabIndex = 109
        '
        'c_col12
        '
        Me.c_col12.BackColor = System.Drawing.Color.Red
        Me.c_col12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col12.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col12.Location = New System.Drawing.Point(319, 330)
        Me.c_col12.Name = "c_col12"
        Me.c_col12.Size = New System.Drawing.Size(37, 20)
        Me.c_col12.TabIndex = 108
        '
        'c_col11
        '
        Me.c_col11.BackColor = System.Drawing.Color.Red
        Me.c_col11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col11.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col11.Location = New System.Drawing.Point(319, 304)
        Me.c_col11.Name = "c_col11"
        Me.c_col11.Size = New System.Drawing.Size(37, 20)
        Me.c_col11.TabIndex = 107
        '
        'c_col10
        '
        Me.c_col10.BackColor = System.Drawing.Color.Red
        Me.c_col10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col10.Location = New System.Drawing.Point(319, 278)
        Me.c_col10.Name = "c_col10"
        Me.c_col10.Size = New System.Drawing.Size(37, 20)
        Me.c_col10.TabIndex = 106
        '
        'c_col09
        '
        Me.c_col09.BackColor = System.Drawing.Color.Red
        Me.c_col09.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col09.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col09.Location = New System.Drawing.Point(319, 252)
        Me.c_col09.Name = "c_col09"
        Me.c_col09.Size = New System.Drawing.Size(37, 20)
        Me.c_col09.TabIndex = 105
        '
        'c_col08
        '
        Me.c_col08.BackColor = System.Drawing.Color.Red
        Me.c_col08.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col08.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col08.Location = New System.Drawing.Point(319, 226)
        Me.c_col08.Name = "c_col08"
        Me.c_col08.Size = New System.Drawing.Size(37, 20)
        Me.c_col08.TabIndex = 104
        '
        'c_col07
        '
        Me.c_col07.BackColor = System.Drawing.Color.Red
        Me.c_col07.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col07.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col07.Location = New System.Drawing.Point(319, 200)
        Me.c_col07.Name = "c_col07"
        Me.c_col07.Size = New System.Drawing.Size(37, 20)
        Me.c_col07.TabIndex = 103
        '
        'c_col06
        '
        Me.c_col06.BackColor = System.Drawing.Color.Red
        Me.c_col06.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col06.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col06.Location = New System.Drawing.Point(319, 174)
        Me.c_col06.Name = "c_col06"
        Me.c_col06.Size = New System.Drawing.Size(37, 20)
        Me.c_col06.TabIndex = 102
        '
        'c_col05
        '
        Me.c_col05.BackColor = System.Drawing.Color.Red
        Me.c_col05.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col05.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col05.Location = New System.Drawing.Point(319, 148)
        Me.c_col05.Name = "c_col05"
        Me.c_col05.Size = New System.Drawing.Size(37, 20)
        Me.c_col05.TabIndex = 101
        '
        'c_col04
        '
        Me.c_col04.BackColor = System.Drawing.Color.Red
        Me.c_col04.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col04.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col04.Location = New System.Drawing.Point(319, 122)
        Me.c_col04.Name = "c_col04"
        Me.c_col04.Size = New System.Drawing.Size(37, 20)
        Me.c_col04.TabIndex = 100
        '
        'c_col03
        '
        Me.c_col03.BackColor = System.Drawing.Color.Red
        Me.c_col03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col03.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col03.Location = New System.Drawing.Point(319, 96)
        Me.c_col03.Name = "c_col03"
        Me.c_col03.Size = New System.Drawing.Size(37, 20)
        Me.c_col03.TabIndex = 99
        '
        'c_col02
        '
        Me.c_col02.BackColor = System.Drawing.Color.Red
        Me.c_col02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col02.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col02.Location = New System.Drawing.Point(319, 70)
        Me.c_col02.Name = "c_col02"
        Me.c_col02.Size = New System.Drawing.Size(37, 20)
        Me.c_col02.TabIndex = 98
        '
        'c_col01
        '
        Me.c_col01.BackColor = System.Drawing.Color.Red
        Me.c_col01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col01.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col01.Location = New System.Drawing.Point(319, 44)
        Me.c_col01.Name = "c_col01"
        Me.c_col01.Size = New System.Drawing.Size(37, 20)
        Me.c_col01.TabIndex = 97
        '
        'c_col00
        '
        Me.c_col00.BackColor = System.Drawing.Color.Red
        Me.c_col00.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_col00.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_col00.Location = New System.Drawing.Point(319, 18)
        Me.c_col00.Name = "c_col00"
        Me.c_col00.Size = New System.Drawing.Size(37, 20)
        Me.c_col00.TabIndex = 7
        '
        'c_info14
        '
        Me.c_info14.BackColor = System.Drawing.SystemColors.Control
        Me.c_info14.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info14.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info14.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info14.Location = New System.Drawing.Point(390, 385)
        Me.c_info14.Name = "c_info14"
        Me.c_info14.Size = New System.Drawing.Size(22, 13)
        Me.c_info14.TabIndex = 95
        Me.c_info14.Text = "A"
        '
        'c_info13
        '
        Me.c_info13.BackColor = System.Drawing.SystemColors.Control
        Me.c_info13.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info13.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info13.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info13.Location = New System.Drawing.Point(390, 359)
        Me.c_info13.Name = "c_info13"
        Me.c_info13.Size = New System.Drawing.Size(22, 13)
        Me.c_info13.TabIndex = 89
        Me.c_info13.Text = "A"
        '
        'c_info12
        '
        Me.c_info12.BackColor = System.Drawing.SystemColors.Control
        Me.c_info12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info12.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info12.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info12.Location = New System.Drawing.Point(390, 333)
        Me.c_info12.Name = "c_info12"
        Me.c_info12.Size = New System.Drawing.Size(22, 13)
        Me.c_info12.TabIndex = 83
        Me.c_info12.Text = "A"
        '
        'c_info11
        '
        Me.c_info11.BackColor = System.Drawing.SystemColors.Control
        Me.c_info11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info11.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info11.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info11.Location = New System.Drawing.Point(390, 307)
        Me.c_info11.Name = "c_info11"
        Me.c_info11.Size = New System.Drawing.Size(22, 13)
        Me.c_info11.TabIndex = 77
        Me.c_info11.Text = "A"
        '
        'c_info10
        '
        Me.c_info10.BackColor = System.Drawing.SystemColors.Control
        Me.c_info10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info10.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info10.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info10.Location = New System.Drawing.Point(390, 281)
        Me.c_info10.Name = "c_info10"
        Me.c_info10.Size = New System.Drawing.Size(22, 13)
        Me.c_info10.TabIndex = 71
        Me.c_info10.Text = "A"
        '
        'c_info09
        '
        Me.c_info09.BackColor = System.Drawing.SystemColors.Control
        Me.c_info09.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info09.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info09.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info09.Location = New System.Drawing.Point(390, 255)
        Me.c_info09.Name = "c_info09"
        Me.c_info09.Size = New System.Drawing.Size(22, 13)
        Me.c_info09.TabIndex = 65
        Me.c_info09.Text = "A"
        '
        'c_info08
        '
        Me.c_info08.BackColor = System.Drawing.SystemColors.Control
        Me.c_info08.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info08.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info08.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info08.Location = New System.Drawing.Point(390, 229)
        Me.c_info08.Name = "c_info08"
        Me.c_info08.Size = New System.Drawing.Size(22, 13)
        Me.c_info08.TabIndex = 59
        Me.c_info08.Text = "A"
        '
        'c_info07
        '
        Me.c_info07.BackColor = System.Drawing.SystemColors.Control
        Me.c_info07.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info07.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info07.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info07.Location = New System.Drawing.Point(390, 203)
        Me.c_info07.Name = "c_info07"
        Me.c_info07.Size = New System.Drawing.Size(22, 13)
        Me.c_info07.TabIndex = 53
        Me.c_info07.Text = "A"
        '
        'c_info06
        '
        Me.c_info06.BackColor = System.Drawing.SystemColors.Control
        Me.c_info06.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info06.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info06.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info06.Location = New System.Drawing.Point(390, 177)
        Me.c_info06.Name = "c_info06"
        Me.c_info06.Size = New System.Drawing.Size(22, 13)
        Me.c_info06.TabIndex = 47
        Me.c_info06.Text = "A"
        '
        'c_info05
        '
        Me.c_info05.BackColor = System.Drawing.SystemColors.Control
        Me.c_info05.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info05.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info05.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info05.Location = New System.Drawing.Point(390, 151)
        Me.c_info05.Name = "c_info05"
        Me.c_info05.Size = New System.Drawing.Size(22, 13)
        Me.c_info05.TabIndex = 41
        Me.c_info05.Text = "A"
        '
        'c_info04
        '
        Me.c_info04.BackColor = System.Drawing.SystemColors.Control
        Me.c_info04.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info04.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info04.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info04.Location = New System.Drawing.Point(390, 125)
        Me.c_info04.Name = "c_info04"
        Me.c_info04.Size = New System.Drawing.Size(22, 13)
        Me.c_info04.TabIndex = 35
        Me.c_info04.Text = "A"
        '
        'c_info03
        '
        Me.c_info03.BackColor = System.Drawing.SystemColors.Control
        Me.c_info03.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info03.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info03.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info03.Location = New System.Drawing.Point(390, 99)
        Me.c_info03.Name = "c_info03"
        Me.c_info03.Size = New System.Drawing.Size(22, 13)
        Me.c_info03.TabIndex = 29
        Me.c_info03.Text = "A"
        '
        'c_info02
        '
        Me.c_info02.BackColor = System.Drawing.SystemColors.Control
        Me.c_info02.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info02.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info02.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info02.Location = New System.Drawing.Point(390, 73)
        Me.c_info02.Name = "c_info02"
        Me.c_info02.Size = New System.Drawing.Size(22, 13)
        Me.c_info02.TabIndex = 23
        Me.c_info02.Text = "A"
        '
        'c_info01
        '
        Me.c_info01.BackColor = System.Drawing.SystemColors.Control
        Me.c_info01.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info01.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info01.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info01.Location = New System.Drawing.Point(390, 47)
        Me.c_info01.Name = "c_info01"
        Me.c_info01.Size = New System.Drawing.Size(22, 13)
        Me.c_info01.TabIndex = 17
        Me.c_info01.Text = "A"
        '
        'c_info00
        '
        Me.c_info00.BackColor = System.Drawing.SystemColors.Control
        Me.c_info00.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_info00.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_info00.ForeColor = System.Drawing.Color.Fuchsia
        Me.c_info00.Location = New System.Drawing.Point(390, 21)
        Me.c_info00.Name = "c_info00"
        Me.c_info00.Size = New System.Drawing.Size(22, 13)
        Me.c_info00.TabIndex = 11
        Me.c_info00.Text = "A"
        '
        'c_Check14
        '
        Me.c_Check14.AutoSize = True
        Me.c_Check14.Location = New System.Drawing.Point(203, 385)
        Me.c_Check14.Name = "c_Check14"
        Me.c_Check14.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check14.TabIndex = 93
        Me.c_Check14.UseVisualStyleBackColor = True
        '
        'c_Check13
        '
        Me.c_Check13.AutoSize = True
        Me.c_Check13.Location = New System.Drawing.Point(203, 359)
        Me.c_Check13.Name = "c_Check13"
        Me.c_Check13.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check13.TabIndex = 87
        Me.c_Check13.UseVisualStyleBackColor = True
        '
        'c_Check12
        '
        Me.c_Check12.AutoSize = True
        Me.c_Check12.Location = New System.Drawing.Point(203, 333)
        Me.c_Check12.Name = "c_Check12"
        Me.c_Check12.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check12.TabIndex = 81
        Me.c_Check12.UseVisualStyleBackColor = True
        '
        'c_Check11
        '
        Me.c_Check11.AutoSize = True
        Me.c_Check11.Location = New System.Drawing.Point(203, 307)
        Me.c_Check11.Name = "c_Check11"
        Me.c_Check11.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check11.TabIndex = 75
        Me.c_Check11.UseVisualStyleBackColor = True
        '
        'c_Check10
        '
        Me.c_Check10.AutoSize = True
        Me.c_Check10.Location = New System.Drawing.Point(203, 281)
        Me.c_Check10.Name = "c_Check10"
        Me.c_Check10.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check10.TabIndex = 69
        Me.c_Check10.UseVisualStyleBackColor = True
        '
        'c_Check09
        '
        Me.c_Check09.AutoSize = True
        Me.c_Check09.Location = New System.Drawing.Point(203, 255)
        Me.c_Check09.Name = "c_Check09"
        Me.c_Check09.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check09.TabIndex = 63
        Me.c_Check09.UseVisualStyleBackColor = True
        '
        'c_Check08
        '
        Me.c_Check08.AutoSize = True
        Me.c_Check08.Location = New System.Drawing.Point(203, 229)
        Me.c_Check08.Name = "c_Check08"
        Me.c_Check08.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check08.TabIndex = 57
        Me.c_Check08.UseVisualStyleBackColor = True
        '
        'c_Check07
        '
        Me.c_Check07.AutoSize = True
        Me.c_Check07.Location = New System.Drawing.Point(203, 203)
        Me.c_Check07.Name = "c_Check07"
        Me.c_Check07.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check07.TabIndex = 51
        Me.c_Check07.UseVisualStyleBackColor = True
        '
        'c_Check06
        '
        Me.c_Check06.AutoSize = True
        Me.c_Check06.Location = New System.Drawing.Point(203, 177)
        Me.c_Check06.Name = "c_Check06"
        Me.c_Check06.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check06.TabIndex = 45
        Me.c_Check06.UseVisualStyleBackColor = True
        '
        'c_Check05
        '
        Me.c_Check05.AutoSize = True
        Me.c_Check05.Location = New System.Drawing.Point(203, 151)
        Me.c_Check05.Name = "c_Check05"
        Me.c_Check05.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check05.TabIndex = 39
        Me.c_Check05.UseVisualStyleBackColor = True
        '
        'c_Check04
        '
        Me.c_Check04.AutoSize = True
        Me.c_Check04.Location = New System.Drawing.Point(203, 125)
        Me.c_Check04.Name = "c_Check04"
        Me.c_Check04.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check04.TabIndex = 33
        Me.c_Check04.UseVisualStyleBackColor = True
        '
        'c_Check03
        '
        Me.c_Check03.AutoSize = True
        Me.c_Check03.Location = New System.Drawing.Point(203, 99)
        Me.c_Check03.Name = "c_Check03"
        Me.c_Check03.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check03.TabIndex = 27
        Me.c_Check03.UseVisualStyleBackColor = True
        '
        'c_Check02
        '
        Me.c_Check02.AutoSize = True
        Me.c_Check02.Location = New System.Drawing.Point(203, 73)
        Me.c_Check02.Name = "c_Check02"
        Me.c_Check02.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check02.TabIndex = 21
        Me.c_Check02.UseVisualStyleBackColor = True
        '
        'c_Check01
        '
        Me.c_Check01.AutoSize = True
        Me.c_Check01.Location = New System.Drawing.Point(203, 47)
        Me.c_Check01.Name = "c_Check01"
        Me.c_Check01.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check01.TabIndex = MAXRIGHE
        Me.c_Check01.UseVisualStyleBackColor = True
        '
        'c_Check00
        '
        Me.c_Check00.AutoSize = True
        Me.c_Check00.Location = New System.Drawing.Point(203, 21)
        Me.c_Check00.Name = "c_Check00"
        Me.c_Check00.Size = New System.Drawing.Size(MAXRIGHE, 14)
        Me.c_Check00.TabIndex = 9
        Me.c_Check00.UseVisualStyleBackColor = True
        '
        'c_descr14
        '
        Me.c_descr14.BackColor = System.Drawing.SystemColors.Control
        Me.c_descr14.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr14.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr14.Location = New System.Drawing.Point(412, 384)
        Me.c_descr14.Multiline = True
        Me.c_descr14.Name = "c_descr14"
        Me.c_descr14.Size = New System.Drawing.Size(529, 26)
        Me.c_descr14.TabIndex = 96
        Me.c_descr14.Text = "DESCRIZIONE sddssd"
        '
        'c_valore14
        '
        Me.c_valore14.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore14.Location = New System.Drawing.Point(203, 382)
        Me.c_valore14.Name = "c_valore14"
        Me.c_valore14.Size = New System.Drawing.Size(110, 20)
        Me.c_valore14.TabIndex = 92
        Me.c_valore14.Text = "PROVA"
        '
        'c_descr13
        '
        Me.c_descr13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.c_descr13.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr13.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr13.Location = New System.Drawing.Point(412, 358)
        Me.c_descr13.Multiline = True
        Me.c_descr13.Name = "c_descr13"
        Me.c_descr13.Size = New System.Drawing.Size(529, 26)
        Me.c_descr13.TabIndex = 90
        Me.c_descr13.Text = "DESCRIZIONE sddssd"
        '
        'c_valore13
        '
        Me.c_valore13.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore13.Location = New System.Drawing.Point(203, 356)
        Me.c_valore13.Name = "c_valore13"
        Me.c_valore13.Size = New System.Drawing.Size(110, 20)
        Me.c_valore13.TabIndex = 86
        Me.c_valore13.Text = "PROVA"
        '
        'c_descr12
        '
        Me.c_descr12.BackColor = System.Drawing.SystemColors.Control
        Me.c_descr12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr12.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr12.Location = New System.Drawing.Point(412, 332)
        Me.c_descr12.Multiline = True
        Me.c_descr12.Name = "c_descr12"
        Me.c_descr12.Size = New System.Drawing.Size(529, 26)
        Me.c_descr12.TabIndex = 84
        Me.c_descr12.Text = "DESCRIZIONE sddssd"
        '
        'c_valore12
        '
        Me.c_valore12.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore12.Location = New System.Drawing.Point(203, 330)
        Me.c_valore12.Name = "c_valore12"
        Me.c_valore12.Size = New System.Drawing.Size(110, 20)
        Me.c_valore12.TabIndex = 80
        Me.c_valore12.Text = "PROVA"
        '
        'c_descr11
        '
        Me.c_descr11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.c_descr11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr11.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr11.Location = New System.Drawing.Point(412, 306)
        Me.c_descr11.Multiline = True
        Me.c_descr11.Name = "c_descr11"
        Me.c_descr11.Size = New System.Drawing.Size(529, 26)
        Me.c_descr11.TabIndex = 78
        Me.c_descr11.Text = "DESCRIZIONE sddssd"
        '
        'c_valore11
        '
        Me.c_valore11.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore11.Location = New System.Drawing.Point(203, 304)
        Me.c_valore11.Name = "c_valore11"
        Me.c_valore11.Size = New System.Drawing.Size(110, 20)
        Me.c_valore11.TabIndex = 74
        Me.c_valore11.Text = "PROVA"
        '
        'c_descr10
        '
        Me.c_descr10.BackColor = System.Drawing.SystemColors.Control
        Me.c_descr10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr10.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr10.Location = New System.Drawing.Point(412, 280)
        Me.c_descr10.Multiline = True
        Me.c_descr10.Name = "c_descr10"
        Me.c_descr10.Size = New System.Drawing.Size(529, 26)
        Me.c_descr10.TabIndex = 72
        Me.c_descr10.Text = "DESCRIZIONE sddssd"
        '
        'c_valore10
        '
        Me.c_valore10.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore10.Location = New System.Drawing.Point(203, 278)
        Me.c_valore10.Name = "c_valore10"
        Me.c_valore10.Size = New System.Drawing.Size(110, 20)
        Me.c_valore10.TabIndex = 68
        Me.c_valore10.Text = "PROVA"
        '
        'c_descr09
        '
        Me.c_descr09.BackColor = System.Drawing.SystemColors.ControlLight
        Me.c_descr09.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr09.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr09.Location = New System.Drawing.Point(412, 254)
        Me.c_descr09.Multiline = True
        Me.c_descr09.Name = "c_descr09"
        Me.c_descr09.Size = New System.Drawing.Size(529, 26)
        Me.c_descr09.TabIndex = 66
        Me.c_descr09.Text = "DESCRIZIONE sddssd"
        '
        'c_valore09
        '
        Me.c_valore09.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore09.Location = New System.Drawing.Point(203, 252)
        Me.c_valore09.Name = "c_valore09"
        Me.c_valore09.Size = New System.Drawing.Size(110, 20)
        Me.c_valore09.TabIndex = 62
        Me.c_valore09.Text = "PROVA"
        '
        'c_descr08
        '
        Me.c_descr08.BackColor = System.Drawing.SystemColors.Control
        Me.c_descr08.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr08.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr08.Location = New System.Drawing.Point(412, 228)
        Me.c_descr08.Multiline = True
        Me.c_descr08.Name = "c_descr08"
        Me.c_descr08.Size = New System.Drawing.Size(529, 26)
        Me.c_descr08.TabIndex = 60
        Me.c_descr08.Text = "DESCRIZIONE sddssd"
        '
        'c_valore08
        '
        Me.c_valore08.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore08.Location = New System.Drawing.Point(203, 226)
        Me.c_valore08.Name = "c_valore08"
        Me.c_valore08.Size = New System.Drawing.Size(110, 20)
        Me.c_valore08.TabIndex = 56
        Me.c_valore08.Text = "PROVA"
        '
        'c_descr07
        '
        Me.c_descr07.BackColor = System.Drawing.SystemColors.ControlLight
        Me.c_descr07.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr07.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr07.Location = New System.Drawing.Point(412, 202)
        Me.c_descr07.Multiline = True
        Me.c_descr07.Name = "c_descr07"
        Me.c_descr07.Size = New System.Drawing.Size(529, 26)
        Me.c_descr07.TabIndex = 54
        Me.c_descr07.Text = "DESCRIZIONE sddssd"
        '
        'c_valore07
        '
        Me.c_valore07.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore07.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_valore07.Location = New System.Drawing.Point(203, 200)
        Me.c_valore07.Name = "c_valore07"
        Me.c_valore07.Size = New System.Drawing.Size(110, 20)
        Me.c_valore07.TabIndex = 50
        Me.c_valore07.Text = "PROVA"
        '
        'c_descr06
        '
        Me.c_descr06.BackColor = System.Drawing.SystemColors.Control
        Me.c_descr06.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr06.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr06.Location = New System.Drawing.Point(412, 176)
        Me.c_descr06.Multiline = True
        Me.c_descr06.Name = "c_descr06"
        Me.c_descr06.Size = New System.Drawing.Size(529, 26)
        Me.c_descr06.TabIndex = 48
        Me.c_descr06.Text = "DESCRIZIONE sddssd"
        '
        'c_valore06
        '
        Me.c_valore06.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore06.Location = New System.Drawing.Point(203, 174)
        Me.c_valore06.Name = "c_valore06"
        Me.c_valore06.Size = New System.Drawing.Size(110, 20)
        Me.c_valore06.TabIndex = 44
        Me.c_valore06.Text = "PROVA"
        '
        'c_descr05
        '
        Me.c_descr05.BackColor = System.Drawing.SystemColors.ControlLight
        Me.c_descr05.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr05.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr05.Location = New System.Drawing.Point(412, 150)
        Me.c_descr05.Multiline = True
        Me.c_descr05.Name = "c_descr05"
        Me.c_descr05.Size = New System.Drawing.Size(529, 26)
        Me.c_descr05.TabIndex = 42
        Me.c_descr05.Text = "DESCRIZIONE sddssd"
        '
        'c_valore05
        '
        Me.c_valore05.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore05.Location = New System.Drawing.Point(203, 148)
        Me.c_valore05.Name = "c_valore05"
        Me.c_valore05.Size = New System.Drawing.Size(110, 20)
        Me.c_valore05.TabIndex = 38
        Me.c_valore05.Text = "PROVA"
        '
        'c_descr04
        '
        Me.c_descr04.BackColor = System.Drawing.SystemColors.Control
        Me.c_descr04.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr04.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr04.Location = New System.Drawing.Point(412, 124)
        Me.c_descr04.Multiline = True
        Me.c_descr04.Name = "c_descr04"
        Me.c_descr04.Size = New System.Drawing.Size(529, 26)
        Me.c_descr04.TabIndex = 36
        Me.c_descr04.Text = "DESCRIZIONE sddssd"
        '
        'c_valore04
        '
        Me.c_valore04.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore04.Location = New System.Drawing.Point(203, 122)
        Me.c_valore04.Name = "c_valore04"
        Me.c_valore04.Size = New System.Drawing.Size(110, 20)
        Me.c_valore04.TabIndex = 32
        Me.c_valore04.Text = "PROVA"
        '
        'c_descr03
        '
        Me.c_descr03.BackColor = System.Drawing.SystemColors.ControlLight
        Me.c_descr03.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr03.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr03.Location = New System.Drawing.Point(412, 98)
        Me.c_descr03.Multiline = True
        Me.c_descr03.Name = "c_descr03"
        Me.c_descr03.Size = New System.Drawing.Size(529, 26)
        Me.c_descr03.TabIndex = 30
        Me.c_descr03.Text = "DESCRIZIONE sddssd"
        '
        'c_valore03
        '
        Me.c_valore03.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore03.Location = New System.Drawing.Point(203, 96)
        Me.c_valore03.Name = "c_valore03"
        Me.c_valore03.Size = New System.Drawing.Size(110, 20)
        Me.c_valore03.TabIndex = 26
        Me.c_valore03.Text = "PROVA"
        '
        'c_descr02
        '
        Me.c_descr02.BackColor = System.Drawing.SystemColors.Control
        Me.c_descr02.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr02.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr02.Location = New System.Drawing.Point(412, 72)
        Me.c_descr02.Multiline = True
        Me.c_descr02.Name = "c_descr02"
        Me.c_descr02.Size = New System.Drawing.Size(529, 26)
        Me.c_descr02.TabIndex = 24
        Me.c_descr02.Text = "DESCRIZIONE sddssd"
        '
        'c_valore02
        '
        Me.c_valore02.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore02.Location = New System.Drawing.Point(203, 70)
        Me.c_valore02.Name = "c_valore02"
        Me.c_valore02.Size = New System.Drawing.Size(110, 20)
        Me.c_valore02.TabIndex = 20
        Me.c_valore02.Text = "PROVA"
        '
        'c_descr01
        '
        Me.c_descr01.BackColor = System.Drawing.SystemColors.ControlLight
        Me.c_descr01.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr01.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr01.Location = New System.Drawing.Point(412, 46)
        Me.c_descr01.Multiline = True
        Me.c_descr01.Name = "c_descr01"
        Me.c_descr01.Size = New System.Drawing.Size(529, 26)
        Me.c_descr01.TabIndex = 18
        Me.c_descr01.Text = "DESCRIZIONE sddssd"
        '
        'c_valore01
        '
        Me.c_valore01.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore01.Location = New System.Drawing.Point(203, 44)
        Me.c_valore01.Name = "c_valore01"
        Me.c_valore01.Size = New System.Drawing.Size(110, 20)
        Me.c_valore01.TabIndex = 14
        Me.c_valore01.Text = "PROVA"
        '
        'c_descr00
        '
        Me.c_descr00.BackColor = System.Drawing.SystemColors.Control
        Me.c_descr00.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_descr00.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_descr00.Location = New System.Drawing.Point(412, 21)
        Me.c_descr00.Multiline = True
        Me.c_descr00.Name = "c_descr00"
        Me.c_descr00.Size = New System.Drawing.Size(529, 30)
        Me.c_descr00.TabIndex = 12
        Me.c_descr00.Text = "A234567890B234567890C234567890D234567890E234567890F234567890G234567890   G234567" & _
    "890 G234567890  G234567890 G234567890 G234567890"
        '
        'c_valore00
        '
        Me.c_valore00.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.c_valore00.Location = New System.Drawing.Point(203, 18)
        Me.c_valore00.Name = "c_valore00"
        Me.c_valore00.Size = New System.Drawing.Size(110, 20)
        Me.c_valore00.TabIndex = 8
        Me.c_valore00.Text = "PROVA"
        '
        'c_scroollbar
        '
        Me.c_scroollbar.LargeChange = 11
        Me.c_scroollbar.Location = New System.Drawing.Point(944, 18)
        Me.c_scroollbar.Name = "c_scroollbar"
        Me.c_scroollbar.Size = New System.Drawing.Size(18, 384)
        Me.c_scroollbar.SmallChange = 11
        Me.c_scroollbar.TabIndex = 3
        '
        'menu_c
        '
        Me.menu_c.Dock = System.Windows.Forms.DockStyle.Left
        Me.menu_c.HideSelection = False
        Me.menu_c.Location = New System.Drawing.Point(0, 0)
        Me.menu_c.Name = "menu_c"
        Me.menu_c.Size = New System.Drawing.Size(178, 408)
        Me.menu_c.TabIndex = 0
        '
        'c_indice05
        '
        Me.c_indice05.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice05.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice05.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice05.Location = New System.Drawing.Point(186, 151)
        Me.c_indice05.Name = "c_indice05"
        Me.c_indice05.Size = New System.Drawing.Size(23, 13)
        Me.c_indice05.TabIndex = 37
        Me.c_indice05.Text = "12"
        '
        'c_indice04
        '
        Me.c_indice04.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice04.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice04.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice04.Location = New System.Drawing.Point(186, 125)
        Me.c_indice04.Name = "c_indice04"
        Me.c_indice04.Size = New System.Drawing.Size(23, 13)
        Me.c_indice04.TabIndex = 31
        Me.c_indice04.Text = "12"
        '
        'c_indice03
        '
        Me.c_indice03.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice03.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice03.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice03.Location = New System.Drawing.Point(186, 99)
        Me.c_indice03.Name = "c_indice03"
        Me.c_indice03.Size = New System.Drawing.Size(23, 13)
        Me.c_indice03.TabIndex = 25
        Me.c_indice03.Text = "12"
        '
        'c_indice02
        '
        Me.c_indice02.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice02.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice02.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice02.Location = New System.Drawing.Point(186, 73)
        Me.c_indice02.Name = "c_indice02"
        Me.c_indice02.Size = New System.Drawing.Size(23, 13)
        Me.c_indice02.TabIndex = 19
        Me.c_indice02.Text = "12"
        '
        'c_indice01
        '
        Me.c_indice01.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice01.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice01.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice01.Location = New System.Drawing.Point(186, 47)
        Me.c_indice01.Name = "c_indice01"
        Me.c_indice01.Size = New System.Drawing.Size(23, 13)
        Me.c_indice01.TabIndex = 13
        Me.c_indice01.Text = "12"
        '
        'c_indice00
        '
        Me.c_indice00.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice00.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice00.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice00.Location = New System.Drawing.Point(186, 21)
        Me.c_indice00.Name = "c_indice00"
        Me.c_indice00.Size = New System.Drawing.Size(23, 13)
        Me.c_indice00.TabIndex = 4
        Me.c_indice00.Text = "0"
        '
        'c_indice14
        '
        Me.c_indice14.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice14.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice14.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice14.Location = New System.Drawing.Point(186, 385)
        Me.c_indice14.Name = "c_indice14"
        Me.c_indice14.Size = New System.Drawing.Size(23, 13)
        Me.c_indice14.TabIndex = 91
        Me.c_indice14.Text = "12"
        '
        'c_indice13
        '
        Me.c_indice13.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice13.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice13.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice13.Location = New System.Drawing.Point(186, 359)
        Me.c_indice13.Name = "c_indice13"
        Me.c_indice13.Size = New System.Drawing.Size(23, 13)
        Me.c_indice13.TabIndex = 85
        Me.c_indice13.Text = "12"
        '
        'c_indice12
        '
        Me.c_indice12.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice12.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice12.Location = New System.Drawing.Point(186, 333)
        Me.c_indice12.Name = "c_indice12"
        Me.c_indice12.Size = New System.Drawing.Size(23, 13)
        Me.c_indice12.TabIndex = 79
        Me.c_indice12.Text = "12"
        '
        'c_indice11
        '
        Me.c_indice11.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice11.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice11.Location = New System.Drawing.Point(186, 307)
        Me.c_indice11.Name = "c_indice11"
        Me.c_indice11.Size = New System.Drawing.Size(23, 13)
        Me.c_indice11.TabIndex = 73
        Me.c_indice11.Text = "12"
        '
        'c_indice10
        '
        Me.c_indice10.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice10.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice10.Location = New System.Drawing.Point(186, 281)
        Me.c_indice10.Name = "c_indice10"
        Me.c_indice10.Size = New System.Drawing.Size(23, 13)
        Me.c_indice10.TabIndex = 67
        Me.c_indice10.Text = "12"
        '
        'c_indice09
        '
        Me.c_indice09.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice09.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice09.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice09.Location = New System.Drawing.Point(186, 255)
        Me.c_indice09.Name = "c_indice09"
        Me.c_indice09.Size = New System.Drawing.Size(23, 13)
        Me.c_indice09.TabIndex = 61
        Me.c_indice09.Text = "12"
        '
        'c_indice08
        '
        Me.c_indice08.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice08.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice08.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice08.Location = New System.Drawing.Point(186, 229)
        Me.c_indice08.Name = "c_indice08"
        Me.c_indice08.Size = New System.Drawing.Size(23, 13)
        Me.c_indice08.TabIndex = 55
        Me.c_indice08.Text = "12"
        '
        'c_indice07
        '
        Me.c_indice07.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice07.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice07.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice07.Location = New System.Drawing.Point(186, 203)
        Me.c_indice07.Name = "c_indice07"
        Me.c_indice07.Size = New System.Drawing.Size(23, 13)
        Me.c_indice07.TabIndex = 49
        Me.c_indice07.Text = "12"
        '
        'c_indice06
        '
        Me.c_indice06.BackColor = System.Drawing.SystemColors.Control
        Me.c_indice06.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.c_indice06.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_indice06.Location = New System.Drawing.Point(186, 177)
        Me.c_indice06.Name = "c_indice06"
        Me.c_indice06.Size = New System.Drawing.Size(23, 13)
        Me.c_indice06.TabIndex = 43
        Me.c_indice06.Text = "12"
        '
        'accetta_c
        '
        Me.accetta_c.Location = New System.Drawing.Point(3, 419)
        Me.accetta_c.Name = "accetta_c"
        Me.accetta_c.Size = New System.Drawing.Size(109, 32)
        Me.accetta_c.TabIndex = 2
        Me.accetta_c.Text = "Accetta e esci"
        Me.accetta_c.UseVisualStyleBackColor = True
        '
        'annulla_c
        '
        Me.annulla_c.Location = New System.Drawing.Point(118, 419)
        Me.annulla_c.Name = "annulla_c"
        Me.annulla_c.Size = New System.Drawing.Size(109, 32)
        Me.annulla_c.TabIndex = 3
        Me.annulla_c.Text = "Annulla"
        Me.annulla_c.UseVisualStyleBackColor = True
        '
        'salva_c
        '
        Me.salva_c.AutoSize = True
        Me.salva_c.Checked = True
        Me.salva_c.CheckState = System.Windows.Forms.CheckState.Checked
        Me.salva_c.Location = New System.Drawing.Point(9, 463)
        Me.salva_c.Name = "salva_c"
        Me.salva_c.Size = New System.Drawing.Size(660, 17)
        Me.salva_c.TabIndex = 4
        Me.salva_c.Text = "SALVA IN CUSTOM PER I NUOVI LAVORI E PER I NUOVI OGGETTI DEL LAVORO CORRENTE PREM" & _
    "ENDO ""ACCETTA E ESCI"""
        Me.salva_c.UseVisualStyleBackColor = True
        '
        'reimposta_c
        '
        Me.reimposta_c.Location = New System.Drawing.Point(860, 420)
        Me.reimposta_c.Name = "reimposta_c"
        Me.reimposta_c.Size = New System.Drawing.Size(109, 32)
        Me.reimposta_c.TabIndex = 5
        Me.reimposta_c.Text = "Reimposta"
        Me.reimposta_c.UseVisualStyleBackColor = True
        '
        'simboli_c
        '
        Me.simboli_c.BackColor = System.Drawing.SystemColors.Control
        Me.simboli_c.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.simboli_c.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.simboli_c.Location = New System.Drawing.Point(238, 422)
        Me.simboli_c.Multiline = True
        Me.simboli_c.Name = "simboli_c"
        Me.simboli_c.Size = New System.Drawing.Size(616, 28)
        Me.simboli_c.TabIndex = 73
        Me.simboli_c.Text = "SIMBOLI"
        '
        'finPar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.simboli_c)
        Me.Controls.Add(Me.reimposta_c)
        Me.Controls.Add(Me.salva_c)
        Me.Controls.Add(Me.annulla_c)
        Me.Controls.Add(Me.accetta_c)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "finPar"
        Me.Size = New System.Drawing.Size(973, 489)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.cb_00 = New System.Windows.Forms.CheckBox()
        Me.cb_01 = New System.Windows.Forms.CheckBox()
        Me.cb_02 = New System.Windows.Forms.CheckBox()
        Me.cb_03 = New System.Windows.Forms.CheckBox()
        Me.cb_07 = New System.Windows.Forms.CheckBox()
        Me.cb_11 = New System.Windows.Forms.CheckBox()
        Me.cb_05 = New System.Windows.Forms.CheckBox()
        Me.cb_04 = New System.Windows.Forms.CheckBox()
        Me.cb_16 = New System.Windows.Forms.CheckBox()
        Me.cb_15 = New System.Windows.Forms.CheckBox()
        Me.cb_08 = New System.Windows.Forms.CheckBox()
        Me.cb_06 = New System.Windows.Forms.CheckBox()
        Me.cb_dg = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cb_33 = New System.Windows.Forms.CheckBox()
        Me.lb_cb_33 = New System.Windows.Forms.Label()
        Me.cb_32 = New System.Windows.Forms.CheckBox()
        Me.lb_cb_32 = New System.Windows.Forms.Label()
        Me.cb_31 = New System.Windows.Forms.CheckBox()
        Me.lb_cb_31 = New System.Windows.Forms.Label()
        Me.cb_30 = New System.Windows.Forms.CheckBox()
        Me.lb_cb_30 = New System.Windows.Forms.Label()
        Me.cb_09 = New System.Windows.Forms.CheckBox()
        Me.lb_cb_09 = New System.Windows.Forms.Label()
        Me.cb_10 = New System.Windows.Forms.CheckBox()
        Me.lb_cb_10 = New System.Windows.Forms.Label()
        Me.cb_14 = New System.Windows.Forms.CheckBox()
        Me.lb_cb_14 = New System.Windows.Forms.Label()
        Me.cb_13 = New System.Windows.Forms.CheckBox()
        Me.lb_cb_13 = New System.Windows.Forms.Label()
        Me.cb_12 = New System.Windows.Forms.CheckBox()
        Me.lb_cb_12 = New System.Windows.Forms.Label()
        Me.cb_29 = New System.Windows.Forms.CheckBox()
        Me.cb_28 = New System.Windows.Forms.CheckBox()
        Me.cb_27 = New System.Windows.Forms.CheckBox()
        Me.lb_cb_06 = New System.Windows.Forms.Label()
        Me.cb_26 = New System.Windows.Forms.CheckBox()
        Me.cb_25 = New System.Windows.Forms.CheckBox()
        Me.cb_24 = New System.Windows.Forms.CheckBox()
        Me.cb_23 = New System.Windows.Forms.CheckBox()
        Me.lb_cb_07 = New System.Windows.Forms.Label()
        Me.cb_22 = New System.Windows.Forms.CheckBox()
        Me.cb_21 = New System.Windows.Forms.CheckBox()
        Me.cb_20 = New System.Windows.Forms.CheckBox()
        Me.cb_19 = New System.Windows.Forms.CheckBox()
        Me.cb_18 = New System.Windows.Forms.CheckBox()
        Me.cb_17 = New System.Windows.Forms.CheckBox()
        Me.cb_in = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lb_cb_29 = New System.Windows.Forms.Label()
        Me.lb_cb_28 = New System.Windows.Forms.Label()
        Me.lb_cb_27 = New System.Windows.Forms.Label()
        Me.lb_cb_26 = New System.Windows.Forms.Label()
        Me.lb_cb_25 = New System.Windows.Forms.Label()
        Me.lb_cb_24 = New System.Windows.Forms.Label()
        Me.lb_cb_23 = New System.Windows.Forms.Label()
        Me.lb_cb_22 = New System.Windows.Forms.Label()
        Me.lb_cb_21 = New System.Windows.Forms.Label()
        Me.lb_cb_20 = New System.Windows.Forms.Label()
        Me.lb_cb_19 = New System.Windows.Forms.Label()
        Me.lb_cb_18 = New System.Windows.Forms.Label()
        Me.lb_cb_17 = New System.Windows.Forms.Label()
        Me.lb_cb_16 = New System.Windows.Forms.Label()
        Me.lb_cb_15 = New System.Windows.Forms.Label()
        Me.lb_cb_11 = New System.Windows.Forms.Label()
        Me.lb_cb_05 = New System.Windows.Forms.Label()
        Me.lb_cb_04 = New System.Windows.Forms.Label()
        Me.lb_cb_03 = New System.Windows.Forms.Label()
        Me.lb_cb_02 = New System.Windows.Forms.Label()
        Me.lb_cb_01 = New System.Windows.Forms.Label()
        Me.lb_cb_dg = New System.Windows.Forms.Label()
        Me.lb_cb_08 = New System.Windows.Forms.Label()
        Me.RTB_2 = New System.Windows.Forms.RichTextBox()
        Me.btn_plinti_annulla = New System.Windows.Forms.Button()
        Me.bt_vis = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.RTB_1 = New System.Windows.Forms.RichTextBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Nud = New System.Windows.Forms.NumericUpDown()
        Me.Nud_lb = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.p_rld = New System.Windows.Forms.Panel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.Nud, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cb_00
        '
        Me.cb_00.AutoSize = True
        Me.cb_00.Location = New System.Drawing.Point(17, 3)
        Me.cb_00.Name = "cb_00"
        Me.cb_00.Size = New System.Drawing.Size(74, 18)
        Me.cb_00.TabIndex = 0
        Me.cb_00.Text = "Premessa"
        Me.cb_00.UseVisualStyleBackColor = True
        '
        'cb_01
        '
        Me.cb_01.AutoSize = True
        Me.cb_01.Location = New System.Drawing.Point(17, 54)
        Me.cb_01.Name = "cb_01"
        Me.cb_01.Size = New System.Drawing.Size(193, 18)
        Me.cb_01.TabIndex = 1
        Me.cb_01.Text = "Struttura in c.a. tinteggiata-esterna"
        Me.cb_01.UseVisualStyleBackColor = True
        '
        'cb_02
        '
        Me.cb_02.AutoSize = True
        Me.cb_02.Location = New System.Drawing.Point(17, 71)
        Me.cb_02.Name = "cb_02"
        Me.cb_02.Size = New System.Drawing.Size(189, 18)
        Me.cb_02.TabIndex = 2
        Me.cb_02.Text = "Struttura in c.a. tinteggiata-interna"
        Me.cb_02.UseVisualStyleBackColor = True
        '
        'cb_03
        '
        Me.cb_03.AutoSize = True
        Me.cb_03.Location = New System.Drawing.Point(17, 88)
        Me.cb_03.Name = "cb_03"
        Me.cb_03.Size = New System.Drawing.Size(159, 18)
        Me.cb_03.TabIndex = 3
        Me.cb_03.Text = "Struttura in c.a. faccia vista"
        Me.cb_03.UseVisualStyleBackColor = True
        '
        'cb_07
        '
        Me.cb_07.AutoSize = True
        Me.cb_07.Location = New System.Drawing.Point(17, 156)
        Me.cb_07.Name = "cb_07"
        Me.cb_07.Size = New System.Drawing.Size(153, 18)
        Me.cb_07.TabIndex = 7
        Me.cb_07.Text = "Struttura in c.a. fondazioni"
        Me.cb_07.UseVisualStyleBackColor = True
        '
        'cb_11
        '
        Me.cb_11.AutoSize = True
        Me.cb_11.Location = New System.Drawing.Point(17, 224)
        Me.cb_11.Name = "cb_11"
        Me.cb_11.Size = New System.Drawing.Size(229, 18)
        Me.cb_11.TabIndex = 6
        Me.cb_11.Text = "Struttura in acciaio zincato lasciata a vista"
        Me.cb_11.UseVisualStyleBackColor = True
        '
        'cb_05
        '
        Me.cb_05.AutoSize = True
        Me.cb_05.Location = New System.Drawing.Point(17, 122)
        Me.cb_05.Name = "cb_05"
        Me.cb_05.Size = New System.Drawing.Size(182, 18)
        Me.cb_05.TabIndex = 5
        Me.cb_05.Text = "Struttura in c.a. rivestita-esterna"
        Me.cb_05.UseVisualStyleBackColor = True
        '
        'cb_04
        '
        Me.cb_04.AutoSize = True
        Me.cb_04.Location = New System.Drawing.Point(17, 105)
        Me.cb_04.Name = "cb_04"
        Me.cb_04.Size = New System.Drawing.Size(178, 18)
        Me.cb_04.TabIndex = 4
        Me.cb_04.Text = "Struttura in c.a. rivestita-interna"
        Me.cb_04.UseVisualStyleBackColor = True
        '
        'cb_16
        '
        Me.cb_16.AutoSize = True
        Me.cb_16.Location = New System.Drawing.Point(17, 309)
        Me.cb_16.Name = "cb_16"
        Me.cb_16.Size = New System.Drawing.Size(98, 18)
        Me.cb_16.TabIndex = 11
        Me.cb_16.Text = "Struttura c.a.p."
        Me.cb_16.UseVisualStyleBackColor = True
        '
        'cb_15
        '
        Me.cb_15.AutoSize = True
        Me.cb_15.Location = New System.Drawing.Point(17, 292)
        Me.cb_15.Name = "cb_15"
        Me.cb_15.Size = New System.Drawing.Size(153, 18)
        Me.cb_15.TabIndex = 10
        Me.cb_15.Text = "Struttura in legno lamellare"
        Me.cb_15.UseVisualStyleBackColor = True
        '
        'cb_08
        '
        Me.cb_08.AutoSize = True
        Me.cb_08.Location = New System.Drawing.Point(17, 173)
        Me.cb_08.Name = "cb_08"
        Me.cb_08.Size = New System.Drawing.Size(191, 18)
        Me.cb_08.TabIndex = 9
        Me.cb_08.Text = "Struttura in c.a. fondazione su pali"
        Me.cb_08.UseVisualStyleBackColor = True
        '
        'cb_06
        '
        Me.cb_06.AutoSize = True
        Me.cb_06.Location = New System.Drawing.Point(17, 139)
        Me.cb_06.Name = "cb_06"
        Me.cb_06.Size = New System.Drawing.Size(191, 18)
        Me.cb_06.TabIndex = 8
        Me.cb_06.Text = "Struttura in c.a. parete controterra"
        Me.cb_06.UseVisualStyleBackColor = True
        '
        'cb_dg
        '
        Me.cb_dg.AutoSize = True
        Me.cb_dg.Location = New System.Drawing.Point(17, 37)
        Me.cb_dg.Name = "cb_dg"
        Me.cb_dg.Size = New System.Drawing.Size(85, 18)
        Me.cb_dg.TabIndex = 12
        Me.cb_dg.Text = "Dati generali"
        Me.cb_dg.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.cb_33)
        Me.Panel1.Controls.Add(Me.lb_cb_33)
        Me.Panel1.Controls.Add(Me.cb_32)
        Me.Panel1.Controls.Add(Me.lb_cb_32)
        Me.Panel1.Controls.Add(Me.cb_31)
        Me.Panel1.Controls.Add(Me.lb_cb_31)
        Me.Panel1.Controls.Add(Me.cb_30)
        Me.Panel1.Controls.Add(Me.lb_cb_30)
        Me.Panel1.Controls.Add(Me.cb_09)
        Me.Panel1.Controls.Add(Me.lb_cb_09)
        Me.Panel1.Controls.Add(Me.cb_10)
        Me.Panel1.Controls.Add(Me.lb_cb_10)
        Me.Panel1.Controls.Add(Me.cb_14)
        Me.Panel1.Controls.Add(Me.lb_cb_14)
        Me.Panel1.Controls.Add(Me.cb_13)
        Me.Panel1.Controls.Add(Me.lb_cb_13)
        Me.Panel1.Controls.Add(Me.cb_12)
        Me.Panel1.Controls.Add(Me.lb_cb_12)
        Me.Panel1.Controls.Add(Me.cb_29)
        Me.Panel1.Controls.Add(Me.cb_28)
        Me.Panel1.Controls.Add(Me.cb_06)
        Me.Panel1.Controls.Add(Me.cb_27)
        Me.Panel1.Controls.Add(Me.lb_cb_06)
        Me.Panel1.Controls.Add(Me.cb_26)
        Me.Panel1.Controls.Add(Me.cb_25)
        Me.Panel1.Controls.Add(Me.cb_24)
        Me.Panel1.Controls.Add(Me.cb_07)
        Me.Panel1.Controls.Add(Me.cb_23)
        Me.Panel1.Controls.Add(Me.lb_cb_07)
        Me.Panel1.Controls.Add(Me.cb_22)
        Me.Panel1.Controls.Add(Me.cb_08)
        Me.Panel1.Controls.Add(Me.cb_21)
        Me.Panel1.Controls.Add(Me.cb_20)
        Me.Panel1.Controls.Add(Me.cb_19)
        Me.Panel1.Controls.Add(Me.cb_18)
        Me.Panel1.Controls.Add(Me.cb_17)
        Me.Panel1.Controls.Add(Me.cb_in)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.cb_00)
        Me.Panel1.Controls.Add(Me.cb_dg)
        Me.Panel1.Controls.Add(Me.cb_01)
        Me.Panel1.Controls.Add(Me.cb_16)
        Me.Panel1.Controls.Add(Me.cb_02)
        Me.Panel1.Controls.Add(Me.cb_15)
        Me.Panel1.Controls.Add(Me.cb_03)
        Me.Panel1.Controls.Add(Me.cb_04)
        Me.Panel1.Controls.Add(Me.cb_05)
        Me.Panel1.Controls.Add(Me.cb_11)
        Me.Panel1.Controls.Add(Me.lb_cb_29)
        Me.Panel1.Controls.Add(Me.lb_cb_28)
        Me.Panel1.Controls.Add(Me.lb_cb_27)
        Me.Panel1.Controls.Add(Me.lb_cb_26)
        Me.Panel1.Controls.Add(Me.lb_cb_25)
        Me.Panel1.Controls.Add(Me.lb_cb_24)
        Me.Panel1.Controls.Add(Me.lb_cb_23)
        Me.Panel1.Controls.Add(Me.lb_cb_22)
        Me.Panel1.Controls.Add(Me.lb_cb_21)
        Me.Panel1.Controls.Add(Me.lb_cb_20)
        Me.Panel1.Controls.Add(Me.lb_cb_19)
        Me.Panel1.Controls.Add(Me.lb_cb_18)
        Me.Panel1.Controls.Add(Me.lb_cb_17)
        Me.Panel1.Controls.Add(Me.lb_cb_16)
        Me.Panel1.Controls.Add(Me.lb_cb_15)
        Me.Panel1.Controls.Add(Me.lb_cb_11)
        Me.Panel1.Controls.Add(Me.lb_cb_05)
        Me.Panel1.Controls.Add(Me.lb_cb_04)
        Me.Panel1.Controls.Add(Me.lb_cb_03)
        Me.Panel1.Controls.Add(Me.lb_cb_02)
        Me.Panel1.Controls.Add(Me.lb_cb_01)
        Me.Panel1.Controls.Add(Me.lb_cb_dg)
        Me.Panel1.Controls.Add(Me.lb_cb_08)
        Me.Panel1.Location = New System.Drawing.Point(4, 75)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(243, 621)
        Me.Panel1.TabIndex = 13
        '
        'cb_33
        '
        Me.cb_33.AutoSize = True
        Me.cb_33.Location = New System.Drawing.Point(17, 598)
        Me.cb_33.Name = "cb_33"
        Me.cb_33.Size = New System.Drawing.Size(154, 18)
        Me.cb_33.TabIndex = 172
        Me.cb_33.Text = "(Geo) Tiranti di ancoraggio"
        Me.cb_33.UseVisualStyleBackColor = True
        '
        'lb_cb_33
        '
        Me.lb_cb_33.Location = New System.Drawing.Point(-1, 598)
        Me.lb_cb_33.Name = "lb_cb_33"
        Me.lb_cb_33.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_33.TabIndex = 173
        Me.lb_cb_33.Text = "-"
        Me.lb_cb_33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cb_32
        '
        Me.cb_32.AutoSize = True
        Me.cb_32.Location = New System.Drawing.Point(17, 581)
        Me.cb_32.Name = "cb_32"
        Me.cb_32.Size = New System.Drawing.Size(204, 18)
        Me.cb_32.TabIndex = 170
        Me.cb_32.Text = "(Geo) Muri e opere di sostegno in cls" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cb_32.UseVisualStyleBackColor = True
        '
        'lb_cb_32
        '
        Me.lb_cb_32.Location = New System.Drawing.Point(-1, 581)
        Me.lb_cb_32.Name = "lb_cb_32"
        Me.lb_cb_32.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_32.TabIndex = 171
        Me.lb_cb_32.Text = "-"
        Me.lb_cb_32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cb_31
        '
        Me.cb_31.AutoSize = True
        Me.cb_31.Location = New System.Drawing.Point(17, 564)
        Me.cb_31.Name = "cb_31"
        Me.cb_31.Size = New System.Drawing.Size(184, 18)
        Me.cb_31.TabIndex = 168
        Me.cb_31.Text = "(Geo) Paratie di pali in cls armato"
        Me.cb_31.UseVisualStyleBackColor = True
        '
        'lb_cb_31
        '
        Me.lb_cb_31.Location = New System.Drawing.Point(-1, 564)
        Me.lb_cb_31.Name = "lb_cb_31"
        Me.lb_cb_31.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_31.TabIndex = 169
        Me.lb_cb_31.Text = "-"
        Me.lb_cb_31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cb_30
        '
        Me.cb_30.AutoSize = True
        Me.cb_30.Location = New System.Drawing.Point(17, 547)
        Me.cb_30.Name = "cb_30"
        Me.cb_30.Size = New System.Drawing.Size(210, 18)
        Me.cb_30.TabIndex = 166
        Me.cb_30.Text = "(Geo) Paratie di micropali in cls armato"
        Me.cb_30.UseVisualStyleBackColor = True
        '
        'lb_cb_30
        '
        Me.lb_cb_30.Location = New System.Drawing.Point(-1, 547)
        Me.lb_cb_30.Name = "lb_cb_30"
        Me.lb_cb_30.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_30.TabIndex = 167
        Me.lb_cb_30.Text = "-"
        Me.lb_cb_30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cb_09
        '
        Me.cb_09.AutoSize = True
        Me.cb_09.Location = New System.Drawing.Point(17, 190)
        Me.cb_09.Name = "cb_09"
        Me.cb_09.Size = New System.Drawing.Size(211, 18)
        Me.cb_09.TabIndex = 162
        Me.cb_09.Text = "Struttura in c.a. fondaz. con bicchiere "
        Me.cb_09.UseVisualStyleBackColor = True
        '
        'lb_cb_09
        '
        Me.lb_cb_09.Location = New System.Drawing.Point(-1, 191)
        Me.lb_cb_09.Name = "lb_cb_09"
        Me.lb_cb_09.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_09.TabIndex = 164
        Me.lb_cb_09.Text = "-"
        Me.lb_cb_09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cb_10
        '
        Me.cb_10.AutoSize = True
        Me.cb_10.Location = New System.Drawing.Point(17, 207)
        Me.cb_10.Name = "cb_10"
        Me.cb_10.Size = New System.Drawing.Size(207, 18)
        Me.cb_10.TabIndex = 163
        Me.cb_10.Text = "Struttura in acciaio plinto con tirafondi"
        Me.cb_10.UseVisualStyleBackColor = True
        '
        'lb_cb_10
        '
        Me.lb_cb_10.Location = New System.Drawing.Point(-1, 208)
        Me.lb_cb_10.Name = "lb_cb_10"
        Me.lb_cb_10.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_10.TabIndex = 165
        Me.lb_cb_10.Text = "-"
        Me.lb_cb_10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cb_14
        '
        Me.cb_14.AutoSize = True
        Me.cb_14.Location = New System.Drawing.Point(17, 275)
        Me.cb_14.Name = "cb_14"
        Me.cb_14.Size = New System.Drawing.Size(197, 18)
        Me.cb_14.TabIndex = 160
        Me.cb_14.Text = "Struttura in acciaio generica interna"
        Me.cb_14.UseVisualStyleBackColor = True
        '
        'lb_cb_14
        '
        Me.lb_cb_14.Location = New System.Drawing.Point(-1, 276)
        Me.lb_cb_14.Name = "lb_cb_14"
        Me.lb_cb_14.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_14.TabIndex = 161
        Me.lb_cb_14.Text = "-"
        Me.lb_cb_14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cb_13
        '
        Me.cb_13.AutoSize = True
        Me.cb_13.Location = New System.Drawing.Point(17, 258)
        Me.cb_13.Name = "cb_13"
        Me.cb_13.Size = New System.Drawing.Size(201, 18)
        Me.cb_13.TabIndex = 158
        Me.cb_13.Text = "Struttura in acciaio generica esterna"
        Me.cb_13.UseVisualStyleBackColor = True
        '
        'lb_cb_13
        '
        Me.lb_cb_13.Location = New System.Drawing.Point(-1, 259)
        Me.lb_cb_13.Name = "lb_cb_13"
        Me.lb_cb_13.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_13.TabIndex = 159
        Me.lb_cb_13.Text = "-"
        Me.lb_cb_13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cb_12
        '
        Me.cb_12.AutoSize = True
        Me.cb_12.Location = New System.Drawing.Point(17, 241)
        Me.cb_12.Name = "cb_12"
        Me.cb_12.Size = New System.Drawing.Size(180, 18)
        Me.cb_12.TabIndex = 156
        Me.cb_12.Text = "Struttura in acciaio vetro interno"
        Me.cb_12.UseVisualStyleBackColor = True
        '
        'lb_cb_12
        '
        Me.lb_cb_12.Location = New System.Drawing.Point(-1, 242)
        Me.lb_cb_12.Name = "lb_cb_12"
        Me.lb_cb_12.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_12.TabIndex = 157
        Me.lb_cb_12.Text = "-"
        Me.lb_cb_12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cb_29
        '
        Me.cb_29.AutoSize = True
        Me.cb_29.Location = New System.Drawing.Point(17, 530)
        Me.cb_29.Name = "cb_29"
        Me.cb_29.Size = New System.Drawing.Size(187, 18)
        Me.cb_29.TabIndex = 154
        Me.cb_29.Text = "Muratura in pietra rivestita interna" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cb_29.UseVisualStyleBackColor = True
        '
        'cb_28
        '
        Me.cb_28.AutoSize = True
        Me.cb_28.Location = New System.Drawing.Point(17, 513)
        Me.cb_28.Name = "cb_28"
        Me.cb_28.Size = New System.Drawing.Size(220, 18)
        Me.cb_28.TabIndex = 152
        Me.cb_28.Text = "Muratura in pietra rivestita esternamente"
        Me.cb_28.UseVisualStyleBackColor = True
        '
        'cb_27
        '
        Me.cb_27.AutoSize = True
        Me.cb_27.Location = New System.Drawing.Point(17, 496)
        Me.cb_27.Name = "cb_27"
        Me.cb_27.Size = New System.Drawing.Size(202, 18)
        Me.cb_27.TabIndex = 150
        Me.cb_27.Text = "Muratura in pietra tinteggiata esterna"
        Me.cb_27.UseVisualStyleBackColor = True
        '
        'lb_cb_06
        '
        Me.lb_cb_06.Location = New System.Drawing.Point(-1, 140)
        Me.lb_cb_06.Name = "lb_cb_06"
        Me.lb_cb_06.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_06.TabIndex = 123
        Me.lb_cb_06.Text = "-"
        Me.lb_cb_06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cb_26
        '
        Me.cb_26.AutoSize = True
        Me.cb_26.Location = New System.Drawing.Point(17, 479)
        Me.cb_26.Name = "cb_26"
        Me.cb_26.Size = New System.Drawing.Size(198, 18)
        Me.cb_26.TabIndex = 148
        Me.cb_26.Text = "Muratura in pietra tinteggiata interna"
        Me.cb_26.UseVisualStyleBackColor = True
        '
        'cb_25
        '
        Me.cb_25.AutoSize = True
        Me.cb_25.Location = New System.Drawing.Point(17, 462)
        Me.cb_25.Name = "cb_25"
        Me.cb_25.Size = New System.Drawing.Size(216, 18)
        Me.cb_25.TabIndex = 146
        Me.cb_25.Text = "Muratura in pietra faccia vista - esterna"
        Me.cb_25.UseVisualStyleBackColor = True
        '
        'cb_24
        '
        Me.cb_24.AutoSize = True
        Me.cb_24.Location = New System.Drawing.Point(17, 445)
        Me.cb_24.Name = "cb_24"
        Me.cb_24.Size = New System.Drawing.Size(212, 18)
        Me.cb_24.TabIndex = 144
        Me.cb_24.Text = "Muratura in pietra faccia vista - interna"
        Me.cb_24.UseVisualStyleBackColor = True
        '
        'cb_23
        '
        Me.cb_23.AutoSize = True
        Me.cb_23.Location = New System.Drawing.Point(17, 428)
        Me.cb_23.Name = "cb_23"
        Me.cb_23.Size = New System.Drawing.Size(178, 18)
        Me.cb_23.TabIndex = 142
        Me.cb_23.Text = "Muratura in pietra a faccia vista"
        Me.cb_23.UseVisualStyleBackColor = True
        '
        'lb_cb_07
        '
        Me.lb_cb_07.Location = New System.Drawing.Point(-1, 157)
        Me.lb_cb_07.Name = "lb_cb_07"
        Me.lb_cb_07.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_07.TabIndex = 122
        Me.lb_cb_07.Text = "-"
        Me.lb_cb_07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cb_22
        '
        Me.cb_22.AutoSize = True
        Me.cb_22.Location = New System.Drawing.Point(17, 411)
        Me.cb_22.Name = "cb_22"
        Me.cb_22.Size = New System.Drawing.Size(222, 18)
        Me.cb_22.TabIndex = 140
        Me.cb_22.Text = "Muratura in laterizio tinteggiatura esterna"
        Me.cb_22.UseVisualStyleBackColor = True
        '
        'cb_21
        '
        Me.cb_21.AutoSize = True
        Me.cb_21.Location = New System.Drawing.Point(17, 394)
        Me.cb_21.Name = "cb_21"
        Me.cb_21.Size = New System.Drawing.Size(218, 18)
        Me.cb_21.TabIndex = 138
        Me.cb_21.Text = "Muratura in laterizio tinteggiatura interna"
        Me.cb_21.UseVisualStyleBackColor = True
        '
        'cb_20
        '
        Me.cb_20.AutoSize = True
        Me.cb_20.Location = New System.Drawing.Point(17, 377)
        Me.cb_20.Name = "cb_20"
        Me.cb_20.Size = New System.Drawing.Size(197, 18)
        Me.cb_20.TabIndex = 136
        Me.cb_20.Text = "Muratura in laterizio rivestita interna"
        Me.cb_20.UseVisualStyleBackColor = True
        '
        'cb_19
        '
        Me.cb_19.AutoSize = True
        Me.cb_19.Location = New System.Drawing.Point(17, 360)
        Me.cb_19.Name = "cb_19"
        Me.cb_19.Size = New System.Drawing.Size(201, 18)
        Me.cb_19.TabIndex = 134
        Me.cb_19.Text = "Muratura in laterizio rivestita esterna"
        Me.cb_19.UseVisualStyleBackColor = True
        '
        'cb_18
        '
        Me.cb_18.AutoSize = True
        Me.cb_18.Location = New System.Drawing.Point(17, 343)
        Me.cb_18.Name = "cb_18"
        Me.cb_18.Size = New System.Drawing.Size(220, 18)
        Me.cb_18.TabIndex = 132
        Me.cb_18.Text = "Muratura in laterizio faccia vista-esterna"
        Me.cb_18.UseVisualStyleBackColor = True
        '
        'cb_17
        '
        Me.cb_17.AutoSize = True
        Me.cb_17.Location = New System.Drawing.Point(17, 326)
        Me.cb_17.Name = "cb_17"
        Me.cb_17.Size = New System.Drawing.Size(216, 18)
        Me.cb_17.TabIndex = 130
        Me.cb_17.Text = "Muratura in laterizio faccia vista-interna"
        Me.cb_17.UseVisualStyleBackColor = True
        '
        'cb_in
        '
        Me.cb_in.AutoSize = True
        Me.cb_in.Location = New System.Drawing.Point(17, 20)
        Me.cb_in.Name = "cb_in"
        Me.cb_in.Size = New System.Drawing.Size(54, 18)
        Me.cb_in.TabIndex = 127
        Me.cb_in.Text = "Indice"
        Me.cb_in.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(97, 36)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(53, 18)
        Me.Button1.TabIndex = 108
        Me.Button1.Text = "modifica"
        Me.ToolTip1.SetToolTip(Me.Button1, "Modifica i dati generali")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'lb_cb_29
        '
        Me.lb_cb_29.Location = New System.Drawing.Point(-1, 530)
        Me.lb_cb_29.Name = "lb_cb_29"
        Me.lb_cb_29.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_29.TabIndex = 155
        Me.lb_cb_29.Text = "-"
        Me.lb_cb_29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_28
        '
        Me.lb_cb_28.Location = New System.Drawing.Point(-1, 513)
        Me.lb_cb_28.Name = "lb_cb_28"
        Me.lb_cb_28.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_28.TabIndex = 153
        Me.lb_cb_28.Text = "-"
        Me.lb_cb_28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_27
        '
        Me.lb_cb_27.Location = New System.Drawing.Point(-1, 496)
        Me.lb_cb_27.Name = "lb_cb_27"
        Me.lb_cb_27.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_27.TabIndex = 151
        Me.lb_cb_27.Text = "-"
        Me.lb_cb_27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_26
        '
        Me.lb_cb_26.Location = New System.Drawing.Point(-1, 479)
        Me.lb_cb_26.Name = "lb_cb_26"
        Me.lb_cb_26.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_26.TabIndex = 149
        Me.lb_cb_26.Text = "-"
        Me.lb_cb_26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_25
        '
        Me.lb_cb_25.Location = New System.Drawing.Point(-1, 462)
        Me.lb_cb_25.Name = "lb_cb_25"
        Me.lb_cb_25.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_25.TabIndex = 147
        Me.lb_cb_25.Text = "-"
        Me.lb_cb_25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_24
        '
        Me.lb_cb_24.Location = New System.Drawing.Point(-1, 445)
        Me.lb_cb_24.Name = "lb_cb_24"
        Me.lb_cb_24.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_24.TabIndex = 145
        Me.lb_cb_24.Text = "-"
        Me.lb_cb_24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_23
        '
        Me.lb_cb_23.Location = New System.Drawing.Point(-1, 428)
        Me.lb_cb_23.Name = "lb_cb_23"
        Me.lb_cb_23.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_23.TabIndex = 143
        Me.lb_cb_23.Text = "-"
        Me.lb_cb_23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_22
        '
        Me.lb_cb_22.Location = New System.Drawing.Point(-1, 411)
        Me.lb_cb_22.Name = "lb_cb_22"
        Me.lb_cb_22.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_22.TabIndex = 141
        Me.lb_cb_22.Text = "-"
        Me.lb_cb_22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_21
        '
        Me.lb_cb_21.Location = New System.Drawing.Point(-1, 394)
        Me.lb_cb_21.Name = "lb_cb_21"
        Me.lb_cb_21.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_21.TabIndex = 139
        Me.lb_cb_21.Text = "-"
        Me.lb_cb_21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_20
        '
        Me.lb_cb_20.Location = New System.Drawing.Point(-1, 377)
        Me.lb_cb_20.Name = "lb_cb_20"
        Me.lb_cb_20.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_20.TabIndex = 137
        Me.lb_cb_20.Text = "-"
        Me.lb_cb_20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_19
        '
        Me.lb_cb_19.Location = New System.Drawing.Point(-1, 360)
        Me.lb_cb_19.Name = "lb_cb_19"
        Me.lb_cb_19.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_19.TabIndex = 135
        Me.lb_cb_19.Text = "-"
        Me.lb_cb_19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_18
        '
        Me.lb_cb_18.Location = New System.Drawing.Point(-1, 343)
        Me.lb_cb_18.Name = "lb_cb_18"
        Me.lb_cb_18.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_18.TabIndex = 133
        Me.lb_cb_18.Text = "-"
        Me.lb_cb_18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_17
        '
        Me.lb_cb_17.Location = New System.Drawing.Point(-1, 326)
        Me.lb_cb_17.Name = "lb_cb_17"
        Me.lb_cb_17.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_17.TabIndex = 131
        Me.lb_cb_17.Text = "-"
        Me.lb_cb_17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_16
        '
        Me.lb_cb_16.Location = New System.Drawing.Point(-1, 310)
        Me.lb_cb_16.Name = "lb_cb_16"
        Me.lb_cb_16.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_16.TabIndex = 126
        Me.lb_cb_16.Text = "-"
        Me.lb_cb_16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_15
        '
        Me.lb_cb_15.Location = New System.Drawing.Point(-1, 293)
        Me.lb_cb_15.Name = "lb_cb_15"
        Me.lb_cb_15.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_15.TabIndex = 125
        Me.lb_cb_15.Text = "-"
        Me.lb_cb_15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_11
        '
        Me.lb_cb_11.Location = New System.Drawing.Point(-1, 225)
        Me.lb_cb_11.Name = "lb_cb_11"
        Me.lb_cb_11.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_11.TabIndex = 121
        Me.lb_cb_11.Text = "-"
        Me.lb_cb_11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_05
        '
        Me.lb_cb_05.Location = New System.Drawing.Point(-1, 123)
        Me.lb_cb_05.Name = "lb_cb_05"
        Me.lb_cb_05.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_05.TabIndex = 120
        Me.lb_cb_05.Text = "-"
        Me.lb_cb_05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_04
        '
        Me.lb_cb_04.Location = New System.Drawing.Point(-1, 107)
        Me.lb_cb_04.Name = "lb_cb_04"
        Me.lb_cb_04.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_04.TabIndex = 119
        Me.lb_cb_04.Text = "-"
        Me.lb_cb_04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_03
        '
        Me.lb_cb_03.Location = New System.Drawing.Point(-1, 90)
        Me.lb_cb_03.Name = "lb_cb_03"
        Me.lb_cb_03.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_03.TabIndex = 118
        Me.lb_cb_03.Text = "-"
        Me.lb_cb_03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_02
        '
        Me.lb_cb_02.Location = New System.Drawing.Point(-1, 72)
        Me.lb_cb_02.Name = "lb_cb_02"
        Me.lb_cb_02.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_02.TabIndex = 117
        Me.lb_cb_02.Text = "-"
        Me.lb_cb_02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_01
        '
        Me.lb_cb_01.Location = New System.Drawing.Point(-1, 55)
        Me.lb_cb_01.Name = "lb_cb_01"
        Me.lb_cb_01.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_01.TabIndex = 116
        Me.lb_cb_01.Text = "-"
        Me.lb_cb_01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_dg
        '
        Me.lb_cb_dg.Location = New System.Drawing.Point(-1, 38)
        Me.lb_cb_dg.Name = "lb_cb_dg"
        Me.lb_cb_dg.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_dg.TabIndex = 115
        Me.lb_cb_dg.Text = "-"
        Me.lb_cb_dg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_cb_08
        '
        Me.lb_cb_08.Location = New System.Drawing.Point(-1, 174)
        Me.lb_cb_08.Name = "lb_cb_08"
        Me.lb_cb_08.Size = New System.Drawing.Size(19, 14)
        Me.lb_cb_08.TabIndex = 124
        Me.lb_cb_08.Text = "-"
        Me.lb_cb_08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RTB_2
        '
        Me.RTB_2.Location = New System.Drawing.Point(256, 517)
        Me.RTB_2.Name = "RTB_2"
        Me.RTB_2.Size = New System.Drawing.Size(83, 56)
        Me.RTB_2.TabIndex = 111
        Me.RTB_2.Text = ""
        Me.RTB_2.Visible = False
        '
        'btn_plinti_annulla
        '
        Me.btn_plinti_annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_plinti_annulla.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_plinti_annulla.Image = CType(resources.GetObject("btn_plinti_annulla.Image"), System.Drawing.Image)
        Me.btn_plinti_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_plinti_annulla.Location = New System.Drawing.Point(249, 381)
        Me.btn_plinti_annulla.Name = "btn_plinti_annulla"
        Me.btn_plinti_annulla.Size = New System.Drawing.Size(87, 35)
        Me.btn_plinti_annulla.TabIndex = 106
        Me.btn_plinti_annulla.Text = "Esci"
        Me.btn_plinti_annulla.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.btn_plinti_annulla, "Chiude il programma")
        Me.btn_plinti_annulla.UseVisualStyleBackColor = False
        '
        'bt_vis
        '
        Me.bt_vis.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_vis.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_vis.Image = CType(resources.GetObject("bt_vis.Image"), System.Drawing.Image)
        Me.bt_vis.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_vis.Location = New System.Drawing.Point(249, 273)
        Me.bt_vis.Name = "bt_vis"
        Me.bt_vis.Size = New System.Drawing.Size(87, 35)
        Me.bt_vis.TabIndex = 104
        Me.bt_vis.Text = "Visualizza"
        Me.bt_vis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.bt_vis, "Aggiorna/Visualizza il testo")
        Me.bt_vis.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(335, 64)
        Me.Label1.TabIndex = 107
        Me.Label1.Text = " ""Piano di manutenzione riguardante le strutture"" previsto dalle nuove Norme Tecn" & _
            "iche per le Costruzioni (D.M. 14 gennaio 2008 e dalla relativa Circolare esplicat" & _
            "iva 2 febbraio 2009, 617)."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.Location = New System.Drawing.Point(249, 309)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(87, 35)
        Me.Button3.TabIndex = 109
        Me.Button3.Text = "Salva"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Button3, "Salva il testo in formato "".rtf"",")
        Me.Button3.UseVisualStyleBackColor = False
        '
        'RTB_1
        '
        Me.RTB_1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RTB_1.Location = New System.Drawing.Point(345, 8)
        Me.RTB_1.Name = "RTB_1"
        Me.RTB_1.Size = New System.Drawing.Size(728, 687)
        Me.RTB_1.TabIndex = 110
        Me.RTB_1.Text = ""
        '
        'Nud
        '
        Me.Nud.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Nud.Location = New System.Drawing.Point(282, 251)
        Me.Nud.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.Nud.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.Nud.Name = "Nud"
        Me.Nud.Size = New System.Drawing.Size(39, 20)
        Me.Nud.TabIndex = 112
        Me.ToolTip1.SetToolTip(Me.Nud, "modifica la % di zoom della finestra testo")
        Me.Nud.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.Nud.Visible = False
        '
        'Nud_lb
        '
        Me.Nud_lb.AutoSize = True
        Me.Nud_lb.Location = New System.Drawing.Point(322, 256)
        Me.Nud_lb.Name = "Nud_lb"
        Me.Nud_lb.Size = New System.Drawing.Size(17, 14)
        Me.Nud_lb.TabIndex = 113
        Me.Nud_lb.Text = "%"
        Me.Nud_lb.Visible = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.Location = New System.Drawing.Point(249, 625)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(87, 35)
        Me.Button2.TabIndex = 114
        Me.Button2.Text = "selez. tutti"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Button2, "Seleziona tutte le voci disponibili")
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button4.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.Location = New System.Drawing.Point(249, 661)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(87, 35)
        Me.Button4.TabIndex = 115
        Me.Button4.Text = "desel. tutti"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Button4, "Deseleziona tutte le voci")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'p_rld
        '
        Me.p_rld.AutoSize = True
        Me.p_rld.BackColor = System.Drawing.Color.Transparent
        Me.p_rld.BackgroundImage = CType(resources.GetObject("p_rld.BackgroundImage"), System.Drawing.Image)
        Me.p_rld.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.p_rld.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.p_rld.Location = New System.Drawing.Point(306, 277)
        Me.p_rld.Name = "p_rld"
        Me.p_rld.Size = New System.Drawing.Size(27, 27)
        Me.p_rld.TabIndex = 116
        Me.p_rld.Visible = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button5.Location = New System.Drawing.Point(249, 345)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(87, 35)
        Me.Button5.TabIndex = 117
        Me.Button5.Text = "Apri"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Button5, "Apre l'ultimo file "".rtf"" salvato")
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1085, 702)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.p_rld)
        Me.Controls.Add(Me.Nud_lb)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Nud)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_plinti_annulla)
        Me.Controls.Add(Me.bt_vis)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.RTB_2)
        Me.Controls.Add(Me.RTB_1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(350, 356)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Nud, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cb_00 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_01 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_02 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_03 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_07 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_11 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_05 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_04 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_16 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_15 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_08 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_06 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_dg As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn_plinti_annulla As System.Windows.Forms.Button
    Friend WithEvents bt_vis As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents RTB_1 As System.Windows.Forms.RichTextBox
    Friend WithEvents RTB_2 As System.Windows.Forms.RichTextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents Nud_lb As System.Windows.Forms.Label
    Friend WithEvents lb_cb_16 As System.Windows.Forms.Label
    Friend WithEvents lb_cb_15 As System.Windows.Forms.Label
    Friend WithEvents lb_cb_08 As System.Windows.Forms.Label
    Friend WithEvents lb_cb_06 As System.Windows.Forms.Label
    Friend WithEvents lb_cb_07 As System.Windows.Forms.Label
    Friend WithEvents lb_cb_11 As System.Windows.Forms.Label
    Friend WithEvents lb_cb_05 As System.Windows.Forms.Label
    Friend WithEvents lb_cb_04 As System.Windows.Forms.Label
    Friend WithEvents lb_cb_03 As System.Windows.Forms.Label
    Friend WithEvents lb_cb_02 As System.Windows.Forms.Label
    Friend WithEvents lb_cb_01 As System.Windows.Forms.Label
    Friend WithEvents lb_cb_dg As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cb_in As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_17 As System.Windows.Forms.Label
    Friend WithEvents cb_17 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_29 As System.Windows.Forms.Label
    Friend WithEvents cb_29 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_28 As System.Windows.Forms.Label
    Friend WithEvents cb_28 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_27 As System.Windows.Forms.Label
    Friend WithEvents cb_27 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_26 As System.Windows.Forms.Label
    Friend WithEvents cb_26 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_25 As System.Windows.Forms.Label
    Friend WithEvents cb_25 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_24 As System.Windows.Forms.Label
    Friend WithEvents cb_24 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_23 As System.Windows.Forms.Label
    Friend WithEvents cb_23 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_22 As System.Windows.Forms.Label
    Friend WithEvents cb_22 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_21 As System.Windows.Forms.Label
    Friend WithEvents cb_21 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_20 As System.Windows.Forms.Label
    Friend WithEvents cb_20 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_19 As System.Windows.Forms.Label
    Friend WithEvents cb_19 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_18 As System.Windows.Forms.Label
    Friend WithEvents cb_18 As System.Windows.Forms.CheckBox
    Friend WithEvents p_rld As System.Windows.Forms.Panel
    Friend WithEvents cb_14 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_14 As System.Windows.Forms.Label
    Friend WithEvents cb_13 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_13 As System.Windows.Forms.Label
    Friend WithEvents cb_12 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_12 As System.Windows.Forms.Label
    Friend WithEvents cb_09 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_09 As System.Windows.Forms.Label
    Friend WithEvents cb_10 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_10 As System.Windows.Forms.Label
    Friend WithEvents cb_33 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_33 As System.Windows.Forms.Label
    Friend WithEvents cb_32 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_32 As System.Windows.Forms.Label
    Friend WithEvents cb_31 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_31 As System.Windows.Forms.Label
    Friend WithEvents cb_30 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_cb_30 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class

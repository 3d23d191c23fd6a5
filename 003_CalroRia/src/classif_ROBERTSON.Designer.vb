<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class classif_ROBERTSON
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(classif_ROBERTSON))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rb_a1_1_4 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_2_4 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_1_3 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_2_3 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_1_2 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_2_2 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_1_1 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_2_1 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_2_11 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_2_10 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_2_9 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_2_8 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_2_7 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_2_6 = New System.Windows.Forms.RadioButton()
        Me.rb_a1_2_5 = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rb_a2_5 = New System.Windows.Forms.RadioButton()
        Me.rb_a2_4 = New System.Windows.Forms.RadioButton()
        Me.rb_a2_3 = New System.Windows.Forms.RadioButton()
        Me.rb_a2_2 = New System.Windows.Forms.RadioButton()
        Me.rb_a2_1 = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.rb_a3_5 = New System.Windows.Forms.RadioButton()
        Me.rb_a3_4 = New System.Windows.Forms.RadioButton()
        Me.rb_a3_3 = New System.Windows.Forms.RadioButton()
        Me.rb_a3_2 = New System.Windows.Forms.RadioButton()
        Me.rb_a3_1 = New System.Windows.Forms.RadioButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.rb_a4_5 = New System.Windows.Forms.RadioButton()
        Me.rb_a4_4 = New System.Windows.Forms.RadioButton()
        Me.rb_a4_3 = New System.Windows.Forms.RadioButton()
        Me.rb_a4_2 = New System.Windows.Forms.RadioButton()
        Me.rb_a4_1 = New System.Windows.Forms.RadioButton()
        Me.bt_azzera = New System.Windows.Forms.Button()
        Me.bt_elabora = New System.Windows.Forms.Button()
        Me.bt_annulla = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rb_a1_1_4)
        Me.Panel1.Controls.Add(Me.rb_a1_2_4)
        Me.Panel1.Controls.Add(Me.rb_a1_1_3)
        Me.Panel1.Controls.Add(Me.rb_a1_2_3)
        Me.Panel1.Controls.Add(Me.rb_a1_1_2)
        Me.Panel1.Controls.Add(Me.rb_a1_2_2)
        Me.Panel1.Controls.Add(Me.rb_a1_1_1)
        Me.Panel1.Controls.Add(Me.rb_a1_2_1)
        Me.Panel1.Controls.Add(Me.rb_a1_2_11)
        Me.Panel1.Controls.Add(Me.rb_a1_2_10)
        Me.Panel1.Controls.Add(Me.rb_a1_2_9)
        Me.Panel1.Controls.Add(Me.rb_a1_2_8)
        Me.Panel1.Controls.Add(Me.rb_a1_2_7)
        Me.Panel1.Controls.Add(Me.rb_a1_2_6)
        Me.Panel1.Controls.Add(Me.rb_a1_2_5)
        Me.Panel1.Location = New System.Drawing.Point(25, 62)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(650, 140)
        Me.Panel1.TabIndex = 0
        '
        'rb_a1_1_4
        '
        Me.rb_a1_1_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_1_4.Location = New System.Drawing.Point(278, 3)
        Me.rb_a1_1_4.Name = "rb_a1_1_4"
        Me.rb_a1_1_4.Size = New System.Drawing.Size(42, 53)
        Me.rb_a1_1_4.TabIndex = 48
        Me.rb_a1_1_4.UseVisualStyleBackColor = False
        '
        'rb_a1_2_4
        '
        Me.rb_a1_2_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_2_4.Location = New System.Drawing.Point(278, 59)
        Me.rb_a1_2_4.Name = "rb_a1_2_4"
        Me.rb_a1_2_4.Size = New System.Drawing.Size(42, 53)
        Me.rb_a1_2_4.TabIndex = 49
        Me.rb_a1_2_4.UseVisualStyleBackColor = False
        '
        'rb_a1_1_3
        '
        Me.rb_a1_1_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_1_3.Location = New System.Drawing.Point(234, 3)
        Me.rb_a1_1_3.Name = "rb_a1_1_3"
        Me.rb_a1_1_3.Size = New System.Drawing.Size(42, 53)
        Me.rb_a1_1_3.TabIndex = 48
        Me.rb_a1_1_3.UseVisualStyleBackColor = False
        '
        'rb_a1_2_3
        '
        Me.rb_a1_2_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_2_3.Location = New System.Drawing.Point(234, 59)
        Me.rb_a1_2_3.Name = "rb_a1_2_3"
        Me.rb_a1_2_3.Size = New System.Drawing.Size(42, 53)
        Me.rb_a1_2_3.TabIndex = 49
        Me.rb_a1_2_3.UseVisualStyleBackColor = False
        '
        'rb_a1_1_2
        '
        Me.rb_a1_1_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_1_2.Location = New System.Drawing.Point(189, 3)
        Me.rb_a1_1_2.Name = "rb_a1_1_2"
        Me.rb_a1_1_2.Size = New System.Drawing.Size(42, 53)
        Me.rb_a1_1_2.TabIndex = 48
        Me.rb_a1_1_2.UseVisualStyleBackColor = False
        '
        'rb_a1_2_2
        '
        Me.rb_a1_2_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_2_2.Location = New System.Drawing.Point(189, 59)
        Me.rb_a1_2_2.Name = "rb_a1_2_2"
        Me.rb_a1_2_2.Size = New System.Drawing.Size(42, 53)
        Me.rb_a1_2_2.TabIndex = 49
        Me.rb_a1_2_2.UseVisualStyleBackColor = False
        '
        'rb_a1_1_1
        '
        Me.rb_a1_1_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_1_1.Checked = True
        Me.rb_a1_1_1.Location = New System.Drawing.Point(132, 3)
        Me.rb_a1_1_1.Name = "rb_a1_1_1"
        Me.rb_a1_1_1.Size = New System.Drawing.Size(54, 53)
        Me.rb_a1_1_1.TabIndex = 48
        Me.rb_a1_1_1.TabStop = True
        Me.rb_a1_1_1.UseVisualStyleBackColor = False
        '
        'rb_a1_2_1
        '
        Me.rb_a1_2_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_2_1.Location = New System.Drawing.Point(132, 59)
        Me.rb_a1_2_1.Name = "rb_a1_2_1"
        Me.rb_a1_2_1.Size = New System.Drawing.Size(54, 53)
        Me.rb_a1_2_1.TabIndex = 49
        Me.rb_a1_2_1.UseVisualStyleBackColor = False
        '
        'rb_a1_2_11
        '
        Me.rb_a1_2_11.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_2_11.Location = New System.Drawing.Point(590, 60)
        Me.rb_a1_2_11.Name = "rb_a1_2_11"
        Me.rb_a1_2_11.Size = New System.Drawing.Size(56, 53)
        Me.rb_a1_2_11.TabIndex = 178
        Me.rb_a1_2_11.UseVisualStyleBackColor = False
        '
        'rb_a1_2_10
        '
        Me.rb_a1_2_10.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_2_10.Location = New System.Drawing.Point(546, 60)
        Me.rb_a1_2_10.Name = "rb_a1_2_10"
        Me.rb_a1_2_10.Size = New System.Drawing.Size(41, 53)
        Me.rb_a1_2_10.TabIndex = 177
        Me.rb_a1_2_10.UseVisualStyleBackColor = False
        '
        'rb_a1_2_9
        '
        Me.rb_a1_2_9.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_2_9.Location = New System.Drawing.Point(501, 60)
        Me.rb_a1_2_9.Name = "rb_a1_2_9"
        Me.rb_a1_2_9.Size = New System.Drawing.Size(41, 53)
        Me.rb_a1_2_9.TabIndex = 176
        Me.rb_a1_2_9.UseVisualStyleBackColor = False
        '
        'rb_a1_2_8
        '
        Me.rb_a1_2_8.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_2_8.Location = New System.Drawing.Point(457, 60)
        Me.rb_a1_2_8.Name = "rb_a1_2_8"
        Me.rb_a1_2_8.Size = New System.Drawing.Size(41, 53)
        Me.rb_a1_2_8.TabIndex = 175
        Me.rb_a1_2_8.UseVisualStyleBackColor = False
        '
        'rb_a1_2_7
        '
        Me.rb_a1_2_7.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_2_7.Location = New System.Drawing.Point(412, 60)
        Me.rb_a1_2_7.Name = "rb_a1_2_7"
        Me.rb_a1_2_7.Size = New System.Drawing.Size(41, 53)
        Me.rb_a1_2_7.TabIndex = 174
        Me.rb_a1_2_7.UseVisualStyleBackColor = False
        '
        'rb_a1_2_6
        '
        Me.rb_a1_2_6.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_2_6.Location = New System.Drawing.Point(367, 60)
        Me.rb_a1_2_6.Name = "rb_a1_2_6"
        Me.rb_a1_2_6.Size = New System.Drawing.Size(41, 53)
        Me.rb_a1_2_6.TabIndex = 173
        Me.rb_a1_2_6.UseVisualStyleBackColor = False
        '
        'rb_a1_2_5
        '
        Me.rb_a1_2_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_a1_2_5.Location = New System.Drawing.Point(323, 60)
        Me.rb_a1_2_5.Name = "rb_a1_2_5"
        Me.rb_a1_2_5.Size = New System.Drawing.Size(41, 53)
        Me.rb_a1_2_5.TabIndex = 172
        Me.rb_a1_2_5.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.rb_a2_5)
        Me.Panel2.Controls.Add(Me.rb_a2_4)
        Me.Panel2.Controls.Add(Me.rb_a2_3)
        Me.Panel2.Controls.Add(Me.rb_a2_2)
        Me.Panel2.Controls.Add(Me.rb_a2_1)
        Me.Panel2.Location = New System.Drawing.Point(25, 239)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(650, 49)
        Me.Panel2.TabIndex = 1
        '
        'rb_a2_5
        '
        Me.rb_a2_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_a2_5.Location = New System.Drawing.Point(544, 1)
        Me.rb_a2_5.Name = "rb_a2_5"
        Me.rb_a2_5.Size = New System.Drawing.Size(106, 21)
        Me.rb_a2_5.TabIndex = 54
        Me.rb_a2_5.UseVisualStyleBackColor = False
        '
        'rb_a2_4
        '
        Me.rb_a2_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_a2_4.Location = New System.Drawing.Point(436, 1)
        Me.rb_a2_4.Name = "rb_a2_4"
        Me.rb_a2_4.Size = New System.Drawing.Size(106, 21)
        Me.rb_a2_4.TabIndex = 53
        Me.rb_a2_4.UseVisualStyleBackColor = False
        '
        'rb_a2_3
        '
        Me.rb_a2_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_a2_3.Location = New System.Drawing.Point(327, 1)
        Me.rb_a2_3.Name = "rb_a2_3"
        Me.rb_a2_3.Size = New System.Drawing.Size(106, 21)
        Me.rb_a2_3.TabIndex = 52
        Me.rb_a2_3.UseVisualStyleBackColor = False
        '
        'rb_a2_2
        '
        Me.rb_a2_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_a2_2.Location = New System.Drawing.Point(218, 1)
        Me.rb_a2_2.Name = "rb_a2_2"
        Me.rb_a2_2.Size = New System.Drawing.Size(106, 21)
        Me.rb_a2_2.TabIndex = 51
        Me.rb_a2_2.UseVisualStyleBackColor = False
        '
        'rb_a2_1
        '
        Me.rb_a2_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_a2_1.Checked = True
        Me.rb_a2_1.Location = New System.Drawing.Point(109, 1)
        Me.rb_a2_1.Name = "rb_a2_1"
        Me.rb_a2_1.Size = New System.Drawing.Size(106, 21)
        Me.rb_a2_1.TabIndex = 50
        Me.rb_a2_1.TabStop = True
        Me.rb_a2_1.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rb_a3_5)
        Me.Panel3.Controls.Add(Me.rb_a3_4)
        Me.Panel3.Controls.Add(Me.rb_a3_3)
        Me.Panel3.Controls.Add(Me.rb_a3_2)
        Me.Panel3.Controls.Add(Me.rb_a3_1)
        Me.Panel3.Location = New System.Drawing.Point(25, 325)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(650, 45)
        Me.Panel3.TabIndex = 2
        '
        'rb_a3_5
        '
        Me.rb_a3_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_a3_5.Location = New System.Drawing.Point(544, 1)
        Me.rb_a3_5.Name = "rb_a3_5"
        Me.rb_a3_5.Size = New System.Drawing.Size(105, 19)
        Me.rb_a3_5.TabIndex = 59
        Me.rb_a3_5.UseVisualStyleBackColor = False
        '
        'rb_a3_4
        '
        Me.rb_a3_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_a3_4.Location = New System.Drawing.Point(436, 1)
        Me.rb_a3_4.Name = "rb_a3_4"
        Me.rb_a3_4.Size = New System.Drawing.Size(105, 19)
        Me.rb_a3_4.TabIndex = 58
        Me.rb_a3_4.UseVisualStyleBackColor = False
        '
        'rb_a3_3
        '
        Me.rb_a3_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_a3_3.Location = New System.Drawing.Point(327, 1)
        Me.rb_a3_3.Name = "rb_a3_3"
        Me.rb_a3_3.Size = New System.Drawing.Size(105, 19)
        Me.rb_a3_3.TabIndex = 57
        Me.rb_a3_3.UseVisualStyleBackColor = False
        '
        'rb_a3_2
        '
        Me.rb_a3_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_a3_2.Location = New System.Drawing.Point(218, 1)
        Me.rb_a3_2.Name = "rb_a3_2"
        Me.rb_a3_2.Size = New System.Drawing.Size(105, 19)
        Me.rb_a3_2.TabIndex = 56
        Me.rb_a3_2.UseVisualStyleBackColor = False
        '
        'rb_a3_1
        '
        Me.rb_a3_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_a3_1.Checked = True
        Me.rb_a3_1.Location = New System.Drawing.Point(110, 1)
        Me.rb_a3_1.Name = "rb_a3_1"
        Me.rb_a3_1.Size = New System.Drawing.Size(105, 19)
        Me.rb_a3_1.TabIndex = 55
        Me.rb_a3_1.TabStop = True
        Me.rb_a3_1.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rb_a4_5)
        Me.Panel4.Controls.Add(Me.rb_a4_4)
        Me.Panel4.Controls.Add(Me.rb_a4_3)
        Me.Panel4.Controls.Add(Me.rb_a4_2)
        Me.Panel4.Controls.Add(Me.rb_a4_1)
        Me.Panel4.Location = New System.Drawing.Point(25, 407)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(650, 155)
        Me.Panel4.TabIndex = 1
        '
        'rb_a4_5
        '
        Me.rb_a4_5.BackColor = System.Drawing.Color.Transparent
        Me.rb_a4_5.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.rb_a4_5.Location = New System.Drawing.Point(544, 1)
        Me.rb_a4_5.Name = "rb_a4_5"
        Me.rb_a4_5.Size = New System.Drawing.Size(103, 125)
        Me.rb_a4_5.TabIndex = 59
        Me.rb_a4_5.UseVisualStyleBackColor = False
        '
        'rb_a4_4
        '
        Me.rb_a4_4.BackColor = System.Drawing.Color.Transparent
        Me.rb_a4_4.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.rb_a4_4.Location = New System.Drawing.Point(436, 1)
        Me.rb_a4_4.Name = "rb_a4_4"
        Me.rb_a4_4.Size = New System.Drawing.Size(106, 125)
        Me.rb_a4_4.TabIndex = 58
        Me.rb_a4_4.UseVisualStyleBackColor = False
        '
        'rb_a4_3
        '
        Me.rb_a4_3.BackColor = System.Drawing.Color.Transparent
        Me.rb_a4_3.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.rb_a4_3.Location = New System.Drawing.Point(327, 1)
        Me.rb_a4_3.Name = "rb_a4_3"
        Me.rb_a4_3.Size = New System.Drawing.Size(105, 125)
        Me.rb_a4_3.TabIndex = 57
        Me.rb_a4_3.UseVisualStyleBackColor = False
        '
        'rb_a4_2
        '
        Me.rb_a4_2.BackColor = System.Drawing.Color.Transparent
        Me.rb_a4_2.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.rb_a4_2.Location = New System.Drawing.Point(218, 1)
        Me.rb_a4_2.Name = "rb_a4_2"
        Me.rb_a4_2.Size = New System.Drawing.Size(105, 125)
        Me.rb_a4_2.TabIndex = 56
        Me.rb_a4_2.UseVisualStyleBackColor = False
        '
        'rb_a4_1
        '
        Me.rb_a4_1.BackColor = System.Drawing.Color.Transparent
        Me.rb_a4_1.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.rb_a4_1.Checked = True
        Me.rb_a4_1.Location = New System.Drawing.Point(116, 1)
        Me.rb_a4_1.Name = "rb_a4_1"
        Me.rb_a4_1.Size = New System.Drawing.Size(99, 125)
        Me.rb_a4_1.TabIndex = 55
        Me.rb_a4_1.TabStop = True
        Me.rb_a4_1.UseVisualStyleBackColor = False
        '
        'bt_azzera
        '
        Me.bt_azzera.Image = CType(resources.GetObject("bt_azzera.Image"), System.Drawing.Image)
        Me.bt_azzera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_azzera.Location = New System.Drawing.Point(590, 578)
        Me.bt_azzera.Name = "bt_azzera"
        Me.bt_azzera.Size = New System.Drawing.Size(85, 32)
        Me.bt_azzera.TabIndex = 169
        Me.bt_azzera.Text = "    Azzera dati"
        '
        'bt_elabora
        '
        Me.bt_elabora.Image = CType(resources.GetObject("bt_elabora.Image"), System.Drawing.Image)
        Me.bt_elabora.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_elabora.Location = New System.Drawing.Point(398, 578)
        Me.bt_elabora.Name = "bt_elabora"
        Me.bt_elabora.Size = New System.Drawing.Size(80, 32)
        Me.bt_elabora.TabIndex = 167
        Me.bt_elabora.Text = "    Elabora"
        '
        'bt_annulla
        '
        Me.bt_annulla.Image = CType(resources.GetObject("bt_annulla.Image"), System.Drawing.Image)
        Me.bt_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_annulla.Location = New System.Drawing.Point(494, 578)
        Me.bt_annulla.Name = "bt_annulla"
        Me.bt_annulla.Size = New System.Drawing.Size(80, 32)
        Me.bt_annulla.TabIndex = 168
        Me.bt_annulla.Text = "    Annulla"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(581, 24)
        Me.Label1.TabIndex = 171
        Me.Label1.Text = "Selezionare le colonne da utilizzare per la determinazione del parametro ""n"" ed i " & _
            "rispettivi valori :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(379, 16)
        Me.Label2.TabIndex = 172
        Me.Label2.Text = "- A1 ( valore derivato dalla resistenza della roccia intatta) :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 217)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(454, 16)
        Me.Label3.TabIndex = 173
        Me.Label3.Text = "- A2 (valore derivato da Rock Quality Designation Index (Indice RQD)) :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 303)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(375, 16)
        Me.Label4.TabIndex = 174
        Me.Label4.Text = "- A3 (valore derivato dalla spaziatura delle discontinuità) :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 385)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(379, 16)
        Me.Label5.TabIndex = 175
        Me.Label5.Text = "- A4 ( valore derivato dalle condizioni delle discontinuità) :"
        '
        'classif_ROBERTSON
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(698, 620)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bt_azzera)
        Me.Controls.Add(Me.bt_elabora)
        Me.Controls.Add(Me.bt_annulla)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "classif_ROBERTSON"
        Me.ShowInTaskbar = False
        Me.Text = "Metodo SRMR, classificazione di Robertson"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents bt_azzera As System.Windows.Forms.Button
    Friend WithEvents bt_elabora As System.Windows.Forms.Button
    Friend WithEvents bt_annulla As System.Windows.Forms.Button
    Friend WithEvents rb_a1_2_8 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_2_7 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_2_6 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_2_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_1_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_2_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rb_a1_2_11 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_2_10 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1_2_9 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a2_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a2_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a3_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a3_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a3_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a3_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a3_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a4_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a4_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a4_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a4_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a4_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class

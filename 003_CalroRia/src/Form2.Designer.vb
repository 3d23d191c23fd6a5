<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.bt_RMR = New System.Windows.Forms.Button()
        Me.bt_Q = New System.Windows.Forms.Button()
        Me.bt_GSI = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.txt_noteClassEseguite = New System.Windows.Forms.TextBox()
        Me.bt_DEERE = New System.Windows.Forms.Button()
        Me.bt_WICK = New System.Windows.Forms.Button()
        Me.bt_ROM = New System.Windows.Forms.Button()
        Me.txt_class_descr = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.bt_RMR_89 = New System.Windows.Forms.Button()
        Me.bt_rob = New System.Windows.Forms.Button()
        Me.bt_JeK = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.bt_BeR = New System.Windows.Forms.Button()
        Me.bt_SeG = New System.Windows.Forms.Button()
        Me.bt_sen = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'bt_RMR
        '
        Me.bt_RMR.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_RMR.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_RMR.Location = New System.Drawing.Point(16, 22)
        Me.bt_RMR.Name = "bt_RMR"
        Me.bt_RMR.Size = New System.Drawing.Size(110, 36)
        Me.bt_RMR.TabIndex = 3
        Me.bt_RMR.Text = "Bieniawsky(1976)"
        Me.bt_RMR.UseVisualStyleBackColor = False
        '
        'bt_Q
        '
        Me.bt_Q.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_Q.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_Q.Location = New System.Drawing.Point(16, 109)
        Me.bt_Q.Name = "bt_Q"
        Me.bt_Q.Size = New System.Drawing.Size(110, 36)
        Me.bt_Q.TabIndex = 4
        Me.bt_Q.Text = " Barton(1979)"
        Me.bt_Q.UseVisualStyleBackColor = False
        '
        'bt_GSI
        '
        Me.bt_GSI.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_GSI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_GSI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_GSI.Location = New System.Drawing.Point(16, 160)
        Me.bt_GSI.Name = "bt_GSI"
        Me.bt_GSI.Size = New System.Drawing.Size(110, 36)
        Me.bt_GSI.TabIndex = 5
        Me.bt_GSI.Text = " GSI"
        Me.bt_GSI.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(43, 517)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(77, 28)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "       Esci    "
        Me.Button4.UseVisualStyleBackColor = False
        '
        'txt_noteClassEseguite
        '
        Me.txt_noteClassEseguite.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_noteClassEseguite.BackColor = System.Drawing.Color.White
        Me.txt_noteClassEseguite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_noteClassEseguite.ForeColor = System.Drawing.Color.Black
        Me.txt_noteClassEseguite.HideSelection = False
        Me.txt_noteClassEseguite.Location = New System.Drawing.Point(164, 222)
        Me.txt_noteClassEseguite.Multiline = True
        Me.txt_noteClassEseguite.Name = "txt_noteClassEseguite"
        Me.txt_noteClassEseguite.ReadOnly = True
        Me.txt_noteClassEseguite.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_noteClassEseguite.Size = New System.Drawing.Size(441, 322)
        Me.txt_noteClassEseguite.TabIndex = 164
        '
        'bt_DEERE
        '
        Me.bt_DEERE.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_DEERE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_DEERE.Location = New System.Drawing.Point(16, 211)
        Me.bt_DEERE.Name = "bt_DEERE"
        Me.bt_DEERE.Size = New System.Drawing.Size(110, 36)
        Me.bt_DEERE.TabIndex = 165
        Me.bt_DEERE.Text = "Deere (1964)"
        Me.bt_DEERE.UseVisualStyleBackColor = False
        '
        'bt_WICK
        '
        Me.bt_WICK.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_WICK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_WICK.Location = New System.Drawing.Point(16, 262)
        Me.bt_WICK.Name = "bt_WICK"
        Me.bt_WICK.Size = New System.Drawing.Size(110, 36)
        Me.bt_WICK.TabIndex = 166
        Me.bt_WICK.Text = "Wickam (1972)"
        Me.bt_WICK.UseVisualStyleBackColor = False
        '
        'bt_ROM
        '
        Me.bt_ROM.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_ROM.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_ROM.Location = New System.Drawing.Point(16, 313)
        Me.bt_ROM.Name = "bt_ROM"
        Me.bt_ROM.Size = New System.Drawing.Size(110, 36)
        Me.bt_ROM.TabIndex = 167
        Me.bt_ROM.Text = "Romana (1985)"
        Me.bt_ROM.UseVisualStyleBackColor = False
        '
        'txt_class_descr
        '
        Me.txt_class_descr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_class_descr.BackColor = System.Drawing.Color.White
        Me.txt_class_descr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_class_descr.ForeColor = System.Drawing.Color.Black
        Me.txt_class_descr.Location = New System.Drawing.Point(9, 16)
        Me.txt_class_descr.Multiline = True
        Me.txt_class_descr.Name = "txt_class_descr"
        Me.txt_class_descr.ReadOnly = True
        Me.txt_class_descr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_class_descr.Size = New System.Drawing.Size(450, 129)
        Me.txt_class_descr.TabIndex = 168
        '
        'Label1
        '
        Me.Label1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(161, 205)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(231, 14)
        Me.Label1.TabIndex = 169
        Me.Label1.Text = "- Schema riassuntivo Classificazioni Eseguite :"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(161, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(190, 14)
        Me.Label2.TabIndex = 170
        Me.Label2.Text = "- Descrizione del Metodo selezionato :"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(17, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(127, 32)
        Me.Label3.TabIndex = 171
        Me.Label3.Text = "- Selezionare un tipo di " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  Classificazione :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.bt_RMR_89)
        Me.GroupBox1.Controls.Add(Me.bt_rob)
        Me.GroupBox1.Controls.Add(Me.bt_JeK)
        Me.GroupBox1.Controls.Add(Me.bt_ROM)
        Me.GroupBox1.Controls.Add(Me.bt_RMR)
        Me.GroupBox1.Controls.Add(Me.bt_Q)
        Me.GroupBox1.Controls.Add(Me.bt_GSI)
        Me.GroupBox1.Controls.Add(Me.bt_DEERE)
        Me.GroupBox1.Controls.Add(Me.bt_WICK)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 42)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(143, 467)
        Me.GroupBox1.TabIndex = 172
        Me.GroupBox1.TabStop = False
        '
        'bt_RMR_89
        '
        Me.bt_RMR_89.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_RMR_89.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_RMR_89.Location = New System.Drawing.Point(16, 58)
        Me.bt_RMR_89.Name = "bt_RMR_89"
        Me.bt_RMR_89.Size = New System.Drawing.Size(110, 36)
        Me.bt_RMR_89.TabIndex = 170
        Me.bt_RMR_89.Text = "Bieniawsky(1989)"
        Me.bt_RMR_89.UseVisualStyleBackColor = False
        '
        'bt_rob
        '
        Me.bt_rob.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_rob.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_rob.Location = New System.Drawing.Point(16, 415)
        Me.bt_rob.Name = "bt_rob"
        Me.bt_rob.Size = New System.Drawing.Size(110, 36)
        Me.bt_rob.TabIndex = 169
        Me.bt_rob.Text = "Robertson"
        Me.bt_rob.UseVisualStyleBackColor = False
        '
        'bt_JeK
        '
        Me.bt_JeK.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_JeK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_JeK.Location = New System.Drawing.Point(16, 364)
        Me.bt_JeK.Name = "bt_JeK"
        Me.bt_JeK.Size = New System.Drawing.Size(110, 36)
        Me.bt_JeK.TabIndex = 168
        Me.bt_JeK.Text = "Jasarevic e" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Kovacevic"
        Me.bt_JeK.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txt_class_descr)
        Me.GroupBox2.Location = New System.Drawing.Point(146, 42)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(466, 154)
        Me.GroupBox2.TabIndex = 173
        Me.GroupBox2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(145, 49)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(10, 147)
        Me.Panel1.TabIndex = 174
        '
        'bt_BeR
        '
        Me.bt_BeR.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_BeR.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_BeR.Location = New System.Drawing.Point(217, 454)
        Me.bt_BeR.Name = "bt_BeR"
        Me.bt_BeR.Size = New System.Drawing.Size(110, 36)
        Me.bt_BeR.TabIndex = 177
        Me.bt_BeR.Text = "Bieniawsky " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "e Romana"
        Me.bt_BeR.UseVisualStyleBackColor = False
        Me.bt_BeR.Visible = False
        '
        'bt_SeG
        '
        Me.bt_SeG.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_SeG.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_SeG.Location = New System.Drawing.Point(217, 398)
        Me.bt_SeG.Name = "bt_SeG"
        Me.bt_SeG.Size = New System.Drawing.Size(110, 36)
        Me.bt_SeG.TabIndex = 176
        Me.bt_SeG.Text = "Sing e Goel (1999)"
        Me.bt_SeG.UseVisualStyleBackColor = False
        Me.bt_SeG.Visible = False
        '
        'bt_sen
        '
        Me.bt_sen.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_sen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_sen.Location = New System.Drawing.Point(217, 343)
        Me.bt_sen.Name = "bt_sen"
        Me.bt_sen.Size = New System.Drawing.Size(110, 36)
        Me.bt_sen.TabIndex = 175
        Me.bt_sen.Text = "Sen (2003)"
        Me.bt_sen.UseVisualStyleBackColor = False
        Me.bt_sen.Visible = False
        '
        'Form2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(622, 551)
        Me.Controls.Add(Me.bt_BeR)
        Me.Controls.Add(Me.bt_SeG)
        Me.Controls.Add(Me.bt_sen)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_noteClassEseguite)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(140, 90)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(510, 555)
        Me.Name = "Form2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tipo di classificazine"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bt_RMR As System.Windows.Forms.Button
    Friend WithEvents bt_Q As System.Windows.Forms.Button
    Friend WithEvents bt_GSI As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents bt_DEERE As System.Windows.Forms.Button
    Friend WithEvents bt_WICK As System.Windows.Forms.Button
    Friend WithEvents bt_ROM As System.Windows.Forms.Button
    Friend WithEvents txt_class_descr As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents bt_JeK As System.Windows.Forms.Button
    Friend WithEvents bt_rob As System.Windows.Forms.Button
    Friend WithEvents bt_BeR As System.Windows.Forms.Button
    Friend WithEvents bt_SeG As System.Windows.Forms.Button
    Friend WithEvents bt_sen As System.Windows.Forms.Button
    Friend WithEvents bt_RMR_89 As System.Windows.Forms.Button
    Friend WithEvents txt_noteClassEseguite As System.Windows.Forms.TextBox
End Class

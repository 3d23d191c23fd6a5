<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpzRelSigma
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OpzRelSigma))
        Me.cb_1 = New System.Windows.Forms.CheckBox
        Me.cb_2 = New System.Windows.Forms.CheckBox
        Me.cb_3 = New System.Windows.Forms.CheckBox
        Me.cb_4 = New System.Windows.Forms.CheckBox
        Me.cb_5 = New System.Windows.Forms.CheckBox
        Me.cb_6 = New System.Windows.Forms.CheckBox
        Me.cb_7 = New System.Windows.Forms.CheckBox
        Me.cb_8 = New System.Windows.Forms.CheckBox
        Me.cb_9 = New System.Windows.Forms.CheckBox
        Me.cb_10 = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btn_datiGen_confEsci = New System.Windows.Forms.Button
        Me.cb_11 = New System.Windows.Forms.CheckBox
        Me.cb_12 = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'cb_1
        '
        Me.cb_1.AutoSize = True
        Me.cb_1.BackColor = System.Drawing.Color.Transparent
        Me.cb_1.Checked = True
        Me.cb_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_1.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_1.Location = New System.Drawing.Point(22, 47)
        Me.cb_1.Name = "cb_1"
        Me.cb_1.Size = New System.Drawing.Size(94, 19)
        Me.cb_1.TabIndex = 0
        Me.cb_1.Text = "Tens. Amm."
        Me.cb_1.UseVisualStyleBackColor = False
        '
        'cb_2
        '
        Me.cb_2.AutoSize = True
        Me.cb_2.BackColor = System.Drawing.Color.Transparent
        Me.cb_2.Checked = True
        Me.cb_2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_2.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_2.Location = New System.Drawing.Point(22, 72)
        Me.cb_2.Name = "cb_2"
        Me.cb_2.Size = New System.Drawing.Size(50, 19)
        Me.cb_2.TabIndex = 1
        Me.cb_2.Text = "SLU"
        Me.cb_2.UseVisualStyleBackColor = False
        '
        'cb_3
        '
        Me.cb_3.AutoSize = True
        Me.cb_3.BackColor = System.Drawing.Color.Transparent
        Me.cb_3.Checked = True
        Me.cb_3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_3.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_3.Location = New System.Drawing.Point(22, 97)
        Me.cb_3.Name = "cb_3"
        Me.cb_3.Size = New System.Drawing.Size(54, 19)
        Me.cb_3.TabIndex = 2
        Me.cb_3.Text = "Rara"
        Me.cb_3.UseVisualStyleBackColor = False
        '
        'cb_4
        '
        Me.cb_4.AutoSize = True
        Me.cb_4.BackColor = System.Drawing.Color.Transparent
        Me.cb_4.Checked = True
        Me.cb_4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_4.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_4.Location = New System.Drawing.Point(22, 122)
        Me.cb_4.Name = "cb_4"
        Me.cb_4.Size = New System.Drawing.Size(85, 19)
        Me.cb_4.TabIndex = 3
        Me.cb_4.Text = "Frequente"
        Me.cb_4.UseVisualStyleBackColor = False
        '
        'cb_5
        '
        Me.cb_5.AutoSize = True
        Me.cb_5.BackColor = System.Drawing.Color.Transparent
        Me.cb_5.Checked = True
        Me.cb_5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_5.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_5.Location = New System.Drawing.Point(22, 147)
        Me.cb_5.Name = "cb_5"
        Me.cb_5.Size = New System.Drawing.Size(96, 19)
        Me.cb_5.TabIndex = 4
        Me.cb_5.Text = "Quasi Perm."
        Me.cb_5.UseVisualStyleBackColor = False
        '
        'cb_6
        '
        Me.cb_6.AutoSize = True
        Me.cb_6.BackColor = System.Drawing.Color.Transparent
        Me.cb_6.Checked = True
        Me.cb_6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_6.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_6.Location = New System.Drawing.Point(22, 172)
        Me.cb_6.Name = "cb_6"
        Me.cb_6.Size = New System.Drawing.Size(50, 19)
        Me.cb_6.TabIndex = 5
        Me.cb_6.Text = "SLD"
        Me.cb_6.UseVisualStyleBackColor = False
        '
        'cb_7
        '
        Me.cb_7.AutoSize = True
        Me.cb_7.BackColor = System.Drawing.Color.Transparent
        Me.cb_7.Checked = True
        Me.cb_7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_7.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_7.Location = New System.Drawing.Point(22, 197)
        Me.cb_7.Name = "cb_7"
        Me.cb_7.Size = New System.Drawing.Size(83, 19)
        Me.cb_7.TabIndex = 6
        Me.cb_7.Text = "Non Utiliz."
        Me.cb_7.UseVisualStyleBackColor = False
        '
        'cb_8
        '
        Me.cb_8.AutoSize = True
        Me.cb_8.BackColor = System.Drawing.Color.Transparent
        Me.cb_8.Checked = True
        Me.cb_8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_8.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_8.Location = New System.Drawing.Point(22, 222)
        Me.cb_8.Name = "cb_8"
        Me.cb_8.Size = New System.Drawing.Size(97, 19)
        Me.cb_8.TabIndex = 7
        Me.cb_8.Text = "Spost. Sism."
        Me.cb_8.UseVisualStyleBackColor = False
        '
        'cb_9
        '
        Me.cb_9.AutoSize = True
        Me.cb_9.BackColor = System.Drawing.Color.Transparent
        Me.cb_9.Checked = True
        Me.cb_9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_9.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_9.Location = New System.Drawing.Point(22, 247)
        Me.cb_9.Name = "cb_9"
        Me.cb_9.Size = New System.Drawing.Size(111, 19)
        Me.cb_9.TabIndex = 8
        Me.cb_9.Text = "SLU TU GeoA1"
        Me.cb_9.UseVisualStyleBackColor = False
        '
        'cb_10
        '
        Me.cb_10.AutoSize = True
        Me.cb_10.BackColor = System.Drawing.Color.Transparent
        Me.cb_10.Checked = True
        Me.cb_10.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_10.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_10.Location = New System.Drawing.Point(22, 272)
        Me.cb_10.Name = "cb_10"
        Me.cb_10.Size = New System.Drawing.Size(111, 19)
        Me.cb_10.TabIndex = 9
        Me.cb_10.Text = "SLU TU GeoA2"
        Me.cb_10.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(230, 30)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Selezionare il Tipo di Caso di Carico per " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "la relazi" & _
            "one delle Sigma sul Terreno :"
        '
        'btn_datiGen_confEsci
        '
        Me.btn_datiGen_confEsci.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btn_datiGen_confEsci.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_datiGen_confEsci.Image = CType(resources.GetObject("btn_datiGen_confEsci.Image"), System.Drawing.Image)
        Me.btn_datiGen_confEsci.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_datiGen_confEsci.Location = New System.Drawing.Point(170, 302)
        Me.btn_datiGen_confEsci.Name = "btn_datiGen_confEsci"
        Me.btn_datiGen_confEsci.Size = New System.Drawing.Size(72, 39)
        Me.btn_datiGen_confEsci.TabIndex = 184
        Me.btn_datiGen_confEsci.Text = "    Crea Relazione"
        Me.btn_datiGen_confEsci.UseVisualStyleBackColor = False
        '
        'cb_11
        '
        Me.cb_11.AutoSize = True
        Me.cb_11.BackColor = System.Drawing.Color.Transparent
        Me.cb_11.Checked = True
        Me.cb_11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_11.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_11.Location = New System.Drawing.Point(22, 297)
        Me.cb_11.Name = "cb_11"
        Me.cb_11.Size = New System.Drawing.Size(76, 19)
        Me.cb_11.TabIndex = 185
        Me.cb_11.Text = "SLU Geo"
        Me.cb_11.UseVisualStyleBackColor = False
        '
        'cb_12
        '
        Me.cb_12.AutoSize = True
        Me.cb_12.BackColor = System.Drawing.Color.Transparent
        Me.cb_12.Checked = True
        Me.cb_12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_12.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_12.Location = New System.Drawing.Point(22, 322)
        Me.cb_12.Name = "cb_12"
        Me.cb_12.Size = New System.Drawing.Size(79, 19)
        Me.cb_12.TabIndex = 186
        Me.cb_12.Text = "SLU EQU"
        Me.cb_12.UseVisualStyleBackColor = False
        '
        'OpzRelSigma
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(258, 349)
        Me.Controls.Add(Me.cb_12)
        Me.Controls.Add(Me.cb_11)
        Me.Controls.Add(Me.btn_datiGen_confEsci)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cb_10)
        Me.Controls.Add(Me.cb_9)
        Me.Controls.Add(Me.cb_8)
        Me.Controls.Add(Me.cb_7)
        Me.Controls.Add(Me.cb_6)
        Me.Controls.Add(Me.cb_5)
        Me.Controls.Add(Me.cb_4)
        Me.Controls.Add(Me.cb_3)
        Me.Controls.Add(Me.cb_2)
        Me.Controls.Add(Me.cb_1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpzRelSigma"
        Me.ShowInTaskbar = False
        Me.Text = "Opzioni relazione sigma"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cb_1 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_2 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_3 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_4 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_5 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_6 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_7 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_8 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_9 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_10 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_datiGen_confEsci As System.Windows.Forms.Button
    Friend WithEvents cb_11 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_12 As System.Windows.Forms.CheckBox
End Class

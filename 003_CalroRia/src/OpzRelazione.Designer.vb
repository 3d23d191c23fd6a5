<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpzRelazione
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OpzRelazione))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_datiGen_confEsci = New System.Windows.Forms.Button()
        Me.cb_2 = New System.Windows.Forms.CheckBox()
        Me.cb_1 = New System.Windows.Forms.CheckBox()
        Me.cb_3 = New System.Windows.Forms.CheckBox()
        Me.cb_4 = New System.Windows.Forms.CheckBox()
        Me.cb_5 = New System.Windows.Forms.CheckBox()
        Me.cb_6 = New System.Windows.Forms.CheckBox()
        Me.cb_7 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 16)
        Me.Label1.TabIndex = 182
        Me.Label1.Text = "ELENCO CAPITOLI E PARAGRAFI :"
        '
        'btn_datiGen_confEsci
        '
        Me.btn_datiGen_confEsci.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btn_datiGen_confEsci.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_datiGen_confEsci.Image = CType(resources.GetObject("btn_datiGen_confEsci.Image"), System.Drawing.Image)
        Me.btn_datiGen_confEsci.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_datiGen_confEsci.Location = New System.Drawing.Point(223, 198)
        Me.btn_datiGen_confEsci.Name = "btn_datiGen_confEsci"
        Me.btn_datiGen_confEsci.Size = New System.Drawing.Size(72, 39)
        Me.btn_datiGen_confEsci.TabIndex = 183
        Me.btn_datiGen_confEsci.Text = "    Crea Relazione"
        Me.btn_datiGen_confEsci.UseVisualStyleBackColor = False
        '
        'cb_2
        '
        Me.cb_2.AutoSize = True
        Me.cb_2.BackColor = System.Drawing.Color.Transparent
        Me.cb_2.Checked = True
        Me.cb_2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_2.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_2.Location = New System.Drawing.Point(13, 79)
        Me.cb_2.Name = "cb_2"
        Me.cb_2.Size = New System.Drawing.Size(216, 17)
        Me.cb_2.TabIndex = 171
        Me.cb_2.Text = "Classificazione del fronte roccioso"
        Me.cb_2.UseVisualStyleBackColor = False
        '
        'cb_1
        '
        Me.cb_1.AutoSize = True
        Me.cb_1.BackColor = System.Drawing.Color.Transparent
        Me.cb_1.Checked = True
        Me.cb_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_1.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_1.Location = New System.Drawing.Point(13, 56)
        Me.cb_1.Name = "cb_1"
        Me.cb_1.Size = New System.Drawing.Size(81, 17)
        Me.cb_1.TabIndex = 170
        Me.cb_1.Text = "Copertina"
        Me.cb_1.UseVisualStyleBackColor = False
        '
        'cb_3
        '
        Me.cb_3.AutoSize = True
        Me.cb_3.BackColor = System.Drawing.Color.Transparent
        Me.cb_3.Checked = True
        Me.cb_3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_3.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_3.Location = New System.Drawing.Point(13, 102)
        Me.cb_3.Name = "cb_3"
        Me.cb_3.Size = New System.Drawing.Size(167, 17)
        Me.cb_3.TabIndex = 188
        Me.cb_3.Text = "Stereogrammi e % densità"
        Me.cb_3.UseVisualStyleBackColor = False
        '
        'cb_4
        '
        Me.cb_4.AutoSize = True
        Me.cb_4.BackColor = System.Drawing.Color.Transparent
        Me.cb_4.Checked = True
        Me.cb_4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_4.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_4.Location = New System.Drawing.Point(13, 125)
        Me.cb_4.Name = "cb_4"
        Me.cb_4.Size = New System.Drawing.Size(120, 17)
        Me.cb_4.TabIndex = 189
        Me.cb_4.Text = "Test di Markland"
        Me.cb_4.UseVisualStyleBackColor = False
        '
        'cb_5
        '
        Me.cb_5.AutoSize = True
        Me.cb_5.BackColor = System.Drawing.Color.Transparent
        Me.cb_5.Checked = True
        Me.cb_5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_5.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_5.Location = New System.Drawing.Point(13, 171)
        Me.cb_5.Name = "cb_5"
        Me.cb_5.Size = New System.Drawing.Size(220, 17)
        Me.cb_5.TabIndex = 190
        Me.cb_5.Text = "Analisi di Stabilità Cuneo di roccia"
        Me.cb_5.UseVisualStyleBackColor = False
        '
        'cb_6
        '
        Me.cb_6.AutoSize = True
        Me.cb_6.BackColor = System.Drawing.Color.Transparent
        Me.cb_6.Checked = True
        Me.cb_6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_6.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_6.Location = New System.Drawing.Point(13, 194)
        Me.cb_6.Name = "cb_6"
        Me.cb_6.Size = New System.Drawing.Size(157, 17)
        Me.cb_6.TabIndex = 191
        Me.cb_6.Text = "Analisi di Caduta Massi"
        Me.cb_6.UseVisualStyleBackColor = False
        '
        'cb_7
        '
        Me.cb_7.AutoSize = True
        Me.cb_7.BackColor = System.Drawing.Color.Transparent
        Me.cb_7.Checked = True
        Me.cb_7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_7.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_7.Location = New System.Drawing.Point(13, 148)
        Me.cb_7.Name = "cb_7"
        Me.cb_7.Size = New System.Drawing.Size(177, 17)
        Me.cb_7.TabIndex = 192
        Me.cb_7.Text = "Analisi di Stabilità Planare"
        Me.cb_7.UseVisualStyleBackColor = False
        '
        'OpzRelazione
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(305, 243)
        Me.Controls.Add(Me.cb_7)
        Me.Controls.Add(Me.cb_6)
        Me.Controls.Add(Me.cb_5)
        Me.Controls.Add(Me.cb_4)
        Me.Controls.Add(Me.cb_3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_datiGen_confEsci)
        Me.Controls.Add(Me.cb_2)
        Me.Controls.Add(Me.cb_1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpzRelazione"
        Me.ShowInTaskbar = False
        Me.Text = "Relazione Personalizzata"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_datiGen_confEsci As System.Windows.Forms.Button
    Friend WithEvents cb_2 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_1 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_3 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_4 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_5 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_6 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_7 As System.Windows.Forms.CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NI00_schemanodo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NI00_schemanodo))
        Me.c_schemanodo = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.sfondo_c = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_interastruttura = New System.Windows.Forms.CheckBox()
        Me.c_numerazionenodi = New System.Windows.Forms.CheckBox()
        Me.c_tuttiinodi = New System.Windows.Forms.CheckBox()
        Me.c_nomnod = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c_nronod = New System.Windows.Forms.TextBox()
        Me.c_rifRis_versori = New System.Windows.Forms.TextBox()
        Me.c_sistemaRisultati = New System.Windows.Forms.CheckBox()
        Me.c_punast = New System.Windows.Forms.ComboBox()
        Me.c_sistemaLocaleAsta = New System.Windows.Forms.CheckBox()
        Me.c_numerazioneaste = New System.Windows.Forms.CheckBox()
        Me.c_assiglobali = New System.Windows.Forms.CheckBox()
        Me.c_disaggiorna = New System.Windows.Forms.Button()
        Me.c_assoZ = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_assoX = New System.Windows.Forms.TextBox()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.azione_c = New System.Windows.Forms.ToolStripLabel()
        Me.inptast_c = New System.Windows.Forms.TextBox()
        Me.PanelBasso = New System.Windows.Forms.Panel()
        Me.infomat_c = New System.Windows.Forms.Label()
        Me.informa_c = New System.Windows.Forms.Label()
        Me.aiuto_c = New System.Windows.Forms.Label()
        Me.coordinate_c = New System.Windows.Forms.Label()
        CType(Me.c_schemanodo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.PanelBasso.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_schemanodo
        '
        Me.c_schemanodo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_schemanodo.BackColor = System.Drawing.Color.Black
        Me.c_schemanodo.Location = New System.Drawing.Point(2, 28)
        Me.c_schemanodo.Name = "c_schemanodo"
        Me.c_schemanodo.Size = New System.Drawing.Size(686, 529)
        Me.c_schemanodo.TabIndex = 13
        Me.c_schemanodo.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.sfondo_c)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.c_interastruttura)
        Me.Panel1.Controls.Add(Me.c_numerazionenodi)
        Me.Panel1.Controls.Add(Me.c_tuttiinodi)
        Me.Panel1.Controls.Add(Me.c_nomnod)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.c_nronod)
        Me.Panel1.Controls.Add(Me.c_rifRis_versori)
        Me.Panel1.Controls.Add(Me.c_sistemaRisultati)
        Me.Panel1.Controls.Add(Me.c_punast)
        Me.Panel1.Controls.Add(Me.c_sistemaLocaleAsta)
        Me.Panel1.Controls.Add(Me.c_numerazioneaste)
        Me.Panel1.Controls.Add(Me.c_assiglobali)
        Me.Panel1.Controls.Add(Me.c_disaggiorna)
        Me.Panel1.Controls.Add(Me.c_assoZ)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.c_assoX)
        Me.Panel1.Location = New System.Drawing.Point(690, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(201, 532)
        Me.Panel1.TabIndex = 114
        '
        'sfondo_c
        '
        Me.sfondo_c.Image = My.Resources.Resources.m_sfondoN_B
        Me.sfondo_c.Location = New System.Drawing.Point(11, 40)
        Me.sfondo_c.Name = "sfondo_c"
        Me.sfondo_c.Size = New System.Drawing.Size(24, 28)
        Me.sfondo_c.TabIndex = 183
        Me.sfondo_c.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 13)
        Me.Label4.TabIndex = 194
        Me.Label4.Text = "(il primo e' quello base)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 193
        Me.Label3.Text = "Nodo evidenziato :"
        '
        'c_interastruttura
        '
        Me.c_interastruttura.AutoSize = True
        Me.c_interastruttura.Checked = True
        Me.c_interastruttura.CheckState = System.Windows.Forms.CheckState.Checked
        Me.c_interastruttura.Location = New System.Drawing.Point(13, 145)
        Me.c_interastruttura.Name = "c_interastruttura"
        Me.c_interastruttura.Size = New System.Drawing.Size(94, 17)
        Me.c_interastruttura.TabIndex = 192
        Me.c_interastruttura.Text = "Intera struttura"
        Me.c_interastruttura.UseVisualStyleBackColor = True
        '
        'c_numerazionenodi
        '
        Me.c_numerazionenodi.AutoSize = True
        Me.c_numerazionenodi.Location = New System.Drawing.Point(14, 228)
        Me.c_numerazionenodi.Name = "c_numerazionenodi"
        Me.c_numerazionenodi.Size = New System.Drawing.Size(111, 17)
        Me.c_numerazionenodi.TabIndex = 191
        Me.c_numerazionenodi.Text = "Numerazione nodi"
        Me.c_numerazionenodi.UseVisualStyleBackColor = True
        '
        'c_tuttiinodi
        '
        Me.c_tuttiinodi.AutoSize = True
        Me.c_tuttiinodi.Checked = True
        Me.c_tuttiinodi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.c_tuttiinodi.Location = New System.Drawing.Point(13, 166)
        Me.c_tuttiinodi.Name = "c_tuttiinodi"
        Me.c_tuttiinodi.Size = New System.Drawing.Size(75, 17)
        Me.c_tuttiinodi.TabIndex = 190
        Me.c_tuttiinodi.Text = "Tutti i nodi"
        Me.c_tuttiinodi.UseVisualStyleBackColor = True
        '
        'c_nomnod
        '
        Me.c_nomnod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_nomnod.FormattingEnabled = True
        Me.c_nomnod.Location = New System.Drawing.Point(141, 115)
        Me.c_nomnod.Name = "c_nomnod"
        Me.c_nomnod.Size = New System.Drawing.Size(51, 21)
        Me.c_nomnod.TabIndex = 189
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 188
        Me.Label2.Text = "Numero nodi :"
        '
        'c_nronod
        '
        Me.c_nronod.Location = New System.Drawing.Point(144, 80)
        Me.c_nronod.Name = "c_nronod"
        Me.c_nronod.ReadOnly = True
        Me.c_nronod.Size = New System.Drawing.Size(48, 20)
        Me.c_nronod.TabIndex = 187
        Me.c_nronod.Text = "30"
        '
        'c_rifRis_versori
        '
        Me.c_rifRis_versori.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_rifRis_versori.Location = New System.Drawing.Point(36, 292)
        Me.c_rifRis_versori.Multiline = True
        Me.c_rifRis_versori.Name = "c_rifRis_versori"
        Me.c_rifRis_versori.ReadOnly = True
        Me.c_rifRis_versori.Size = New System.Drawing.Size(154, 68)
        Me.c_rifRis_versori.TabIndex = 186
        '
        'c_sistemaRisultati
        '
        Me.c_sistemaRisultati.AutoSize = True
        Me.c_sistemaRisultati.Location = New System.Drawing.Point(14, 272)
        Me.c_sistemaRisultati.Name = "c_sistemaRisultati"
        Me.c_sistemaRisultati.Size = New System.Drawing.Size(163, 17)
        Me.c_sistemaRisultati.TabIndex = 185
        Me.c_sistemaRisultati.Text = "Sistema risultati (nodo base) :"
        Me.c_sistemaRisultati.UseVisualStyleBackColor = True
        '
        'c_punast
        '
        Me.c_punast.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_punast.FormattingEnabled = True
        Me.c_punast.Location = New System.Drawing.Point(140, 246)
        Me.c_punast.Name = "c_punast"
        Me.c_punast.Size = New System.Drawing.Size(51, 21)
        Me.c_punast.TabIndex = 184
        '
        'c_sistemaLocaleAsta
        '
        Me.c_sistemaLocaleAsta.AutoSize = True
        Me.c_sistemaLocaleAsta.Location = New System.Drawing.Point(14, 248)
        Me.c_sistemaLocaleAsta.Name = "c_sistemaLocaleAsta"
        Me.c_sistemaLocaleAsta.Size = New System.Drawing.Size(120, 17)
        Me.c_sistemaLocaleAsta.TabIndex = 183
        Me.c_sistemaLocaleAsta.Text = "Sistema locale asta:"
        Me.c_sistemaLocaleAsta.UseVisualStyleBackColor = True
        '
        'c_numerazioneaste
        '
        Me.c_numerazioneaste.AutoSize = True
        Me.c_numerazioneaste.Location = New System.Drawing.Point(14, 209)
        Me.c_numerazioneaste.Name = "c_numerazioneaste"
        Me.c_numerazioneaste.Size = New System.Drawing.Size(111, 17)
        Me.c_numerazioneaste.TabIndex = 182
        Me.c_numerazioneaste.Text = "Numerazione aste"
        Me.c_numerazioneaste.UseVisualStyleBackColor = True
        '
        'c_assiglobali
        '
        Me.c_assiglobali.AutoSize = True
        Me.c_assiglobali.Location = New System.Drawing.Point(14, 189)
        Me.c_assiglobali.Name = "c_assiglobali"
        Me.c_assiglobali.Size = New System.Drawing.Size(78, 17)
        Me.c_assiglobali.TabIndex = 181
        Me.c_assiglobali.Text = "Assi globali"
        Me.c_assiglobali.UseVisualStyleBackColor = True
        '
        'c_disaggiorna
        '
        Me.c_disaggiorna.Location = New System.Drawing.Point(126, 41)
        Me.c_disaggiorna.Name = "c_disaggiorna"
        Me.c_disaggiorna.Size = New System.Drawing.Size(68, 28)
        Me.c_disaggiorna.TabIndex = 180
        Me.c_disaggiorna.Text = "Aggiorna"
        Me.c_disaggiorna.UseVisualStyleBackColor = True
        '
        'c_assoZ
        '
        Me.c_assoZ.Location = New System.Drawing.Point(147, 12)
        Me.c_assoZ.Name = "c_assoZ"
        Me.c_assoZ.Size = New System.Drawing.Size(47, 20)
        Me.c_assoZ.TabIndex = 117
        Me.c_assoZ.Text = "30"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 115
        Me.Label1.Text = "Assonomeria :"
        '
        'c_assoX
        '
        Me.c_assoX.Location = New System.Drawing.Point(89, 12)
        Me.c_assoX.Name = "c_assoX"
        Me.c_assoX.Size = New System.Drawing.Size(48, 20)
        Me.c_assoX.TabIndex = 114
        Me.c_assoX.Text = "30"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.azione_c})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(893, 25)
        Me.ToolStrip2.TabIndex = 115
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'azione_c
        '
        Me.azione_c.Name = "azione_c"
        Me.azione_c.Size = New System.Drawing.Size(120, 22)
        Me.azione_c.Text = "Inserisci un comando"
        '
        'inptast_c
        '
        Me.inptast_c.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.inptast_c.Location = New System.Drawing.Point(687, 4)
        Me.inptast_c.Name = "inptast_c"
        Me.inptast_c.Size = New System.Drawing.Size(200, 20)
        Me.inptast_c.TabIndex = 116
        '
        'PanelBasso
        '
        Me.PanelBasso.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelBasso.Controls.Add(Me.infomat_c)
        Me.PanelBasso.Controls.Add(Me.informa_c)
        Me.PanelBasso.Controls.Add(Me.aiuto_c)
        Me.PanelBasso.Controls.Add(Me.coordinate_c)
        Me.PanelBasso.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBasso.Location = New System.Drawing.Point(0, 558)
        Me.PanelBasso.Name = "PanelBasso"
        Me.PanelBasso.Size = New System.Drawing.Size(893, 23)
        Me.PanelBasso.TabIndex = 117
        '
        'infomat_c
        '
        Me.infomat_c.Dock = System.Windows.Forms.DockStyle.Left
        Me.infomat_c.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.infomat_c.Location = New System.Drawing.Point(668, 0)
        Me.infomat_c.Name = "infomat_c"
        Me.infomat_c.Size = New System.Drawing.Size(226, 19)
        Me.infomat_c.TabIndex = 4
        Me.infomat_c.Text = "infomat"
        Me.infomat_c.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'informa_c
        '
        Me.informa_c.Dock = System.Windows.Forms.DockStyle.Left
        Me.informa_c.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.informa_c.Location = New System.Drawing.Point(334, 0)
        Me.informa_c.Name = "informa_c"
        Me.informa_c.Size = New System.Drawing.Size(334, 19)
        Me.informa_c.TabIndex = 3
        Me.informa_c.Text = "informa"
        Me.informa_c.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'aiuto_c
        '
        Me.aiuto_c.Dock = System.Windows.Forms.DockStyle.Left
        Me.aiuto_c.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aiuto_c.Location = New System.Drawing.Point(0, 0)
        Me.aiuto_c.Name = "aiuto_c"
        Me.aiuto_c.Size = New System.Drawing.Size(334, 19)
        Me.aiuto_c.TabIndex = 2
        Me.aiuto_c.Text = "aiuto"
        Me.aiuto_c.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'coordinate_c
        '
        Me.coordinate_c.Dock = System.Windows.Forms.DockStyle.Right
        Me.coordinate_c.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.coordinate_c.Location = New System.Drawing.Point(737, 0)
        Me.coordinate_c.Name = "coordinate_c"
        Me.coordinate_c.Size = New System.Drawing.Size(152, 19)
        Me.coordinate_c.TabIndex = 1
        Me.coordinate_c.Text = "Z=0 Y=0"
        Me.coordinate_c.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NI00_schemanodo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(893, 581)
        Me.Controls.Add(Me.PanelBasso)
        Me.Controls.Add(Me.inptast_c)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.c_schemanodo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "NI00_schemanodo"
        Me.Text = "SCHEMA NODO"
        CType(Me.c_schemanodo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.PanelBasso.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents c_schemanodo As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents c_assoZ As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_assoX As System.Windows.Forms.TextBox
    Friend WithEvents c_disaggiorna As System.Windows.Forms.Button
    Friend WithEvents c_assiglobali As System.Windows.Forms.CheckBox
    Friend WithEvents c_numerazioneaste As System.Windows.Forms.CheckBox
    Friend WithEvents c_sistemaLocaleAsta As System.Windows.Forms.CheckBox
    Friend WithEvents c_punast As System.Windows.Forms.ComboBox
    Friend WithEvents c_sistemaRisultati As System.Windows.Forms.CheckBox
    Friend WithEvents c_rifRis_versori As System.Windows.Forms.TextBox
    Friend WithEvents c_nomnod As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents c_nronod As System.Windows.Forms.TextBox
    Friend WithEvents c_tuttiinodi As System.Windows.Forms.CheckBox
    Friend WithEvents c_numerazionenodi As System.Windows.Forms.CheckBox
    Friend WithEvents c_interastruttura As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents azione_c As System.Windows.Forms.ToolStripLabel
    Friend WithEvents inptast_c As System.Windows.Forms.TextBox
    Friend WithEvents PanelBasso As System.Windows.Forms.Panel
    Friend WithEvents infomat_c As System.Windows.Forms.Label
    Friend WithEvents informa_c As System.Windows.Forms.Label
    Friend WithEvents aiuto_c As System.Windows.Forms.Label
    Friend WithEvents coordinate_c As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents sfondo_c As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Principale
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principale))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bt_pilastri_a = New MideVan.CtrTastoTondo()
        Me.bt_muro_port = New MideVan.CtrTastoTondo()
        Me.bt_travi = New MideVan.CtrTastoTondo()
        Me.bt_solai = New MideVan.CtrTastoTondo()
        Me.bt_pilastri_b = New MideVan.CtrTastoTondo()
        Me.bt_muro_non_port = New MideVan.CtrTastoTondo()
        Me.txt_descriz = New System.Windows.Forms.TextBox()
        Me.bt_piastre_piane = New MideVan.CtrTastoTondo()
        Me.bt_piastre_nerv = New MideVan.CtrTastoTondo()
        Me.bt_relazione = New MideVan.CtrTastoTondo()
        Me.pb_nervata = New System.Windows.Forms.PictureBox()
        Me.pb_piastra = New System.Windows.Forms.PictureBox()
        Me.pb_trave = New System.Windows.Forms.PictureBox()
        Me.pb_muroport = New System.Windows.Forms.PictureBox()
        Me.pb_murinoport = New System.Windows.Forms.PictureBox()
        Me.pb_pilastro = New System.Windows.Forms.PictureBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.pb_nervata, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_piastra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_trave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_muroport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_murinoport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_pilastro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(643, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Metodo tabellare per il calcolo della resistenza al fuoco secondo l'EN 1992-1-2: 2" & _
    "004"
        '
        'bt_pilastri_a
        '
        Me.bt_pilastri_a.AltezzaSmussatura = 2
        Me.bt_pilastri_a.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.bt_pilastri_a.Cupola = True
        Me.bt_pilastri_a.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_pilastri_a.Location = New System.Drawing.Point(45, 58)
        Me.bt_pilastri_a.Name = "bt_pilastri_a"
        Me.bt_pilastri_a.Nicchia = 0
        Me.bt_pilastri_a.ProfonditaSmussatura = 2
        Me.bt_pilastri_a.Size = New System.Drawing.Size(121, 40)
        Me.bt_pilastri_a.TabIndex = 135
        Me.bt_pilastri_a.Text = "PILASTRI - A"
        Me.bt_pilastri_a.UseVisualStyleBackColor = False
        '
        'bt_muro_port
        '
        Me.bt_muro_port.AltezzaSmussatura = 2
        Me.bt_muro_port.BackColor = System.Drawing.Color.Gold
        Me.bt_muro_port.Cupola = True
        Me.bt_muro_port.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_muro_port.Location = New System.Drawing.Point(216, 108)
        Me.bt_muro_port.Name = "bt_muro_port"
        Me.bt_muro_port.Nicchia = 0
        Me.bt_muro_port.ProfonditaSmussatura = 2
        Me.bt_muro_port.Size = New System.Drawing.Size(121, 40)
        Me.bt_muro_port.TabIndex = 136
        Me.bt_muro_port.Text = "MURI portanti"
        Me.bt_muro_port.UseVisualStyleBackColor = False
        '
        'bt_travi
        '
        Me.bt_travi.AltezzaSmussatura = 2
        Me.bt_travi.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bt_travi.Cupola = True
        Me.bt_travi.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_travi.Location = New System.Drawing.Point(46, 158)
        Me.bt_travi.Name = "bt_travi"
        Me.bt_travi.Nicchia = 0
        Me.bt_travi.ProfonditaSmussatura = 2
        Me.bt_travi.Size = New System.Drawing.Size(121, 40)
        Me.bt_travi.TabIndex = 137
        Me.bt_travi.Text = "TRAVI"
        Me.bt_travi.UseVisualStyleBackColor = False
        '
        'bt_solai
        '
        Me.bt_solai.AltezzaSmussatura = 2
        Me.bt_solai.BackColor = System.Drawing.Color.FromArgb(CType(CType(176, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.bt_solai.Cupola = True
        Me.bt_solai.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_solai.Location = New System.Drawing.Point(216, 158)
        Me.bt_solai.Name = "bt_solai"
        Me.bt_solai.Nicchia = 0
        Me.bt_solai.ProfonditaSmussatura = 2
        Me.bt_solai.Size = New System.Drawing.Size(121, 40)
        Me.bt_solai.TabIndex = 138
        Me.bt_solai.Text = "PIASTRE PIENE"
        Me.bt_solai.UseVisualStyleBackColor = False
        '
        'bt_pilastri_b
        '
        Me.bt_pilastri_b.AltezzaSmussatura = 2
        Me.bt_pilastri_b.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.bt_pilastri_b.Cupola = True
        Me.bt_pilastri_b.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_pilastri_b.Location = New System.Drawing.Point(216, 58)
        Me.bt_pilastri_b.Name = "bt_pilastri_b"
        Me.bt_pilastri_b.Nicchia = 0
        Me.bt_pilastri_b.ProfonditaSmussatura = 2
        Me.bt_pilastri_b.Size = New System.Drawing.Size(121, 40)
        Me.bt_pilastri_b.TabIndex = 139
        Me.bt_pilastri_b.Text = "PILASTRI - B"
        Me.bt_pilastri_b.UseVisualStyleBackColor = False
        '
        'bt_muro_non_port
        '
        Me.bt_muro_non_port.AltezzaSmussatura = 2
        Me.bt_muro_non_port.BackColor = System.Drawing.Color.Gold
        Me.bt_muro_non_port.Cupola = True
        Me.bt_muro_non_port.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_muro_non_port.Location = New System.Drawing.Point(46, 108)
        Me.bt_muro_non_port.Name = "bt_muro_non_port"
        Me.bt_muro_non_port.Nicchia = 0
        Me.bt_muro_non_port.ProfonditaSmussatura = 2
        Me.bt_muro_non_port.Size = New System.Drawing.Size(121, 40)
        Me.bt_muro_non_port.TabIndex = 140
        Me.bt_muro_non_port.Text = "MURI non port"
        Me.bt_muro_non_port.UseVisualStyleBackColor = False
        '
        'txt_descriz
        '
        Me.txt_descriz.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_descriz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_descriz.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descriz.Location = New System.Drawing.Point(12, 273)
        Me.txt_descriz.Multiline = True
        Me.txt_descriz.Name = "txt_descriz"
        Me.txt_descriz.ReadOnly = True
        Me.txt_descriz.Size = New System.Drawing.Size(364, 185)
        Me.txt_descriz.TabIndex = 141
        '
        'bt_piastre_piane
        '
        Me.bt_piastre_piane.AltezzaSmussatura = 2
        Me.bt_piastre_piane.BackColor = System.Drawing.Color.FromArgb(CType(CType(176, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.bt_piastre_piane.Cupola = True
        Me.bt_piastre_piane.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_piastre_piane.Location = New System.Drawing.Point(46, 207)
        Me.bt_piastre_piane.Name = "bt_piastre_piane"
        Me.bt_piastre_piane.Nicchia = 0
        Me.bt_piastre_piane.ProfonditaSmussatura = 2
        Me.bt_piastre_piane.Size = New System.Drawing.Size(121, 40)
        Me.bt_piastre_piane.TabIndex = 142
        Me.bt_piastre_piane.Text = "PIASTRE PIANE"
        Me.bt_piastre_piane.UseVisualStyleBackColor = False
        '
        'bt_piastre_nerv
        '
        Me.bt_piastre_nerv.AltezzaSmussatura = 2
        Me.bt_piastre_nerv.BackColor = System.Drawing.Color.FromArgb(CType(CType(176, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.bt_piastre_nerv.Cupola = True
        Me.bt_piastre_nerv.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_piastre_nerv.Location = New System.Drawing.Point(216, 207)
        Me.bt_piastre_nerv.Name = "bt_piastre_nerv"
        Me.bt_piastre_nerv.Nicchia = 0
        Me.bt_piastre_nerv.ProfonditaSmussatura = 2
        Me.bt_piastre_nerv.Size = New System.Drawing.Size(121, 40)
        Me.bt_piastre_nerv.TabIndex = 143
        Me.bt_piastre_nerv.Text = "PIASTRE NERV."
        Me.bt_piastre_nerv.UseVisualStyleBackColor = False
        '
        'bt_relazione
        '
        Me.bt_relazione.AltezzaSmussatura = 2
        Me.bt_relazione.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.bt_relazione.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.bt_relazione.Cupola = True
        Me.bt_relazione.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_relazione.Location = New System.Drawing.Point(452, 58)
        Me.bt_relazione.Name = "bt_relazione"
        Me.bt_relazione.Nicchia = 0
        Me.bt_relazione.ProfonditaSmussatura = 2
        Me.bt_relazione.Size = New System.Drawing.Size(121, 40)
        Me.bt_relazione.TabIndex = 145
        Me.bt_relazione.Text = "RELAZIONE"
        Me.bt_relazione.UseVisualStyleBackColor = False
        '
        'pb_nervata
        '
        Me.pb_nervata.BackgroundImage = CType(resources.GetObject("pb_nervata.BackgroundImage"), System.Drawing.Image)
        Me.pb_nervata.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_nervata.Location = New System.Drawing.Point(411, 158)
        Me.pb_nervata.Name = "pb_nervata"
        Me.pb_nervata.Size = New System.Drawing.Size(225, 132)
        Me.pb_nervata.TabIndex = 151
        Me.pb_nervata.TabStop = False
        '
        'pb_piastra
        '
        Me.pb_piastra.BackgroundImage = CType(resources.GetObject("pb_piastra.BackgroundImage"), System.Drawing.Image)
        Me.pb_piastra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_piastra.Location = New System.Drawing.Point(411, 158)
        Me.pb_piastra.Name = "pb_piastra"
        Me.pb_piastra.Size = New System.Drawing.Size(225, 171)
        Me.pb_piastra.TabIndex = 150
        Me.pb_piastra.TabStop = False
        '
        'pb_trave
        '
        Me.pb_trave.BackgroundImage = CType(resources.GetObject("pb_trave.BackgroundImage"), System.Drawing.Image)
        Me.pb_trave.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_trave.Location = New System.Drawing.Point(427, 156)
        Me.pb_trave.Name = "pb_trave"
        Me.pb_trave.Size = New System.Drawing.Size(191, 160)
        Me.pb_trave.TabIndex = 149
        Me.pb_trave.TabStop = False
        '
        'pb_muroport
        '
        Me.pb_muroport.BackgroundImage = CType(resources.GetObject("pb_muroport.BackgroundImage"), System.Drawing.Image)
        Me.pb_muroport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_muroport.Location = New System.Drawing.Point(457, 158)
        Me.pb_muroport.Name = "pb_muroport"
        Me.pb_muroport.Size = New System.Drawing.Size(130, 266)
        Me.pb_muroport.TabIndex = 148
        Me.pb_muroport.TabStop = False
        '
        'pb_murinoport
        '
        Me.pb_murinoport.BackgroundImage = CType(resources.GetObject("pb_murinoport.BackgroundImage"), System.Drawing.Image)
        Me.pb_murinoport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pb_murinoport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_murinoport.Location = New System.Drawing.Point(461, 158)
        Me.pb_murinoport.Name = "pb_murinoport"
        Me.pb_murinoport.Size = New System.Drawing.Size(116, 266)
        Me.pb_murinoport.TabIndex = 147
        Me.pb_murinoport.TabStop = False
        '
        'pb_pilastro
        '
        Me.pb_pilastro.BackgroundImage = CType(resources.GetObject("pb_pilastro.BackgroundImage"), System.Drawing.Image)
        Me.pb_pilastro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_pilastro.Location = New System.Drawing.Point(446, 158)
        Me.pb_pilastro.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pb_pilastro.Name = "pb_pilastro"
        Me.pb_pilastro.Size = New System.Drawing.Size(150, 266)
        Me.pb_pilastro.TabIndex = 146
        Me.pb_pilastro.TabStop = False
        '
        'Principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(654, 483)
        Me.Controls.Add(Me.pb_nervata)
        Me.Controls.Add(Me.pb_piastra)
        Me.Controls.Add(Me.pb_trave)
        Me.Controls.Add(Me.pb_muroport)
        Me.Controls.Add(Me.pb_murinoport)
        Me.Controls.Add(Me.pb_pilastro)
        Me.Controls.Add(Me.bt_relazione)
        Me.Controls.Add(Me.bt_piastre_nerv)
        Me.Controls.Add(Me.bt_piastre_piane)
        Me.Controls.Add(Me.txt_descriz)
        Me.Controls.Add(Me.bt_muro_non_port)
        Me.Controls.Add(Me.bt_pilastri_b)
        Me.Controls.Add(Me.bt_solai)
        Me.Controls.Add(Me.bt_travi)
        Me.Controls.Add(Me.bt_muro_port)
        Me.Controls.Add(Me.bt_pilastri_a)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Principale"
        Me.Text = "Resistenza all'incendio secondo il metodo tabellare"
        CType(Me.pb_nervata, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_piastra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_trave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_muroport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_murinoport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_pilastro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bt_pilastri_a As MideVan.CtrTastoTondo
    Friend WithEvents bt_muro_port As MideVan.CtrTastoTondo
    Friend WithEvents bt_travi As MideVan.CtrTastoTondo
    Friend WithEvents bt_solai As MideVan.CtrTastoTondo
    Friend WithEvents bt_pilastri_b As MideVan.CtrTastoTondo
    Friend WithEvents bt_muro_non_port As MideVan.CtrTastoTondo
    Friend WithEvents txt_descriz As System.Windows.Forms.TextBox
    Friend WithEvents bt_piastre_piane As MideVan.CtrTastoTondo
    Friend WithEvents bt_piastre_nerv As MideVan.CtrTastoTondo
    Friend WithEvents bt_relazione As MideVan.CtrTastoTondo
    Friend WithEvents pb_nervata As System.Windows.Forms.PictureBox
    Friend WithEvents pb_piastra As System.Windows.Forms.PictureBox
    Friend WithEvents pb_trave As System.Windows.Forms.PictureBox
    Friend WithEvents pb_muroport As System.Windows.Forms.PictureBox
    Friend WithEvents pb_murinoport As System.Windows.Forms.PictureBox
    Friend WithEvents pb_pilastro As System.Windows.Forms.PictureBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

End Class

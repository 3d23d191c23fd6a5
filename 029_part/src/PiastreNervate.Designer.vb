<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PiastreNervate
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
    'Può essere modificata in Progettazione Windows Form  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PiastreNervate))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_descri = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.rb_calcola_resist = New System.Windows.Forms.RadioButton()
        Me.gb_calcola_resist = New System.Windows.Forms.GroupBox()
        Me.txt_dim_partenza = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cb_dim_partenza = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_rei_arrivo = New System.Windows.Forms.TextBox()
        Me.bt_calcola1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rb_calcola_dimensioni = New System.Windows.Forms.RadioButton()
        Me.gb_calcola_dimensioni = New System.Windows.Forms.GroupBox()
        Me.txt_dim_arrivo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cb_dim_arrivo = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cb_rei_partenza = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.bt_calcola2 = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.Relazione = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rb_lato_vincol = New System.Windows.Forms.RadioButton()
        Me.rb_sempl_appog = New System.Windows.Forms.RadioButton()
        Me.Err_Prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.gb_calcola_resist.SuspendLayout()
        Me.gb_calcola_dimensioni.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(12, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(520, 188)
        Me.Panel1.TabIndex = 0
        '
        'txt_descri
        '
        Me.txt_descri.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descri.ForeColor = System.Drawing.Color.Black
        Me.txt_descri.Location = New System.Drawing.Point(123, 219)
        Me.txt_descri.Name = "txt_descri"
        Me.txt_descri.Size = New System.Drawing.Size(409, 22)
        Me.txt_descri.TabIndex = 85
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(9, 222)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 16)
        Me.Label11.TabIndex = 84
        Me.Label11.Text = "Descrizione caso"
        '
        'rb_calcola_resist
        '
        Me.rb_calcola_resist.AutoSize = True
        Me.rb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_resist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_resist.ForeColor = System.Drawing.Color.DeepPink
        Me.rb_calcola_resist.Location = New System.Drawing.Point(24, 300)
        Me.rb_calcola_resist.Name = "rb_calcola_resist"
        Me.rb_calcola_resist.Size = New System.Drawing.Size(142, 20)
        Me.rb_calcola_resist.TabIndex = 87
        Me.rb_calcola_resist.TabStop = True
        Me.rb_calcola_resist.Text = "Calcola resistenza"
        Me.rb_calcola_resist.UseVisualStyleBackColor = False
        '
        'gb_calcola_resist
        '
        Me.gb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_resist.Controls.Add(Me.txt_dim_partenza)
        Me.gb_calcola_resist.Controls.Add(Me.Label1)
        Me.gb_calcola_resist.Controls.Add(Me.cb_dim_partenza)
        Me.gb_calcola_resist.Controls.Add(Me.Label9)
        Me.gb_calcola_resist.Controls.Add(Me.txt_rei_arrivo)
        Me.gb_calcola_resist.Controls.Add(Me.bt_calcola1)
        Me.gb_calcola_resist.Controls.Add(Me.Label3)
        Me.gb_calcola_resist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_calcola_resist.Location = New System.Drawing.Point(12, 303)
        Me.gb_calcola_resist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Name = "gb_calcola_resist"
        Me.gb_calcola_resist.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Size = New System.Drawing.Size(520, 87)
        Me.gb_calcola_resist.TabIndex = 86
        Me.gb_calcola_resist.TabStop = False
        '
        'txt_dim_partenza
        '
        Me.txt_dim_partenza.Location = New System.Drawing.Point(192, 53)
        Me.txt_dim_partenza.Name = "txt_dim_partenza"
        Me.txt_dim_partenza.ReadOnly = True
        Me.txt_dim_partenza.Size = New System.Drawing.Size(98, 22)
        Me.txt_dim_partenza.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 16)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "spes. piastra hs / dist. assiale"
        '
        'cb_dim_partenza
        '
        Me.cb_dim_partenza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_dim_partenza.FormattingEnabled = True
        Me.cb_dim_partenza.Location = New System.Drawing.Point(192, 23)
        Me.cb_dim_partenza.Name = "cb_dim_partenza"
        Me.cb_dim_partenza.Size = New System.Drawing.Size(98, 24)
        Me.cb_dim_partenza.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(370, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "REI:"
        '
        'txt_rei_arrivo
        '
        Me.txt_rei_arrivo.Location = New System.Drawing.Point(405, 53)
        Me.txt_rei_arrivo.Name = "txt_rei_arrivo"
        Me.txt_rei_arrivo.ReadOnly = True
        Me.txt_rei_arrivo.Size = New System.Drawing.Size(98, 22)
        Me.txt_rei_arrivo.TabIndex = 8
        '
        'bt_calcola1
        '
        Me.bt_calcola1.Image = CType(resources.GetObject("bt_calcola1.Image"), System.Drawing.Image)
        Me.bt_calcola1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola1.Location = New System.Drawing.Point(405, 23)
        Me.bt_calcola1.Name = "bt_calcola1"
        Me.bt_calcola1.Size = New System.Drawing.Size(79, 25)
        Me.bt_calcola1.TabIndex = 4
        Me.bt_calcola1.Text = "Calcola"
        Me.bt_calcola1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(179, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "largh. costola b / dist. assiale"
        '
        'rb_calcola_dimensioni
        '
        Me.rb_calcola_dimensioni.AutoSize = True
        Me.rb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_dimensioni.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_dimensioni.ForeColor = System.Drawing.Color.DeepPink
        Me.rb_calcola_dimensioni.Location = New System.Drawing.Point(24, 401)
        Me.rb_calcola_dimensioni.Name = "rb_calcola_dimensioni"
        Me.rb_calcola_dimensioni.Size = New System.Drawing.Size(200, 20)
        Me.rb_calcola_dimensioni.TabIndex = 88
        Me.rb_calcola_dimensioni.TabStop = True
        Me.rb_calcola_dimensioni.Text = "Calcola dimensioni minime"
        Me.rb_calcola_dimensioni.UseVisualStyleBackColor = False
        '
        'gb_calcola_dimensioni
        '
        Me.gb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_dimensioni.Controls.Add(Me.txt_dim_arrivo)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label2)
        Me.gb_calcola_dimensioni.Controls.Add(Me.cb_dim_arrivo)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label5)
        Me.gb_calcola_dimensioni.Controls.Add(Me.cb_rei_partenza)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label4)
        Me.gb_calcola_dimensioni.Controls.Add(Me.bt_calcola2)
        Me.gb_calcola_dimensioni.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_calcola_dimensioni.Location = New System.Drawing.Point(12, 404)
        Me.gb_calcola_dimensioni.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Name = "gb_calcola_dimensioni"
        Me.gb_calcola_dimensioni.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Size = New System.Drawing.Size(520, 87)
        Me.gb_calcola_dimensioni.TabIndex = 89
        Me.gb_calcola_dimensioni.TabStop = False
        '
        'txt_dim_arrivo
        '
        Me.txt_dim_arrivo.Location = New System.Drawing.Point(405, 53)
        Me.txt_dim_arrivo.Name = "txt_dim_arrivo"
        Me.txt_dim_arrivo.ReadOnly = True
        Me.txt_dim_arrivo.Size = New System.Drawing.Size(98, 21)
        Me.txt_dim_arrivo.TabIndex = 31
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(220, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(172, 15)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "spes. piastra hs / dist. assiale"
        '
        'cb_dim_arrivo
        '
        Me.cb_dim_arrivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_dim_arrivo.FormattingEnabled = True
        Me.cb_dim_arrivo.Location = New System.Drawing.Point(405, 23)
        Me.cb_dim_arrivo.Name = "cb_dim_arrivo"
        Me.cb_dim_arrivo.Size = New System.Drawing.Size(98, 23)
        Me.cb_dim_arrivo.TabIndex = 29
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(220, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(167, 15)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "largh. costola b / dist. assiale"
        '
        'cb_rei_partenza
        '
        Me.cb_rei_partenza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_rei_partenza.FormattingEnabled = True
        Me.cb_rei_partenza.Location = New System.Drawing.Point(45, 23)
        Me.cb_rei_partenza.Name = "cb_rei_partenza"
        Me.cb_rei_partenza.Size = New System.Drawing.Size(93, 23)
        Me.cb_rei_partenza.TabIndex = 27
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 15)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "REI:"
        '
        'bt_calcola2
        '
        Me.bt_calcola2.Image = CType(resources.GetObject("bt_calcola2.Image"), System.Drawing.Image)
        Me.bt_calcola2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola2.Location = New System.Drawing.Point(45, 52)
        Me.bt_calcola2.Name = "bt_calcola2"
        Me.bt_calcola2.Size = New System.Drawing.Size(79, 25)
        Me.bt_calcola2.TabIndex = 19
        Me.bt_calcola2.Text = "Calcola"
        Me.bt_calcola2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola2.UseVisualStyleBackColor = True
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(432, 502)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(100, 26)
        Me.Annulla.TabIndex = 92
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(316, 502)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(100, 26)
        Me.Conferma.TabIndex = 91
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Relazione
        '
        Me.Relazione.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Relazione.Image = CType(resources.GetObject("Relazione.Image"), System.Drawing.Image)
        Me.Relazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Relazione.Location = New System.Drawing.Point(201, 502)
        Me.Relazione.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Relazione.Name = "Relazione"
        Me.Relazione.Size = New System.Drawing.Size(100, 26)
        Me.Relazione.TabIndex = 90
        Me.Relazione.Text = "    Relazione"
        Me.Relazione.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.rb_lato_vincol)
        Me.GroupBox1.Controls.Add(Me.rb_sempl_appog)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 250)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(519, 41)
        Me.GroupBox1.TabIndex = 93
        Me.GroupBox1.TabStop = False
        '
        'rb_lato_vincol
        '
        Me.rb_lato_vincol.AutoSize = True
        Me.rb_lato_vincol.BackColor = System.Drawing.Color.Transparent
        Me.rb_lato_vincol.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_lato_vincol.ForeColor = System.Drawing.Color.DeepPink
        Me.rb_lato_vincol.Location = New System.Drawing.Point(300, 14)
        Me.rb_lato_vincol.Name = "rb_lato_vincol"
        Me.rb_lato_vincol.Size = New System.Drawing.Size(213, 20)
        Me.rb_lato_vincol.TabIndex = 17
        Me.rb_lato_vincol.TabStop = True
        Me.rb_lato_vincol.Text = "Con almeno un lato vincolato"
        Me.rb_lato_vincol.UseVisualStyleBackColor = False
        '
        'rb_sempl_appog
        '
        Me.rb_sempl_appog.AutoSize = True
        Me.rb_sempl_appog.BackColor = System.Drawing.Color.Transparent
        Me.rb_sempl_appog.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_sempl_appog.ForeColor = System.Drawing.Color.DeepPink
        Me.rb_sempl_appog.Location = New System.Drawing.Point(12, 14)
        Me.rb_sempl_appog.Name = "rb_sempl_appog"
        Me.rb_sempl_appog.Size = New System.Drawing.Size(202, 20)
        Me.rb_sempl_appog.TabIndex = 16
        Me.rb_sempl_appog.TabStop = True
        Me.rb_sempl_appog.Text = "Semplicemente appoggiata"
        Me.rb_sempl_appog.UseVisualStyleBackColor = False
        '
        'Err_Prov
        '
        Me.Err_Prov.ContainerControl = Me
        '
        'PiastreNervate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(547, 541)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.Relazione)
        Me.Controls.Add(Me.rb_calcola_dimensioni)
        Me.Controls.Add(Me.gb_calcola_dimensioni)
        Me.Controls.Add(Me.rb_calcola_resist)
        Me.Controls.Add(Me.gb_calcola_resist)
        Me.Controls.Add(Me.txt_descri)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PiastreNervate"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Piastre nervate armate con armatura ordinaria o da precompressione"
        Me.gb_calcola_resist.ResumeLayout(False)
        Me.gb_calcola_resist.PerformLayout()
        Me.gb_calcola_dimensioni.ResumeLayout(False)
        Me.gb_calcola_dimensioni.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txt_descri As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents rb_calcola_resist As System.Windows.Forms.RadioButton
    Friend WithEvents gb_calcola_resist As System.Windows.Forms.GroupBox
    Friend WithEvents cb_dim_partenza As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_rei_arrivo As System.Windows.Forms.TextBox
    Friend WithEvents bt_calcola1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rb_calcola_dimensioni As System.Windows.Forms.RadioButton
    Friend WithEvents gb_calcola_dimensioni As System.Windows.Forms.GroupBox
    Friend WithEvents cb_rei_partenza As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents bt_calcola2 As System.Windows.Forms.Button
    Friend WithEvents txt_dim_arrivo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cb_dim_arrivo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents Relazione As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_lato_vincol As System.Windows.Forms.RadioButton
    Friend WithEvents rb_sempl_appog As System.Windows.Forms.RadioButton
    Friend WithEvents Err_Prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents txt_dim_partenza As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class

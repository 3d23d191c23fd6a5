<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MuriNonPortanti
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MuriNonPortanti))
        Me.rb_calcola_resist = New System.Windows.Forms.RadioButton()
        Me.gb_calcola_resist = New System.Windows.Forms.GroupBox()
        Me.cb_spessore = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_rminuti = New System.Windows.Forms.TextBox()
        Me.bt_calcola1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gb_calcola_dimensioni = New System.Windows.Forms.GroupBox()
        Me.cb_rminuti = New System.Windows.Forms.ComboBox()
        Me.bt_calcola2 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_spessore = New System.Windows.Forms.TextBox()
        Me.rb_calcola_dimensioni = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Relazione = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.txt_descri = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Err_Prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.gb_calcola_resist.SuspendLayout()
        Me.gb_calcola_dimensioni.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rb_calcola_resist
        '
        Me.rb_calcola_resist.AutoSize = True
        Me.rb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_resist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_resist.ForeColor = System.Drawing.Color.OrangeRed
        Me.rb_calcola_resist.Location = New System.Drawing.Point(32, 16)
        Me.rb_calcola_resist.Name = "rb_calcola_resist"
        Me.rb_calcola_resist.Size = New System.Drawing.Size(142, 20)
        Me.rb_calcola_resist.TabIndex = 11
        Me.rb_calcola_resist.TabStop = True
        Me.rb_calcola_resist.Text = "Calcola resistenza"
        Me.rb_calcola_resist.UseVisualStyleBackColor = False
        '
        'gb_calcola_resist
        '
        Me.gb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_resist.Controls.Add(Me.cb_spessore)
        Me.gb_calcola_resist.Controls.Add(Me.Label9)
        Me.gb_calcola_resist.Controls.Add(Me.txt_rminuti)
        Me.gb_calcola_resist.Controls.Add(Me.bt_calcola1)
        Me.gb_calcola_resist.Controls.Add(Me.Label3)
        Me.gb_calcola_resist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_calcola_resist.Location = New System.Drawing.Point(20, 19)
        Me.gb_calcola_resist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Name = "gb_calcola_resist"
        Me.gb_calcola_resist.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Size = New System.Drawing.Size(278, 120)
        Me.gb_calcola_resist.TabIndex = 9
        Me.gb_calcola_resist.TabStop = False
        '
        'cb_spessore
        '
        Me.cb_spessore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_spessore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_spessore.FormattingEnabled = True
        Me.cb_spessore.Location = New System.Drawing.Point(162, 21)
        Me.cb_spessore.Name = "cb_spessore"
        Me.cb_spessore.Size = New System.Drawing.Size(100, 23)
        Me.cb_spessore.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(11, 90)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(149, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "La resistenza ricavata è:"
        '
        'txt_rminuti
        '
        Me.txt_rminuti.Location = New System.Drawing.Point(162, 87)
        Me.txt_rminuti.Name = "txt_rminuti"
        Me.txt_rminuti.ReadOnly = True
        Me.txt_rminuti.Size = New System.Drawing.Size(100, 22)
        Me.txt_rminuti.TabIndex = 8
        '
        'bt_calcola1
        '
        Me.bt_calcola1.Image = CType(resources.GetObject("bt_calcola1.Image"), System.Drawing.Image)
        Me.bt_calcola1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola1.Location = New System.Drawing.Point(90, 53)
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
        Me.Label3.Location = New System.Drawing.Point(11, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Spessore della parete:"
        '
        'gb_calcola_dimensioni
        '
        Me.gb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_dimensioni.Controls.Add(Me.cb_rminuti)
        Me.gb_calcola_dimensioni.Controls.Add(Me.bt_calcola2)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label10)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label7)
        Me.gb_calcola_dimensioni.Controls.Add(Me.txt_spessore)
        Me.gb_calcola_dimensioni.Location = New System.Drawing.Point(20, 171)
        Me.gb_calcola_dimensioni.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Name = "gb_calcola_dimensioni"
        Me.gb_calcola_dimensioni.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Size = New System.Drawing.Size(278, 120)
        Me.gb_calcola_dimensioni.TabIndex = 10
        Me.gb_calcola_dimensioni.TabStop = False
        '
        'cb_rminuti
        '
        Me.cb_rminuti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_rminuti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_rminuti.FormattingEnabled = True
        Me.cb_rminuti.Location = New System.Drawing.Point(162, 21)
        Me.cb_rminuti.Name = "cb_rminuti"
        Me.cb_rminuti.Size = New System.Drawing.Size(100, 23)
        Me.cb_rminuti.TabIndex = 13
        '
        'bt_calcola2
        '
        Me.bt_calcola2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola2.Image = CType(resources.GetObject("bt_calcola2.Image"), System.Drawing.Image)
        Me.bt_calcola2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola2.Location = New System.Drawing.Point(90, 53)
        Me.bt_calcola2.Name = "bt_calcola2"
        Me.bt_calcola2.Size = New System.Drawing.Size(79, 25)
        Me.bt_calcola2.TabIndex = 11
        Me.bt_calcola2.Text = "Calcola"
        Me.bt_calcola2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola2.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(142, 16)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Lo spessore ricavato è:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(10, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(130, 16)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Resistenza richiesta:"
        '
        'txt_spessore
        '
        Me.txt_spessore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_spessore.Location = New System.Drawing.Point(162, 87)
        Me.txt_spessore.Name = "txt_spessore"
        Me.txt_spessore.ReadOnly = True
        Me.txt_spessore.Size = New System.Drawing.Size(100, 21)
        Me.txt_spessore.TabIndex = 3
        '
        'rb_calcola_dimensioni
        '
        Me.rb_calcola_dimensioni.AutoSize = True
        Me.rb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_dimensioni.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_dimensioni.ForeColor = System.Drawing.Color.OrangeRed
        Me.rb_calcola_dimensioni.Location = New System.Drawing.Point(32, 168)
        Me.rb_calcola_dimensioni.Name = "rb_calcola_dimensioni"
        Me.rb_calcola_dimensioni.Size = New System.Drawing.Size(200, 20)
        Me.rb_calcola_dimensioni.TabIndex = 9
        Me.rb_calcola_dimensioni.TabStop = True
        Me.rb_calcola_dimensioni.Text = "Calcola dimensioni minime"
        Me.rb_calcola_dimensioni.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(317, 26)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(121, 265)
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'Relazione
        '
        Me.Relazione.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Relazione.Image = CType(resources.GetObject("Relazione.Image"), System.Drawing.Image)
        Me.Relazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Relazione.Location = New System.Drawing.Point(182, 337)
        Me.Relazione.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Relazione.Name = "Relazione"
        Me.Relazione.Size = New System.Drawing.Size(100, 26)
        Me.Relazione.TabIndex = 66
        Me.Relazione.Text = "Relazione"
        Me.Relazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Relazione.UseVisualStyleBackColor = True
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(338, 337)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(100, 26)
        Me.Conferma.TabIndex = 64
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'txt_descri
        '
        Me.txt_descri.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descri.ForeColor = System.Drawing.Color.Black
        Me.txt_descri.Location = New System.Drawing.Point(131, 305)
        Me.txt_descri.Name = "txt_descri"
        Me.txt_descri.Size = New System.Drawing.Size(307, 22)
        Me.txt_descri.TabIndex = 70
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(17, 308)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 16)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "Descrizione caso"
        '
        'Err_Prov
        '
        Me.Err_Prov.ContainerControl = Me
        '
        'MuriNonPortanti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(462, 386)
        Me.Controls.Add(Me.txt_descri)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Relazione)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.rb_calcola_dimensioni)
        Me.Controls.Add(Me.rb_calcola_resist)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.gb_calcola_dimensioni)
        Me.Controls.Add(Me.gb_calcola_resist)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MuriNonPortanti"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Muri non portanti"
        Me.gb_calcola_resist.ResumeLayout(False)
        Me.gb_calcola_resist.PerformLayout()
        Me.gb_calcola_dimensioni.ResumeLayout(False)
        Me.gb_calcola_dimensioni.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rb_calcola_resist As System.Windows.Forms.RadioButton
    Friend WithEvents gb_calcola_resist As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_rminuti As System.Windows.Forms.TextBox
    Friend WithEvents bt_calcola1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gb_calcola_dimensioni As System.Windows.Forms.GroupBox
    Friend WithEvents rb_calcola_dimensioni As System.Windows.Forms.RadioButton
    Friend WithEvents bt_calcola2 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_spessore As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cb_spessore As System.Windows.Forms.ComboBox
    Friend WithEvents cb_rminuti As System.Windows.Forms.ComboBox
    Friend WithEvents Relazione As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents txt_descri As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Err_Prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class

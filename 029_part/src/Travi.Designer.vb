<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Travi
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Travi))
        Me.cb_trave = New System.Windows.Forms.ComboBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rb_trave1 = New System.Windows.Forms.RadioButton()
        Me.rb_calcola_resist = New System.Windows.Forms.RadioButton()
        Me.gb_calcola_resist = New System.Windows.Forms.GroupBox()
        Me.cb_dimensioni = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_rminuti = New System.Windows.Forms.TextBox()
        Me.bt_calcola1 = New System.Windows.Forms.Button()
        Me.rb_calcola_dimensioni = New System.Windows.Forms.RadioButton()
        Me.gb_calcola_dimensioni = New System.Windows.Forms.GroupBox()
        Me.cb_dimens_ricav = New System.Windows.Forms.ComboBox()
        Me.cb_rminuti = New System.Windows.Forms.ComboBox()
        Me.bt_calcola2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.Relazione = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rb_trave3 = New System.Windows.Forms.RadioButton()
        Me.rb_trave2 = New System.Windows.Forms.RadioButton()
        Me.txt_descri = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Err_Prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_calcola_resist.SuspendLayout()
        Me.gb_calcola_dimensioni.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cb_trave
        '
        Me.cb_trave.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_trave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_trave.FormattingEnabled = True
        Me.cb_trave.Location = New System.Drawing.Point(199, 141)
        Me.cb_trave.Name = "cb_trave"
        Me.cb_trave.Size = New System.Drawing.Size(196, 23)
        Me.cb_trave.TabIndex = 1
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox2.Location = New System.Drawing.Point(12, 369)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(191, 160)
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label1.Location = New System.Drawing.Point(73, 143)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Tipologia di trave"
        '
        'rb_trave1
        '
        Me.rb_trave1.BackColor = System.Drawing.Color.Transparent
        Me.rb_trave1.Location = New System.Drawing.Point(6, 2)
        Me.rb_trave1.Name = "rb_trave1"
        Me.rb_trave1.Size = New System.Drawing.Size(125, 113)
        Me.rb_trave1.TabIndex = 19
        Me.rb_trave1.TabStop = True
        Me.rb_trave1.UseVisualStyleBackColor = False
        '
        'rb_calcola_resist
        '
        Me.rb_calcola_resist.AutoSize = True
        Me.rb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_resist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_resist.ForeColor = System.Drawing.Color.MidnightBlue
        Me.rb_calcola_resist.Location = New System.Drawing.Point(24, 207)
        Me.rb_calcola_resist.Name = "rb_calcola_resist"
        Me.rb_calcola_resist.Size = New System.Drawing.Size(142, 20)
        Me.rb_calcola_resist.TabIndex = 23
        Me.rb_calcola_resist.TabStop = True
        Me.rb_calcola_resist.Text = "Calcola resistenza"
        Me.rb_calcola_resist.UseVisualStyleBackColor = False
        '
        'gb_calcola_resist
        '
        Me.gb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_resist.Controls.Add(Me.cb_dimensioni)
        Me.gb_calcola_resist.Controls.Add(Me.Label4)
        Me.gb_calcola_resist.Controls.Add(Me.Label9)
        Me.gb_calcola_resist.Controls.Add(Me.txt_rminuti)
        Me.gb_calcola_resist.Controls.Add(Me.bt_calcola1)
        Me.gb_calcola_resist.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_calcola_resist.Location = New System.Drawing.Point(12, 211)
        Me.gb_calcola_resist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Name = "gb_calcola_resist"
        Me.gb_calcola_resist.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Size = New System.Drawing.Size(456, 65)
        Me.gb_calcola_resist.TabIndex = 22
        Me.gb_calcola_resist.TabStop = False
        '
        'cb_dimensioni
        '
        Me.cb_dimensioni.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_dimensioni.FormattingEnabled = True
        Me.cb_dimensioni.Location = New System.Drawing.Point(79, 26)
        Me.cb_dimensioni.Name = "cb_dimensioni"
        Me.cb_dimensioni.Size = New System.Drawing.Size(125, 23)
        Me.cb_dimensioni.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 15)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "bmin/a/bw"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(304, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 15)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Resistenza:"
        '
        'txt_rminuti
        '
        Me.txt_rminuti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_rminuti.Location = New System.Drawing.Point(376, 26)
        Me.txt_rminuti.Name = "txt_rminuti"
        Me.txt_rminuti.ReadOnly = True
        Me.txt_rminuti.Size = New System.Drawing.Size(63, 21)
        Me.txt_rminuti.TabIndex = 8
        '
        'bt_calcola1
        '
        Me.bt_calcola1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola1.Image = CType(resources.GetObject("bt_calcola1.Image"), System.Drawing.Image)
        Me.bt_calcola1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola1.Location = New System.Drawing.Point(217, 24)
        Me.bt_calcola1.Name = "bt_calcola1"
        Me.bt_calcola1.Size = New System.Drawing.Size(75, 25)
        Me.bt_calcola1.TabIndex = 4
        Me.bt_calcola1.Text = "Calcola"
        Me.bt_calcola1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola1.UseVisualStyleBackColor = True
        '
        'rb_calcola_dimensioni
        '
        Me.rb_calcola_dimensioni.AutoSize = True
        Me.rb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_dimensioni.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_dimensioni.ForeColor = System.Drawing.Color.MidnightBlue
        Me.rb_calcola_dimensioni.Location = New System.Drawing.Point(23, 284)
        Me.rb_calcola_dimensioni.Name = "rb_calcola_dimensioni"
        Me.rb_calcola_dimensioni.Size = New System.Drawing.Size(200, 20)
        Me.rb_calcola_dimensioni.TabIndex = 25
        Me.rb_calcola_dimensioni.TabStop = True
        Me.rb_calcola_dimensioni.Text = "Calcola dimensioni minime"
        Me.rb_calcola_dimensioni.UseVisualStyleBackColor = False
        '
        'gb_calcola_dimensioni
        '
        Me.gb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_dimensioni.Controls.Add(Me.cb_dimens_ricav)
        Me.gb_calcola_dimensioni.Controls.Add(Me.cb_rminuti)
        Me.gb_calcola_dimensioni.Controls.Add(Me.bt_calcola2)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label2)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label3)
        Me.gb_calcola_dimensioni.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_calcola_dimensioni.Location = New System.Drawing.Point(12, 286)
        Me.gb_calcola_dimensioni.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Name = "gb_calcola_dimensioni"
        Me.gb_calcola_dimensioni.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Size = New System.Drawing.Size(456, 65)
        Me.gb_calcola_dimensioni.TabIndex = 24
        Me.gb_calcola_dimensioni.TabStop = False
        '
        'cb_dimens_ricav
        '
        Me.cb_dimens_ricav.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_dimens_ricav.FormattingEnabled = True
        Me.cb_dimens_ricav.Location = New System.Drawing.Point(314, 26)
        Me.cb_dimens_ricav.Name = "cb_dimens_ricav"
        Me.cb_dimens_ricav.Size = New System.Drawing.Size(125, 23)
        Me.cb_dimens_ricav.TabIndex = 27
        '
        'cb_rminuti
        '
        Me.cb_rminuti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_rminuti.FormattingEnabled = True
        Me.cb_rminuti.Location = New System.Drawing.Point(79, 26)
        Me.cb_rminuti.Name = "cb_rminuti"
        Me.cb_rminuti.Size = New System.Drawing.Size(80, 23)
        Me.cb_rminuti.TabIndex = 26
        '
        'bt_calcola2
        '
        Me.bt_calcola2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola2.Image = CType(resources.GetObject("bt_calcola2.Image"), System.Drawing.Image)
        Me.bt_calcola2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola2.Location = New System.Drawing.Point(167, 24)
        Me.bt_calcola2.Name = "bt_calcola2"
        Me.bt_calcola2.Size = New System.Drawing.Size(75, 25)
        Me.bt_calcola2.TabIndex = 11
        Me.bt_calcola2.Text = "Calcola"
        Me.bt_calcola2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(248, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 15)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "bmin/a/bw:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Resistenza"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox3.Location = New System.Drawing.Point(277, 370)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(191, 160)
        Me.PictureBox3.TabIndex = 26
        Me.PictureBox3.TabStop = False
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(368, 545)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(100, 26)
        Me.Annulla.TabIndex = 66
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(252, 545)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(100, 26)
        Me.Conferma.TabIndex = 65
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Relazione
        '
        Me.Relazione.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Relazione.Image = CType(resources.GetObject("Relazione.Image"), System.Drawing.Image)
        Me.Relazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Relazione.Location = New System.Drawing.Point(137, 545)
        Me.Relazione.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Relazione.Name = "Relazione"
        Me.Relazione.Size = New System.Drawing.Size(100, 26)
        Me.Relazione.TabIndex = 64
        Me.Relazione.Text = "    Relazione"
        Me.Relazione.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.rb_trave3)
        Me.Panel1.Controls.Add(Me.rb_trave2)
        Me.Panel1.Controls.Add(Me.rb_trave1)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(454, 120)
        Me.Panel1.TabIndex = 67
        '
        'rb_trave3
        '
        Me.rb_trave3.BackColor = System.Drawing.Color.Transparent
        Me.rb_trave3.Location = New System.Drawing.Point(293, 2)
        Me.rb_trave3.Name = "rb_trave3"
        Me.rb_trave3.Size = New System.Drawing.Size(159, 113)
        Me.rb_trave3.TabIndex = 21
        Me.rb_trave3.TabStop = True
        Me.rb_trave3.UseVisualStyleBackColor = False
        '
        'rb_trave2
        '
        Me.rb_trave2.BackColor = System.Drawing.Color.Transparent
        Me.rb_trave2.Location = New System.Drawing.Point(151, 2)
        Me.rb_trave2.Name = "rb_trave2"
        Me.rb_trave2.Size = New System.Drawing.Size(125, 113)
        Me.rb_trave2.TabIndex = 20
        Me.rb_trave2.TabStop = True
        Me.rb_trave2.UseVisualStyleBackColor = False
        '
        'txt_descri
        '
        Me.txt_descri.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descri.ForeColor = System.Drawing.Color.Black
        Me.txt_descri.Location = New System.Drawing.Point(123, 172)
        Me.txt_descri.Name = "txt_descri"
        Me.txt_descri.Size = New System.Drawing.Size(345, 22)
        Me.txt_descri.TabIndex = 70
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(9, 175)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 16)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "Descrizione caso"
        '
        'Err_Prov
        '
        Me.Err_Prov.ContainerControl = Me
        '
        'Travi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(480, 585)
        Me.Controls.Add(Me.txt_descri)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.Relazione)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.rb_calcola_dimensioni)
        Me.Controls.Add(Me.gb_calcola_dimensioni)
        Me.Controls.Add(Me.rb_calcola_resist)
        Me.Controls.Add(Me.gb_calcola_resist)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.cb_trave)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Travi"
        Me.ShowInTaskbar = False
        Me.Text = "Travi a T"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_calcola_resist.ResumeLayout(False)
        Me.gb_calcola_resist.PerformLayout()
        Me.gb_calcola_dimensioni.ResumeLayout(False)
        Me.gb_calcola_dimensioni.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cb_trave As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rb_trave1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_calcola_resist As System.Windows.Forms.RadioButton
    Friend WithEvents gb_calcola_resist As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_rminuti As System.Windows.Forms.TextBox
    Friend WithEvents bt_calcola1 As System.Windows.Forms.Button
    Friend WithEvents rb_calcola_dimensioni As System.Windows.Forms.RadioButton
    Friend WithEvents gb_calcola_dimensioni As System.Windows.Forms.GroupBox
    Friend WithEvents bt_calcola2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents Relazione As System.Windows.Forms.Button
    Friend WithEvents cb_dimensioni As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cb_rminuti As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rb_trave2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_trave3 As System.Windows.Forms.RadioButton
    Friend WithEvents txt_descri As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Err_Prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents cb_dimens_ricav As System.Windows.Forms.ComboBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Piastre_piane
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Piastre_piane))
        Me.txt_descri = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.Relazione = New System.Windows.Forms.Button()
        Me.rb_calcola_dimensioni = New System.Windows.Forms.RadioButton()
        Me.gb_calcola_dimensioni = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_dim_arrivo = New System.Windows.Forms.TextBox()
        Me.cb_rminuti = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bt_calcola2 = New System.Windows.Forms.Button()
        Me.rb_calcola_resist = New System.Windows.Forms.RadioButton()
        Me.gb_calcola_resist = New System.Windows.Forms.GroupBox()
        Me.cb_dim_partenza = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_rei_arrivo = New System.Windows.Forms.TextBox()
        Me.bt_calcola1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Err_Prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.gb_calcola_dimensioni.SuspendLayout()
        Me.gb_calcola_resist.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txt_descri
        '
        Me.txt_descri.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_descri.ForeColor = System.Drawing.Color.Black
        Me.txt_descri.Location = New System.Drawing.Point(129, 179)
        Me.txt_descri.Name = "txt_descri"
        Me.txt_descri.Size = New System.Drawing.Size(417, 22)
        Me.txt_descri.TabIndex = 83
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(15, 182)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 16)
        Me.Label11.TabIndex = 82
        Me.Label11.Text = "Descrizione caso"
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(446, 317)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(100, 26)
        Me.Annulla.TabIndex = 81
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(330, 317)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(100, 26)
        Me.Conferma.TabIndex = 80
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Relazione
        '
        Me.Relazione.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Relazione.Image = CType(resources.GetObject("Relazione.Image"), System.Drawing.Image)
        Me.Relazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Relazione.Location = New System.Drawing.Point(215, 317)
        Me.Relazione.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Relazione.Name = "Relazione"
        Me.Relazione.Size = New System.Drawing.Size(100, 26)
        Me.Relazione.TabIndex = 79
        Me.Relazione.Text = "    Relazione"
        Me.Relazione.UseVisualStyleBackColor = True
        '
        'rb_calcola_dimensioni
        '
        Me.rb_calcola_dimensioni.AutoSize = True
        Me.rb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_dimensioni.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_dimensioni.ForeColor = System.Drawing.Color.DeepPink
        Me.rb_calcola_dimensioni.Location = New System.Drawing.Point(298, 214)
        Me.rb_calcola_dimensioni.Name = "rb_calcola_dimensioni"
        Me.rb_calcola_dimensioni.Size = New System.Drawing.Size(200, 20)
        Me.rb_calcola_dimensioni.TabIndex = 76
        Me.rb_calcola_dimensioni.TabStop = True
        Me.rb_calcola_dimensioni.Text = "Calcola dimensioni minime"
        Me.rb_calcola_dimensioni.UseVisualStyleBackColor = False
        '
        'gb_calcola_dimensioni
        '
        Me.gb_calcola_dimensioni.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label2)
        Me.gb_calcola_dimensioni.Controls.Add(Me.txt_dim_arrivo)
        Me.gb_calcola_dimensioni.Controls.Add(Me.cb_rminuti)
        Me.gb_calcola_dimensioni.Controls.Add(Me.Label1)
        Me.gb_calcola_dimensioni.Controls.Add(Me.bt_calcola2)
        Me.gb_calcola_dimensioni.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_calcola_dimensioni.Location = New System.Drawing.Point(286, 217)
        Me.gb_calcola_dimensioni.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Name = "gb_calcola_dimensioni"
        Me.gb_calcola_dimensioni.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_dimensioni.Size = New System.Drawing.Size(260, 87)
        Me.gb_calcola_dimensioni.TabIndex = 77
        Me.gb_calcola_dimensioni.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 15)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = "altez. hs / dist. assiale"
        '
        'txt_dim_arrivo
        '
        Me.txt_dim_arrivo.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.txt_dim_arrivo.Location = New System.Drawing.Point(155, 56)
        Me.txt_dim_arrivo.Name = "txt_dim_arrivo"
        Me.txt_dim_arrivo.ReadOnly = True
        Me.txt_dim_arrivo.Size = New System.Drawing.Size(91, 22)
        Me.txt_dim_arrivo.TabIndex = 73
        '
        'cb_rminuti
        '
        Me.cb_rminuti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_rminuti.FormattingEnabled = True
        Me.cb_rminuti.Location = New System.Drawing.Point(45, 23)
        Me.cb_rminuti.Name = "cb_rminuti"
        Me.cb_rminuti.Size = New System.Drawing.Size(93, 23)
        Me.cb_rminuti.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 15)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "REI:"
        '
        'bt_calcola2
        '
        Me.bt_calcola2.Image = CType(resources.GetObject("bt_calcola2.Image"), System.Drawing.Image)
        Me.bt_calcola2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola2.Location = New System.Drawing.Point(167, 21)
        Me.bt_calcola2.Name = "bt_calcola2"
        Me.bt_calcola2.Size = New System.Drawing.Size(79, 25)
        Me.bt_calcola2.TabIndex = 19
        Me.bt_calcola2.Text = "Calcola"
        Me.bt_calcola2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola2.UseVisualStyleBackColor = True
        '
        'rb_calcola_resist
        '
        Me.rb_calcola_resist.AutoSize = True
        Me.rb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.rb_calcola_resist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_calcola_resist.ForeColor = System.Drawing.Color.DeepPink
        Me.rb_calcola_resist.Location = New System.Drawing.Point(30, 214)
        Me.rb_calcola_resist.Name = "rb_calcola_resist"
        Me.rb_calcola_resist.Size = New System.Drawing.Size(142, 20)
        Me.rb_calcola_resist.TabIndex = 75
        Me.rb_calcola_resist.TabStop = True
        Me.rb_calcola_resist.Text = "Calcola resistenza"
        Me.rb_calcola_resist.UseVisualStyleBackColor = False
        '
        'gb_calcola_resist
        '
        Me.gb_calcola_resist.BackColor = System.Drawing.Color.Transparent
        Me.gb_calcola_resist.Controls.Add(Me.cb_dim_partenza)
        Me.gb_calcola_resist.Controls.Add(Me.Label9)
        Me.gb_calcola_resist.Controls.Add(Me.txt_rei_arrivo)
        Me.gb_calcola_resist.Controls.Add(Me.bt_calcola1)
        Me.gb_calcola_resist.Controls.Add(Me.Label3)
        Me.gb_calcola_resist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_calcola_resist.Location = New System.Drawing.Point(18, 217)
        Me.gb_calcola_resist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Name = "gb_calcola_resist"
        Me.gb_calcola_resist.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gb_calcola_resist.Size = New System.Drawing.Size(260, 87)
        Me.gb_calcola_resist.TabIndex = 74
        Me.gb_calcola_resist.TabStop = False
        '
        'cb_dim_partenza
        '
        Me.cb_dim_partenza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_dim_partenza.FormattingEnabled = True
        Me.cb_dim_partenza.Location = New System.Drawing.Point(151, 23)
        Me.cb_dim_partenza.Name = "cb_dim_partenza"
        Me.cb_dim_partenza.Size = New System.Drawing.Size(98, 24)
        Me.cb_dim_partenza.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(116, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "REI:"
        '
        'txt_rei_arrivo
        '
        Me.txt_rei_arrivo.Location = New System.Drawing.Point(151, 56)
        Me.txt_rei_arrivo.Name = "txt_rei_arrivo"
        Me.txt_rei_arrivo.ReadOnly = True
        Me.txt_rei_arrivo.Size = New System.Drawing.Size(98, 22)
        Me.txt_rei_arrivo.TabIndex = 8
        '
        'bt_calcola1
        '
        Me.bt_calcola1.Image = CType(resources.GetObject("bt_calcola1.Image"), System.Drawing.Image)
        Me.bt_calcola1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_calcola1.Location = New System.Drawing.Point(9, 55)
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
        Me.Label3.Size = New System.Drawing.Size(140, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "altez. hs / dist. assiale"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(18, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(528, 149)
        Me.Panel1.TabIndex = 73
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(20, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 14)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "S"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(93, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 14)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "2"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(56, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 14)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "h   = h   + h"
        '
        'Err_Prov
        '
        Me.Err_Prov.ContainerControl = Me
        '
        'Piastre_piane
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(565, 362)
        Me.Controls.Add(Me.txt_descri)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.Relazione)
        Me.Controls.Add(Me.rb_calcola_dimensioni)
        Me.Controls.Add(Me.gb_calcola_dimensioni)
        Me.Controls.Add(Me.rb_calcola_resist)
        Me.Controls.Add(Me.gb_calcola_resist)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Piastre_piane"
        Me.ShowInTaskbar = False
        Me.Text = "Piastre piane"
        Me.gb_calcola_dimensioni.ResumeLayout(False)
        Me.gb_calcola_dimensioni.PerformLayout()
        Me.gb_calcola_resist.ResumeLayout(False)
        Me.gb_calcola_resist.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Err_Prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_descri As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents Relazione As System.Windows.Forms.Button
    Friend WithEvents rb_calcola_dimensioni As System.Windows.Forms.RadioButton
    Friend WithEvents gb_calcola_dimensioni As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_dim_arrivo As System.Windows.Forms.TextBox
    Friend WithEvents cb_rminuti As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bt_calcola2 As System.Windows.Forms.Button
    Friend WithEvents rb_calcola_resist As System.Windows.Forms.RadioButton
    Friend WithEvents gb_calcola_resist As System.Windows.Forms.GroupBox
    Friend WithEvents cb_dim_partenza As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_rei_arrivo As System.Windows.Forms.TextBox
    Friend WithEvents bt_calcola1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Err_Prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class classif_DEERE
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(classif_DEERE))
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_rqd = New System.Windows.Forms.TextBox()
        Me.bt_calcola_jv = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_jv = New System.Windows.Forms.TextBox()
        Me.rb_rqd = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rb_rqd_jv = New System.Windows.Forms.RadioButton()
        Me.gb_jv = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_rqd_jv = New System.Windows.Forms.TextBox()
        Me.rb_rqd_sm = New System.Windows.Forms.RadioButton()
        Me.gb_sm = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_rqd_sm = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_sm = New System.Windows.Forms.TextBox()
        Me.bt_calcola_sm = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gb_jv.SuspendLayout()
        Me.gb_sm.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(395, 391)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(85, 32)
        Me.Button4.TabIndex = 159
        Me.Button4.Text = "    Azzera dati"
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(299, 391)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 32)
        Me.Button2.TabIndex = 158
        Me.Button2.Text = "    Annulla"
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(203, 391)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 32)
        Me.Button1.TabIndex = 157
        Me.Button1.Text = "    Elabora"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(489, 44)
        Me.Label1.TabIndex = 156
        Me.Label1.Text = "Selezionare e definire l' RQD  (Indice di recupero percentuale modificato RQD (Ro" & _
    "ckQualityDesignation)) con uno dei tre metodi :"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(25, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(290, 13)
        Me.Label5.TabIndex = 165
        Me.Label5.Text = "Ricava il valore di RQD dalla formula di Palmstrom (1982):"
        '
        'txt_rqd
        '
        Me.txt_rqd.Location = New System.Drawing.Point(131, 10)
        Me.txt_rqd.Name = "txt_rqd"
        Me.txt_rqd.Size = New System.Drawing.Size(56, 20)
        Me.txt_rqd.TabIndex = 164
        '
        'bt_calcola_jv
        '
        Me.bt_calcola_jv.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola_jv.Image = CType(resources.GetObject("bt_calcola_jv.Image"), System.Drawing.Image)
        Me.bt_calcola_jv.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola_jv.Location = New System.Drawing.Point(132, 57)
        Me.bt_calcola_jv.Name = "bt_calcola_jv"
        Me.bt_calcola_jv.Size = New System.Drawing.Size(64, 24)
        Me.bt_calcola_jv.TabIndex = 163
        Me.bt_calcola_jv.Text = "calcola"
        Me.bt_calcola_jv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(18, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 23)
        Me.Label4.TabIndex = 162
        Me.Label4.Text = "Jv ="
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txt_jv
        '
        Me.txt_jv.Location = New System.Drawing.Point(61, 59)
        Me.txt_jv.Name = "txt_jv"
        Me.txt_jv.Size = New System.Drawing.Size(56, 21)
        Me.txt_jv.TabIndex = 161
        '
        'rb_rqd
        '
        Me.rb_rqd.AutoSize = True
        Me.rb_rqd.Checked = True
        Me.rb_rqd.Location = New System.Drawing.Point(29, 13)
        Me.rb_rqd.Name = "rb_rqd"
        Me.rb_rqd.Size = New System.Drawing.Size(14, 13)
        Me.rb_rqd.TabIndex = 166
        Me.rb_rqd.TabStop = True
        Me.rb_rqd.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(51, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 21)
        Me.Label2.TabIndex = 167
        Me.Label2.Text = "RQD (%) ="
        '
        'rb_rqd_jv
        '
        Me.rb_rqd_jv.AutoSize = True
        Me.rb_rqd_jv.Location = New System.Drawing.Point(29, 50)
        Me.rb_rqd_jv.Name = "rb_rqd_jv"
        Me.rb_rqd_jv.Size = New System.Drawing.Size(14, 13)
        Me.rb_rqd_jv.TabIndex = 168
        Me.rb_rqd_jv.TabStop = True
        Me.rb_rqd_jv.UseVisualStyleBackColor = True
        '
        'gb_jv
        '
        Me.gb_jv.Controls.Add(Me.Label9)
        Me.gb_jv.Controls.Add(Me.Label3)
        Me.gb_jv.Controls.Add(Me.txt_rqd_jv)
        Me.gb_jv.Controls.Add(Me.Label4)
        Me.gb_jv.Controls.Add(Me.txt_jv)
        Me.gb_jv.Controls.Add(Me.bt_calcola_jv)
        Me.gb_jv.Controls.Add(Me.Label5)
        Me.gb_jv.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_jv.Location = New System.Drawing.Point(43, 50)
        Me.gb_jv.Name = "gb_jv"
        Me.gb_jv.Size = New System.Drawing.Size(376, 114)
        Me.gb_jv.TabIndex = 171
        Me.gb_jv.TabStop = False
        Me.gb_jv.Text = "RQD da Jv :"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(25, 85)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(195, 14)
        Me.Label9.TabIndex = 170
        Me.Label9.Text = "( Jv = numero di giunti per metro cubo )"
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(214, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 21)
        Me.Label3.TabIndex = 169
        Me.Label3.Text = "RQD (%) ="
        '
        'txt_rqd_jv
        '
        Me.txt_rqd_jv.BackColor = System.Drawing.Color.White
        Me.txt_rqd_jv.Location = New System.Drawing.Point(294, 60)
        Me.txt_rqd_jv.Name = "txt_rqd_jv"
        Me.txt_rqd_jv.ReadOnly = True
        Me.txt_rqd_jv.Size = New System.Drawing.Size(56, 21)
        Me.txt_rqd_jv.TabIndex = 168
        '
        'rb_rqd_sm
        '
        Me.rb_rqd_sm.AutoSize = True
        Me.rb_rqd_sm.Location = New System.Drawing.Point(29, 178)
        Me.rb_rqd_sm.Name = "rb_rqd_sm"
        Me.rb_rqd_sm.Size = New System.Drawing.Size(14, 13)
        Me.rb_rqd_sm.TabIndex = 172
        Me.rb_rqd_sm.TabStop = True
        Me.rb_rqd_sm.UseVisualStyleBackColor = True
        '
        'gb_sm
        '
        Me.gb_sm.Controls.Add(Me.Label6)
        Me.gb_sm.Controls.Add(Me.Label7)
        Me.gb_sm.Controls.Add(Me.txt_rqd_sm)
        Me.gb_sm.Controls.Add(Me.Label8)
        Me.gb_sm.Controls.Add(Me.txt_sm)
        Me.gb_sm.Controls.Add(Me.bt_calcola_sm)
        Me.gb_sm.Controls.Add(Me.Label10)
        Me.gb_sm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_sm.Location = New System.Drawing.Point(43, 178)
        Me.gb_sm.Name = "gb_sm"
        Me.gb_sm.Size = New System.Drawing.Size(376, 114)
        Me.gb_sm.TabIndex = 173
        Me.gb_sm.TabStop = False
        Me.gb_sm.Text = "RQD da Sm :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(25, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(147, 14)
        Me.Label6.TabIndex = 170
        Me.Label6.Text = "( Sm = spaziatura media [m] )"
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(214, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 21)
        Me.Label7.TabIndex = 169
        Me.Label7.Text = "RQD (%) ="
        '
        'txt_rqd_sm
        '
        Me.txt_rqd_sm.BackColor = System.Drawing.Color.White
        Me.txt_rqd_sm.Location = New System.Drawing.Point(294, 60)
        Me.txt_rqd_sm.Name = "txt_rqd_sm"
        Me.txt_rqd_sm.ReadOnly = True
        Me.txt_rqd_sm.Size = New System.Drawing.Size(56, 21)
        Me.txt_rqd_sm.TabIndex = 168
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(18, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 23)
        Me.Label8.TabIndex = 162
        Me.Label8.Text = "Sm ="
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txt_sm
        '
        Me.txt_sm.Location = New System.Drawing.Point(61, 59)
        Me.txt_sm.Name = "txt_sm"
        Me.txt_sm.Size = New System.Drawing.Size(56, 21)
        Me.txt_sm.TabIndex = 161
        '
        'bt_calcola_sm
        '
        Me.bt_calcola_sm.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_calcola_sm.Image = CType(resources.GetObject("bt_calcola_sm.Image"), System.Drawing.Image)
        Me.bt_calcola_sm.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_calcola_sm.Location = New System.Drawing.Point(132, 57)
        Me.bt_calcola_sm.Name = "bt_calcola_sm"
        Me.bt_calcola_sm.Size = New System.Drawing.Size(64, 24)
        Me.bt_calcola_sm.TabIndex = 163
        Me.bt_calcola_sm.Text = "calcola"
        Me.bt_calcola_sm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(25, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(325, 13)
        Me.Label10.TabIndex = 165
        Me.Label10.Text = "Ricava il valore di RQD dalla relazione di Priest e Hudson (1976):"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rb_rqd)
        Me.Panel1.Controls.Add(Me.rb_rqd_sm)
        Me.Panel1.Controls.Add(Me.txt_rqd)
        Me.Panel1.Controls.Add(Me.gb_sm)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.rb_rqd_jv)
        Me.Panel1.Controls.Add(Me.gb_jv)
        Me.Panel1.Location = New System.Drawing.Point(12, 63)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(468, 322)
        Me.Panel1.TabIndex = 174
        '
        'classif_DEERE
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(491, 436)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "classif_DEERE"
        Me.ShowInTaskbar = False
        Me.Text = "Metodo RQD, classificazione di Deere"
        Me.gb_jv.ResumeLayout(False)
        Me.gb_jv.PerformLayout()
        Me.gb_sm.ResumeLayout(False)
        Me.gb_sm.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_rqd As System.Windows.Forms.TextBox
    Friend WithEvents bt_calcola_jv As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_jv As System.Windows.Forms.TextBox
    Friend WithEvents rb_rqd As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rb_rqd_jv As System.Windows.Forms.RadioButton
    Friend WithEvents gb_jv As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_rqd_jv As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents rb_rqd_sm As System.Windows.Forms.RadioButton
    Friend WithEvents gb_sm As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_rqd_sm As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_sm As System.Windows.Forms.TextBox
    Friend WithEvents bt_calcola_sm As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class

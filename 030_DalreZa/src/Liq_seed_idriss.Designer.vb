<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Liq_seed_idriss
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
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Liq_seed_idriss))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_dnf = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lb_zona = New System.Windows.Forms.Label()
        Me.txt_ag_suggerito = New System.Windows.Forms.TextBox()
        Me.txt_ag_utente = New System.Windows.Forms.TextBox()
        Me.rb_utente = New System.Windows.Forms.RadioButton()
        Me.rb_suggerito = New System.Windows.Forms.RadioButton()
        Me.cb_zona = New System.Windows.Forms.ComboBox()
        Me.Err_prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Err_prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txt_dnf)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(335, 95)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Fattore funzione della granulometria"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(259, 15)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Dnf=10*CF+4            in cui CF=contenuto di fini"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(127, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(165, 15)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Coefficiene variabile tra 0 e 5"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 16)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Dnf"
        '
        'txt_dnf
        '
        Me.txt_dnf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_dnf.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dnf.Location = New System.Drawing.Point(48, 25)
        Me.txt_dnf.Name = "txt_dnf"
        Me.txt_dnf.Size = New System.Drawing.Size(60, 21)
        Me.txt_dnf.TabIndex = 26
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lb_zona)
        Me.GroupBox2.Controls.Add(Me.txt_ag_suggerito)
        Me.GroupBox2.Controls.Add(Me.txt_ag_utente)
        Me.GroupBox2.Controls.Add(Me.rb_utente)
        Me.GroupBox2.Controls.Add(Me.rb_suggerito)
        Me.GroupBox2.Controls.Add(Me.cb_zona)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 116)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(335, 95)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Accelerazione al suolo A/g"
        '
        'lb_zona
        '
        Me.lb_zona.AutoSize = True
        Me.lb_zona.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_zona.Location = New System.Drawing.Point(119, 63)
        Me.lb_zona.Name = "lb_zona"
        Me.lb_zona.Size = New System.Drawing.Size(189, 15)
        Me.lb_zona.TabIndex = 29
        Me.lb_zona.Text = "Zona sismica da Ordinanza 3274"
        '
        'txt_ag_suggerito
        '
        Me.txt_ag_suggerito.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_ag_suggerito.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ag_suggerito.Location = New System.Drawing.Point(100, 24)
        Me.txt_ag_suggerito.Name = "txt_ag_suggerito"
        Me.txt_ag_suggerito.Size = New System.Drawing.Size(60, 21)
        Me.txt_ag_suggerito.TabIndex = 28
        '
        'txt_ag_utente
        '
        Me.txt_ag_utente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_ag_utente.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ag_utente.Location = New System.Drawing.Point(254, 24)
        Me.txt_ag_utente.Name = "txt_ag_utente"
        Me.txt_ag_utente.Size = New System.Drawing.Size(60, 21)
        Me.txt_ag_utente.TabIndex = 27
        '
        'rb_utente
        '
        Me.rb_utente.AutoSize = True
        Me.rb_utente.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_utente.Location = New System.Drawing.Point(181, 27)
        Me.rb_utente.Name = "rb_utente"
        Me.rb_utente.Size = New System.Drawing.Size(61, 19)
        Me.rb_utente.TabIndex = 7
        Me.rb_utente.TabStop = True
        Me.rb_utente.Text = "Utente"
        Me.rb_utente.UseVisualStyleBackColor = True
        '
        'rb_suggerito
        '
        Me.rb_suggerito.AutoSize = True
        Me.rb_suggerito.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_suggerito.Location = New System.Drawing.Point(18, 25)
        Me.rb_suggerito.Name = "rb_suggerito"
        Me.rb_suggerito.Size = New System.Drawing.Size(78, 19)
        Me.rb_suggerito.TabIndex = 6
        Me.rb_suggerito.TabStop = True
        Me.rb_suggerito.Text = "Suggerito"
        Me.rb_suggerito.UseVisualStyleBackColor = True
        '
        'cb_zona
        '
        Me.cb_zona.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_zona.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_zona.FormattingEnabled = True
        Me.cb_zona.Location = New System.Drawing.Point(18, 59)
        Me.cb_zona.Name = "cb_zona"
        Me.cb_zona.Size = New System.Drawing.Size(83, 24)
        Me.cb_zona.TabIndex = 5
        '
        'Err_prov
        '
        Me.Err_prov.ContainerControl = Me
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(262, 217)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(85, 26)
        Me.Annulla.TabIndex = 58
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(169, 217)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(85, 26)
        Me.Conferma.TabIndex = 57
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Liq_seed_idriss
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(366, 255)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Liq_seed_idriss"
        Me.ShowInTaskbar = False
        Me.Text = "Liquefazione Seeed & Idriss"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.Err_prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_dnf As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lb_zona As System.Windows.Forms.Label
    Friend WithEvents txt_ag_suggerito As System.Windows.Forms.TextBox
    Friend WithEvents txt_ag_utente As System.Windows.Forms.TextBox
    Friend WithEvents rb_utente As System.Windows.Forms.RadioButton
    Friend WithEvents rb_suggerito As System.Windows.Forms.RadioButton
    Friend WithEvents cb_zona As System.Windows.Forms.ComboBox
    Friend WithEvents Err_prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
End Class

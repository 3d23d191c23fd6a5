<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Inserimento_Soll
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents txt_val1_soll As System.Windows.Forms.TextBox
    Friend WithEvents txt_val2_soll As System.Windows.Forms.TextBox
    Friend WithEvents txt_val3_soll As System.Windows.Forms.TextBox
    Friend WithEvents txt_val3_soll_ As System.Windows.Forms.TextBox
    Friend WithEvents txt_val2_soll_ As System.Windows.Forms.TextBox
    Friend WithEvents txt_val1_soll_ As System.Windows.Forms.TextBox
    Friend WithEvents txt_terneIns As System.Windows.Forms.TextBox
    Friend WithEvents errore_soll As System.Windows.Forms.ErrorProvider
    Friend WithEvents Button5 As System.Windows.Forms.Button

    'Necessario per Progettazione Windows Form
    'Può essere modificato in Progettazione Windows Form.  
    'Non modificarlo nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txt_val1_soll = New System.Windows.Forms.TextBox()
        Me.txt_val2_soll = New System.Windows.Forms.TextBox()
        Me.txt_val3_soll = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_val3_soll_ = New System.Windows.Forms.TextBox()
        Me.txt_val2_soll_ = New System.Windows.Forms.TextBox()
        Me.txt_val1_soll_ = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_terneIns = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.errore_soll = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.errore_soll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txt_val1_soll
        '
        Me.txt_val1_soll.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.txt_val1_soll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_val1_soll.Location = New System.Drawing.Point(16, 24)
        Me.txt_val1_soll.Name = "txt_val1_soll"
        Me.txt_val1_soll.ReadOnly = True
        Me.txt_val1_soll.Size = New System.Drawing.Size(64, 20)
        Me.txt_val1_soll.TabIndex = 0
        Me.txt_val1_soll.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_val2_soll
        '
        Me.txt_val2_soll.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.txt_val2_soll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_val2_soll.Location = New System.Drawing.Point(16, 56)
        Me.txt_val2_soll.Name = "txt_val2_soll"
        Me.txt_val2_soll.ReadOnly = True
        Me.txt_val2_soll.Size = New System.Drawing.Size(64, 20)
        Me.txt_val2_soll.TabIndex = 1
        Me.txt_val2_soll.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_val3_soll
        '
        Me.txt_val3_soll.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.txt_val3_soll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_val3_soll.Location = New System.Drawing.Point(16, 88)
        Me.txt_val3_soll.Name = "txt_val3_soll"
        Me.txt_val3_soll.ReadOnly = True
        Me.txt_val3_soll.Size = New System.Drawing.Size(64, 20)
        Me.txt_val3_soll.TabIndex = 2
        Me.txt_val3_soll.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(88, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(8, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "="
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(88, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(8, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "="
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(88, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(8, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "="
        '
        'txt_val3_soll_
        '
        Me.txt_val3_soll_.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_val3_soll_.Location = New System.Drawing.Point(104, 88)
        Me.txt_val3_soll_.Name = "txt_val3_soll_"
        Me.txt_val3_soll_.Size = New System.Drawing.Size(96, 21)
        Me.txt_val3_soll_.TabIndex = 6
        Me.txt_val3_soll_.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_val2_soll_
        '
        Me.txt_val2_soll_.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_val2_soll_.Location = New System.Drawing.Point(104, 56)
        Me.txt_val2_soll_.Name = "txt_val2_soll_"
        Me.txt_val2_soll_.Size = New System.Drawing.Size(96, 21)
        Me.txt_val2_soll_.TabIndex = 7
        Me.txt_val2_soll_.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_val1_soll_
        '
        Me.txt_val1_soll_.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_val1_soll_.Location = New System.Drawing.Point(104, 24)
        Me.txt_val1_soll_.Name = "txt_val1_soll_"
        Me.txt_val1_soll_.Size = New System.Drawing.Size(96, 21)
        Me.txt_val1_soll_.TabIndex = 8
        Me.txt_val1_soll_.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_terneIns)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(240, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(232, 176)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Terne inserite:"
        '
        'txt_terneIns
        '
        Me.txt_terneIns.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.txt_terneIns.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_terneIns.Location = New System.Drawing.Point(8, 16)
        Me.txt_terneIns.Multiline = True
        Me.txt_terneIns.Name = "txt_terneIns"
        Me.txt_terneIns.ReadOnly = True
        Me.txt_terneIns.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_terneIns.Size = New System.Drawing.Size(216, 152)
        Me.txt_terneIns.TabIndex = 9
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.txt_val1_soll)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txt_val3_soll)
        Me.GroupBox2.Controls.Add(Me.txt_val2_soll)
        Me.GroupBox2.Controls.Add(Me.txt_val2_soll_)
        Me.GroupBox2.Controls.Add(Me.txt_val3_soll_)
        Me.GroupBox2.Controls.Add(Me.txt_val1_soll_)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(216, 144)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Inserire valori:"
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(120, 120)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(80, 16)
        Me.Button5.TabIndex = 10
        Me.Button5.Text = "elimina tutte"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(56, 120)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 16)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "inserisci"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(88, 160)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 24)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "Conferma"
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(168, 160)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(56, 24)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Annulla"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(8, 160)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(72, 24)
        Me.Button4.TabIndex = 13
        Me.Button4.Text = "via Mouse"
        '
        'errore_soll
        '
        Me.errore_soll.ContainerControl = Me
        '
        'Inserimento_Soll
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(482, 192)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Inserimento_Soll"
        Me.ShowInTaskbar = False
        Me.Text = "Inserimento Sollecitazione"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.errore_soll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class

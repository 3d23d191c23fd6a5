<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FattoreLimitaz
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lb_altro = New System.Windows.Forms.Label()
        Me.rb_altro = New System.Windows.Forms.RadioButton()
        Me.lb_noncomb = New System.Windows.Forms.Label()
        Me.rb_noncomb = New System.Windows.Forms.RadioButton()
        Me.lb_resist = New System.Windows.Forms.Label()
        Me.rb_resist = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_ok = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lb_altro)
        Me.GroupBox1.Controls.Add(Me.rb_altro)
        Me.GroupBox1.Controls.Add(Me.lb_noncomb)
        Me.GroupBox1.Controls.Add(Me.rb_noncomb)
        Me.GroupBox1.Controls.Add(Me.lb_resist)
        Me.GroupBox1.Controls.Add(Me.rb_resist)
        Me.GroupBox1.Location = New System.Drawing.Point(26, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(424, 203)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'rb_resist
        '
        Me.rb_resist.AutoSize = True
        Me.rb_resist.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_resist.Location = New System.Drawing.Point(12, 19)
        Me.rb_resist.Name = "rb_resist"
        Me.rb_resist.TabIndex = 0
        Me.rb_resist.Text = "Materiali in contenitori resistenti al fuoco"
        '
        'lb_resist
        '
        Me.lb_resist.AutoSize = True
        Me.lb_resist.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_resist.Location = New System.Drawing.Point(28, 46)
        Me.lb_resist.Name = "lb_resist"
        Me.lb_resist.TabIndex = 1
        Me.lb_resist.Text = "ψ = 0.00*"
        '
        'rb_noncomb
        '
        Me.rb_noncomb.AutoSize = True
        Me.rb_noncomb.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_noncomb.Location = New System.Drawing.Point(12, 80)
        Me.rb_noncomb.Name = "rb_noncomb"
        Me.rb_noncomb.TabIndex = 2
        Me.rb_noncomb.Text = "Materiali in contenitori non combustibili"
        '
        'lb_noncomb
        '
        Me.lb_noncomb.AutoSize = True
        Me.lb_noncomb.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_noncomb.Location = New System.Drawing.Point(28, 107)
        Me.lb_noncomb.Name = "lb_noncomb"
        Me.lb_noncomb.TabIndex = 3
        Me.lb_noncomb.Text = "ψ = 0.85*"
        '
        'rb_altro
        '
        Me.rb_altro.AutoSize = True
        Me.rb_altro.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_altro.Location = New System.Drawing.Point(12, 141)
        Me.rb_altro.Name = "rb_altro"
        Me.rb_altro.TabIndex = 4
        Me.rb_altro.Text = "Tutti gli altri casi"
        '
        'lb_altro
        '
        Me.lb_altro.AutoSize = True
        Me.lb_altro.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_altro.Location = New System.Drawing.Point(28, 168)
        Me.lb_altro.Name = "lb_altro"
        Me.lb_altro.TabIndex = 5
        Me.lb_altro.Text = "ψ = 1.00*"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 225)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "* Valori indicati da  D.M. 09 Marzo 2007"
        '
        'c_ok
        '
        Me.c_ok.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_ok.Location = New System.Drawing.Point(370, 228)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.Size = New System.Drawing.Size(80, 26)
        Me.c_ok.TabIndex = 2
        Me.c_ok.Text = "OK"
        '
        'FattoreLimitaz
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(476, 273)
        Me.Controls.Add(Me.c_ok)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FattoreLimitaz"
        Me.ShowInTaskbar = False
        Me.Text = "Fattore di Limitazione"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lb_altro As System.Windows.Forms.Label
    Friend WithEvents rb_altro As System.Windows.Forms.RadioButton
    Friend WithEvents lb_noncomb As System.Windows.Forms.Label
    Friend WithEvents rb_noncomb As System.Windows.Forms.RadioButton
    Friend WithEvents lb_resist As System.Windows.Forms.Label
    Friend WithEvents rb_resist As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c_ok As System.Windows.Forms.Button
End Class

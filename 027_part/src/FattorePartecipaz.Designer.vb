<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FattorePartecipaz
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FattorePartecipaz))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lb_altro = New System.Windows.Forms.Label()
        Me.rb_altro = New System.Windows.Forms.RadioButton()
        Me.lb_legno = New System.Windows.Forms.Label()
        Me.rb_legno = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Err_prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.c_ok = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Err_prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lb_altro)
        Me.GroupBox1.Controls.Add(Me.rb_altro)
        Me.GroupBox1.Controls.Add(Me.lb_legno)
        Me.GroupBox1.Controls.Add(Me.rb_legno)
        Me.GroupBox1.Location = New System.Drawing.Point(26, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(284, 141)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lb_altro
        '
        Me.lb_altro.AutoSize = True
        Me.lb_altro.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_altro.Location = New System.Drawing.Point(28, 108)
        Me.lb_altro.Name = "lb_altro"
        Me.lb_altro.Size = New System.Drawing.Size(71, 18)
        Me.lb_altro.TabIndex = 3
        Me.lb_altro.Text = "m = 1.00*"
        '
        'rb_altro
        '
        Me.rb_altro.AutoSize = True
        Me.rb_altro.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_altro.Location = New System.Drawing.Point(12, 80)
        Me.rb_altro.Name = "rb_altro"
        Me.rb_altro.Size = New System.Drawing.Size(207, 22)
        Me.rb_altro.TabIndex = 2
        Me.rb_altro.TabStop = True
        Me.rb_altro.Text = "Altri materiali combustibili"
        Me.rb_altro.UseVisualStyleBackColor = True
        '
        'lb_legno
        '
        Me.lb_legno.AutoSize = True
        Me.lb_legno.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_legno.Location = New System.Drawing.Point(28, 46)
        Me.lb_legno.Name = "lb_legno"
        Me.lb_legno.Size = New System.Drawing.Size(71, 18)
        Me.lb_legno.TabIndex = 1
        Me.lb_legno.Text = "m = 0.80*"
        '
        'rb_legno
        '
        Me.rb_legno.AutoSize = True
        Me.rb_legno.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_legno.Location = New System.Drawing.Point(12, 19)
        Me.rb_legno.Name = "rb_legno"
        Me.rb_legno.Size = New System.Drawing.Size(263, 22)
        Me.rb_legno.TabIndex = 0
        Me.rb_legno.TabStop = True
        Me.rb_legno.Text = "Legno ed altri materiali cellulosici"
        Me.rb_legno.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 163)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(195, 14)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "* Valori indicati da  D.M. 09 Marzo 2007"
        '
        'Err_prov
        '
        Me.Err_prov.ContainerControl = Me
        '
        'c_ok
        '
        Me.c_ok.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_ok.Image = CType(resources.GetObject("c_ok.Image"), System.Drawing.Image)
        Me.c_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_ok.Location = New System.Drawing.Point(230, 166)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.Size = New System.Drawing.Size(80, 26)
        Me.c_ok.TabIndex = 2
        Me.c_ok.Text = "    OK"
        '
        'FattorePartecipaz
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(336, 211)
        Me.Controls.Add(Me.c_ok)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FattorePartecipaz"
        Me.ShowInTaskbar = False
        Me.Text = "Fattore di Partecipazione"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Err_prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lb_altro As System.Windows.Forms.Label
    Friend WithEvents rb_altro As System.Windows.Forms.RadioButton
    Friend WithEvents lb_legno As System.Windows.Forms.Label
    Friend WithEvents rb_legno As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Err_prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents c_ok As System.Windows.Forms.Button
End Class

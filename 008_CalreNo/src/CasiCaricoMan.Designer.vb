<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CasiCaricoMan
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents dgv_casi As System.Windows.Forms.DataGridView
    Friend WithEvents lb_nome As System.Windows.Forms.Label
    Friend WithEvents txt_nome As System.Windows.Forms.TextBox
    Friend WithEvents lb_tipo As System.Windows.Forms.Label
    Friend WithEvents cb_tipo As System.Windows.Forms.ComboBox
    Friend WithEvents ck_sisma As System.Windows.Forms.CheckBox
    Friend WithEvents bt_ok As System.Windows.Forms.Button
    Friend WithEvents bt_annulla As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgv_casi = New System.Windows.Forms.DataGridView()
        Me.lb_nome = New System.Windows.Forms.Label()
        Me.txt_nome = New System.Windows.Forms.TextBox()
        Me.lb_tipo = New System.Windows.Forms.Label()
        Me.cb_tipo = New System.Windows.Forms.ComboBox()
        Me.ck_sisma = New System.Windows.Forms.CheckBox()
        Me.bt_ok = New System.Windows.Forms.Button()
        Me.bt_annulla = New System.Windows.Forms.Button()
        CType(Me.dgv_casi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv_casi
        '
        Me.dgv_casi.AllowUserToAddRows = False
        Me.dgv_casi.AllowUserToDeleteRows = False
        Me.dgv_casi.Location = New System.Drawing.Point(12, 12)
        Me.dgv_casi.Name = "dgv_casi"
        Me.dgv_casi.Size = New System.Drawing.Size(420, 220)
        '
        'lb_nome
        '
        Me.lb_nome.AutoSize = True
        Me.lb_nome.Location = New System.Drawing.Point(12, 245)
        Me.lb_nome.Name = "lb_nome"
        Me.lb_nome.Text = "Nome"
        Me.txt_nome.Location = New System.Drawing.Point(60, 242)
        Me.txt_nome.Name = "txt_nome"
        Me.txt_nome.Size = New System.Drawing.Size(120, 20)
        '
        'lb_tipo
        '
        Me.lb_tipo.AutoSize = True
        Me.lb_tipo.Location = New System.Drawing.Point(190, 245)
        Me.lb_tipo.Name = "lb_tipo"
        Me.lb_tipo.Text = "Tipo"
        Me.cb_tipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_tipo.Location = New System.Drawing.Point(225, 242)
        Me.cb_tipo.Name = "cb_tipo"
        Me.cb_tipo.Size = New System.Drawing.Size(120, 21)
        '
        'ck_sisma
        '
        Me.ck_sisma.AutoSize = True
        Me.ck_sisma.Location = New System.Drawing.Point(355, 244)
        Me.ck_sisma.Name = "ck_sisma"
        Me.ck_sisma.Text = "Sismico"
        '
        'bt_ok
        '
        Me.bt_ok.Location = New System.Drawing.Point(276, 275)
        Me.bt_ok.Name = "bt_ok"
        Me.bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.bt_ok.Text = "OK"
        '
        'bt_annulla
        '
        Me.bt_annulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_annulla.Location = New System.Drawing.Point(357, 275)
        Me.bt_annulla.Name = "bt_annulla"
        Me.bt_annulla.Size = New System.Drawing.Size(75, 23)
        Me.bt_annulla.Text = "Annulla"
        '
        'CasiCaricoMan
        '
        Me.CancelButton = Me.bt_annulla
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 310)
        Me.Controls.Add(Me.bt_annulla)
        Me.Controls.Add(Me.bt_ok)
        Me.Controls.Add(Me.ck_sisma)
        Me.Controls.Add(Me.cb_tipo)
        Me.Controls.Add(Me.lb_tipo)
        Me.Controls.Add(Me.txt_nome)
        Me.Controls.Add(Me.lb_nome)
        Me.Controls.Add(Me.dgv_casi)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CasiCaricoMan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Caso di carico combinando i casi esistenti"
        CType(Me.dgv_casi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

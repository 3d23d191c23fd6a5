<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CasiCarico_Tamp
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

    Friend WithEvents lb_desc As System.Windows.Forms.Label
    Friend WithEvents txt_desc As System.Windows.Forms.TextBox
    Friend WithEvents dgv_tamp As System.Windows.Forms.DataGridView
    Friend WithEvents bt_ok As System.Windows.Forms.Button
    Friend WithEvents bt_annulla As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lb_desc = New System.Windows.Forms.Label()
        Me.txt_desc = New System.Windows.Forms.TextBox()
        Me.dgv_tamp = New System.Windows.Forms.DataGridView()
        Me.bt_ok = New System.Windows.Forms.Button()
        Me.bt_annulla = New System.Windows.Forms.Button()
        CType(Me.dgv_tamp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lb_desc
        '
        Me.lb_desc.AutoSize = True
        Me.lb_desc.Location = New System.Drawing.Point(12, 15)
        Me.lb_desc.Name = "lb_desc"
        Me.lb_desc.Text = "Descrizione"
        Me.txt_desc.Location = New System.Drawing.Point(90, 12)
        Me.txt_desc.Name = "txt_desc"
        Me.txt_desc.Size = New System.Drawing.Size(342, 20)
        '
        'dgv_tamp
        '
        Me.dgv_tamp.AllowUserToAddRows = False
        Me.dgv_tamp.AllowUserToDeleteRows = False
        Me.dgv_tamp.Location = New System.Drawing.Point(12, 42)
        Me.dgv_tamp.Name = "dgv_tamp"
        Me.dgv_tamp.Size = New System.Drawing.Size(420, 220)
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
        'CasiCarico_Tamp
        '
        Me.CancelButton = Me.bt_annulla
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 310)
        Me.Controls.Add(Me.bt_annulla)
        Me.Controls.Add(Me.bt_ok)
        Me.Controls.Add(Me.dgv_tamp)
        Me.Controls.Add(Me.txt_desc)
        Me.Controls.Add(Me.lb_desc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CasiCarico_Tamp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Carico dovuto alle tamponature"
        CType(Me.dgv_tamp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

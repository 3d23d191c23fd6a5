<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Carichi_da_Excel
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

    Friend WithEvents lb_testo As System.Windows.Forms.Label
    Friend WithEvents bt_ok As System.Windows.Forms.Button
    Friend WithEvents bt_annulla As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lb_testo = New System.Windows.Forms.Label()
        Me.bt_ok = New System.Windows.Forms.Button()
        Me.bt_annulla = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lb_testo
        '
        Me.lb_testo.Location = New System.Drawing.Point(12, 12)
        Me.lb_testo.Name = "lb_testo"
        Me.lb_testo.Size = New System.Drawing.Size(440, 130)
        Me.lb_testo.Text = "Copiare negli appunti, dal foglio di calcolo, le righe dei sestetti con 8 colonne:" & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "caso - punto maglia - sestetto - N [daN] - Mx [daN·cm] - My [daN·cm] - Tx [daN] - Ty [daN]" & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "I numeri di caso, punto maglia e sestetto partono da 1; i casi di carico devono già esistere." & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "Con OK i sestetti vengono incollati."
        '
        'bt_ok
        '
        Me.bt_ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bt_ok.Location = New System.Drawing.Point(296, 150)
        Me.bt_ok.Name = "bt_ok"
        Me.bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.bt_ok.Text = "OK"
        '
        'bt_annulla
        '
        Me.bt_annulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_annulla.Location = New System.Drawing.Point(377, 150)
        Me.bt_annulla.Name = "bt_annulla"
        Me.bt_annulla.Size = New System.Drawing.Size(75, 23)
        Me.bt_annulla.Text = "Annulla"
        '
        'Carichi_da_Excel
        '
        Me.AcceptButton = Me.bt_ok
        Me.CancelButton = Me.bt_annulla
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 185)
        Me.Controls.Add(Me.bt_annulla)
        Me.Controls.Add(Me.bt_ok)
        Me.Controls.Add(Me.lb_testo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Carichi_da_Excel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sestetti da Excel"
        Me.ResumeLayout(False)

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgImmagini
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.c_immagine = New System.Windows.Forms.PictureBox()
        Me.c_bt_chiudi = New System.Windows.Forms.Button()
        CType(Me.c_immagine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'c_immagine
        '
        Me.c_immagine.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_immagine.Location = New System.Drawing.Point(8, 8)
        Me.c_immagine.Name = "c_immagine"
        Me.c_immagine.Size = New System.Drawing.Size(584, 386)
        Me.c_immagine.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.c_immagine.TabStop = False
        '
        'c_bt_chiudi
        '
        Me.c_bt_chiudi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_chiudi.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.c_bt_chiudi.Location = New System.Drawing.Point(512, 402)
        Me.c_bt_chiudi.Name = "c_bt_chiudi"
        Me.c_bt_chiudi.Size = New System.Drawing.Size(80, 26)
        Me.c_bt_chiudi.TabIndex = 0
        Me.c_bt_chiudi.Text = "Chiudi"
        Me.c_bt_chiudi.UseVisualStyleBackColor = True
        '
        'DlgImmagini
        '
        Me.AcceptButton = Me.c_bt_chiudi
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.c_bt_chiudi
        Me.ClientSize = New System.Drawing.Size(600, 436)
        Me.Controls.Add(Me.c_immagine)
        Me.Controls.Add(Me.c_bt_chiudi)
        Me.MinimizeBox = False
        Me.Name = "DlgImmagini"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.c_immagine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents c_immagine As System.Windows.Forms.PictureBox
    Friend WithEvents c_bt_chiudi As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class L00_immagini
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(L00_immagini))
        Me.pb02_c = New System.Windows.Forms.PictureBox()
        Me.pb01_c = New System.Windows.Forms.PictureBox()
        Me.pb00_c = New System.Windows.Forms.PictureBox()
        CType(Me.pb02_c, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb01_c, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb00_c, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pb02_c
        '
        Me.pb02_c.Image = CType(resources.GetObject("pb02_c.Image"), System.Drawing.Image)
        Me.pb02_c.Location = New System.Drawing.Point(2, 2)
        Me.pb02_c.Name = "pb02_c"
        Me.pb02_c.Size = New System.Drawing.Size(950, 376)
        Me.pb02_c.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb02_c.TabIndex = 0
        Me.pb02_c.TabStop = False
        Me.pb02_c.Visible = False
        '
        'pb01_c
        '
        Me.pb01_c.Image = CType(resources.GetObject("pb01_c.Image"), System.Drawing.Image)
        Me.pb01_c.Location = New System.Drawing.Point(271, 13)
        Me.pb01_c.Name = "pb01_c"
        Me.pb01_c.Size = New System.Drawing.Size(817, 184)
        Me.pb01_c.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb01_c.TabIndex = 1
        Me.pb01_c.TabStop = False
        Me.pb01_c.Visible = False
        '
        'pb00_c
        '
        Me.pb00_c.Location = New System.Drawing.Point(139, 237)
        Me.pb00_c.Name = "pb00_c"
        Me.pb00_c.Size = New System.Drawing.Size(869, 224)
        Me.pb00_c.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb00_c.TabIndex = 2
        Me.pb00_c.TabStop = False
        '
        'L00_immagini
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1131, 517)
        Me.Controls.Add(Me.pb00_c)
        Me.Controls.Add(Me.pb01_c)
        Me.Controls.Add(Me.pb02_c)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "L00_immagini"
        Me.Text = "L00_immagini"
        CType(Me.pb02_c, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb01_c, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb00_c, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pb02_c As System.Windows.Forms.PictureBox
    Friend WithEvents pb01_c As System.Windows.Forms.PictureBox
    Friend WithEvents pb00_c As System.Windows.Forms.PictureBox
End Class

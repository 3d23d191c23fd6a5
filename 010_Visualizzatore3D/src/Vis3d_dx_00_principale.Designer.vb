<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Vis3d_dx_00_principale
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Vis3d_dx_00_principale))
        Me.pb_visual = New System.Windows.Forms.PictureBox
        Me.betatest_c = New System.Windows.Forms.Label
        Me.bt_test = New System.Windows.Forms.Button
        Me.cmStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_reset = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.menuicone_c = New System.Windows.Forms.ToolStrip
        Me.tsb_reset = New System.Windows.Forms.ToolStripButton
        CType(Me.pb_visual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmStrip.SuspendLayout()
        Me.menuicone_c.SuspendLayout()
        Me.SuspendLayout()
        '
        'pb_visual
        '
        Me.pb_visual.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pb_visual.Location = New System.Drawing.Point(0, 20)
        Me.pb_visual.Name = "pb_visual"
        Me.pb_visual.Size = New System.Drawing.Size(599, 403)
        Me.pb_visual.TabIndex = 0
        Me.pb_visual.TabStop = False
        '
        'betatest_c
        '
        Me.betatest_c.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.betatest_c.AutoSize = True
        Me.betatest_c.BackColor = System.Drawing.Color.Black
        Me.betatest_c.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.betatest_c.ForeColor = System.Drawing.Color.Red
        Me.betatest_c.Location = New System.Drawing.Point(79, 394)
        Me.betatest_c.Name = "betatest_c"
        Me.betatest_c.Size = New System.Drawing.Size(83, 16)
        Me.betatest_c.TabIndex = 70
        Me.betatest_c.Text = "BETA TEST"
        Me.betatest_c.Visible = False
        '
        'bt_test
        '
        Me.bt_test.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt_test.Location = New System.Drawing.Point(12, 384)
        Me.bt_test.Name = "bt_test"
        Me.bt_test.Size = New System.Drawing.Size(61, 26)
        Me.bt_test.TabIndex = 17
        Me.bt_test.Text = "bt_test"
        Me.bt_test.UseVisualStyleBackColor = True
        Me.bt_test.Visible = False
        '
        'cmStrip
        '
        Me.cmStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cms_reset})
        Me.cmStrip.Name = "cmStrip"
        Me.cmStrip.Size = New System.Drawing.Size(103, 26)
        '
        'cms_reset
        '
        Me.cms_reset.Image = CType(resources.GetObject("cms_reset.Image"), System.Drawing.Image)
        Me.cms_reset.Name = "cms_reset"
        Me.cms_reset.Size = New System.Drawing.Size(102, 22)
        Me.cms_reset.Text = "Reset"
        Me.cms_reset.ToolTipText = "Reimposta la visualizzazione iniziale"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 10
        '
        'menuicone_c
        '
        Me.menuicone_c.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_reset})
        Me.menuicone_c.Location = New System.Drawing.Point(0, 0)
        Me.menuicone_c.Name = "menuicone_c"
        Me.menuicone_c.Size = New System.Drawing.Size(599, 25)
        Me.menuicone_c.TabIndex = 71
        Me.menuicone_c.Text = "ToolStrip1"
        '
        'tsb_reset
        '
        Me.tsb_reset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_reset.Image = CType(resources.GetObject("tsb_reset.Image"), System.Drawing.Image)
        Me.tsb_reset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_reset.Name = "tsb_reset"
        Me.tsb_reset.Size = New System.Drawing.Size(23, 22)
        Me.tsb_reset.Text = "ToolStripButton1"
        Me.tsb_reset.ToolTipText = "Reimposta la visualizzazione iniziale"
        '
        'Vis3d_dx_00_principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.ClientSize = New System.Drawing.Size(599, 422)
        Me.Controls.Add(Me.menuicone_c)
        Me.Controls.Add(Me.bt_test)
        Me.Controls.Add(Me.betatest_c)
        Me.Controls.Add(Me.pb_visual)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(100, 150)
        Me.Name = "Vis3d_dx_00_principale"
        Me.Text = "Form1"
        CType(Me.pb_visual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmStrip.ResumeLayout(False)
        Me.menuicone_c.ResumeLayout(False)
        Me.menuicone_c.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pb_visual As System.Windows.Forms.PictureBox
    Friend WithEvents bt_test As System.Windows.Forms.Button
    Friend WithEvents betatest_c As System.Windows.Forms.Label
    Friend WithEvents cmStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cms_reset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents menuicone_c As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_reset As System.Windows.Forms.ToolStripButton

End Class

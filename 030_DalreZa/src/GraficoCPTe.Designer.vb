Partial Class GraficoCptE
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copia As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salva As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppag As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampa As System.Windows.Forms.ToolStripButton
    Friend WithEvents foglio As System.Windows.Forms.Panel
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GraficoCptE))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsb_copia = New System.Windows.Forms.ToolStripButton
        Me.tsb_salva = New System.Windows.Forms.ToolStripButton
        Me.tsb_proppag = New System.Windows.Forms.ToolStripButton
        Me.tsb_stampa = New System.Windows.Forms.ToolStripButton
        Me.foglio = New System.Windows.Forms.Panel
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'PrintDocument1
        '
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copia, Me.tsb_salva, Me.tsb_proppag, Me.tsb_stampa})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(673, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsb_copia
        '
        Me.tsb_copia.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_copia.Image = CType(resources.GetObject("tsb_copia.Image"), System.Drawing.Image)
        Me.tsb_copia.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_copia.Name = "tsb_copia"
        Me.tsb_copia.Size = New System.Drawing.Size(23, 22)
        Me.tsb_copia.Text = "Copia"
        '
        'tsb_salva
        '
        Me.tsb_salva.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_salva.Image = CType(resources.GetObject("tsb_salva.Image"), System.Drawing.Image)
        Me.tsb_salva.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_salva.Name = "tsb_salva"
        Me.tsb_salva.Size = New System.Drawing.Size(23, 22)
        Me.tsb_salva.Text = "Salva"
        '
        'tsb_proppag
        '
        Me.tsb_proppag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_proppag.Image = CType(resources.GetObject("tsb_proppag.Image"), System.Drawing.Image)
        Me.tsb_proppag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_proppag.Name = "tsb_proppag"
        Me.tsb_proppag.Size = New System.Drawing.Size(23, 22)
        Me.tsb_proppag.Text = "Proprietà pagina"
        '
        'tsb_stampa
        '
        Me.tsb_stampa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_stampa.Image = CType(resources.GetObject("tsb_stampa.Image"), System.Drawing.Image)
        Me.tsb_stampa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_stampa.Name = "tsb_stampa"
        Me.tsb_stampa.Size = New System.Drawing.Size(23, 22)
        Me.tsb_stampa.Text = "Stampa"
        '
        'foglio
        '
        Me.foglio.BackColor = System.Drawing.SystemColors.Window
        Me.foglio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.foglio.Location = New System.Drawing.Point(0, 25)
        Me.foglio.Name = "foglio"
        Me.foglio.Size = New System.Drawing.Size(673, 481)
        Me.foglio.TabIndex = 4
        '
        'GraficoCptE
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(673, 506)
        Me.Controls.Add(Me.foglio)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GraficoCptE"
        Me.ShowInTaskbar = False
        Me.Text = "Grafico E prova C.P.T."
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

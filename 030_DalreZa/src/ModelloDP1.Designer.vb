<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModelloDP1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModelloDP1))
        Me.grafico_scala = New System.Windows.Forms.ContextMenu()
        Me.scala_20 = New System.Windows.Forms.MenuItem()
        Me.scala_50 = New System.Windows.Forms.MenuItem()
        Me.scala_100 = New System.Windows.Forms.MenuItem()
        Me.scala_200 = New System.Windows.Forms.MenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsm_20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_copia = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salva = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proppag = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampa = New System.Windows.Forms.ToolStripButton()
        Me.foglio = New System.Windows.Forms.Panel()
        Me.tsm_75 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_150 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.txt_scala = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grafico_scala
        '
        Me.grafico_scala.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.scala_20, Me.scala_50, Me.scala_100, Me.scala_200})
        '
        'scala_20
        '
        Me.scala_20.Index = 0
        Me.scala_20.Text = "1:20"
        '
        'scala_50
        '
        Me.scala_50.Index = 1
        Me.scala_50.Text = "1:50"
        '
        'scala_100
        '
        Me.scala_100.Index = 2
        Me.scala_100.Text = "1:100"
        '
        'scala_200
        '
        Me.scala_200.Index = 3
        Me.scala_200.Text = "1:200"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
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
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSplitButton1, Me.tsb_copia, Me.tsb_salva, Me.tsb_proppag, Me.tsb_stampa, Me.ToolStripSeparator1, Me.txt_scala})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(556, 25)
        Me.ToolStrip1.TabIndex = 18
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_20, Me.tsm_50, Me.tsm_75, Me.tsm_100, Me.tsm_150, Me.tsm_200})
        Me.ToolStripSplitButton1.Image = CType(resources.GetObject("ToolStripSplitButton1.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripSplitButton1.Text = "Scala disegno"
        '
        'tsm_20
        '
        Me.tsm_20.Name = "tsm_20"
        Me.tsm_20.Size = New System.Drawing.Size(152, 22)
        Me.tsm_20.Text = "1:20"
        '
        'tsm_50
        '
        Me.tsm_50.Name = "tsm_50"
        Me.tsm_50.Size = New System.Drawing.Size(152, 22)
        Me.tsm_50.Text = "1:50"
        '
        'tsm_100
        '
        Me.tsm_100.Name = "tsm_100"
        Me.tsm_100.Size = New System.Drawing.Size(152, 22)
        Me.tsm_100.Text = "1:100"
        '
        'tsm_200
        '
        Me.tsm_200.Name = "tsm_200"
        Me.tsm_200.Size = New System.Drawing.Size(152, 22)
        Me.tsm_200.Text = "1:200"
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
        Me.foglio.Size = New System.Drawing.Size(556, 469)
        Me.foglio.TabIndex = 19
        '
        'tsm_75
        '
        Me.tsm_75.Name = "tsm_75"
        Me.tsm_75.Size = New System.Drawing.Size(152, 22)
        Me.tsm_75.Text = "1:75"
        '
        'tsm_150
        '
        Me.tsm_150.Name = "tsm_150"
        Me.tsm_150.Size = New System.Drawing.Size(152, 22)
        Me.tsm_150.Text = "1:150"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'txt_scala
        '
        Me.txt_scala.Name = "txt_scala"
        Me.txt_scala.Size = New System.Drawing.Size(100, 25)
        Me.txt_scala.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ModelloDP1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(556, 494)
        Me.Controls.Add(Me.foglio)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ModelloDP1"
        Me.ShowInTaskbar = False
        Me.Text = "Modello prova D.P."
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents grafico_scala As System.Windows.Forms.ContextMenu
    Friend WithEvents scala_20 As System.Windows.Forms.MenuItem
    Friend WithEvents scala_50 As System.Windows.Forms.MenuItem
    Friend WithEvents scala_100 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsm_20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_copia As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salva As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppag As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampa As System.Windows.Forms.ToolStripButton
    Friend WithEvents foglio As System.Windows.Forms.Panel
    Friend WithEvents tsm_75 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_scala As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents scala_200 As System.Windows.Forms.MenuItem
End Class

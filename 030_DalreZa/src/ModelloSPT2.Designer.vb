<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModelloSPT2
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModelloSPT2))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsm_20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_75 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_150 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_copia = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salva = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proppag = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampa = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.txt_scala = New System.Windows.Forms.ToolStripTextBox()
        Me.foglio = New System.Windows.Forms.Panel()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSplitButton1, Me.tsb_copia, Me.tsb_salva, Me.tsb_proppag, Me.tsb_stampa, Me.ToolStripSeparator1, Me.txt_scala})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(790, 25)
        Me.ToolStrip1.TabIndex = 21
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
        'tsm_75
        '
        Me.tsm_75.Name = "tsm_75"
        Me.tsm_75.Size = New System.Drawing.Size(152, 22)
        Me.tsm_75.Text = "1:75"
        '
        'tsm_100
        '
        Me.tsm_100.Name = "tsm_100"
        Me.tsm_100.Size = New System.Drawing.Size(152, 22)
        Me.tsm_100.Text = "1:100"
        '
        'tsm_150
        '
        Me.tsm_150.Name = "tsm_150"
        Me.tsm_150.Size = New System.Drawing.Size(152, 22)
        Me.tsm_150.Text = "1:150"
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
        'foglio
        '
        Me.foglio.BackColor = System.Drawing.SystemColors.Window
        Me.foglio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.foglio.Location = New System.Drawing.Point(0, 25)
        Me.foglio.Name = "foglio"
        Me.foglio.Size = New System.Drawing.Size(790, 532)
        Me.foglio.TabIndex = 22
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'ModelloSPT2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 557)
        Me.Controls.Add(Me.foglio)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ModelloSPT2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Grafico stratigrafia e andamento prova S.P.T."
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsm_20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_75 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_copia As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salva As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppag As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampa As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_scala As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents foglio As System.Windows.Forms.Panel
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class

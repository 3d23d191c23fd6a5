<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPTbegemann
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CPTbegemann))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.c_img = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsb_copia = New System.Windows.Forms.ToolStripButton()
        Me.tsb_salva = New System.Windows.Forms.ToolStripButton()
        Me.tsb_proppag = New System.Windows.Forms.ToolStripButton()
        Me.tsb_stampa = New System.Windows.Forms.ToolStripButton()
        Me.gri_cpt = New MideVan.CtrGriStringhe()
        Me.rb_centro = New System.Windows.Forms.RadioButton()
        Me.rb_puntuale = New System.Windows.Forms.RadioButton()
        Me.c_ok = New System.Windows.Forms.Button()
        Me.CreaStratigrafia = New System.Windows.Forms.Button()
        CType(Me.c_img, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ImageList1.Images.SetKeyName(4, "")
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'c_img
        '
        Me.c_img.Location = New System.Drawing.Point(0, 25)
        Me.c_img.Name = "c_img"
        Me.c_img.Size = New System.Drawing.Size(632, 286)
        Me.c_img.TabIndex = 1
        Me.c_img.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copia, Me.tsb_salva, Me.tsb_proppag, Me.tsb_stampa})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(632, 25)
        Me.ToolStrip1.TabIndex = 5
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
        'gri_cpt
        '
        Me.gri_cpt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gri_cpt.AutoScroll = True
        Me.gri_cpt.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_cpt.BackColor = System.Drawing.SystemColors.Window
        Me.gri_cpt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_cpt.GriBloccaIntestazione = True
        Me.gri_cpt.GriSolaLettura = True
        Me.gri_cpt.Location = New System.Drawing.Point(6, 316)
        Me.gri_cpt.Name = "gri_cpt"
        Me.gri_cpt.Size = New System.Drawing.Size(295, 150)
        Me.gri_cpt.TabIndex = 111
        '
        'rb_centro
        '
        Me.rb_centro.AutoSize = True
        Me.rb_centro.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_centro.Location = New System.Drawing.Point(341, 394)
        Me.rb_centro.Name = "rb_centro"
        Me.rb_centro.Size = New System.Drawing.Size(167, 19)
        Me.rb_centro.TabIndex = 112
        Me.rb_centro.TabStop = True
        Me.rb_centro.Text = "Tutti i valori a centro strato"
        Me.rb_centro.UseVisualStyleBackColor = True
        '
        'rb_puntuale
        '
        Me.rb_puntuale.AutoSize = True
        Me.rb_puntuale.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_puntuale.Location = New System.Drawing.Point(341, 346)
        Me.rb_puntuale.Name = "rb_puntuale"
        Me.rb_puntuale.Size = New System.Drawing.Size(259, 34)
        Me.rb_puntuale.TabIndex = 113
        Me.rb_puntuale.TabStop = True
        Me.rb_puntuale.Text = "Valore puntuale" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(occorre selezionare una riga della tabella)"
        Me.rb_puntuale.UseVisualStyleBackColor = True
        '
        'c_ok
        '
        Me.c_ok.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_ok.Image = CType(resources.GetObject("c_ok.Image"), System.Drawing.Image)
        Me.c_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_ok.Location = New System.Drawing.Point(545, 440)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.Size = New System.Drawing.Size(80, 26)
        Me.c_ok.TabIndex = 114
        Me.c_ok.Text = "    Esci"
        '
        'CreaStratigrafia
        '
        Me.CreaStratigrafia.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.CreaStratigrafia.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CreaStratigrafia.Image = CType(resources.GetObject("CreaStratigrafia.Image"), System.Drawing.Image)
        Me.CreaStratigrafia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CreaStratigrafia.Location = New System.Drawing.Point(341, 440)
        Me.CreaStratigrafia.Name = "CreaStratigrafia"
        Me.CreaStratigrafia.Size = New System.Drawing.Size(129, 26)
        Me.CreaStratigrafia.TabIndex = 140
        Me.CreaStratigrafia.Text = "Crea stratigrafia"
        Me.CreaStratigrafia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CPTbegemann
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(632, 472)
        Me.Controls.Add(Me.CreaStratigrafia)
        Me.Controls.Add(Me.c_ok)
        Me.Controls.Add(Me.rb_puntuale)
        Me.Controls.Add(Me.rb_centro)
        Me.Controls.Add(Me.gri_cpt)
        Me.Controls.Add(Me.c_img)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CPTbegemann"
        Me.ShowInTaskbar = False
        Me.Text = "Classificazione Begemann"
        CType(Me.c_img, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copia As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salva As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppag As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampa As System.Windows.Forms.ToolStripButton
    Friend WithEvents gri_cpt As MideVan.CtrGriStringhe
    Friend WithEvents rb_centro As System.Windows.Forms.RadioButton
    Friend WithEvents rb_puntuale As System.Windows.Forms.RadioButton
    Friend WithEvents c_ok As System.Windows.Forms.Button
    Friend WithEvents CreaStratigrafia As System.Windows.Forms.Button
    Friend WithEvents c_img As System.Windows.Forms.PictureBox
End Class

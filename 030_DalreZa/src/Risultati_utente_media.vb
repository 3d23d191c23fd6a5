<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Risultati_utente_media
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only a disposing call releases the designer's component container; a finalizer-driven
        ' call leaves it alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in both cases, after the container has been released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Risultati_utente_media))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsb_copia = New System.Windows.Forms.ToolStripButton
        Me.tsb_salva = New System.Windows.Forms.ToolStripButton
        Me.tsb_proppag = New System.Windows.Forms.ToolStripButton
        Me.tsb_stampa = New System.Windows.Forms.ToolStripButton
        Me.foglio = New System.Windows.Forms.Panel
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_copia, Me.tsb_salva, Me.tsb_proppag, Me.tsb_stampa})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(792, 25)
        Me.ToolStrip1.TabIndex = 22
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
        Me.foglio.Size = New System.Drawing.Size(792, 541)
        Me.foglio.TabIndex = 23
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
        'Risultati_utente_media
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.foglio)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "Risultati_utente_media"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Risultati utente: valore medio strato per strato"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copia As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salva As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppag As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampa As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The panel is the drawing surface: its Paint handler draws the results, and the Load handler
    ''' sets the scrollable area.
    ''' </summary>
    Friend WithEvents foglio As System.Windows.Forms.Panel
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    ''' <summary>
    ''' Both the page-setup dialog and the print dialog point at this one document, so page settings
    ''' chosen in one carry over to the other.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    Private Sub Risultati_utente_media_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Results of the dp kind get a narrower 850 width, and every other kind gets 950; the
        ' height depends on the layer count in the same way for both.
        If gs_punpro = TipoProva.dp Then
            ' Height grows by 30 per layer over a 300 base, e.g. 10 layers give 600. The scroll
            ' area is set only here, so gs_nrostr must be set before the form loads.
            foglio.AutoScrollMinSize = New Size(850, 300 + gs_nrostr * 30)
        Else
            foglio.AutoScrollMinSize = New Size(950, 300 + gs_nrostr * 30)
        End If
    End Sub


    Private Sub foglio_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        ' AutoScrollPosition is negative once the panel is scrolled, so anchoring the drawing
        ' there shifts it with the scroll bars, and AutoScrollMinSize gives it the full scrollable
        ' size.
        Dim rettangolo As Rectangle = New Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)

        ' Any other test kind leaves the panel blank.
        If gs_punpro = TipoProva.spt Then
            ' Each branch passes the same Graphics and scroll-anchored rectangle to a routine
            ' picked by gs_punpro, which is read again on every repaint.
            DisegnaSptUtenteMediaStrato(e.Graphics, rettangolo)
        ElseIf gs_punpro = TipoProva.cpt Then
            DisegnaCptUtenteMediaStrato(e.Graphics, rettangolo)
        ElseIf gs_punpro = TipoProva.dp Then
            DisegnaDpUtenteMediaStrato(e.Graphics, rettangolo)
        End If

    End Sub

    Private Sub foglio_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        ' Invalidate queues a repaint of the whole panel, not just the newly exposed strips, so
        ' the drawing is redone in one piece after the docked panel changes size.
        foglio.Invalidate()
    End Sub

End Class

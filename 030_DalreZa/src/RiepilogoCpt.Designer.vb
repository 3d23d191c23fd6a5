Imports IS_Geotecnica.Comune
Imports IS_MideVanBase
Imports IS_Geotecnica.PermeabilitaCalc
Partial Class RiepilogoCpt
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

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

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_DR As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Fi As System.Windows.Forms.TabPage
    Friend WithEvents Tab_E As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Su As System.Windows.Forms.TabPage
    Friend WithEvents Tab_G0 As System.Windows.Forms.TabPage
    Friend WithEvents Tab_M As System.Windows.Forms.TabPage
    Friend WithEvents foglioe As System.Windows.Forms.Panel
    Friend WithEvents fogliosu As System.Windows.Forms.Panel
    Friend WithEvents fogliog As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Tab_OCR As System.Windows.Forms.TabPage
    Friend WithEvents Tab_k0 As System.Windows.Forms.TabPage
    Friend WithEvents foglioocr As System.Windows.Forms.Panel
    Friend WithEvents fogliok0 As System.Windows.Forms.Panel
    Friend WithEvents fogliodr As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copia As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salva As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppag As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampa As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip4 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiam As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvam As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppagm As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampam As System.Windows.Forms.ToolStripButton
    Friend WithEvents fogliom As System.Windows.Forms.Panel
    Friend WithEvents fogliofi As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiafi As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvafi As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_propagfi As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampafi As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiae As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvae As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_propage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampae As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip5 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiasu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvasu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppagsu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampasu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip6 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiag As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvag As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppagg As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampag As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip7 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiaocr As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvaocr As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppagocr As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip8 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiak0 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvak0 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppagk0 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampak0 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampaocr As System.Windows.Forms.ToolStripButton
End Class

' A Windows Forms window with a tab control of five pages, five panels, and one toolbar per page
' with copy, save and, on some, page-setup and print buttons. All toolbars share one set of
' page-setup, print and save dialogs and one print document. WithEvents lets handlers declared
' elsewhere attach to these controls with Handles clauses. The constructor builds the controls and
' then rescales their fonts, and Dispose releases the designer's component container.
Partial Public Class RiepilogoSpt
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The tab control holds the five tab pages, and the panels declared next are the per-page
    ''' drawing surfaces.
    ''' </summary>
    Friend WithEvents tabcontrol As System.Windows.Forms.TabControl
    Friend WithEvents Tab_DensRel As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Fi As System.Windows.Forms.TabPage
    Friend WithEvents Tab_E As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Eu As System.Windows.Forms.TabPage
    Friend WithEvents Tab_G0 As System.Windows.Forms.TabPage
    Friend WithEvents fogliodr As System.Windows.Forms.Panel
    Friend WithEvents fogliofi As System.Windows.Forms.Panel
    Friend WithEvents foglioe As System.Windows.Forms.Panel
    Friend WithEvents foglioeu As System.Windows.Forms.Panel
    Friend WithEvents fogliog As System.Windows.Forms.Panel
    ''' <summary>
    ''' One instance of each dialog and of the print document is shared by every toolbar.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' ToolStrip1 to ToolStrip3 carry four buttons each, ToolStrip4 lacks a print button, and
    ''' ToolStrip5 has only copy and save.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copia As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salva As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppag As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampa As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiaeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvaeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppageu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampaeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiae As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvae As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampae As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip4 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiafi As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvafi As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_propagfi As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip5 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiag As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvag As System.Windows.Forms.ToolStripButton

    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, because the controls whose fonts are scaled against a
        ' 96 baseline only exist after it runs.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no container-owned components, so the
        ' check avoids a null dereference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class

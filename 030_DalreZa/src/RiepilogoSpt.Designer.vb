Partial Class RiepilogoSpt
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsb_proppagg As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampag As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tab_Cu As System.Windows.Forms.TabPage
    Friend WithEvents fogliocu As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip6 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiacu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvacu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppagcu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampacu As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tab_M As System.Windows.Forms.TabPage
    Friend WithEvents fogliom As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip7 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiam As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvam As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppagm As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampam As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tab_Liq As System.Windows.Forms.TabPage
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents foglioliq As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip8 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copialiq As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvaliq As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proprpagliq As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampaliq As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tab_Vs As System.Windows.Forms.TabPage
    Friend WithEvents fogliovs As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip9 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copiavs As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salvavs As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppagvs As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampavs As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tab_Addens As System.Windows.Forms.TabPage
    Friend WithEvents foglioaddens As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip10 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_copia_addens As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salva_addens As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_proppag_addens As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampa_addens As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_stampafi As System.Windows.Forms.ToolStripButton

End Class

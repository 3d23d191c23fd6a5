Partial Class Principale
    Inherits System.Windows.Forms.Form

    Friend WithEvents AngoloDiAttrito1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AngoloDiAttrito2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AngoloDiAttrito1E2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AngoloDiAttrito1ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AngoloDiAttrito2ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AngoloDiAttrito1E2ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoesioneNonDrenataToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModuloDiDefEdometricoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Calcolatrice As System.Windows.Forms.ToolStripButton
    Friend WithEvents CalcolatriceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dd_liq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LiquefazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClassificazioneContinuaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClassificazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_minicad As MideVan.CtrMiniCad
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OttimizzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomFinestraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProprietàStratoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Robertson90ToolStripMenuItem As ToolStripMenuItem
End Class

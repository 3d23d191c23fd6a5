Partial Class FormRMR_89
    Inherits System.Windows.Forms.Form


    Friend WithEvents rb_p4_v4_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v4_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v3_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v3_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v3_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v3_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v3_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v2_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v2_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v5_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v5_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v5_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v5_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v5_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v1_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v1_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_v1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents cad_P3 As MideVan.CtrMiniCad
    Friend WithEvents cad_P2 As MideVan.CtrMiniCad
    Friend WithEvents cad_P1 As MideVan.CtrMiniCad
    Friend WithEvents p_p1_meno As System.Windows.Forms.Panel
    Friend WithEvents p_p1_piu As System.Windows.Forms.Panel
    Friend WithEvents p_p3_meno As System.Windows.Forms.Panel
    Friend WithEvents p_p3_piu As System.Windows.Forms.Panel
    Friend WithEvents p_p2_meno As System.Windows.Forms.Panel
    Friend WithEvents p_p2_piu As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SalvaImmagineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalvaDXFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class

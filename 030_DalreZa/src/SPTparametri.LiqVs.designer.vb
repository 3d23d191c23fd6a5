Partial Class SPTparametri
    Inherits System.Windows.Forms.Form

    Friend WithEvents bt_liq_seed_idriss As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_magn As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents liq_toki As System.Windows.Forms.CheckBox
    Friend WithEvents txt_amax As System.Windows.Forms.TextBox
    Friend WithEvents bt_info As System.Windows.Forms.Button
    Friend WithEvents Tab_Vs As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_vs As System.Windows.Forms.TextBox
    Friend WithEvents Vs_ohtagoto As System.Windows.Forms.CheckBox
    Friend WithEvents bt_etageol As System.Windows.Forms.Button
    Friend WithEvents Vs_yoshmoto As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lb_liquefazione As System.Windows.Forms.Label
    Friend WithEvents Applicabilità As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Dr_ScMenz As System.Windows.Forms.CheckBox
End Class

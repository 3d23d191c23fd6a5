<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnu_file As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_nuovo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_apri As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_salva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_salvacon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_esci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_dati As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_datigen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_sisma As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_ammasso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_class As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_classril As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_classseg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_stab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_giac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_stab2d As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_cuneo3d As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_cadmas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_rel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_relopz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_reltot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_relgiac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_relcuneo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_relsisma As System.Windows.Forms.ToolStripMenuItem

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.mnu_file = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_nuovo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_apri = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_salva = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_salvacon = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_dati = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_datigen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_sisma = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_ammasso = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_class = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_classril = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_classseg = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_stab = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_giac = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_stab2d = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_cuneo3d = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_cadmas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_rel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_relopz = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_reltot = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_relgiac = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_relcuneo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_relsisma = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_file, Me.mnu_dati, Me.mnu_ammasso, Me.mnu_stab, Me.mnu_rel})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(900, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnu_nuovo
        '
        Me.mnu_nuovo.Name = "mnu_nuovo"
        Me.mnu_nuovo.Text = "Nuovo"
        '
        'mnu_apri
        '
        Me.mnu_apri.Name = "mnu_apri"
        Me.mnu_apri.Text = "Apri..."
        '
        'mnu_salva
        '
        Me.mnu_salva.Name = "mnu_salva"
        Me.mnu_salva.Text = "Salva"
        '
        'mnu_salvacon
        '
        Me.mnu_salvacon.Name = "mnu_salvacon"
        Me.mnu_salvacon.Text = "Salva con nome..."
        '
        'mnu_esci
        '
        Me.mnu_esci.Name = "mnu_esci"
        Me.mnu_esci.Text = "Esci"
        '
        'mnu_file
        '
        Me.mnu_file.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_nuovo, Me.mnu_apri, Me.mnu_salva, Me.mnu_salvacon, New System.Windows.Forms.ToolStripSeparator(), Me.mnu_esci})
        Me.mnu_file.Name = "mnu_file"
        Me.mnu_file.Text = "File"
        '
        'mnu_datigen
        '
        Me.mnu_datigen.Name = "mnu_datigen"
        Me.mnu_datigen.Text = "Dati generali..."
        '
        'mnu_sisma
        '
        Me.mnu_sisma.Name = "mnu_sisma"
        Me.mnu_sisma.Text = "Sisma..."
        '
        'mnu_dati
        '
        Me.mnu_dati.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_datigen, Me.mnu_sisma})
        Me.mnu_dati.Name = "mnu_dati"
        Me.mnu_dati.Text = "Dati"
        '
        'mnu_class
        '
        Me.mnu_class.Name = "mnu_class"
        Me.mnu_class.Text = "Classificazioni..."
        '
        'mnu_classril
        '
        Me.mnu_classril.Name = "mnu_classril"
        Me.mnu_classril.Text = "Indici calcolati e classi rilevate..."
        '
        'mnu_classseg
        '
        Me.mnu_classseg.Name = "mnu_classseg"
        Me.mnu_classseg.Text = "Classificazioni seguite"
        '
        'mnu_ammasso
        '
        Me.mnu_ammasso.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_class, Me.mnu_classril, Me.mnu_classseg})
        Me.mnu_ammasso.Name = "mnu_ammasso"
        Me.mnu_ammasso.Text = "Ammasso roccioso"
        '
        'mnu_giac
        '
        Me.mnu_giac.Name = "mnu_giac"
        Me.mnu_giac.Text = "Giaciture - Test di Markland..."
        '
        'mnu_stab2d
        '
        Me.mnu_stab2d.Name = "mnu_stab2d"
        Me.mnu_stab2d.Text = "Stabilità piana 2D..."
        '
        'mnu_cuneo3d
        '
        Me.mnu_cuneo3d.Name = "mnu_cuneo3d"
        Me.mnu_cuneo3d.Text = "Cuneo 3D..."
        '
        'mnu_cadmas
        '
        Me.mnu_cadmas.Name = "mnu_cadmas"
        Me.mnu_cadmas.Text = "Caduta massi..."
        '
        'mnu_stab
        '
        Me.mnu_stab.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_giac, Me.mnu_stab2d, Me.mnu_cuneo3d, Me.mnu_cadmas})
        Me.mnu_stab.Name = "mnu_stab"
        Me.mnu_stab.Text = "Stabilità"
        '
        'mnu_relopz
        '
        Me.mnu_relopz.Name = "mnu_relopz"
        Me.mnu_relopz.Text = "Opzioni relazione..."
        '
        'mnu_reltot
        '
        Me.mnu_reltot.Name = "mnu_reltot"
        Me.mnu_reltot.Text = "Relazione completa..."
        '
        'mnu_relgiac
        '
        Me.mnu_relgiac.Name = "mnu_relgiac"
        Me.mnu_relgiac.Text = "Relazione giaciture..."
        '
        'mnu_relcuneo
        '
        Me.mnu_relcuneo.Name = "mnu_relcuneo"
        Me.mnu_relcuneo.Text = "Relazione cuneo 3D..."
        '
        'mnu_relsisma
        '
        Me.mnu_relsisma.Name = "mnu_relsisma"
        Me.mnu_relsisma.Text = "Relazione sisma..."
        '
        'mnu_rel
        '
        Me.mnu_rel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_relopz, Me.mnu_reltot, New System.Windows.Forms.ToolStripSeparator(), Me.mnu_relgiac, Me.mnu_relcuneo, Me.mnu_relsisma})
        Me.mnu_rel.Name = "mnu_rel"
        Me.mnu_rel.Text = "Relazione"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IS GeoRocce"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

Namespace TorreVik
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Principale
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.menu = New System.Windows.Forms.MenuStrip()
        Me.m_file = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_nuovo = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_calcolo = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_calcola = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_casi_default = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_elimina_caso = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_terreno = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_importa_strat = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_esporta_strat = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_importa_spt = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_esporta_spt = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_relazione = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_crea_relazione = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_opzioni_relazione = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_strumenti = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_materiali = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_parametri = New System.Windows.Forms.ToolStripMenuItem()
        Me.tab = New System.Windows.Forms.TabControl()
        Me.tp_dati = New System.Windows.Forms.TabPage()
        Me.gri_dati = New System.Windows.Forms.DataGridView()
        Me.tp_terreni = New System.Windows.Forms.TabPage()
        Me.gri_terreni = New System.Windows.Forms.DataGridView()
        Me.tp_strat = New System.Windows.Forms.TabPage()
        Me.ctr_strat = New MideVan.CtrCtlStratigrafia()
        Me.gri_spt = New System.Windows.Forms.DataGridView()
        Me.tp_casi = New System.Windows.Forms.TabPage()
        Me.gri_casi = New System.Windows.Forms.DataGridView()
        Me.tp_risultati = New System.Windows.Forms.TabPage()
        Me.cb_caso = New System.Windows.Forms.ComboBox()
        Me.cb_diagramma = New System.Windows.Forms.ComboBox()
        Me.pb_disegno = New System.Windows.Forms.PictureBox()
        Me.tb_verifiche = New System.Windows.Forms.TextBox()
        Me.lb_aspetta = New System.Windows.Forms.Label()
        Me.menu.SuspendLayout()
        Me.tab.SuspendLayout()
        Me.SuspendLayout()
        '
        'menu
        '
        Me.menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_file, Me.m_calcolo, Me.m_terreno, Me.m_relazione, Me.m_strumenti})
        Me.m_file.Text = "&File"
        Me.m_file.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_nuovo, Me.m_esci})
        Me.m_nuovo.Text = "&Nuovo"
        Me.m_esci.Text = "&Esci"
        Me.m_calcolo.Text = "&Calcolo"
        Me.m_calcolo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_calcola, Me.m_casi_default, Me.m_elimina_caso})
        Me.m_calcola.Text = "&Calcola"
        Me.m_calcola.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.m_casi_default.Text = "Casi di carico &predefiniti"
        Me.m_elimina_caso.Text = "&Elimina il caso selezionato"
        Me.m_terreno.Text = "&Terreno"
        Me.m_terreno.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_importa_strat, Me.m_esporta_strat, Me.m_importa_spt, Me.m_esporta_spt})
        Me.m_importa_strat.Text = "&Importa la stratigrafia"
        Me.m_esporta_strat.Text = "&Esporta la stratigrafia"
        Me.m_importa_spt.Text = "Importa la prova &SPT"
        Me.m_esporta_spt.Text = "Esporta la prova S&PT"
        Me.m_relazione.Text = "&Relazione"
        Me.m_relazione.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_crea_relazione, Me.m_opzioni_relazione})
        Me.m_crea_relazione.Text = "&Crea la relazione..."
        Me.m_opzioni_relazione.Text = "&Opzioni della relazione..."
        Me.m_strumenti.Text = "&Strumenti"
        Me.m_strumenti.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_materiali, Me.m_parametri})
        Me.m_materiali.Text = "&Materiali..."
        Me.m_parametri.Text = "&Opzioni generali..."
        Me.menu.Location = New System.Drawing.Point(0, 0)
        Me.menu.Name = "menu"
        Me.menu.Size = New System.Drawing.Size(900, 24)
        '
        'tab
        '
        Me.tab.Controls.Add(Me.tp_dati)
        Me.tab.Controls.Add(Me.tp_terreni)
        Me.tab.Controls.Add(Me.tp_strat)
        Me.tab.Controls.Add(Me.tp_casi)
        Me.tab.Controls.Add(Me.tp_risultati)
        Me.tab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab.Name = "tab"
        Me.tp_dati.Text = "Dati"
        Me.tp_dati.Controls.Add(Me.gri_dati)
        Me.tp_terreni.Text = "Terreni e strati"
        Me.tp_terreni.Controls.Add(Me.gri_terreni)
        Me.tp_strat.Text = "Stratigrafia e SPT"
        Me.tp_strat.Controls.Add(Me.ctr_strat)
        Me.tp_strat.Controls.Add(Me.gri_spt)
        Me.tp_casi.Text = "Casi di carico"
        Me.tp_casi.Controls.Add(Me.gri_casi)
        Me.tp_risultati.Text = "Risultati"
        Me.tp_risultati.Controls.Add(Me.pb_disegno)
        Me.tp_risultati.Controls.Add(Me.tb_verifiche)
        Me.tp_risultati.Controls.Add(Me.cb_diagramma)
        Me.tp_risultati.Controls.Add(Me.cb_caso)
        '
        'griglie
        '
        Me.gri_dati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_dati.AllowUserToAddRows = False
        Me.gri_dati.AllowUserToDeleteRows = False
        Me.gri_dati.RowHeadersVisible = False
        Me.gri_dati.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.gri_dati.Name = "gri_dati"
        Me.gri_terreni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_terreni.AllowUserToAddRows = False
        Me.gri_terreni.RowHeadersVisible = False
        Me.gri_terreni.Name = "gri_terreni"
        Me.ctr_strat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctr_strat.Name = "ctr_strat"
        Me.gri_spt.Dock = System.Windows.Forms.DockStyle.Right
        Me.gri_spt.Width = 220
        Me.gri_spt.RowHeadersVisible = False
        Me.gri_spt.Name = "gri_spt"
        Me.gri_casi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_casi.AllowUserToAddRows = False
        Me.gri_casi.ReadOnly = True
        Me.gri_casi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gri_casi.RowHeadersVisible = False
        Me.gri_casi.Name = "gri_casi"
        '
        'risultati
        '
        Me.cb_caso.Dock = System.Windows.Forms.DockStyle.Top
        Me.cb_caso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_caso.Name = "cb_caso"
        Me.cb_diagramma.Dock = System.Windows.Forms.DockStyle.Top
        Me.cb_diagramma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_diagramma.Name = "cb_diagramma"
        Me.tb_verifiche.Dock = System.Windows.Forms.DockStyle.Right
        Me.tb_verifiche.Multiline = True
        Me.tb_verifiche.ReadOnly = True
        Me.tb_verifiche.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tb_verifiche.Width = 320
        Me.tb_verifiche.Name = "tb_verifiche"
        Me.pb_disegno.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb_disegno.BackColor = System.Drawing.Color.White
        Me.pb_disegno.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb_disegno.Name = "pb_disegno"
        '
        'lb_aspetta
        '
        Me.lb_aspetta.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lb_aspetta.Text = "Calcolo in corso, attendere..."
        Me.lb_aspetta.BackColor = System.Drawing.Color.LightYellow
        Me.lb_aspetta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lb_aspetta.Height = 24
        Me.lb_aspetta.Visible = False
        Me.lb_aspetta.Name = "lb_aspetta"
        '
        'Principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 620)
        Me.Controls.Add(Me.tab)
        Me.Controls.Add(Me.lb_aspetta)
        Me.Controls.Add(Me.menu)
        Me.MainMenuStrip = Me.menu
        Me.Name = "Principale"
        Me.Text = "IS Muri"
        Me.menu.ResumeLayout(False)
        Me.menu.PerformLayout()
        Me.tab.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents menu As System.Windows.Forms.MenuStrip
    Friend WithEvents m_file As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_nuovo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_esci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_calcolo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_calcola As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_casi_default As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_elimina_caso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_terreno As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_importa_strat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_esporta_strat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_importa_spt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_esporta_spt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_relazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_crea_relazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_opzioni_relazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_strumenti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_materiali As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_parametri As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tab As System.Windows.Forms.TabControl
    Friend WithEvents tp_dati As System.Windows.Forms.TabPage
    Friend WithEvents gri_dati As System.Windows.Forms.DataGridView
    Friend WithEvents tp_terreni As System.Windows.Forms.TabPage
    Friend WithEvents gri_terreni As System.Windows.Forms.DataGridView
    Friend WithEvents tp_strat As System.Windows.Forms.TabPage
    Friend WithEvents ctr_strat As MideVan.CtrCtlStratigrafia
    Friend WithEvents gri_spt As System.Windows.Forms.DataGridView
    Friend WithEvents tp_casi As System.Windows.Forms.TabPage
    Friend WithEvents gri_casi As System.Windows.Forms.DataGridView
    Friend WithEvents tp_risultati As System.Windows.Forms.TabPage
    Friend WithEvents cb_caso As System.Windows.Forms.ComboBox
    Friend WithEvents cb_diagramma As System.Windows.Forms.ComboBox
    Friend WithEvents pb_disegno As System.Windows.Forms.PictureBox
    Friend WithEvents tb_verifiche As System.Windows.Forms.TextBox
    Friend WithEvents lb_aspetta As System.Windows.Forms.Label

End Class
End Namespace

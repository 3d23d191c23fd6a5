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
    Friend WithEvents m_file As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_apri As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_salva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_salvacon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_aprixml As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_salvaxml As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_esci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sollecitazioni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_informazioni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_relazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lb_stato As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_cad As MideVan.CtrMiniCad
    Friend WithEvents dlg_apri As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlg_salva As System.Windows.Forms.SaveFileDialog

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.m_file = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_apri = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_salva = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_salvacon = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_aprixml = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_salvaxml = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sollecitazioni = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_informazioni = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_relazione = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lb_stato = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_cad = New MideVan.CtrMiniCad()
        Me.dlg_apri = New System.Windows.Forms.OpenFileDialog()
        Me.dlg_salva = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_file, Me.m_sollecitazioni, Me.m_informazioni, Me.m_relazione})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(784, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'm_file
        '
        Me.m_file.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_apri, Me.m_salva, Me.m_salvacon, Me.m_sep1, Me.m_aprixml, Me.m_salvaxml, Me.m_sep2, Me.m_esci})
        Me.m_file.Name = "m_file"
        Me.m_file.Text = "&File"
        '
        'm_apri
        '
        Me.m_apri.Name = "m_apri"
        Me.m_apri.Text = "&Apri diagramma..."
        '
        'm_salva
        '
        Me.m_salva.Name = "m_salva"
        Me.m_salva.Text = "&Salva"
        '
        'm_salvacon
        '
        Me.m_salvacon.Name = "m_salvacon"
        Me.m_salvacon.Text = "Salva con &nome..."
        '
        'm_sep1
        '
        Me.m_sep1.Name = "m_sep1"
        '
        'm_aprixml
        '
        Me.m_aprixml.Name = "m_aprixml"
        Me.m_aprixml.Text = "Apri dati &XML..."
        '
        'm_salvaxml
        '
        Me.m_salvaxml.Name = "m_salvaxml"
        Me.m_salvaxml.Text = "Salva dati X&ML..."
        '
        'm_sep2
        '
        Me.m_sep2.Name = "m_sep2"
        '
        'm_esci
        '
        Me.m_esci.Name = "m_esci"
        Me.m_esci.Text = "&Esci"
        '
        'm_sollecitazioni
        '
        Me.m_sollecitazioni.Name = "m_sollecitazioni"
        Me.m_sollecitazioni.Text = "&Sollecitazioni..."
        '
        'm_informazioni
        '
        Me.m_informazioni.Name = "m_informazioni"
        Me.m_informazioni.Text = "&Materiali..."
        '
        'm_relazione
        '
        Me.m_relazione.Name = "m_relazione"
        Me.m_relazione.Text = "&Relazione"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lb_stato})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 540)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 22)
        Me.StatusStrip1.TabIndex = 2
        '
        'lb_stato
        '
        Me.lb_stato.Name = "lb_stato"
        Me.lb_stato.Spring = True
        Me.lb_stato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_cad
        '
        Me.c_cad.BackColor = System.Drawing.Color.White
        Me.c_cad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_cad.Location = New System.Drawing.Point(0, 24)
        Me.c_cad.Name = "c_cad"
        Me.c_cad.Size = New System.Drawing.Size(784, 516)
        Me.c_cad.TabIndex = 1
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.c_cad)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IS DiagInt"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

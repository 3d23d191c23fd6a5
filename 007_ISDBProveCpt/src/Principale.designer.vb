Imports MideVan
Imports System.IO
Imports MideVan.WRep.DBCore

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Principale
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principale))
        Me.c_menu = New System.Windows.Forms.MenuStrip()
        Me.c_menu_file = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_sep0 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_menu_file_esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_info = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu_info_cont = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tscont = New System.Windows.Forms.ToolStripContainer()
        Me.c_tblpan = New System.Windows.Forms.TableLayoutPanel()
        Me.c_bt_lav = New System.Windows.Forms.Button()
        Me.c_bt_cop = New System.Windows.Forms.Button()
        Me.c_bt_cus = New System.Windows.Forms.Button()
        Me.c_pan0 = New System.Windows.Forms.Panel()
        Me.c_dirlav = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_dircus = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_menu_sep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_menu_info_manu = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_menu.SuspendLayout()
        Me.c_tscont.ContentPanel.SuspendLayout()
        Me.c_tscont.TopToolStripPanel.SuspendLayout()
        Me.c_tscont.SuspendLayout()
        Me.c_tblpan.SuspendLayout()
        Me.c_pan0.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_menu
        '
        Me.c_menu.Dock = System.Windows.Forms.DockStyle.None
        Me.c_menu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.c_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_file, Me.c_menu_info})
        Me.c_menu.Location = New System.Drawing.Point(0, 0)
        Me.c_menu.Name = "c_menu"
        Me.c_menu.Size = New System.Drawing.Size(323, 24)
        Me.c_menu.TabIndex = 3
        Me.c_menu.Text = "MenuStrip1"
        '
        'c_menu_file
        '
        Me.c_menu_file.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_sep0, Me.c_menu_file_esci})
        Me.c_menu_file.Name = "c_menu_file"
        Me.c_menu_file.Size = New System.Drawing.Size(37, 20)
        Me.c_menu_file.Text = "&File"
        '
        'c_menu_sep0
        '
        Me.c_menu_sep0.Name = "c_menu_sep0"
        Me.c_menu_sep0.Size = New System.Drawing.Size(91, 6)
        '
        'c_menu_file_esci
        '
        Me.c_menu_file_esci.Image = CType(resources.GetObject("c_menu_file_esci.Image"), System.Drawing.Image)
        Me.c_menu_file_esci.Name = "c_menu_file_esci"
        Me.c_menu_file_esci.Size = New System.Drawing.Size(94, 22)
        Me.c_menu_file_esci.Text = "&Esci"
        '
        'c_menu_info
        '
        Me.c_menu_info.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_menu_info_manu, Me.c_menu_sep3, Me.c_menu_info_cont})
        Me.c_menu_info.Name = "c_menu_info"
        Me.c_menu_info.Size = New System.Drawing.Size(24, 20)
        Me.c_menu_info.Text = "&?"
        '
        'c_menu_info_cont
        '
        Me.c_menu_info_cont.Name = "c_menu_info_cont"
        Me.c_menu_info_cont.Size = New System.Drawing.Size(165, 22)
        Me.c_menu_info_cont.Text = "&Informazioni su..."
        '
        'c_tscont
        '
        '
        'c_tscont.ContentPanel
        '
        Me.c_tscont.ContentPanel.Controls.Add(Me.c_tblpan)
        Me.c_tscont.ContentPanel.Size = New System.Drawing.Size(323, 344)
        Me.c_tscont.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_tscont.Location = New System.Drawing.Point(0, 0)
        Me.c_tscont.Name = "c_tscont"
        Me.c_tscont.Size = New System.Drawing.Size(323, 368)
        Me.c_tscont.TabIndex = 4
        Me.c_tscont.Text = "ToolStripContainer1"
        '
        'c_tscont.TopToolStripPanel
        '
        Me.c_tscont.TopToolStripPanel.Controls.Add(Me.c_menu)
        '
        'c_tblpan
        '
        Me.c_tblpan.ColumnCount = 1
        Me.c_tblpan.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.c_tblpan.Controls.Add(Me.c_bt_lav, 0, 3)
        Me.c_tblpan.Controls.Add(Me.c_bt_cop, 0, 2)
        Me.c_tblpan.Controls.Add(Me.c_bt_cus, 0, 1)
        Me.c_tblpan.Controls.Add(Me.c_pan0, 0, 0)
        Me.c_tblpan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_tblpan.Location = New System.Drawing.Point(0, 0)
        Me.c_tblpan.Name = "c_tblpan"
        Me.c_tblpan.RowCount = 4
        Me.c_tblpan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.c_tblpan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.c_tblpan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.c_tblpan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.c_tblpan.Size = New System.Drawing.Size(323, 344)
        Me.c_tblpan.TabIndex = 1
        '
        'c_bt_lav
        '
        Me.c_bt_lav.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_bt_lav.Image = CType(resources.GetObject("c_bt_lav.Image"), System.Drawing.Image)
        Me.c_bt_lav.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_lav.Location = New System.Drawing.Point(3, 265)
        Me.c_bt_lav.Name = "c_bt_lav"
        Me.c_bt_lav.Size = New System.Drawing.Size(317, 76)
        Me.c_bt_lav.TabIndex = 4
        Me.c_bt_lav.Text = "Gestione delle prove CPT locali" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "definite nel lavoro corrente" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "condivise tra tutti i " & _
            "programmi"
        Me.c_bt_lav.UseVisualStyleBackColor = True
        '
        'c_bt_cop
        '
        Me.c_bt_cop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_bt_cop.Image = CType(resources.GetObject("c_bt_cop.Image"), System.Drawing.Image)
        Me.c_bt_cop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_cop.Location = New System.Drawing.Point(3, 184)
        Me.c_bt_cop.Name = "c_bt_cop"
        Me.c_bt_cop.Size = New System.Drawing.Size(317, 75)
        Me.c_bt_cop.TabIndex = 1
        Me.c_bt_cop.Text = "Copia da globale a locale e viceversa"
        Me.c_bt_cop.UseVisualStyleBackColor = True
        '
        'c_bt_cus
        '
        Me.c_bt_cus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_bt_cus.Image = CType(resources.GetObject("c_bt_cus.Image"), System.Drawing.Image)
        Me.c_bt_cus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_cus.Location = New System.Drawing.Point(3, 103)
        Me.c_bt_cus.Name = "c_bt_cus"
        Me.c_bt_cus.Size = New System.Drawing.Size(317, 75)
        Me.c_bt_cus.TabIndex = 0
        Me.c_bt_cus.Text = "Gestione delle prove CPT globali" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "definite in ""custom""," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "condivise tra tutti i lavori"
        Me.c_bt_cus.UseVisualStyleBackColor = True
        '
        'c_pan0
        '
        Me.c_pan0.Controls.Add(Me.c_dirlav)
        Me.c_pan0.Controls.Add(Me.Label3)
        Me.c_pan0.Controls.Add(Me.c_dircus)
        Me.c_pan0.Controls.Add(Me.Label1)
        Me.c_pan0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan0.Location = New System.Drawing.Point(3, 3)
        Me.c_pan0.Name = "c_pan0"
        Me.c_pan0.Size = New System.Drawing.Size(317, 94)
        Me.c_pan0.TabIndex = 5
        '
        'c_dirlav
        '
        Me.c_dirlav.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_dirlav.BackColor = System.Drawing.SystemColors.Info
        Me.c_dirlav.ForeColor = System.Drawing.SystemColors.InfoText
        Me.c_dirlav.Image = CType(resources.GetObject("c_dirlav.Image"), System.Drawing.Image)
        Me.c_dirlav.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_dirlav.Location = New System.Drawing.Point(3, 64)
        Me.c_dirlav.Name = "c_dirlav"
        Me.c_dirlav.Size = New System.Drawing.Size(311, 23)
        Me.c_dirlav.TabIndex = 3
        Me.c_dirlav.Text = "      Cartella Lavoro"
        Me.c_dirlav.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Cartella del lavoro corrente:"
        '
        'c_dircus
        '
        Me.c_dircus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_dircus.BackColor = System.Drawing.SystemColors.Info
        Me.c_dircus.ForeColor = System.Drawing.SystemColors.InfoText
        Me.c_dircus.Image = CType(resources.GetObject("c_dircus.Image"), System.Drawing.Image)
        Me.c_dircus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_dircus.Location = New System.Drawing.Point(3, 20)
        Me.c_dircus.Name = "c_dircus"
        Me.c_dircus.Size = New System.Drawing.Size(311, 23)
        Me.c_dircus.TabIndex = 1
        Me.c_dircus.Text = "      Cartella Custom"
        Me.c_dircus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cartella delle impostazioni (""custom""):"
        '
        'c_menu_sep3
        '
        Me.c_menu_sep3.Name = "c_menu_sep3"
        Me.c_menu_sep3.Size = New System.Drawing.Size(162, 6)
        '
        'c_menu_info_manu
        '
        Me.c_menu_info_manu.Image = CType(resources.GetObject("c_menu_info_manu.Image"), System.Drawing.Image)
        Me.c_menu_info_manu.Name = "c_menu_info_manu"
        Me.c_menu_info_manu.Size = New System.Drawing.Size(165, 22)
        Me.c_menu_info_manu.Text = "&Manuale"
        '
        'Principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(323, 368)
        Me.Controls.Add(Me.c_tscont)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Principale"
        Me.Text = "mideVan"
        Me.c_menu.ResumeLayout(False)
        Me.c_menu.PerformLayout()
        Me.c_tscont.ContentPanel.ResumeLayout(False)
        Me.c_tscont.TopToolStripPanel.ResumeLayout(False)
        Me.c_tscont.TopToolStripPanel.PerformLayout()
        Me.c_tscont.ResumeLayout(False)
        Me.c_tscont.PerformLayout()
        Me.c_tblpan.ResumeLayout(False)
        Me.c_pan0.ResumeLayout(False)
        Me.c_pan0.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents c_menu As System.Windows.Forms.MenuStrip
    Friend WithEvents c_menu_file As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_menu_sep0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_menu_file_esci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_menu_info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_menu_info_cont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tscont As System.Windows.Forms.ToolStripContainer
    Friend WithEvents c_tblpan As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents c_bt_lav As System.Windows.Forms.Button
    Friend WithEvents c_bt_cop As System.Windows.Forms.Button
    Friend WithEvents c_bt_cus As System.Windows.Forms.Button
    Friend WithEvents c_pan0 As System.Windows.Forms.Panel
    Friend WithEvents c_dirlav As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c_dircus As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_menu_info_manu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_menu_sep3 As System.Windows.Forms.ToolStripSeparator
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPTclassificazione
    Inherits System.Windows.Forms.Form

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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CPTclassificazione))
        Me.gri_cpt_classificaz = New MideVan.CtrGriStringhe()
        Me.c_ok = New System.Windows.Forms.Button()
        Me.Excel = New System.Windows.Forms.Button()
        Me.cb_classificazione = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'gri_cpt_classificaz
        '
        Me.gri_cpt_classificaz.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gri_cpt_classificaz.AutoScroll = True
        Me.gri_cpt_classificaz.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_cpt_classificaz.BackColor = System.Drawing.SystemColors.Window
        Me.gri_cpt_classificaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_cpt_classificaz.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_cpt_classificaz.GriBloccaIntestazione = True
        Me.gri_cpt_classificaz.GriSelezioneMultipla = True
        Me.gri_cpt_classificaz.GriSolaLettura = True
        Me.gri_cpt_classificaz.Location = New System.Drawing.Point(22, 21)
        Me.gri_cpt_classificaz.Name = "gri_cpt_classificaz"
        Me.gri_cpt_classificaz.Size = New System.Drawing.Size(517, 375)
        Me.gri_cpt_classificaz.TabIndex = 138
        '
        'c_ok
        '
        Me.c_ok.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.c_ok.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_ok.Image = CType(resources.GetObject("c_ok.Image"), System.Drawing.Image)
        Me.c_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_ok.Location = New System.Drawing.Point(513, 407)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.Size = New System.Drawing.Size(24, 21)
        Me.c_ok.TabIndex = 139
        '
        'Excel
        '
        Me.Excel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Excel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Excel.Image = CType(resources.GetObject("Excel.Image"), System.Drawing.Image)
        Me.Excel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Excel.Location = New System.Drawing.Point(22, 402)
        Me.Excel.Name = "Excel"
        Me.Excel.Size = New System.Drawing.Size(121, 26)
        Me.Excel.TabIndex = 140
        Me.Excel.Text = "    Copia su Excel"
        '
        'cb_classificazione
        '
        Me.cb_classificazione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_classificazione.FormattingEnabled = True
        Me.cb_classificazione.Location = New System.Drawing.Point(400, 406)
        Me.cb_classificazione.Name = "cb_classificazione"
        Me.cb_classificazione.Size = New System.Drawing.Size(107, 21)
        Me.cb_classificazione.TabIndex = 141
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(293, 409)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 142
        Me.Label1.Text = "Crea stratigrafia con"
        '
        'CPTclassificazione
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(562, 440)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cb_classificazione)
        Me.Controls.Add(Me.Excel)
        Me.Controls.Add(Me.c_ok)
        Me.Controls.Add(Me.gri_cpt_classificaz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(570, 700)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(570, 200)
        Me.Name = "CPTclassificazione"
        Me.ShowInTaskbar = False
        Me.Text = "Classificazione Continua per la prova C.P.T."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gri_cpt_classificaz As MideVan.CtrGriStringhe
    Friend WithEvents c_ok As System.Windows.Forms.Button
    Friend WithEvents Excel As System.Windows.Forms.Button
    Friend WithEvents cb_classificazione As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class

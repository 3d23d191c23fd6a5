<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DPvisualizzaNspt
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DPvisualizzaNspt))
        Me.Esci = New System.Windows.Forms.Button()
        Me.gri_spt = New MideVan.CtrGriStringhe()
        Me.SuspendLayout()
        '
        'Esci
        '
        Me.Esci.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Esci.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Esci.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Esci.Image = CType(resources.GetObject("Esci.Image"), System.Drawing.Image)
        Me.Esci.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Esci.Location = New System.Drawing.Point(214, 337)
        Me.Esci.Name = "Esci"
        Me.Esci.Size = New System.Drawing.Size(61, 26)
        Me.Esci.TabIndex = 110
        Me.Esci.Text = "   Esci"
        Me.Esci.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Esci.UseVisualStyleBackColor = False
        '
        'gri_spt
        '
        Me.gri_spt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gri_spt.AutoScroll = True
        Me.gri_spt.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_spt.BackColor = System.Drawing.SystemColors.Window
        Me.gri_spt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_spt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_spt.GriBloccaIntestazione = True
        Me.gri_spt.GriSelezioneMultipla = True
        Me.gri_spt.GriSolaLettura = True
        Me.gri_spt.Location = New System.Drawing.Point(24, 20)
        Me.gri_spt.Name = "gri_spt"
        Me.gri_spt.Size = New System.Drawing.Size(250, 310)
        Me.gri_spt.TabIndex = 109
        '
        'DPvisualizzaNspt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(299, 377)
        Me.Controls.Add(Me.Esci)
        Me.Controls.Add(Me.gri_spt)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DPvisualizzaNspt"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Visualizza Nspt corrispondente"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Esci As System.Windows.Forms.Button
    Friend WithEvents gri_spt As MideVan.CtrGriStringhe
End Class

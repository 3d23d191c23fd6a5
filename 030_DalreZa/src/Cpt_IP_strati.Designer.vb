<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Cpt_IP_strati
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Cpt_IP_strati))
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.gri_strat = New MideVan.CtrGriStringhe()
        Me.SuspendLayout()
        '
        'Annulla
        '
        Me.Annulla.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(398, 208)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(90, 26)
        Me.Annulla.TabIndex = 127
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(296, 208)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(90, 26)
        Me.Conferma.TabIndex = 126
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'gri_strat
        '
        Me.gri_strat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.gri_strat.AutoScroll = True
        Me.gri_strat.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_strat.BackColor = System.Drawing.SystemColors.Window
        Me.gri_strat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_strat.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_strat.GriBloccaIntestazione = True
        Me.gri_strat.GriSelezioneMultipla = True
        Me.gri_strat.Location = New System.Drawing.Point(21, 30)
        Me.gri_strat.Name = "gri_strat"
        Me.gri_strat.Size = New System.Drawing.Size(467, 172)
        Me.gri_strat.TabIndex = 125
        '
        'Cpt_IP_strati
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 256)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.gri_strat)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Cpt_IP_strati"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Indice di plasticità medio dello strato"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents gri_strat As MideVan.CtrGriStringhe
End Class

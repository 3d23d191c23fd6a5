<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Spt_Vs_etageol
            Inherits System.Windows.Forms.Form

            'Form sovrascrive il metodo Dispose per pulire l'elenco dei componenti.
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
                Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Spt_Vs_etageol))
                Me.gri_strat = New MideVan.CtrGriStringhe
                Me.Annulla = New System.Windows.Forms.Button
                Me.Conferma = New System.Windows.Forms.Button
                Me.SuspendLayout()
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
                Me.gri_strat.TabIndex = 122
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
                Me.Annulla.TabIndex = 124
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
                Me.Conferma.TabIndex = 123
                Me.Conferma.Text = "    Conferma"
                Me.Conferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
                Me.Conferma.UseVisualStyleBackColor = False
                '
                'Spt_Vs_etageol
                '
                Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
                Me.ClientSize = New System.Drawing.Size(512, 257)
                Me.Controls.Add(Me.Annulla)
                Me.Controls.Add(Me.Conferma)
                Me.Controls.Add(Me.gri_strat)
                Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
                Me.MaximizeBox = False
                Me.MaximumSize = New System.Drawing.Size(520, 600)
                Me.MinimizeBox = False
                Me.MinimumSize = New System.Drawing.Size(520, 200)
                Me.Name = "Spt_Vs_etageol"
                Me.ShowInTaskbar = False
                Me.Text = "Definizione età geologica degli strati"
                Me.ResumeLayout(False)

            End Sub
            Friend WithEvents gri_strat As MideVan.CtrGriStringhe
            Friend WithEvents Annulla As System.Windows.Forms.Button
            Friend WithEvents Conferma As System.Windows.Forms.Button
        End Class

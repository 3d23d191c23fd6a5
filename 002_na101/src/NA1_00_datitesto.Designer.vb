<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NA1_00_datitesto
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo per pulire l'elenco dei componenti.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NA1_00_datitesto))
        Me.testo_c = New System.Windows.Forms.TextBox()
        Me.ok_c = New System.Windows.Forms.Button()
        Me.annulla_c = New System.Windows.Forms.Button()
        Me.aiuto_c = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'testo_c
        '
        Me.testo_c.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.testo_c.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.testo_c.Location = New System.Drawing.Point(3, 2)
        Me.testo_c.Multiline = True
        Me.testo_c.Name = "testo_c"
        Me.testo_c.Size = New System.Drawing.Size(562, 397)
        Me.testo_c.TabIndex = 0
        '
        'ok_c
        '
        Me.ok_c.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ok_c.Font = New System.Drawing.Font("Maiandra GD", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ok_c.ForeColor = System.Drawing.Color.Maroon
        Me.ok_c.Image = CType(resources.GetObject("ok_c.Image"), System.Drawing.Image)
        Me.ok_c.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ok_c.Location = New System.Drawing.Point(5, 408)
        Me.ok_c.Name = "ok_c"
        Me.ok_c.Size = New System.Drawing.Size(60, 27)
        Me.ok_c.TabIndex = 1
        Me.ok_c.Text = "OK"
        Me.ok_c.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ok_c.UseVisualStyleBackColor = True
        '
        'annulla_c
        '
        Me.annulla_c.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.annulla_c.Font = New System.Drawing.Font("Maiandra GD", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annulla_c.ForeColor = System.Drawing.Color.Maroon
        Me.annulla_c.Image = CType(resources.GetObject("annulla_c.Image"), System.Drawing.Image)
        Me.annulla_c.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.annulla_c.Location = New System.Drawing.Point(71, 408)
        Me.annulla_c.Name = "annulla_c"
        Me.annulla_c.Size = New System.Drawing.Size(90, 27)
        Me.annulla_c.TabIndex = 2
        Me.annulla_c.Text = "Annulla"
        Me.annulla_c.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.annulla_c.UseVisualStyleBackColor = True
        '
        'aiuto_c
        '
        Me.aiuto_c.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.aiuto_c.BackColor = System.Drawing.Color.Moccasin
        Me.aiuto_c.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aiuto_c.Location = New System.Drawing.Point(167, 404)
        Me.aiuto_c.Multiline = True
        Me.aiuto_c.Name = "aiuto_c"
        Me.aiuto_c.ReadOnly = True
        Me.aiuto_c.Size = New System.Drawing.Size(395, 31)
        Me.aiuto_c.TabIndex = 3
        '
        'NA1_00_datitesto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LemonChiffon
        Me.ClientSize = New System.Drawing.Size(568, 441)
        Me.Controls.Add(Me.aiuto_c)
        Me.Controls.Add(Me.annulla_c)
        Me.Controls.Add(Me.ok_c)
        Me.Controls.Add(Me.testo_c)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "NA1_00_datitesto"
        Me.ShowInTaskbar = False
        Me.Text = "TABELLA DATI"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents testo_c As System.Windows.Forms.TextBox
    Friend WithEvents ok_c As System.Windows.Forms.Button
    Friend WithEvents annulla_c As System.Windows.Forms.Button
    Friend WithEvents aiuto_c As System.Windows.Forms.TextBox
End Class

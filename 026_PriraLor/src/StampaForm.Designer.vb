<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StampaForm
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
        Me.c_btnOK = New System.Windows.Forms.Button
        Me.c_stampa = New MideVan.CtrMiniCadStampa
        Me.SuspendLayout()
        '
        'c_btnOK
        '
        Me.c_btnOK.Location = New System.Drawing.Point(680, 552)
        Me.c_btnOK.Name = "c_btnOK"
        Me.c_btnOK.Size = New System.Drawing.Size(72, 24)
        Me.c_btnOK.TabIndex = 0
        Me.c_btnOK.Text = "Esci"
        Me.c_btnOK.UseVisualStyleBackColor = True
        '
        'c_stampa
        '
        Me.c_stampa.Location = New System.Drawing.Point(0, 0)
        Me.c_stampa.Name = "c_stampa"
        Me.c_stampa.Size = New System.Drawing.Size(752, 536)
        Me.c_stampa.TabIndex = 1
        '
        'StampaForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 580)
        Me.ControlBox = False
        Me.Controls.Add(Me.c_stampa)
        Me.Controls.Add(Me.c_btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StampaForm"
        Me.ShowInTaskbar = False
        Me.Text = "Anteprima di Stampa"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents c_btnOK As System.Windows.Forms.Button
    Friend WithEvents c_stampa As MideVan.CtrMiniCadStampa

End Class

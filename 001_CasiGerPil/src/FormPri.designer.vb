<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPri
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.LabelDescr = New System.Windows.Forms.Label()
        Me.LabelNum = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LabelDescrPil = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gammaR_c = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Annulla
        '
        Me.Annulla.Location = New System.Drawing.Point(165, 55)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(100, 29)
        Me.Annulla.TabIndex = 0
        Me.Annulla.Text = "Annulla"
        Me.Annulla.UseVisualStyleBackColor = True
        '
        'LabelDescr
        '
        Me.LabelDescr.AutoSize = True
        Me.LabelDescr.Location = New System.Drawing.Point(10, 22)
        Me.LabelDescr.Name = "LabelDescr"
        Me.LabelDescr.Size = New System.Drawing.Size(334, 13)
        Me.LabelDescr.TabIndex = 1
        Me.LabelDescr.Text = "Determinazione delle sollecitazioni di calcolo delle pilastrate - Pilastro: "
        '
        'LabelNum
        '
        Me.LabelNum.AutoSize = True
        Me.LabelNum.Location = New System.Drawing.Point(375, 22)
        Me.LabelNum.Name = "LabelNum"
        Me.LabelNum.Size = New System.Drawing.Size(10, 13)
        Me.LabelNum.TabIndex = 2
        Me.LabelNum.Text = "-"
        Me.LabelNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Timer1
        '
        '
        'LabelDescrPil
        '
        Me.LabelDescrPil.AutoSize = True
        Me.LabelDescrPil.Location = New System.Drawing.Point(375, 55)
        Me.LabelDescrPil.Name = "LabelDescrPil"
        Me.LabelDescrPil.Size = New System.Drawing.Size(10, 13)
        Me.LabelDescrPil.TabIndex = 3
        Me.LabelDescrPil.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "gamma R :"
        '
        'gammaR_c
        '
        Me.gammaR_c.Location = New System.Drawing.Point(76, 60)
        Me.gammaR_c.Name = "gammaR_c"
        Me.gammaR_c.ReadOnly = True
        Me.gammaR_c.Size = New System.Drawing.Size(64, 20)
        Me.gammaR_c.TabIndex = 6
        '
        'FormPri
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 96)
        Me.Controls.Add(Me.gammaR_c)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelDescrPil)
        Me.Controls.Add(Me.LabelNum)
        Me.Controls.Add(Me.LabelDescr)
        Me.Controls.Add(Me.Annulla)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPri"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Progetto pilastrate"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents LabelDescr As System.Windows.Forms.Label
    Friend WithEvents LabelNum As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LabelDescrPil As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gammaR_c As System.Windows.Forms.TextBox

End Class

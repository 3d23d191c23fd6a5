<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class L00_modificacasi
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
        Me.lista_casi_c = New System.Windows.Forms.ListBox()
        Me.associa_cladur_c = New System.Windows.Forms.ComboBox()
        Me.reset_casi_c = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lista_casi_c
        '
        Me.lista_casi_c.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lista_casi_c.FormattingEnabled = True
        Me.lista_casi_c.ItemHeight = 14
        Me.lista_casi_c.Location = New System.Drawing.Point(4, 5)
        Me.lista_casi_c.Name = "lista_casi_c"
        Me.lista_casi_c.Size = New System.Drawing.Size(411, 172)
        Me.lista_casi_c.TabIndex = 0
        '
        'associa_cladur_c
        '
        Me.associa_cladur_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.associa_cladur_c.FormattingEnabled = True
        Me.associa_cladur_c.Location = New System.Drawing.Point(4, 183)
        Me.associa_cladur_c.Name = "associa_cladur_c"
        Me.associa_cladur_c.Size = New System.Drawing.Size(176, 21)
        Me.associa_cladur_c.TabIndex = 1
        '
        'reset_casi_c
        '
        Me.reset_casi_c.Location = New System.Drawing.Point(391, 181)
        Me.reset_casi_c.Name = "reset_casi_c"
        Me.reset_casi_c.Size = New System.Drawing.Size(23, 22)
        Me.reset_casi_c.TabIndex = 149
        Me.reset_casi_c.Text = "R"
        Me.reset_casi_c.UseVisualStyleBackColor = True
        '
        'L00_modificacasi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(421, 211)
        Me.Controls.Add(Me.reset_casi_c)
        Me.Controls.Add(Me.associa_cladur_c)
        Me.Controls.Add(Me.lista_casi_c)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "L00_modificacasi"
        Me.Text = "ASSOCIAZIONI CASI DICARICO - CLASSI DI DURATA"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lista_casi_c As System.Windows.Forms.ListBox
    Friend WithEvents associa_cladur_c As System.Windows.Forms.ComboBox
    Friend WithEvents reset_casi_c As System.Windows.Forms.Button
End Class

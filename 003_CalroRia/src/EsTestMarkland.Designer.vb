<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EsTestMarkland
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

    Friend WithEvents cmb_esempi As System.Windows.Forms.ComboBox
    Friend WithEvents p_esempio As System.Windows.Forms.Panel
    Friend WithEvents txt_descrizione As System.Windows.Forms.TextBox
    Friend WithEvents bt_chiudi As System.Windows.Forms.Button

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmb_esempi = New System.Windows.Forms.ComboBox()
        Me.p_esempio = New System.Windows.Forms.Panel()
        Me.txt_descrizione = New System.Windows.Forms.TextBox()
        Me.bt_chiudi = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmb_esempi
        '
        Me.cmb_esempi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_esempi.Location = New System.Drawing.Point(8, 8)
        Me.cmb_esempi.Name = "cmb_esempi"
        Me.cmb_esempi.Size = New System.Drawing.Size(300, 22)
        Me.cmb_esempi.TabIndex = 0
        '
        'p_esempio
        '
        Me.p_esempio.BackColor = System.Drawing.Color.White
        Me.p_esempio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_esempio.Location = New System.Drawing.Point(8, 36)
        Me.p_esempio.Name = "p_esempio"
        Me.p_esempio.Size = New System.Drawing.Size(400, 400)
        Me.p_esempio.TabIndex = 1
        '
        'txt_descrizione
        '
        Me.txt_descrizione.Location = New System.Drawing.Point(416, 36)
        Me.txt_descrizione.Multiline = True
        Me.txt_descrizione.Name = "txt_descrizione"
        Me.txt_descrizione.ReadOnly = True
        Me.txt_descrizione.Size = New System.Drawing.Size(260, 400)
        Me.txt_descrizione.TabIndex = 2
        '
        'bt_chiudi
        '
        Me.bt_chiudi.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_chiudi.Location = New System.Drawing.Point(576, 444)
        Me.bt_chiudi.Name = "bt_chiudi"
        Me.bt_chiudi.Size = New System.Drawing.Size(100, 27)
        Me.bt_chiudi.TabIndex = 3
        Me.bt_chiudi.Text = "Chiudi"
        Me.bt_chiudi.UseVisualStyleBackColor = True
        '
        'EsTestMarkland
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.bt_chiudi
        Me.ClientSize = New System.Drawing.Size(684, 479)
        Me.Controls.Add(Me.cmb_esempi)
        Me.Controls.Add(Me.p_esempio)
        Me.Controls.Add(Me.txt_descrizione)
        Me.Controls.Add(Me.bt_chiudi)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EsTestMarkland"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Esempi di lettura del test di Markland"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

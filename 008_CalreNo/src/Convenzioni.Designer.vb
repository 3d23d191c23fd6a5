<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Convenzioni
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lb_testo As System.Windows.Forms.Label
    Friend WithEvents bt_chiudi As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lb_testo = New System.Windows.Forms.Label()
        Me.bt_chiudi = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lb_testo
        '
        Me.lb_testo.Location = New System.Drawing.Point(12, 12)
        Me.lb_testo.Name = "lb_testo"
        Me.lb_testo.Size = New System.Drawing.Size(420, 180)
        Me.lb_testo.Text = "Convenzioni dei segni delle sollecitazioni alla base del pilastro (punto maglia):" & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "- N: sforzo normale, positivo se di compressione sul plinto (verso il basso);" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "- Mx, My: momenti con vettore lungo gli assi x e y (regola della mano destra, z verso l'alto);" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "  My positivo sposta la risultante verso +x, Mx positivo verso -y;" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "- Tx, Ty: tagli lungo gli assi x e y." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "Unità: forze in daN, momenti in daN·cm."
        '
        'bt_chiudi
        '
        Me.bt_chiudi.Location = New System.Drawing.Point(357, 200)
        Me.bt_chiudi.Name = "bt_chiudi"
        Me.bt_chiudi.Size = New System.Drawing.Size(75, 23)
        Me.bt_chiudi.Text = "Chiudi"
        '
        'Convenzioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 235)
        Me.Controls.Add(Me.bt_chiudi)
        Me.Controls.Add(Me.lb_testo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Convenzioni"
        Me.Text = "Convenzioni dei segni"
        Me.ResumeLayout(False)

    End Sub

End Class

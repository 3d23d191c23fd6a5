<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInvioEMailBgt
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
        Me.lb_mit = New System.Windows.Forms.Label()
        Me.tb_nomemit = New System.Windows.Forms.TextBox()
        Me.tb_indmit = New System.Windows.Forms.TextBox()
        Me.lb_des = New System.Windows.Forms.Label()
        Me.tb_nomedes = New System.Windows.Forms.TextBox()
        Me.tb_inddes = New System.Windows.Forms.TextBox()
        Me.lb_ogg = New System.Windows.Forms.Label()
        Me.tb_oggetto = New System.Windows.Forms.TextBox()
        Me.lb_all = New System.Windows.Forms.Label()
        Me.tb_allegato = New System.Windows.Forms.TextBox()
        Me.lb_mes = New System.Windows.Forms.Label()
        Me.tb_messaggio = New System.Windows.Forms.TextBox()
        Me.tb_protetto = New System.Windows.Forms.TextBox()
        Me.lb_stato = New System.Windows.Forms.Label()
        Me.bt_invia = New System.Windows.Forms.Button()
        Me.bt_annulla = New System.Windows.Forms.Button()
        Me.bgw_invio = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'lb_mit
        '
        Me.lb_mit.AutoSize = True
        Me.lb_mit.Location = New System.Drawing.Point(12, 15)
        Me.lb_mit.Name = "lb_mit"
        Me.lb_mit.Size = New System.Drawing.Size(72, 13)
        Me.lb_mit.TabIndex = 0
        Me.lb_mit.Text = "Mittente"
        '
        'tb_nomemit
        '
        Me.tb_nomemit.Location = New System.Drawing.Point(90, 12)
        Me.tb_nomemit.Name = "tb_nomemit"
        Me.tb_nomemit.Size = New System.Drawing.Size(180, 20)
        Me.tb_nomemit.TabIndex = 1
        '
        'tb_indmit
        '
        Me.tb_indmit.Location = New System.Drawing.Point(280, 12)
        Me.tb_indmit.Name = "tb_indmit"
        Me.tb_indmit.Size = New System.Drawing.Size(220, 20)
        Me.tb_indmit.TabIndex = 2
        '
        'lb_des
        '
        Me.lb_des.AutoSize = True
        Me.lb_des.Location = New System.Drawing.Point(12, 43)
        Me.lb_des.Name = "lb_des"
        Me.lb_des.Size = New System.Drawing.Size(72, 13)
        Me.lb_des.TabIndex = 3
        Me.lb_des.Text = "Destinatario"
        '
        'tb_nomedes
        '
        Me.tb_nomedes.Location = New System.Drawing.Point(90, 40)
        Me.tb_nomedes.Name = "tb_nomedes"
        Me.tb_nomedes.Size = New System.Drawing.Size(180, 20)
        Me.tb_nomedes.TabIndex = 4
        '
        'tb_inddes
        '
        Me.tb_inddes.Location = New System.Drawing.Point(280, 40)
        Me.tb_inddes.Name = "tb_inddes"
        Me.tb_inddes.Size = New System.Drawing.Size(220, 20)
        Me.tb_inddes.TabIndex = 5
        '
        'lb_ogg
        '
        Me.lb_ogg.AutoSize = True
        Me.lb_ogg.Location = New System.Drawing.Point(12, 71)
        Me.lb_ogg.Name = "lb_ogg"
        Me.lb_ogg.Size = New System.Drawing.Size(72, 13)
        Me.lb_ogg.TabIndex = 6
        Me.lb_ogg.Text = "Oggetto"
        '
        'tb_oggetto
        '
        Me.tb_oggetto.Location = New System.Drawing.Point(90, 68)
        Me.tb_oggetto.Name = "tb_oggetto"
        Me.tb_oggetto.Size = New System.Drawing.Size(410, 20)
        Me.tb_oggetto.TabIndex = 7
        '
        'lb_all
        '
        Me.lb_all.AutoSize = True
        Me.lb_all.Location = New System.Drawing.Point(12, 99)
        Me.lb_all.Name = "lb_all"
        Me.lb_all.Size = New System.Drawing.Size(72, 13)
        Me.lb_all.TabIndex = 8
        Me.lb_all.Text = "Allegato"
        '
        'tb_allegato
        '
        Me.tb_allegato.Location = New System.Drawing.Point(90, 96)
        Me.tb_allegato.Name = "tb_allegato"
        Me.tb_allegato.Size = New System.Drawing.Size(410, 20)
        Me.tb_allegato.TabIndex = 9
        '
        'lb_mes
        '
        Me.lb_mes.AutoSize = True
        Me.lb_mes.Location = New System.Drawing.Point(12, 127)
        Me.lb_mes.Name = "lb_mes"
        Me.lb_mes.Size = New System.Drawing.Size(72, 13)
        Me.lb_mes.TabIndex = 10
        Me.lb_mes.Text = "Messaggio"
        '
        'tb_messaggio
        '
        Me.tb_messaggio.Location = New System.Drawing.Point(90, 124)
        Me.tb_messaggio.Name = "tb_messaggio"
        Me.tb_messaggio.Size = New System.Drawing.Size(410, 100)
        Me.tb_messaggio.TabIndex = 11
        Me.tb_messaggio.Multiline = True
        Me.tb_messaggio.AcceptsReturn = True
        Me.tb_messaggio.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'tb_protetto
        '
        Me.tb_protetto.Location = New System.Drawing.Point(90, 230)
        Me.tb_protetto.Name = "tb_protetto"
        Me.tb_protetto.Size = New System.Drawing.Size(410, 110)
        Me.tb_protetto.TabIndex = 12
        Me.tb_protetto.Multiline = True
        Me.tb_protetto.ReadOnly = True
        Me.tb_protetto.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'lb_stato
        '
        Me.lb_stato.AutoSize = True
        Me.lb_stato.Location = New System.Drawing.Point(12, 354)
        Me.lb_stato.Name = "lb_stato"
        Me.lb_stato.Size = New System.Drawing.Size(300, 13)
        Me.lb_stato.TabIndex = 13
        Me.lb_stato.Text = ""
        '
        'bt_invia
        '
        Me.bt_invia.Location = New System.Drawing.Point(330, 348)
        Me.bt_invia.Name = "bt_invia"
        Me.bt_invia.Size = New System.Drawing.Size(80, 26)
        Me.bt_invia.TabIndex = 14
        Me.bt_invia.Text = "Invia"
        Me.bt_invia.UseVisualStyleBackColor = True
        '
        'bt_annulla
        '
        Me.bt_annulla.Location = New System.Drawing.Point(420, 348)
        Me.bt_annulla.Name = "bt_annulla"
        Me.bt_annulla.Size = New System.Drawing.Size(80, 26)
        Me.bt_annulla.TabIndex = 15
        Me.bt_annulla.Text = "Annulla"
        Me.bt_annulla.UseVisualStyleBackColor = True
        '
        'FrmInvioEMailBgt
        '
        Me.AcceptButton = Me.bt_invia
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_annulla
        Me.ClientSize = New System.Drawing.Size(512, 384)
        Me.Controls.Add(Me.lb_mit)
        Me.Controls.Add(Me.tb_nomemit)
        Me.Controls.Add(Me.tb_indmit)
        Me.Controls.Add(Me.lb_des)
        Me.Controls.Add(Me.tb_nomedes)
        Me.Controls.Add(Me.tb_inddes)
        Me.Controls.Add(Me.lb_ogg)
        Me.Controls.Add(Me.tb_oggetto)
        Me.Controls.Add(Me.lb_all)
        Me.Controls.Add(Me.tb_allegato)
        Me.Controls.Add(Me.lb_mes)
        Me.Controls.Add(Me.tb_messaggio)
        Me.Controls.Add(Me.tb_protetto)
        Me.Controls.Add(Me.lb_stato)
        Me.Controls.Add(Me.bt_invia)
        Me.Controls.Add(Me.bt_annulla)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInvioEMailBgt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Invio e-mail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lb_mit As System.Windows.Forms.Label
    Friend WithEvents tb_nomemit As System.Windows.Forms.TextBox
    Friend WithEvents tb_indmit As System.Windows.Forms.TextBox
    Friend WithEvents lb_des As System.Windows.Forms.Label
    Friend WithEvents tb_nomedes As System.Windows.Forms.TextBox
    Friend WithEvents tb_inddes As System.Windows.Forms.TextBox
    Friend WithEvents lb_ogg As System.Windows.Forms.Label
    Friend WithEvents tb_oggetto As System.Windows.Forms.TextBox
    Friend WithEvents lb_all As System.Windows.Forms.Label
    Friend WithEvents tb_allegato As System.Windows.Forms.TextBox
    Friend WithEvents lb_mes As System.Windows.Forms.Label
    Friend WithEvents tb_messaggio As System.Windows.Forms.TextBox
    Friend WithEvents tb_protetto As System.Windows.Forms.TextBox
    Friend WithEvents lb_stato As System.Windows.Forms.Label
    Friend WithEvents bt_invia As System.Windows.Forms.Button
    Friend WithEvents bt_annulla As System.Windows.Forms.Button
    Friend WithEvents bgw_invio As System.ComponentModel.BackgroundWorker
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatiGenerali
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
        Me.cb_descprg = New System.Windows.Forms.CheckBox()
        Me.tb_descprg = New System.Windows.Forms.TextBox()
        Me.cb_commit = New System.Windows.Forms.CheckBox()
        Me.tb_commit = New System.Windows.Forms.TextBox()
        Me.cb_locsito = New System.Windows.Forms.CheckBox()
        Me.tb_locsito = New System.Windows.Forms.TextBox()
        Me.cb_proget = New System.Windows.Forms.CheckBox()
        Me.tb_proget = New System.Windows.Forms.TextBox()
        Me.cb_dirlav = New System.Windows.Forms.CheckBox()
        Me.tb_dirlav = New System.Windows.Forms.TextBox()
        Me.cb_impresa = New System.Windows.Forms.CheckBox()
        Me.tb_impresa = New System.Windows.Forms.TextBox()
        Me.cb_note = New System.Windows.Forms.CheckBox()
        Me.tb_note = New System.Windows.Forms.TextBox()
        Me.btn_conf = New System.Windows.Forms.Button()
        Me.btn_annulla = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cb_descprg
        '
        Me.cb_descprg.Location = New System.Drawing.Point(12, 15)
        Me.cb_descprg.Name = "cb_descprg"
        Me.cb_descprg.Size = New System.Drawing.Size(150, 20)
        Me.cb_descprg.TabIndex = 0
        Me.cb_descprg.Text = "Descrizione progetto"
        Me.cb_descprg.UseVisualStyleBackColor = True
        '
        'tb_descprg
        '
        Me.tb_descprg.Location = New System.Drawing.Point(170, 15)
        Me.tb_descprg.Name = "tb_descprg"
        Me.tb_descprg.Size = New System.Drawing.Size(300, 20)
        Me.tb_descprg.TabIndex = 1
        '
        'cb_commit
        '
        Me.cb_commit.Location = New System.Drawing.Point(12, 45)
        Me.cb_commit.Name = "cb_commit"
        Me.cb_commit.Size = New System.Drawing.Size(150, 20)
        Me.cb_commit.TabIndex = 2
        Me.cb_commit.Text = "Committente"
        Me.cb_commit.UseVisualStyleBackColor = True
        '
        'tb_commit
        '
        Me.tb_commit.Location = New System.Drawing.Point(170, 45)
        Me.tb_commit.Name = "tb_commit"
        Me.tb_commit.Size = New System.Drawing.Size(300, 20)
        Me.tb_commit.TabIndex = 3
        '
        'cb_locsito
        '
        Me.cb_locsito.Location = New System.Drawing.Point(12, 75)
        Me.cb_locsito.Name = "cb_locsito"
        Me.cb_locsito.Size = New System.Drawing.Size(150, 20)
        Me.cb_locsito.TabIndex = 4
        Me.cb_locsito.Text = "Località"
        Me.cb_locsito.UseVisualStyleBackColor = True
        '
        'tb_locsito
        '
        Me.tb_locsito.Location = New System.Drawing.Point(170, 75)
        Me.tb_locsito.Name = "tb_locsito"
        Me.tb_locsito.Size = New System.Drawing.Size(300, 20)
        Me.tb_locsito.TabIndex = 5
        '
        'cb_proget
        '
        Me.cb_proget.Location = New System.Drawing.Point(12, 105)
        Me.cb_proget.Name = "cb_proget"
        Me.cb_proget.Size = New System.Drawing.Size(150, 20)
        Me.cb_proget.TabIndex = 6
        Me.cb_proget.Text = "Progettista"
        Me.cb_proget.UseVisualStyleBackColor = True
        '
        'tb_proget
        '
        Me.tb_proget.Location = New System.Drawing.Point(170, 105)
        Me.tb_proget.Name = "tb_proget"
        Me.tb_proget.Size = New System.Drawing.Size(300, 20)
        Me.tb_proget.TabIndex = 7
        '
        'cb_dirlav
        '
        Me.cb_dirlav.Location = New System.Drawing.Point(12, 135)
        Me.cb_dirlav.Name = "cb_dirlav"
        Me.cb_dirlav.Size = New System.Drawing.Size(150, 20)
        Me.cb_dirlav.TabIndex = 8
        Me.cb_dirlav.Text = "Direttore dei lavori"
        Me.cb_dirlav.UseVisualStyleBackColor = True
        '
        'tb_dirlav
        '
        Me.tb_dirlav.Location = New System.Drawing.Point(170, 135)
        Me.tb_dirlav.Name = "tb_dirlav"
        Me.tb_dirlav.Size = New System.Drawing.Size(300, 20)
        Me.tb_dirlav.TabIndex = 9
        '
        'cb_impresa
        '
        Me.cb_impresa.Location = New System.Drawing.Point(12, 165)
        Me.cb_impresa.Name = "cb_impresa"
        Me.cb_impresa.Size = New System.Drawing.Size(150, 20)
        Me.cb_impresa.TabIndex = 10
        Me.cb_impresa.Text = "Impresa"
        Me.cb_impresa.UseVisualStyleBackColor = True
        '
        'tb_impresa
        '
        Me.tb_impresa.Location = New System.Drawing.Point(170, 165)
        Me.tb_impresa.Name = "tb_impresa"
        Me.tb_impresa.Size = New System.Drawing.Size(300, 20)
        Me.tb_impresa.TabIndex = 11
        '
        'cb_note
        '
        Me.cb_note.Location = New System.Drawing.Point(12, 195)
        Me.cb_note.Name = "cb_note"
        Me.cb_note.Size = New System.Drawing.Size(150, 20)
        Me.cb_note.TabIndex = 12
        Me.cb_note.Text = "Note"
        Me.cb_note.UseVisualStyleBackColor = True
        '
        'tb_note
        '
        Me.tb_note.Location = New System.Drawing.Point(170, 195)
        Me.tb_note.Name = "tb_note"
        Me.tb_note.Size = New System.Drawing.Size(300, 20)
        Me.tb_note.TabIndex = 13
        '
        'btn_conf
        '
        Me.btn_conf.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_conf.Location = New System.Drawing.Point(300, 230)
        Me.btn_conf.Name = "btn_conf"
        Me.btn_conf.Size = New System.Drawing.Size(80, 29)
        Me.btn_conf.TabIndex = 14
        Me.btn_conf.Text = "Conferma"
        Me.btn_conf.UseVisualStyleBackColor = False
        '
        'btn_annulla
        '
        Me.btn_annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_annulla.Location = New System.Drawing.Point(390, 230)
        Me.btn_annulla.Name = "btn_annulla"
        Me.btn_annulla.Size = New System.Drawing.Size(80, 29)
        Me.btn_annulla.TabIndex = 15
        Me.btn_annulla.Text = "Annulla"
        Me.btn_annulla.UseVisualStyleBackColor = False
        '
        'DatiGenerali
        '
        Me.AcceptButton = Me.btn_conf
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btn_annulla
        Me.ClientSize = New System.Drawing.Size(484, 272)
        Me.Controls.Add(Me.cb_descprg)
        Me.Controls.Add(Me.tb_descprg)
        Me.Controls.Add(Me.cb_commit)
        Me.Controls.Add(Me.tb_commit)
        Me.Controls.Add(Me.cb_locsito)
        Me.Controls.Add(Me.tb_locsito)
        Me.Controls.Add(Me.cb_proget)
        Me.Controls.Add(Me.tb_proget)
        Me.Controls.Add(Me.cb_dirlav)
        Me.Controls.Add(Me.tb_dirlav)
        Me.Controls.Add(Me.cb_impresa)
        Me.Controls.Add(Me.tb_impresa)
        Me.Controls.Add(Me.cb_note)
        Me.Controls.Add(Me.tb_note)
        Me.Controls.Add(Me.btn_conf)
        Me.Controls.Add(Me.btn_annulla)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DatiGenerali"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dati generali"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cb_descprg As System.Windows.Forms.CheckBox
    Friend WithEvents tb_descprg As System.Windows.Forms.TextBox
    Friend WithEvents cb_commit As System.Windows.Forms.CheckBox
    Friend WithEvents tb_commit As System.Windows.Forms.TextBox
    Friend WithEvents cb_locsito As System.Windows.Forms.CheckBox
    Friend WithEvents tb_locsito As System.Windows.Forms.TextBox
    Friend WithEvents cb_proget As System.Windows.Forms.CheckBox
    Friend WithEvents tb_proget As System.Windows.Forms.TextBox
    Friend WithEvents cb_dirlav As System.Windows.Forms.CheckBox
    Friend WithEvents tb_dirlav As System.Windows.Forms.TextBox
    Friend WithEvents cb_impresa As System.Windows.Forms.CheckBox
    Friend WithEvents tb_impresa As System.Windows.Forms.TextBox
    Friend WithEvents cb_note As System.Windows.Forms.CheckBox
    Friend WithEvents tb_note As System.Windows.Forms.TextBox
    Friend WithEvents btn_conf As System.Windows.Forms.Button
    Friend WithEvents btn_annulla As System.Windows.Forms.Button
End Class

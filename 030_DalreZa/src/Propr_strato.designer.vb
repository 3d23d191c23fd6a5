<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Propr_strato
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Propr_strato))
        Me.Label1 = New System.Windows.Forms.Label
        Me.gb_strato = New System.Windows.Forms.GroupBox
        Me.cb_nstrato = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.pb_retino = New System.Windows.Forms.PictureBox
        Me.num_pesovolume = New MideVan.CtrNumero
        Me.Label3 = New System.Windows.Forms.Label
        Me.num_zsuperiore = New MideVan.CtrNumero
        Me.txt_descr = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.gb_strato.SuspendLayout()
        CType(Me.pb_retino, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Quota superiore"
        '
        'gb_strato
        '
        Me.gb_strato.BackColor = System.Drawing.Color.Transparent
        Me.gb_strato.Controls.Add(Me.cb_nstrato)
        Me.gb_strato.Controls.Add(Me.Label4)
        Me.gb_strato.Controls.Add(Me.pb_retino)
        Me.gb_strato.Controls.Add(Me.num_pesovolume)
        Me.gb_strato.Controls.Add(Me.Label3)
        Me.gb_strato.Controls.Add(Me.num_zsuperiore)
        Me.gb_strato.Controls.Add(Me.txt_descr)
        Me.gb_strato.Controls.Add(Me.Label2)
        Me.gb_strato.Controls.Add(Me.Label1)
        Me.gb_strato.Location = New System.Drawing.Point(17, 12)
        Me.gb_strato.Name = "gb_strato"
        Me.gb_strato.Size = New System.Drawing.Size(272, 184)
        Me.gb_strato.TabIndex = 1
        Me.gb_strato.TabStop = False
        '
        'cb_nstrato
        '
        Me.cb_nstrato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_nstrato.FormattingEnabled = True
        Me.cb_nstrato.Location = New System.Drawing.Point(115, 23)
        Me.cb_nstrato.Name = "cb_nstrato"
        Me.cb_nstrato.Size = New System.Drawing.Size(62, 23)
        Me.cb_nstrato.TabIndex = 128
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 15)
        Me.Label4.TabIndex = 127
        Me.Label4.Text = "Strato numero"
        '
        'pb_retino
        '
        Me.pb_retino.BackColor = System.Drawing.Color.White
        Me.pb_retino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pb_retino.Location = New System.Drawing.Point(9, 113)
        Me.pb_retino.Name = "pb_retino"
        Me.pb_retino.Size = New System.Drawing.Size(97, 25)
        Me.pb_retino.TabIndex = 126
        Me.pb_retino.TabStop = False
        '
        'num_pesovolume
        '
        Me.num_pesovolume.BackColor = System.Drawing.Color.White
        Me.num_pesovolume.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_pesovolume.Location = New System.Drawing.Point(115, 147)
        Me.num_pesovolume.Name = "num_pesovolume"
        Me.num_pesovolume.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.PesoDiVol, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.num_pesovolume.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.TroncaNumero, 3, 6, -1, 0)
        Me.num_pesovolume.NumReadOnly = True
        Me.num_pesovolume.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.RipristinaConErrore
        Me.num_pesovolume.Size = New System.Drawing.Size(96, 21)
        Me.num_pesovolume.TabIndex = 125
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 150)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 15)
        Me.Label3.TabIndex = 124
        Me.Label3.Text = "Peso di volume"
        '
        'num_zsuperiore
        '
        Me.num_zsuperiore.BackColor = System.Drawing.Color.White
        Me.num_zsuperiore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_zsuperiore.Location = New System.Drawing.Point(115, 55)
        Me.num_zsuperiore.Name = "num_zsuperiore"
        Me.num_zsuperiore.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.num_zsuperiore.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.TroncaNumero, 2, 6, -1, 0)
        Me.num_zsuperiore.NumReadOnly = True
        Me.num_zsuperiore.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.RipristinaConErrore
        Me.num_zsuperiore.Size = New System.Drawing.Size(62, 21)
        Me.num_zsuperiore.TabIndex = 123
        '
        'txt_descr
        '
        Me.txt_descr.BackColor = System.Drawing.SystemColors.Control
        Me.txt_descr.Location = New System.Drawing.Point(115, 85)
        Me.txt_descr.Multiline = True
        Me.txt_descr.Name = "txt_descr"
        Me.txt_descr.ReadOnly = True
        Me.txt_descr.Size = New System.Drawing.Size(142, 54)
        Me.txt_descr.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Descriz. litologica"
        '
        'Propr_strato
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(304, 214)
        Me.Controls.Add(Me.gb_strato)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Propr_strato"
        Me.ShowInTaskbar = False
        Me.Text = "Proprietà strato"
        Me.gb_strato.ResumeLayout(False)
        Me.gb_strato.PerformLayout()
        CType(Me.pb_retino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gb_strato As System.Windows.Forms.GroupBox
    Friend WithEvents txt_descr As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents num_pesovolume As MideVan.CtrNumero
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents num_zsuperiore As MideVan.CtrNumero
    Friend WithEvents pb_retino As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cb_nstrato As System.Windows.Forms.ComboBox
End Class

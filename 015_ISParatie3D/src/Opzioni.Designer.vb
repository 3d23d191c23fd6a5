<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Opzioni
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Opzioni))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ctr_dx = New MideVan.CtrNumero
        Me.ctr_dy = New MideVan.CtrNumero
        Me.btn_annulla = New System.Windows.Forms.Button
        Me.btn_conf = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ctr_dx)
        Me.Panel1.Controls.Add(Me.ctr_dy)
        Me.Panel1.Location = New System.Drawing.Point(12, 13)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(295, 310)
        Me.Panel1.TabIndex = 27
        '
        'ctr_dx
        '
        Me.ctr_dx.Location = New System.Drawing.Point(71, 33)
        Me.ctr_dx.Name = "ctr_dx"
        Me.ctr_dx.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Tsistema, 1.0R)
        Me.ctr_dx.NumIndiceUnita = 1
        Me.ctr_dx.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Intero, 2, 1, -1, Nothing)
        Me.ctr_dx.Size = New System.Drawing.Size(42, 20)
        Me.ctr_dx.TabIndex = 26
        '
        'ctr_dy
        '
        Me.ctr_dy.Location = New System.Drawing.Point(195, 51)
        Me.ctr_dy.Name = "ctr_dy"
        Me.ctr_dy.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Tsistema, 1.0R)
        Me.ctr_dy.NumIndiceUnita = 1
        Me.ctr_dy.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Intero, 2, 1, -1, Nothing)
        Me.ctr_dy.Size = New System.Drawing.Size(42, 20)
        Me.ctr_dy.TabIndex = 25
        '
        'btn_annulla
        '
        Me.btn_annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_annulla.Image = CType(resources.GetObject("btn_annulla.Image"), System.Drawing.Image)
        Me.btn_annulla.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_annulla.Location = New System.Drawing.Point(313, 257)
        Me.btn_annulla.Name = "btn_annulla"
        Me.btn_annulla.Size = New System.Drawing.Size(85, 29)
        Me.btn_annulla.TabIndex = 26
        Me.btn_annulla.Text = "      Annulla"
        Me.btn_annulla.UseVisualStyleBackColor = False
        '
        'btn_conf
        '
        Me.btn_conf.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_conf.Image = CType(resources.GetObject("btn_conf.Image"), System.Drawing.Image)
        Me.btn_conf.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_conf.Location = New System.Drawing.Point(313, 294)
        Me.btn_conf.Name = "btn_conf"
        Me.btn_conf.Size = New System.Drawing.Size(85, 29)
        Me.btn_conf.TabIndex = 25
        Me.btn_conf.Text = "      Conferma"
        Me.btn_conf.UseVisualStyleBackColor = False
        '
        'Opzioni
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(409, 330)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btn_annulla)
        Me.Controls.Add(Me.btn_conf)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Opzioni"
        Me.Text = "Opzioni"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ctr_dx As MideVan.CtrNumero
    Friend WithEvents ctr_dy As MideVan.CtrNumero
    Friend WithEvents btn_annulla As System.Windows.Forms.Button
    Friend WithEvents btn_conf As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NA1_00_verifiche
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NA1_00_verifiche))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PB_ver_bul = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LB_ver_bul_valore = New System.Windows.Forms.Label()
        Me.LB_ver_bul_dadove = New System.Windows.Forms.Label()
        Me.PB_ver_sald_faz_inf = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LB_ver_sald_faz_inf = New System.Windows.Forms.Label()
        Me.PB_ver_sald_faz_sup = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LB_ver_sald_faz_sup = New System.Windows.Forms.Label()
        Me.PB_ver_faz = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LB_ver_faz = New System.Windows.Forms.Label()
        Me.PB_ver_anima = New System.Windows.Forms.PictureBox()
        Me.Lb_esito_ver_anima = New System.Windows.Forms.Label()
        Me.LB_ver_anima = New System.Windows.Forms.Label()
        Me.PB_ver_flangia = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LB_ver_flangia = New System.Windows.Forms.Label()
        Me.RT_verifiche = New System.Windows.Forms.RichTextBox()
        Me.chiudi_c = New System.Windows.Forms.Button()
        CType(Me.PB_ver_bul, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_ver_sald_faz_inf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_ver_sald_faz_sup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_ver_faz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_ver_anima, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_ver_flangia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "verificato")
        Me.ImageList1.Images.SetKeyName(1, "non_verificato")
        '
        'PB_ver_bul
        '
        Me.PB_ver_bul.Location = New System.Drawing.Point(10, 12)
        Me.PB_ver_bul.Size = New System.Drawing.Size(16, 16)
        Me.PB_ver_bul.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_ver_bul.TabStop = False
        Me.PB_ver_bul.Name = "PB_ver_bul"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 13)
        Me.Label1.Text = "Bulloni"
        Me.Label1.Name = "Label1"
        '
        'LB_ver_bul_valore
        '
        Me.LB_ver_bul_valore.Location = New System.Drawing.Point(230, 13)
        Me.LB_ver_bul_valore.Size = New System.Drawing.Size(60, 16)
        Me.LB_ver_bul_valore.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LB_ver_bul_valore.Text = "---"
        Me.LB_ver_bul_valore.Name = "LB_ver_bul_valore"
        '
        'LB_ver_bul_dadove
        '
        Me.LB_ver_bul_dadove.Location = New System.Drawing.Point(296, 13)
        Me.LB_ver_bul_dadove.Size = New System.Drawing.Size(120, 16)
        Me.LB_ver_bul_dadove.Text = ""
        Me.LB_ver_bul_dadove.Name = "LB_ver_bul_dadove"
        '
        'PB_ver_sald_faz_inf
        '
        Me.PB_ver_sald_faz_inf.Location = New System.Drawing.Point(10, 34)
        Me.PB_ver_sald_faz_inf.Size = New System.Drawing.Size(16, 16)
        Me.PB_ver_sald_faz_inf.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_ver_sald_faz_inf.TabStop = False
        Me.PB_ver_sald_faz_inf.Name = "PB_ver_sald_faz_inf"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(32, 35)
        Me.Label2.Text = "Saldature inferiori fazzoletti"
        Me.Label2.Name = "Label2"
        '
        'LB_ver_sald_faz_inf
        '
        Me.LB_ver_sald_faz_inf.Location = New System.Drawing.Point(230, 35)
        Me.LB_ver_sald_faz_inf.Size = New System.Drawing.Size(60, 16)
        Me.LB_ver_sald_faz_inf.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LB_ver_sald_faz_inf.Text = "---"
        Me.LB_ver_sald_faz_inf.Name = "LB_ver_sald_faz_inf"
        '
        'PB_ver_sald_faz_sup
        '
        Me.PB_ver_sald_faz_sup.Location = New System.Drawing.Point(10, 56)
        Me.PB_ver_sald_faz_sup.Size = New System.Drawing.Size(16, 16)
        Me.PB_ver_sald_faz_sup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_ver_sald_faz_sup.TabStop = False
        Me.PB_ver_sald_faz_sup.Name = "PB_ver_sald_faz_sup"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 57)
        Me.Label3.Text = "Saldature superiori fazzoletti"
        Me.Label3.Name = "Label3"
        '
        'LB_ver_sald_faz_sup
        '
        Me.LB_ver_sald_faz_sup.Location = New System.Drawing.Point(230, 57)
        Me.LB_ver_sald_faz_sup.Size = New System.Drawing.Size(60, 16)
        Me.LB_ver_sald_faz_sup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LB_ver_sald_faz_sup.Text = "---"
        Me.LB_ver_sald_faz_sup.Name = "LB_ver_sald_faz_sup"
        '
        'PB_ver_faz
        '
        Me.PB_ver_faz.Location = New System.Drawing.Point(10, 78)
        Me.PB_ver_faz.Size = New System.Drawing.Size(16, 16)
        Me.PB_ver_faz.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_ver_faz.TabStop = False
        Me.PB_ver_faz.Name = "PB_ver_faz"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(32, 79)
        Me.Label4.Text = "Fazzoletti"
        Me.Label4.Name = "Label4"
        '
        'LB_ver_faz
        '
        Me.LB_ver_faz.Location = New System.Drawing.Point(230, 79)
        Me.LB_ver_faz.Size = New System.Drawing.Size(60, 16)
        Me.LB_ver_faz.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LB_ver_faz.Text = "---"
        Me.LB_ver_faz.Name = "LB_ver_faz"
        '
        'PB_ver_anima
        '
        Me.PB_ver_anima.Location = New System.Drawing.Point(10, 100)
        Me.PB_ver_anima.Size = New System.Drawing.Size(16, 16)
        Me.PB_ver_anima.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_ver_anima.TabStop = False
        Me.PB_ver_anima.Name = "PB_ver_anima"
        '
        'Lb_esito_ver_anima
        '
        Me.Lb_esito_ver_anima.AutoSize = True
        Me.Lb_esito_ver_anima.Location = New System.Drawing.Point(32, 101)
        Me.Lb_esito_ver_anima.Text = "Anima trave principale"
        Me.Lb_esito_ver_anima.Name = "Lb_esito_ver_anima"
        '
        'LB_ver_anima
        '
        Me.LB_ver_anima.Location = New System.Drawing.Point(230, 101)
        Me.LB_ver_anima.Size = New System.Drawing.Size(60, 16)
        Me.LB_ver_anima.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LB_ver_anima.Text = "---"
        Me.LB_ver_anima.Name = "LB_ver_anima"
        '
        'PB_ver_flangia
        '
        Me.PB_ver_flangia.Location = New System.Drawing.Point(10, 122)
        Me.PB_ver_flangia.Size = New System.Drawing.Size(16, 16)
        Me.PB_ver_flangia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_ver_flangia.TabStop = False
        Me.PB_ver_flangia.Name = "PB_ver_flangia"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(32, 123)
        Me.Label5.Text = "Flangia trave principale"
        Me.Label5.Name = "Label5"
        '
        'LB_ver_flangia
        '
        Me.LB_ver_flangia.Location = New System.Drawing.Point(230, 123)
        Me.LB_ver_flangia.Size = New System.Drawing.Size(60, 16)
        Me.LB_ver_flangia.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LB_ver_flangia.Text = "---"
        Me.LB_ver_flangia.Name = "LB_ver_flangia"
        '
        'RT_verifiche
        '
        Me.RT_verifiche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.RT_verifiche.Location = New System.Drawing.Point(10, 150)
        Me.RT_verifiche.ReadOnly = True
        Me.RT_verifiche.Size = New System.Drawing.Size(760, 420)
        Me.RT_verifiche.TabIndex = 0
        Me.RT_verifiche.WordWrap = False
        Me.RT_verifiche.Name = "RT_verifiche"
        '
        'chiudi_c
        '
        Me.chiudi_c.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chiudi_c.Font = New System.Drawing.Font("Maiandra GD", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chiudi_c.ForeColor = System.Drawing.Color.Maroon
        Me.chiudi_c.Location = New System.Drawing.Point(680, 10)
        Me.chiudi_c.Size = New System.Drawing.Size(90, 28)
        Me.chiudi_c.TabIndex = 1
        Me.chiudi_c.Text = "Chiudi"
        Me.chiudi_c.UseVisualStyleBackColor = True
        Me.chiudi_c.Name = "chiudi_c"
        '
        'NA1_00_verifiche
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LemonChiffon
        Me.ClientSize = New System.Drawing.Size(780, 580)
        Me.Controls.Add(Me.PB_ver_bul)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LB_ver_bul_valore)
        Me.Controls.Add(Me.LB_ver_bul_dadove)
        Me.Controls.Add(Me.PB_ver_sald_faz_inf)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LB_ver_sald_faz_inf)
        Me.Controls.Add(Me.PB_ver_sald_faz_sup)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LB_ver_sald_faz_sup)
        Me.Controls.Add(Me.PB_ver_faz)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LB_ver_faz)
        Me.Controls.Add(Me.PB_ver_anima)
        Me.Controls.Add(Me.Lb_esito_ver_anima)
        Me.Controls.Add(Me.LB_ver_anima)
        Me.Controls.Add(Me.PB_ver_flangia)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LB_ver_flangia)
        Me.Controls.Add(Me.RT_verifiche)
        Me.Controls.Add(Me.chiudi_c)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "NA1_00_verifiche"
        Me.ShowInTaskbar = False
        Me.Text = "VERIFICHE"
        CType(Me.PB_ver_bul, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_ver_sald_faz_inf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_ver_sald_faz_sup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_ver_faz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_ver_anima, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_ver_flangia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PB_ver_bul As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LB_ver_bul_valore As System.Windows.Forms.Label
    Friend WithEvents LB_ver_bul_dadove As System.Windows.Forms.Label
    Friend WithEvents PB_ver_sald_faz_inf As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LB_ver_sald_faz_inf As System.Windows.Forms.Label
    Friend WithEvents PB_ver_sald_faz_sup As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LB_ver_sald_faz_sup As System.Windows.Forms.Label
    Friend WithEvents PB_ver_faz As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LB_ver_faz As System.Windows.Forms.Label
    Friend WithEvents PB_ver_anima As System.Windows.Forms.PictureBox
    Friend WithEvents Lb_esito_ver_anima As System.Windows.Forms.Label
    Friend WithEvents LB_ver_anima As System.Windows.Forms.Label
    Friend WithEvents PB_ver_flangia As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LB_ver_flangia As System.Windows.Forms.Label
    Friend WithEvents RT_verifiche As System.Windows.Forms.RichTextBox
    Friend WithEvents chiudi_c As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DPdati3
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DPdati3))
        Me.Incolla = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.NumeroDati = New System.Windows.Forms.Label()
        Me.bt_elipunto = New System.Windows.Forms.Button()
        Me.bt_aggpunto = New System.Windows.Forms.Button()
        Me.gri_dp = New MideVan.CtrGriStringhe()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.EliminaTutto = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Ctr_AggiungiSondaggi = New MideVan.CtrTastoTondo()
        Me.num_zultima = New MideVan.CtrNumero()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.err_prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.err_prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Incolla
        '
        Me.Incolla.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Incolla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Incolla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Incolla.Image = CType(resources.GetObject("Incolla.Image"), System.Drawing.Image)
        Me.Incolla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Incolla.Location = New System.Drawing.Point(25, 426)
        Me.Incolla.Name = "Incolla"
        Me.Incolla.Size = New System.Drawing.Size(118, 26)
        Me.Incolla.TabIndex = 126
        Me.Incolla.Text = "     Incolla da Excel"
        Me.Incolla.UseVisualStyleBackColor = False
        '
        'Annulla
        '
        Me.Annulla.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(230, 458)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(90, 26)
        Me.Annulla.TabIndex = 125
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(25, 458)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(90, 26)
        Me.Conferma.TabIndex = 124
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'NumeroDati
        '
        Me.NumeroDati.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.NumeroDati.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumeroDati.ForeColor = System.Drawing.Color.DarkGreen
        Me.NumeroDati.Location = New System.Drawing.Point(23, 16)
        Me.NumeroDati.Name = "NumeroDati"
        Me.NumeroDati.Size = New System.Drawing.Size(295, 25)
        Me.NumeroDati.TabIndex = 123
        Me.NumeroDati.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bt_elipunto
        '
        Me.bt_elipunto.BackColor = System.Drawing.Color.Salmon
        Me.bt_elipunto.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_elipunto.Location = New System.Drawing.Point(55, 51)
        Me.bt_elipunto.Name = "bt_elipunto"
        Me.bt_elipunto.Size = New System.Drawing.Size(30, 24)
        Me.bt_elipunto.TabIndex = 122
        Me.bt_elipunto.Text = "E"
        Me.ToolTip1.SetToolTip(Me.bt_elipunto, "Elimina una prova")
        Me.bt_elipunto.UseVisualStyleBackColor = False
        '
        'bt_aggpunto
        '
        Me.bt_aggpunto.BackColor = System.Drawing.Color.PaleGreen
        Me.bt_aggpunto.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_aggpunto.Location = New System.Drawing.Point(25, 51)
        Me.bt_aggpunto.Name = "bt_aggpunto"
        Me.bt_aggpunto.Size = New System.Drawing.Size(30, 24)
        Me.bt_aggpunto.TabIndex = 121
        Me.bt_aggpunto.Text = "A"
        Me.ToolTip1.SetToolTip(Me.bt_aggpunto, "Aggiunge una prova")
        Me.bt_aggpunto.UseVisualStyleBackColor = False
        '
        'gri_dp
        '
        Me.gri_dp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.gri_dp.AutoScroll = True
        Me.gri_dp.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_dp.BackColor = System.Drawing.SystemColors.Window
        Me.gri_dp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_dp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_dp.GriBloccaIntestazione = True
        Me.gri_dp.GriSelezioneMultipla = True
        Me.gri_dp.Location = New System.Drawing.Point(23, 49)
        Me.gri_dp.Name = "gri_dp"
        Me.gri_dp.Size = New System.Drawing.Size(295, 328)
        Me.gri_dp.TabIndex = 120
        '
        'EliminaTutto
        '
        Me.EliminaTutto.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.EliminaTutto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.EliminaTutto.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EliminaTutto.Image = CType(resources.GetObject("EliminaTutto.Image"), System.Drawing.Image)
        Me.EliminaTutto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EliminaTutto.Location = New System.Drawing.Point(202, 426)
        Me.EliminaTutto.Name = "EliminaTutto"
        Me.EliminaTutto.Size = New System.Drawing.Size(118, 26)
        Me.EliminaTutto.TabIndex = 135
        Me.EliminaTutto.Text = "    Elimina tutti"
        Me.EliminaTutto.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.GroupBox1.Controls.Add(Me.Ctr_AggiungiSondaggi)
        Me.GroupBox1.Controls.Add(Me.num_zultima)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(23, 380)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(295, 37)
        Me.GroupBox1.TabIndex = 136
        Me.GroupBox1.TabStop = False
        '
        'Ctr_AggiungiSondaggi
        '
        Me.Ctr_AggiungiSondaggi.AltezzaSmussatura = 2
        Me.Ctr_AggiungiSondaggi.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.Ctr_AggiungiSondaggi.Cupola = True
        Me.Ctr_AggiungiSondaggi.Location = New System.Drawing.Point(253, 6)
        Me.Ctr_AggiungiSondaggi.Name = "Ctr_AggiungiSondaggi"
        Me.Ctr_AggiungiSondaggi.Nicchia = 0
        Me.Ctr_AggiungiSondaggi.ProfonditaSmussatura = 2
        Me.Ctr_AggiungiSondaggi.Size = New System.Drawing.Size(38, 28)
        Me.Ctr_AggiungiSondaggi.TabIndex = 130
        Me.Ctr_AggiungiSondaggi.Text = "OK"
        Me.Ctr_AggiungiSondaggi.UseVisualStyleBackColor = False
        '
        'num_zultima
        '
        Me.num_zultima.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_zultima.Location = New System.Drawing.Point(163, 11)
        Me.num_zultima.Name = "num_zultima"
        Me.num_zultima.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Reale, 1.0R)
        Me.num_zultima.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Intero, 2, 6, (-1), 0)
        Me.num_zultima.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Neutro
        Me.num_zultima.Size = New System.Drawing.Size(82, 21)
        Me.num_zultima.TabIndex = 133
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 13)
        Me.Label1.TabIndex = 132
        Me.Label1.Text = "Aggiungi sondaggi fino a quota:"
        '
        'err_prov
        '
        Me.err_prov.ContainerControl = Me
        '
        'DPdati3
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(342, 496)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.EliminaTutto)
        Me.Controls.Add(Me.Incolla)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.NumeroDati)
        Me.Controls.Add(Me.bt_elipunto)
        Me.Controls.Add(Me.bt_aggpunto)
        Me.Controls.Add(Me.gri_dp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(350, 790)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(350, 290)
        Me.Name = "DPdati3"
        Me.ShowInTaskbar = False
        Me.Text = "Dati prova D.P."
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.err_prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Incolla As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents NumeroDati As System.Windows.Forms.Label
    Friend WithEvents bt_elipunto As System.Windows.Forms.Button
    Friend WithEvents bt_aggpunto As System.Windows.Forms.Button
    Friend WithEvents gri_dp As MideVan.CtrGriStringhe
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents EliminaTutto As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Ctr_AggiungiSondaggi As MideVan.CtrTastoTondo
    Friend WithEvents num_zultima As MideVan.CtrNumero
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents err_prov As System.Windows.Forms.ErrorProvider
End Class

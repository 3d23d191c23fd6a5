<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPTdatiRicava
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CPTdatiRicava))
        Me.EliminaTutto = New System.Windows.Forms.Button
        Me.Incolla = New System.Windows.Forms.Button
        Me.Annulla = New System.Windows.Forms.Button
        Me.Conferma = New System.Windows.Forms.Button
        Me.bt_elipunto = New System.Windows.Forms.Button
        Me.bt_aggpunto = New System.Windows.Forms.Button
        Me.gri_cpt = New MideVan.CtrGriStringhe
        Me.gri_cpt_calcol = New MideVan.CtrGriStringhe
        Me.Calcola = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bt_maunale1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rb_formula2 = New System.Windows.Forms.RadioButton
        Me.rb_formula1 = New System.Windows.Forms.RadioButton
        Me.rb_formula0 = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Ctr_AggiungiSondaggi = New MideVan.CtrTastoTondo
        Me.num_zultima = New MideVan.CtrNumero
        Me.Label2 = New System.Windows.Forms.Label
        Me.err_prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.err_prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EliminaTutto
        '
        Me.EliminaTutto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EliminaTutto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.EliminaTutto.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EliminaTutto.Image = CType(resources.GetObject("EliminaTutto.Image"), System.Drawing.Image)
        Me.EliminaTutto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EliminaTutto.Location = New System.Drawing.Point(16, 414)
        Me.EliminaTutto.Name = "EliminaTutto"
        Me.EliminaTutto.Size = New System.Drawing.Size(118, 26)
        Me.EliminaTutto.TabIndex = 136
        Me.EliminaTutto.Text = "    Elimina tutti"
        Me.EliminaTutto.UseVisualStyleBackColor = False
        '
        'Incolla
        '
        Me.Incolla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Incolla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Incolla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Incolla.Image = CType(resources.GetObject("Incolla.Image"), System.Drawing.Image)
        Me.Incolla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Incolla.Location = New System.Drawing.Point(193, 414)
        Me.Incolla.Name = "Incolla"
        Me.Incolla.Size = New System.Drawing.Size(118, 26)
        Me.Incolla.TabIndex = 135
        Me.Incolla.Text = "     Incolla da Excel"
        Me.Incolla.UseVisualStyleBackColor = False
        '
        'Annulla
        '
        Me.Annulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(538, 446)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(90, 26)
        Me.Annulla.TabIndex = 134
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(402, 446)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(90, 26)
        Me.Conferma.TabIndex = 133
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'bt_elipunto
        '
        Me.bt_elipunto.BackColor = System.Drawing.Color.Salmon
        Me.bt_elipunto.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_elipunto.Location = New System.Drawing.Point(47, 17)
        Me.bt_elipunto.Name = "bt_elipunto"
        Me.bt_elipunto.Size = New System.Drawing.Size(30, 24)
        Me.bt_elipunto.TabIndex = 131
        Me.bt_elipunto.Text = "E"
        Me.bt_elipunto.UseVisualStyleBackColor = False
        '
        'bt_aggpunto
        '
        Me.bt_aggpunto.BackColor = System.Drawing.Color.PaleGreen
        Me.bt_aggpunto.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_aggpunto.Location = New System.Drawing.Point(17, 17)
        Me.bt_aggpunto.Name = "bt_aggpunto"
        Me.bt_aggpunto.Size = New System.Drawing.Size(30, 24)
        Me.bt_aggpunto.TabIndex = 130
        Me.bt_aggpunto.Text = "A"
        Me.bt_aggpunto.UseVisualStyleBackColor = False
        '
        'gri_cpt
        '
        Me.gri_cpt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gri_cpt.AutoScroll = True
        Me.gri_cpt.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_cpt.BackColor = System.Drawing.SystemColors.Window
        Me.gri_cpt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_cpt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_cpt.GriBloccaIntestazione = True
        Me.gri_cpt.GriSelezioneMultipla = True
        Me.gri_cpt.Location = New System.Drawing.Point(16, 15)
        Me.gri_cpt.Name = "gri_cpt"
        Me.gri_cpt.Size = New System.Drawing.Size(295, 350)
        Me.gri_cpt.TabIndex = 129
        '
        'gri_cpt_calcol
        '
        Me.gri_cpt_calcol.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gri_cpt_calcol.AutoScroll = True
        Me.gri_cpt_calcol.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_cpt_calcol.BackColor = System.Drawing.SystemColors.Window
        Me.gri_cpt_calcol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_cpt_calcol.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_cpt_calcol.GriBloccaIntestazione = True
        Me.gri_cpt_calcol.GriSelezioneMultipla = True
        Me.gri_cpt_calcol.GriSolaLettura = True
        Me.gri_cpt_calcol.Location = New System.Drawing.Point(333, 136)
        Me.gri_cpt_calcol.Name = "gri_cpt_calcol"
        Me.gri_cpt_calcol.Size = New System.Drawing.Size(295, 304)
        Me.gri_cpt_calcol.TabIndex = 137
        '
        'Calcola
        '
        Me.Calcola.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Calcola.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Calcola.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Calcola.Image = CType(resources.GetObject("Calcola.Image"), System.Drawing.Image)
        Me.Calcola.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Calcola.Location = New System.Drawing.Point(333, 104)
        Me.Calcola.Name = "Calcola"
        Me.Calcola.Size = New System.Drawing.Size(90, 26)
        Me.Calcola.TabIndex = 138
        Me.Calcola.Text = "    Calcola"
        Me.ToolTip1.SetToolTip(Me.Calcola, "Premendo ""Calcola"" verranno sovrascritti i" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dati eventualmente presenti nella tabella" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """Dati prova"".")
        Me.Calcola.UseVisualStyleBackColor = False
        '
        'bt_maunale1
        '
        Me.bt_maunale1.BackgroundImage = CType(resources.GetObject("bt_maunale1.BackgroundImage"), System.Drawing.Image)
        Me.bt_maunale1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.bt_maunale1.Location = New System.Drawing.Point(333, 446)
        Me.bt_maunale1.Name = "bt_maunale1"
        Me.bt_maunale1.Size = New System.Drawing.Size(25, 25)
        Me.bt_maunale1.TabIndex = 143
        Me.ToolTip1.SetToolTip(Me.bt_maunale1, "Visualizza manuale")
        Me.bt_maunale1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox1.Controls.Add(Me.rb_formula2)
        Me.GroupBox1.Controls.Add(Me.rb_formula1)
        Me.GroupBox1.Controls.Add(Me.rb_formula0)
        Me.GroupBox1.Location = New System.Drawing.Point(333, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(295, 87)
        Me.GroupBox1.TabIndex = 139
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Scelta metodo di calcolo"
        '
        'rb_formula2
        '
        Me.rb_formula2.AutoSize = True
        Me.rb_formula2.Location = New System.Drawing.Point(23, 62)
        Me.rb_formula2.Name = "rb_formula2"
        Me.rb_formula2.Size = New System.Drawing.Size(237, 17)
        Me.rb_formula2.TabIndex = 4
        Me.rb_formula2.TabStop = True
        Me.rb_formula2.Text = "qc=(Qc*ct)/Ap                   qs=(Qc-Qs)*ct/Am"
        Me.rb_formula2.UseVisualStyleBackColor = True
        '
        'rb_formula1
        '
        Me.rb_formula1.AutoSize = True
        Me.rb_formula1.Location = New System.Drawing.Point(23, 38)
        Me.rb_formula1.Name = "rb_formula1"
        Me.rb_formula1.Size = New System.Drawing.Size(237, 17)
        Me.rb_formula1.TabIndex = 3
        Me.rb_formula1.TabStop = True
        Me.rb_formula1.Text = "qc=(Qc*ct)/Ap                   qs=(Qs-Qc)*ct/Am"
        Me.rb_formula1.UseVisualStyleBackColor = True
        '
        'rb_formula0
        '
        Me.rb_formula0.AutoSize = True
        Me.rb_formula0.Location = New System.Drawing.Point(23, 15)
        Me.rb_formula0.Name = "rb_formula0"
        Me.rb_formula0.Size = New System.Drawing.Size(203, 17)
        Me.rb_formula0.TabIndex = 2
        Me.rb_formula0.TabStop = True
        Me.rb_formula0.Text = "qc=Qc/Ap                          qs=Qs/Am"
        Me.rb_formula0.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(441, 103)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(190, 28)
        Me.Label1.TabIndex = 140
        Me.Label1.Text = "Date Forza Assiale e Forza di Attrito" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ricava resistenza alla punta e laterale "
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.GroupBox2.Controls.Add(Me.Ctr_AggiungiSondaggi)
        Me.GroupBox2.Controls.Add(Me.num_zultima)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 369)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(295, 37)
        Me.GroupBox2.TabIndex = 141
        Me.GroupBox2.TabStop = False
        '
        'Ctr_AggiungiSondaggi
        '
        Me.Ctr_AggiungiSondaggi.AltezzaSmussatura = 2
        Me.Ctr_AggiungiSondaggi.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Ctr_AggiungiSondaggi.Cupola = True
        Me.Ctr_AggiungiSondaggi.Location = New System.Drawing.Point(254, 6)
        Me.Ctr_AggiungiSondaggi.Name = "Ctr_AggiungiSondaggi"
        Me.Ctr_AggiungiSondaggi.Nicchia = 0
        Me.Ctr_AggiungiSondaggi.ProfonditaSmussatura = 2
        Me.Ctr_AggiungiSondaggi.Size = New System.Drawing.Size(38, 28)
        Me.Ctr_AggiungiSondaggi.TabIndex = 130
        Me.Ctr_AggiungiSondaggi.Text = " OK"
        Me.Ctr_AggiungiSondaggi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Ctr_AggiungiSondaggi.UseVisualStyleBackColor = False
        '
        'num_zultima
        '
        Me.num_zultima.BackColor = System.Drawing.SystemColors.ControlLight
        Me.num_zultima.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_zultima.Location = New System.Drawing.Point(163, 11)
        Me.num_zultima.Name = "num_zultima"
        Me.num_zultima.NumGrandezza = New Global.MideVan.UMisGrandezza("", Global.MideVan.UMis.Dimensione.Lunghezza, Global.MideVan.UMis.TipoDimensione.Distanza, 1.0R)
        Me.num_zultima.NumOpzioni = New Global.MideVan.UMis.OpzTestoNumero(Global.MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Rotondo, 2, 6, -1, CType(0, Short))
        Me.num_zultima.NumSegnala = Global.MideVan.CtrNumero.NumTipoSegnalazione.SoloSePieno
        Me.num_zultima.Size = New System.Drawing.Size(82, 21)
        Me.num_zultima.TabIndex = 133
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(156, 13)
        Me.Label2.TabIndex = 132
        Me.Label2.Text = "Aggiungi sondaggi fino a quota:"
        '
        'err_prov
        '
        Me.err_prov.ContainerControl = Me
        '
        'CPTdatiRicava
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(647, 485)
        Me.Controls.Add(Me.bt_maunale1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Calcola)
        Me.Controls.Add(Me.gri_cpt_calcol)
        Me.Controls.Add(Me.EliminaTutto)
        Me.Controls.Add(Me.Incolla)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.bt_elipunto)
        Me.Controls.Add(Me.bt_aggpunto)
        Me.Controls.Add(Me.gri_cpt)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(655, 800)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(655, 280)
        Me.Name = "CPTdatiRicava"
        Me.ShowInTaskbar = False
        Me.Text = "Calcolo dati Prova C.P.T."
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.err_prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EliminaTutto As System.Windows.Forms.Button
    Friend WithEvents Incolla As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents bt_elipunto As System.Windows.Forms.Button
    Friend WithEvents bt_aggpunto As System.Windows.Forms.Button
    Friend WithEvents gri_cpt As MideVan.CtrGriStringhe
    Friend WithEvents gri_cpt_calcol As MideVan.CtrGriStringhe
    Friend WithEvents Calcola As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_formula1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_formula0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Ctr_AggiungiSondaggi As MideVan.CtrTastoTondo
    Friend WithEvents num_zultima As MideVan.CtrNumero
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents err_prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents rb_formula2 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_maunale1 As System.Windows.Forms.Button
End Class

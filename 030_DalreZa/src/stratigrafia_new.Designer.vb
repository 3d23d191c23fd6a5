<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class stratigrafia_new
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(stratigrafia_new))
        Me.gri_stratigrafia = New MideVan.CtrGriStringhe
        Me.ElimTutti = New System.Windows.Forms.Button
        Me.tasto_eli = New System.Windows.Forms.Button
        Me.tasto_agg = New System.Windows.Forms.Button
        Me.num_spesultimo = New MideVan.CtrNumero
        Me.Label6 = New System.Windows.Forms.Label
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Annulla = New System.Windows.Forms.Button
        Me.Conferma = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.NumeroDati = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bt_maunale1 = New System.Windows.Forms.Button
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gri_stratigrafia
        '
        Me.gri_stratigrafia.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gri_stratigrafia.AutoScroll = True
        Me.gri_stratigrafia.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_stratigrafia.BackColor = System.Drawing.SystemColors.Window
        Me.gri_stratigrafia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_stratigrafia.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gri_stratigrafia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_stratigrafia.GriBloccaIntestazione = True
        Me.gri_stratigrafia.GriSelezioneMultipla = True
        Me.gri_stratigrafia.Location = New System.Drawing.Point(22, 53)
        Me.gri_stratigrafia.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.gri_stratigrafia.Name = "gri_stratigrafia"
        Me.gri_stratigrafia.Size = New System.Drawing.Size(700, 198)
        Me.gri_stratigrafia.TabIndex = 122
        '
        'ElimTutti
        '
        Me.ElimTutti.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ElimTutti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ElimTutti.Image = CType(resources.GetObject("ElimTutti.Image"), System.Drawing.Image)
        Me.ElimTutti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ElimTutti.Location = New System.Drawing.Point(632, 20)
        Me.ElimTutti.Name = "ElimTutti"
        Me.ElimTutti.Size = New System.Drawing.Size(90, 26)
        Me.ElimTutti.TabIndex = 125
        Me.ElimTutti.Text = "    Elim. tutti"
        Me.ElimTutti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ElimTutti, "Elimina tutti gli strati" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "tranne il primo.")
        Me.ElimTutti.UseVisualStyleBackColor = False
        '
        'tasto_eli
        '
        Me.tasto_eli.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tasto_eli.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tasto_eli.Image = CType(resources.GetObject("tasto_eli.Image"), System.Drawing.Image)
        Me.tasto_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tasto_eli.Location = New System.Drawing.Point(521, 20)
        Me.tasto_eli.Name = "tasto_eli"
        Me.tasto_eli.Size = New System.Drawing.Size(90, 26)
        Me.tasto_eli.TabIndex = 124
        Me.tasto_eli.Text = "    Elimina"
        Me.tasto_eli.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.tasto_eli, "Elimina uno strato in fondo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "se non è selezionata nessuna" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "riga o elimina la riga " & _
                "selezionata")
        Me.tasto_eli.UseVisualStyleBackColor = False
        '
        'tasto_agg
        '
        Me.tasto_agg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tasto_agg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tasto_agg.Image = CType(resources.GetObject("tasto_agg.Image"), System.Drawing.Image)
        Me.tasto_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tasto_agg.Location = New System.Drawing.Point(408, 20)
        Me.tasto_agg.Name = "tasto_agg"
        Me.tasto_agg.Size = New System.Drawing.Size(90, 26)
        Me.tasto_agg.TabIndex = 123
        Me.tasto_agg.Text = "    Aggingi"
        Me.tasto_agg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.tasto_agg, "Aggiunge uno strato in fondo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "se non è selezionata nessuna" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "riga o sopra la riga selezionata")
        Me.tasto_agg.UseVisualStyleBackColor = False
        '
        'num_spesultimo
        '
        Me.num_spesultimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.num_spesultimo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_spesultimo.Location = New System.Drawing.Point(165, 266)
        Me.num_spesultimo.Name = "num_spesultimo"
        Me.num_spesultimo.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Nessuno, 1.0R)
        Me.num_spesultimo.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ContornoRosso
        Me.num_spesultimo.Size = New System.Drawing.Size(68, 21)
        Me.num_spesultimo.TabIndex = 127
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Green
        Me.Label6.Location = New System.Drawing.Point(22, 267)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(137, 15)
        Me.Label6.TabIndex = 126
        Me.Label6.Text = "Spessore ultimo strato"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label6, "Definizione dello spessore" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dello strato più basso.")
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'Annulla
        '
        Me.Annulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(632, 261)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(90, 26)
        Me.Annulla.TabIndex = 129
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(521, 261)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(90, 26)
        Me.Conferma.TabIndex = 128
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Green
        Me.Label7.Location = New System.Drawing.Point(281, 261)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(189, 30)
        Me.Label7.TabIndex = 130
        Me.Label7.Text = "La scelta del riempimento serve" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "per classificare lo strato"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumeroDati
        '
        Me.NumeroDati.BackColor = System.Drawing.Color.Transparent
        Me.NumeroDati.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumeroDati.ForeColor = System.Drawing.Color.Green
        Me.NumeroDati.Location = New System.Drawing.Point(28, 22)
        Me.NumeroDati.Name = "NumeroDati"
        Me.NumeroDati.Size = New System.Drawing.Size(323, 24)
        Me.NumeroDati.TabIndex = 131
        Me.NumeroDati.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bt_maunale1
        '
        Me.bt_maunale1.BackgroundImage = CType(resources.GetObject("bt_maunale1.BackgroundImage"), System.Drawing.Image)
        Me.bt_maunale1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.bt_maunale1.Location = New System.Drawing.Point(357, 20)
        Me.bt_maunale1.Name = "bt_maunale1"
        Me.bt_maunale1.Size = New System.Drawing.Size(25, 25)
        Me.bt_maunale1.TabIndex = 142
        Me.ToolTip1.SetToolTip(Me.bt_maunale1, "Approfondisci il funzionamento" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sul manuale.")
        Me.bt_maunale1.UseVisualStyleBackColor = True
        '
        'stratigrafia_new
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(742, 316)
        Me.Controls.Add(Me.bt_maunale1)
        Me.Controls.Add(Me.NumeroDati)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.num_spesultimo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ElimTutti)
        Me.Controls.Add(Me.tasto_eli)
        Me.Controls.Add(Me.tasto_agg)
        Me.Controls.Add(Me.gri_stratigrafia)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(750, 800)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(750, 300)
        Me.Name = "stratigrafia_new"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Stratigrafia"
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gri_stratigrafia As MideVan.CtrGriStringhe
    Friend WithEvents ElimTutti As System.Windows.Forms.Button
    Friend WithEvents tasto_eli As System.Windows.Forms.Button
    Friend WithEvents tasto_agg As System.Windows.Forms.Button
    Friend WithEvents num_spesultimo As MideVan.CtrNumero
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NumeroDati As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents bt_maunale1 As System.Windows.Forms.Button
End Class

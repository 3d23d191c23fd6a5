<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class str_x_str_dp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(str_x_str_dp))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Chiudi = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.gri_strat = New MideVan.CtrGriStringhe()
        Me.bt_maunale1 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MediaStrato = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(19, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 59)
        Me.Label1.TabIndex = 139
        Me.Label1.Text = "Selezionare strato per strato i risultati delle correlazioni da visualizzare per " & _
            "ciascun parametro geotecnico."
        '
        'Chiudi
        '
        Me.Chiudi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chiudi.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Chiudi.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chiudi.Image = CType(resources.GetObject("Chiudi.Image"), System.Drawing.Image)
        Me.Chiudi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Chiudi.Location = New System.Drawing.Point(425, 171)
        Me.Chiudi.Name = "Chiudi"
        Me.Chiudi.Size = New System.Drawing.Size(90, 41)
        Me.Chiudi.TabIndex = 138
        Me.Chiudi.Text = "Conferma" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "e chiudi"
        Me.Chiudi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Chiudi, "Chiude questa finestra salvando" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "le modifiche effettuate.")
        Me.Chiudi.UseVisualStyleBackColor = False
        '
        'Annulla
        '
        Me.Annulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(521, 171)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(90, 41)
        Me.Annulla.TabIndex = 137
        Me.Annulla.Text = "    Annulla" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "e chiudi"
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(329, 171)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(90, 41)
        Me.Conferma.TabIndex = 136
        Me.Conferma.Text = "Visualizza" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "i risultati"
        Me.Conferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Conferma, "Accedi alla visualizzazione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dei risultati.")
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'gri_strat
        '
        Me.gri_strat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gri_strat.AutoScroll = True
        Me.gri_strat.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_strat.BackColor = System.Drawing.SystemColors.Window
        Me.gri_strat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_strat.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_strat.GriBloccaIntestazione = True
        Me.gri_strat.GriSelezioneMultipla = True
        Me.gri_strat.Location = New System.Drawing.Point(19, 17)
        Me.gri_strat.Name = "gri_strat"
        Me.gri_strat.Size = New System.Drawing.Size(592, 148)
        Me.gri_strat.TabIndex = 135
        '
        'bt_maunale1
        '
        Me.bt_maunale1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_maunale1.BackgroundImage = CType(resources.GetObject("bt_maunale1.BackgroundImage"), System.Drawing.Image)
        Me.bt_maunale1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.bt_maunale1.Location = New System.Drawing.Point(191, 179)
        Me.bt_maunale1.Name = "bt_maunale1"
        Me.bt_maunale1.Size = New System.Drawing.Size(25, 25)
        Me.bt_maunale1.TabIndex = 146
        Me.ToolTip1.SetToolTip(Me.bt_maunale1, "Approfondisci il funzionamento sul manuale.")
        Me.bt_maunale1.UseVisualStyleBackColor = True
        '
        'MediaStrato
        '
        Me.MediaStrato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MediaStrato.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MediaStrato.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MediaStrato.Image = CType(resources.GetObject("MediaStrato.Image"), System.Drawing.Image)
        Me.MediaStrato.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MediaStrato.Location = New System.Drawing.Point(233, 171)
        Me.MediaStrato.Name = "MediaStrato"
        Me.MediaStrato.Size = New System.Drawing.Size(90, 41)
        Me.MediaStrato.TabIndex = 147
        Me.MediaStrato.Text = "Risultati" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "media str."
        Me.MediaStrato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.MediaStrato, "Accedi alla visualizzazione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dei risultati di cui c'è il valore" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "medio per ogni st" & _
                "rato.")
        Me.MediaStrato.UseVisualStyleBackColor = False
        '
        'str_x_str_dp
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(634, 236)
        Me.Controls.Add(Me.MediaStrato)
        Me.Controls.Add(Me.bt_maunale1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Chiudi)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.gri_strat)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(642, 600)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(642, 208)
        Me.Name = "str_x_str_dp"
        Me.ShowInTaskbar = False
        Me.Text = "Scelta correlazioni strato per strato - PROVA D.P. -"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Chiudi As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents gri_strat As MideVan.CtrGriStringhe
    Friend WithEvents bt_maunale1 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MediaStrato As System.Windows.Forms.Button
End Class

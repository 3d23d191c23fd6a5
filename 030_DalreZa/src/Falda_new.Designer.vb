<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Falda_new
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Falda_new))
        Me.EliminaTutto = New System.Windows.Forms.Button
        Me.Annulla = New System.Windows.Forms.Button
        Me.Conferma = New System.Windows.Forms.Button
        Me.bt_elipunto = New System.Windows.Forms.Button
        Me.bt_aggpunto = New System.Windows.Forms.Button
        Me.gri_falda = New MideVan.CtrGriStringhe
        Me.tasto_eli = New System.Windows.Forms.Button
        Me.tasto_agg = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'EliminaTutto
        '
        Me.EliminaTutto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EliminaTutto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.EliminaTutto.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EliminaTutto.Image = CType(resources.GetObject("EliminaTutto.Image"), System.Drawing.Image)
        Me.EliminaTutto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EliminaTutto.Location = New System.Drawing.Point(23, 134)
        Me.EliminaTutto.Name = "EliminaTutto"
        Me.EliminaTutto.Size = New System.Drawing.Size(90, 26)
        Me.EliminaTutto.TabIndex = 117
        Me.EliminaTutto.Text = "    Elim. tutte"
        Me.EliminaTutto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.EliminaTutto, "Elimina tutte le falde presenti.")
        Me.EliminaTutto.UseVisualStyleBackColor = False
        '
        'Annulla
        '
        Me.Annulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(229, 166)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(90, 26)
        Me.Annulla.TabIndex = 115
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
        Me.Conferma.Location = New System.Drawing.Point(92, 166)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(90, 26)
        Me.Conferma.TabIndex = 114
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'bt_elipunto
        '
        Me.bt_elipunto.BackColor = System.Drawing.Color.Salmon
        Me.bt_elipunto.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_elipunto.Location = New System.Drawing.Point(53, 25)
        Me.bt_elipunto.Name = "bt_elipunto"
        Me.bt_elipunto.Size = New System.Drawing.Size(30, 24)
        Me.bt_elipunto.TabIndex = 113
        Me.bt_elipunto.Text = "E"
        Me.ToolTip1.SetToolTip(Me.bt_elipunto, "Elimina la falda selezionata" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "oppure " & _
                "l'ultima.")
        Me.bt_elipunto.UseVisualStyleBackColor = False
        '
        'bt_aggpunto
        '
        Me.bt_aggpunto.BackColor = System.Drawing.Color.PaleGreen
        Me.bt_aggpunto.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_aggpunto.Location = New System.Drawing.Point(23, 25)
        Me.bt_aggpunto.Name = "bt_aggpunto"
        Me.bt_aggpunto.Size = New System.Drawing.Size(30, 24)
        Me.bt_aggpunto.TabIndex = 112
        Me.bt_aggpunto.Text = "A"
        Me.ToolTip1.SetToolTip(Me.bt_aggpunto, "Aggiunge una falda all'indice" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "selezionato oppure in f" & _
                "ondo.")
        Me.bt_aggpunto.UseVisualStyleBackColor = False
        '
        'gri_falda
        '
        Me.gri_falda.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gri_falda.AutoScroll = True
        Me.gri_falda.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_falda.BackColor = System.Drawing.SystemColors.Window
        Me.gri_falda.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_falda.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_falda.GriBloccaIntestazione = True
        Me.gri_falda.GriSelezioneMultipla = True
        Me.gri_falda.Location = New System.Drawing.Point(21, 23)
        Me.gri_falda.Name = "gri_falda"
        Me.gri_falda.Size = New System.Drawing.Size(366, 100)
        Me.gri_falda.TabIndex = 111
        '
        'tasto_eli
        '
        Me.tasto_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tasto_eli.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tasto_eli.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tasto_eli.Image = CType(resources.GetObject("tasto_eli.Image"), System.Drawing.Image)
        Me.tasto_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tasto_eli.Location = New System.Drawing.Point(297, 134)
        Me.tasto_eli.Name = "tasto_eli"
        Me.tasto_eli.Size = New System.Drawing.Size(90, 26)
        Me.tasto_eli.TabIndex = 126
        Me.tasto_eli.Text = "    Elimina"
        Me.tasto_eli.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.tasto_eli, "Elimina la falda selezionata" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "oppure " & _
                "l'ultima.")
        Me.tasto_eli.UseVisualStyleBackColor = False
        '
        'tasto_agg
        '
        Me.tasto_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tasto_agg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tasto_agg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tasto_agg.Image = CType(resources.GetObject("tasto_agg.Image"), System.Drawing.Image)
        Me.tasto_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tasto_agg.Location = New System.Drawing.Point(159, 134)
        Me.tasto_agg.Name = "tasto_agg"
        Me.tasto_agg.Size = New System.Drawing.Size(90, 26)
        Me.tasto_agg.TabIndex = 125
        Me.tasto_agg.Text = "    Aggingi"
        Me.tasto_agg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.tasto_agg, "Aggiunge una falda all'indice" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "selezionato oppure in f" & _
                "ondo.")
        Me.tasto_agg.UseVisualStyleBackColor = False
        '
        'Falda_new
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(412, 207)
        Me.Controls.Add(Me.tasto_eli)
        Me.Controls.Add(Me.tasto_agg)
        Me.Controls.Add(Me.EliminaTutto)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.bt_elipunto)
        Me.Controls.Add(Me.bt_aggpunto)
        Me.Controls.Add(Me.gri_falda)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(420, 500)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(420, 180)
        Me.Name = "Falda_new"
        Me.ShowInTaskbar = False
        Me.Text = "Inserimento dati falda"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents EliminaTutto As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents bt_elipunto As System.Windows.Forms.Button
    Friend WithEvents bt_aggpunto As System.Windows.Forms.Button
    Friend WithEvents gri_falda As MideVan.CtrGriStringhe
    Friend WithEvents tasto_eli As System.Windows.Forms.Button
    Friend WithEvents tasto_agg As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class

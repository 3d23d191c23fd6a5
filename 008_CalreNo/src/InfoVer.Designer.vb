<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InfoVer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InfoVer))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CtrGri_infoVer = New MideVan.CtrGriStringhe()
        Me.bt_esci = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.p_salvatutto = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.p_salvatutto.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CtrGri_infoVer)
        Me.Panel1.Location = New System.Drawing.Point(4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(635, 254)
        Me.Panel1.TabIndex = 0
        '
        'CtrGri_infoVer
        '
        Me.CtrGri_infoVer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CtrGri_infoVer.AutoScroll = True
        Me.CtrGri_infoVer.AutoScrollMinSize = New System.Drawing.Size(602, 31)
        Me.CtrGri_infoVer.BackColor = System.Drawing.SystemColors.Window
        Me.CtrGri_infoVer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtrGri_infoVer.GriSolaLettura = True
        Me.CtrGri_infoVer.GriTitoloColLar = 1
        Me.CtrGri_infoVer.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("VERIFICA :", "", System.Drawing.Color.Black, System.Drawing.Color.LightBlue, 160, 160, False, False, False, CType(0, MideVan.CtrGriStringhe.TabTipoDato), New String(-1) {}, New MideVan.UMisGrandezza("", CType(0, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(3, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, -2147483648D, 2147483647D, 1D)))
        Me.CtrGri_infoVer.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("Verificati :", "", System.Drawing.SystemColors.ControlText, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), 110, 110, False, False, False, CType(0, MideVan.CtrGriStringhe.TabTipoDato), New String(-1) {}, New MideVan.UMisGrandezza("", CType(0, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(3, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, -2147483648D, 2147483647D, 1D)))
        Me.CtrGri_infoVer.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("NON Verificati :", "", System.Drawing.SystemColors.ControlText, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), 110, 110, False, False, False, CType(0, MideVan.CtrGriStringhe.TabTipoDato), New String(-1) {}, New MideVan.UMisGrandezza("", CType(0, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(3, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, -2147483648D, 2147483647D, 1D)))
        Me.CtrGri_infoVer.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("Verif. non prevista", "", System.Drawing.SystemColors.ControlText, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), 110, 110, False, False, False, CType(0, MideVan.CtrGriStringhe.TabTipoDato), New String(-1) {}, New MideVan.UMisGrandezza("", CType(0, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(3, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, -2147483648D, 2147483647D, 1D)))
        Me.CtrGri_infoVer.GriTitoloColonne.Add(New MideVan.CtrGriStringhe.TabColonna("Dati Mancanti", "", System.Drawing.SystemColors.ControlText, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), 110, 110, False, False, False, CType(0, MideVan.CtrGriStringhe.TabTipoDato), New String(-1) {}, New MideVan.UMisGrandezza("", CType(0, MideVan.UMis.Dimensione), CType(0, MideVan.UMis.TipoDimensione), 1.0R), 0, New MideVan.UMis.OpzTestoNumero(CType(3, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0), 0, New MideVan.CtrGriStringhe.OpzDecimale(0, -2147483648D, 2147483647D, 1D)))
        Me.CtrGri_infoVer.GriTitoloRigAlt = 30
        Me.CtrGri_infoVer.Location = New System.Drawing.Point(0, 0)
        Me.CtrGri_infoVer.Name = "CtrGri_infoVer"
        Me.CtrGri_infoVer.Size = New System.Drawing.Size(633, 252)
        Me.CtrGri_infoVer.TabIndex = 0
        '
        'bt_esci
        '
        Me.bt_esci.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_esci.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_esci.Image = CType(resources.GetObject("bt_esci.Image"), System.Drawing.Image)
        Me.bt_esci.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_esci.Location = New System.Drawing.Point(573, 266)
        Me.bt_esci.Name = "bt_esci"
        Me.bt_esci.Size = New System.Drawing.Size(58, 24)
        Me.bt_esci.TabIndex = 2
        Me.bt_esci.Text = "       Esci"
        Me.bt_esci.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_esci.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(434, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(45, 24)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "SI "
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(482, 3)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(45, 24)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "NO"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = False
        '
        'p_salvatutto
        '
        Me.p_salvatutto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.p_salvatutto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.p_salvatutto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.p_salvatutto.Controls.Add(Me.Button3)
        Me.p_salvatutto.Controls.Add(Me.Button2)
        Me.p_salvatutto.Controls.Add(Me.Label1)
        Me.p_salvatutto.Location = New System.Drawing.Point(53, 261)
        Me.p_salvatutto.Name = "p_salvatutto"
        Me.p_salvatutto.Size = New System.Drawing.Size(536, 34)
        Me.p_salvatutto.TabIndex = 5
        Me.p_salvatutto.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(404, 14)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "per il ""Salva Tutto"" verso Prinera considerare come verificata l'attuale fondazione?"
        '
        'InfoVer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(643, 296)
        Me.ControlBox = False
        Me.Controls.Add(Me.p_salvatutto)
        Me.Controls.Add(Me.bt_esci)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "InfoVer"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Riassunto Verifiche"
        Me.Panel1.ResumeLayout(False)
        Me.p_salvatutto.ResumeLayout(False)
        Me.p_salvatutto.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CtrGri_infoVer As MideVan.CtrGriStringhe
    Friend WithEvents bt_esci As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents p_salvatutto As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class

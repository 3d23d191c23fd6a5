<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sisma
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Sisma))
        Me.cb_cattop = New System.Windows.Forms.ComboBox
        Me.cb_catsot = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.c_fo = New MideVan.CtrNumero
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.c_ag = New MideVan.CtrNumero
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.c_kv = New MideVan.CtrNumero
        Me.c_kh = New MideVan.CtrNumero
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.btn_datiGen_annulla = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Cb_sisma_si = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cb_cattop
        '
        Me.cb_cattop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_cattop.FormattingEnabled = True
        Me.cb_cattop.Items.AddRange(New Object() {"categoria T1", "categoria T2", "categoria T3", "categoria T4"})
        Me.cb_cattop.Location = New System.Drawing.Point(133, 4)
        Me.cb_cattop.Name = "cb_cattop"
        Me.cb_cattop.Size = New System.Drawing.Size(135, 22)
        Me.cb_cattop.TabIndex = 0
        '
        'cb_catsot
        '
        Me.cb_catsot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_catsot.FormattingEnabled = True
        Me.cb_catsot.Items.AddRange(New Object() {"cat. sottosuolo A", "cat. sottosuolo B", "cat. sottosuolo C", "cat. sottosuolo D", "cat. sottosuolo E", "cat. sottosuolo S1", "cat. sottosuolo S2"})
        Me.cb_catsot.Location = New System.Drawing.Point(133, 32)
        Me.cb_catsot.Name = "cb_catsot"
        Me.cb_catsot.Size = New System.Drawing.Size(135, 22)
        Me.cb_catsot.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Cat. Topografica = "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Cat. Sottosuolo = "
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(273, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(325, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "(categoria topografica (Tab. 3.2.IV))"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(273, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(325, 12)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "(categoria di sottosuolo (Tab. 3.2.II))"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(103, 68)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(28, 14)
        Me.Label19.TabIndex = 52
        Me.Label19.Text = "Fo ="
        '
        'c_fo
        '
        Me.c_fo.Location = New System.Drawing.Point(133, 65)
        Me.c_fo.Name = "c_fo"
        Me.c_fo.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Uno, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_fo.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.oArr, 2, 6, -2, 0)
        Me.c_fo.Size = New System.Drawing.Size(54, 20)
        Me.c_fo.TabIndex = 51
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(190, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(408, 12)
        Me.Label5.TabIndex = 53
        Me.Label5.Text = "(valore massimo del fattore di amplificazione dello spettro di accelerazione oriz" & _
            "zontale (3.2))"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(190, 95)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(408, 12)
        Me.Label6.TabIndex = 56
        Me.Label6.Text = "(accelerazione orizzontale massima al sito [m/s^2] (3.2))"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(103, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 14)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "ag ="
        '
        'c_ag
        '
        Me.c_ag.Location = New System.Drawing.Point(133, 91)
        Me.c_ag.Name = "c_ag"
        Me.c_ag.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Uno, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_ag.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.oArr, 2, 6, -2, 0)
        Me.c_ag.Size = New System.Drawing.Size(54, 20)
        Me.c_ag.TabIndex = 54
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.c_kv)
        Me.Panel1.Controls.Add(Me.c_kh)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cb_cattop)
        Me.Panel1.Controls.Add(Me.cb_catsot)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.c_fo)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.c_ag)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(0, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(591, 169)
        Me.Panel1.TabIndex = 63
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.Location = New System.Drawing.Point(17, 90)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(83, 25)
        Me.Button2.TabIndex = 183
        Me.Button2.Text = "C.S.LL.PP."
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.Location = New System.Drawing.Point(17, 64)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(83, 25)
        Me.Button4.TabIndex = 184
        Me.Button4.Text = "automatico"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Location = New System.Drawing.Point(179, 146)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 14)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "kv ="
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'c_kv
        '
        Me.c_kv.BackColor = System.Drawing.Color.White
        Me.c_kv.Enabled = False
        Me.c_kv.Location = New System.Drawing.Point(225, 143)
        Me.c_kv.Name = "c_kv"
        Me.c_kv.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Uno, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_kv.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.oArr, 2, 6, -2, 0)
        Me.c_kv.Size = New System.Drawing.Size(54, 20)
        Me.c_kv.TabIndex = 59
        '
        'c_kh
        '
        Me.c_kh.BackColor = System.Drawing.Color.White
        Me.c_kh.Enabled = False
        Me.c_kh.Location = New System.Drawing.Point(225, 122)
        Me.c_kh.Name = "c_kh"
        Me.c_kh.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Uno, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_kh.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.oArr, 2, 6, -2, 0)
        Me.c_kh.Size = New System.Drawing.Size(54, 20)
        Me.c_kh.TabIndex = 57
        '
        'Label8
        '
        Me.Label8.Image = CType(resources.GetObject("Label8.Image"), System.Drawing.Image)
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8.Location = New System.Drawing.Point(179, 125)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 14)
        Me.Label8.TabIndex = 58
        Me.Label8.Text = "kh ="
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button3.Location = New System.Drawing.Point(4, 207)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 25)
        Me.Button3.TabIndex = 172
        Me.Button3.UseVisualStyleBackColor = False
        '
        'btn_datiGen_annulla
        '
        Me.btn_datiGen_annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_datiGen_annulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_datiGen_annulla.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_datiGen_annulla.Image = CType(resources.GetObject("btn_datiGen_annulla.Image"), System.Drawing.Image)
        Me.btn_datiGen_annulla.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_datiGen_annulla.Location = New System.Drawing.Point(414, 207)
        Me.btn_datiGen_annulla.Name = "btn_datiGen_annulla"
        Me.btn_datiGen_annulla.Size = New System.Drawing.Size(83, 25)
        Me.btn_datiGen_annulla.TabIndex = 171
        Me.btn_datiGen_annulla.Text = "     Annulla"
        Me.btn_datiGen_annulla.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button1.Location = New System.Drawing.Point(503, 207)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(83, 25)
        Me.Button1.TabIndex = 173
        Me.Button1.Text = "      Conferma"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Cb_sisma_si
        '
        Me.Cb_sisma_si.AutoSize = True
        Me.Cb_sisma_si.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cb_sisma_si.Location = New System.Drawing.Point(12, 8)
        Me.Cb_sisma_si.Name = "Cb_sisma_si"
        Me.Cb_sisma_si.Size = New System.Drawing.Size(92, 18)
        Me.Cb_sisma_si.TabIndex = 174
        Me.Cb_sisma_si.Text = "attiva Sisma"
        Me.Cb_sisma_si.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(110, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(191, 14)
        Me.Label12.TabIndex = 175
        Me.Label12.Text = "(Rif.: Decreto Ministeriale 14/01/2008 )"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(29, 217)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 12)
        Me.Label13.TabIndex = 176
        Me.Label13.Text = "(reimposta il default)"
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Location = New System.Drawing.Point(456, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(130, 76)
        Me.Panel2.TabIndex = 63
        '
        'Sisma
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(590, 233)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Cb_sisma_si)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.btn_datiGen_annulla)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sisma"
        Me.ShowInTaskbar = False
        Me.Text = "Sisma - Metodo NTC 08 per il calcolo della forza sismica"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cb_cattop As System.Windows.Forms.ComboBox
    Friend WithEvents cb_catsot As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents c_fo As MideVan.CtrNumero
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents c_ag As MideVan.CtrNumero
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents btn_datiGen_annulla As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Cb_sisma_si As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents c_kv As MideVan.CtrNumero
    Friend WithEvents c_kh As MideVan.CtrNumero
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SPTgen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SPTgen))
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.err_prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CheckCorrezione = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_rapenergia = New System.Windows.Forms.TextBox()
        Me.num_diametro = New MideVan.CtrNumero()
        Me.num_peso = New MideVan.CtrNumero()
        Me.num_altezza = New MideVan.CtrNumero()
        Me.num_penetraz = New MideVan.CtrNumero()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dd_campionatore = New System.Windows.Forms.ComboBox()
        Me.num_lungaste = New MideVan.CtrNumero()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Correzioni = New System.Windows.Forms.Button()
        Me.num_diamperf = New MideVan.CtrNumero()
        CType(Me.err_prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(218, 395)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(90, 26)
        Me.Annulla.TabIndex = 28
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(117, 395)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(90, 26)
        Me.Conferma.TabIndex = 27
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'err_prov
        '
        Me.err_prov.ContainerControl = Me
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 16)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Diametro cono"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 16)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Peso maglio"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 16)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Altezza di caduta"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(141, 16)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Penetrazione maglio"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 182)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(149, 16)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Rapporto energia aste"
        '
        'CheckCorrezione
        '
        Me.CheckCorrezione.AutoSize = True
        Me.CheckCorrezione.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckCorrezione.Location = New System.Drawing.Point(18, 336)
        Me.CheckCorrezione.Name = "CheckCorrezione"
        Me.CheckCorrezione.Size = New System.Drawing.Size(144, 20)
        Me.CheckCorrezione.TabIndex = 41
        Me.CheckCorrezione.Text = "Correzioni n. colpi"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 220)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(151, 16)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Diametro perforazione"
        '
        'txt_rapenergia
        '
        Me.txt_rapenergia.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_rapenergia.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_rapenergia.Location = New System.Drawing.Point(176, 183)
        Me.txt_rapenergia.Name = "txt_rapenergia"
        Me.txt_rapenergia.Size = New System.Drawing.Size(90, 23)
        Me.txt_rapenergia.TabIndex = 40
        '
        'num_diametro
        '
        Me.num_diametro.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_diametro.Location = New System.Drawing.Point(176, 31)
        Me.num_diametro.Name = "num_diametro"
        Me.num_diametro.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Standard, 1.0R)
        Me.num_diametro.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1)
        Me.num_diametro.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Evento
        Me.num_diametro.Size = New System.Drawing.Size(90, 21)
        Me.num_diametro.TabIndex = 55
        '
        'num_peso
        '
        Me.num_peso.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_peso.Location = New System.Drawing.Point(176, 69)
        Me.num_peso.Name = "num_peso"
        Me.num_peso.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Massa, MideVan.UMis.TipoDimensione.Standard, 1.0R)
        Me.num_peso.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1)
        Me.num_peso.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Evento
        Me.num_peso.Size = New System.Drawing.Size(90, 21)
        Me.num_peso.TabIndex = 56
        '
        'num_altezza
        '
        Me.num_altezza.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_altezza.Location = New System.Drawing.Point(176, 107)
        Me.num_altezza.Name = "num_altezza"
        Me.num_altezza.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Standard, 1.0R)
        Me.num_altezza.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1)
        Me.num_altezza.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Evento
        Me.num_altezza.Size = New System.Drawing.Size(90, 21)
        Me.num_altezza.TabIndex = 57
        '
        'num_penetraz
        '
        Me.num_penetraz.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_penetraz.Location = New System.Drawing.Point(176, 145)
        Me.num_penetraz.Name = "num_penetraz"
        Me.num_penetraz.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Standard, 1.0R)
        Me.num_penetraz.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1)
        Me.num_penetraz.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Evento
        Me.num_penetraz.Size = New System.Drawing.Size(90, 21)
        Me.num_penetraz.TabIndex = 58
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dd_campionatore)
        Me.GroupBox1.Controls.Add(Me.num_lungaste)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Correzioni)
        Me.GroupBox1.Controls.Add(Me.num_diamperf)
        Me.GroupBox1.Controls.Add(Me.num_penetraz)
        Me.GroupBox1.Controls.Add(Me.num_altezza)
        Me.GroupBox1.Controls.Add(Me.num_peso)
        Me.GroupBox1.Controls.Add(Me.num_diametro)
        Me.GroupBox1.Controls.Add(Me.txt_rapenergia)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.CheckCorrezione)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(16, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(292, 380)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Caratteristiche strumento"
        '
        'dd_campionatore
        '
        Me.dd_campionatore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dd_campionatore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dd_campionatore.Location = New System.Drawing.Point(176, 294)
        Me.dd_campionatore.Name = "dd_campionatore"
        Me.dd_campionatore.Size = New System.Drawing.Size(90, 23)
        Me.dd_campionatore.TabIndex = 55
        '
        'num_lungaste
        '
        Me.num_lungaste.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_lungaste.Location = New System.Drawing.Point(176, 258)
        Me.num_lungaste.Name = "num_lungaste"
        Me.num_lungaste.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Standard, 1.0R)
        Me.num_lungaste.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1)
        Me.num_lungaste.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Evento
        Me.num_lungaste.Size = New System.Drawing.Size(90, 21)
        Me.num_lungaste.TabIndex = 64
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(15, 296)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 16)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Tipo di campionatore"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(15, 258)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(108, 16)
        Me.Label8.TabIndex = 61
        Me.Label8.Text = "Lunghezza aste"
        '
        'Correzioni
        '
        Me.Correzioni.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Correzioni.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Correzioni.Image = CType(resources.GetObject("Correzioni.Image"), System.Drawing.Image)
        Me.Correzioni.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Correzioni.Location = New System.Drawing.Point(176, 333)
        Me.Correzioni.Name = "Correzioni"
        Me.Correzioni.Size = New System.Drawing.Size(90, 26)
        Me.Correzioni.TabIndex = 60
        Me.Correzioni.Text = "    Info"
        Me.Correzioni.UseVisualStyleBackColor = False
        '
        'num_diamperf
        '
        Me.num_diamperf.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_diamperf.Location = New System.Drawing.Point(176, 221)
        Me.num_diamperf.Name = "num_diamperf"
        Me.num_diamperf.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Standard, 1.0R)
        Me.num_diamperf.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1)
        Me.num_diamperf.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.Evento
        Me.num_diamperf.Size = New System.Drawing.Size(90, 21)
        Me.num_diamperf.TabIndex = 59
        '
        'SPTgen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(324, 435)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SPTgen"
        Me.ShowInTaskbar = False
        Me.Text = "Prova S.P.T."
        CType(Me.err_prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents num_diamperf As MideVan.CtrNumero
    Friend WithEvents num_penetraz As MideVan.CtrNumero
    Friend WithEvents num_altezza As MideVan.CtrNumero
    Friend WithEvents num_peso As MideVan.CtrNumero
    Friend WithEvents num_diametro As MideVan.CtrNumero
    Friend WithEvents txt_rapenergia As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckCorrezione As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Correzioni As System.Windows.Forms.Button
    Friend WithEvents num_lungaste As MideVan.CtrNumero
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dd_campionatore As System.Windows.Forms.ComboBox
    Friend WithEvents err_prov As System.Windows.Forms.ErrorProvider
End Class

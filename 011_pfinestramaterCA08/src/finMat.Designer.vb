<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class finMat
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.copiaCls_c = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SammClsTA_c = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TauB_c = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TauC1_c = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TauC0_c = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cmin_c = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.WdQP_c = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.WdFrequente_c = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.WdRara_c = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.fbdese_c = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.SammClsQp_c = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.SammClsRara_c = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.fbtd_c = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.fbd_c = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.fbk_c = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Ecm_c = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.fcfm_c = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.fctd_c = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.fctk_c = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.fctm_c = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.fcm_c = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.fcd_c = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Alfacc_c = New System.Windows.Forms.TextBox()
        Me.gammac_c = New System.Windows.Forms.TextBox()
        Me.Ecu_c = New System.Windows.Forms.TextBox()
        Me.Ec2_c = New System.Windows.Forms.TextBox()
        Me.fck_c = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Rck_c = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Descr_c = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.classe_c = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.copiaAcc_c = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.attenz_c = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.fud_c = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Epsyd_c = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.klimiti_c = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.SammAccTA_c = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.omog_c = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.SammAccRara_c = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Epsud_c = New System.Windows.Forms.TextBox()
        Me.Es_c = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.ftd_c = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.fyd_c = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.gammas_c = New System.Windows.Forms.TextBox()
        Me.kacc_c = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Euk_c = New System.Windows.Forms.TextBox()
        Me.ftk_c = New System.Windows.Forms.TextBox()
        Me.fyk_c = New System.Windows.Forms.TextBox()
        Me.DescrAcc_c = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TipoAcciaio_c = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.alfa_c = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.ambiente_c = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.imposDaMatBase_c = New System.Windows.Forms.Button()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.annulla_c = New System.Windows.Forms.Button()
        Me.ok_c = New System.Windows.Forms.Button()
        Me.SalvaCus_c = New System.Windows.Forms.CheckBox()
        Me.SalvaLav_c = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.copiaCls_c)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label62)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label61)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label60)
        Me.Panel1.Controls.Add(Me.Label59)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.SammClsTA_c)
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.TauB_c)
        Me.Panel1.Controls.Add(Me.Label36)
        Me.Panel1.Controls.Add(Me.TauC1_c)
        Me.Panel1.Controls.Add(Me.Label37)
        Me.Panel1.Controls.Add(Me.TauC0_c)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.cmin_c)
        Me.Panel1.Controls.Add(Me.Label34)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.Label32)
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Controls.Add(Me.WdQP_c)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.WdFrequente_c)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.WdRara_c)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.fbdese_c)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.SammClsQp_c)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.SammClsRara_c)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.fbtd_c)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.fbd_c)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.fbk_c)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Ecm_c)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.fcfm_c)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.fctd_c)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.fctk_c)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.fctm_c)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.fcm_c)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.fcd_c)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Alfacc_c)
        Me.Panel1.Controls.Add(Me.gammac_c)
        Me.Panel1.Controls.Add(Me.Ecu_c)
        Me.Panel1.Controls.Add(Me.Ec2_c)
        Me.Panel1.Controls.Add(Me.fck_c)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Rck_c)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Descr_c)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.classe_c)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(432, 506)
        Me.Panel1.TabIndex = 0
        '
        'copiaCls_c
        '
        Me.copiaCls_c.Location = New System.Drawing.Point(220, 18)
        Me.copiaCls_c.Name = "copiaCls_c"
        Me.copiaCls_c.Size = New System.Drawing.Size(54, 24)
        Me.copiaCls_c.TabIndex = 84
        Me.copiaCls_c.Text = "COPIA"
        Me.copiaCls_c.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(29, 184)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(19, 13)
        Me.Label12.TabIndex = 71
        Me.Label12.Text = "cc"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label62.Location = New System.Drawing.Point(16, 176)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(20, 20)
        Me.Label62.TabIndex = 70
        Me.Label62.Text = "a"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(29, 159)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(13, 13)
        Me.Label13.TabIndex = 69
        Me.Label13.Text = "c"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label61.Location = New System.Drawing.Point(16, 151)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(16, 20)
        Me.Label61.TabIndex = 68
        Me.Label61.Text = "g"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(27, 138)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(19, 13)
        Me.Label14.TabIndex = 67
        Me.Label14.Text = "cu"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label60.Location = New System.Drawing.Point(16, 130)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(17, 20)
        Me.Label60.TabIndex = 66
        Me.Label60.Text = "e"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(27, 117)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(19, 13)
        Me.Label59.TabIndex = 65
        Me.Label59.Text = "c2"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 109)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 20)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "e"
        '
        'SammClsTA_c
        '
        Me.SammClsTA_c.Location = New System.Drawing.Point(221, 434)
        Me.SammClsTA_c.Name = "SammClsTA_c"
        Me.SammClsTA_c.ReadOnly = True
        Me.SammClsTA_c.Size = New System.Drawing.Size(40, 20)
        Me.SammClsTA_c.TabIndex = 64
        Me.ToolTip1.SetToolTip(Me.SammClsTA_c, "Tensione ammissibile [DM92 3.1.3]")
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(177, 437)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(36, 13)
        Me.Label39.TabIndex = 63
        Me.Label39.Text = "Samm"
        '
        'TauB_c
        '
        Me.TauB_c.Location = New System.Drawing.Point(360, 476)
        Me.TauB_c.Name = "TauB_c"
        Me.TauB_c.ReadOnly = True
        Me.TauB_c.Size = New System.Drawing.Size(40, 20)
        Me.TauB_c.TabIndex = 62
        Me.ToolTip1.SetToolTip(Me.TauB_c, "Tensione ammissibile [DM92 3.1.3]")
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(285, 479)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(33, 13)
        Me.Label36.TabIndex = 61
        Me.Label36.Text = "TauB"
        '
        'TauC1_c
        '
        Me.TauC1_c.Location = New System.Drawing.Point(360, 455)
        Me.TauC1_c.Name = "TauC1_c"
        Me.TauC1_c.ReadOnly = True
        Me.TauC1_c.Size = New System.Drawing.Size(40, 20)
        Me.TauC1_c.TabIndex = 60
        Me.ToolTip1.SetToolTip(Me.TauC1_c, "Tensione ammissibile [DM92 3.1.3]")
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(285, 458)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(39, 13)
        Me.Label37.TabIndex = 59
        Me.Label37.Text = "TauC1"
        '
        'TauC0_c
        '
        Me.TauC0_c.Location = New System.Drawing.Point(360, 434)
        Me.TauC0_c.Name = "TauC0_c"
        Me.TauC0_c.ReadOnly = True
        Me.TauC0_c.Size = New System.Drawing.Size(40, 20)
        Me.TauC0_c.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.TauC0_c, "Tensione ammissibile [DM92 3.1.3]")
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(285, 437)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(39, 13)
        Me.Label38.TabIndex = 57
        Me.Label38.Text = "TauC0"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(16, 420)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(127, 13)
        Me.Label35.TabIndex = 56
        Me.Label35.Text = "Tensioni ammissibili (TA) :"
        '
        'cmin_c
        '
        Me.cmin_c.BackColor = System.Drawing.Color.Red
        Me.cmin_c.Location = New System.Drawing.Point(360, 324)
        Me.cmin_c.Name = "cmin_c"
        Me.cmin_c.Size = New System.Drawing.Size(40, 20)
        Me.cmin_c.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.cmin_c, "c/cmin [Circ. 15/10/96 B.6.2]")
        Me.cmin_c.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(285, 327)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(43, 13)
        Me.Label34.TabIndex = 54
        Me.Label34.Text = "c/c min"
        Me.Label34.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(401, 390)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(29, 13)
        Me.Label31.TabIndex = 53
        Me.Label31.Text = "[mm]"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(401, 369)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(29, 13)
        Me.Label32.TabIndex = 52
        Me.Label32.Text = "[mm]"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(401, 348)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(29, 13)
        Me.Label33.TabIndex = 51
        Me.Label33.Text = "[mm]"
        '
        'WdQP_c
        '
        Me.WdQP_c.Location = New System.Drawing.Point(360, 387)
        Me.WdQP_c.Name = "WdQP_c"
        Me.WdQP_c.ReadOnly = True
        Me.WdQP_c.Size = New System.Drawing.Size(40, 20)
        Me.WdQP_c.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.WdQP_c, "Apertura fessure [4.1.2.2.4.5]")
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(285, 390)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(70, 13)
        Me.Label28.TabIndex = 49
        Me.Label28.Text = "Wd max Q.P."
        '
        'WdFrequente_c
        '
        Me.WdFrequente_c.Location = New System.Drawing.Point(360, 366)
        Me.WdFrequente_c.Name = "WdFrequente_c"
        Me.WdFrequente_c.ReadOnly = True
        Me.WdFrequente_c.Size = New System.Drawing.Size(40, 20)
        Me.WdFrequente_c.TabIndex = 48
        Me.ToolTip1.SetToolTip(Me.WdFrequente_c, "Apertura fessure [4.1.2.2.4.5]")
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(285, 369)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(73, 13)
        Me.Label29.TabIndex = 47
        Me.Label29.Text = "Wd max Freq."
        '
        'WdRara_c
        '
        Me.WdRara_c.Location = New System.Drawing.Point(360, 345)
        Me.WdRara_c.Name = "WdRara_c"
        Me.WdRara_c.ReadOnly = True
        Me.WdRara_c.Size = New System.Drawing.Size(40, 20)
        Me.WdRara_c.TabIndex = 46
        Me.WdRara_c.Text = "-----"
        Me.WdRara_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.WdRara_c, "Apertura fessure [4.1.2.2.4.5]")
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(285, 348)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(72, 13)
        Me.Label30.TabIndex = 45
        Me.Label30.Text = "Wd max Rare"
        '
        'fbdese_c
        '
        Me.fbdese_c.Location = New System.Drawing.Point(221, 387)
        Me.fbdese_c.Name = "fbdese_c"
        Me.fbdese_c.ReadOnly = True
        Me.fbdese_c.Size = New System.Drawing.Size(40, 20)
        Me.fbdese_c.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.fbdese_c, "Resistenza di calcolo di aderenza in zona tesa [4.1.2.1.1.4]")
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(147, 390)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(72, 13)
        Me.Label25.TabIndex = 43
        Me.Label25.Text = "fbd (esercizio)"
        '
        'SammClsQp_c
        '
        Me.SammClsQp_c.Location = New System.Drawing.Point(221, 366)
        Me.SammClsQp_c.Name = "SammClsQp_c"
        Me.SammClsQp_c.ReadOnly = True
        Me.SammClsQp_c.Size = New System.Drawing.Size(40, 20)
        Me.SammClsQp_c.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.SammClsQp_c, "Tensione massima di compressione [4.1.2.2.5.1]")
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(147, 369)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(66, 13)
        Me.Label26.TabIndex = 41
        Me.Label26.Text = "Samm (Q.P.)"
        '
        'SammClsRara_c
        '
        Me.SammClsRara_c.Location = New System.Drawing.Point(221, 345)
        Me.SammClsRara_c.Name = "SammClsRara_c"
        Me.SammClsRara_c.ReadOnly = True
        Me.SammClsRara_c.Size = New System.Drawing.Size(40, 20)
        Me.SammClsRara_c.TabIndex = 40
        Me.SammClsRara_c.Text = "2600"
        Me.ToolTip1.SetToolTip(Me.SammClsRara_c, "Tensione massima di compressione [4.1.2.2.5.1]")
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(147, 348)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(68, 13)
        Me.Label27.TabIndex = 39
        Me.Label27.Text = "Samm (Rare)"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(251, 264)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(162, 13)
        Me.Label24.TabIndex = 38
        Me.Label24.Text = "Diagramma costitutivo [4.1.2.2.2]"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.MateCLS
        Me.PictureBox1.Location = New System.Drawing.Point(154, 51)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(259, 209)
        Me.PictureBox1.TabIndex = 37
        Me.PictureBox1.TabStop = False
        '
        'fbtd_c
        '
        Me.fbtd_c.Location = New System.Drawing.Point(66, 387)
        Me.fbtd_c.Name = "fbtd_c"
        Me.fbtd_c.ReadOnly = True
        Me.fbtd_c.Size = New System.Drawing.Size(60, 20)
        Me.fbtd_c.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.fbtd_c, "Resistenza di calcolo di aderenza in zona tesa [4.1.2.1.1.4]")
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(16, 390)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(25, 13)
        Me.Label23.TabIndex = 35
        Me.Label23.Text = "fbtd"
        '
        'fbd_c
        '
        Me.fbd_c.Location = New System.Drawing.Point(66, 366)
        Me.fbd_c.Name = "fbd_c"
        Me.fbd_c.ReadOnly = True
        Me.fbd_c.Size = New System.Drawing.Size(60, 20)
        Me.fbd_c.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.fbd_c, "Resistenza di calcolo di aderenza [4.1.2.1.1.4]")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 369)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(22, 13)
        Me.Label15.TabIndex = 33
        Me.Label15.Text = "fbd"
        '
        'fbk_c
        '
        Me.fbk_c.Location = New System.Drawing.Point(66, 345)
        Me.fbk_c.Name = "fbk_c"
        Me.fbk_c.ReadOnly = True
        Me.fbk_c.Size = New System.Drawing.Size(60, 20)
        Me.fbk_c.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.fbk_c, "Resistenza caratteristica di aderenza [4.1.2.1.1.4]")
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(16, 348)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(22, 13)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "fbk"
        '
        'Ecm_c
        '
        Me.Ecm_c.Location = New System.Drawing.Point(66, 324)
        Me.Ecm_c.Name = "Ecm_c"
        Me.Ecm_c.ReadOnly = True
        Me.Ecm_c.Size = New System.Drawing.Size(60, 20)
        Me.Ecm_c.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.Ecm_c, "Modulo di elasticità medio [11.2.10.3]")
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(16, 327)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(28, 13)
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "Ecm"
        '
        'fcfm_c
        '
        Me.fcfm_c.Location = New System.Drawing.Point(66, 303)
        Me.fcfm_c.Name = "fcfm_c"
        Me.fcfm_c.ReadOnly = True
        Me.fcfm_c.Size = New System.Drawing.Size(60, 20)
        Me.fcfm_c.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.fcfm_c, "Resistenza media a trazione per flessione [11.2.10.2]")
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(16, 306)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(27, 13)
        Me.Label18.TabIndex = 27
        Me.Label18.Text = "fcfm"
        '
        'fctd_c
        '
        Me.fctd_c.Location = New System.Drawing.Point(66, 282)
        Me.fctd_c.Name = "fctd_c"
        Me.fctd_c.ReadOnly = True
        Me.fctd_c.Size = New System.Drawing.Size(60, 20)
        Me.fctd_c.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.fctd_c, "Resistenza di calcolo a trazione [4.1.2.1.1.2]")
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(16, 285)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(25, 13)
        Me.Label19.TabIndex = 25
        Me.Label19.Text = "fctd"
        '
        'fctk_c
        '
        Me.fctk_c.Location = New System.Drawing.Point(66, 261)
        Me.fctk_c.Name = "fctk_c"
        Me.fctk_c.ReadOnly = True
        Me.fctk_c.Size = New System.Drawing.Size(60, 20)
        Me.fctk_c.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.fctk_c, "Resistenza caratteristica a trazione [11.2.10.2]")
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(16, 264)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(25, 13)
        Me.Label20.TabIndex = 23
        Me.Label20.Text = "fctk"
        '
        'fctm_c
        '
        Me.fctm_c.Location = New System.Drawing.Point(66, 240)
        Me.fctm_c.Name = "fctm_c"
        Me.fctm_c.ReadOnly = True
        Me.fctm_c.Size = New System.Drawing.Size(60, 20)
        Me.fctm_c.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.fctm_c, "Resistenza media a trazione [11.2.10.2]")
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(16, 243)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(27, 13)
        Me.Label21.TabIndex = 21
        Me.Label21.Text = "fctm"
        '
        'fcm_c
        '
        Me.fcm_c.Location = New System.Drawing.Point(66, 219)
        Me.fcm_c.Name = "fcm_c"
        Me.fcm_c.ReadOnly = True
        Me.fcm_c.Size = New System.Drawing.Size(60, 20)
        Me.fcm_c.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.fcm_c, "Resistenza media a compressione [11.2.10.1]")
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(16, 222)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(24, 13)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "fcm"
        '
        'fcd_c
        '
        Me.fcd_c.Location = New System.Drawing.Point(66, 198)
        Me.fcd_c.Name = "fcd_c"
        Me.fcd_c.ReadOnly = True
        Me.fcd_c.Size = New System.Drawing.Size(60, 20)
        Me.fcd_c.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.fcd_c, "Resistenza di calcolo a compressione [4.1.2.1.1.1]")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 201)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(22, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "fcd"
        '
        'Alfacc_c
        '
        Me.Alfacc_c.Location = New System.Drawing.Point(66, 177)
        Me.Alfacc_c.Name = "Alfacc_c"
        Me.Alfacc_c.Size = New System.Drawing.Size(60, 20)
        Me.Alfacc_c.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.Alfacc_c, "Coefficiente per carichi di lunga durata [4.1.2.1.1.1]")
        '
        'gammac_c
        '
        Me.gammac_c.Location = New System.Drawing.Point(66, 156)
        Me.gammac_c.Name = "gammac_c"
        Me.gammac_c.Size = New System.Drawing.Size(60, 20)
        Me.gammac_c.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.gammac_c, "Coefficiente di sicurezza [4.1.2.1.1.1]")
        '
        'Ecu_c
        '
        Me.Ecu_c.Location = New System.Drawing.Point(66, 135)
        Me.Ecu_c.Name = "Ecu_c"
        Me.Ecu_c.Size = New System.Drawing.Size(60, 20)
        Me.Ecu_c.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.Ecu_c, "Deformazione ultima [4.1.2.1.2.2]")
        '
        'Ec2_c
        '
        Me.Ec2_c.Location = New System.Drawing.Point(66, 114)
        Me.Ec2_c.Name = "Ec2_c"
        Me.Ec2_c.Size = New System.Drawing.Size(60, 20)
        Me.Ec2_c.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.Ec2_c, "Deformazione di perfetta plasticizzazione [4.1.2.1.2.2]")
        '
        'fck_c
        '
        Me.fck_c.Location = New System.Drawing.Point(66, 93)
        Me.fck_c.Name = "fck_c"
        Me.fck_c.Size = New System.Drawing.Size(60, 20)
        Me.fck_c.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.fck_c, "Resistenza caratteristica cilindrica a compressione [11.2.10.1]")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "fck"
        '
        'Rck_c
        '
        Me.Rck_c.Location = New System.Drawing.Point(66, 72)
        Me.Rck_c.Name = "Rck_c"
        Me.Rck_c.ReadOnly = True
        Me.Rck_c.Size = New System.Drawing.Size(60, 20)
        Me.Rck_c.TabIndex = 6
        Me.Rck_c.Text = "1250.25"
        Me.ToolTip1.SetToolTip(Me.Rck_c, "Resistenza caratteristica cubica a compressione ")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Rck"
        '
        'Descr_c
        '
        Me.Descr_c.Location = New System.Drawing.Point(66, 51)
        Me.Descr_c.Name = "Descr_c"
        Me.Descr_c.Size = New System.Drawing.Size(60, 20)
        Me.Descr_c.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Descr_c, "Descrizione")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Descr."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(47, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Classe :"
        '
        'classe_c
        '
        Me.classe_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.classe_c.FormattingEnabled = True
        Me.classe_c.Location = New System.Drawing.Point(94, 18)
        Me.classe_c.Name = "classe_c"
        Me.classe_c.Size = New System.Drawing.Size(119, 21)
        Me.classe_c.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "CLS"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.copiaAcc_c)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.attenz_c)
        Me.Panel2.Controls.Add(Me.Label51)
        Me.Panel2.Controls.Add(Me.Label68)
        Me.Panel2.Controls.Add(Me.fud_c)
        Me.Panel2.Controls.Add(Me.Label67)
        Me.Panel2.Controls.Add(Me.Epsyd_c)
        Me.Panel2.Controls.Add(Me.Label41)
        Me.Panel2.Controls.Add(Me.klimiti_c)
        Me.Panel2.Controls.Add(Me.Label42)
        Me.Panel2.Controls.Add(Me.Label65)
        Me.Panel2.Controls.Add(Me.Label66)
        Me.Panel2.Controls.Add(Me.Label46)
        Me.Panel2.Controls.Add(Me.Label64)
        Me.Panel2.Controls.Add(Me.Label50)
        Me.Panel2.Controls.Add(Me.Label63)
        Me.Panel2.Controls.Add(Me.SammAccTA_c)
        Me.Panel2.Controls.Add(Me.Label49)
        Me.Panel2.Controls.Add(Me.omog_c)
        Me.Panel2.Controls.Add(Me.Label53)
        Me.Panel2.Controls.Add(Me.SammAccRara_c)
        Me.Panel2.Controls.Add(Me.Label55)
        Me.Panel2.Controls.Add(Me.Label47)
        Me.Panel2.Controls.Add(Me.Epsud_c)
        Me.Panel2.Controls.Add(Me.Es_c)
        Me.Panel2.Controls.Add(Me.Label43)
        Me.Panel2.Controls.Add(Me.ftd_c)
        Me.Panel2.Controls.Add(Me.Label44)
        Me.Panel2.Controls.Add(Me.fyd_c)
        Me.Panel2.Controls.Add(Me.Label45)
        Me.Panel2.Controls.Add(Me.gammas_c)
        Me.Panel2.Controls.Add(Me.kacc_c)
        Me.Panel2.Controls.Add(Me.Label48)
        Me.Panel2.Controls.Add(Me.Euk_c)
        Me.Panel2.Controls.Add(Me.ftk_c)
        Me.Panel2.Controls.Add(Me.fyk_c)
        Me.Panel2.Controls.Add(Me.DescrAcc_c)
        Me.Panel2.Controls.Add(Me.Label54)
        Me.Panel2.Controls.Add(Me.Label40)
        Me.Panel2.Controls.Add(Me.TipoAcciaio_c)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(436, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(480, 421)
        Me.Panel2.TabIndex = 1
        '
        'copiaAcc_c
        '
        Me.copiaAcc_c.Location = New System.Drawing.Point(206, 18)
        Me.copiaAcc_c.Name = "copiaAcc_c"
        Me.copiaAcc_c.Size = New System.Drawing.Size(54, 24)
        Me.copiaAcc_c.TabIndex = 83
        Me.copiaAcc_c.Text = "COPIA"
        Me.copiaAcc_c.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.MateAcc1
        Me.PictureBox2.Location = New System.Drawing.Point(214, 48)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(250, 210)
        Me.PictureBox2.TabIndex = 59
        Me.PictureBox2.TabStop = False
        '
        'attenz_c
        '
        Me.attenz_c.Location = New System.Drawing.Point(262, 4)
        Me.attenz_c.Name = "attenz_c"
        Me.attenz_c.Size = New System.Drawing.Size(200, 46)
        Me.attenz_c.TabIndex = 82
        Me.attenz_c.Text = "E’ vietato l’impiego di acciaio B450A in elementi strutturali soggetti all’azione " & _
            "sismica."
        Me.attenz_c.Visible = False
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(124, 80)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(21, 13)
        Me.Label51.TabIndex = 81
        Me.Label51.Text = "fyk"
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(108, 220)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(41, 13)
        Me.Label68.TabIndex = 80
        Me.Label68.Text = "-->  ftk"
        '
        'fud_c
        '
        Me.fud_c.Location = New System.Drawing.Point(152, 180)
        Me.fud_c.Name = "fud_c"
        Me.fud_c.ReadOnly = True
        Me.fud_c.Size = New System.Drawing.Size(50, 20)
        Me.fud_c.TabIndex = 79
        Me.ToolTip1.SetToolTip(Me.fud_c, "Resistenza di calcolo a snervamento [4.1.2.1.1.3]")
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(108, 182)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(40, 13)
        Me.Label67.TabIndex = 78
        Me.Label67.Text = "-->  fud"
        '
        'Epsyd_c
        '
        Me.Epsyd_c.Location = New System.Drawing.Point(42, 152)
        Me.Epsyd_c.Name = "Epsyd_c"
        Me.Epsyd_c.ReadOnly = True
        Me.Epsyd_c.Size = New System.Drawing.Size(50, 20)
        Me.Epsyd_c.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.Epsyd_c, "Deformazione a snervamento di calcolo [4.1.2.1.2.3]")
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(19, 158)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(18, 13)
        Me.Label41.TabIndex = 75
        Me.Label41.Text = "yd"
        '
        'klimiti_c
        '
        Me.klimiti_c.Location = New System.Drawing.Point(92, 110)
        Me.klimiti_c.Name = "klimiti_c"
        Me.klimiti_c.Size = New System.Drawing.Size(110, 13)
        Me.klimiti_c.TabIndex = 77
        Me.klimiti_c.Text = "Descr."
        Me.klimiti_c.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label42.Location = New System.Drawing.Point(8, 150)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(17, 20)
        Me.Label42.TabIndex = 74
        Me.Label42.Text = "e"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(19, 188)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(19, 13)
        Me.Label65.TabIndex = 73
        Me.Label65.Text = "ud"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label66.Location = New System.Drawing.Point(8, 180)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(17, 20)
        Me.Label66.TabIndex = 72
        Me.Label66.Text = "e"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(24, 132)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(12, 13)
        Me.Label46.TabIndex = 71
        Me.Label46.Text = "s"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label64.Location = New System.Drawing.Point(11, 124)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(16, 20)
        Me.Label64.TabIndex = 70
        Me.Label64.Text = "g"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(20, 232)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(19, 13)
        Me.Label50.TabIndex = 68
        Me.Label50.Text = "uk"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label63.Location = New System.Drawing.Point(9, 224)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(17, 20)
        Me.Label63.TabIndex = 67
        Me.Label63.Text = "e"
        '
        'SammAccTA_c
        '
        Me.SammAccTA_c.Location = New System.Drawing.Point(402, 357)
        Me.SammAccTA_c.Name = "SammAccTA_c"
        Me.SammAccTA_c.ReadOnly = True
        Me.SammAccTA_c.Size = New System.Drawing.Size(60, 20)
        Me.SammAccTA_c.TabIndex = 66
        Me.ToolTip1.SetToolTip(Me.SammAccTA_c, "Tensione ammissibile [DM92 3.1.6]")
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(337, 360)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(59, 13)
        Me.Label49.TabIndex = 65
        Me.Label49.Text = "Samm (TA)"
        '
        'omog_c
        '
        Me.omog_c.Location = New System.Drawing.Point(402, 323)
        Me.omog_c.Name = "omog_c"
        Me.omog_c.Size = New System.Drawing.Size(60, 20)
        Me.omog_c.TabIndex = 64
        Me.ToolTip1.SetToolTip(Me.omog_c, "Coeffic. di omogeneizzazione - Esercizio e TA - [C.4.1.2.2.5]")
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(275, 326)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(121, 13)
        Me.Label53.TabIndex = 63
        Me.Label53.Text = "Coeff. omogeinizzazione"
        '
        'SammAccRara_c
        '
        Me.SammAccRara_c.Location = New System.Drawing.Point(402, 302)
        Me.SammAccRara_c.Name = "SammAccRara_c"
        Me.SammAccRara_c.ReadOnly = True
        Me.SammAccRara_c.Size = New System.Drawing.Size(60, 20)
        Me.SammAccRara_c.TabIndex = 62
        Me.ToolTip1.SetToolTip(Me.SammAccRara_c, "Tensione massima [4.1.2.2.5.2]")
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(328, 305)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(68, 13)
        Me.Label55.TabIndex = 61
        Me.Label55.Text = "Samm (Rare)"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(262, 264)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(162, 13)
        Me.Label47.TabIndex = 60
        Me.Label47.Text = "Diagramma costitutivo [4.1.2.2.2]"
        '
        'Epsud_c
        '
        Me.Epsud_c.Location = New System.Drawing.Point(42, 180)
        Me.Epsud_c.Name = "Epsud_c"
        Me.Epsud_c.ReadOnly = True
        Me.Epsud_c.Size = New System.Drawing.Size(50, 20)
        Me.Epsud_c.TabIndex = 56
        Me.ToolTip1.SetToolTip(Me.Epsud_c, "Deformazione ultima di calcolo [4.1.2.1.2.3]")
        '
        'Es_c
        '
        Me.Es_c.Location = New System.Drawing.Point(42, 78)
        Me.Es_c.Name = "Es_c"
        Me.Es_c.Size = New System.Drawing.Size(50, 20)
        Me.Es_c.TabIndex = 54
        Me.ToolTip1.SetToolTip(Me.Es_c, "Modulo elastico normale")
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(14, 82)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(19, 13)
        Me.Label43.TabIndex = 53
        Me.Label43.Text = "Es"
        '
        'ftd_c
        '
        Me.ftd_c.Location = New System.Drawing.Point(152, 238)
        Me.ftd_c.Name = "ftd_c"
        Me.ftd_c.ReadOnly = True
        Me.ftd_c.Size = New System.Drawing.Size(50, 20)
        Me.ftd_c.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.ftd_c, "Resistenza di calcolo a snervamento [4.1.2.1.1.3]")
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(108, 242)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(41, 13)
        Me.Label44.TabIndex = 51
        Me.Label44.Text = "-->  ftd"
        '
        'fyd_c
        '
        Me.fyd_c.Location = New System.Drawing.Point(152, 152)
        Me.fyd_c.Name = "fyd_c"
        Me.fyd_c.ReadOnly = True
        Me.fyd_c.Size = New System.Drawing.Size(50, 20)
        Me.fyd_c.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.fyd_c, "Resistenza di calcolo a snervamento [4.1.2.1.1.3]")
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(108, 154)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(39, 13)
        Me.Label45.TabIndex = 49
        Me.Label45.Text = "-->  fyd"
        '
        'gammas_c
        '
        Me.gammas_c.Location = New System.Drawing.Point(42, 124)
        Me.gammas_c.Name = "gammas_c"
        Me.gammas_c.Size = New System.Drawing.Size(50, 20)
        Me.gammas_c.TabIndex = 48
        Me.ToolTip1.SetToolTip(Me.gammas_c, "Coefficiente di sicurezza [4.1.2.1.1.3]")
        '
        'kacc_c
        '
        Me.kacc_c.Location = New System.Drawing.Point(152, 124)
        Me.kacc_c.Name = "kacc_c"
        Me.kacc_c.Size = New System.Drawing.Size(50, 20)
        Me.kacc_c.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.kacc_c, "Rapporto tra resistenza di rottura e resistenza a snervamento [11.3.2.1]")
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(126, 126)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(13, 13)
        Me.Label48.TabIndex = 43
        Me.Label48.Text = "k"
        '
        'Euk_c
        '
        Me.Euk_c.Location = New System.Drawing.Point(42, 226)
        Me.Euk_c.Name = "Euk_c"
        Me.Euk_c.Size = New System.Drawing.Size(50, 20)
        Me.Euk_c.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.Euk_c, "Deformazione ultima caratteristica [11.3.2.1]")
        '
        'ftk_c
        '
        Me.ftk_c.Location = New System.Drawing.Point(154, 216)
        Me.ftk_c.Name = "ftk_c"
        Me.ftk_c.ReadOnly = True
        Me.ftk_c.Size = New System.Drawing.Size(48, 20)
        Me.ftk_c.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.ftk_c, "Resistenza caratteristica di rottura [11.3.2.1]")
        '
        'fyk_c
        '
        Me.fyk_c.Location = New System.Drawing.Point(152, 76)
        Me.fyk_c.Name = "fyk_c"
        Me.fyk_c.Size = New System.Drawing.Size(50, 20)
        Me.fyk_c.TabIndex = 36
        Me.fyk_c.Text = "4500"
        Me.ToolTip1.SetToolTip(Me.fyk_c, "Resistenza caratteristica di snervamento [11.3.2.1]")
        '
        'DescrAcc_c
        '
        Me.DescrAcc_c.Location = New System.Drawing.Point(150, 50)
        Me.DescrAcc_c.Name = "DescrAcc_c"
        Me.DescrAcc_c.Size = New System.Drawing.Size(52, 20)
        Me.DescrAcc_c.TabIndex = 32
        Me.DescrAcc_c.Text = "Descrizione"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(102, 54)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(38, 13)
        Me.Label54.TabIndex = 31
        Me.Label54.Text = "Descr."
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(47, 21)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(34, 13)
        Me.Label40.TabIndex = 4
        Me.Label40.Text = "Tipo :"
        '
        'TipoAcciaio_c
        '
        Me.TipoAcciaio_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TipoAcciaio_c.FormattingEnabled = True
        Me.TipoAcciaio_c.Location = New System.Drawing.Point(84, 18)
        Me.TipoAcciaio_c.Name = "TipoAcciaio_c"
        Me.TipoAcciaio_c.Size = New System.Drawing.Size(119, 21)
        Me.TipoAcciaio_c.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ACCIAIO"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.alfa_c)
        Me.Panel3.Controls.Add(Me.Label57)
        Me.Panel3.Controls.Add(Me.Label56)
        Me.Panel3.Controls.Add(Me.ambiente_c)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Location = New System.Drawing.Point(436, 425)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(480, 84)
        Me.Panel3.TabIndex = 2
        '
        'alfa_c
        '
        Me.alfa_c.Location = New System.Drawing.Point(224, 42)
        Me.alfa_c.Name = "alfa_c"
        Me.alfa_c.Size = New System.Drawing.Size(60, 20)
        Me.alfa_c.TabIndex = 58
        Me.alfa_c.Text = "Coefficiente di dilatazione termica  [3.5.7]"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(75, 45)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(119, 13)
        Me.Label57.TabIndex = 57
        Me.Label57.Text = "Coeff. di dilataz. termica"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(75, 18)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(85, 13)
        Me.Label56.TabIndex = 6
        Me.Label56.Text = "Cond. ambientali"
        '
        'ambiente_c
        '
        Me.ambiente_c.FormattingEnabled = True
        Me.ambiente_c.Location = New System.Drawing.Point(165, 15)
        Me.ambiente_c.Name = "ambiente_c"
        Me.ambiente_c.Size = New System.Drawing.Size(119, 21)
        Me.ambiente_c.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.ambiente_c, "Condizioni ambientali [4.1.2.2.4.5]")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "GENERALI"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.imposDaMatBase_c)
        Me.Panel4.Controls.Add(Me.Label58)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Location = New System.Drawing.Point(3, 515)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(432, 69)
        Me.Panel4.TabIndex = 3
        '
        'imposDaMatBase_c
        '
        Me.imposDaMatBase_c.Location = New System.Drawing.Point(238, 34)
        Me.imposDaMatBase_c.Name = "imposDaMatBase_c"
        Me.imposDaMatBase_c.Size = New System.Drawing.Size(184, 24)
        Me.imposDaMatBase_c.TabIndex = 33
        Me.imposDaMatBase_c.Text = "IMPOSTA DA MATERIALI-BASE"
        Me.imposDaMatBase_c.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(3, 18)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(256, 13)
        Me.Label58.TabIndex = 32
        Me.Label58.Text = "Unita' di misura (se non specificate) : daN; daN/cm2."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "IMPOSTAZIONI"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.annulla_c)
        Me.Panel5.Controls.Add(Me.ok_c)
        Me.Panel5.Controls.Add(Me.SalvaCus_c)
        Me.Panel5.Controls.Add(Me.SalvaLav_c)
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Location = New System.Drawing.Point(436, 515)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(480, 69)
        Me.Panel5.TabIndex = 4
        '
        'annulla_c
        '
        Me.annulla_c.Location = New System.Drawing.Point(392, 24)
        Me.annulla_c.Name = "annulla_c"
        Me.annulla_c.Size = New System.Drawing.Size(76, 32)
        Me.annulla_c.TabIndex = 6
        Me.annulla_c.Text = "ANNULLA"
        Me.annulla_c.UseVisualStyleBackColor = True
        '
        'ok_c
        '
        Me.ok_c.Location = New System.Drawing.Point(310, 24)
        Me.ok_c.Name = "ok_c"
        Me.ok_c.Size = New System.Drawing.Size(76, 32)
        Me.ok_c.TabIndex = 5
        Me.ok_c.Text = "OK"
        Me.ok_c.UseVisualStyleBackColor = True
        '
        'SalvaCus_c
        '
        Me.SalvaCus_c.AutoSize = True
        Me.SalvaCus_c.Location = New System.Drawing.Point(22, 41)
        Me.SalvaCus_c.Name = "SalvaCus_c"
        Me.SalvaCus_c.Size = New System.Drawing.Size(181, 17)
        Me.SalvaCus_c.TabIndex = 4
        Me.SalvaCus_c.Text = "Salva in custom per i nuovi lavori"
        Me.SalvaCus_c.UseVisualStyleBackColor = True
        '
        'SalvaLav_c
        '
        Me.SalvaLav_c.AutoSize = True
        Me.SalvaLav_c.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SalvaLav_c.Location = New System.Drawing.Point(21, 19)
        Me.SalvaLav_c.Name = "SalvaLav_c"
        Me.SalvaLav_c.Size = New System.Drawing.Size(215, 17)
        Me.SalvaLav_c.TabIndex = 3
        Me.SalvaLav_c.Text = "Salva per i nuovi pilastri di questo lavoro"
        Me.SalvaLav_c.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "SALVATAGGIO"
        '
        'finMat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "finMat"
        Me.Size = New System.Drawing.Size(918, 587)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Descr_c As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents classe_c As System.Windows.Forms.ComboBox
    Friend WithEvents fbtd_c As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents fbd_c As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents fbk_c As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Ecm_c As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents fcfm_c As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents fctd_c As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents fctk_c As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents fctm_c As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents fcm_c As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents fcd_c As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Alfacc_c As System.Windows.Forms.TextBox
    Friend WithEvents gammac_c As System.Windows.Forms.TextBox
    Friend WithEvents Ecu_c As System.Windows.Forms.TextBox
    Friend WithEvents Ec2_c As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents fck_c As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Rck_c As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents cmin_c As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents WdQP_c As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents WdFrequente_c As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents WdRara_c As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents fbdese_c As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents SammClsQp_c As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents SammClsRara_c As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents SammClsTA_c As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TauB_c As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TauC1_c As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TauC0_c As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Epsyd_c As System.Windows.Forms.TextBox
    Friend WithEvents Epsud_c As System.Windows.Forms.TextBox
    Friend WithEvents Es_c As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents ftd_c As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents fyd_c As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents gammas_c As System.Windows.Forms.TextBox
    Friend WithEvents kacc_c As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Euk_c As System.Windows.Forms.TextBox
    Friend WithEvents ftk_c As System.Windows.Forms.TextBox
    Friend WithEvents fyk_c As System.Windows.Forms.TextBox
    Friend WithEvents DescrAcc_c As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TipoAcciaio_c As System.Windows.Forms.ComboBox
    Friend WithEvents SammAccTA_c As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents omog_c As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents SammAccRara_c As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents alfa_c As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents ambiente_c As System.Windows.Forms.ComboBox
    Friend WithEvents imposDaMatBase_c As System.Windows.Forms.Button
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents annulla_c As System.Windows.Forms.Button
    Friend WithEvents ok_c As System.Windows.Forms.Button
    Friend WithEvents SalvaCus_c As System.Windows.Forms.CheckBox
    Friend WithEvents SalvaLav_c As System.Windows.Forms.CheckBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents klimiti_c As System.Windows.Forms.Label
    Friend WithEvents fud_c As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents attenz_c As System.Windows.Forms.Label
    Friend WithEvents copiaCls_c As System.Windows.Forms.Button
    Friend WithEvents copiaAcc_c As System.Windows.Forms.Button

End Class

Imports MideVan.CtrGriStringhe
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CasiCaricoAuto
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CasiCaricoAuto))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn_casi_annulla = New System.Windows.Forms.Button()
        Me.btn_casi_conf = New System.Windows.Forms.Button()
        Me.btn_casi_reset = New System.Windows.Forms.Button()
        Me.gb_casiImp = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.rb_coeff_2 = New System.Windows.Forms.RadioButton()
        Me.cb_tamp = New System.Windows.Forms.CheckBox()
        Me.rb_coeff_1 = New System.Windows.Forms.RadioButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.c_dup_T = New MideVan.CtrNumero()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.c_dup_M = New MideVan.CtrNumero()
        Me.c_dup_N = New MideVan.CtrNumero()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.c_duplica_coeff = New MideVan.CtrNumero()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btn_ridim_piu = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btn_ridim_meno = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.bt_cond_elim = New System.Windows.Forms.Button()
        Me.bt_cond_agg = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CtrGri_casiCarico = New MideVan.CtrGriStringhe()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.cb_casi_blocca = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.gb_sollecXtutti = New System.Windows.Forms.GroupBox()
        Me.bt_azzeraCaso = New System.Windows.Forms.Button()
        Me.c_coeff = New MideVan.CtrNumero()
        Me.bt_assegnaSoll = New System.Windows.Forms.Button()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cb_Ty = New System.Windows.Forms.CheckBox()
        Me.cb_Tx = New System.Windows.Forms.CheckBox()
        Me.cb_My = New System.Windows.Forms.CheckBox()
        Me.cb_Mx = New System.Windows.Forms.CheckBox()
        Me.cb_N = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.c_My = New MideVan.CtrNumero()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.c_Tx = New MideVan.CtrNumero()
        Me.c_Mx = New MideVan.CtrNumero()
        Me.c_N = New MideVan.CtrNumero()
        Me.c_Ty = New MideVan.CtrNumero()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.rb_sollTuttiSVR = New System.Windows.Forms.RadioButton()
        Me.lb_caso = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CtrGri_caso = New MideVan.CtrGriStringhe()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.gb_casiImp.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gb_sollecXtutti.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(161, 542)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 25)
        Me.Button1.TabIndex = 19
        Me.Button1.Text = "     Convenz."
        Me.ToolTip1.SetToolTip(Me.Button1, "convenzioni positive di IS Plinti")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btn_casi_annulla
        '
        Me.btn_casi_annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_casi_annulla.Image = CType(resources.GetObject("btn_casi_annulla.Image"), System.Drawing.Image)
        Me.btn_casi_annulla.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_casi_annulla.Location = New System.Drawing.Point(276, 517)
        Me.btn_casi_annulla.Name = "btn_casi_annulla"
        Me.btn_casi_annulla.Size = New System.Drawing.Size(85, 25)
        Me.btn_casi_annulla.TabIndex = 21
        Me.btn_casi_annulla.Text = "      Annulla"
        Me.btn_casi_annulla.UseVisualStyleBackColor = False
        '
        'btn_casi_conf
        '
        Me.btn_casi_conf.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_casi_conf.Image = CType(resources.GetObject("btn_casi_conf.Image"), System.Drawing.Image)
        Me.btn_casi_conf.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btn_casi_conf.Location = New System.Drawing.Point(276, 542)
        Me.btn_casi_conf.Name = "btn_casi_conf"
        Me.btn_casi_conf.Size = New System.Drawing.Size(85, 25)
        Me.btn_casi_conf.TabIndex = 20
        Me.btn_casi_conf.Text = "      Conferma"
        Me.btn_casi_conf.UseVisualStyleBackColor = False
        '
        'btn_casi_reset
        '
        Me.btn_casi_reset.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_casi_reset.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_casi_reset.Image = CType(resources.GetObject("btn_casi_reset.Image"), System.Drawing.Image)
        Me.btn_casi_reset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_casi_reset.Location = New System.Drawing.Point(50, 515)
        Me.btn_casi_reset.Name = "btn_casi_reset"
        Me.btn_casi_reset.Size = New System.Drawing.Size(85, 41)
        Me.btn_casi_reset.TabIndex = 18
        Me.btn_casi_reset.Text = "     Elim. tutti " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     i casi"
        Me.ToolTip1.SetToolTip(Me.btn_casi_reset, "Elimina tutti i casi di carico")
        Me.btn_casi_reset.UseVisualStyleBackColor = False
        '
        'gb_casiImp
        '
        Me.gb_casiImp.BackColor = System.Drawing.Color.Transparent
        Me.gb_casiImp.Controls.Add(Me.Panel4)
        Me.gb_casiImp.Controls.Add(Me.Panel3)
        Me.gb_casiImp.Controls.Add(Me.Panel6)
        Me.gb_casiImp.Controls.Add(Me.rb_coeff_2)
        Me.gb_casiImp.Controls.Add(Me.cb_tamp)
        Me.gb_casiImp.Controls.Add(Me.rb_coeff_1)
        Me.gb_casiImp.Controls.Add(Me.Panel5)
        Me.gb_casiImp.Controls.Add(Me.c_dup_T)
        Me.gb_casiImp.Controls.Add(Me.Label9)
        Me.gb_casiImp.Controls.Add(Me.c_dup_M)
        Me.gb_casiImp.Controls.Add(Me.c_dup_N)
        Me.gb_casiImp.Controls.Add(Me.Button4)
        Me.gb_casiImp.Controls.Add(Me.c_duplica_coeff)
        Me.gb_casiImp.Controls.Add(Me.Label10)
        Me.gb_casiImp.Controls.Add(Me.Label11)
        Me.gb_casiImp.Controls.Add(Me.btn_ridim_piu)
        Me.gb_casiImp.Controls.Add(Me.Label12)
        Me.gb_casiImp.Controls.Add(Me.btn_ridim_meno)
        Me.gb_casiImp.Controls.Add(Me.Label3)
        Me.gb_casiImp.Controls.Add(Me.Label2)
        Me.gb_casiImp.Controls.Add(Me.Button6)
        Me.gb_casiImp.Controls.Add(Me.Button2)
        Me.gb_casiImp.Controls.Add(Me.bt_cond_elim)
        Me.gb_casiImp.Controls.Add(Me.bt_cond_agg)
        Me.gb_casiImp.Controls.Add(Me.Panel2)
        Me.gb_casiImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_casiImp.Location = New System.Drawing.Point(12, 12)
        Me.gb_casiImp.Name = "gb_casiImp"
        Me.gb_casiImp.Size = New System.Drawing.Size(401, 501)
        Me.gb_casiImp.TabIndex = 16
        Me.gb_casiImp.TabStop = False
        Me.gb_casiImp.Text = "Casi di Carico "
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel4.Location = New System.Drawing.Point(222, 405)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(16, 16)
        Me.Panel4.TabIndex = 49
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel3.Location = New System.Drawing.Point(222, 430)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(16, 16)
        Me.Panel3.TabIndex = 48
        '
        'Panel6
        '
        Me.Panel6.BackgroundImage = CType(resources.GetObject("Panel6.BackgroundImage"), System.Drawing.Image)
        Me.Panel6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel6.Location = New System.Drawing.Point(222, 479)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(16, 16)
        Me.Panel6.TabIndex = 47
        '
        'rb_coeff_2
        '
        Me.rb_coeff_2.AutoSize = True
        Me.rb_coeff_2.Location = New System.Drawing.Point(54, 452)
        Me.rb_coeff_2.Name = "rb_coeff_2"
        Me.rb_coeff_2.Size = New System.Drawing.Size(14, 13)
        Me.rb_coeff_2.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.rb_coeff_2, "duplica caso:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "il caso selezionato può essere duplicato moltiplicando N M e T " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "per lo s" & _
                        "tesso coeff. o specificando un coeff. diverso per ognuno.")
        Me.rb_coeff_2.UseVisualStyleBackColor = True
        '
        'cb_tamp
        '
        Me.cb_tamp.AutoSize = True
        Me.cb_tamp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(138, Byte), Integer))
        Me.cb_tamp.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_tamp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cb_tamp.Location = New System.Drawing.Point(336, 460)
        Me.cb_tamp.Name = "cb_tamp"
        Me.cb_tamp.Size = New System.Drawing.Size(42, 15)
        Me.cb_tamp.TabIndex = 1
        Me.cb_tamp.Text = "USA"
        Me.cb_tamp.UseVisualStyleBackColor = False
        '
        'rb_coeff_1
        '
        Me.rb_coeff_1.AutoSize = True
        Me.rb_coeff_1.Checked = True
        Me.rb_coeff_1.Location = New System.Drawing.Point(54, 431)
        Me.rb_coeff_1.Name = "rb_coeff_1"
        Me.rb_coeff_1.Size = New System.Drawing.Size(14, 13)
        Me.rb_coeff_1.TabIndex = 45
        Me.rb_coeff_1.TabStop = True
        Me.ToolTip1.SetToolTip(Me.rb_coeff_1, "duplica caso:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "il caso selezionato può essere duplicato moltiplicando N M e T " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "per lo s" & _
                        "tesso coeff. o specificando un coeff. diverso per ognuno.")
        Me.rb_coeff_1.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel5.Location = New System.Drawing.Point(222, 455)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(16, 16)
        Me.Panel5.TabIndex = 2
        '
        'c_dup_T
        '
        Me.c_dup_T.Enabled = False
        Me.c_dup_T.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_dup_T.Location = New System.Drawing.Point(88, 467)
        Me.c_dup_T.Margin = New System.Windows.Forms.Padding(4)
        Me.c_dup_T.Name = "c_dup_T"
        Me.c_dup_T.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.NoDimensione, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_dup_T.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ClassicoNDecimali, 2, 6, -1, 0)
        Me.c_dup_T.NumValore = 1.0R
        Me.c_dup_T.Size = New System.Drawing.Size(30, 20)
        Me.c_dup_T.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.c_dup_T, "duplica caso:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "il caso selezionato può essere duplicato moltiplicando N M e T " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "per lo s" & _
                        "tesso coeff. o specificando un coeff. diverso per ognuno.")
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(138, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(257, 450)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(122, 25)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Carico dovuto alle Tamponature"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_dup_M
        '
        Me.c_dup_M.Enabled = False
        Me.c_dup_M.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_dup_M.Location = New System.Drawing.Point(88, 448)
        Me.c_dup_M.Margin = New System.Windows.Forms.Padding(4)
        Me.c_dup_M.Name = "c_dup_M"
        Me.c_dup_M.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.NoDimensione, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_dup_M.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ClassicoNDecimali, 2, 6, -1, 0)
        Me.c_dup_M.NumValore = 1.0R
        Me.c_dup_M.Size = New System.Drawing.Size(30, 20)
        Me.c_dup_M.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.c_dup_M, "duplica caso:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "il caso selezionato può essere duplicato moltiplicando N M e T " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "per lo s" & _
                        "tesso coeff. o specificando un coeff. diverso per ognuno.")
        '
        'c_dup_N
        '
        Me.c_dup_N.Enabled = False
        Me.c_dup_N.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_dup_N.Location = New System.Drawing.Point(88, 429)
        Me.c_dup_N.Margin = New System.Windows.Forms.Padding(4)
        Me.c_dup_N.Name = "c_dup_N"
        Me.c_dup_N.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.NoDimensione, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_dup_N.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ClassicoNDecimali, 2, 6, -1, 0)
        Me.c_dup_N.NumValore = 1.0R
        Me.c_dup_N.Size = New System.Drawing.Size(30, 20)
        Me.c_dup_N.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.c_dup_N, "duplica caso:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "il caso selezionato può essere duplicato moltiplicando N M e T " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "per lo s" & _
                        "tesso coeff. o specificando un coeff. diverso per ognuno.")
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(138, 450)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(85, 25)
        Me.Button4.TabIndex = 26
        Me.Button4.Text = "    Apri"
        Me.ToolTip1.SetToolTip(Me.Button4, "Apre il pannello dedicato all'inserimento del carico dovuto alle tamponature ")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'c_duplica_coeff
        '
        Me.c_duplica_coeff.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_duplica_coeff.Location = New System.Drawing.Point(20, 428)
        Me.c_duplica_coeff.Margin = New System.Windows.Forms.Padding(4)
        Me.c_duplica_coeff.Name = "c_duplica_coeff"
        Me.c_duplica_coeff.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.NoDimensione, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_duplica_coeff.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ClassicoNDecimali, 2, 6, -1, 0)
        Me.c_duplica_coeff.NumValore = 1.0R
        Me.c_duplica_coeff.Size = New System.Drawing.Size(30, 20)
        Me.c_duplica_coeff.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.c_duplica_coeff, "duplica caso:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "il caso selezionato può essere duplicato moltiplicando N M e T " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "per lo s" & _
                        "tesso coeff. o specificando un coeff. diverso per ognuno.")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(72, 432)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 14)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "N="
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(71, 451)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(21, 14)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "M="
        '
        'btn_ridim_piu
        '
        Me.btn_ridim_piu.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_ridim_piu.BackgroundImage = CType(resources.GetObject("btn_ridim_piu.BackgroundImage"), System.Drawing.Image)
        Me.btn_ridim_piu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btn_ridim_piu.Location = New System.Drawing.Point(377, 12)
        Me.btn_ridim_piu.Name = "btn_ridim_piu"
        Me.btn_ridim_piu.Size = New System.Drawing.Size(18, 18)
        Me.btn_ridim_piu.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.btn_ridim_piu, "Estendi a Condizioni")
        Me.btn_ridim_piu.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(73, 470)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(19, 14)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "T="
        '
        'btn_ridim_meno
        '
        Me.btn_ridim_meno.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_ridim_meno.BackgroundImage = CType(resources.GetObject("btn_ridim_meno.BackgroundImage"), System.Drawing.Image)
        Me.btn_ridim_meno.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btn_ridim_meno.Location = New System.Drawing.Point(357, 12)
        Me.btn_ridim_meno.Name = "btn_ridim_meno"
        Me.btn_ridim_meno.Size = New System.Drawing.Size(18, 18)
        Me.btn_ridim_meno.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.btn_ridim_meno, "Minimizza")
        Me.btn_ridim_meno.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(257, 424)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 25)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Aggiungi Caso vuoto"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(257, 400)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(122, 25)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Aggiungi Caso combinando condizioni esistenti"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(25, 401)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(85, 25)
        Me.Button6.TabIndex = 28
        Me.Button6.Text = "         duplica"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Button6, "duplica caso:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "il caso selezionato può essere duplicato moltiplicando N M e T " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "per lo s" & _
                        "tesso coeff. o specificando un coeff. diverso per ognuno.")
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(138, 425)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 25)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = "     Aggiungi"
        Me.ToolTip1.SetToolTip(Me.Button2, "Crea nuovo caso di carico")
        Me.Button2.UseVisualStyleBackColor = False
        '
        'bt_cond_elim
        '
        Me.bt_cond_elim.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_cond_elim.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_cond_elim.Image = CType(resources.GetObject("bt_cond_elim.Image"), System.Drawing.Image)
        Me.bt_cond_elim.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_cond_elim.Location = New System.Drawing.Point(138, 475)
        Me.bt_cond_elim.Name = "bt_cond_elim"
        Me.bt_cond_elim.Size = New System.Drawing.Size(85, 25)
        Me.bt_cond_elim.TabIndex = 15
        Me.bt_cond_elim.Text = "     Elimina"
        Me.ToolTip1.SetToolTip(Me.bt_cond_elim, "Elimina il caso selezionato (se non selezionato elimina l'ultimo).")
        Me.bt_cond_elim.UseVisualStyleBackColor = False
        '
        'bt_cond_agg
        '
        Me.bt_cond_agg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_cond_agg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_cond_agg.Image = CType(resources.GetObject("bt_cond_agg.Image"), System.Drawing.Image)
        Me.bt_cond_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_cond_agg.Location = New System.Drawing.Point(138, 400)
        Me.bt_cond_agg.Name = "bt_cond_agg"
        Me.bt_cond_agg.Size = New System.Drawing.Size(85, 25)
        Me.bt_cond_agg.TabIndex = 14
        Me.bt_cond_agg.Text = "     Aggiungi"
        Me.ToolTip1.SetToolTip(Me.bt_cond_agg, "Crea nuovo caso di carico")
        Me.bt_cond_agg.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.CtrGri_casiCarico)
        Me.Panel2.Location = New System.Drawing.Point(6, 36)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(389, 362)
        Me.Panel2.TabIndex = 0
        '
        'CtrGri_casiCarico
        '
        Me.CtrGri_casiCarico.AutoScroll = True
        Me.CtrGri_casiCarico.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.CtrGri_casiCarico.BackColor = System.Drawing.SystemColors.Window
        Me.CtrGri_casiCarico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrGri_casiCarico.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrGri_casiCarico.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtrGri_casiCarico.GriAttivaCSV = True
        Me.CtrGri_casiCarico.GriBloccaIntestazione = True
        Me.CtrGri_casiCarico.GriMostraSempreSelezione = True
        Me.CtrGri_casiCarico.GriSolaLettura = True
        Me.CtrGri_casiCarico.Location = New System.Drawing.Point(0, 0)
        Me.CtrGri_casiCarico.Name = "CtrGri_casiCarico"
        Me.CtrGri_casiCarico.Size = New System.Drawing.Size(387, 360)
        Me.CtrGri_casiCarico.TabIndex = 0
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(161, 517)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(85, 25)
        Me.Button3.TabIndex = 25
        Me.Button3.Text = "       Imp.Excel"
        Me.ToolTip1.SetToolTip(Me.Button3, "Importa da Excel sestetti di carico per i casi creati." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Formato colonne: ind.Caso - punto maglia - ind." & _
                        " sestetto - N[daN] - Mx[daN*cm] - My[daN*cm] - Tx[daN] - Ty[daN])")
        Me.Button3.UseVisualStyleBackColor = False
        '
        'cb_casi_blocca
        '
        Me.cb_casi_blocca.AutoSize = True
        Me.cb_casi_blocca.BackColor = System.Drawing.Color.Transparent
        Me.cb_casi_blocca.Checked = True
        Me.cb_casi_blocca.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_casi_blocca.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_casi_blocca.Location = New System.Drawing.Point(46, 554)
        Me.cb_casi_blocca.Name = "cb_casi_blocca"
        Me.cb_casi_blocca.Size = New System.Drawing.Size(98, 18)
        Me.cb_casi_blocca.TabIndex = 19
        Me.cb_casi_blocca.Text = " Blocca Tabelle"
        Me.cb_casi_blocca.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.gb_sollecXtutti)
        Me.GroupBox1.Controls.Add(Me.lb_caso)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(432, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(437, 557)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valori per singolo caso di carico"
        '
        'gb_sollecXtutti
        '
        Me.gb_sollecXtutti.Controls.Add(Me.bt_azzeraCaso)
        Me.gb_sollecXtutti.Controls.Add(Me.c_coeff)
        Me.gb_sollecXtutti.Controls.Add(Me.bt_assegnaSoll)
        Me.gb_sollecXtutti.Controls.Add(Me.RadioButton1)
        Me.gb_sollecXtutti.Controls.Add(Me.GroupBox2)
        Me.gb_sollecXtutti.Controls.Add(Me.Label58)
        Me.gb_sollecXtutti.Controls.Add(Me.rb_sollTuttiSVR)
        Me.gb_sollecXtutti.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_sollecXtutti.Location = New System.Drawing.Point(7, 404)
        Me.gb_sollecXtutti.Name = "gb_sollecXtutti"
        Me.gb_sollecXtutti.Size = New System.Drawing.Size(423, 153)
        Me.gb_sollecXtutti.TabIndex = 4
        Me.gb_sollecXtutti.TabStop = False
        Me.gb_sollecXtutti.Text = " inserimento sollecitazione uguali per tutti i plinti"
        '
        'bt_azzeraCaso
        '
        Me.bt_azzeraCaso.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_azzeraCaso.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_azzeraCaso.Image = CType(resources.GetObject("bt_azzeraCaso.Image"), System.Drawing.Image)
        Me.bt_azzeraCaso.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.bt_azzeraCaso.Location = New System.Drawing.Point(134, 124)
        Me.bt_azzeraCaso.Name = "bt_azzeraCaso"
        Me.bt_azzeraCaso.Size = New System.Drawing.Size(91, 24)
        Me.bt_azzeraCaso.TabIndex = 19
        Me.bt_azzeraCaso.Text = "    Azzera Caso"
        Me.ToolTip1.SetToolTip(Me.bt_azzeraCaso, "Azzera le sollecitazioni per tutti i sestetti del caso di acrico selezionato")
        Me.bt_azzeraCaso.UseVisualStyleBackColor = False
        '
        'c_coeff
        '
        Me.c_coeff.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_coeff.Location = New System.Drawing.Point(192, 88)
        Me.c_coeff.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coeff.Name = "c_coeff"
        Me.c_coeff.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.NoDimensione, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_coeff.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ClassicoNDecimali, 2, 6, -1, 0)
        Me.c_coeff.NumValore = 1.45R
        Me.c_coeff.Size = New System.Drawing.Size(32, 20)
        Me.c_coeff.TabIndex = 37
        '
        'bt_assegnaSoll
        '
        Me.bt_assegnaSoll.BackColor = System.Drawing.Color.WhiteSmoke
        Me.bt_assegnaSoll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_assegnaSoll.Image = CType(resources.GetObject("bt_assegnaSoll.Image"), System.Drawing.Image)
        Me.bt_assegnaSoll.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.bt_assegnaSoll.Location = New System.Drawing.Point(37, 123)
        Me.bt_assegnaSoll.Name = "bt_assegnaSoll"
        Me.bt_assegnaSoll.Size = New System.Drawing.Size(91, 25)
        Me.bt_assegnaSoll.TabIndex = 16
        Me.bt_assegnaSoll.Text = "     Assegna"
        Me.ToolTip1.SetToolTip(Me.bt_assegnaSoll, "Assegna le sollecitazioni a tutti i sestetti del caso di carico selezionato")
        Me.bt_assegnaSoll.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.ForeColor = System.Drawing.Color.Black
        Me.RadioButton1.Location = New System.Drawing.Point(9, 52)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(188, 28)
        Me.RadioButton1.TabIndex = 39
        Me.RadioButton1.Text = "AUMENTA di  queste SOLLECITAZIONI " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "il CASO di carico"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cb_Ty)
        Me.GroupBox2.Controls.Add(Me.cb_Tx)
        Me.GroupBox2.Controls.Add(Me.cb_My)
        Me.GroupBox2.Controls.Add(Me.cb_Mx)
        Me.GroupBox2.Controls.Add(Me.cb_N)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.c_My)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.c_Tx)
        Me.GroupBox2.Controls.Add(Me.c_Mx)
        Me.GroupBox2.Controls.Add(Me.c_N)
        Me.GroupBox2.Controls.Add(Me.c_Ty)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(244, 13)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(164, 134)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Soll. Nominali"
        '
        'cb_Ty
        '
        Me.cb_Ty.AutoSize = True
        Me.cb_Ty.Checked = True
        Me.cb_Ty.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_Ty.Location = New System.Drawing.Point(10, 114)
        Me.cb_Ty.Name = "cb_Ty"
        Me.cb_Ty.Size = New System.Drawing.Size(15, 14)
        Me.cb_Ty.TabIndex = 19
        Me.cb_Ty.UseVisualStyleBackColor = True
        '
        'cb_Tx
        '
        Me.cb_Tx.AutoSize = True
        Me.cb_Tx.Checked = True
        Me.cb_Tx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_Tx.Location = New System.Drawing.Point(10, 91)
        Me.cb_Tx.Name = "cb_Tx"
        Me.cb_Tx.Size = New System.Drawing.Size(15, 14)
        Me.cb_Tx.TabIndex = 18
        Me.cb_Tx.UseVisualStyleBackColor = True
        '
        'cb_My
        '
        Me.cb_My.AutoSize = True
        Me.cb_My.Checked = True
        Me.cb_My.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_My.Location = New System.Drawing.Point(10, 68)
        Me.cb_My.Name = "cb_My"
        Me.cb_My.Size = New System.Drawing.Size(15, 14)
        Me.cb_My.TabIndex = 17
        Me.cb_My.UseVisualStyleBackColor = True
        '
        'cb_Mx
        '
        Me.cb_Mx.AutoSize = True
        Me.cb_Mx.Checked = True
        Me.cb_Mx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_Mx.Location = New System.Drawing.Point(10, 45)
        Me.cb_Mx.Name = "cb_Mx"
        Me.cb_Mx.Size = New System.Drawing.Size(15, 14)
        Me.cb_Mx.TabIndex = 16
        Me.cb_Mx.UseVisualStyleBackColor = True
        '
        'cb_N
        '
        Me.cb_N.AutoSize = True
        Me.cb_N.Checked = True
        Me.cb_N.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_N.Location = New System.Drawing.Point(10, 21)
        Me.cb_N.Name = "cb_N"
        Me.cb_N.Size = New System.Drawing.Size(15, 14)
        Me.cb_N.TabIndex = 1
        Me.cb_N.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(28, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(28, 20)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "N ="
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(24, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 16)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "My ="
        '
        'c_My
        '
        Me.c_My.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_My.Location = New System.Drawing.Point(57, 64)
        Me.c_My.Name = "c_My"
        Me.c_My.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.CoppiaXForza, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_My.Size = New System.Drawing.Size(92, 20)
        Me.c_My.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(25, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 16)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Mx ="
        '
        'c_Tx
        '
        Me.c_Tx.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_Tx.Location = New System.Drawing.Point(57, 87)
        Me.c_Tx.Name = "c_Tx"
        Me.c_Tx.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Forza, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_Tx.Size = New System.Drawing.Size(72, 20)
        Me.c_Tx.TabIndex = 10
        '
        'c_Mx
        '
        Me.c_Mx.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_Mx.Location = New System.Drawing.Point(57, 41)
        Me.c_Mx.Name = "c_Mx"
        Me.c_Mx.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.CoppiaXForza, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_Mx.Size = New System.Drawing.Size(92, 20)
        Me.c_Mx.TabIndex = 8
        '
        'c_N
        '
        Me.c_N.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_N.Location = New System.Drawing.Point(57, 18)
        Me.c_N.Name = "c_N"
        Me.c_N.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Forza, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_N.Size = New System.Drawing.Size(72, 20)
        Me.c_N.TabIndex = 6
        '
        'c_Ty
        '
        Me.c_Ty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_Ty.Location = New System.Drawing.Point(57, 110)
        Me.c_Ty.Name = "c_Ty"
        Me.c_Ty.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Forza, MideVan.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_Ty.Size = New System.Drawing.Size(72, 20)
        Me.c_Ty.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(26, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Tx ="
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(26, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Ty ="
        '
        'Label58
        '
        Me.Label58.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(122, 91)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(71, 14)
        Me.Label58.TabIndex = 36
        Me.Label58.Text = "coeff. molt. = "
        '
        'rb_sollTuttiSVR
        '
        Me.rb_sollTuttiSVR.AutoSize = True
        Me.rb_sollTuttiSVR.Checked = True
        Me.rb_sollTuttiSVR.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_sollTuttiSVR.ForeColor = System.Drawing.Color.Black
        Me.rb_sollTuttiSVR.Location = New System.Drawing.Point(9, 23)
        Me.rb_sollTuttiSVR.Name = "rb_sollTuttiSVR"
        Me.rb_sollTuttiSVR.Size = New System.Drawing.Size(175, 28)
        Me.rb_sollTuttiSVR.TabIndex = 38
        Me.rb_sollTuttiSVR.TabStop = True
        Me.rb_sollTuttiSVR.Text = "ASSEGNA queste SOLLECITAZIONI " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "al CASO di carico"
        Me.rb_sollTuttiSVR.UseVisualStyleBackColor = True
        '
        'lb_caso
        '
        Me.lb_caso.AutoSize = True
        Me.lb_caso.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_caso.Location = New System.Drawing.Point(101, 29)
        Me.lb_caso.Name = "lb_caso"
        Me.lb_caso.Size = New System.Drawing.Size(56, 15)
        Me.lb_caso.TabIndex = 2
        Me.lb_caso.Text = "nessuno"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 14)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "caso evidenziato :"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CtrGri_caso)
        Me.Panel1.Location = New System.Drawing.Point(6, 55)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(425, 343)
        Me.Panel1.TabIndex = 0
        '
        'CtrGri_caso
        '
        Me.CtrGri_caso.AutoScroll = True
        Me.CtrGri_caso.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.CtrGri_caso.BackColor = System.Drawing.SystemColors.Window
        Me.CtrGri_caso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrGri_caso.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrGri_caso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CtrGri_caso.GriAttivaCSV = True
        Me.CtrGri_caso.GriBloccaIntestazione = True
        Me.CtrGri_caso.GriSolaLettura = True
        Me.CtrGri_caso.Location = New System.Drawing.Point(0, 0)
        Me.CtrGri_caso.Name = "CtrGri_caso"
        Me.CtrGri_caso.Size = New System.Drawing.Size(423, 341)
        Me.CtrGri_caso.TabIndex = 0
        '
        'CasiCaricoAuto
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(897, 573)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cb_casi_blocca)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btn_casi_annulla)
        Me.Controls.Add(Me.btn_casi_conf)
        Me.Controls.Add(Me.btn_casi_reset)
        Me.Controls.Add(Me.gb_casiImp)
        Me.Controls.Add(Me.Button3)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CasiCaricoAuto"
        Me.ShowInTaskbar = False
        Me.Text = "Casi di Carico"
        Me.gb_casiImp.ResumeLayout(False)
        Me.gb_casiImp.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gb_sollecXtutti.ResumeLayout(False)
        Me.gb_sollecXtutti.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_casi_annulla As System.Windows.Forms.Button
    Friend WithEvents btn_casi_conf As System.Windows.Forms.Button
    Friend WithEvents btn_casi_reset As System.Windows.Forms.Button
    Friend WithEvents gb_casiImp As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CtrGri_casiCarico As MideVan.CtrGriStringhe
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CtrGri_caso As MideVan.CtrGriStringhe
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_ridim_piu As System.Windows.Forms.Button
    Friend WithEvents btn_ridim_meno As System.Windows.Forms.Button
    Friend WithEvents lb_caso As System.Windows.Forms.Label
    Friend WithEvents bt_cond_elim As System.Windows.Forms.Button
    Friend WithEvents bt_cond_agg As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cb_casi_blocca As System.Windows.Forms.CheckBox
    Friend WithEvents gb_sollecXtutti As System.Windows.Forms.GroupBox
    Friend WithEvents bt_azzeraCaso As System.Windows.Forms.Button
    Friend WithEvents bt_assegnaSoll As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents c_N As MideVan.CtrNumero
    Friend WithEvents c_Ty As MideVan.CtrNumero
    Friend WithEvents c_Mx As MideVan.CtrNumero
    Friend WithEvents c_Tx As MideVan.CtrNumero
    Friend WithEvents c_My As MideVan.CtrNumero
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents c_coeff As MideVan.CtrNumero
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents rb_sollTuttiSVR As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents cb_Tx As System.Windows.Forms.CheckBox
    Friend WithEvents cb_My As System.Windows.Forms.CheckBox
    Friend WithEvents cb_Mx As System.Windows.Forms.CheckBox
    Friend WithEvents cb_N As System.Windows.Forms.CheckBox
    Friend WithEvents cb_Ty As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents cb_tamp As System.Windows.Forms.CheckBox
    Friend WithEvents c_duplica_coeff As MideVan.CtrNumero
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents c_dup_N As MideVan.CtrNumero
    Friend WithEvents c_dup_M As MideVan.CtrNumero
    Friend WithEvents c_dup_T As MideVan.CtrNumero
    Friend WithEvents rb_coeff_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_coeff_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
End Class

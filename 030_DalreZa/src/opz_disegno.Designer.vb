<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class opz_disegno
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(opz_disegno))
        Me.rb_automatico = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cb_scala = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.num_spebordi = New MideVan.CtrNumero()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.num_hquote = New MideVan.CtrNumero()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.num_hscritte = New MideVan.CtrNumero()
        Me.btn_colrocce = New System.Windows.Forms.Button()
        Me.pan_colrocce = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_colargille = New System.Windows.Forms.Button()
        Me.pan_colargille = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_colghiaie = New System.Windows.Forms.Button()
        Me.pan_colchiaie = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_colsabbie = New System.Windows.Forms.Button()
        Me.pan_colsabbie = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rb_scritteuguali = New System.Windows.Forms.RadioButton()
        Me.dlg_colore = New System.Windows.Forms.ColorDialog()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.Err_prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.num_hpressioni = New MideVan.CtrNumero()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_colpn = New System.Windows.Forms.Button()
        Me.pan_colpn = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btn_cols1v = New System.Windows.Forms.Button()
        Me.pan_cols1v = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btn_colsv = New System.Windows.Forms.Button()
        Me.pan_colsv = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cb_diagramma = New System.Windows.Forms.CheckBox()
        Me.num_spediagramma = New MideVan.CtrNumero()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.num_hdati = New MideVan.CtrNumero()
        Me.btn_coldati = New System.Windows.Forms.Button()
        Me.pan_coldati = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cb_diadati = New System.Windows.Forms.CheckBox()
        Me.num_spedati = New MideVan.CtrNumero()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Err_prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'rb_automatico
        '
        Me.rb_automatico.AutoSize = True
        Me.rb_automatico.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_automatico.Location = New System.Drawing.Point(12, 20)
        Me.rb_automatico.Name = "rb_automatico"
        Me.rb_automatico.Size = New System.Drawing.Size(181, 20)
        Me.rb_automatico.TabIndex = 0
        Me.rb_automatico.TabStop = True
        Me.rb_automatico.Text = "Adatta scritte a dimensioni"
        Me.rb_automatico.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cb_scala)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.num_spebordi)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.num_hquote)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.num_hscritte)
        Me.GroupBox1.Controls.Add(Me.btn_colrocce)
        Me.GroupBox1.Controls.Add(Me.pan_colrocce)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btn_colargille)
        Me.GroupBox1.Controls.Add(Me.pan_colargille)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btn_colghiaie)
        Me.GroupBox1.Controls.Add(Me.pan_colchiaie)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btn_colsabbie)
        Me.GroupBox1.Controls.Add(Me.pan_colsabbie)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.rb_scritteuguali)
        Me.GroupBox1.Controls.Add(Me.rb_automatico)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(21, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 199)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Stratigrafia"
        '
        'cb_scala
        '
        Me.cb_scala.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_scala.FormattingEnabled = True
        Me.cb_scala.Location = New System.Drawing.Point(328, 85)
        Me.cb_scala.Name = "cb_scala"
        Me.cb_scala.Size = New System.Drawing.Size(90, 24)
        Me.cb_scala.TabIndex = 128
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(232, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 16)
        Me.Label8.TabIndex = 127
        Me.Label8.Text = "Scala disegno"
        '
        'num_spebordi
        '
        Me.num_spebordi.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_spebordi.Location = New System.Drawing.Point(328, 53)
        Me.num_spebordi.Name = "num_spebordi"
        Me.num_spebordi.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Nominale, 1.0R)
        Me.num_spebordi.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), CType(2, Short), CType(6, Short), -1, 0)
        Me.num_spebordi.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreImmediata
        Me.num_spebordi.Size = New System.Drawing.Size(90, 21)
        Me.num_spebordi.TabIndex = 126
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(232, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 16)
        Me.Label7.TabIndex = 125
        Me.Label7.Text = "Spess. bordi"
        '
        'num_hquote
        '
        Me.num_hquote.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_hquote.Location = New System.Drawing.Point(108, 85)
        Me.num_hquote.Name = "num_hquote"
        Me.num_hquote.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Nominale, 1.0R)
        Me.num_hquote.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), CType(2, Short), CType(6, Short), -1, 0)
        Me.num_hquote.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreImmediata
        Me.num_hquote.Size = New System.Drawing.Size(90, 21)
        Me.num_hquote.TabIndex = 124
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 123
        Me.Label6.Text = "Altezza quote"
        '
        'num_hscritte
        '
        Me.num_hscritte.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_hscritte.Location = New System.Drawing.Point(108, 53)
        Me.num_hscritte.Name = "num_hscritte"
        Me.num_hscritte.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Nominale, 1.0R)
        Me.num_hscritte.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), CType(2, Short), CType(6, Short), -1, 0)
        Me.num_hscritte.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreImmediata
        Me.num_hscritte.Size = New System.Drawing.Size(90, 21)
        Me.num_hscritte.TabIndex = 122
        '
        'btn_colrocce
        '
        Me.btn_colrocce.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_colrocce.Image = CType(resources.GetObject("btn_colrocce.Image"), System.Drawing.Image)
        Me.btn_colrocce.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_colrocce.Location = New System.Drawing.Point(394, 157)
        Me.btn_colrocce.Name = "btn_colrocce"
        Me.btn_colrocce.Size = New System.Drawing.Size(26, 26)
        Me.btn_colrocce.TabIndex = 121
        '
        'pan_colrocce
        '
        Me.pan_colrocce.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pan_colrocce.Location = New System.Drawing.Point(328, 157)
        Me.pan_colrocce.Name = "pan_colrocce"
        Me.pan_colrocce.Size = New System.Drawing.Size(55, 26)
        Me.pan_colrocce.TabIndex = 120
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(232, 161)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 16)
        Me.Label5.TabIndex = 119
        Me.Label5.Text = "Colore rocce"
        '
        'btn_colargille
        '
        Me.btn_colargille.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_colargille.Image = CType(resources.GetObject("btn_colargille.Image"), System.Drawing.Image)
        Me.btn_colargille.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_colargille.Location = New System.Drawing.Point(171, 157)
        Me.btn_colargille.Name = "btn_colargille"
        Me.btn_colargille.Size = New System.Drawing.Size(26, 26)
        Me.btn_colargille.TabIndex = 118
        '
        'pan_colargille
        '
        Me.pan_colargille.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pan_colargille.Location = New System.Drawing.Point(108, 157)
        Me.pan_colargille.Name = "pan_colargille"
        Me.pan_colargille.Size = New System.Drawing.Size(55, 26)
        Me.pan_colargille.TabIndex = 117
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 161)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 16)
        Me.Label4.TabIndex = 116
        Me.Label4.Text = "Colore limi/ar"
        '
        'btn_colghiaie
        '
        Me.btn_colghiaie.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_colghiaie.Image = CType(resources.GetObject("btn_colghiaie.Image"), System.Drawing.Image)
        Me.btn_colghiaie.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_colghiaie.Location = New System.Drawing.Point(392, 121)
        Me.btn_colghiaie.Name = "btn_colghiaie"
        Me.btn_colghiaie.Size = New System.Drawing.Size(26, 26)
        Me.btn_colghiaie.TabIndex = 115
        '
        'pan_colchiaie
        '
        Me.pan_colchiaie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pan_colchiaie.Location = New System.Drawing.Point(328, 121)
        Me.pan_colchiaie.Name = "pan_colchiaie"
        Me.pan_colchiaie.Size = New System.Drawing.Size(55, 26)
        Me.pan_colchiaie.TabIndex = 114
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(230, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 16)
        Me.Label2.TabIndex = 113
        Me.Label2.Text = "Colore ghiaie"
        '
        'btn_colsabbie
        '
        Me.btn_colsabbie.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_colsabbie.Image = CType(resources.GetObject("btn_colsabbie.Image"), System.Drawing.Image)
        Me.btn_colsabbie.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_colsabbie.Location = New System.Drawing.Point(172, 120)
        Me.btn_colsabbie.Name = "btn_colsabbie"
        Me.btn_colsabbie.Size = New System.Drawing.Size(26, 26)
        Me.btn_colsabbie.TabIndex = 112
        '
        'pan_colsabbie
        '
        Me.pan_colsabbie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pan_colsabbie.Location = New System.Drawing.Point(108, 120)
        Me.pan_colsabbie.Name = "pan_colsabbie"
        Me.pan_colsabbie.Size = New System.Drawing.Size(55, 26)
        Me.pan_colsabbie.TabIndex = 111
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 124)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 16)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Colore sabbie"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 16)
        Me.Label3.TabIndex = 58
        Me.Label3.Text = "Altezza testi"
        '
        'rb_scritteuguali
        '
        Me.rb_scritteuguali.AutoSize = True
        Me.rb_scritteuguali.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_scritteuguali.Location = New System.Drawing.Point(235, 21)
        Me.rb_scritteuguali.Name = "rb_scritteuguali"
        Me.rb_scritteuguali.Size = New System.Drawing.Size(127, 20)
        Me.rb_scritteuguali.TabIndex = 1
        Me.rb_scritteuguali.TabStop = True
        Me.rb_scritteuguali.Text = "Scritte alte uguali"
        Me.rb_scritteuguali.UseVisualStyleBackColor = True
        '
        'Annulla
        '
        Me.Annulla.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Annulla.BackColor = System.Drawing.SystemColors.Control
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(373, 461)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(90, 24)
        Me.Annulla.TabIndex = 96
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Conferma.BackColor = System.Drawing.SystemColors.Control
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(259, 461)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(90, 24)
        Me.Conferma.TabIndex = 95
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Err_prov
        '
        Me.Err_prov.ContainerControl = Me
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.num_hpressioni)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.btn_colpn)
        Me.GroupBox2.Controls.Add(Me.pan_colpn)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.btn_cols1v)
        Me.GroupBox2.Controls.Add(Me.pan_cols1v)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.btn_colsv)
        Me.GroupBox2.Controls.Add(Me.pan_colsv)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.cb_diagramma)
        Me.GroupBox2.Controls.Add(Me.num_spediagramma)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(21, 221)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(440, 134)
        Me.GroupBox2.TabIndex = 129
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Digramma pressioni"
        '
        'num_hpressioni
        '
        Me.num_hpressioni.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_hpressioni.Location = New System.Drawing.Point(330, 57)
        Me.num_hpressioni.Name = "num_hpressioni"
        Me.num_hpressioni.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Nominale, 1.0R)
        Me.num_hpressioni.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), CType(2, Short), CType(6, Short), -1, 0)
        Me.num_hpressioni.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreImmediata
        Me.num_hpressioni.Size = New System.Drawing.Size(90, 21)
        Me.num_hpressioni.TabIndex = 138
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(234, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 16)
        Me.Label9.TabIndex = 137
        Me.Label9.Text = "Altezza press."
        Me.ToolTip1.SetToolTip(Me.Label9, "Altezza carattere scritte pressioni")
        '
        'btn_colpn
        '
        Me.btn_colpn.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_colpn.Image = CType(resources.GetObject("btn_colpn.Image"), System.Drawing.Image)
        Me.btn_colpn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_colpn.Location = New System.Drawing.Point(172, 92)
        Me.btn_colpn.Name = "btn_colpn"
        Me.btn_colpn.Size = New System.Drawing.Size(26, 26)
        Me.btn_colpn.TabIndex = 136
        '
        'pan_colpn
        '
        Me.pan_colpn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pan_colpn.Location = New System.Drawing.Point(109, 92)
        Me.pan_colpn.Name = "pan_colpn"
        Me.pan_colpn.Size = New System.Drawing.Size(55, 26)
        Me.pan_colpn.TabIndex = 135
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 96)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 16)
        Me.Label11.TabIndex = 134
        Me.Label11.Text = "Colore pre.neu."
        '
        'btn_cols1v
        '
        Me.btn_cols1v.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_cols1v.Image = CType(resources.GetObject("btn_cols1v.Image"), System.Drawing.Image)
        Me.btn_cols1v.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_cols1v.Location = New System.Drawing.Point(395, 92)
        Me.btn_cols1v.Name = "btn_cols1v"
        Me.btn_cols1v.Size = New System.Drawing.Size(26, 26)
        Me.btn_cols1v.TabIndex = 133
        '
        'pan_cols1v
        '
        Me.pan_cols1v.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pan_cols1v.Location = New System.Drawing.Point(331, 92)
        Me.pan_cols1v.Name = "pan_cols1v"
        Me.pan_cols1v.Size = New System.Drawing.Size(55, 26)
        Me.pan_cols1v.TabIndex = 132
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(233, 96)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 16)
        Me.Label12.TabIndex = 131
        Me.Label12.Text = "Colore tens.eff."
        '
        'btn_colsv
        '
        Me.btn_colsv.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_colsv.Image = CType(resources.GetObject("btn_colsv.Image"), System.Drawing.Image)
        Me.btn_colsv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_colsv.Location = New System.Drawing.Point(173, 55)
        Me.btn_colsv.Name = "btn_colsv"
        Me.btn_colsv.Size = New System.Drawing.Size(26, 26)
        Me.btn_colsv.TabIndex = 130
        '
        'pan_colsv
        '
        Me.pan_colsv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pan_colsv.Location = New System.Drawing.Point(109, 55)
        Me.pan_colsv.Name = "pan_colsv"
        Me.pan_colsv.Size = New System.Drawing.Size(55, 26)
        Me.pan_colsv.TabIndex = 129
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(11, 59)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(97, 16)
        Me.Label13.TabIndex = 128
        Me.Label13.Text = "Colore tens.tot."
        '
        'cb_diagramma
        '
        Me.cb_diagramma.AutoSize = True
        Me.cb_diagramma.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_diagramma.Location = New System.Drawing.Point(12, 23)
        Me.cb_diagramma.Name = "cb_diagramma"
        Me.cb_diagramma.Size = New System.Drawing.Size(184, 20)
        Me.cb_diagramma.TabIndex = 127
        Me.cb_diagramma.Text = "Mostra diagramma tensioni"
        Me.cb_diagramma.UseVisualStyleBackColor = True
        '
        'num_spediagramma
        '
        Me.num_spediagramma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_spediagramma.Location = New System.Drawing.Point(328, 22)
        Me.num_spediagramma.Name = "num_spediagramma"
        Me.num_spediagramma.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Nominale, 1.0R)
        Me.num_spediagramma.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), CType(2, Short), CType(6, Short), -1, 0)
        Me.num_spediagramma.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreImmediata
        Me.num_spediagramma.Size = New System.Drawing.Size(90, 21)
        Me.num_spediagramma.TabIndex = 126
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(232, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(79, 16)
        Me.Label10.TabIndex = 125
        Me.Label10.Text = "Spess. tratti"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(234, 59)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(92, 16)
        Me.Label14.TabIndex = 137
        Me.Label14.Text = "Altezza press."
        Me.ToolTip1.SetToolTip(Me.Label14, "Altezza carattere scritte pressioni")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.num_hdati)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.btn_coldati)
        Me.GroupBox3.Controls.Add(Me.pan_coldati)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.cb_diadati)
        Me.GroupBox3.Controls.Add(Me.num_spedati)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(21, 361)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(440, 91)
        Me.GroupBox3.TabIndex = 139
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Digrammadati prova"
        '
        'num_hdati
        '
        Me.num_hdati.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_hdati.Location = New System.Drawing.Point(328, 59)
        Me.num_hdati.Name = "num_hdati"
        Me.num_hdati.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Nominale, 1.0R)
        Me.num_hdati.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), CType(2, Short), CType(6, Short), -1, 0)
        Me.num_hdati.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreImmediata
        Me.num_hdati.Size = New System.Drawing.Size(90, 21)
        Me.num_hdati.TabIndex = 138
        '
        'btn_coldati
        '
        Me.btn_coldati.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_coldati.Image = CType(resources.GetObject("btn_coldati.Image"), System.Drawing.Image)
        Me.btn_coldati.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_coldati.Location = New System.Drawing.Point(173, 55)
        Me.btn_coldati.Name = "btn_coldati"
        Me.btn_coldati.Size = New System.Drawing.Size(26, 26)
        Me.btn_coldati.TabIndex = 130
        '
        'pan_coldati
        '
        Me.pan_coldati.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pan_coldati.Location = New System.Drawing.Point(109, 55)
        Me.pan_coldati.Name = "pan_coldati"
        Me.pan_coldati.Size = New System.Drawing.Size(55, 26)
        Me.pan_coldati.TabIndex = 129
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(11, 59)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(97, 16)
        Me.Label17.TabIndex = 128
        Me.Label17.Text = "Colore tens.tot."
        '
        'cb_diadati
        '
        Me.cb_diadati.AutoSize = True
        Me.cb_diadati.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_diadati.Location = New System.Drawing.Point(12, 23)
        Me.cb_diadati.Name = "cb_diadati"
        Me.cb_diadati.Size = New System.Drawing.Size(160, 20)
        Me.cb_diadati.TabIndex = 127
        Me.cb_diadati.Text = "Mostra diagramma dati"
        Me.cb_diadati.UseVisualStyleBackColor = True
        '
        'num_spedati
        '
        Me.num_spedati.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_spedati.Location = New System.Drawing.Point(328, 22)
        Me.num_spedati.Name = "num_spedati"
        Me.num_spedati.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Nominale, 1.0R)
        Me.num_spedati.NumOpzioni = New MideVan.UMis.OpzTestoNumero(CType(1, MideVan.UMis.OpzTestoNumero.MetodoArrotondamento), CType(2, Short), CType(6, Short), -1, 0)
        Me.num_spedati.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreImmediata
        Me.num_spedati.Size = New System.Drawing.Size(90, 21)
        Me.num_spedati.TabIndex = 126
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(232, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(79, 16)
        Me.Label18.TabIndex = 125
        Me.Label18.Text = "Spess. tratti"
        '
        'opz_disegno
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(482, 505)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "opz_disegno"
        Me.ShowInTaskbar = False
        Me.Text = "Opzioni disegno"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Err_prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rb_automatico As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_scritteuguali As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dlg_colore As System.Windows.Forms.ColorDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_colrocce As System.Windows.Forms.Button
    Friend WithEvents pan_colrocce As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_colargille As System.Windows.Forms.Button
    Friend WithEvents pan_colargille As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_colghiaie As System.Windows.Forms.Button
    Friend WithEvents pan_colchiaie As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_colsabbie As System.Windows.Forms.Button
    Friend WithEvents pan_colsabbie As System.Windows.Forms.Panel
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents num_hscritte As MideVan.CtrNumero
    Friend WithEvents Err_prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents num_hquote As MideVan.CtrNumero
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cb_scala As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents num_spebordi As MideVan.CtrNumero
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_colpn As System.Windows.Forms.Button
    Friend WithEvents pan_colpn As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btn_cols1v As System.Windows.Forms.Button
    Friend WithEvents pan_cols1v As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btn_colsv As System.Windows.Forms.Button
    Friend WithEvents pan_colsv As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cb_diagramma As System.Windows.Forms.CheckBox
    Friend WithEvents num_spediagramma As MideVan.CtrNumero
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents num_hpressioni As MideVan.CtrNumero
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents num_hdati As MideVan.CtrNumero
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btn_coldati As System.Windows.Forms.Button
    Friend WithEvents pan_coldati As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cb_diadati As System.Windows.Forms.CheckBox
    Friend WithEvents num_spedati As MideVan.CtrNumero
    Friend WithEvents Label18 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DPutente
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DPutente))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.num_passo = New MideVan.CtrNumero()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_nome = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.num_lunghezza = New MideVan.CtrNumero()
        Me.num_diametro = New MideVan.CtrNumero()
        Me.num_massaaste = New MideVan.CtrNumero()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.num_altezza = New MideVan.CtrNumero()
        Me.num_area = New MideVan.CtrNumero()
        Me.num_massa = New MideVan.CtrNumero()
        Me.num_pesomaglio = New MideVan.CtrNumero()
        Me.num_caduta = New MideVan.CtrNumero()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txt_arglim = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_sabbia = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_ghiaia = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Err_prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.rb_coefficienti = New System.Windows.Forms.RadioButton()
        Me.rb_energia = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pn_formule = New System.Windows.Forms.Panel()
        Me.rb_singolo = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txt_tuttiter = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Err_prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.num_passo)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txt_nome)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.num_lunghezza)
        Me.GroupBox1.Controls.Add(Me.num_diametro)
        Me.GroupBox1.Controls.Add(Me.num_massaaste)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.num_altezza)
        Me.GroupBox1.Controls.Add(Me.num_area)
        Me.GroupBox1.Controls.Add(Me.num_massa)
        Me.GroupBox1.Controls.Add(Me.num_pesomaglio)
        Me.GroupBox1.Controls.Add(Me.num_caduta)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(19, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(280, 349)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Caratteristiche strumento"
        '
        'num_passo
        '
        Me.num_passo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_passo.Location = New System.Drawing.Point(161, 180)
        Me.num_passo.Name = "num_passo"
        Me.num_passo.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Nessuna, MideVan.UMis.TipoDimensione.Nessuno, 1.0R)
        Me.num_passo.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Strofinamento, 2, 6, -1, 0)
        Me.num_passo.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.TestoValore
        Me.num_passo.Size = New System.Drawing.Size(90, 21)
        Me.num_passo.TabIndex = 68
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(22, 181)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(123, 16)
        Me.Label13.TabIndex = 67
        Me.Label13.Text = "Passo avanzam. E"
        '
        'txt_nome
        '
        Me.txt_nome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_nome.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_nome.Location = New System.Drawing.Point(161, 19)
        Me.txt_nome.Name = "txt_nome"
        Me.txt_nome.Size = New System.Drawing.Size(90, 23)
        Me.txt_nome.TabIndex = 66
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(21, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(112, 16)
        Me.Label12.TabIndex = 65
        Me.Label12.Text = "Nome strumento"
        '
        'num_lunghezza
        '
        Me.num_lunghezza.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_lunghezza.Location = New System.Drawing.Point(161, 214)
        Me.num_lunghezza.Name = "num_lunghezza"
        Me.num_lunghezza.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Nessuna, MideVan.UMis.TipoDimensione.Nessuno, 1.0R)
        Me.num_lunghezza.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Strofinamento, 2, 6, -1, 0)
        Me.num_lunghezza.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.TestoValore
        Me.num_lunghezza.Size = New System.Drawing.Size(90, 21)
        Me.num_lunghezza.TabIndex = 64
        '
        'num_diametro
        '
        Me.num_diametro.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_diametro.Location = New System.Drawing.Point(161, 311)
        Me.num_diametro.Name = "num_diametro"
        Me.num_diametro.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Nessuna, MideVan.UMis.TipoDimensione.Nessuno, 1.0R)
        Me.num_diametro.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Strofinamento, 2, 6, -1, 0)
        Me.num_diametro.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.TestoValore
        Me.num_diametro.Size = New System.Drawing.Size(90, 21)
        Me.num_diametro.TabIndex = 63
        '
        'num_massaaste
        '
        Me.num_massaaste.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_massaaste.Location = New System.Drawing.Point(161, 279)
        Me.num_massaaste.Name = "num_massaaste"
        Me.num_massaaste.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.MassaLineare, MideVan.UMis.TipoDimensione.Nessuno, 1.0R)
        Me.num_massaaste.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Strofinamento, 2, 6, -1, 0)
        Me.num_massaaste.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.TestoValore
        Me.num_massaaste.Size = New System.Drawing.Size(90, 21)
        Me.num_massaaste.TabIndex = 62
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(21, 312)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 16)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Diametro aste"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(21, 280)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(134, 16)
        Me.Label8.TabIndex = 60
        Me.Label8.Text = "Massa aste al metro"
        '
        'num_altezza
        '
        Me.num_altezza.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_altezza.Location = New System.Drawing.Point(161, 247)
        Me.num_altezza.Name = "num_altezza"
        Me.num_altezza.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Nessuna, MideVan.UMis.TipoDimensione.Nessuno, 1.0R)
        Me.num_altezza.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Strofinamento, 2, 6, -1, 0)
        Me.num_altezza.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.TestoValore
        Me.num_altezza.Size = New System.Drawing.Size(90, 21)
        Me.num_altezza.TabIndex = 59
        '
        'num_area
        '
        Me.num_area.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_area.Location = New System.Drawing.Point(161, 147)
        Me.num_area.Name = "num_area"
        Me.num_area.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Area, MideVan.UMis.TipoDimensione.Nessuno, 1.0R)
        Me.num_area.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Strofinamento, 2, 6, -1, 0)
        Me.num_area.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.TestoValore
        Me.num_area.Size = New System.Drawing.Size(90, 21)
        Me.num_area.TabIndex = 58
        '
        'num_massa
        '
        Me.num_massa.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_massa.Location = New System.Drawing.Point(161, 114)
        Me.num_massa.Name = "num_massa"
        Me.num_massa.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Massa, MideVan.UMis.TipoDimensione.Nessuno, 1.0R)
        Me.num_massa.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Strofinamento, 2, 6, -1, 0)
        Me.num_massa.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.TestoValore
        Me.num_massa.Size = New System.Drawing.Size(90, 21)
        Me.num_massa.TabIndex = 57
        '
        'num_pesomaglio
        '
        Me.num_pesomaglio.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_pesomaglio.Location = New System.Drawing.Point(161, 51)
        Me.num_pesomaglio.Name = "num_pesomaglio"
        Me.num_pesomaglio.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Massa, MideVan.UMis.TipoDimensione.Nessuno, 1.0R)
        Me.num_pesomaglio.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Strofinamento, 2, 6, -1, 0)
        Me.num_pesomaglio.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.TestoValore
        Me.num_pesomaglio.Size = New System.Drawing.Size(90, 21)
        Me.num_pesomaglio.TabIndex = 56
        '
        'num_caduta
        '
        Me.num_caduta.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.num_caduta.Location = New System.Drawing.Point(161, 82)
        Me.num_caduta.Name = "num_caduta"
        Me.num_caduta.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Nessuna, MideVan.UMis.TipoDimensione.Nessuno, 1.0R)
        Me.num_caduta.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.TestoValore
        Me.num_caduta.Size = New System.Drawing.Size(90, 21)
        Me.num_caduta.TabIndex = 55
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(22, 247)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 16)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Altezza cono"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(22, 215)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 16)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Lunghezza cilindro"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(21, 147)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 16)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Area base punta A"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(21, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(129, 16)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Massa testa battuta"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 16)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Altezza di caduta H"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 16)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Peso del maglio M"
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(505, 372)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(90, 26)
        Me.Annulla.TabIndex = 31
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(386, 372)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(90, 26)
        Me.Conferma.TabIndex = 30
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txt_arglim)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txt_sabbia)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txt_ghiaia)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(315, 36)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(280, 114)
        Me.GroupBox2.TabIndex = 33
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Coefficienti Nspt/Ndp"
        '
        'txt_arglim
        '
        Me.txt_arglim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_arglim.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_arglim.Location = New System.Drawing.Point(161, 81)
        Me.txt_arglim.Name = "txt_arglim"
        Me.txt_arglim.Size = New System.Drawing.Size(90, 23)
        Me.txt_arglim.TabIndex = 46
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(21, 84)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 16)
        Me.Label11.TabIndex = 45
        Me.Label11.Text = "Argille e limi"
        '
        'txt_sabbia
        '
        Me.txt_sabbia.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_sabbia.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_sabbia.Location = New System.Drawing.Point(161, 48)
        Me.txt_sabbia.Name = "txt_sabbia"
        Me.txt_sabbia.Size = New System.Drawing.Size(90, 23)
        Me.txt_sabbia.TabIndex = 44
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(21, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 16)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "Terreni sabbiosi"
        '
        'txt_ghiaia
        '
        Me.txt_ghiaia.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_ghiaia.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ghiaia.Location = New System.Drawing.Point(161, 16)
        Me.txt_ghiaia.Name = "txt_ghiaia"
        Me.txt_ghiaia.Size = New System.Drawing.Size(90, 23)
        Me.txt_ghiaia.TabIndex = 42
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(21, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(108, 16)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "Terreni ghiaiosi"
        '
        'Err_prov
        '
        Me.Err_prov.ContainerControl = Me
        '
        'rb_coefficienti
        '
        Me.rb_coefficienti.AutoSize = True
        Me.rb_coefficienti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_coefficienti.Location = New System.Drawing.Point(315, 17)
        Me.rb_coefficienti.Name = "rb_coefficienti"
        Me.rb_coefficienti.Size = New System.Drawing.Size(247, 19)
        Me.rb_coefficienti.TabIndex = 34
        Me.rb_coefficienti.TabStop = True
        Me.rb_coefficienti.Text = "Utilizza coeff. di trasformazione multipli"
        Me.rb_coefficienti.UseVisualStyleBackColor = True
        '
        'rb_energia
        '
        Me.rb_energia.AutoSize = True
        Me.rb_energia.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_energia.Location = New System.Drawing.Point(315, 233)
        Me.rb_energia.Name = "rb_energia"
        Me.rb_energia.Size = New System.Drawing.Size(176, 19)
        Me.rb_energia.TabIndex = 35
        Me.rb_energia.TabStop = True
        Me.rb_energia.Text = "Utilizza rapporto di energia"
        Me.rb_energia.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.pn_formule)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(315, 252)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(280, 114)
        Me.GroupBox3.TabIndex = 36
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Coefficienti Nspt/Ndp"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(198, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 36)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "Suggerimenti" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "caratteristiche" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "penetrometri"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(169, 21)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(26, 26)
        Me.Button1.TabIndex = 31
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(167, 84)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(107, 24)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "da ""Standard penetration" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "test"" di E. Pasqualini"
        '
        'pn_formule
        '
        Me.pn_formule.BackgroundImage = CType(resources.GetObject("pn_formule.BackgroundImage"), System.Drawing.Image)
        Me.pn_formule.Location = New System.Drawing.Point(24, 20)
        Me.pn_formule.Name = "pn_formule"
        Me.pn_formule.Size = New System.Drawing.Size(137, 87)
        Me.pn_formule.TabIndex = 0
        '
        'rb_singolo
        '
        Me.rb_singolo.AutoSize = True
        Me.rb_singolo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_singolo.Location = New System.Drawing.Point(315, 158)
        Me.rb_singolo.Name = "rb_singolo"
        Me.rb_singolo.Size = New System.Drawing.Size(247, 19)
        Me.rb_singolo.TabIndex = 37
        Me.rb_singolo.TabStop = True
        Me.rb_singolo.Text = "Utilizza coeff. di trasformazione multipli"
        Me.rb_singolo.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txt_tuttiter)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(315, 177)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(280, 49)
        Me.GroupBox4.TabIndex = 47
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Coefficienti Nspt/Ndp"
        '
        'txt_tuttiter
        '
        Me.txt_tuttiter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_tuttiter.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_tuttiter.Location = New System.Drawing.Point(161, 16)
        Me.txt_tuttiter.Name = "txt_tuttiter"
        Me.txt_tuttiter.Size = New System.Drawing.Size(90, 23)
        Me.txt_tuttiter.TabIndex = 42
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(21, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(134, 16)
        Me.Label16.TabIndex = 41
        Me.Label16.Text = "Tutti i tipi di terreno"
        '
        'DPutente
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(616, 413)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.rb_singolo)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.rb_energia)
        Me.Controls.Add(Me.rb_coefficienti)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DPutente"
        Me.ShowInTaskbar = False
        Me.Text = "Caratteristiche penetrometro utente"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.Err_prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents num_altezza As MideVan.CtrNumero
    Friend WithEvents num_area As MideVan.CtrNumero
    Friend WithEvents num_massa As MideVan.CtrNumero
    Friend WithEvents num_pesomaglio As MideVan.CtrNumero
    Friend WithEvents num_caduta As MideVan.CtrNumero
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents num_diametro As MideVan.CtrNumero
    Friend WithEvents num_massaaste As MideVan.CtrNumero
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents num_lunghezza As MideVan.CtrNumero
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_ghiaia As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_arglim As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_sabbia As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Err_prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents txt_nome As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents num_passo As MideVan.CtrNumero
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents rb_energia As System.Windows.Forms.RadioButton
    Friend WithEvents rb_coefficienti As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents pn_formule As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_tuttiter As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents rb_singolo As System.Windows.Forms.RadioButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class

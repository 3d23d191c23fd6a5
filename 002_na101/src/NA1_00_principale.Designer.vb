<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NA1_00_principale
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NA1_00_principale))
        Me.gb_profili_c = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.trave_c = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.arcareccio_c = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.acciaio_c = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.viti_c = New System.Windows.Forms.ComboBox()
        Me.infomat_c = New System.Windows.Forms.Label()
        Me.gb_piastra_c = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pia_larg_c = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pia_alt_c = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pia_spe_c = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.bul_tipo_c = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.bul_e1_c = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.bul_e2_c = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.bul_foro_c = New System.Windows.Forms.TextBox()
        Me.bul_forauto_c = New System.Windows.Forms.CheckBox()
        Me.gb_fazzoletti_c = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.faz_lung_c = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.faz_alt_c = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.faz_spe_c = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.faz_rientr_c = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.faz_incl_c = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.sald_lato1_c = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.sald_tipover_c = New System.Windows.Forms.ComboBox()
        Me.gb_nervature_c = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.nerv_num_c = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.nerv_spe_c = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.sald_lato2_c = New System.Windows.Forms.TextBox()
        Me.flan_forze_contatto_c = New System.Windows.Forms.CheckBox()
        Me.flan_fine_trave_c = New System.Windows.Forms.CheckBox()
        Me.gb_sollecitazioni_c = New System.Windows.Forms.GroupBox()
        Me.sol_testo_c = New System.Windows.Forms.TextBox()
        Me.sol_modifica_c = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.nodi3d_c = New System.Windows.Forms.TextBox()
        Me.casi3d_c = New System.Windows.Forms.CheckedListBox()
        Me.sol_da3d_c = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.sol_deltaX_tipo_c = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.sol_deltaX_c = New System.Windows.Forms.TextBox()
        Me.pb_disegno_c = New System.Windows.Forms.PictureBox()
        Me.CB_contr_geometria_c = New System.Windows.Forms.CheckBox()
        Me.TB_contr_geometria_c = New System.Windows.Forms.TextBox()
        Me.CK_relazione_estesa_c = New System.Windows.Forms.CheckBox()
        Me.CK_relazione_commentata_c = New System.Windows.Forms.CheckBox()
        Me.CK_relazione_rtf_c = New System.Windows.Forms.CheckBox()
        Me.apri_c = New System.Windows.Forms.Button()
        Me.salva_c = New System.Windows.Forms.Button()
        Me.salvacome_c = New System.Windows.Forms.Button()
        Me.verifiche_c = New System.Windows.Forms.Button()
        Me.relazione_c = New System.Windows.Forms.Button()
        Me.vis3d_c = New System.Windows.Forms.Button()
        Me.immagini_c = New System.Windows.Forms.Button()
        Me.chiudi_c = New System.Windows.Forms.Button()
        Me.informa_c = New System.Windows.Forms.Label()
        Me.gb_profili_c.SuspendLayout()
        Me.gb_piastra_c.SuspendLayout()
        Me.gb_fazzoletti_c.SuspendLayout()
        Me.gb_nervature_c.SuspendLayout()
        Me.gb_sollecitazioni_c.SuspendLayout()
        CType(Me.pb_disegno_c, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gb_profili_c
        '
        Me.gb_profili_c.Location = New System.Drawing.Point(8, 8)
        Me.gb_profili_c.Size = New System.Drawing.Size(330, 150)
        Me.gb_profili_c.Text = "Profili e materiali"
        Me.gb_profili_c.TabIndex = 1
        Me.gb_profili_c.Name = "gb_profili_c"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 23)
        Me.Label1.Text = "Trave principale"
        Me.Label1.Name = "Label1"
        '
        'trave_c
        '
        Me.trave_c.Location = New System.Drawing.Point(170, 20)
        Me.trave_c.Size = New System.Drawing.Size(150, 20)
        Me.trave_c.TabIndex = 2
        Me.trave_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.trave_c.Name = "trave_c"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 47)
        Me.Label2.Text = "Arcareccio"
        Me.Label2.Name = "Label2"
        '
        'arcareccio_c
        '
        Me.arcareccio_c.Location = New System.Drawing.Point(170, 44)
        Me.arcareccio_c.Size = New System.Drawing.Size(150, 20)
        Me.arcareccio_c.TabIndex = 3
        Me.arcareccio_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.arcareccio_c.Name = "arcareccio_c"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 71)
        Me.Label3.Text = "Acciaio"
        Me.Label3.Name = "Label3"
        '
        'acciaio_c
        '
        Me.acciaio_c.Location = New System.Drawing.Point(170, 68)
        Me.acciaio_c.Size = New System.Drawing.Size(150, 20)
        Me.acciaio_c.TabIndex = 4
        Me.acciaio_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.acciaio_c.Name = "acciaio_c"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 95)
        Me.Label4.Text = "Classe viti"
        Me.Label4.Name = "Label4"
        '
        'viti_c
        '
        Me.viti_c.Location = New System.Drawing.Point(170, 92)
        Me.viti_c.Size = New System.Drawing.Size(150, 20)
        Me.viti_c.TabIndex = 5
        Me.viti_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.viti_c.Name = "viti_c"
        '
        'infomat_c
        '
        Me.infomat_c.Location = New System.Drawing.Point(8, 122)
        Me.infomat_c.Size = New System.Drawing.Size(312, 20)
        Me.infomat_c.ForeColor = System.Drawing.Color.Maroon
        Me.infomat_c.Name = "infomat_c"
        '
        'gb_piastra_c
        '
        Me.gb_piastra_c.Location = New System.Drawing.Point(8, 162)
        Me.gb_piastra_c.Size = New System.Drawing.Size(330, 196)
        Me.gb_piastra_c.Text = "Piastra e bulloni [mm]"
        Me.gb_piastra_c.TabIndex = 6
        Me.gb_piastra_c.Name = "gb_piastra_c"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 23)
        Me.Label5.Text = "Larghezza piastra"
        Me.Label5.Name = "Label5"
        '
        'pia_larg_c
        '
        Me.pia_larg_c.Location = New System.Drawing.Point(170, 20)
        Me.pia_larg_c.Size = New System.Drawing.Size(110, 20)
        Me.pia_larg_c.TabIndex = 7
        Me.pia_larg_c.Name = "pia_larg_c"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 47)
        Me.Label6.Text = "Altezza piastra"
        Me.Label6.Name = "Label6"
        '
        'pia_alt_c
        '
        Me.pia_alt_c.Location = New System.Drawing.Point(170, 44)
        Me.pia_alt_c.Size = New System.Drawing.Size(110, 20)
        Me.pia_alt_c.TabIndex = 8
        Me.pia_alt_c.Name = "pia_alt_c"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 71)
        Me.Label7.Text = "Spessore piastra"
        Me.Label7.Name = "Label7"
        '
        'pia_spe_c
        '
        Me.pia_spe_c.Location = New System.Drawing.Point(170, 68)
        Me.pia_spe_c.Size = New System.Drawing.Size(110, 20)
        Me.pia_spe_c.TabIndex = 9
        Me.pia_spe_c.Name = "pia_spe_c"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 95)
        Me.Label8.Text = "Bulloni"
        Me.Label8.Name = "Label8"
        '
        'bul_tipo_c
        '
        Me.bul_tipo_c.Location = New System.Drawing.Point(170, 92)
        Me.bul_tipo_c.Size = New System.Drawing.Size(110, 20)
        Me.bul_tipo_c.TabIndex = 10
        Me.bul_tipo_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.bul_tipo_c.Name = "bul_tipo_c"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 119)
        Me.Label9.Text = "Distanza e1 (dir. z)"
        Me.Label9.Name = "Label9"
        '
        'bul_e1_c
        '
        Me.bul_e1_c.Location = New System.Drawing.Point(170, 116)
        Me.bul_e1_c.Size = New System.Drawing.Size(110, 20)
        Me.bul_e1_c.TabIndex = 11
        Me.bul_e1_c.Name = "bul_e1_c"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 143)
        Me.Label10.Text = "Distanza e2 (dir. y)"
        Me.Label10.Name = "Label10"
        '
        'bul_e2_c
        '
        Me.bul_e2_c.Location = New System.Drawing.Point(170, 140)
        Me.bul_e2_c.Size = New System.Drawing.Size(110, 20)
        Me.bul_e2_c.TabIndex = 12
        Me.bul_e2_c.Name = "bul_e2_c"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 167)
        Me.Label11.Text = "Diametro foro"
        Me.Label11.Name = "Label11"
        '
        'bul_foro_c
        '
        Me.bul_foro_c.Location = New System.Drawing.Point(170, 164)
        Me.bul_foro_c.Size = New System.Drawing.Size(110, 20)
        Me.bul_foro_c.TabIndex = 13
        Me.bul_foro_c.Name = "bul_foro_c"
        '
        'bul_forauto_c
        '
        Me.bul_forauto_c.AutoSize = True
        Me.bul_forauto_c.Location = New System.Drawing.Point(284, 166)
        Me.bul_forauto_c.Text = "auto"
        Me.bul_forauto_c.TabIndex = 14
        Me.bul_forauto_c.Name = "bul_forauto_c"
        '
        'gb_fazzoletti_c
        '
        Me.gb_fazzoletti_c.Location = New System.Drawing.Point(8, 362)
        Me.gb_fazzoletti_c.Size = New System.Drawing.Size(330, 196)
        Me.gb_fazzoletti_c.Text = "Fazzoletti e saldature [mm, gradi]"
        Me.gb_fazzoletti_c.TabIndex = 15
        Me.gb_fazzoletti_c.Name = "gb_fazzoletti_c"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 23)
        Me.Label12.Text = "Lunghezza fazzoletti"
        Me.Label12.Name = "Label12"
        '
        'faz_lung_c
        '
        Me.faz_lung_c.Location = New System.Drawing.Point(170, 20)
        Me.faz_lung_c.Size = New System.Drawing.Size(110, 20)
        Me.faz_lung_c.TabIndex = 16
        Me.faz_lung_c.Name = "faz_lung_c"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 47)
        Me.Label13.Text = "Altezza fazzoletti"
        Me.Label13.Name = "Label13"
        '
        'faz_alt_c
        '
        Me.faz_alt_c.Location = New System.Drawing.Point(170, 44)
        Me.faz_alt_c.Size = New System.Drawing.Size(110, 20)
        Me.faz_alt_c.TabIndex = 17
        Me.faz_alt_c.Name = "faz_alt_c"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 71)
        Me.Label14.Text = "Spessore fazzoletti"
        Me.Label14.Name = "Label14"
        '
        'faz_spe_c
        '
        Me.faz_spe_c.Location = New System.Drawing.Point(170, 68)
        Me.faz_spe_c.Size = New System.Drawing.Size(110, 20)
        Me.faz_spe_c.TabIndex = 18
        Me.faz_spe_c.Name = "faz_spe_c"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 95)
        Me.Label15.Text = "Rientro dal bordo ala"
        Me.Label15.Name = "Label15"
        '
        'faz_rientr_c
        '
        Me.faz_rientr_c.Location = New System.Drawing.Point(170, 92)
        Me.faz_rientr_c.Size = New System.Drawing.Size(110, 20)
        Me.faz_rientr_c.TabIndex = 19
        Me.faz_rientr_c.Name = "faz_rientr_c"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 119)
        Me.Label16.Text = "Inclinazione arcareccio"
        Me.Label16.Name = "Label16"
        '
        'faz_incl_c
        '
        Me.faz_incl_c.Location = New System.Drawing.Point(170, 116)
        Me.faz_incl_c.Size = New System.Drawing.Size(110, 20)
        Me.faz_incl_c.TabIndex = 20
        Me.faz_incl_c.Name = "faz_incl_c"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 143)
        Me.Label17.Text = "Lato saldature"
        Me.Label17.Name = "Label17"
        '
        'sald_lato1_c
        '
        Me.sald_lato1_c.Location = New System.Drawing.Point(170, 140)
        Me.sald_lato1_c.Size = New System.Drawing.Size(110, 20)
        Me.sald_lato1_c.TabIndex = 21
        Me.sald_lato1_c.Name = "sald_lato1_c"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 167)
        Me.Label18.Text = "Sezione di gola"
        Me.Label18.Name = "Label18"
        '
        'sald_tipover_c
        '
        Me.sald_tipover_c.Location = New System.Drawing.Point(170, 164)
        Me.sald_tipover_c.Size = New System.Drawing.Size(150, 20)
        Me.sald_tipover_c.TabIndex = 22
        Me.sald_tipover_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sald_tipover_c.Name = "sald_tipover_c"
        '
        'gb_nervature_c
        '
        Me.gb_nervature_c.Location = New System.Drawing.Point(346, 8)
        Me.gb_nervature_c.Size = New System.Drawing.Size(300, 150)
        Me.gb_nervature_c.Text = "Nervature e flangia trave"
        Me.gb_nervature_c.TabIndex = 23
        Me.gb_nervature_c.Name = "gb_nervature_c"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 23)
        Me.Label19.Text = "Numero nervature"
        Me.Label19.Name = "Label19"
        '
        'nerv_num_c
        '
        Me.nerv_num_c.Location = New System.Drawing.Point(170, 20)
        Me.nerv_num_c.Size = New System.Drawing.Size(110, 20)
        Me.nerv_num_c.TabIndex = 24
        Me.nerv_num_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.nerv_num_c.Name = "nerv_num_c"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(8, 47)
        Me.Label20.Text = "Spessore nervature"
        Me.Label20.Name = "Label20"
        '
        'nerv_spe_c
        '
        Me.nerv_spe_c.Location = New System.Drawing.Point(170, 44)
        Me.nerv_spe_c.Size = New System.Drawing.Size(110, 20)
        Me.nerv_spe_c.TabIndex = 25
        Me.nerv_spe_c.Name = "nerv_spe_c"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 71)
        Me.Label21.Text = "Lato saldature nervature"
        Me.Label21.Name = "Label21"
        '
        'sald_lato2_c
        '
        Me.sald_lato2_c.Location = New System.Drawing.Point(170, 68)
        Me.sald_lato2_c.Size = New System.Drawing.Size(110, 20)
        Me.sald_lato2_c.TabIndex = 26
        Me.sald_lato2_c.Name = "sald_lato2_c"
        '
        'flan_forze_contatto_c
        '
        Me.flan_forze_contatto_c.AutoSize = True
        Me.flan_forze_contatto_c.Location = New System.Drawing.Point(8, 96)
        Me.flan_forze_contatto_c.Text = "Forze di contatto (effetto leva)"
        Me.flan_forze_contatto_c.TabIndex = 27
        Me.flan_forze_contatto_c.Name = "flan_forze_contatto_c"
        '
        'flan_fine_trave_c
        '
        Me.flan_fine_trave_c.AutoSize = True
        Me.flan_fine_trave_c.Location = New System.Drawing.Point(8, 120)
        Me.flan_fine_trave_c.Text = "Nodo all'estremita' della trave"
        Me.flan_fine_trave_c.TabIndex = 28
        Me.flan_fine_trave_c.Name = "flan_fine_trave_c"
        '
        'gb_sollecitazioni_c
        '
        Me.gb_sollecitazioni_c.Location = New System.Drawing.Point(346, 162)
        Me.gb_sollecitazioni_c.Size = New System.Drawing.Size(300, 396)
        Me.gb_sollecitazioni_c.Text = "Sollecitazioni [daN, daNcm]"
        Me.gb_sollecitazioni_c.TabIndex = 29
        Me.gb_sollecitazioni_c.Name = "gb_sollecitazioni_c"
        '
        'sol_testo_c
        '
        Me.sol_testo_c.Location = New System.Drawing.Point(8, 20)
        Me.sol_testo_c.Multiline = True
        Me.sol_testo_c.ReadOnly = True
        Me.sol_testo_c.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.sol_testo_c.WordWrap = False
        Me.sol_testo_c.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.sol_testo_c.Size = New System.Drawing.Size(284, 130)
        Me.sol_testo_c.TabIndex = 30
        Me.sol_testo_c.Name = "sol_testo_c"
        '
        'sol_modifica_c
        '
        Me.sol_modifica_c.Location = New System.Drawing.Point(8, 154)
        Me.sol_modifica_c.Size = New System.Drawing.Size(284, 24)
        Me.sol_modifica_c.Text = "Sestetti locali (N Ty Tz Mt My Mz descrizione)..."
        Me.sol_modifica_c.UseVisualStyleBackColor = True
        Me.sol_modifica_c.TabIndex = 31
        Me.sol_modifica_c.Name = "sol_modifica_c"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(8, 188)
        Me.Label22.Text = "Nodi del modello 3D"
        Me.Label22.Name = "Label22"
        '
        'nodi3d_c
        '
        Me.nodi3d_c.Location = New System.Drawing.Point(170, 185)
        Me.nodi3d_c.Size = New System.Drawing.Size(122, 20)
        Me.nodi3d_c.TabIndex = 32
        Me.nodi3d_c.Name = "nodi3d_c"
        '
        'casi3d_c
        '
        Me.casi3d_c.CheckOnClick = True
        Me.casi3d_c.Location = New System.Drawing.Point(8, 210)
        Me.casi3d_c.Size = New System.Drawing.Size(284, 94)
        Me.casi3d_c.TabIndex = 33
        Me.casi3d_c.Name = "casi3d_c"
        '
        'sol_da3d_c
        '
        Me.sol_da3d_c.Location = New System.Drawing.Point(8, 308)
        Me.sol_da3d_c.Size = New System.Drawing.Size(284, 24)
        Me.sol_da3d_c.Text = "Importa dal modello 3D"
        Me.sol_da3d_c.UseVisualStyleBackColor = True
        Me.sol_da3d_c.TabIndex = 34
        Me.sol_da3d_c.Name = "sol_da3d_c"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(8, 343)
        Me.Label23.Text = "Trasporto al piano di contatto"
        Me.Label23.Name = "Label23"
        '
        'sol_deltaX_tipo_c
        '
        Me.sol_deltaX_tipo_c.Location = New System.Drawing.Point(170, 340)
        Me.sol_deltaX_tipo_c.Size = New System.Drawing.Size(122, 20)
        Me.sol_deltaX_tipo_c.TabIndex = 35
        Me.sol_deltaX_tipo_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sol_deltaX_tipo_c.Name = "sol_deltaX_tipo_c"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, 367)
        Me.Label24.Text = "Distanza assegnata [mm]"
        Me.Label24.Name = "Label24"
        '
        'sol_deltaX_c
        '
        Me.sol_deltaX_c.Location = New System.Drawing.Point(170, 364)
        Me.sol_deltaX_c.Size = New System.Drawing.Size(122, 20)
        Me.sol_deltaX_c.TabIndex = 36
        Me.sol_deltaX_c.Name = "sol_deltaX_c"
        '
        'pb_disegno_c
        '
        Me.pb_disegno_c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pb_disegno_c.Location = New System.Drawing.Point(654, 14)
        Me.pb_disegno_c.Size = New System.Drawing.Size(318, 290)
        Me.pb_disegno_c.TabStop = False
        Me.pb_disegno_c.Name = "pb_disegno_c"
        '
        'CB_contr_geometria_c
        '
        Me.CB_contr_geometria_c.AutoSize = True
        Me.CB_contr_geometria_c.Checked = True
        Me.CB_contr_geometria_c.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CB_contr_geometria_c.Location = New System.Drawing.Point(654, 312)
        Me.CB_contr_geometria_c.Text = "Controlli geometrici"
        Me.CB_contr_geometria_c.TabIndex = 37
        Me.CB_contr_geometria_c.Name = "CB_contr_geometria_c"
        '
        'TB_contr_geometria_c
        '
        Me.TB_contr_geometria_c.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.TB_contr_geometria_c.Location = New System.Drawing.Point(654, 334)
        Me.TB_contr_geometria_c.Multiline = True
        Me.TB_contr_geometria_c.ReadOnly = True
        Me.TB_contr_geometria_c.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TB_contr_geometria_c.WordWrap = False
        Me.TB_contr_geometria_c.Size = New System.Drawing.Size(318, 224)
        Me.TB_contr_geometria_c.TabIndex = 38
        Me.TB_contr_geometria_c.Name = "TB_contr_geometria_c"
        '
        'CK_relazione_estesa_c
        '
        Me.CK_relazione_estesa_c.AutoSize = True
        Me.CK_relazione_estesa_c.Location = New System.Drawing.Point(8, 566)
        Me.CK_relazione_estesa_c.Text = "Relazione estesa (tutti i sestetti)"
        Me.CK_relazione_estesa_c.TabIndex = 39
        Me.CK_relazione_estesa_c.Name = "CK_relazione_estesa_c"
        '
        'CK_relazione_commentata_c
        '
        Me.CK_relazione_commentata_c.AutoSize = True
        Me.CK_relazione_commentata_c.Checked = True
        Me.CK_relazione_commentata_c.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CK_relazione_commentata_c.Location = New System.Drawing.Point(250, 566)
        Me.CK_relazione_commentata_c.Text = "Relazione commentata"
        Me.CK_relazione_commentata_c.TabIndex = 40
        Me.CK_relazione_commentata_c.Name = "CK_relazione_commentata_c"
        '
        'CK_relazione_rtf_c
        '
        Me.CK_relazione_rtf_c.AutoSize = True
        Me.CK_relazione_rtf_c.Checked = True
        Me.CK_relazione_rtf_c.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CK_relazione_rtf_c.Location = New System.Drawing.Point(430, 566)
        Me.CK_relazione_rtf_c.Text = "Relazione in formato RTF"
        Me.CK_relazione_rtf_c.TabIndex = 41
        Me.CK_relazione_rtf_c.Name = "CK_relazione_rtf_c"
        '
        'apri_c
        '
        Me.apri_c.Font = New System.Drawing.Font("Maiandra GD", 9.75!, System.Drawing.FontStyle.Bold)
        Me.apri_c.ForeColor = System.Drawing.Color.Maroon
        Me.apri_c.Location = New System.Drawing.Point(8, 592)
        Me.apri_c.Size = New System.Drawing.Size(80, 28)
        Me.apri_c.Text = "Apri..."
        Me.apri_c.UseVisualStyleBackColor = True
        Me.apri_c.TabIndex = 42
        Me.apri_c.Name = "apri_c"
        '
        'salva_c
        '
        Me.salva_c.Font = New System.Drawing.Font("Maiandra GD", 9.75!, System.Drawing.FontStyle.Bold)
        Me.salva_c.ForeColor = System.Drawing.Color.Maroon
        Me.salva_c.Location = New System.Drawing.Point(94, 592)
        Me.salva_c.Size = New System.Drawing.Size(80, 28)
        Me.salva_c.Text = "Salva"
        Me.salva_c.UseVisualStyleBackColor = True
        Me.salva_c.TabIndex = 43
        Me.salva_c.Name = "salva_c"
        '
        'salvacome_c
        '
        Me.salvacome_c.Font = New System.Drawing.Font("Maiandra GD", 9.75!, System.Drawing.FontStyle.Bold)
        Me.salvacome_c.ForeColor = System.Drawing.Color.Maroon
        Me.salvacome_c.Location = New System.Drawing.Point(180, 592)
        Me.salvacome_c.Size = New System.Drawing.Size(100, 28)
        Me.salvacome_c.Text = "Salva come..."
        Me.salvacome_c.UseVisualStyleBackColor = True
        Me.salvacome_c.TabIndex = 44
        Me.salvacome_c.Name = "salvacome_c"
        '
        'verifiche_c
        '
        Me.verifiche_c.Font = New System.Drawing.Font("Maiandra GD", 9.75!, System.Drawing.FontStyle.Bold)
        Me.verifiche_c.ForeColor = System.Drawing.Color.Maroon
        Me.verifiche_c.Location = New System.Drawing.Point(286, 592)
        Me.verifiche_c.Size = New System.Drawing.Size(100, 28)
        Me.verifiche_c.Text = "Verifiche"
        Me.verifiche_c.UseVisualStyleBackColor = True
        Me.verifiche_c.TabIndex = 45
        Me.verifiche_c.Name = "verifiche_c"
        '
        'relazione_c
        '
        Me.relazione_c.Font = New System.Drawing.Font("Maiandra GD", 9.75!, System.Drawing.FontStyle.Bold)
        Me.relazione_c.ForeColor = System.Drawing.Color.Maroon
        Me.relazione_c.Location = New System.Drawing.Point(392, 592)
        Me.relazione_c.Size = New System.Drawing.Size(100, 28)
        Me.relazione_c.Text = "Relazione"
        Me.relazione_c.UseVisualStyleBackColor = True
        Me.relazione_c.TabIndex = 46
        Me.relazione_c.Name = "relazione_c"
        '
        'vis3d_c
        '
        Me.vis3d_c.Font = New System.Drawing.Font("Maiandra GD", 9.75!, System.Drawing.FontStyle.Bold)
        Me.vis3d_c.ForeColor = System.Drawing.Color.Maroon
        Me.vis3d_c.Location = New System.Drawing.Point(498, 592)
        Me.vis3d_c.Size = New System.Drawing.Size(90, 28)
        Me.vis3d_c.Text = "Vista 3D"
        Me.vis3d_c.UseVisualStyleBackColor = True
        Me.vis3d_c.TabIndex = 47
        Me.vis3d_c.Name = "vis3d_c"
        '
        'immagini_c
        '
        Me.immagini_c.Font = New System.Drawing.Font("Maiandra GD", 9.75!, System.Drawing.FontStyle.Bold)
        Me.immagini_c.ForeColor = System.Drawing.Color.Maroon
        Me.immagini_c.Location = New System.Drawing.Point(594, 592)
        Me.immagini_c.Size = New System.Drawing.Size(90, 28)
        Me.immagini_c.Text = "Immagini"
        Me.immagini_c.UseVisualStyleBackColor = True
        Me.immagini_c.TabIndex = 48
        Me.immagini_c.Name = "immagini_c"
        '
        'chiudi_c
        '
        Me.chiudi_c.Font = New System.Drawing.Font("Maiandra GD", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chiudi_c.ForeColor = System.Drawing.Color.Maroon
        Me.chiudi_c.Location = New System.Drawing.Point(690, 592)
        Me.chiudi_c.Size = New System.Drawing.Size(80, 28)
        Me.chiudi_c.Text = "Chiudi"
        Me.chiudi_c.UseVisualStyleBackColor = True
        Me.chiudi_c.TabIndex = 49
        Me.chiudi_c.Name = "chiudi_c"
        '
        'informa_c
        '
        Me.informa_c.Location = New System.Drawing.Point(8, 628)
        Me.informa_c.Size = New System.Drawing.Size(964, 20)
        Me.informa_c.ForeColor = System.Drawing.Color.DarkBlue
        Me.informa_c.Name = "informa_c"
        '
        'aggiunte di gb_profili_c
        '
        Me.gb_profili_c.Controls.Add(Me.Label1)
        Me.gb_profili_c.Controls.Add(Me.trave_c)
        Me.gb_profili_c.Controls.Add(Me.Label2)
        Me.gb_profili_c.Controls.Add(Me.arcareccio_c)
        Me.gb_profili_c.Controls.Add(Me.Label3)
        Me.gb_profili_c.Controls.Add(Me.acciaio_c)
        Me.gb_profili_c.Controls.Add(Me.Label4)
        Me.gb_profili_c.Controls.Add(Me.viti_c)
        Me.gb_profili_c.Controls.Add(Me.infomat_c)
        '
        'aggiunte di gb_piastra_c
        '
        Me.gb_piastra_c.Controls.Add(Me.Label5)
        Me.gb_piastra_c.Controls.Add(Me.pia_larg_c)
        Me.gb_piastra_c.Controls.Add(Me.Label6)
        Me.gb_piastra_c.Controls.Add(Me.pia_alt_c)
        Me.gb_piastra_c.Controls.Add(Me.Label7)
        Me.gb_piastra_c.Controls.Add(Me.pia_spe_c)
        Me.gb_piastra_c.Controls.Add(Me.Label8)
        Me.gb_piastra_c.Controls.Add(Me.bul_tipo_c)
        Me.gb_piastra_c.Controls.Add(Me.Label9)
        Me.gb_piastra_c.Controls.Add(Me.bul_e1_c)
        Me.gb_piastra_c.Controls.Add(Me.Label10)
        Me.gb_piastra_c.Controls.Add(Me.bul_e2_c)
        Me.gb_piastra_c.Controls.Add(Me.Label11)
        Me.gb_piastra_c.Controls.Add(Me.bul_foro_c)
        Me.gb_piastra_c.Controls.Add(Me.bul_forauto_c)
        '
        'aggiunte di gb_fazzoletti_c
        '
        Me.gb_fazzoletti_c.Controls.Add(Me.Label12)
        Me.gb_fazzoletti_c.Controls.Add(Me.faz_lung_c)
        Me.gb_fazzoletti_c.Controls.Add(Me.Label13)
        Me.gb_fazzoletti_c.Controls.Add(Me.faz_alt_c)
        Me.gb_fazzoletti_c.Controls.Add(Me.Label14)
        Me.gb_fazzoletti_c.Controls.Add(Me.faz_spe_c)
        Me.gb_fazzoletti_c.Controls.Add(Me.Label15)
        Me.gb_fazzoletti_c.Controls.Add(Me.faz_rientr_c)
        Me.gb_fazzoletti_c.Controls.Add(Me.Label16)
        Me.gb_fazzoletti_c.Controls.Add(Me.faz_incl_c)
        Me.gb_fazzoletti_c.Controls.Add(Me.Label17)
        Me.gb_fazzoletti_c.Controls.Add(Me.sald_lato1_c)
        Me.gb_fazzoletti_c.Controls.Add(Me.Label18)
        Me.gb_fazzoletti_c.Controls.Add(Me.sald_tipover_c)
        '
        'aggiunte di gb_nervature_c
        '
        Me.gb_nervature_c.Controls.Add(Me.Label19)
        Me.gb_nervature_c.Controls.Add(Me.nerv_num_c)
        Me.gb_nervature_c.Controls.Add(Me.Label20)
        Me.gb_nervature_c.Controls.Add(Me.nerv_spe_c)
        Me.gb_nervature_c.Controls.Add(Me.Label21)
        Me.gb_nervature_c.Controls.Add(Me.sald_lato2_c)
        Me.gb_nervature_c.Controls.Add(Me.flan_forze_contatto_c)
        Me.gb_nervature_c.Controls.Add(Me.flan_fine_trave_c)
        '
        'aggiunte di gb_sollecitazioni_c
        '
        Me.gb_sollecitazioni_c.Controls.Add(Me.sol_testo_c)
        Me.gb_sollecitazioni_c.Controls.Add(Me.sol_modifica_c)
        Me.gb_sollecitazioni_c.Controls.Add(Me.Label22)
        Me.gb_sollecitazioni_c.Controls.Add(Me.nodi3d_c)
        Me.gb_sollecitazioni_c.Controls.Add(Me.casi3d_c)
        Me.gb_sollecitazioni_c.Controls.Add(Me.sol_da3d_c)
        Me.gb_sollecitazioni_c.Controls.Add(Me.Label23)
        Me.gb_sollecitazioni_c.Controls.Add(Me.sol_deltaX_tipo_c)
        Me.gb_sollecitazioni_c.Controls.Add(Me.Label24)
        Me.gb_sollecitazioni_c.Controls.Add(Me.sol_deltaX_c)
        '
        'NA1_00_principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LemonChiffon
        Me.ClientSize = New System.Drawing.Size(980, 654)
        Me.Controls.Add(Me.gb_profili_c)
        Me.Controls.Add(Me.gb_piastra_c)
        Me.Controls.Add(Me.gb_fazzoletti_c)
        Me.Controls.Add(Me.gb_nervature_c)
        Me.Controls.Add(Me.gb_sollecitazioni_c)
        Me.Controls.Add(Me.pb_disegno_c)
        Me.Controls.Add(Me.CB_contr_geometria_c)
        Me.Controls.Add(Me.TB_contr_geometria_c)
        Me.Controls.Add(Me.CK_relazione_estesa_c)
        Me.Controls.Add(Me.CK_relazione_commentata_c)
        Me.Controls.Add(Me.CK_relazione_rtf_c)
        Me.Controls.Add(Me.apri_c)
        Me.Controls.Add(Me.salva_c)
        Me.Controls.Add(Me.salvacome_c)
        Me.Controls.Add(Me.verifiche_c)
        Me.Controls.Add(Me.relazione_c)
        Me.Controls.Add(Me.vis3d_c)
        Me.Controls.Add(Me.immagini_c)
        Me.Controls.Add(Me.chiudi_c)
        Me.Controls.Add(Me.informa_c)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "NA1_00_principale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NODO TRAVE SU TRAVE"
        Me.gb_profili_c.ResumeLayout(False)
        Me.gb_profili_c.PerformLayout()
        Me.gb_piastra_c.ResumeLayout(False)
        Me.gb_piastra_c.PerformLayout()
        Me.gb_fazzoletti_c.ResumeLayout(False)
        Me.gb_fazzoletti_c.PerformLayout()
        Me.gb_nervature_c.ResumeLayout(False)
        Me.gb_nervature_c.PerformLayout()
        Me.gb_sollecitazioni_c.ResumeLayout(False)
        Me.gb_sollecitazioni_c.PerformLayout()
        CType(Me.pb_disegno_c, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gb_profili_c As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents trave_c As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents arcareccio_c As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents acciaio_c As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents viti_c As System.Windows.Forms.ComboBox
    Friend WithEvents infomat_c As System.Windows.Forms.Label
    Friend WithEvents gb_piastra_c As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pia_larg_c As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pia_alt_c As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pia_spe_c As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents bul_tipo_c As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents bul_e1_c As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents bul_e2_c As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents bul_foro_c As System.Windows.Forms.TextBox
    Friend WithEvents bul_forauto_c As System.Windows.Forms.CheckBox
    Friend WithEvents gb_fazzoletti_c As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents faz_lung_c As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents faz_alt_c As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents faz_spe_c As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents faz_rientr_c As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents faz_incl_c As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents sald_lato1_c As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents sald_tipover_c As System.Windows.Forms.ComboBox
    Friend WithEvents gb_nervature_c As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents nerv_num_c As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents nerv_spe_c As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents sald_lato2_c As System.Windows.Forms.TextBox
    Friend WithEvents flan_forze_contatto_c As System.Windows.Forms.CheckBox
    Friend WithEvents flan_fine_trave_c As System.Windows.Forms.CheckBox
    Friend WithEvents gb_sollecitazioni_c As System.Windows.Forms.GroupBox
    Friend WithEvents sol_testo_c As System.Windows.Forms.TextBox
    Friend WithEvents sol_modifica_c As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents nodi3d_c As System.Windows.Forms.TextBox
    Friend WithEvents casi3d_c As System.Windows.Forms.CheckedListBox
    Friend WithEvents sol_da3d_c As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents sol_deltaX_tipo_c As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents sol_deltaX_c As System.Windows.Forms.TextBox
    Friend WithEvents pb_disegno_c As System.Windows.Forms.PictureBox
    Friend WithEvents CB_contr_geometria_c As System.Windows.Forms.CheckBox
    Friend WithEvents TB_contr_geometria_c As System.Windows.Forms.TextBox
    Friend WithEvents CK_relazione_estesa_c As System.Windows.Forms.CheckBox
    Friend WithEvents CK_relazione_commentata_c As System.Windows.Forms.CheckBox
    Friend WithEvents CK_relazione_rtf_c As System.Windows.Forms.CheckBox
    Friend WithEvents apri_c As System.Windows.Forms.Button
    Friend WithEvents salva_c As System.Windows.Forms.Button
    Friend WithEvents salvacome_c As System.Windows.Forms.Button
    Friend WithEvents verifiche_c As System.Windows.Forms.Button
    Friend WithEvents relazione_c As System.Windows.Forms.Button
    Friend WithEvents vis3d_c As System.Windows.Forms.Button
    Friend WithEvents immagini_c As System.Windows.Forms.Button
    Friend WithEvents chiudi_c As System.Windows.Forms.Button
    Friend WithEvents informa_c As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PotereCalorifico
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PotereCalorifico))
        Me.c_col = New MideVan.CtrPanColonna()
        Me.c_ten1 = New MideVan.CtrPanTendina()
        Me.c_pan1 = New System.Windows.Forms.Panel()
        Me.bt_elim_mobilio = New System.Windows.Forms.Button()
        Me.bt_agg_mobilio = New System.Windows.Forms.Button()
        Me.gri_mobilio = New MideVan.CtrGriStringhe()
        Me.c_ten2 = New MideVan.CtrPanTendina()
        Me.c_pan2 = New System.Windows.Forms.Panel()
        Me.bt_eli_costru = New System.Windows.Forms.Button()
        Me.bt_agg_costru = New System.Windows.Forms.Button()
        Me.gri_costruzione = New MideVan.CtrGriStringhe()
        Me.c_ten3 = New MideVan.CtrPanTendina()
        Me.c_pan3 = New System.Windows.Forms.Panel()
        Me.bt_eli_carta = New System.Windows.Forms.Button()
        Me.bt_agg_carta = New System.Windows.Forms.Button()
        Me.gri_carta = New MideVan.CtrGriStringhe()
        Me.c_ten4 = New MideVan.CtrPanTendina()
        Me.c_pan4 = New System.Windows.Forms.Panel()
        Me.bt_eli_plast = New System.Windows.Forms.Button()
        Me.bt_agg_plast = New System.Windows.Forms.Button()
        Me.gri_plastica = New MideVan.CtrGriStringhe()
        Me.c_ten5 = New MideVan.CtrPanTendina()
        Me.c_pan5 = New System.Windows.Forms.Panel()
        Me.bt_eli_tessi = New System.Windows.Forms.Button()
        Me.bt_agg_tessi = New System.Windows.Forms.Button()
        Me.gri_tessuto = New MideVan.CtrGriStringhe()
        Me.c_ten6 = New MideVan.CtrPanTendina()
        Me.c_pan6 = New System.Windows.Forms.Panel()
        Me.bt_eli_combu = New System.Windows.Forms.Button()
        Me.bt_agg_combu = New System.Windows.Forms.Button()
        Me.gri_combustibile = New MideVan.CtrGriStringhe()
        Me.c_ten7 = New MideVan.CtrPanTendina()
        Me.c_pan7 = New System.Windows.Forms.Panel()
        Me.bt_eli_aliment = New System.Windows.Forms.Button()
        Me.bt_agg_aliment = New System.Windows.Forms.Button()
        Me.gri_alimentari = New MideVan.CtrGriStringhe()
        Me.c_ten8 = New MideVan.CtrPanTendina()
        Me.c_pan8 = New System.Windows.Forms.Panel()
        Me.bt_eli_liqui = New System.Windows.Forms.Button()
        Me.bt_agg_liqui = New System.Windows.Forms.Button()
        Me.gri_liquidi = New MideVan.CtrGriStringhe()
        Me.c_ten9 = New MideVan.CtrPanTendina()
        Me.c_pan9 = New System.Windows.Forms.Panel()
        Me.bt_eli_varie = New System.Windows.Forms.Button()
        Me.bt_agg_varie = New System.Windows.Forms.Button()
        Me.gri_varie = New MideVan.CtrGriStringhe()
        Me.b_ok = New System.Windows.Forms.Button()
        Me.b_annulla = New System.Windows.Forms.Button()
        Me.b_reset = New System.Windows.Forms.Button()
        Me.b_custom = New System.Windows.Forms.Button()
        Me.c_pan_col = New System.Windows.Forms.Panel()
        Me.bt_maunale2 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.c_col.SuspendLayout()
        Me.c_ten1.SuspendLayout()
        Me.c_pan1.SuspendLayout()
        Me.c_ten2.SuspendLayout()
        Me.c_pan2.SuspendLayout()
        Me.c_ten3.SuspendLayout()
        Me.c_pan3.SuspendLayout()
        Me.c_ten4.SuspendLayout()
        Me.c_pan4.SuspendLayout()
        Me.c_ten5.SuspendLayout()
        Me.c_pan5.SuspendLayout()
        Me.c_ten6.SuspendLayout()
        Me.c_pan6.SuspendLayout()
        Me.c_ten7.SuspendLayout()
        Me.c_pan7.SuspendLayout()
        Me.c_ten8.SuspendLayout()
        Me.c_pan8.SuspendLayout()
        Me.c_ten9.SuspendLayout()
        Me.c_pan9.SuspendLayout()
        Me.c_pan_col.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_col
        '
        Me.c_col.AutoSize = True
        Me.c_col.Controls.Add(Me.c_ten1)
        Me.c_col.Controls.Add(Me.c_ten2)
        Me.c_col.Controls.Add(Me.c_ten3)
        Me.c_col.Controls.Add(Me.c_ten4)
        Me.c_col.Controls.Add(Me.c_ten5)
        Me.c_col.Controls.Add(Me.c_ten6)
        Me.c_col.Controls.Add(Me.c_ten7)
        Me.c_col.Controls.Add(Me.c_ten8)
        Me.c_col.Controls.Add(Me.c_ten9)
        Me.c_col.Location = New System.Drawing.Point(3, 3)
        Me.c_col.Name = "c_col"
        Me.c_col.Size = New System.Drawing.Size(315, 1494)
        Me.c_col.TabIndex = 0
        '
        'c_ten1
        '
        Me.c_ten1.Controls.Add(Me.c_pan1)
        Me.c_ten1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_ten1.Location = New System.Drawing.Point(3, 3)
        Me.c_ten1.Name = "c_ten1"
        Me.c_ten1.PanColoreSfondoTitolo0 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.c_ten1.PanColoreSfondoTitolo1 = System.Drawing.Color.White
        Me.c_ten1.PanColoreTestoTitolo = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(195, Byte), Integer))
        Me.c_ten1.PanTipoDisegno = MideVan.CtrPanTendina.TipoDisegno.Gradiente_C
        Me.c_ten1.PanTitolo = "Mobilio"
        Me.c_ten1.Size = New System.Drawing.Size(309, 160)
        Me.c_ten1.TabIndex = 0
        '
        'c_pan1
        '
        Me.c_pan1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_pan1.Controls.Add(Me.bt_elim_mobilio)
        Me.c_pan1.Controls.Add(Me.bt_agg_mobilio)
        Me.c_pan1.Controls.Add(Me.gri_mobilio)
        Me.c_pan1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan1.Location = New System.Drawing.Point(0, 20)
        Me.c_pan1.Name = "c_pan1"
        Me.c_pan1.Size = New System.Drawing.Size(309, 140)
        Me.c_pan1.TabIndex = 0
        '
        'bt_elim_mobilio
        '
        Me.bt_elim_mobilio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bt_elim_mobilio.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_elim_mobilio.Location = New System.Drawing.Point(28, 2)
        Me.bt_elim_mobilio.Name = "bt_elim_mobilio"
        Me.bt_elim_mobilio.Size = New System.Drawing.Size(24, 24)
        Me.bt_elim_mobilio.TabIndex = 131
        Me.bt_elim_mobilio.Text = "E"
        Me.ToolTip1.SetToolTip(Me.bt_elim_mobilio, "Elimina un materiale")
        Me.bt_elim_mobilio.UseVisualStyleBackColor = False
        '
        'bt_agg_mobilio
        '
        Me.bt_agg_mobilio.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.bt_agg_mobilio.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_agg_mobilio.Location = New System.Drawing.Point(3, 2)
        Me.bt_agg_mobilio.Name = "bt_agg_mobilio"
        Me.bt_agg_mobilio.Size = New System.Drawing.Size(24, 24)
        Me.bt_agg_mobilio.TabIndex = 130
        Me.bt_agg_mobilio.Text = "A"
        Me.ToolTip1.SetToolTip(Me.bt_agg_mobilio, "Aggiungi un materiale")
        Me.bt_agg_mobilio.UseVisualStyleBackColor = False
        '
        'gri_mobilio
        '
        Me.gri_mobilio.AutoScroll = True
        Me.gri_mobilio.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_mobilio.BackColor = System.Drawing.SystemColors.Window
        Me.gri_mobilio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_mobilio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_mobilio.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gri_mobilio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_mobilio.GriBloccaIntestazione = True
        Me.gri_mobilio.Location = New System.Drawing.Point(0, 0)
        Me.gri_mobilio.Name = "gri_mobilio"
        Me.gri_mobilio.Size = New System.Drawing.Size(309, 140)
        Me.gri_mobilio.TabIndex = 129
        '
        'c_ten2
        '
        Me.c_ten2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_ten2.Controls.Add(Me.c_pan2)
        Me.c_ten2.Location = New System.Drawing.Point(3, 169)
        Me.c_ten2.Name = "c_ten2"
        Me.c_ten2.PanTipoDisegno = MideVan.CtrPanTendina.TipoDisegno.Gradiente_C
        Me.c_ten2.PanTitolo = "Materiali da costruzione"
        Me.c_ten2.Size = New System.Drawing.Size(309, 160)
        Me.c_ten2.TabIndex = 1
        '
        'c_pan2
        '
        Me.c_pan2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_pan2.Controls.Add(Me.bt_eli_costru)
        Me.c_pan2.Controls.Add(Me.bt_agg_costru)
        Me.c_pan2.Controls.Add(Me.gri_costruzione)
        Me.c_pan2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan2.Location = New System.Drawing.Point(0, 20)
        Me.c_pan2.Name = "c_pan2"
        Me.c_pan2.Size = New System.Drawing.Size(309, 140)
        Me.c_pan2.TabIndex = 0
        '
        'bt_eli_costru
        '
        Me.bt_eli_costru.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bt_eli_costru.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_eli_costru.Location = New System.Drawing.Point(27, 2)
        Me.bt_eli_costru.Name = "bt_eli_costru"
        Me.bt_eli_costru.Size = New System.Drawing.Size(24, 24)
        Me.bt_eli_costru.TabIndex = 133
        Me.bt_eli_costru.Text = "E"
        Me.ToolTip1.SetToolTip(Me.bt_eli_costru, "Elimina un materiale")
        Me.bt_eli_costru.UseVisualStyleBackColor = False
        '
        'bt_agg_costru
        '
        Me.bt_agg_costru.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.bt_agg_costru.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_agg_costru.Location = New System.Drawing.Point(3, 2)
        Me.bt_agg_costru.Name = "bt_agg_costru"
        Me.bt_agg_costru.Size = New System.Drawing.Size(24, 24)
        Me.bt_agg_costru.TabIndex = 132
        Me.bt_agg_costru.Text = "A"
        Me.ToolTip1.SetToolTip(Me.bt_agg_costru, "Aggiungi un materiale")
        Me.bt_agg_costru.UseVisualStyleBackColor = False
        '
        'gri_costruzione
        '
        Me.gri_costruzione.AutoScroll = True
        Me.gri_costruzione.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_costruzione.BackColor = System.Drawing.SystemColors.Window
        Me.gri_costruzione.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_costruzione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_costruzione.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_costruzione.GriBloccaIntestazione = True
        Me.gri_costruzione.GriSelezioneMultipla = True
        Me.gri_costruzione.Location = New System.Drawing.Point(0, 0)
        Me.gri_costruzione.Name = "gri_costruzione"
        Me.gri_costruzione.Size = New System.Drawing.Size(309, 140)
        Me.gri_costruzione.TabIndex = 130
        '
        'c_ten3
        '
        Me.c_ten3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_ten3.Controls.Add(Me.c_pan3)
        Me.c_ten3.Location = New System.Drawing.Point(3, 335)
        Me.c_ten3.Name = "c_ten3"
        Me.c_ten3.PanTipoDisegno = MideVan.CtrPanTendina.TipoDisegno.Gradiente_C
        Me.c_ten3.PanTitolo = "Materiali cartacei"
        Me.c_ten3.Size = New System.Drawing.Size(309, 160)
        Me.c_ten3.TabIndex = 2
        '
        'c_pan3
        '
        Me.c_pan3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_pan3.Controls.Add(Me.bt_eli_carta)
        Me.c_pan3.Controls.Add(Me.bt_agg_carta)
        Me.c_pan3.Controls.Add(Me.gri_carta)
        Me.c_pan3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan3.Location = New System.Drawing.Point(0, 20)
        Me.c_pan3.Name = "c_pan3"
        Me.c_pan3.Size = New System.Drawing.Size(309, 140)
        Me.c_pan3.TabIndex = 0
        '
        'bt_eli_carta
        '
        Me.bt_eli_carta.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bt_eli_carta.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_eli_carta.Location = New System.Drawing.Point(27, 3)
        Me.bt_eli_carta.Name = "bt_eli_carta"
        Me.bt_eli_carta.Size = New System.Drawing.Size(24, 24)
        Me.bt_eli_carta.TabIndex = 135
        Me.bt_eli_carta.Text = "E"
        Me.ToolTip1.SetToolTip(Me.bt_eli_carta, "Elimina un materiale")
        Me.bt_eli_carta.UseVisualStyleBackColor = False
        '
        'bt_agg_carta
        '
        Me.bt_agg_carta.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.bt_agg_carta.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_agg_carta.Location = New System.Drawing.Point(3, 3)
        Me.bt_agg_carta.Name = "bt_agg_carta"
        Me.bt_agg_carta.Size = New System.Drawing.Size(24, 24)
        Me.bt_agg_carta.TabIndex = 134
        Me.bt_agg_carta.Text = "A"
        Me.ToolTip1.SetToolTip(Me.bt_agg_carta, "Aggiungi un materiale")
        Me.bt_agg_carta.UseVisualStyleBackColor = False
        '
        'gri_carta
        '
        Me.gri_carta.AutoScroll = True
        Me.gri_carta.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_carta.BackColor = System.Drawing.SystemColors.Window
        Me.gri_carta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_carta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_carta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_carta.GriBloccaIntestazione = True
        Me.gri_carta.GriSelezioneMultipla = True
        Me.gri_carta.Location = New System.Drawing.Point(0, 0)
        Me.gri_carta.Name = "gri_carta"
        Me.gri_carta.Size = New System.Drawing.Size(309, 140)
        Me.gri_carta.TabIndex = 130
        '
        'c_ten4
        '
        Me.c_ten4.Controls.Add(Me.c_pan4)
        Me.c_ten4.Location = New System.Drawing.Point(3, 501)
        Me.c_ten4.Name = "c_ten4"
        Me.c_ten4.PanTipoDisegno = MideVan.CtrPanTendina.TipoDisegno.Gradiente_C
        Me.c_ten4.PanTitolo = "Materiali plastici"
        Me.c_ten4.Size = New System.Drawing.Size(309, 160)
        Me.c_ten4.TabIndex = 3
        '
        'c_pan4
        '
        Me.c_pan4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_pan4.Controls.Add(Me.bt_eli_plast)
        Me.c_pan4.Controls.Add(Me.bt_agg_plast)
        Me.c_pan4.Controls.Add(Me.gri_plastica)
        Me.c_pan4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan4.Location = New System.Drawing.Point(0, 20)
        Me.c_pan4.Name = "c_pan4"
        Me.c_pan4.Size = New System.Drawing.Size(309, 140)
        Me.c_pan4.TabIndex = 0
        '
        'bt_eli_plast
        '
        Me.bt_eli_plast.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bt_eli_plast.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_eli_plast.Location = New System.Drawing.Point(27, 3)
        Me.bt_eli_plast.Name = "bt_eli_plast"
        Me.bt_eli_plast.Size = New System.Drawing.Size(24, 24)
        Me.bt_eli_plast.TabIndex = 135
        Me.bt_eli_plast.Text = "E"
        Me.ToolTip1.SetToolTip(Me.bt_eli_plast, "Elimina un materiale")
        Me.bt_eli_plast.UseVisualStyleBackColor = False
        '
        'bt_agg_plast
        '
        Me.bt_agg_plast.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.bt_agg_plast.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_agg_plast.Location = New System.Drawing.Point(3, 3)
        Me.bt_agg_plast.Name = "bt_agg_plast"
        Me.bt_agg_plast.Size = New System.Drawing.Size(24, 24)
        Me.bt_agg_plast.TabIndex = 134
        Me.bt_agg_plast.Text = "A"
        Me.ToolTip1.SetToolTip(Me.bt_agg_plast, "Aggiungi un materiale")
        Me.bt_agg_plast.UseVisualStyleBackColor = False
        '
        'gri_plastica
        '
        Me.gri_plastica.AutoScroll = True
        Me.gri_plastica.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_plastica.BackColor = System.Drawing.SystemColors.Window
        Me.gri_plastica.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_plastica.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_plastica.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_plastica.GriBloccaIntestazione = True
        Me.gri_plastica.GriSelezioneMultipla = True
        Me.gri_plastica.Location = New System.Drawing.Point(0, 0)
        Me.gri_plastica.Name = "gri_plastica"
        Me.gri_plastica.Size = New System.Drawing.Size(309, 140)
        Me.gri_plastica.TabIndex = 130
        '
        'c_ten5
        '
        Me.c_ten5.Controls.Add(Me.c_pan5)
        Me.c_ten5.Location = New System.Drawing.Point(3, 667)
        Me.c_ten5.Name = "c_ten5"
        Me.c_ten5.PanTipoDisegno = MideVan.CtrPanTendina.TipoDisegno.Gradiente_C
        Me.c_ten5.PanTitolo = "Materiali tessili"
        Me.c_ten5.Size = New System.Drawing.Size(309, 160)
        Me.c_ten5.TabIndex = 4
        '
        'c_pan5
        '
        Me.c_pan5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_pan5.Controls.Add(Me.bt_eli_tessi)
        Me.c_pan5.Controls.Add(Me.bt_agg_tessi)
        Me.c_pan5.Controls.Add(Me.gri_tessuto)
        Me.c_pan5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan5.Location = New System.Drawing.Point(0, 20)
        Me.c_pan5.Name = "c_pan5"
        Me.c_pan5.Size = New System.Drawing.Size(309, 140)
        Me.c_pan5.TabIndex = 0
        '
        'bt_eli_tessi
        '
        Me.bt_eli_tessi.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bt_eli_tessi.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_eli_tessi.Location = New System.Drawing.Point(27, 3)
        Me.bt_eli_tessi.Name = "bt_eli_tessi"
        Me.bt_eli_tessi.Size = New System.Drawing.Size(24, 24)
        Me.bt_eli_tessi.TabIndex = 137
        Me.bt_eli_tessi.Text = "E"
        Me.ToolTip1.SetToolTip(Me.bt_eli_tessi, "Elimina un materiale")
        Me.bt_eli_tessi.UseVisualStyleBackColor = False
        '
        'bt_agg_tessi
        '
        Me.bt_agg_tessi.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.bt_agg_tessi.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_agg_tessi.Location = New System.Drawing.Point(3, 3)
        Me.bt_agg_tessi.Name = "bt_agg_tessi"
        Me.bt_agg_tessi.Size = New System.Drawing.Size(24, 24)
        Me.bt_agg_tessi.TabIndex = 136
        Me.bt_agg_tessi.Text = "A"
        Me.ToolTip1.SetToolTip(Me.bt_agg_tessi, "Aggiungi un materiale")
        Me.bt_agg_tessi.UseVisualStyleBackColor = False
        '
        'gri_tessuto
        '
        Me.gri_tessuto.AutoScroll = True
        Me.gri_tessuto.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_tessuto.BackColor = System.Drawing.SystemColors.Window
        Me.gri_tessuto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_tessuto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_tessuto.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_tessuto.GriBloccaIntestazione = True
        Me.gri_tessuto.GriSelezioneMultipla = True
        Me.gri_tessuto.Location = New System.Drawing.Point(0, 0)
        Me.gri_tessuto.Name = "gri_tessuto"
        Me.gri_tessuto.Size = New System.Drawing.Size(309, 140)
        Me.gri_tessuto.TabIndex = 130
        '
        'c_ten6
        '
        Me.c_ten6.Controls.Add(Me.c_pan6)
        Me.c_ten6.Location = New System.Drawing.Point(3, 833)
        Me.c_ten6.Name = "c_ten6"
        Me.c_ten6.PanTipoDisegno = MideVan.CtrPanTendina.TipoDisegno.Gradiente_C
        Me.c_ten6.PanTitolo = "Materiali combustibili"
        Me.c_ten6.Size = New System.Drawing.Size(309, 160)
        Me.c_ten6.TabIndex = 5
        '
        'c_pan6
        '
        Me.c_pan6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_pan6.Controls.Add(Me.bt_eli_combu)
        Me.c_pan6.Controls.Add(Me.bt_agg_combu)
        Me.c_pan6.Controls.Add(Me.gri_combustibile)
        Me.c_pan6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan6.Location = New System.Drawing.Point(0, 20)
        Me.c_pan6.Name = "c_pan6"
        Me.c_pan6.Size = New System.Drawing.Size(309, 140)
        Me.c_pan6.TabIndex = 0
        '
        'bt_eli_combu
        '
        Me.bt_eli_combu.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bt_eli_combu.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_eli_combu.Location = New System.Drawing.Point(27, 3)
        Me.bt_eli_combu.Name = "bt_eli_combu"
        Me.bt_eli_combu.Size = New System.Drawing.Size(24, 24)
        Me.bt_eli_combu.TabIndex = 139
        Me.bt_eli_combu.Text = "E"
        Me.ToolTip1.SetToolTip(Me.bt_eli_combu, "Elimina un materiale")
        Me.bt_eli_combu.UseVisualStyleBackColor = False
        '
        'bt_agg_combu
        '
        Me.bt_agg_combu.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.bt_agg_combu.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_agg_combu.Location = New System.Drawing.Point(3, 3)
        Me.bt_agg_combu.Name = "bt_agg_combu"
        Me.bt_agg_combu.Size = New System.Drawing.Size(24, 24)
        Me.bt_agg_combu.TabIndex = 138
        Me.bt_agg_combu.Text = "A"
        Me.ToolTip1.SetToolTip(Me.bt_agg_combu, "Aggiungi un materiale")
        Me.bt_agg_combu.UseVisualStyleBackColor = False
        '
        'gri_combustibile
        '
        Me.gri_combustibile.AutoScroll = True
        Me.gri_combustibile.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_combustibile.BackColor = System.Drawing.SystemColors.Window
        Me.gri_combustibile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_combustibile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_combustibile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_combustibile.GriBloccaIntestazione = True
        Me.gri_combustibile.GriSelezioneMultipla = True
        Me.gri_combustibile.Location = New System.Drawing.Point(0, 0)
        Me.gri_combustibile.Name = "gri_combustibile"
        Me.gri_combustibile.Size = New System.Drawing.Size(309, 140)
        Me.gri_combustibile.TabIndex = 130
        '
        'c_ten7
        '
        Me.c_ten7.Controls.Add(Me.c_pan7)
        Me.c_ten7.Location = New System.Drawing.Point(3, 999)
        Me.c_ten7.Name = "c_ten7"
        Me.c_ten7.PanTipoDisegno = MideVan.CtrPanTendina.TipoDisegno.Gradiente_C
        Me.c_ten7.PanTitolo = "Alimentari"
        Me.c_ten7.Size = New System.Drawing.Size(309, 160)
        Me.c_ten7.TabIndex = 6
        '
        'c_pan7
        '
        Me.c_pan7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_pan7.Controls.Add(Me.bt_eli_aliment)
        Me.c_pan7.Controls.Add(Me.bt_agg_aliment)
        Me.c_pan7.Controls.Add(Me.gri_alimentari)
        Me.c_pan7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan7.Location = New System.Drawing.Point(0, 20)
        Me.c_pan7.Name = "c_pan7"
        Me.c_pan7.Size = New System.Drawing.Size(309, 140)
        Me.c_pan7.TabIndex = 0
        '
        'bt_eli_aliment
        '
        Me.bt_eli_aliment.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bt_eli_aliment.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_eli_aliment.Location = New System.Drawing.Point(27, 3)
        Me.bt_eli_aliment.Name = "bt_eli_aliment"
        Me.bt_eli_aliment.Size = New System.Drawing.Size(24, 24)
        Me.bt_eli_aliment.TabIndex = 141
        Me.bt_eli_aliment.Text = "E"
        Me.ToolTip1.SetToolTip(Me.bt_eli_aliment, "Elimina un materiale")
        Me.bt_eli_aliment.UseVisualStyleBackColor = False
        '
        'bt_agg_aliment
        '
        Me.bt_agg_aliment.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.bt_agg_aliment.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_agg_aliment.Location = New System.Drawing.Point(3, 3)
        Me.bt_agg_aliment.Name = "bt_agg_aliment"
        Me.bt_agg_aliment.Size = New System.Drawing.Size(24, 24)
        Me.bt_agg_aliment.TabIndex = 140
        Me.bt_agg_aliment.Text = "A"
        Me.ToolTip1.SetToolTip(Me.bt_agg_aliment, "Aggiungi un materiale")
        Me.bt_agg_aliment.UseVisualStyleBackColor = False
        '
        'gri_alimentari
        '
        Me.gri_alimentari.AutoScroll = True
        Me.gri_alimentari.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_alimentari.BackColor = System.Drawing.SystemColors.Window
        Me.gri_alimentari.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_alimentari.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_alimentari.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_alimentari.GriBloccaIntestazione = True
        Me.gri_alimentari.GriSelezioneMultipla = True
        Me.gri_alimentari.Location = New System.Drawing.Point(0, 0)
        Me.gri_alimentari.Name = "gri_alimentari"
        Me.gri_alimentari.Size = New System.Drawing.Size(309, 140)
        Me.gri_alimentari.TabIndex = 130
        '
        'c_ten8
        '
        Me.c_ten8.Controls.Add(Me.c_pan8)
        Me.c_ten8.Location = New System.Drawing.Point(3, 1165)
        Me.c_ten8.Name = "c_ten8"
        Me.c_ten8.PanTipoDisegno = MideVan.CtrPanTendina.TipoDisegno.Gradiente_C
        Me.c_ten8.PanTitolo = "Liquidi"
        Me.c_ten8.Size = New System.Drawing.Size(309, 160)
        Me.c_ten8.TabIndex = 7
        '
        'c_pan8
        '
        Me.c_pan8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_pan8.Controls.Add(Me.bt_eli_liqui)
        Me.c_pan8.Controls.Add(Me.bt_agg_liqui)
        Me.c_pan8.Controls.Add(Me.gri_liquidi)
        Me.c_pan8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan8.Location = New System.Drawing.Point(0, 20)
        Me.c_pan8.Name = "c_pan8"
        Me.c_pan8.Size = New System.Drawing.Size(309, 140)
        Me.c_pan8.TabIndex = 0
        '
        'bt_eli_liqui
        '
        Me.bt_eli_liqui.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bt_eli_liqui.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_eli_liqui.Location = New System.Drawing.Point(27, 3)
        Me.bt_eli_liqui.Name = "bt_eli_liqui"
        Me.bt_eli_liqui.Size = New System.Drawing.Size(24, 24)
        Me.bt_eli_liqui.TabIndex = 143
        Me.bt_eli_liqui.Text = "E"
        Me.ToolTip1.SetToolTip(Me.bt_eli_liqui, "Elimina un materiale")
        Me.bt_eli_liqui.UseVisualStyleBackColor = False
        '
        'bt_agg_liqui
        '
        Me.bt_agg_liqui.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.bt_agg_liqui.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_agg_liqui.Location = New System.Drawing.Point(3, 3)
        Me.bt_agg_liqui.Name = "bt_agg_liqui"
        Me.bt_agg_liqui.Size = New System.Drawing.Size(24, 24)
        Me.bt_agg_liqui.TabIndex = 142
        Me.bt_agg_liqui.Text = "A"
        Me.ToolTip1.SetToolTip(Me.bt_agg_liqui, "Aggiungi un materiale")
        Me.bt_agg_liqui.UseVisualStyleBackColor = False
        '
        'gri_liquidi
        '
        Me.gri_liquidi.AutoScroll = True
        Me.gri_liquidi.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_liquidi.BackColor = System.Drawing.SystemColors.Window
        Me.gri_liquidi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_liquidi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_liquidi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_liquidi.GriBloccaIntestazione = True
        Me.gri_liquidi.GriSelezioneMultipla = True
        Me.gri_liquidi.Location = New System.Drawing.Point(0, 0)
        Me.gri_liquidi.Name = "gri_liquidi"
        Me.gri_liquidi.Size = New System.Drawing.Size(309, 140)
        Me.gri_liquidi.TabIndex = 130
        '
        'c_ten9
        '
        Me.c_ten9.Controls.Add(Me.c_pan9)
        Me.c_ten9.Location = New System.Drawing.Point(3, 1331)
        Me.c_ten9.Name = "c_ten9"
        Me.c_ten9.PanTipoDisegno = MideVan.CtrPanTendina.TipoDisegno.Gradiente_C
        Me.c_ten9.PanTitolo = "Varie"
        Me.c_ten9.Size = New System.Drawing.Size(309, 160)
        Me.c_ten9.TabIndex = 8
        '
        'c_pan9
        '
        Me.c_pan9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_pan9.Controls.Add(Me.bt_eli_varie)
        Me.c_pan9.Controls.Add(Me.bt_agg_varie)
        Me.c_pan9.Controls.Add(Me.gri_varie)
        Me.c_pan9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan9.Location = New System.Drawing.Point(0, 20)
        Me.c_pan9.Name = "c_pan9"
        Me.c_pan9.Size = New System.Drawing.Size(309, 140)
        Me.c_pan9.TabIndex = 0
        '
        'bt_eli_varie
        '
        Me.bt_eli_varie.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bt_eli_varie.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_eli_varie.Location = New System.Drawing.Point(27, 3)
        Me.bt_eli_varie.Name = "bt_eli_varie"
        Me.bt_eli_varie.Size = New System.Drawing.Size(24, 24)
        Me.bt_eli_varie.TabIndex = 145
        Me.bt_eli_varie.Text = "E"
        Me.ToolTip1.SetToolTip(Me.bt_eli_varie, "Elimina un materiale")
        Me.bt_eli_varie.UseVisualStyleBackColor = False
        '
        'bt_agg_varie
        '
        Me.bt_agg_varie.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.bt_agg_varie.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_agg_varie.Location = New System.Drawing.Point(3, 3)
        Me.bt_agg_varie.Name = "bt_agg_varie"
        Me.bt_agg_varie.Size = New System.Drawing.Size(24, 24)
        Me.bt_agg_varie.TabIndex = 144
        Me.bt_agg_varie.Text = "A"
        Me.ToolTip1.SetToolTip(Me.bt_agg_varie, "Aggiungi un materiale")
        Me.bt_agg_varie.UseVisualStyleBackColor = False
        '
        'gri_varie
        '
        Me.gri_varie.AutoScroll = True
        Me.gri_varie.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.gri_varie.BackColor = System.Drawing.SystemColors.Window
        Me.gri_varie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gri_varie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_varie.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gri_varie.GriBloccaIntestazione = True
        Me.gri_varie.GriSelezioneMultipla = True
        Me.gri_varie.Location = New System.Drawing.Point(0, 0)
        Me.gri_varie.Name = "gri_varie"
        Me.gri_varie.Size = New System.Drawing.Size(309, 140)
        Me.gri_varie.TabIndex = 130
        '
        'b_ok
        '
        Me.b_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.b_ok.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_ok.Image = CType(resources.GetObject("b_ok.Image"), System.Drawing.Image)
        Me.b_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.b_ok.Location = New System.Drawing.Point(262, 288)
        Me.b_ok.Name = "b_ok"
        Me.b_ok.Size = New System.Drawing.Size(85, 25)
        Me.b_ok.TabIndex = 1
        Me.b_ok.Text = "    Conferma"
        Me.b_ok.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.b_ok.UseVisualStyleBackColor = True
        '
        'b_annulla
        '
        Me.b_annulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.b_annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_annulla.Image = CType(resources.GetObject("b_annulla.Image"), System.Drawing.Image)
        Me.b_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.b_annulla.Location = New System.Drawing.Point(169, 288)
        Me.b_annulla.Name = "b_annulla"
        Me.b_annulla.Size = New System.Drawing.Size(85, 25)
        Me.b_annulla.TabIndex = 2
        Me.b_annulla.Text = "Annulla"
        Me.b_annulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.b_annulla.UseVisualStyleBackColor = True
        '
        'b_reset
        '
        Me.b_reset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.b_reset.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_reset.Image = CType(resources.GetObject("b_reset.Image"), System.Drawing.Image)
        Me.b_reset.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.b_reset.Location = New System.Drawing.Point(91, 273)
        Me.b_reset.Name = "b_reset"
        Me.b_reset.Size = New System.Drawing.Size(70, 40)
        Me.b_reset.TabIndex = 3
        Me.b_reset.Text = "Reset" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dei dati"
        Me.b_reset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.b_reset, "Inserisce i dati di default")
        Me.b_reset.UseVisualStyleBackColor = True
        '
        'b_custom
        '
        Me.b_custom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.b_custom.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_custom.Image = CType(resources.GetObject("b_custom.Image"), System.Drawing.Image)
        Me.b_custom.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.b_custom.Location = New System.Drawing.Point(14, 273)
        Me.b_custom.Name = "b_custom"
        Me.b_custom.Size = New System.Drawing.Size(70, 40)
        Me.b_custom.TabIndex = 4
        Me.b_custom.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in custom"
        Me.b_custom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.b_custom, "Salva i valori del potere calorifico" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "nella cartella ""Cust" & _
        "om""")
        Me.b_custom.UseVisualStyleBackColor = True
        '
        'c_pan_col
        '
        Me.c_pan_col.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_pan_col.AutoScroll = True
        Me.c_pan_col.Controls.Add(Me.c_col)
        Me.c_pan_col.Location = New System.Drawing.Point(12, 12)
        Me.c_pan_col.Name = "c_pan_col"
        Me.c_pan_col.Size = New System.Drawing.Size(337, 239)
        Me.c_pan_col.TabIndex = 5
        '
        'bt_maunale2
        '
        Me.bt_maunale2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt_maunale2.BackgroundImage = CType(resources.GetObject("bt_maunale2.BackgroundImage"), System.Drawing.Image)
        Me.bt_maunale2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.bt_maunale2.Location = New System.Drawing.Point(169, 262)
        Me.bt_maunale2.Name = "bt_maunale2"
        Me.bt_maunale2.Size = New System.Drawing.Size(25, 25)
        Me.bt_maunale2.TabIndex = 142
        Me.ToolTip1.SetToolTip(Me.bt_maunale2, "Visualizza il manuale")
        Me.bt_maunale2.UseVisualStyleBackColor = True
        '
        'PotereCalorifico
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(361, 333)
        Me.Controls.Add(Me.bt_maunale2)
        Me.Controls.Add(Me.b_ok)
        Me.Controls.Add(Me.c_pan_col)
        Me.Controls.Add(Me.b_reset)
        Me.Controls.Add(Me.b_custom)
        Me.Controls.Add(Me.b_annulla)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(369, 1000)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(369, 350)
        Me.Name = "PotereCalorifico"
        Me.ShowInTaskbar = False
        Me.Text = "Potere Calorifico Inferiore"
        Me.c_col.ResumeLayout(False)
        Me.c_ten1.ResumeLayout(False)
        Me.c_pan1.ResumeLayout(False)
        Me.c_ten2.ResumeLayout(False)
        Me.c_pan2.ResumeLayout(False)
        Me.c_ten3.ResumeLayout(False)
        Me.c_pan3.ResumeLayout(False)
        Me.c_ten4.ResumeLayout(False)
        Me.c_pan4.ResumeLayout(False)
        Me.c_ten5.ResumeLayout(False)
        Me.c_pan5.ResumeLayout(False)
        Me.c_ten6.ResumeLayout(False)
        Me.c_pan6.ResumeLayout(False)
        Me.c_ten7.ResumeLayout(False)
        Me.c_pan7.ResumeLayout(False)
        Me.c_ten8.ResumeLayout(False)
        Me.c_pan8.ResumeLayout(False)
        Me.c_ten9.ResumeLayout(False)
        Me.c_pan9.ResumeLayout(False)
        Me.c_pan_col.ResumeLayout(False)
        Me.c_pan_col.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents c_col As MideVan.CtrPanColonna
    Friend WithEvents c_ten1 As MideVan.CtrPanTendina
    Friend WithEvents c_pan1 As System.Windows.Forms.Panel
    Friend WithEvents c_ten2 As MideVan.CtrPanTendina
    Friend WithEvents c_pan2 As System.Windows.Forms.Panel
    Friend WithEvents c_ten8 As MideVan.CtrPanTendina
    Friend WithEvents c_pan8 As System.Windows.Forms.Panel
    Friend WithEvents c_ten7 As MideVan.CtrPanTendina
    Friend WithEvents c_pan7 As System.Windows.Forms.Panel
    Friend WithEvents c_ten6 As MideVan.CtrPanTendina
    Friend WithEvents c_pan6 As System.Windows.Forms.Panel
    Friend WithEvents c_ten5 As MideVan.CtrPanTendina
    Friend WithEvents c_pan5 As System.Windows.Forms.Panel
    Friend WithEvents c_ten4 As MideVan.CtrPanTendina
    Friend WithEvents c_pan4 As System.Windows.Forms.Panel
    Friend WithEvents c_ten3 As MideVan.CtrPanTendina
    Friend WithEvents c_pan3 As System.Windows.Forms.Panel
    Friend WithEvents c_ten9 As MideVan.CtrPanTendina
    Friend WithEvents c_pan9 As System.Windows.Forms.Panel
    Friend WithEvents gri_mobilio As MideVan.CtrGriStringhe
    Friend WithEvents gri_costruzione As MideVan.CtrGriStringhe
    Friend WithEvents gri_carta As MideVan.CtrGriStringhe
    Friend WithEvents gri_plastica As MideVan.CtrGriStringhe
    Friend WithEvents gri_tessuto As MideVan.CtrGriStringhe
    Friend WithEvents gri_combustibile As MideVan.CtrGriStringhe
    Friend WithEvents gri_alimentari As MideVan.CtrGriStringhe
    Friend WithEvents gri_liquidi As MideVan.CtrGriStringhe
    Friend WithEvents gri_varie As MideVan.CtrGriStringhe
    Friend WithEvents b_ok As System.Windows.Forms.Button
    Friend WithEvents b_annulla As System.Windows.Forms.Button
    Friend WithEvents b_reset As System.Windows.Forms.Button
    Friend WithEvents b_custom As System.Windows.Forms.Button
    Friend WithEvents c_pan_col As System.Windows.Forms.Panel
    Friend WithEvents bt_elim_mobilio As System.Windows.Forms.Button
    Friend WithEvents bt_agg_mobilio As System.Windows.Forms.Button
    Friend WithEvents bt_eli_costru As System.Windows.Forms.Button
    Friend WithEvents bt_agg_costru As System.Windows.Forms.Button
    Friend WithEvents bt_eli_plast As System.Windows.Forms.Button
    Friend WithEvents bt_agg_plast As System.Windows.Forms.Button
    Friend WithEvents bt_eli_carta As System.Windows.Forms.Button
    Friend WithEvents bt_agg_carta As System.Windows.Forms.Button
    Friend WithEvents bt_eli_tessi As System.Windows.Forms.Button
    Friend WithEvents bt_agg_tessi As System.Windows.Forms.Button
    Friend WithEvents bt_eli_combu As System.Windows.Forms.Button
    Friend WithEvents bt_agg_combu As System.Windows.Forms.Button
    Friend WithEvents bt_eli_aliment As System.Windows.Forms.Button
    Friend WithEvents bt_agg_aliment As System.Windows.Forms.Button
    Friend WithEvents bt_eli_liqui As System.Windows.Forms.Button
    Friend WithEvents bt_agg_liqui As System.Windows.Forms.Button
    Friend WithEvents bt_eli_varie As System.Windows.Forms.Button
    Friend WithEvents bt_agg_varie As System.Windows.Forms.Button
    Friend WithEvents bt_maunale2 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class

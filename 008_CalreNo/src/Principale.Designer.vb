<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Principale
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

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents m_file As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_nuovo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_esci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_carichi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_analisi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_esegui As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_infover As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_relazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_rel_crea As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_rel_sigma As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_rel_computo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_rel_sep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_rel_opz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_rel_opzsigma As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_pali As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_ispali As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_ispalificate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tc_dati As System.Windows.Forms.TabControl
    Friend WithEvents tp_punti As System.Windows.Forms.TabPage
    Friend WithEvents tp_plinti As System.Windows.Forms.TabPage
    Friend WithEvents tp_pilastri As System.Windows.Forms.TabPage
    Friend WithEvents tp_pali As System.Windows.Forms.TabPage
    Friend WithEvents tp_terreno As System.Windows.Forms.TabPage
    Friend WithEvents tp_norma As System.Windows.Forms.TabPage
    Friend WithEvents tp_travi As System.Windows.Forms.TabPage
    Friend WithEvents dgv_punti As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_plinti As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_pilastri As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_pali As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_terreni As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_strati As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_stratigrafie As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_prove As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_tipitrave As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_travi As System.Windows.Forms.DataGridView
    Friend WithEvents sc_travi As System.Windows.Forms.SplitContainer
    Friend WithEvents p_travi As System.Windows.Forms.Panel
    Friend WithEvents lb_tra_phi As System.Windows.Forms.Label
    Friend WithEvents txt_tra_phi As System.Windows.Forms.TextBox
    Friend WithEvents lb_tra_staf_phi As System.Windows.Forms.Label
    Friend WithEvents txt_tra_staf_phi As System.Windows.Forms.TextBox
    Friend WithEvents sc_terreno As System.Windows.Forms.SplitContainer
    Friend WithEvents sc_terreno2 As System.Windows.Forms.SplitContainer
    Friend WithEvents sc_terreno3 As System.Windows.Forms.SplitContainer
    Friend WithEvents lb_norma As System.Windows.Forms.Label
    Friend WithEvents cb_norma As System.Windows.Forms.ComboBox
    Friend WithEvents lb_approccio As System.Windows.Forms.Label
    Friend WithEvents cb_approccio As System.Windows.Forms.ComboBox
    Friend WithEvents ck_sisma As System.Windows.Forms.CheckBox
    Friend WithEvents lb_zona As System.Windows.Forms.Label
    Friend WithEvents cb_zona As System.Windows.Forms.ComboBox
    Friend WithEvents lb_grado As System.Windows.Forms.Label
    Friend WithEvents cb_grado As System.Windows.Forms.ComboBox
    Friend WithEvents lb_sottosuolo As System.Windows.Forms.Label
    Friend WithEvents cb_sottosuolo As System.Windows.Forms.ComboBox
    Friend WithEvents lb_ctop As System.Windows.Forms.Label
    Friend WithEvents cb_ctop As System.Windows.Forms.ComboBox
    Friend WithEvents lb_ag As System.Windows.Forms.Label
    Friend WithEvents txt_ag As System.Windows.Forms.TextBox
    Friend WithEvents lb_fo As System.Windows.Forms.Label
    Friend WithEvents txt_fo As System.Windows.Forms.TextBox
    Friend WithEvents p_info As System.Windows.Forms.Panel
    Friend WithEvents txt_info As System.Windows.Forms.TextBox
    Friend WithEvents lb_sem_dati As System.Windows.Forms.Label
    Friend WithEvents lb_sem_analisi As System.Windows.Forms.Label
    Friend WithEvents lb_sem_relazione As System.Windows.Forms.Label
    Friend WithEvents dlg_relazione As System.Windows.Forms.SaveFileDialog

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.m_file = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_nuovo = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_carichi = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_analisi = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_esegui = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_infover = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_relazione = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_rel_crea = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_rel_sigma = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_rel_computo = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_rel_sep = New System.Windows.Forms.ToolStripSeparator()
        Me.m_rel_opz = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_rel_opzsigma = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_pali = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_ispali = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_ispalificate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tc_dati = New System.Windows.Forms.TabControl()
        Me.tp_punti = New System.Windows.Forms.TabPage()
        Me.tp_plinti = New System.Windows.Forms.TabPage()
        Me.tp_pilastri = New System.Windows.Forms.TabPage()
        Me.tp_pali = New System.Windows.Forms.TabPage()
        Me.tp_terreno = New System.Windows.Forms.TabPage()
        Me.tp_norma = New System.Windows.Forms.TabPage()
        Me.tp_travi = New System.Windows.Forms.TabPage()
        Me.dgv_punti = New System.Windows.Forms.DataGridView()
        Me.dgv_plinti = New System.Windows.Forms.DataGridView()
        Me.dgv_pilastri = New System.Windows.Forms.DataGridView()
        Me.dgv_pali = New System.Windows.Forms.DataGridView()
        Me.dgv_terreni = New System.Windows.Forms.DataGridView()
        Me.dgv_strati = New System.Windows.Forms.DataGridView()
        Me.dgv_stratigrafie = New System.Windows.Forms.DataGridView()
        Me.dgv_prove = New System.Windows.Forms.DataGridView()
        Me.dgv_tipitrave = New System.Windows.Forms.DataGridView()
        Me.dgv_travi = New System.Windows.Forms.DataGridView()
        Me.sc_travi = New System.Windows.Forms.SplitContainer()
        Me.p_travi = New System.Windows.Forms.Panel()
        Me.lb_tra_phi = New System.Windows.Forms.Label()
        Me.txt_tra_phi = New System.Windows.Forms.TextBox()
        Me.lb_tra_staf_phi = New System.Windows.Forms.Label()
        Me.txt_tra_staf_phi = New System.Windows.Forms.TextBox()
        Me.sc_terreno = New System.Windows.Forms.SplitContainer()
        Me.sc_terreno2 = New System.Windows.Forms.SplitContainer()
        Me.sc_terreno3 = New System.Windows.Forms.SplitContainer()
        Me.lb_norma = New System.Windows.Forms.Label()
        Me.cb_norma = New System.Windows.Forms.ComboBox()
        Me.lb_approccio = New System.Windows.Forms.Label()
        Me.cb_approccio = New System.Windows.Forms.ComboBox()
        Me.ck_sisma = New System.Windows.Forms.CheckBox()
        Me.lb_zona = New System.Windows.Forms.Label()
        Me.cb_zona = New System.Windows.Forms.ComboBox()
        Me.lb_grado = New System.Windows.Forms.Label()
        Me.cb_grado = New System.Windows.Forms.ComboBox()
        Me.lb_sottosuolo = New System.Windows.Forms.Label()
        Me.cb_sottosuolo = New System.Windows.Forms.ComboBox()
        Me.lb_ctop = New System.Windows.Forms.Label()
        Me.cb_ctop = New System.Windows.Forms.ComboBox()
        Me.lb_ag = New System.Windows.Forms.Label()
        Me.txt_ag = New System.Windows.Forms.TextBox()
        Me.lb_fo = New System.Windows.Forms.Label()
        Me.txt_fo = New System.Windows.Forms.TextBox()
        Me.p_info = New System.Windows.Forms.Panel()
        Me.txt_info = New System.Windows.Forms.TextBox()
        Me.lb_sem_dati = New System.Windows.Forms.Label()
        Me.lb_sem_analisi = New System.Windows.Forms.Label()
        Me.lb_sem_relazione = New System.Windows.Forms.Label()
        Me.dlg_relazione = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.tc_dati.SuspendLayout()
        Me.p_info.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_file, Me.m_carichi, Me.m_analisi, Me.m_relazione, Me.m_pali})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(984, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'm_file
        '
        Me.m_file.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_nuovo, Me.m_esci})
        Me.m_file.Name = "m_file"
        Me.m_file.Text = "&File"
        Me.m_nuovo.Name = "m_nuovo"
        Me.m_nuovo.Text = "&Nuovo lavoro"
        Me.m_esci.Name = "m_esci"
        Me.m_esci.Text = "&Esci"
        '
        'm_carichi
        '
        Me.m_carichi.Name = "m_carichi"
        Me.m_carichi.Text = "&Casi di carico..."
        '
        'm_analisi
        '
        Me.m_analisi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_esegui, Me.m_infover})
        Me.m_analisi.Name = "m_analisi"
        Me.m_analisi.Text = "&Analisi"
        Me.m_esegui.Name = "m_esegui"
        Me.m_esegui.Text = "&Esegui analisi completa"
        Me.m_infover.Name = "m_infover"
        Me.m_infover.Text = "&Riassunto verifiche..."
        '
        'm_relazione
        '
        Me.m_relazione.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_rel_crea, Me.m_rel_sigma, Me.m_rel_computo, Me.m_rel_sep, Me.m_rel_opz, Me.m_rel_opzsigma})
        Me.m_relazione.Name = "m_relazione"
        Me.m_relazione.Text = "&Relazione"
        Me.m_rel_crea.Name = "m_rel_crea"
        Me.m_rel_crea.Text = "&Crea relazione..."
        Me.m_rel_sigma.Name = "m_rel_sigma"
        Me.m_rel_sigma.Text = "&Tensioni sul terreno per tutti i casi..."
        Me.m_rel_computo.Name = "m_rel_computo"
        Me.m_rel_computo.Text = "Computo &metrico..."
        Me.m_rel_sep.Name = "m_rel_sep"
        Me.m_rel_opz.Name = "m_rel_opz"
        Me.m_rel_opz.Text = "&Opzioni relazione..."
        Me.m_rel_opzsigma.Name = "m_rel_opzsigma"
        Me.m_rel_opzsigma.Text = "Opzioni relazione &tensioni..."
        '
        'm_pali
        '
        Me.m_pali.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_ispali, Me.m_ispalificate})
        Me.m_pali.Name = "m_pali"
        Me.m_pali.Text = "&Pali"
        Me.m_ispali.Name = "m_ispali"
        Me.m_ispali.Text = "Esporta in IS &Pali"
        Me.m_ispalificate.Name = "m_ispalificate"
        Me.m_ispalificate.Text = "Esporta in IS Pali&ficate"
        '
        'tc_dati
        '
        Me.tc_dati.Controls.Add(Me.tp_punti)
        Me.tc_dati.Controls.Add(Me.tp_plinti)
        Me.tc_dati.Controls.Add(Me.tp_pilastri)
        Me.tc_dati.Controls.Add(Me.tp_pali)
        Me.tc_dati.Controls.Add(Me.tp_travi)
        Me.tc_dati.Controls.Add(Me.tp_terreno)
        Me.tc_dati.Controls.Add(Me.tp_norma)
        Me.tc_dati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tc_dati.Location = New System.Drawing.Point(0, 24)
        Me.tc_dati.Name = "tc_dati"
        Me.tc_dati.SelectedIndex = 0
        Me.tc_dati.Size = New System.Drawing.Size(704, 537)
        Me.tc_dati.TabIndex = 1
        '
        'tab
        '
        Me.tp_punti.Controls.Add(Me.dgv_punti)
        Me.tp_punti.Name = "tp_punti"
        Me.tp_punti.Text = "Punti maglia"
        Me.tp_plinti.Controls.Add(Me.dgv_plinti)
        Me.tp_plinti.Name = "tp_plinti"
        Me.tp_plinti.Text = "Plinti"
        Me.tp_pilastri.Controls.Add(Me.dgv_pilastri)
        Me.tp_pilastri.Name = "tp_pilastri"
        Me.tp_pilastri.Text = "Pilastri"
        Me.tp_pali.Controls.Add(Me.dgv_pali)
        Me.tp_pali.Name = "tp_pali"
        Me.tp_pali.Text = "Pali"
        Me.tp_travi.Controls.Add(Me.sc_travi)
        Me.tp_travi.Controls.Add(Me.p_travi)
        Me.tp_travi.Name = "tp_travi"
        Me.tp_travi.Text = "Travi"
        Me.tp_terreno.Controls.Add(Me.sc_terreno)
        Me.tp_terreno.Name = "tp_terreno"
        Me.tp_terreno.Text = "Terreno"
        Me.tp_norma.Controls.Add(Me.lb_norma)
        Me.tp_norma.Controls.Add(Me.cb_norma)
        Me.tp_norma.Controls.Add(Me.lb_approccio)
        Me.tp_norma.Controls.Add(Me.cb_approccio)
        Me.tp_norma.Controls.Add(Me.ck_sisma)
        Me.tp_norma.Controls.Add(Me.lb_zona)
        Me.tp_norma.Controls.Add(Me.cb_zona)
        Me.tp_norma.Controls.Add(Me.lb_grado)
        Me.tp_norma.Controls.Add(Me.cb_grado)
        Me.tp_norma.Controls.Add(Me.lb_sottosuolo)
        Me.tp_norma.Controls.Add(Me.cb_sottosuolo)
        Me.tp_norma.Controls.Add(Me.lb_ctop)
        Me.tp_norma.Controls.Add(Me.cb_ctop)
        Me.tp_norma.Controls.Add(Me.lb_ag)
        Me.tp_norma.Controls.Add(Me.txt_ag)
        Me.tp_norma.Controls.Add(Me.lb_fo)
        Me.tp_norma.Controls.Add(Me.txt_fo)
        Me.tp_norma.Name = "tp_norma"
        Me.tp_norma.Text = "Norma"
        '
        'griglie
        '
        Me.dgv_punti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_punti.Name = "dgv_punti"
        Me.dgv_plinti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_plinti.Name = "dgv_plinti"
        Me.dgv_pilastri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_pilastri.Name = "dgv_pilastri"
        Me.dgv_pali.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_pali.Name = "dgv_pali"
        Me.dgv_terreni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_terreni.Name = "dgv_terreni"
        Me.dgv_strati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_strati.Name = "dgv_strati"
        Me.dgv_stratigrafie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_stratigrafie.Name = "dgv_stratigrafie"
        Me.dgv_prove.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_prove.Name = "dgv_prove"
        Me.dgv_tipitrave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_tipitrave.Name = "dgv_tipitrave"
        Me.dgv_travi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_travi.Name = "dgv_travi"
        '
        'sc_travi: tipi di trave sopra, travi tra i punti maglia sotto; diametri delle barre in alto
        '
        Me.sc_travi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sc_travi.Name = "sc_travi"
        Me.sc_travi.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sc_travi.Panel1.Controls.Add(Me.dgv_tipitrave)
        Me.sc_travi.Panel2.Controls.Add(Me.dgv_travi)
        Me.p_travi.Controls.Add(Me.lb_tra_phi)
        Me.p_travi.Controls.Add(Me.txt_tra_phi)
        Me.p_travi.Controls.Add(Me.lb_tra_staf_phi)
        Me.p_travi.Controls.Add(Me.txt_tra_staf_phi)
        Me.p_travi.Dock = System.Windows.Forms.DockStyle.Top
        Me.p_travi.Name = "p_travi"
        Me.p_travi.Size = New System.Drawing.Size(696, 32)
        Me.lb_tra_phi.AutoSize = True
        Me.lb_tra_phi.Location = New System.Drawing.Point(8, 9)
        Me.lb_tra_phi.Name = "lb_tra_phi"
        Me.lb_tra_phi.Text = "ø barre long. [mm]"
        Me.txt_tra_phi.Location = New System.Drawing.Point(120, 6)
        Me.txt_tra_phi.Name = "txt_tra_phi"
        Me.txt_tra_phi.Size = New System.Drawing.Size(60, 20)
        Me.lb_tra_staf_phi.AutoSize = True
        Me.lb_tra_staf_phi.Location = New System.Drawing.Point(200, 9)
        Me.lb_tra_staf_phi.Name = "lb_tra_staf_phi"
        Me.lb_tra_staf_phi.Text = "ø staffe [mm]"
        Me.txt_tra_staf_phi.Location = New System.Drawing.Point(290, 6)
        Me.txt_tra_staf_phi.Name = "txt_tra_staf_phi"
        Me.txt_tra_staf_phi.Size = New System.Drawing.Size(60, 20)
        '
        'sc_terreno: terreni sopra, strati, stratigrafie e prove sotto
        '
        Me.sc_terreno.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sc_terreno.Name = "sc_terreno"
        Me.sc_terreno.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sc_terreno.Panel1.Controls.Add(Me.dgv_terreni)
        Me.sc_terreno.Panel2.Controls.Add(Me.sc_terreno2)
        Me.sc_terreno2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sc_terreno2.Name = "sc_terreno2"
        Me.sc_terreno2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sc_terreno2.Panel1.Controls.Add(Me.dgv_strati)
        Me.sc_terreno2.Panel2.Controls.Add(Me.sc_terreno3)
        Me.sc_terreno3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sc_terreno3.Name = "sc_terreno3"
        Me.sc_terreno3.Panel1.Controls.Add(Me.dgv_stratigrafie)
        Me.sc_terreno3.Panel2.Controls.Add(Me.dgv_prove)
        '
        'norma
        '
        Me.lb_norma.AutoSize = True
        Me.lb_norma.Location = New System.Drawing.Point(16, 20)
        Me.lb_norma.Name = "lb_norma"
        Me.lb_norma.Text = "Norma e tipo di verifica"
        Me.cb_norma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_norma.Items.AddRange(New Object() {"NTC 08 (stati limite)", "Eurocodici (stati limite)", "D.M. - stati limite", "D.M. - tensioni ammissibili"})
        Me.cb_norma.Location = New System.Drawing.Point(180, 16)
        Me.cb_norma.Name = "cb_norma"
        Me.cb_norma.Size = New System.Drawing.Size(220, 21)
        Me.lb_approccio.AutoSize = True
        Me.lb_approccio.Location = New System.Drawing.Point(16, 52)
        Me.lb_approccio.Name = "lb_approccio"
        Me.lb_approccio.Text = "Approccio NTC"
        Me.cb_approccio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_approccio.Items.AddRange(New Object() {"Approccio 1", "Approccio 2"})
        Me.cb_approccio.Location = New System.Drawing.Point(180, 48)
        Me.cb_approccio.Name = "cb_approccio"
        Me.cb_approccio.Size = New System.Drawing.Size(220, 21)
        '
        'sisma (travi di collegamento)
        '
        Me.ck_sisma.AutoSize = True
        Me.ck_sisma.Location = New System.Drawing.Point(16, 92)
        Me.ck_sisma.Name = "ck_sisma"
        Me.ck_sisma.Text = "Verifica sismica delle travi di collegamento"
        Me.lb_zona.AutoSize = True
        Me.lb_zona.Location = New System.Drawing.Point(16, 124)
        Me.lb_zona.Name = "lb_zona"
        Me.lb_zona.Text = "Zona sismica (NTC, EC)"
        Me.cb_zona.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_zona.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cb_zona.Location = New System.Drawing.Point(180, 120)
        Me.cb_zona.Name = "cb_zona"
        Me.cb_zona.Size = New System.Drawing.Size(220, 21)
        Me.lb_grado.AutoSize = True
        Me.lb_grado.Location = New System.Drawing.Point(16, 156)
        Me.lb_grado.Name = "lb_grado"
        Me.lb_grado.Text = "Grado di sismicità S (D.M.)"
        Me.cb_grado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_grado.Items.AddRange(New Object() {"6", "9", "12"})
        Me.cb_grado.Location = New System.Drawing.Point(180, 152)
        Me.cb_grado.Name = "cb_grado"
        Me.cb_grado.Size = New System.Drawing.Size(220, 21)
        Me.lb_sottosuolo.AutoSize = True
        Me.lb_sottosuolo.Location = New System.Drawing.Point(16, 188)
        Me.lb_sottosuolo.Name = "lb_sottosuolo"
        Me.lb_sottosuolo.Text = "Categoria terreno (NTC)"
        Me.cb_sottosuolo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_sottosuolo.Items.AddRange(New Object() {"non definita", "A", "B", "C", "D"})
        Me.cb_sottosuolo.Location = New System.Drawing.Point(180, 184)
        Me.cb_sottosuolo.Name = "cb_sottosuolo"
        Me.cb_sottosuolo.Size = New System.Drawing.Size(220, 21)
        Me.lb_ctop.AutoSize = True
        Me.lb_ctop.Location = New System.Drawing.Point(16, 220)
        Me.lb_ctop.Name = "lb_ctop"
        Me.lb_ctop.Text = "Categoria topografica (NTC)"
        Me.cb_ctop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_ctop.Items.AddRange(New Object() {"non definita", "T1", "T2", "T3", "T4"})
        Me.cb_ctop.Location = New System.Drawing.Point(180, 216)
        Me.cb_ctop.Name = "cb_ctop"
        Me.cb_ctop.Size = New System.Drawing.Size(220, 21)
        Me.lb_ag.AutoSize = True
        Me.lb_ag.Location = New System.Drawing.Point(16, 252)
        Me.lb_ag.Name = "lb_ag"
        Me.lb_ag.Text = "ag [cm/s²] (NTC)"
        Me.txt_ag.Location = New System.Drawing.Point(180, 248)
        Me.txt_ag.Name = "txt_ag"
        Me.txt_ag.Size = New System.Drawing.Size(80, 20)
        Me.lb_fo.AutoSize = True
        Me.lb_fo.Location = New System.Drawing.Point(16, 284)
        Me.lb_fo.Name = "lb_fo"
        Me.lb_fo.Text = "Fo (NTC)"
        Me.txt_fo.Location = New System.Drawing.Point(180, 280)
        Me.txt_fo.Name = "txt_fo"
        Me.txt_fo.Size = New System.Drawing.Size(80, 20)
        '
        'p_info
        '
        Me.p_info.Controls.Add(Me.txt_info)
        Me.p_info.Controls.Add(Me.lb_sem_relazione)
        Me.p_info.Controls.Add(Me.lb_sem_analisi)
        Me.p_info.Controls.Add(Me.lb_sem_dati)
        Me.p_info.Dock = System.Windows.Forms.DockStyle.Right
        Me.p_info.Location = New System.Drawing.Point(704, 24)
        Me.p_info.Name = "p_info"
        Me.p_info.Size = New System.Drawing.Size(280, 537)
        Me.lb_sem_dati.Dock = System.Windows.Forms.DockStyle.Top
        Me.lb_sem_dati.Name = "lb_sem_dati"
        Me.lb_sem_dati.Size = New System.Drawing.Size(280, 22)
        Me.lb_sem_dati.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lb_sem_analisi.Dock = System.Windows.Forms.DockStyle.Top
        Me.lb_sem_analisi.Name = "lb_sem_analisi"
        Me.lb_sem_analisi.Size = New System.Drawing.Size(280, 22)
        Me.lb_sem_analisi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lb_sem_relazione.Dock = System.Windows.Forms.DockStyle.Top
        Me.lb_sem_relazione.Name = "lb_sem_relazione"
        Me.lb_sem_relazione.Size = New System.Drawing.Size(280, 22)
        Me.lb_sem_relazione.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txt_info.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_info.Multiline = True
        Me.txt_info.Name = "txt_info"
        Me.txt_info.ReadOnly = True
        Me.txt_info.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'Principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Controls.Add(Me.tc_dati)
        Me.Controls.Add(Me.p_info)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Principale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IS Plinti"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tc_dati.ResumeLayout(False)
        Me.p_info.ResumeLayout(False)
        Me.p_info.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Cuneo3D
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

    Friend WithEvents p_dati As System.Windows.Forms.Panel
    Friend WithEvents gb_metodo As System.Windows.Forms.GroupBox
    Friend WithEvents rb_semplificato As System.Windows.Forms.RadioButton
    Friend WithEvents rb_completo As System.Windows.Forms.RadioButton
    Friend WithEvents gb_piani As System.Windows.Forms.GroupBox
    Friend WithEvents lb_dip As System.Windows.Forms.Label
    Friend WithEvents lb_dipdir As System.Windows.Forms.Label
    Friend WithEvents lb_js As System.Windows.Forms.Label
    Friend WithEvents c_js_dip As MideVan.CtrNumero
    Friend WithEvents c_js_dipdir As MideVan.CtrNumero
    Friend WithEvents lb_jfr As System.Windows.Forms.Label
    Friend WithEvents c_jfr_dip As MideVan.CtrNumero
    Friend WithEvents c_jfr_dipdir As MideVan.CtrNumero
    Friend WithEvents lb_j1 As System.Windows.Forms.Label
    Friend WithEvents c_j1_dip As MideVan.CtrNumero
    Friend WithEvents c_j1_dipdir As MideVan.CtrNumero
    Friend WithEvents lb_j2 As System.Windows.Forms.Label
    Friend WithEvents c_j2_dip As MideVan.CtrNumero
    Friend WithEvents c_j2_dipdir As MideVan.CtrNumero
    Friend WithEvents cb_jtr As System.Windows.Forms.CheckBox
    Friend WithEvents c_jtr_dip As MideVan.CtrNumero
    Friend WithEvents c_jtr_dipdir As MideVan.CtrNumero
    Friend WithEvents gb_geo As System.Windows.Forms.GroupBox
    Friend WithEvents lb_H As System.Windows.Forms.Label
    Friend WithEvents c_H As MideVan.CtrNumero
    Friend WithEvents lb_D As System.Windows.Forms.Label
    Friend WithEvents c_D As MideVan.CtrNumero
    Friend WithEvents lb_phi As System.Windows.Forms.Label
    Friend WithEvents c_phi As MideVan.CtrNumero
    Friend WithEvents bt_resistenze As System.Windows.Forms.Button
    Friend WithEvents bt_esempio As System.Windows.Forms.Button
    Friend WithEvents bt_relazione As System.Windows.Forms.Button
    Friend WithEvents bt_chiudi As System.Windows.Forms.Button
    Friend WithEvents lb_risultati As System.Windows.Forms.Label
    Friend WithEvents p_stereo As System.Windows.Forms.Panel
    Friend WithEvents xna_cuneo As MideVan.CtrMiniXna
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.p_dati = New System.Windows.Forms.Panel()
        Me.gb_metodo = New System.Windows.Forms.GroupBox()
        Me.rb_semplificato = New System.Windows.Forms.RadioButton()
        Me.rb_completo = New System.Windows.Forms.RadioButton()
        Me.gb_piani = New System.Windows.Forms.GroupBox()
        Me.lb_dip = New System.Windows.Forms.Label()
        Me.lb_dipdir = New System.Windows.Forms.Label()
        Me.lb_js = New System.Windows.Forms.Label()
        Me.c_js_dip = New MideVan.CtrNumero()
        Me.c_js_dipdir = New MideVan.CtrNumero()
        Me.lb_jfr = New System.Windows.Forms.Label()
        Me.c_jfr_dip = New MideVan.CtrNumero()
        Me.c_jfr_dipdir = New MideVan.CtrNumero()
        Me.lb_j1 = New System.Windows.Forms.Label()
        Me.c_j1_dip = New MideVan.CtrNumero()
        Me.c_j1_dipdir = New MideVan.CtrNumero()
        Me.lb_j2 = New System.Windows.Forms.Label()
        Me.c_j2_dip = New MideVan.CtrNumero()
        Me.c_j2_dipdir = New MideVan.CtrNumero()
        Me.cb_jtr = New System.Windows.Forms.CheckBox()
        Me.c_jtr_dip = New MideVan.CtrNumero()
        Me.c_jtr_dipdir = New MideVan.CtrNumero()
        Me.gb_geo = New System.Windows.Forms.GroupBox()
        Me.lb_H = New System.Windows.Forms.Label()
        Me.c_H = New MideVan.CtrNumero()
        Me.lb_D = New System.Windows.Forms.Label()
        Me.c_D = New MideVan.CtrNumero()
        Me.lb_phi = New System.Windows.Forms.Label()
        Me.c_phi = New MideVan.CtrNumero()
        Me.bt_resistenze = New System.Windows.Forms.Button()
        Me.bt_esempio = New System.Windows.Forms.Button()
        Me.bt_relazione = New System.Windows.Forms.Button()
        Me.bt_chiudi = New System.Windows.Forms.Button()
        Me.lb_risultati = New System.Windows.Forms.Label()
        Me.p_stereo = New System.Windows.Forms.Panel()
        Me.xna_cuneo = New MideVan.CtrMiniXna()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'p_dati
        '
        Me.p_dati.Dock = System.Windows.Forms.DockStyle.Left
        Me.p_dati.Size = New System.Drawing.Size(300, 600)
        Me.p_dati.AutoScroll = True
        Me.p_dati.Name = "p_dati"
        '
        'gb_metodo
        '
        Me.gb_metodo.Location = New System.Drawing.Point(8, 6)
        Me.gb_metodo.Size = New System.Drawing.Size(284, 64)
        Me.gb_metodo.Text = "Metodo"
        Me.gb_metodo.Name = "gb_metodo"
        '
        'rb_semplificato
        '
        Me.rb_semplificato.AutoSize = True
        Me.rb_semplificato.Location = New System.Drawing.Point(10, 18)
        Me.rb_semplificato.Text = "Semplificato (Hoek e Bray)"
        Me.rb_semplificato.Name = "rb_semplificato"
        '
        'rb_completo
        '
        Me.rb_completo.AutoSize = True
        Me.rb_completo.Location = New System.Drawing.Point(10, 40)
        Me.rb_completo.Text = "Completo (resistenze, acqua, forze, tiranti)"
        Me.rb_completo.Name = "rb_completo"
        '
        'gb_piani
        '
        Me.gb_piani.Location = New System.Drawing.Point(8, 76)
        Me.gb_piani.Size = New System.Drawing.Size(284, 178)
        Me.gb_piani.Text = "Giaciture [°]"
        Me.gb_piani.Name = "gb_piani"
        '
        'lb_dip
        '
        Me.lb_dip.AutoSize = True
        Me.lb_dip.Location = New System.Drawing.Point(110, 16)
        Me.lb_dip.Text = "dip"
        Me.lb_dip.Name = "lb_dip"
        '
        'lb_dipdir
        '
        Me.lb_dipdir.AutoSize = True
        Me.lb_dipdir.Location = New System.Drawing.Point(190, 16)
        Me.lb_dipdir.Text = "dip-dir"
        Me.lb_dipdir.Name = "lb_dipdir"
        '
        'lb_js
        '
        Me.lb_js.AutoSize = True
        Me.lb_js.Location = New System.Drawing.Point(8, 37)
        Me.lb_js.Text = "Js (piano superiore)"
        Me.lb_js.Name = "lb_js"
        '
        'c_js_dip
        '
        Me.c_js_dip.Location = New System.Drawing.Point(110, 34)
        Me.c_js_dip.Size = New System.Drawing.Size(60, 21)
        Me.c_js_dip.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_js_dip.Name = "c_js_dip"
        '
        'c_js_dipdir
        '
        Me.c_js_dipdir.Location = New System.Drawing.Point(190, 34)
        Me.c_js_dipdir.Size = New System.Drawing.Size(60, 21)
        Me.c_js_dipdir.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_js_dipdir.Name = "c_js_dipdir"
        '
        'lb_jfr
        '
        Me.lb_jfr.AutoSize = True
        Me.lb_jfr.Location = New System.Drawing.Point(8, 63)
        Me.lb_jfr.Text = "Jfr (fronte)"
        Me.lb_jfr.Name = "lb_jfr"
        '
        'c_jfr_dip
        '
        Me.c_jfr_dip.Location = New System.Drawing.Point(110, 60)
        Me.c_jfr_dip.Size = New System.Drawing.Size(60, 21)
        Me.c_jfr_dip.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_jfr_dip.Name = "c_jfr_dip"
        '
        'c_jfr_dipdir
        '
        Me.c_jfr_dipdir.Location = New System.Drawing.Point(190, 60)
        Me.c_jfr_dipdir.Size = New System.Drawing.Size(60, 21)
        Me.c_jfr_dipdir.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_jfr_dipdir.Name = "c_jfr_dipdir"
        '
        'lb_j1
        '
        Me.lb_j1.AutoSize = True
        Me.lb_j1.Location = New System.Drawing.Point(8, 89)
        Me.lb_j1.Text = "J1"
        Me.lb_j1.Name = "lb_j1"
        '
        'c_j1_dip
        '
        Me.c_j1_dip.Location = New System.Drawing.Point(110, 86)
        Me.c_j1_dip.Size = New System.Drawing.Size(60, 21)
        Me.c_j1_dip.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_j1_dip.Name = "c_j1_dip"
        '
        'c_j1_dipdir
        '
        Me.c_j1_dipdir.Location = New System.Drawing.Point(190, 86)
        Me.c_j1_dipdir.Size = New System.Drawing.Size(60, 21)
        Me.c_j1_dipdir.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_j1_dipdir.Name = "c_j1_dipdir"
        '
        'lb_j2
        '
        Me.lb_j2.AutoSize = True
        Me.lb_j2.Location = New System.Drawing.Point(8, 115)
        Me.lb_j2.Text = "J2"
        Me.lb_j2.Name = "lb_j2"
        '
        'c_j2_dip
        '
        Me.c_j2_dip.Location = New System.Drawing.Point(110, 112)
        Me.c_j2_dip.Size = New System.Drawing.Size(60, 21)
        Me.c_j2_dip.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_j2_dip.Name = "c_j2_dip"
        '
        'c_j2_dipdir
        '
        Me.c_j2_dipdir.Location = New System.Drawing.Point(190, 112)
        Me.c_j2_dipdir.Size = New System.Drawing.Size(60, 21)
        Me.c_j2_dipdir.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_j2_dipdir.Name = "c_j2_dipdir"
        '
        'cb_jtr
        '
        Me.cb_jtr.AutoSize = True
        Me.cb_jtr.Location = New System.Drawing.Point(8, 140)
        Me.cb_jtr.Text = "Jtr (giunto di trazione)"
        Me.cb_jtr.Name = "cb_jtr"
        '
        'c_jtr_dip
        '
        Me.c_jtr_dip.Location = New System.Drawing.Point(110, 138)
        Me.c_jtr_dip.Size = New System.Drawing.Size(60, 21)
        Me.c_jtr_dip.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_jtr_dip.Name = "c_jtr_dip"
        '
        'c_jtr_dipdir
        '
        Me.c_jtr_dipdir.Location = New System.Drawing.Point(190, 138)
        Me.c_jtr_dipdir.Size = New System.Drawing.Size(60, 21)
        Me.c_jtr_dipdir.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_jtr_dipdir.Name = "c_jtr_dipdir"
        '
        'gb_geo
        '
        Me.gb_geo.Location = New System.Drawing.Point(8, 260)
        Me.gb_geo.Size = New System.Drawing.Size(284, 100)
        Me.gb_geo.Text = "Geometria e resistenza"
        Me.gb_geo.Name = "gb_geo"
        '
        'lb_H
        '
        Me.lb_H.AutoSize = True
        Me.lb_H.Location = New System.Drawing.Point(8, 21)
        Me.lb_H.Text = "H altezza del fronte su J1 [m]"
        Me.lb_H.Name = "lb_H"
        '
        'c_H
        '
        Me.c_H.Location = New System.Drawing.Point(200, 18)
        Me.c_H.Size = New System.Drawing.Size(70, 21)
        Me.c_H.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_H.Name = "c_H"
        '
        'lb_D
        '
        Me.lb_D.AutoSize = True
        Me.lb_D.Location = New System.Drawing.Point(8, 47)
        Me.lb_D.Text = "D giunto di trazione dal ciglio [m]"
        Me.lb_D.Name = "lb_D"
        '
        'c_D
        '
        Me.c_D.Location = New System.Drawing.Point(200, 44)
        Me.c_D.Size = New System.Drawing.Size(70, 21)
        Me.c_D.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_D.Name = "c_D"
        '
        'lb_phi
        '
        Me.lb_phi.AutoSize = True
        Me.lb_phi.Location = New System.Drawing.Point(8, 73)
        Me.lb_phi.Text = "phi medio (semplificato) [°]"
        Me.lb_phi.Name = "lb_phi"
        '
        'c_phi
        '
        Me.c_phi.Location = New System.Drawing.Point(200, 70)
        Me.c_phi.Size = New System.Drawing.Size(70, 21)
        Me.c_phi.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Decimali, 2, 6, -1, 0)
        Me.c_phi.Name = "c_phi"
        '
        'bt_resistenze
        '
        Me.bt_resistenze.Location = New System.Drawing.Point(8, 368)
        Me.bt_resistenze.Size = New System.Drawing.Size(136, 27)
        Me.bt_resistenze.Text = "Resistenze / Forze..."
        Me.bt_resistenze.UseVisualStyleBackColor = True
        Me.bt_resistenze.Name = "bt_resistenze"
        '
        'bt_esempio
        '
        Me.bt_esempio.Location = New System.Drawing.Point(150, 368)
        Me.bt_esempio.Size = New System.Drawing.Size(136, 27)
        Me.bt_esempio.Text = "Dati di esempio"
        Me.bt_esempio.UseVisualStyleBackColor = True
        Me.bt_esempio.Name = "bt_esempio"
        '
        'bt_relazione
        '
        Me.bt_relazione.Location = New System.Drawing.Point(8, 400)
        Me.bt_relazione.Size = New System.Drawing.Size(136, 27)
        Me.bt_relazione.Text = "Relazione..."
        Me.bt_relazione.UseVisualStyleBackColor = True
        Me.bt_relazione.Name = "bt_relazione"
        '
        'bt_chiudi
        '
        Me.bt_chiudi.Location = New System.Drawing.Point(150, 400)
        Me.bt_chiudi.Size = New System.Drawing.Size(136, 27)
        Me.bt_chiudi.Text = "Chiudi"
        Me.bt_chiudi.UseVisualStyleBackColor = True
        Me.bt_chiudi.Name = "bt_chiudi"
        '
        'lb_risultati
        '
        Me.lb_risultati.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lb_risultati.Location = New System.Drawing.Point(8, 434)
        Me.lb_risultati.Size = New System.Drawing.Size(284, 150)
        Me.lb_risultati.Name = "lb_risultati"
        '
        'p_stereo
        '
        Me.p_stereo.BackColor = System.Drawing.Color.White
        Me.p_stereo.Dock = System.Windows.Forms.DockStyle.Right
        Me.p_stereo.Size = New System.Drawing.Size(220, 600)
        Me.p_stereo.Name = "p_stereo"
        '
        'xna_cuneo
        '
        Me.xna_cuneo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xna_cuneo.Name = "xna_cuneo"
        '
        'SaveFileDialog1
        '
        Me.p_dati.Controls.AddRange(New System.Windows.Forms.Control() {Me.gb_metodo, Me.gb_piani, Me.gb_geo, Me.bt_resistenze, Me.bt_esempio, Me.bt_relazione, Me.bt_chiudi, Me.lb_risultati})
        Me.gb_metodo.Controls.AddRange(New System.Windows.Forms.Control() {Me.rb_semplificato, Me.rb_completo})
        Me.gb_piani.Controls.AddRange(New System.Windows.Forms.Control() {Me.lb_dip, Me.lb_dipdir, Me.lb_js, Me.c_js_dip, Me.c_js_dipdir, Me.lb_jfr, Me.c_jfr_dip, Me.c_jfr_dipdir, Me.lb_j1, Me.c_j1_dip, Me.c_j1_dipdir, Me.lb_j2, Me.c_j2_dip, Me.c_j2_dipdir, Me.cb_jtr, Me.c_jtr_dip, Me.c_jtr_dipdir})
        Me.gb_geo.Controls.AddRange(New System.Windows.Forms.Control() {Me.lb_H, Me.c_H, Me.lb_D, Me.c_D, Me.lb_phi, Me.c_phi})
        '
        'Cuneo3D
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(960, 600)
        Me.Controls.Add(Me.xna_cuneo)
        Me.Controls.Add(Me.p_stereo)
        Me.Controls.Add(Me.p_dati)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimizeBox = False
        Me.Name = "Cuneo3D"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cuneo 3D - stabilità del cuneo di roccia"
        Me.ResumeLayout(False)

    End Sub

End Class

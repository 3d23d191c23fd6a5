''' <summary>
''' Cuneo di roccia 3D: dalle giaciture del piano superiore Js, del fronte Jfr, delle
''' discontinuità J1 e J2 e (metodo completo) del giunto di trazione Jtr, dall'altezza H del
''' fronte sul ciglio di J1 e dalla distanza D del giunto di trazione dal ciglio (lungo J1)
''' costruisce i vertici del cuneo, ne calcola volume e fattore di sicurezza (metodo semplificato
''' di Hoek e Bray con FsCuneoSemplificato, o completo con FsCuneoCompleto) e lo mostra in 3D e
''' sullo stereogramma. Cuneo3D_fin, aperta da qui, modifica resistenze, forze e tiranti.
''' Coordinate in cm: x verso est, y verso nord, z verso l'alto, piede del cuneo nell'origine.
''' </summary>
Public Class Cuneo3D

    Private m_eventoff As Boolean
    Private m_fin As Cuneo3D_fin

    Public Sub New()
        m_eventoff = True
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub Cuneo3D_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AssegnaValori()
        m_eventoff = False
        RidisegnaTutto(True, True)
    End Sub

    ''' <summary>Riporta nei controlli i dati del cuneo.</summary>
    Private Sub AssegnaValori()
        m_eventoff = True
        rb_semplificato.Checked = (stc_metodo = 0)
        rb_completo.Checked = (stc_metodo = 1)
        c_js_dip.NumValore = stc_js_dip : c_js_dipdir.NumValore = stc_js_dipdir
        c_jfr_dip.NumValore = stc_jfr_dip : c_jfr_dipdir.NumValore = stc_jfr_dipdir
        c_j1_dip.NumValore = stc_j1_dip : c_j1_dipdir.NumValore = stc_j1_dipdir
        c_j2_dip.NumValore = stc_j2_dip : c_j2_dipdir.NumValore = stc_j2_dipdir
        c_jtr_dip.NumValore = stc_jtr_dip : c_jtr_dipdir.NumValore = stc_jtr_dipdir
        cb_jtr.Checked = (stc_jtr_presente = 1)
        c_H.NumValore = stc_H / 100.0
        c_D.NumValore = stc_D / 100.0
        c_phi.NumValore = stc_phi
        AbilitaControlli()
        m_eventoff = False
    End Sub

    Private Sub AbilitaControlli()
        Dim cmp As Boolean = (stc_metodo = 1)
        cb_jtr.Enabled = cmp
        c_jtr_dip.Enabled = cmp AndAlso cb_jtr.Checked
        c_jtr_dipdir.Enabled = cmp AndAlso cb_jtr.Checked
        c_D.Enabled = cmp AndAlso cb_jtr.Checked
        c_phi.Enabled = Not cmp
        bt_resistenze.Enabled = cmp
    End Sub

#Region "Geometria e calcolo"

    ''' <summary>Normale (verso l'alto) del piano di inclinazione dip e immersione dipdir [°].</summary>
    Public Shared Function NormalePiano(ByVal dip As Double, ByVal dipdir As Double) As G3dVettore
        Dim d As Double = dip * Math.PI / 180.0, a As Double = dipdir * Math.PI / 180.0
        Return New G3dVettore(Math.Sin(d) * Math.Sin(a), Math.Sin(d) * Math.Cos(a), Math.Cos(d))
    End Function

    ''' <summary>Punto comune ai tre piani n_i·p = d_i (regola di Cramer).</summary>
    Private Shared Function Intersezione(ByVal n1 As G3dVettore, ByVal d1 As Double, ByVal n2 As G3dVettore, ByVal d2 As Double, _
                                         ByVal n3 As G3dVettore, ByVal d3 As Double) As G3dPunto
        Dim det As Double = n1 * n2.ProdVett(n3)
        Dim v As G3dVettore = (d1 * n2.ProdVett(n3) + d2 * n3.ProdVett(n1) + d3 * n1.ProdVett(n2)) / det
        Return New G3dPunto(v.u, v.v, v.w)
    End Function

    ''' <summary>
    ''' Costruisce i vertici del cuneo (stc_bcn_bloc(1..6)): 6 piede (J1, J2, Jfr), 1 ciglio su J1
    ''' (J1, Jfr, Js) all'altezza H, 5 ciglio su J2 (J2, Jfr, Js); senza giunto di trazione 2 = 3 = 4
    ''' vertice posteriore (J1, J2, Js), altrimenti 2 (J1, Js, Jtr) a distanza D dal ciglio lungo
    ''' J1, 3 (J1, J2, Jtr) e 4 (J2, Js, Jtr). Aggiorna anche i punti della traccia sul fronte e
    ''' sopra il terreno (stc_pcn_fend) letti da Cuneo3D_fin, le normali dei piani e il volume.
    ''' </summary>
    Public Shared Sub CalcolaGeometria()
        vtj1 = NormalePiano(stc_j1_dip, stc_j1_dipdir)
        vtj2 = NormalePiano(stc_j2_dip, stc_j2_dipdir)
        vtjfr = NormalePiano(stc_jfr_dip, stc_jfr_dipdir)
        vtjs = NormalePiano(stc_js_dip, stc_js_dipdir)
        vtjtr = NormalePiano(stc_jtr_dip, stc_jtr_dipdir)
        vtj1_P = vtj1 : vtj1_p_p = vtj1
        vtj2_P = vtj2 : vtj2_p_p = vtj2
        vtjfr_P = vtjfr : vtjfr_p_p = vtjfr
        vtjs_p = vtjs : vtjs_p_p = vtjs
        vtjtr_P = vtjtr : vtjtr_p_p = vtjtr
        vt_fronte = vtjfr

        Dim p6 As New G3dPunto(0, 0, 0)
        ' Ciglio su J1: lungo l'intersezione J1-Jfr, verso l'alto, a quota H
        Dim u1 As G3dVettore = vtj1.ProdVett(vtjfr)
        If u1.w < 0 Then u1 = -1.0 * u1
        Dim p1 As G3dPunto = p6 + u1 * (stc_H / u1.w)
        Dim ds As Double = vtjs * New G3dVettore(p1.x, p1.y, p1.z)
        Dim p5 As G3dPunto = Intersezione(vtjfr, 0, vtj2, 0, vtjs, ds)
        Dim p3s As G3dPunto = Intersezione(vtj1, 0, vtj2, 0, vtjs, ds)
        Dim p2 As G3dPunto = p3s, p3 As G3dPunto = p3s, p4 As G3dPunto = p3s
        Dim l13 As Double = Math.Sqrt(G3d.DistanzaPuntoPunto2(p1, p3s))
        If stc_metodo = 1 AndAlso stc_jtr_presente = 1 AndAlso stc_D > 0 AndAlso stc_D < l13 Then
            p2 = p1 + New G3dVettore(p1, p3s) * (stc_D / l13)
            Dim dt As Double = vtjtr * New G3dVettore(p2.x, p2.y, p2.z)
            p3 = Intersezione(vtj1, 0, vtj2, 0, vtjtr, dt)
            p4 = Intersezione(vtj2, 0, vtjs, ds, vtjtr, dt)
        End If
        stc_bcn_bloc(1) = p1
        stc_bcn_bloc(2) = p2
        stc_bcn_bloc(3) = p3
        stc_bcn_bloc(4) = p4
        stc_bcn_bloc(5) = p5
        stc_bcn_bloc(6) = p6
        stc_pcn_fend(2) = p1
        stc_pcn_fend(3) = p5
        stc_pcn_fend(5) = p6
        stc_pcn_fend(6) = p3s
        stc_pcn_fend(11) = p2
        stc_pcn_fend(12) = p4

        Dim eq As New EquilCuneo
        eq.Vertice1 = p1 : eq.Vertice2 = p2 : eq.Vertice3 = p3
        eq.Vertice4 = p4 : eq.Vertice5 = p5 : eq.Vertice6 = p6
        ' Volume in m³ dai vertici in cm
        stc_volume = Math.Abs(eq.VolumeCuneo()) / 1000000.0
    End Sub

    ''' <summary>
    ''' Angoli del metodo semplificato: psi immersione della linea di intersezione J1-J2, xsi
    ''' angolo fra i due piani e beta inclinazione della bisettrice del cuneo sull'orizzontale,
    ''' misurati nel piano normale alla linea di intersezione [°].
    ''' </summary>
    Public Shared Sub AngoliCuneo(ByRef beta As Double, ByRef xsi As Double, ByRef psi As Double)
        Dim n1 As G3dVettore = NormalePiano(stc_j1_dip, stc_j1_dipdir)
        Dim n2 As G3dVettore = NormalePiano(stc_j2_dip, stc_j2_dipdir)
        Dim i As G3dVettore = n1.ProdVett(n2)
        i.Versore()
        If i.w > 0 Then i = -1.0 * i
        psi = Math.Asin(Math.Min(1.0, -i.w)) * 180.0 / Math.PI
        ' Tracce dei piani nella sezione normale a i, rivolte verso l'alto
        Dim t1 As G3dVettore = i.ProdVett(n1), t2 As G3dVettore = i.ProdVett(n2)
        t1.Versore() : t2.Versore()
        If t1.w < 0 Then t1 = -1.0 * t1
        If t2.w < 0 Then t2 = -1.0 * t2
        xsi = Math.Acos(Math.Max(-1.0, Math.Min(1.0, t1 * t2))) * 180.0 / Math.PI
        Dim b As G3dVettore = t1 + t2
        b.Versore()
        Dim h As G3dVettore = i.ProdVett(G3dVettore.VersoreKz)
        h.Versore()
        beta = Math.Acos(Math.Min(1.0, Math.Abs(b * h))) * 180.0 / Math.PI
    End Sub

    ''' <summary>Ricostruisce il cuneo e ne calcola il fattore di sicurezza con il metodo scelto.</summary>
    Public Shared Sub CalcolaCuneo()
        CalcolaGeometria()
        If stc_metodo = 0 Then
            Dim beta, xsi, psi As Double
            AngoliCuneo(beta, xsi, psi)
            FsCuneoSemplificato(beta, stc_phi, xsi, psi)
        Else
            FsCuneoCompleto(stc_H, If(stc_jtr_presente = 1, stc_D, 0))
        End If
    End Sub

    ''' <summary>Volume del cuneo [m³].</summary>
    Public Function VolumeCuneo() As Double
        Return stc_volume
    End Function

    ''' <summary>
    ''' Con ricalcola ricostruisce il cuneo e ne rifà il calcolo; ridisegna la vista 3D (inquadrata
    ''' di nuovo con ottimizza), lo stereogramma e i risultati.
    ''' </summary>
    Public Sub RidisegnaTutto(ByVal ricalcola As Boolean, ByVal ottimizza As Boolean)
        If ricalcola Then
            Try
                CalcolaCuneo()
            Catch ex As Exception
            End Try
        End If
        DisegnaCuneo()
        If ottimizza Then xna_cuneo.XnaVistaOttimizza(XnaBase.VistaStandard.Isometrica)
        p_stereo.Invalidate()
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine(String.Format("Volume = {0:N2} m³", stc_volume))
        If stc_metodo = 0 Then
            sb.AppendLine(String.Format("FS (semplificato) = {0:N3}", stc_fs_sempl))
        Else
            sb.AppendLine(String.Format("Peso = {0:N2} t", stc_peso))
            sb.AppendLine(String.Format("Intersezione J1-J2: {0:N1}° / {1:N1}°", stc_int_dip, stc_int_dipdir))
            If stc_fs_compl_1_ok Then sb.AppendLine(String.Format("FS 1 (acqua, forze) = {0:N3} [{1}]", stc_fs_compl_1, stc_fs_compl_1_ok_tipo))
            If stc_fs_compl_2_ok Then sb.AppendLine(String.Format("FS 2 (acqua) = {0:N3} [{1}]", stc_fs_compl_2, stc_fs_compl_2_ok_tipo))
            If stc_fs_compl_3_ok Then sb.AppendLine(String.Format("FS 3 (asciutto) = {0:N3} [{1}]", stc_fs_compl_3, stc_fs_compl_3_ok_tipo))
            If stc_fs_compl_4_ok Then sb.AppendLine(String.Format("FS 4 (acqua nel giunto, forze) = {0:N3} [{1}]", stc_fs_compl_4, stc_fs_compl_4_ok_tipo))
            If stc_fs_compl_5_ok Then sb.AppendLine(String.Format("FS 5 (personalizzato) = {0:N3} [{1}]", stc_fs_compl_5, stc_fs_compl_5_ok_tipo))
        End If
        lb_risultati.Text = sb.ToString
        If m_fin IsNot Nothing AndAlso Not m_fin.IsDisposed Then m_fin.AssegnaValori(False)
    End Sub

    ' Facce del cuneo nella vista 3D: ogni faccia è una superficie fra due lati opposti.
    Private Sub DisegnaCuneo()
        Dim b() As G3dPunto = stc_bcn_bloc
        If b(1) = b(6) Then Exit Sub
        Dim el As New List(Of XnaElemento)
        el.Add(Faccia(b(1), b(2), b(6), b(3), stc_j1_colore))
        el.Add(Faccia(b(5), b(4), b(6), b(3), stc_j2_colore))
        el.Add(Faccia(b(1), b(5), b(6), b(6), stc_jfr_colore))
        el.Add(Faccia(b(1), b(5), b(2), b(4), stc_js_colore))
        If G3d.DistanzaPuntoPunto2(b(2), b(3)) > 0.0001 Then el.Add(Faccia(b(2), b(4), b(3), b(3), stc_jtr_colore))
        xna_cuneo.XnaScenaSvuota(False)
        xna_cuneo.XnaScenaAggiungi(el)
    End Sub

    Private Shared Function Faccia(ByVal a0 As G3dPunto, ByVal a1 As G3dPunto, ByVal b0 As G3dPunto, ByVal b1 As G3dPunto, ByVal col As Color) As XnaElemento
        Dim pol0 As New G3dPolilinea(New G3dPunto() {a0, a1})
        Dim pol1 As New G3dPolilinea(New G3dPunto() {b0, b1})
        Dim c As New Microsoft.Xna.Framework.Color(col.R, col.G, col.B, col.A)
        Return New XnaEleIVBPoli3dCollegateColori(pol0, pol1, c, c, 0, True, False)
    End Function

    ''' <summary>
    ''' Salva nella cartella di lavoro le viste del cuneo che la relazione riporta (3D, fronte,
    ''' lato e sopra).
    ''' </summary>
    Public Sub SalvaImmagini()
        Dim viste() As XnaBase.VistaStandard = {XnaBase.VistaStandard.Isometrica, XnaBase.VistaStandard.Retro, XnaBase.VistaStandard.Dx, XnaBase.VistaStandard.Sopra}
        Dim nomi() As String = {"IS_Gr_3D", "IS_Gr_Fronte", "IS_Gr_Lato", "IS_Gr_Sopra"}
        For i As Integer = 0 To viste.Length - 1
            xna_cuneo.XnaVistaOttimizza(viste(i))
            xna_cuneo.XnaSalvaScreenshotJpg(IO.Path.Combine(g_dp.DirLavoro, nomi(i) & ".jpg.tmp"))
        Next i
        xna_cuneo.XnaVistaOttimizza(XnaBase.VistaStandard.Isometrica)
    End Sub

#End Region

#Region "Eventi"

    Private Sub p_stereo_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles p_stereo.Paint
        Dim x0, y0, lq As Integer
        QuadratoStereogramma_piccolo(p_stereo.ClientRectangle, x0, y0, lq)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        DisegnaStereogrammaPolare_piccolo(e.Graphics, x0, y0, lq, False, 10)
        DisegnaSemiCerchi_Cuneo3D_piccolo(e.Graphics, x0, y0, lq, 0, False)
    End Sub

    Private Sub p_stereo_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles p_stereo.Resize
        p_stereo.Invalidate()
    End Sub

    Private Sub rb_metodo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rb_semplificato.CheckedChanged, rb_completo.CheckedChanged
        If m_eventoff OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        stc_metodo = If(rb_completo.Checked, 1, 0)
        AbilitaControlli()
        RidisegnaTutto(True, False)
    End Sub

    Private Sub cb_jtr_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cb_jtr.CheckedChanged
        If m_eventoff Then Exit Sub
        stc_jtr_presente = If(cb_jtr.Checked, 1, 0)
        AbilitaControlli()
        RidisegnaTutto(True, False)
    End Sub

    ''' <summary>Inclinazioni fra 0° e 90°, immersioni fra 0° e 360°.</summary>
    Private Sub c_giacitura_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) _
        Handles c_js_dip.ISNumTextChanging, c_js_dipdir.ISNumTextChanging, c_jfr_dip.ISNumTextChanging, c_jfr_dipdir.ISNumTextChanging, _
                c_j1_dip.ISNumTextChanging, c_j1_dipdir.ISNumTextChanging, c_j2_dip.ISNumTextChanging, c_j2_dipdir.ISNumTextChanging, _
                c_jtr_dip.ISNumTextChanging, c_jtr_dipdir.ISNumTextChanging
        Dim v As Double = e.ValoreNuovo
        Dim dip As Boolean = sender Is c_js_dip OrElse sender Is c_jfr_dip OrElse sender Is c_j1_dip OrElse sender Is c_j2_dip OrElse sender Is c_jtr_dip
        If v < 0 OrElse v > If(dip, 90.0, 360.0) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        If sender Is c_js_dip Then
            stc_js_dip = v
        ElseIf sender Is c_js_dipdir Then
            stc_js_dipdir = v
        ElseIf sender Is c_jfr_dip Then
            stc_jfr_dip = v
        ElseIf sender Is c_jfr_dipdir Then
            stc_jfr_dipdir = v
        ElseIf sender Is c_j1_dip Then
            stc_j1_dip = v
        ElseIf sender Is c_j1_dipdir Then
            stc_j1_dipdir = v
        ElseIf sender Is c_j2_dip Then
            stc_j2_dip = v
        ElseIf sender Is c_j2_dipdir Then
            stc_j2_dipdir = v
        ElseIf sender Is c_jtr_dip Then
            stc_jtr_dip = v
        ElseIf sender Is c_jtr_dipdir Then
            stc_jtr_dipdir = v
        End If
        If Not m_eventoff Then RidisegnaTutto(True, False)
    End Sub

    Private Sub c_H_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_H.ISNumTextChanging
        ' Altezza strettamente positiva, in m nel controllo e in cm nei dati
        e.ConsentiModifica = (e.ValoreNuovo > 0)
        If Not e.ConsentiModifica Then Exit Sub
        stc_H = e.ValoreNuovo * 100.0
        If Not m_eventoff Then RidisegnaTutto(True, True)
    End Sub

    Private Sub c_D_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_D.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo >= 0)
        If Not e.ConsentiModifica Then Exit Sub
        stc_D = e.ValoreNuovo * 100.0
        If Not m_eventoff Then RidisegnaTutto(True, False)
    End Sub

    Private Sub c_phi_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_phi.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo >= 0 AndAlso e.ValoreNuovo < 90)
        If Not e.ConsentiModifica Then Exit Sub
        stc_phi = e.ValoreNuovo
        If Not m_eventoff Then RidisegnaTutto(True, False)
    End Sub

    Private Sub bt_resistenze_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_resistenze.Click
        If m_fin IsNot Nothing AndAlso Not m_fin.IsDisposed Then
            m_fin.Activate()
            Exit Sub
        End If
        m_fin = New Cuneo3D_fin
        m_fin.FormPrincipale = Me
        m_fin.Show(Me)
    End Sub

    Private Sub bt_esempio_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_esempio.Click
        GeneraDatiEsempio_Cuneo3D()
        AssegnaValori()
        RidisegnaTutto(True, True)
    End Sub

    Private Sub bt_relazione_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_relazione.Click
        SalvaImmagini()
        g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazioneCuneo3D, True, True, String.Empty)
    End Sub

    Private Sub bt_chiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_chiudi.Click
        Me.Close()
    End Sub

    Private Sub Cuneo3D_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Le viste restano per la relazione completa.
        Try
            SalvaImmagini()
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class

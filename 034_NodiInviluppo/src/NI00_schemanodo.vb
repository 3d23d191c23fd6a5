' Shows one node of a 3D frame structure, or all its nodes, as a 2D projection on the canvas
' c_schemanodo. Each node is drawn with stubs for its members, and the drawing can add the whole
' structure, global axes, result reference axes, local member axes and labels. NI51_disegnoschema
' first sets NI20_sisrif from the two angles typed in c_assoX and c_assoZ and centres it on the
' bounding box from NI51_limitiAste3D. It then empties dg_schemanodo, has the drawing routines
' append projected lines, arcs and texts, and plots the result. Mouse handlers pan by shifting the
' database origin, rotate by editing the angle boxes and redrawing, and zoom through the wheel.
' The shared flag ni61_disattivaclick stops control events from redrawing while the form itself
' changes controls.
Imports System.Drawing.Drawing2D
Imports NodiInviluppo.VarBan.VarieBanali
Imports NodiInviluppo.VarBan.VarieBanDrawing
Imports NodiInviluppo.v3d.VettoriSpazio_cond

Public Class NI00_schemanodo

    ''' <summary>
    ''' Starts at 1 so Resize and control-change events fired while the form is being built are
    ''' ignored. NI51_impostazionipreliminari clears it at the end, and NI51_aggiornapannello and
    ''' Resize raise it around their own control changes so the events those trigger don't redraw or
    ''' recurse.
    ''' </summary>
    Private ni61_disattivaclick As Integer = 1

    ''' <summary>
    ''' Holds every line, arc and text the drawing routines add, already in projected 2D
    ''' coordinates. Panning moves its xOri/yOri directly and re-plots without rebuilding the
    ''' contents.
    ''' </summary>
    Private dg_schemanodo As New dbGrafico_cond(0, 32000, 32000, 500, 500, 500, n61_scalaPlottaggio, 10, 10, 10, 10)
    ''' <summary>
    ''' Projection used by every SR32_X0_ call. Component 0 of the result becomes the screen x and
    ''' component 2 the screen y. It must be set by NI51_disegnoschema before any drawing routine
    ''' runs.
    ''' </summary>
    Private NI20_sisrif As New SR20_struttura
    ''' <summary>
    ''' Bounding box of the active members, filled by NI51_limitiAste3D. Its centre is the
    ''' projection origin, so rotation pivots around the middle of the structure. If no member
    ''' qualifies, the box stays at its previous values, which start at 0.
    ''' </summary>
    Dim xmin_3d As Double
    Dim ymin_3d As Double
    Dim zmin_3d As Double
    Dim xmax_3d As Double
    Dim ymax_3d As Double
    Dim zmax_3d As Double
    ''' <summary>
    ''' Also the length in model units of each member stub drawn from a node, so stubs have the same
    ''' length whatever the real member length.
    ''' </summary>
    Const n61_scalaPlottaggio As Double = 50
    ''' <summary>
    ''' Last pointer position over the canvas, in canvas coordinates. The wheel handler uses it as
    ''' the zoom centre.
    ''' </summary>
    Private ni61_mouseMoveX As Integer
    Private ni61_mouseMoveY As Integer
    ''' <summary>
    ''' Button of the last press on the canvas. DoubleClick reads it because its own event arguments
    ''' carry no button. During a drag, X and Y are moved to each new position, so every MouseMove
    ''' applies only the step since the previous event.
    ''' </summary>
    Private ni61_mouseDownT As Integer
    Private ni61_mouseDownX As Integer
    Private ni61_mouseDownY As Integer
    Private ni61_scalaPloPerTesOttimizza As Double
    Private mi61_altezzatestinodi As Double
    Private mi61_altezzatestiaste As Double

    ''' <summary>
    ''' 1 while Shift is held, 0 otherwise; double-click reads it to choose between enlarging and
    ''' shrinking the labels.
    ''' </summary>
    Private ni61_tastoShift As Integer = 0

    ''' <summary>
    ''' ni61_funattVisualizzaPr is 0 when idle, 4 while panning and 5 while rotating. The two
    ''' strings below keep the status texts to restore when a drag ends.
    ''' </summary>
    Private ni61_operazVisualizzaPr As Integer = 0
    Private ni61_funattVisualizzaPr As Integer = 0
    Private ni61_aiutoPrecedentePr As String = ""
    Private ni61_azionePrecedentePr As String = "Inserisci un comando"

    ''' <summary>
    ''' Setup must run before the first draw because drawing needs the bounding box and the selected
    ''' node. The draw passes 1 so the scale is fitted to the canvas.
    ''' </summary>
    Private Sub NI00_schemanodo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NI51_impostazionipreliminari()
        NI51_disegnoschema(1)
    End Sub

    Private Sub NI00_schemanodo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' e.Shift gives the modifier state at the event, so releasing Shift itself yields 0 on
        ' KeyUp.
        ni61_tastoShift = InteroDaBooleano_(e.Shift)
    End Sub

    Private Sub NI00_schemanodo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ni61_tastoShift = InteroDaBooleano_(e.Shift)
    End Sub

    Private Sub NI00_schemanodo_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        ni51_MouseWheel(e)
    End Sub

    Private Sub NI00_schemanodo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize


        ' Ignored until setup has finished. Setting Width or Height below raises Resize again, and
        ' the raised flag makes that nested call return at once.
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If

        ' Keeps the window at least 440 by 350; after clamping, the drawing is refitted to the new
        ' canvas size.
        If (Me.Width < 440) Then
            ni61_disattivaclick = 1
            Me.Width = 440
            ni61_disattivaclick = 0
        End If

        If (Me.Height < 350) Then
            ni61_disattivaclick = 1
            Me.Height = 350
            ni61_disattivaclick = 0
        End If

        NI51_disegnoschema(1)

    End Sub

    Private Sub c_schemanodo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_schemanodo.DoubleClick

        ' A middle-button double-click refits the whole drawing to the canvas.
        If (ni61_mouseDownT = System.Windows.Forms.MouseButtons.Middle) Then
            NI51_disegnoschema(1)
            Exit Sub
        End If

        If (ni61_mouseDownT = System.Windows.Forms.MouseButtons.Left) Then
            Dim ret As Integer
            Dim punnome As Integer
            Dim puntes As Integer
            ' Selects at the press point. When ret comes back as 2, both label styles change
            ' height by a factor of 1.25, so a height of 10 becomes 12.5 with Shift held or 8
            ' without. The redraw passes 0 to keep the current zoom.
            dg_schemanodo.selezioneDiretta(ni61_mouseDownX, ni61_mouseDownY, ret, 0, 0, 1, 1, 1, 1)
            If (ret = 2) Then
                punnome = dg_schemanodo.punslt_("numerazione-nodi", 1)
                puntes = dg_schemanodo.punslt_("numerazione-aste", 1)
                If (ni61_tastoShift = 1) Then
                    dqf.altslt(punnome) = dqf.altslt(punnome) * 1.25
                    dqf.altslt(puntes) = dqf.altslt(puntes) * 1.25
                Else
                    dqf.altslt(punnome) = dqf.altslt(punnome) / 1.25
                    dqf.altslt(puntes) = dqf.altslt(puntes) / 1.25
                End If
                NI51_disegnoschema(0)
            End If
        End If


    End Sub

    Private Sub c_schemanodo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_schemanodo.MouseDown

        ' Presses during an active drag are ignored. A middle press starts panning and a left
        ' press starts rotation. Any other button only records the position.
        If ((ni61_funattVisualizzaPr = 4) Or (ni61_funattVisualizzaPr = 5)) Then
            Exit Sub
        End If

        If (e.Button = System.Windows.Forms.MouseButtons.Middle) Then
            ni51_attivaFunzioneVisualizzaPr(4)
        ElseIf (e.Button = System.Windows.Forms.MouseButtons.Left) Then
            ni51_attivaFunzioneVisualizzaPr(5)
        End If

        c_schemanodo.Focus()

        ni61_mouseDownT = e.Button
        ni61_mouseDownX = e.X
        ni61_mouseDownY = e.Y

    End Sub

    Private Sub c_schemanodo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_schemanodo.MouseMove

        Dim xasso, yasso As Double
        Dim deltaX, deltaY As Double

        ni61_mouseMoveX = e.X
        ni61_mouseMoveY = e.Y

        ' Pan: adds the pixel displacement since the last event to the database origin and
        ' re-plots the existing contents, which is cheaper than rebuilding the drawing.
        If (ni61_funattVisualizzaPr = 4) Then
            dg_schemanodo.xOri += (e.X - ni61_mouseDownX)
            dg_schemanodo.yOri += (e.Y - ni61_mouseDownY)
            ni61_mouseDownX = e.X
            ni61_mouseDownY = e.Y
            dg_schemanodo.plottoDatabase(c_schemanodo)
            c_schemanodo.Refresh()
            Exit Sub
        End If

        ' Rotation at 20 pixels per unit: vertical motion changes the first angle and horizontal
        ' motion changes the second with opposite sign. For example, moving 40 px down and 10 px
        ' right adds 2 to c_assoX and subtracts 0.5 from c_assoZ.
        If (ni61_funattVisualizzaPr = 5) Then
            ' TryParse leaves 0 when the text is not a number, so rotation then restarts from 0.
            Double.TryParse(c_assoX.Text, xasso)
            Double.TryParse(c_assoZ.Text, yasso)
            deltaX = (e.Y - ni61_mouseDownY) / 20
            deltaY = -(e.X - ni61_mouseDownX) / 20
            xasso += deltaX
            yasso += deltaY
            ' Rounding to two decimals keeps the boxes short. A single wrap brings the angle back
            ' into 0 to 360 because each step is small; exactly 360 is kept as is.
            xasso = Math.Round(xasso, 2)
            yasso = Math.Round(yasso, 2)
            If (xasso > 360) Then
                xasso -= 360
            ElseIf (xasso < 0) Then
                xasso += 360
            End If
            If (yasso > 360) Then
                yasso -= 360
            ElseIf (yasso < 0) Then
                yasso += 360
            End If
            ' NI51_disegnoschema reads the angles back from these boxes, so the text must be
            ' written before the redraw. Setting Text does not raise the Enter-key handlers.
            c_assoX.Text = CStr(xasso)
            c_assoZ.Text = CStr(yasso)
            c_assoX.Refresh()
            c_assoZ.Refresh()
            NI51_disegnoschema(0)
            c_schemanodo.Refresh()
            ni61_mouseDownX = e.X
            ni61_mouseDownY = e.Y
            Exit Sub
        End If

    End Sub

    Private Sub c_schemanodo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_schemanodo.MouseUp

        ' A drag ends only when the button that started it is released. For example, releasing the
        ' left button during a middle-button pan leaves panning active.
        If (((ni61_funattVisualizzaPr = 4) And (e.Button <> System.Windows.Forms.MouseButtons.Middle)) Or ((ni61_funattVisualizzaPr = 5) And (e.Button <> System.Windows.Forms.MouseButtons.Left))) Then
            Exit Sub
        End If

        If ((ni61_funattVisualizzaPr = 4) Or (ni61_funattVisualizzaPr = 5)) Then
            ni51_attivaFunzioneVisualizzaPr(0)
        End If

    End Sub

    Private Sub c_disaggiorna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_disaggiorna.Click
        ' Resets both angles to 30 and refits the drawing.
        c_assoX.Text = "30"
        c_assoZ.Text = "30"
        NI51_disegnoschema(1)
    End Sub

    Private Sub c_assiglobali_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_assiglobali.CheckedChanged
        ' Each option handler below redraws at the current scale, and is skipped while the form is
        ' changing controls itself.
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If
        NI51_disegnoschema()
    End Sub

    Private Sub c_numerazioneaste_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_numerazioneaste.CheckedChanged
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If
        NI51_disegnoschema()
    End Sub

    Private Sub c_sistemaLocaleAsta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sistemaLocaleAsta.CheckedChanged
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If
        ' The panel is refreshed before drawing. Because no member index is passed, the current
        ' member selection is kept.
        NI51_aggiornapannello()
        NI51_disegnoschema()
    End Sub

    Private Sub c_punast_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_punast.SelectedIndexChanged
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If
        NI51_disegnoschema()
    End Sub

    Private Sub c_sistemaRisultati_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_sistemaRisultati.CheckedChanged
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If
        NI51_disegnoschema()
    End Sub

    Private Sub c_nomnod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_nomnod.SelectedIndexChanged
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If
        ' Rebuilds the member list for the new node and keeps the same member index. That works
        ' because every node lists ni31_numeroastebase members.
        NI51_aggiornapannello(, 1)
        NI51_disegnoschema()
    End Sub

    Private Sub c_tuttiinodi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tuttiinodi.CheckedChanged
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If
        NI51_disegnoschema()
    End Sub

    Private Sub c_numerazionenodi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_numerazionenodi.CheckedChanged
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If
        NI51_disegnoschema()
    End Sub

    Private Sub c_interastruttura_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_interastruttura.CheckedChanged
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If
        NI51_disegnoschema()
    End Sub

    Private Sub c_assox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_assoX.KeyDown
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If
        ' Angle edits take effect only when Enter is pressed, not on every keystroke.
        If (e.KeyCode = Windows.Forms.Keys.Enter) Then
            NI51_disegnoschema()
        End If
    End Sub

    Private Sub c_assoZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_assoZ.KeyDown
        If (ni61_disattivaclick = 1) Then
            Exit Sub
        End If
        If (e.KeyCode = Windows.Forms.Keys.Enter) Then
            NI51_disegnoschema()
        End If
    End Sub


    Private Sub sfondo_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sfondo_c.Click
        ' Toggles the shared background setting and applies it to both the database and the
        ' canvas, so plotted colours and the canvas stay in step.
        n31_coloresfondo = invertiScelta(n31_coloresfondo)
        dg_schemanodo.dbg_colsfondo = n31_coloresfondo
        c_schemanodo.BackColor = ni51_colWinsfondo_()
        NI51_disegnoschema()
    End Sub


    Public Sub NI51_impostazionipreliminari()

        ' Raised so that filling and selecting the lists below does not trigger redraws through
        ' their change handlers.
        ni61_disattivaclick = 1

        aiuto_c.Text = ""
        informa_c.Text = ""
        infomat_c.Text = ""
        coordinate_c.Text = ""

        ' The bounding box must exist before any draw, because its centre is the projection
        ' origin.
        NI51_limitiAste3D()

        c_nronod.Text = Str(ni31_nronod)
        c_nomnod.Items.Clear()
        For punnod As Integer = 0 To ni31_nronod - 1
            c_nomnod.Items.Add(CStr(ni31_nomnod(punnod)))
        Next
        ' Setting SelectedIndex to 0 on an empty list throws, so at least one node is required.
        c_nomnod.SelectedIndex = 0
        ' Fills the member list for the first node and selects its first member.
        NI51_aggiornapannello(0, 1)

        dg_schemanodo.svuotaDataBase(n61_scalaPlottaggio, 8)

        ni61_disattivaclick = 0

    End Sub

    ''' <summary>
    ''' ottimizza = 1 refits the scale to the canvas; 0 keeps the current zoom and pan.
    ''' </summary>
    Public Sub NI51_disegnoschema(Optional ByVal ottimizza As Integer = 0)

        Dim risctr As Double
        Dim risctl As Double
        Dim risori As Integer = 1

        ' Val returns 0 for text that does not start with a number, which gives an unrotated view.
        risctr = Val(c_assoX.Text)
        risctl = Val(c_assoZ.Text)

        Dim comorx As Double = 0
        Dim comoy As Double = 0
        Dim comrox As Double = 0
        Dim comroy As Double = 0
        ' Rotation is built from the two angles, with the second negated, and the origin is placed
        ' at the centre of the bounding box.
        NI20_sisrif.SR33_imposta_A0(0, risctr, -risctl)
        NI20_sisrif.SR33_imposta_Xo1_daX1o((xmax_3d + xmin_3d) / 2, (ymax_3d + ymin_3d) / 2, (zmax_3d + zmin_3d) / 2)

        ' The database is emptied and rebuilt on every draw. If any append reports 0 through
        ' risori, the draw stops before rescaling and plotting.
        dg_schemanodo.svuotaDataBase(-1, -1)
        NI51_disegnoschem_nucleo(risori)
        If (risori = 0) Then
            Exit Sub
        End If

        If (ottimizza = 1) Then
            dg_schemanodo.scalaOttimizzata(c_schemanodo)
        End If

        ' The result axes text is refreshed on every draw, whether or not those axes are shown.
        ni51_aggiornatestoversori()

        dg_schemanodo.plottoDatabase(c_schemanodo)

    End Sub

    Public Sub NI51_disegnoschem_nucleo(ByRef ritorno As Integer)

        ' Items are appended in order: the whole structure in grey first, then the global axes,
        ' then the nodes. Only the node drawing can report failure.
        If (c_interastruttura.Checked = True) Then
            NI51_interastruttura()
        End If

        If (c_assiglobali.Checked = True) Then
            NI51_disegnassiprincipali()
        End If

        NI51_disegnonodo(ritorno)
        If (ritorno = 0) Then
            Exit Sub
        End If

    End Sub

    Public Sub ni51_aggiornatestoversori()

        Dim testo As String
        ' Four lines: origin, then the X, Y and Z vectors, three components each, all formatted
        ' with the same pattern.
        testo = "O " + frm.formatta.formatta2_(ni31_rifRis_origine(0), "(FD_05)(DV_03)(SC_|)", 1)
        testo = testo + frm.formatta.formatta2_(ni31_rifRis_origine(1), "(FD_05)(DV_03)(SC_|)", 1)
        testo = testo + frm.formatta.formatta2_(ni31_rifRis_origine(2), "(FD_05)(DV_03)(SC_|)", 1) + vbNewLine
        testo = testo + "X " + frm.formatta.formatta2_(ni31_rifRis_vers_i(0), "(FD_05)(DV_03)(SC_|)", 1)
        testo = testo + frm.formatta.formatta2_(ni31_rifRis_vers_i(1), "(FD_05)(DV_03)(SC_|)", 1)
        testo = testo + frm.formatta.formatta2_(ni31_rifRis_vers_i(2), "(FD_05)(DV_03)(SC_|)", 1) + vbNewLine
        testo = testo + "Y " + frm.formatta.formatta2_(ni31_rifRis_vers_j(0), "(FD_05)(DV_03)(SC_|)", 1)
        testo = testo + frm.formatta.formatta2_(ni31_rifRis_vers_j(1), "(FD_05)(DV_03)(SC_|)", 1)
        testo = testo + frm.formatta.formatta2_(ni31_rifRis_vers_j(2), "(FD_05)(DV_03)(SC_|)", 1) + vbNewLine
        testo = testo + "Z " + frm.formatta.formatta2_(ni31_rifRis_vers_k(0), "(FD_05)(DV_03)(SC_|)", 1)
        testo = testo + frm.formatta.formatta2_(ni31_rifRis_vers_k(1), "(FD_05)(DV_03)(SC_|)", 1)
        testo = testo + frm.formatta.formatta2_(ni31_rifRis_vers_k(2), "(FD_05)(DV_03)(SC_|)", 1)
        c_rifRis_versori.Text = testo

    End Sub


    Public Sub NI51_limitiAste3D()

        Dim i As Integer
        Dim prietima As Integer
        Dim xi, xf, yi, yf, zi, zf As Double

        ' prietima marks that the first qualifying member has not yet been seen; that member seeds
        ' the box from its own ends. Only members with a positive name are counted, and both end
        ' points of each are taken.
        prietima = 0
        For i = 0 To ni32_str3d.m3d_nroast - 1
            If (ni32_str3d.m3d_nomast(i) > 0) Then
                xi = ni32_str3d.m3d_x(ni32_str3d.m3d_punco1(i))
                yi = ni32_str3d.m3d_y(ni32_str3d.m3d_punco1(i))
                zi = ni32_str3d.m3d_z(ni32_str3d.m3d_punco1(i))
                xf = ni32_str3d.m3d_x(ni32_str3d.m3d_punco2(i))
                yf = ni32_str3d.m3d_y(ni32_str3d.m3d_punco2(i))
                zf = ni32_str3d.m3d_z(ni32_str3d.m3d_punco2(i))
                If (prietima = 0) Then
                    xmin_3d = Math.Min(xi, xf)
                    xmax_3d = Math.Max(xi, xf)
                    ymin_3d = Math.Min(yi, yf)
                    ymax_3d = Math.Max(yi, yf)
                    zmin_3d = Math.Min(zi, zf)
                    zmax_3d = Math.Max(zi, zf)
                Else
                    xmin_3d = Math.Min(xmin_3d, xi)
                    xmin_3d = Math.Min(xmin_3d, xf)
                    xmax_3d = Math.Max(xmax_3d, xi)
                    xmax_3d = Math.Max(xmax_3d, xf)
                    ymin_3d = Math.Min(ymin_3d, yi)
                    ymin_3d = Math.Min(ymin_3d, yf)
                    ymax_3d = Math.Max(ymax_3d, yi)
                    ymax_3d = Math.Max(ymax_3d, yf)
                    zmin_3d = Math.Min(zmin_3d, zi)
                    zmin_3d = Math.Min(zmin_3d, zf)
                    zmax_3d = Math.Max(zmax_3d, zi)
                    zmax_3d = Math.Max(zmax_3d, zf)
                End If
                prietima = 1
            End If
        Next

    End Sub

    Public Sub NI51_interastruttura()

        Dim coll As Integer
        Dim puntem3dasta As Integer
        Dim xi3d, yi3d, zi3d As Double
        Dim xf3d, yf3d, zf3d As Double
        Dim xi2d, zi2d, xf2d, zf2d As Double

        ' Each active member is drawn as a grey line between its two end nodes, projected the same
        ' way as the rest of the drawing.
        coll = ColInteroDaWin_(Color.Gray)

        For puntem3dasta = 0 To ni32_str3d.m3d_nroast - 1
            If (ni32_str3d.m3d_nomast(puntem3dasta) > 0) Then

                xi3d = ni32_str3d.m3d_x(ni32_str3d.m3d_punco1(puntem3dasta))
                yi3d = ni32_str3d.m3d_y(ni32_str3d.m3d_punco1(puntem3dasta))
                zi3d = ni32_str3d.m3d_z(ni32_str3d.m3d_punco1(puntem3dasta))
                xf3d = ni32_str3d.m3d_x(ni32_str3d.m3d_punco2(puntem3dasta))
                yf3d = ni32_str3d.m3d_y(ni32_str3d.m3d_punco2(puntem3dasta))
                zf3d = ni32_str3d.m3d_z(ni32_str3d.m3d_punco2(puntem3dasta))
                xi2d = NI20_sisrif.SR32_X0_(xi3d, yi3d, zi3d, 0)
                zi2d = NI20_sisrif.SR32_X0_(xi3d, yi3d, zi3d, 2)
                xf2d = NI20_sisrif.SR32_X0_(xf3d, yf3d, zf3d, 0)
                zf2d = NI20_sisrif.SR32_X0_(xf3d, yf3d, zf3d, 2)
                dg_schemanodo.aggiungiLinea(xi2d, zi2d, xf2d, zf2d, coll, 0, "Asta_3d_" + CStr(puntem3dasta), 0, 0, 1, DashStyle.Solid, "DB grafico")
            End If
        Next

    End Sub

    Public Sub NI51_aggiornapannello(Optional ByVal punast As Integer = -1, Optional ByVal cambionodo As Integer = 0)

        Dim punfast As Integer

        ni61_disattivaclick = 1

        ' -1 means keep the current member selection, falling back to 0 when nothing is selected.
        If (punast = -1) Then
            If (c_punast.SelectedIndex <> -1) Then
                punast = c_punast.SelectedIndex
            Else
                punast = 0
            End If
        End If

        ' With cambionodo = 1 the list is rebuilt from the ni31_nomast row of the selected node,
        ' so c_nomnod must already have a selection.
        If (cambionodo = 1) Then
            c_punast.Items.Clear()
            For punfast = 0 To ni31_numeroastebase - 1
                c_punast.Items.Add(CStr(ni31_nomast(c_nomnod.SelectedIndex, punfast)))
            Next
        End If

        ' Setting SelectedIndex raises SelectedIndexChanged, and the raised flag stops it from
        ' redrawing. An index at or beyond the item count throws.
        c_punast.SelectedIndex = punast

        ni61_disattivaclick = 0

    End Sub

    ''' <summary>
    ''' Handles the selected node, or every node when c_tuttiinodi is checked. Each node is located
    ''' by name through punNodoDaNome_, and its coordinates are read through m3d_punnod. Then come
    ''' the circle, the optional label, one stub per base member and the optional result axes.
    ''' ritorno starts at 1, and only the result axes can set it to 0, which stops the loop.
    ''' </summary>
    Public Sub NI51_disegnonodo(ByRef ritorno As Integer)

        Dim punast As Integer
        Dim snn As Integer
        Dim testo As String
        Dim coll As Integer
        Dim basecar As Double
        Dim altcar As Double
        Dim xinodo As Double
        Dim yinodo As Double
        Dim zinodo As Double
        Dim xi2D, yi2D As Double
        Dim pn, p As Integer

        snn = c_nomnod.SelectedIndex

        coll = ColInteroDaWin_(Color.White)
        basecar = dg_schemanodo.baseCarat_(dg_schemanodo.punslt_("numerazione-nodi", 1), 0)
        altcar = dg_schemanodo.altCarat_(dg_schemanodo.punslt_("numerazione-nodi", 1), 0)

        ritorno = 1

        For pn = 0 To ni31_nronod - 1

            If ((pn = snn) Or (c_tuttiinodi.Checked = True)) Then

                p = ni32_str3d.punNodoDaNome_(ni31_nomnod(pn))

                xinodo = ni32_str3d.m3d_x(ni32_str3d.m3d_punnod(p))
                yinodo = ni32_str3d.m3d_y(ni32_str3d.m3d_punnod(p))
                zinodo = ni32_str3d.m3d_z(ni32_str3d.m3d_punnod(p))
                xi2D = NI20_sisrif.SR32_X0_(xinodo, yinodo, zinodo, 0)
                yi2D = NI20_sisrif.SR32_X0_(xinodo, yinodo, zinodo, 2)
                dg_schemanodo.aggiungiArco(xi2D, yi2D, -0.75, coll, -1, 0, 2 * Math.PI, "cerchio_nodo", 0, 0, 1)

                If (c_numerazionenodi.Checked = True) Then
                    testo = Trim("N" + CStr(ni31_nomnod(pn)))
                    ' The label is drawn with an opaque box in the background colour, so it stays
                    ' readable over lines.
                    dg_schemanodo.aggiungiTesto(testo, xi2D, yi2D, "numerazione-nodi", 0, "|testoopaco=" + CStr(ni51_colIntsfondo_) + "|", 0, 0, 1, -1)
                End If

                For punast = 0 To ni31_numeroastebase - 1
                    NI51_disegnoastabase(xinodo, yinodo, zinodo, pn, punast)
                Next

                If (c_sistemaRisultati.Checked = True) Then
                    NI51_disegnassirisultati(xinodo, yinodo, zinodo, ritorno)
                    If (ritorno = 0) Then
                        Exit Sub
                    End If
                End If

            End If
        Next

    End Sub

    Public Sub NI51_disegnoastabase(ByVal XOri As Double, ByVal yOri As Double, ByVal zOri As Double, ByVal punnod As Integer, ByVal punaba As Integer, Optional ByVal disegnasistemalocale As Integer = 0)

        Dim coll As Integer
        Dim collasse As Integer
        Dim testo As String
        Dim locale As Boolean
        Dim spa As Double
        Dim vversoreduze(2), vversoresper(2), vversorelonga(2) As Double
        Dim xf1, yf1, zf1 As Double
        Dim xi2D, yi2D, xf2D, yf2D As Double
        Dim puntam3d As Integer

        collasse = ColInteroDaPrinera_(2)
        ' Local axes are drawn only for the member whose index matches the selected member, and
        ' only when the checkbox is set.
        locale = bln_tuttovero_(c_sistemaLocaleAsta.Checked, punaba = c_punast.SelectedIndex)
        If (punnod = c_nomnod.SelectedIndex) Then
            spa = -1
        Else
            spa = -1
        End If

        ' Colours: the selected node's selected member is orange and its other members
        ' green-yellow. On other nodes, the member at the selected index is red and the rest are
        ' green.
        If (punnod = c_nomnod.SelectedIndex) Then
            If (punaba = c_punast.SelectedIndex) Then
                coll = ColInteroDaWin_(Color.Orange)
            Else
                coll = ColInteroDaWin_(Color.GreenYellow)
            End If
        Else
            If (punaba = c_punast.SelectedIndex) Then
                coll = ColInteroDaWin_(Color.Red)
            Else
                coll = ColInteroDaWin_(Color.Green)
            End If
        End If

        puntam3d = ni32_str3d.punAstaDaNome_(ni31_nomast(punnod, punaba))
        ' Only the longitudinal unit vector is requested here. It is reversed when ni31_versoasta
        ' is 1 for this node and member, then scaled to n61_scalaPlottaggio to give the stub end
        ' xf1.
        ni32_str3d.VersoriSistemaLocaleAsta(puntam3d, 0, vversorelonga, Nothing, Nothing)
        If (ni31_versoasta(punnod, punaba) = 1) Then
            InvertiVersoVettoreSpazio(vversorelonga)
        End If
        copia_vettore_e_fissa_lunghezza(vversorelonga, vversoresper, n61_scalaPlottaggio)
        puntopiuvettore(XOri, yOri, zOri, xf1, yf1, zf1, vversoresper)
        xi2D = NI20_sisrif.SR32_X0_(XOri, yOri, zOri, 0)
        yi2D = NI20_sisrif.SR32_X0_(XOri, yOri, zOri, 2)
        xf2D = NI20_sisrif.SR32_X0_(xf1, yf1, zf1, 0)
        yf2D = NI20_sisrif.SR32_X0_(xf1, yf1, zf1, 2)
        dg_schemanodo.aggiungiLinea(xi2D, yi2D, xf2D, yf2D, coll, spa, "Asta_base_" + CStr(punaba), 0, 0, 1, DashStyle.Solid, "DB grafico")

        If (locale = True) Then
            ' The second call passes the member's orientation angle and overwrites the scratch
            ' vector vversoresper, which is no longer needed for the stub. The axes start at the
            ' node when ni31_versoasta is 0, otherwise at the stub tip xf1.
            ni32_str3d.VersoriSistemaLocaleAsta(puntam3d, ni32_oriem.angolo_ori(ni32_str3d.m3d_punori(puntam3d)), vversoreduze, vversoresper, Nothing)
            If (ni31_versoasta(punnod, punaba) = 0) Then
                NI51_disegnoassi(XOri, yOri, zOri, vversoreduze, vversoresper, 20, collasse, "X", "Y", "Z")
            Else
                NI51_disegnoassi(xf1, yf1, zf1, vversoreduze, vversoresper, 20, collasse, "X", "Y", "Z")
            End If
        End If

        If (c_numerazioneaste.Checked = True) Then
            ' Runs after the local axes because it overwrites xf1. The label sits 37.5 units along
            ' the stub, three quarters of its length.
            copia_vettore_e_fissa_lunghezza(vversorelonga, vversoresper, 37.5)
            puntopiuvettore(XOri, yOri, zOri, xf1, yf1, zf1, vversoresper)
            testo = Trim("A" + CStr(ni31_nomast(punnod, punaba)))
            xi2D = NI20_sisrif.SR32_X0_(xf1, yf1, zf1, 0)
            yi2D = NI20_sisrif.SR32_X0_(xf1, yf1, zf1, 2)
            dg_schemanodo.aggiungiTesto(testo, xi2D, yi2D, "numerazione-aste", 0, "non_presente", 0, 0, 1, -1)
        End If

    End Sub

    Public Sub NI51_disegnassiprincipali()

        Dim coll As Integer
        Dim v1(2), v2(2) As Double

        ' Global axes at the model origin, 20 units long. X and Y are given here and
        ' NI51_disegnoassi derives Z.
        coll = ColInteroDaPrinera_(2)
        v1(0) = 1
        v1(1) = 0
        v1(2) = 0
        v2(0) = 0
        v2(1) = 1
        v2(2) = 0
        NI51_disegnoassi(0, 0, 0, v1, v2, 20, coll, "X", "Y", "Z", "asse_glo_X", "asse_glo_Y", "asse_glo_Z")

    End Sub

    Public Sub NI51_disegnassirisultati(ByVal XOri As Double, ByVal YOri As Double, ByVal zOri As Double, ByRef ritorno As Integer)

        Dim xor1, yor1, zor1, lunghezzaA As Double
        Dim coll As Integer
        ' The result axes are drawn at the node shifted by the shared offset ni31_rifRis_origine,
        ' with that shared system's vectors. ritorno is passed through so a failed append stops
        ' the caller.
        xor1 = ni31_rifRis_origine(0) + XOri
        yor1 = ni31_rifRis_origine(1) + YOri
        zor1 = ni31_rifRis_origine(2) + zOri
        lunghezzaA = 20
        coll = ColInteroDaPrinera_(4)
        NI51_disegnoassi(xor1, yor1, zor1, ni31_rifRis_vers_i, ni31_rifRis_vers_j, lunghezzaA, coll, "X", "Y", "Z", "asse_glo_X", "asse_glo_Y", "asse_glo_Z", ritorno)

    End Sub

    Public Sub NI51_disegnoassi(ByVal XOri As Double, ByVal YOri As Double, ByVal ZOri As Double, ByVal u() As Double, ByVal v() As Double, ByVal Lassi As Double, ByVal colass As Integer, Optional ByVal testoX As String = "", Optional ByVal testoY As String = "", Optional ByVal testoZ As String = "", Optional ByVal descrX As String = "", Optional ByVal descrY As String = "", Optional ByVal descrZ As String = "", Optional ByRef ritorno As Integer = 1)

        Dim lfreccia, lmaxfreccina As Double
        Dim asx(2) As Double
        Dim asy(2) As Double
        Dim asz(2) As Double

        ' Arrowhead barbs reach back 15% and sideways 7.5% of the axis length; for 20 that is 3
        ' and 1.5.
        lfreccia = 0.15 * Lassi
        lmaxfreccina = 0.075 * Lassi

        ' asy is perpendicular to u and v, and asz is perpendicular to asy and asx. The three are
        ' therefore mutually perpendicular, with asz in the plane of u and v. All three are then
        ' scaled to Lassi.
        Copia(u, asx, 0)
        ProdottoVettoriale(asx, v, asy, 0)
        ProdottoVettoriale(asy, asx, asz, 0)

        fissa_lunghezza_vettore_spazio(asx, Lassi, 1)
        fissa_lunghezza_vettore_spazio(asz, Lassi, 1)
        fissa_lunghezza_vettore_spazio(asy, Lassi, 1)

        ' asx is drawn as X, asz as Y and asy as Z. The third point of each arrow fixes the plane
        ' of its barbs. The first failed append stops the remaining arrows.
        NI51_disegnofreccia(XOri, YOri, ZOri, XOri + asx(0), YOri + asx(1), ZOri + asx(2), XOri + asy(0), YOri + asy(1), ZOri + asy(2), lfreccia, lmaxfreccina, colass, descrX, testoX, ritorno)
        If (ritorno = 0) Then
            Exit Sub
        End If

        NI51_disegnofreccia(XOri, YOri, ZOri, XOri + asz(0), YOri + asz(1), ZOri + asz(2), XOri + asy(0), YOri + asy(1), ZOri + asy(2), lfreccia, lmaxfreccina, colass, descrY, testoY, ritorno)
        If (ritorno = 0) Then
            Exit Sub
        End If

        NI51_disegnofreccia(XOri, YOri, ZOri, XOri + asy(0), YOri + asy(1), ZOri + asy(2), XOri + asx(0), YOri + asx(1), ZOri + asx(2), lfreccia, lmaxfreccina, colass, descrZ, testoZ, ritorno)
        If (ritorno = 0) Then
            Exit Sub
        End If

    End Sub

    Public Sub NI51_disegnofreccia(ByVal x3d1 As Double, ByVal y3d1 As Double, ByVal z3d1 As Double, ByVal x3d2 As Double, ByVal y3d2 As Double, ByVal z3d2 As Double, ByVal x3d3 As Double, ByVal y3d3 As Double, ByVal z3d3 As Double, ByVal lpar As Double, ByVal lper As Double, ByVal colore As Integer, Optional ByVal descrizione As String = "freccia", Optional ByVal testosupunta As String = "", Optional ByRef ritorno As Integer = 1)

        Dim vp(2), vp1(2), vp2(2) As Double
        Dim xi2d, zi2d, xf2d, zf2d As Double
        Dim xparz, yparz, zparz As Double
        Dim basecar As Double
        Dim altcar As Double

        ' Draws the shaft from point 1 to point 2, an optional label beyond the tip and two barbs
        ' meeting at the tip. ritorno is passed to each append and checked after it.
        xi2d = NI20_sisrif.SR32_X0_(x3d1, y3d1, z3d1, 0)
        zi2d = NI20_sisrif.SR32_X0_(x3d1, y3d1, z3d1, 2)
        xf2d = NI20_sisrif.SR32_X0_(x3d2, y3d2, z3d2, 0)
        zf2d = NI20_sisrif.SR32_X0_(x3d2, y3d2, z3d2, 2)

        dg_schemanodo.aggiungiLinea(xi2d, zi2d, xf2d, zf2d, colore, 0, descrizione + "_asse", 0, 0, ritorno, DashStyle.Solid, "DB grafico")
        If (ritorno = 0) Then
            Exit Sub
        End If

        vettore_da_segmento(x3d1, y3d1, z3d1, x3d2, y3d2, z3d2, vp)

        If (testosupunta <> "") Then
            ' The label is pushed past the tip along the shaft by twice the text height of the
            ' axis style. basecar and altcar are then reused to hold its projected position.
            basecar = 2 * dg_schemanodo.altCarat_(dg_schemanodo.punslt_("disegno-assi", 1), 0)
            copia_vettore_e_fissa_lunghezza(vp, vp1, modulo_vettore_spazio_(vp) + basecar)
            puntopiuvettore(x3d1, y3d1, z3d1, xparz, yparz, zparz, vp1)
            basecar = NI20_sisrif.SR32_X0_(xparz, yparz, zparz, 0)
            altcar = NI20_sisrif.SR32_X0_(xparz, yparz, zparz, 2)
            dg_schemanodo.aggiungiTesto(testosupunta, basecar, altcar, "disegno-assi", 0, "|testoopaco=" + CStr(ni51_colIntsfondo_) + "|", 0, 0, 1, -1)
        End If

        vettore_da_segmento(x3d1, y3d1, z3d1, x3d3, y3d3, z3d3, vp1)
        ' vp2 is normal to the plane through points 1, 2 and 3, with length lper, and vp becomes
        ' the shaft direction reversed with length lpar. Each barb starts at tip + vp2 + vp, that
        ' is back along the shaft and out to the side. For the X arrow, point 3 lies on the Z
        ' axis, so the barbs are offset along the Y axis.
        ProdottoVettoriale(vp, vp1, vp2, 0)
        fissa_lunghezza_vettore_spazio(vp2, lper, 1)
        fissa_lunghezza_vettore_spazio(vp, -lpar, 1)

        puntopiuvettore(x3d2, y3d2, z3d2, xparz, yparz, zparz, vp2)
        puntopiuvettore(xparz, yparz, zparz, xparz, yparz, zparz, vp)
        xi2d = NI20_sisrif.SR32_X0_(xparz, yparz, zparz, 0)
        zi2d = NI20_sisrif.SR32_X0_(xparz, yparz, zparz, 2)
        dg_schemanodo.aggiungiLinea(xi2d, zi2d, xf2d, zf2d, colore, 0, descrizione + "_freccina1", 0, 0, ritorno, DashStyle.Solid, "DB grafico")
        If (ritorno = 0) Then
            Exit Sub
        End If

        ' The second barb mirrors the first on the other side of the shaft, so the two make a
        ' symmetric head.
        InvertiVersoVettoreSpazio(vp2)
        puntopiuvettore(x3d2, y3d2, z3d2, xparz, yparz, zparz, vp2)
        puntopiuvettore(xparz, yparz, zparz, xparz, yparz, zparz, vp)
        xi2d = NI20_sisrif.SR32_X0_(xparz, yparz, zparz, 0)
        zi2d = NI20_sisrif.SR32_X0_(xparz, yparz, zparz, 2)
        dg_schemanodo.aggiungiLinea(xi2d, zi2d, xf2d, zf2d, colore, 0, descrizione + "_freccina2", 0, 0, ritorno, DashStyle.Solid, "DB grafico")
        If (ritorno = 0) Then
            Exit Sub
        End If

    End Sub

    Public Sub ni51_MouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim xmin, ymin, xmax, ymax As Integer
        ni51_posizione_schemanodo(xmin, ymin, xmax, ymax)
        ' The event comes from the form, so its position is tested against the canvas rectangle
        ' with strict bounds. The zoom is centred on the last MouseMove position inside the
        ' canvas.
        If ((e.X > xmin) And (e.X < xmax) And (e.Y > ymin) And (e.Y < ymax)) Then
            dg_schemanodo.mouserotellina(c_schemanodo, e.Delta, ni61_mouseMoveX, ni61_mouseMoveY, 0, 1)
        End If

    End Sub

    Public Sub ni51_posizione_schemanodo(ByRef x0 As Integer, ByRef y0 As Integer, ByRef x1 As Integer, ByRef y1 As Integer)

        ' Left and Top are relative to the canvas's container, so the rectangle is in that
        ' container's coordinates.
        x0 = c_schemanodo.Left
        x1 = x0 + c_schemanodo.Width
        y0 = c_schemanodo.Top
        y1 = y0 + c_schemanodo.Height

    End Sub

    Public Sub ni51_attivaFunzioneVisualizzaPr(ByVal funzione As Integer)

        ni61_operazVisualizzaPr = 0
        ' Mode 0 restores the saved status texts. Entering a mode from idle saves the current
        ' texts, while entering from another mode resets the saved texts to their defaults.
        If (funzione = 0) Then
            aiuto_c.Text = ni61_aiutoPrecedentePr
            azione_c.Text = ni61_azionePrecedentePr
        ElseIf (ni61_funattVisualizzaPr = 0) Then
            ni61_aiutoPrecedentePr = aiuto_c.Text
            ni61_azionePrecedentePr = azione_c.Text
        Else
            ni61_aiutoPrecedentePr = ""
            ni61_azionePrecedentePr = "Inserisci un comando"
        End If

        ni61_funattVisualizzaPr = funzione
        If (funzione = 4) Then
            aiuto_c.Text = "SPOSTA DINAMICO"
            azione_c.Text = "Muovi il mouse tenendo premuta la rotellina ..."
        ElseIf (funzione = 5) Then
            aiuto_c.Text = "ROTAZIONE DINAMICA"
            azione_c.Text = "Muovi il mouse tenendo premuto il tasto di sinistra ..."
        End If

        ni61_funattVisualizzaPr = funzione

    End Sub

    Public Function ni51_colIntsfondo_() As Integer

        ' Background as an integer colour, used for the opaque boxes behind labels.
        ni51_colIntsfondo_ = ColInteroDaWin_(ni51_colWinsfondo_)

    End Function

    Public Function ni51_colWinsfondo_() As System.Drawing.Color

        ' 0 gives black; any other value gives white.
        If (n31_coloresfondo = 0) Then
            ni51_colWinsfondo_ = Color.Black
        Else
            ni51_colWinsfondo_ = Color.White
        End If

    End Function


End Class

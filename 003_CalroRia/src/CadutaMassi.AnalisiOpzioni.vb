Partial Public Class CadutaMassi
    Inherits System.Windows.Forms.Form

#Region "Analisi e animazione"

    ''' <summary>Analisi delle traiettorie, come Ctrl+A.</summary>
    Private Sub AvviaAnalisi()
        ' The profile is checked before the calculation, and the redraw comes last so that it
        ' shows whatever the calculation left in cm_cin_rm.
        ControllaVersante()
        EseguiCalcolo(Me)
        RidisegnaTutto()
    End Sub

    ''' <summary>
    ''' Rappresentazione del moto dei massi nel tempo, come Ctrl+Q: con analizza (o senza
    ''' risultati) prima esegue l'analisi, poi Timer1 fa avanzare il tempo.
    ''' </summary>
    Private Sub AvviaAnimazione(ByVal analizza As Boolean)
        ' When analizza is False and results already exist, the animation replays them without
        ' recalculating. Button13 uses this path, while the menu item always reanalyses first.
        If analizza OrElse cm_cin_rm Is Nothing Then AvviaAnalisi()
        Timer1.Interval = 50
        ' Each tick advances the simulated time by the timer period in seconds times the scale.
        ' With the 50 ms interval and cm_tr_sc = 2, dt = 0.05 × 2 = 0.1 s per tick. Integer "/" in
        ' Visual Basic yields a Double, so the division does not truncate.
        cm_tr_dt = (Timer1.Interval / 1000) * cm_tr_sc
        ' Without results tMax stays 0, so the first tick clamps the time to 0 and stops at once.
        cm_tr_tMax = 0
        If cm_cin_rm IsNot Nothing Then
            cm_tr_tMax = cm_cin_rm.TempoMassimo
        End If
        ' Time and cm_tr_ir restart from zero. Setting cm_tr_avvio last arms Timer1_Tick. This
        ' method does not enable Timer1; it only sets the flag the tick handler checks.
        cm_tr_t = 0
        cm_tr_ir = 0
        cm_tr_avvio = True
    End Sub

    Private Sub AvviaAnalisiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvviaAnalisiToolStripMenuItem.Click
        AvviaAnalisi()
    End Sub

    Private Sub AnimazioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnimazioneToolStripMenuItem.Click
        AvviaAnimazione(True)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        AvviaAnalisi()
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        AvviaAnimazione(False)
    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        ' Clearing the flag makes later ticks return at once. RidisegnaTutto empties and rebuilds
        ' all layers, so the block positions drawn by the ticks do not remain on screen.
        cm_tr_avvio = False
        RidisegnaTutto()
    End Sub

    ''' <summary>
    ''' Un passo dell'animazione: avanza il tempo di cm_tr_dt e ridisegna la posizione dei massi
    ''' sul livello TraiettoriaTR; alla fine delle traiettorie l'animazione si ferma sull'ultimo
    ''' istante.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Ticks that arrive while the animation is stopped do nothing, so the timer can keep
        ' firing without effect.
        If Not cm_tr_avvio Then Exit Sub
        cm_tr_t += cm_tr_dt
        ' The time is clamped so the last frame is drawn exactly at tMax. The flag is cleared in
        ' the same tick, so that final frame is still drawn. Small errors from summing dt can
        ' leave t just below tMax, which needs one more tick.
        If cm_tr_t >= cm_tr_tMax Then
            cm_tr_t = cm_tr_tMax
            cm_tr_avvio = False
        End If
        ' Colouring codes match those used by RidisegnaTutto: 3 energy, 2 velocity, 4 for
        ' rb_dtra_dori, and 0 when none of these is checked.
        Dim tiptr As Integer = 0
        If rb_dtra_ene.Checked Then
            tiptr = 3
        ElseIf rb_dtra_vel.Checked Then
            tiptr = 2
        ElseIf rb_dtra_dori.Checked Then
            tiptr = 4
        End If
        ' Only the TraiettoriaTR layer is emptied and redrawn each tick, so the profile, barriers
        ' and other layers are left as they are.
        cad_cm.CadSospendiDisegno = True
        cad_cm.CadLivelli.Attiva("TraiettoriaTR")
        cad_cm.CadSvuotaLivelloAttivo()
        ' Finally makes drawing resume even if DisegnaTraiettorieTR throws; otherwise the view
        ' would stay suspended.
        Try
            DisegnaTraiettorieTR(cad_cm, tiptr)
        Finally
            cad_cm.CadSospendiDisegno = False
        End Try
    End Sub

    Private Sub c_rall_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_rall.ISNumTextChanging
        ' Scala dei tempi dell'animazione: positiva
        e.ConsentiModifica = (e.ValoreNuovo > 0)
        If Not e.ConsentiModifica Then Exit Sub
        ' dt is recomputed at once, so a running animation changes speed from the next tick.
        cm_tr_sc = e.ValoreNuovo
        cm_tr_dt = (Timer1.Interval / 1000) * cm_tr_sc
    End Sub

#End Region

#Region "Masso"

    Private Sub cb_disg_puntiforme_CheckedChanged(sender As Object, e As EventArgs) Handles cb_disg_puntiforme.CheckedChanged
        ' The second-point controls follow the checkbox even while m_DisattivaEvento is set. The
        ' model type and the redraw change only on user edits.
        c_M_xi.Enabled = Not cb_disg_puntiforme.Checked
        c_M_yi.Enabled = Not cb_disg_puntiforme.Checked
        If m_DisattivaEvento Then Exit Sub
        cm_mas_tipo = If(cb_disg_puntiforme.Checked, 0, 1)
        RidisegnaTutto()
    End Sub

    ''' <summary>
    ''' Only positive values are stored, and this change does not redraw.
    ''' </summary>
    Private Sub c_M_P_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_P.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo > 0)
        If e.ConsentiModifica Then cm_mas_di_pv = e.ValoreNuovo
    End Sub

    ''' <summary>
    ''' Like the weight, the diameter must be positive, but a change here also redraws the section.
    ''' </summary>
    Private Sub c_M_Di_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_Di.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo > 0)
        If Not e.ConsentiModifica Then Exit Sub
        cm_mas_di_d = e.ValoreNuovo
        RidisegnaTutto()
    End Sub

    Private Sub c_M_Di_sdv_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_Di_sdv.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo >= 0)
        If e.ConsentiModifica Then cm_mas_di_d_Sdev = e.ValoreNuovo
    End Sub

    Private Sub c_M_num_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_num.ISNumTextChanging
        ' Numero intero di massi, almeno uno
        e.ConsentiModifica = (e.ValoreNuovo >= 1 AndAlso e.ValoreNuovo = Math.Floor(e.ValoreNuovo))
        ' CInt cannot round here, because non-integers such as 2.5 were already rejected.
        If e.ConsentiModifica Then cm_mas_di_num = CInt(e.ValoreNuovo)
    End Sub

    Private Sub c_M_Vh_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_Vh.ISNumTextChanging
        ' Velocity components accept any sign, zero included. Only their deviations must be
        ' non-negative.
        e.ConsentiModifica = True
        cm_mas_di_velH = e.ValoreNuovo
    End Sub

    Private Sub c_M_Vh_sdv_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_Vh_sdv.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo >= 0)
        If e.ConsentiModifica Then cm_mas_di_velH_Sdev = e.ValoreNuovo
    End Sub

    Private Sub c_M_Vv_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_Vv.ISNumTextChanging
        e.ConsentiModifica = True
        cm_mas_di_velV = e.ValoreNuovo
    End Sub

    Private Sub c_M_Vv_sdv_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_M_Vv_sdv.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo >= 0)
        If e.ConsentiModifica Then cm_mas_di_velV_Sdev = e.ValoreNuovo
    End Sub

#End Region

#Region "Barriere"

    ''' <summary>Nuova barriera verticale alta 3 m, sul profilo a metà della sua estensione.</summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' When cm_bar_num equals DIM006 a barrier is still written at index DIM006, so the arrays
        ' must reach that index. At least two profile vertices are needed for the midpoint.
        If cm_bar_num > DIM006 OrElse cm_vrs_VertNum < 2 Then Exit Sub
        Dim ib As Integer = cm_bar_num
        ' The midpoint uses the first and last vertex. For a profile from X = 0 to X = 120 the
        ' barrier stands at X = 60.
        Dim x As Double = 0.5 * (cm_vrs_VertX(0) + cm_vrs_VertX(cm_vrs_VertNum - 1))
        cm_bar_X0(ib) = x
        cm_bar_X1(ib) = x
        cm_bar_Z0(ib) = 0
        ' Z0 starts at 0 and is replaced after the count grows. ZBarrieraDaX receives the same X
        ' as both the new and the previous value.
        cm_bar_Z1(ib) = 300
        cm_bar_desc(ib) = String.Format("barriera {0}", ib + 1)
        cm_bar_num += 1
        cm_bar_Z0(ib) = ZBarrieraDaX(ib, x, x)
        AggiornaControlliGrigliaBarriere()
        ' The new row is selected so that it can be edited at once.
        CtrGri_bar.GriAttivaRiga(ib)
        RidisegnaTutto()
    End Sub

    ''' <summary>Elimina la barriera selezionata o, senza selezione, l'ultima.</summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' A selection outside 0..cm_bar_num-1 falls back to the last barrier.
        If cm_bar_num <= 0 Then Exit Sub
        Dim ib As Integer = cm_bar_num - 1
        If CtrGri_bar.GriSelRig >= 0 AndAlso CtrGri_bar.GriSelRig < cm_bar_num Then ib = CtrGri_bar.GriSelRig
        ' Later barriers move down one slot. With 4 barriers and index 1 removed, barriers 2 and 3
        ' move to 1 and 2 and the count becomes 3. Removing the last barrier runs the loop zero
        ' times.
        For i As Integer = ib To cm_bar_num - 2
            cm_bar_X0(i) = cm_bar_X0(i + 1)
            cm_bar_Z0(i) = cm_bar_Z0(i + 1)
            cm_bar_X1(i) = cm_bar_X1(i + 1)
            cm_bar_Z1(i) = cm_bar_Z1(i + 1)
            cm_bar_desc(i) = cm_bar_desc(i + 1)
        Next
        cm_bar_num -= 1
        AggiornaControlliGrigliaBarriere()
        RidisegnaTutto()
    End Sub

    Private Sub rb_bar_tipo_CheckedChanged(sender As Object, e As EventArgs) Handles rb_bar_tipo_0.CheckedChanged, rb_bar_tipo_1.CheckedChanged, rb_bar_tipo_2.CheckedChanged
        ' CheckedChanged fires for the button being unchecked too. Only the newly checked one is
        ' handled, and nothing is handled while m_DisattivaEvento is set.
        If m_DisattivaEvento OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        If sender Is rb_bar_tipo_0 Then
            cm_bar_tipo = 0
        ElseIf sender Is rb_bar_tipo_1 Then
            cm_bar_tipo = 1
        Else
            ' The Else branch covers rb_bar_tipo_2.
            cm_bar_tipo = 2
        End If
        ' Solo la barriera personalizzata usa i coefficienti scritti
        c_bar_Rn.Enabled = (cm_bar_tipo = 2)
        c_bar_Rt.Enabled = (cm_bar_tipo = 2)
    End Sub

#End Region

#Region "Opzioni di calcolo"

    Private Sub rb_ris_scarto_CheckedChanged(sender As Object, e As EventArgs) Handles rb_ris_scartoNul.CheckedChanged, rb_ris_scartoFis.CheckedChanged, rb_ris_scartoAle.CheckedChanged
        ' The unchecked button's event is ignored. The option is only stored: nothing is
        ' recalculated or redrawn.
        If m_DisattivaEvento OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        If sender Is rb_ris_scartoFis Then
            cm_opz_scarto = 1
        ElseIf sender Is rb_ris_scartoAle Then
            cm_opz_scarto = 2
        Else
            ' Code 0 belongs to rb_ris_scartoNul, reached by the Else branch.
            cm_opz_scarto = 0
        End If
    End Sub

    ''' <summary>
    ''' Code 2 comes from rb_ris_stopXentrambi, the Else branch; 0 and 1 come from the other two
    ''' buttons.
    ''' </summary>
    Private Sub rb_ris_stop_CheckedChanged(sender As Object, e As EventArgs) Handles rb_ris_stopXvel.CheckedChanged, rb_ris_stopXen.CheckedChanged, rb_ris_stopXentrambi.CheckedChanged
        If m_DisattivaEvento OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        If sender Is rb_ris_stopXvel Then
            cm_opz_risStop = 0
        ElseIf sender Is rb_ris_stopXen Then
            cm_opz_risStop = 1
        Else
            cm_opz_risStop = 2
        End If
    End Sub

    ''' <summary>
    ''' These thresholds accept zero and reject only negatives; they are stored without redrawing.
    ''' </summary>
    Private Sub c_ris_scivXtem_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_ris_scivXtem.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo >= 0)
        If e.ConsentiModifica Then cm_opz_scivse_tem = e.ValoreNuovo
    End Sub

    Private Sub c_ris_scivXdis_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_ris_scivXdis.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo >= 0)
        If e.ConsentiModifica Then cm_opz_scivse_dis = e.ValoreNuovo
    End Sub

    Private Sub c_ris_scivXvel_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_ris_scivXvel.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo >= 0)
        If e.ConsentiModifica Then cm_opz_scivse_vel = e.ValoreNuovo
    End Sub

    Private Sub c_ris_stopXvel_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_ris_stopXvel.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo >= 0)
        If e.ConsentiModifica Then cm_opz_risStop_vel = e.ValoreNuovo
    End Sub

    Private Sub c_ris_stopXen_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_ris_stopXen.ISNumTextChanging
        ' Il controllo mostra kJ, il dato è in J
        e.ConsentiModifica = (e.ValoreNuovo >= 0)
        ' For example, 5 kJ typed in the control is stored as 5000.
        If e.ConsentiModifica Then cm_opz_risStop_en = e.ValoreNuovo * 1000
    End Sub

#End Region

#Region "Visualizzazione"

    ''' <summary>
    ''' One handler serves every display checkbox. During bulk updates under m_DisattivaEvento
    ''' nothing is redrawn, so each box does not trigger a redraw of its own.
    ''' </summary>
    Private Sub cb_vista_CheckedChanged(sender As Object, e As EventArgs) Handles cb_numVert.CheckedChanged, cb_coordVert.CheckedChanged, cb_quoFron.CheckedChanged, _
            cb_carter.CheckedChanged, cb_traiett.CheckedChanged, cb_ris_enCin.CheckedChanged, cb_ris_velo.CheckedChanged, cb_ris_alPro.CheckedChanged, _
            cb_ris_nuMas.CheckedChanged, cb_spostVert.CheckedChanged
        If m_DisattivaEvento Then Exit Sub
        RidisegnaTutto()
    End Sub

    Private Sub rb_dtra_CheckedChanged(sender As Object, e As EventArgs) Handles rb_dtra_dori.CheckedChanged, rb_dtra_ene.CheckedChanged, rb_dtra_null.CheckedChanged, rb_dtra_vel.CheckedChanged
        ' Only the newly checked colouring option redraws, so one switch causes one redraw and not
        ' two.
        If m_DisattivaEvento OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        RidisegnaTutto()
    End Sub

    Private Sub cb_audio_CheckedChanged(sender As Object, e As EventArgs) Handles cb_audio.CheckedChanged
        ' The flag is stored even during bulk updates, since this handler has no m_DisattivaEvento
        ' check.
        cm_audio = cb_audio.Checked
    End Sub

    ''' <summary>
    ''' Con la griglia attiva i nodi spostati si agganciano ai suoi punti, di passo X e Z dati, e il
    ''' disegno ne mostra le linee.
    ''' </summary>
    Private Sub cb_griglia_CheckedChanged(sender As Object, e As EventArgs) Handles cb_griglia.CheckedChanged
        ' Snapping is set up before the guard, so it follows the checkbox even during loading.
        ' Only the redraw is skipped.
        ImpostaGriglia()
        If m_DisattivaEvento Then Exit Sub
        RidisegnaTutto()
    End Sub

    ''' <summary>
    ''' Steps must be positive. c_gri_dx sets the CAD X step and c_gri_dy the CAD Y step, which is
    ''' the profile's Z.
    ''' </summary>
    Private Sub c_gri_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_gri_dx.ISNumTextChanging, c_gri_dy.ISNumTextChanging
        e.ConsentiModifica = (e.ValoreNuovo > 0)
        If Not e.ConsentiModifica Then Exit Sub
        If sender Is c_gri_dx Then
            cad_cm.CadTrappolaGrigliaPassoX = e.ValoreNuovo
        Else
            cad_cm.CadTrappolaGrigliaPassoY = e.ValoreNuovo
        End If
        ' The redraw runs only when the grid is shown. Otherwise only the snapping step changes.
        If cb_griglia.Checked Then RidisegnaTutto()
    End Sub

    Private Sub ImpostaGriglia()
        ' With the origin at (0,0), grid points fall on whole multiples of each step.
        cad_cm.CadTrappolaGrigliaOrigine = New G2dPunto(0, 0)
        cad_cm.CadTrappolaGrigliaPassoX = c_gri_dx.NumValore
        cad_cm.CadTrappolaGrigliaPassoY = c_gri_dy.NumValore
        cad_cm.CadTrappolaAttivaTipo(CadTipoTrappola.Griglia, cb_griglia.Checked)
        ' Checking the box also turns snapping on in general. Unchecking only switches off the
        ' grid type of snapping.
        If cb_griglia.Checked Then cad_cm.CadTrappolaAttiva = True
    End Sub

    ''' <summary>Linee della griglia sull'area del profilo, sul livello "griglia".</summary>
    Private Sub DisegnaGriglia()
        Dim dx As Double = cad_cm.CadTrappolaGrigliaPassoX, dz As Double = cad_cm.CadTrappolaGrigliaPassoY
        If dx <= 0 OrElse dz <= 0 OrElse cm_vrs_VertNum < 1 Then Exit Sub
        Dim minx, minz, maxx, maxz As Double
        ' MassimiVers returns maxima first and minima after, in that argument order.
        MassimiVers(maxx, maxz, minx, minz)
        ' Limits are widened outward to whole steps. With minx = 12, maxx = 97 and dx = 5, lines
        ' run from 10 to 100.
        Dim x0 As Double = Math.Floor(minx / dx) * dx, x1 As Double = Math.Ceiling(maxx / dx) * dx
        ' The Z range reaches 100 units below the lowest point. With minz = 40 and dz = 20, z0 =
        ' Floor(-60 / 20) × 20 = -60.
        Dim z0 As Double = Math.Floor((minz - 100) / dz) * dz, z1 As Double = Math.Ceiling(maxz / dz) * dz
        ' Non più di 200 linee per direzione
        If (x1 - x0) / dx > 200 OrElse (z1 - z0) / dz > 200 Then Exit Sub
        ' The layer is created when missing, for instance after RidisegnaTutto has cleared all
        ' layers. It is made unselectable so grid lines cannot be picked.
        If Not cad_cm.CadLivelli.Contiene("griglia") Then
            cad_cm.CadLivelli.Crea("griglia", False)
            cad_cm.CadLivelli.StatoSelezionabile("griglia") = False
        End If
        cad_cm.CadLivelli.Attiva("griglia")
        Dim x As Double = x0
        ' The 1e-6 tolerance keeps the last line at x1 when repeated addition of dx falls just
        ' short of it.
        While x <= x1 + 0.000001
            cad_cm.CadAggiungiSegmento(New G2dPunto(x, z0), New G2dPunto(x, z1), "", Color.Gainsboro)
            x += dx
        End While
        Dim z As Double = z0
        While z <= z1 + 0.000001
            cad_cm.CadAggiungiSegmento(New G2dPunto(x0, z), New G2dPunto(x1, z), "", Color.Gainsboro)
            z += dz
        End While
    End Sub

#End Region

#Region "Colori"

    ''' <summary>Sceglie un colore partendo da col; vero se confermato.</summary>
    Private Function ScegliColore(ByRef col As Color) As Boolean
        ' Using disposes the dialog. On cancel, col keeps its original value.
        Using f As New FrmColore
            f.ColColore = col
            If f.ShowDialog(Me) <> DialogResult.OK Then Return False
            col = f.ColColore
        End Using
        Return True
    End Function

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' The background goes straight to the CAD control and its swatch and is repainted without
        ' a full redraw.
        Dim col As Color = cad_cm.BackColor
        If Not ScegliColore(col) Then Exit Sub
        cad_cm.BackColor = col
        lb_col_sfondo.BackColor = col
        cad_cm.Invalidate()
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' The field is passed ByRef, so it changes only when the dialog is confirmed. A redraw
        ' follows only then.
        If ScegliColore(cm_col_bar) Then AggiornaColori()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If ScegliColore(cm_col_traMedia) Then AggiornaColori()
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        If ScegliColore(cm_col_traMax) Then AggiornaColori()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If ScegliColore(cm_col_traMin) Then AggiornaColori()
    End Sub

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        If ScegliColore(cm_col_grafMedia) Then AggiornaColori()
    End Sub

    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        If ScegliColore(cm_col_grafMax) Then AggiornaColori()
    End Sub

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        If ScegliColore(cm_col_grafMin) Then AggiornaColori()
    End Sub

    ''' <summary>
    ''' The graph colours are shown on the labels named for energy.
    ''' </summary>
    Private Sub AggiornaColori()
        lb_col_bar.BackColor = cm_col_bar
        lb_col_traMax.BackColor = cm_col_traMax
        lb_col_traMin.BackColor = cm_col_traMin
        lb_col_traMed.BackColor = cm_col_traMedia
        lb_col_enerMax.BackColor = cm_col_grafMax
        lb_col_enerMin.BackColor = cm_col_grafMin
        lb_col_enerMed.BackColor = cm_col_grafMedia
        RidisegnaTutto()
    End Sub

#End Region

#Region "Importazione del profilo da DXF"

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = "File DXF (*.dxf)|*.dxf|Tutti i file (*.*)|*.*"
            dlg.CheckFileExists = True
            ' The file is read only after the dialog is confirmed.
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Dim np As Integer
            Try
                ' Parse errors, such as a non-numeric coordinate, end up here and leave the
                ' profile unchanged.
                np = ImportaProfiloDxf(dlg.FileName)
            Catch ex As Exception
                MessageBox.Show("Impossibile leggere il file DXF: " & ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' With fewer than two points the function has not touched the profile, so only a
            ' warning is shown.
            If np < 2 Then
                MessageBox.Show("Il file DXF non contiene una polilinea o linee con almeno due punti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End Using
        AggiornaControlliGrigliaVersante()
        RidisegnaTutto()
        ' The view is fitted to the drawing only after a successful import.
        cad_cm.CadVistaOttimizza()
    End Sub

    ''' <summary>
    ''' Legge il profilo del pendio dal file DXF (testo): la prima polilinea (LWPOLYLINE o
    ''' POLYLINE con i suoi VERTEX) o, se non ce ne sono, i segmenti LINE concatenati. Le
    ''' coordinate, nelle unità del disegno, sono arrotondate a NCS_DA_DXF decimali e i punti più
    ''' vicini di NULLO_DA_DXF al precedente sono scartati; i vertici nuovi prendono il terreno del
    ''' primo segmento. Restituisce il numero di vertici letti (il profilo cambia solo da 2 in su).
    ''' </summary>
    Friend Function ImportaProfiloDxf(ByVal nf As String) As Integer
        Dim righe() As String = IO.File.ReadAllLines(nf)
        Dim cod As New List(Of Integer), val As New List(Of String)
        ' DXF text alternates a group-code line and a value line. Reading stops at the first code
        ' line that is not an integer, and an odd trailing line is ignored.
        For i As Integer = 0 To righe.Length - 2 Step 2
            Dim c As Integer
            If Not Integer.TryParse(righe(i).Trim, c) Then Exit For
            cod.Add(c)
            val.Add(righe(i + 1).Trim)
        Next i
        ' The invariant culture parses "12.5" the same way on any locale. Bad text throws, and the
        ' caller reports it.
        Dim num As Func(Of String, Double) = Function(s As String) Double.Parse(s, Globalization.CultureInfo.InvariantCulture)

        Dim pol As New List(Of G2dPunto), lin As New List(Of G2dPunto())
        Dim k As Integer = 0
        While k < cod.Count
            ' An entity starts at a code 0 line and owns the pairs up to the next code 0. The
            ' inner loop stops there, so the next entity is examined without skipping it.
            ' LWPOLYLINE repeats codes 10 and 20 once per vertex; LINE uses 10/20 for its start
            ' and 11/21 for its end.
            If cod(k) = 0 AndAlso (val(k) = "LWPOLYLINE" OrElse val(k) = "POLYLINE" OrElse val(k) = "VERTEX" OrElse val(k) = "LINE") Then
                Dim tipo As String = val(k)
                Dim x As New List(Of Double), y As New List(Of Double), x1 As Double, y1 As Double
                k += 1
                While k < cod.Count AndAlso cod(k) <> 0
                    Select Case cod(k)
                        Case 10 : x.Add(num(val(k)))
                        Case 20 : y.Add(num(val(k)))
                        Case 11 : x1 = num(val(k))
                        Case 21 : y1 = num(val(k))
                    End Select
                    k += 1
                End While
                ' Only the first LWPOLYLINE is taken, and reading stops right after it. A POLYLINE
                ' header adds nothing itself; its VERTEX records add one point each until SEQEND.
                If tipo = "LWPOLYLINE" AndAlso pol.Count = 0 Then
                    For i As Integer = 0 To Math.Min(x.Count, y.Count) - 1
                        pol.Add(New G2dPunto(x(i), y(i)))
                    Next i
                ElseIf tipo = "VERTEX" AndAlso x.Count > 0 AndAlso y.Count > 0 Then
                    pol.Add(New G2dPunto(x(0), y(0)))
                ElseIf tipo = "LINE" AndAlso x.Count > 0 AndAlso y.Count > 0 Then
                    lin.Add(New G2dPunto() {New G2dPunto(x(0), y(0)), New G2dPunto(x1, y1)})
                End If
                If tipo = "LWPOLYLINE" AndAlso pol.Count > 0 Then Exit While
            Else
                If cod(k) = 0 AndAlso val(k) = "SEQEND" AndAlso pol.Count > 0 Then Exit While
                k += 1
            End If
        End While
        ' Senza polilinee: segmenti LINE concatenati per estremi coincidenti
        If pol.Count < 2 AndAlso lin.Count > 0 Then
            pol.Clear()
            pol.Add(lin(0)(0))
            pol.Add(lin(0)(1))
            lin.RemoveAt(0)
            Dim trovato As Boolean = True
            While trovato AndAlso lin.Count > 0
                trovato = False
                For i As Integer = 0 To lin.Count - 1
                    If G2d.DistanzaPuntoPunto(lin(i)(0), pol(pol.Count - 1)) <= NULLO_DA_DXF Then
                        pol.Add(lin(i)(1)) : lin.RemoveAt(i) : trovato = True : Exit For
                    ElseIf G2d.DistanzaPuntoPunto(lin(i)(1), pol(pol.Count - 1)) <= NULLO_DA_DXF Then
                        pol.Add(lin(i)(0)) : lin.RemoveAt(i) : trovato = True : Exit For
                    End If
                Next i
            End While
        End If

        Dim vx As New List(Of Double), vz As New List(Of Double)
        For Each p As G2dPunto In pol
            ' DXF Y becomes profile Z. Each point is compared with the last point kept, after
            ' rounding, and a point within NULLO_DA_DXF in both axes is dropped.
            Dim px As Double = Math.Round(p.x, NCS_DA_DXF), pz As Double = Math.Round(p.y, NCS_DA_DXF)
            If vx.Count > 0 AndAlso Math.Abs(px - vx(vx.Count - 1)) <= NULLO_DA_DXF AndAlso Math.Abs(pz - vz(vz.Count - 1)) <= NULLO_DA_DXF Then Continue For
            vx.Add(px)
            vz.Add(pz)
        Next p
        ' Below two vertices the current profile is left untouched.
        If vx.Count < 2 Then Return vx.Count
        ' Points beyond DIM005 + 1 are dropped without notice.
        Dim nv As Integer = Math.Min(vx.Count, DIM005 + 1)
        ' Every imported vertex takes the terrain type of the current first vertex, or type 0 when
        ' there is no profile.
        Dim ter As Integer = If(cm_vrs_VertNum > 0, cm_vrs_PunTer(0), 0)
        For i As Integer = 0 To nv - 1
            cm_vrs_VertX(i) = vx(i)
            cm_vrs_VertZ(i) = vz(i)
            cm_vrs_PunTer(i) = ter
        Next i
        cm_vrs_VertNum = nv
        Return nv
    End Function

#End Region

End Class

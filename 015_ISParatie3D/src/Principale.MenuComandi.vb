' Handles the menu, toolbar and control events of the main 3D viewer form, turning each user
' action into either a call on the c_dirx view control or a redraw through Ridisegna3D of the step
' selected in cb_step. Opening a file loads it with FileApri, refreshes the controls with
' AggiornaValori, redraws step 0 and fits a rear view, all while event_off is True so that the
' guarded display-option handlers do not redraw on their own. The manual view buttons share the ct
' field: pressing one stores a CheTasto value, Timer1 sends the matching keystroke to c_dirx on
' each tick, and releasing or leaving the button clears it. PR1_dx and PR1_dy are kept in step
' with the ctr_dx and ctr_dy number boxes and with the arrow panels that change them in steps of
' 200. Closing the form goes through a Yes/No prompt that can cancel it.
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region " Variabili e oggetti "
    ''' <summary>
    ''' Read by Timer1_Tick on every tick. It stays Nessuno, so nothing is sent, except while one of
    ''' the hold-to-repeat bt_ buttons is pressed.
    ''' </summary>
    Dim ct As CheTasto = CheTasto.Nessuno ' Tasto clickato (normale o tastiera)

#End Region

#Region " Sub"

#End Region

#Region " Click tastiera "
    ''' <summary>
    ''' One value per hold-to-repeat view button. Nessuno is 0, the field's default, and is the only
    ''' value with no Case in Timer1_Tick. A new value needs its own Case and keystroke there, or it
    ''' will do nothing.
    ''' </summary>
    Private Enum CheTasto As Integer
        Nessuno
        Su
        OrizGiu
        Sx
        VertDx
        VertSx
        Dx
        OrizSu
        Giu
        ZoomPiu
        ZoomMeno
    End Enum
#End Region

#Region " Menu "
    Private Sub ApriToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApriToolStripMenuItem.Click

        OpenFileDialog1.Filter = "file IS_Paratie(*.prt)|*.prt|Tutti i file(*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.DefaultExt = "prt"
        ' The dialog opens in the working folder. The file name box is prefilled with the *.prt
        ' pattern, so the list starts filtered.
        OpenFileDialog1.InitialDirectory() = g_dp.DirLavoro
        OpenFileDialog1.FileName() = "*.prt"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim messaggio As String = ""
            FileApri(OpenFileDialog1.FileName, messaggio)
            ' Only the bare file name is stored, without its folder. It is what the title and
            ' later headings can use.
            g_dp.NomeFile() = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            Text = "IS_Paratie - " & g_dp.NomeFile
            Text = g_dp.IntestazioneProgramma
            ' While event_off is True, the CheckedChanged handlers guarded by it skip their
            ' redraw, so controls changed by AggiornaValori do not each trigger Ridisegna3D.
            ' cb_step_SelectedIndexChanged has no such guard.
            event_off = True
            AggiornaValori()
            ' One explicit redraw of the first step after all values are in place. The camera is
            ' then fitted to the rear standard view before the guard is lowered.
            Ridisegna3D(0)
            c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Retro)
            event_off = False
        End If

    End Sub

    ''' <summary>
    ''' Runs whenever SelectedIndex changes, whether from the list, the step arrows or code. It is
    ''' not gated by event_off, so every index change redraws that step.
    ''' </summary>
    Private Sub cb_step_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_step.SelectedIndexChanged
        Ridisegna3D(cb_step.SelectedIndex)
    End Sub

    Private Sub bt_stepSx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_stepSx.Click
        ' The lower bound is index 0. The redraw itself comes from cb_step_SelectedIndexChanged,
        ' which fires because SelectedIndex changes.
        If cb_step.SelectedIndex > 0 Then cb_step.SelectedIndex = cb_step.SelectedIndex - 1
    End Sub

    Private Sub bt_stepDx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_stepDx.Click
        ' The upper bound is PR1_step_num - 1. With 5 steps, index 3 moves to 4 and index 4 stays
        ' where it is.
        If cb_step.SelectedIndex < (PR1_step_num - 1) Then cb_step.SelectedIndex = (cb_step.SelectedIndex + 1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Traversa)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.TraversaRetro)
    End Sub

    ''' <summary>
    ''' Each display-option handler redraws the step currently selected in cb_step, not step 0, so
    ''' toggling an option keeps the same step in view. The event_off check skips the redraw while
    ''' values are being loaded.
    ''' </summary>
    Private Sub cb_falda_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_falda.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub cb_str_tr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_str_tr.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub cb_tir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_tir.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub cb_tir_lung_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_tir_lung.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Sopra)
    End Sub

    ''' <summary>
    ''' Sets how mouse drags move the scene. The same choice is offered by the Rotazione and
    ''' Traslazione menu items further down.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        c_dirx.XnaModoMouse() = MideVan.CtrMiniXna.ModoMouse.Rotazione
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        c_dirx.XnaModoMouse() = MideVan.CtrMiniXna.ModoMouse.Traslazione
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Close raises FormClosing, so the confirmation prompt in Principale_FormClosing still
        ' applies to this button.
        Me.Close()
    End Sub

    Private Sub cb_car_Nastr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_car_Nastr.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub cb_car_Unif_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_car_Unif.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub cb_punt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_punt.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Dx)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Retro)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Sx)
    End Sub

    Private Sub cb_esc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_esc.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        g_dp.ApriInformazioni("Visualizzatore 3D di IS Paratie.", Me)
    End Sub

    Private Sub ContattiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContattiToolStripMenuItem.Click
        g_dp.ApriInformazioni("Visualizzatore 3D di IS Paratie.", Me)
    End Sub

    Private Sub EsciToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsciToolStripMenuItem.Click
        ' As with Button5, this close goes through the Yes/No prompt in Principale_FormClosing.
        Me.Close()
    End Sub

    Private Sub cb_vinP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_vinP.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub Principale_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim KDialogResult As Windows.Forms.DialogResult
        KDialogResult = MessageBox.Show("Chiudere il Visualizzatore 3D?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' Cancel is reset to False first and set to True only on No, which keeps the form open.
        ' Yes lets the close proceed.
        e.Cancel = False
        If KDialogResult = DialogResult.No Then
            e.Cancel = True
            Return
        End If
    End Sub

    Private Sub cb_ssm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_ssm.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' When radio buttons sharing a container switch, both the one losing and the one gaining the
    ''' check raise CheckedChanged. In that case each switch among rb_esc_nor, rb_esc_sem and
    ''' rb_esc_com redraws twice.
    ''' </summary>
    Private Sub rb_esc_nor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_esc_nor.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub rb_esc_sem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_esc_sem.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub rb_esc_com_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_esc_com.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub OpzioniToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpzioniToolStripMenuItem1.Click
        Dim op As New Opzioni()
        ' The scene is redrawn only when the options dialog returns OK. Cancel leaves the current
        ' picture as it was.
        If op.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If event_off = False Then
                Ridisegna3D(cb_step.SelectedIndex)
            End If
        End If
    End Sub

    Private Sub cb_par_tr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_par_trasp.CheckedChanged
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub

    Private Sub OttimizzaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OttimizzaToolStripMenuItem.Click
        ' Called without a standard view, unlike the view buttons, so the current viewing
        ' direction is kept.
        c_dirx.XnaVistaOttimizza()
    End Sub

    Private Sub RotazionetastoCentraleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotazionetastoCentraleToolStripMenuItem.Click
        c_dirx.XnaModoMouse() = MideVan.CtrMiniXna.ModoMouse.Rotazione
    End Sub

    Private Sub TraslazionetastoCentraleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TraslazionetastoCentraleToolStripMenuItem.Click
        c_dirx.XnaModoMouse() = MideVan.CtrMiniXna.ModoMouse.Traslazione
    End Sub
#End Region

#Region " - "

    ''' <summary>
    ''' Starts True, so before a file has been opened the guarded option handlers do nothing. The
    ''' open-file handler sets it back to False after its own redraw.
    ''' </summary>
    Private event_off As Boolean = True ' Necessaria per chiusure esterne giri di evento viciati


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs after InitializeComponent so that the controls to be scaled already exist.
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub


    ''' <summary>
    ''' Shows or hides all eleven manual view buttons together. This includes bt_9, which jumps to a
    ''' fixed view on Click instead of repeating while held.
    ''' </summary>
    Private Sub cb_vistaMan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_vistaMan.CheckedChanged
        If cb_vistaMan.Checked Then
            bt_1.Visible = True
            bt_2.Visible = True
            bt_3.Visible = True
            bt_4.Visible = True
            bt_5.Visible = True
            bt_6.Visible = True
            bt_7.Visible = True
            bt_8.Visible = True
            bt_9.Visible = True
            bt_10.Visible = True
            bt_11.Visible = True
        Else
            bt_1.Visible = False
            bt_2.Visible = False
            bt_3.Visible = False
            bt_4.Visible = False
            bt_5.Visible = False
            bt_6.Visible = False
            bt_7.Visible = False
            bt_8.Visible = False
            bt_9.Visible = False
            bt_10.Visible = False
            bt_11.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Drives the hold-to-repeat behaviour. While ct holds a direction, each tick focuses c_dirx
    ''' and sends one keystroke, so holding a button for 10 ticks gives 10 steps. Focus is set first
    ''' because SendKeys types into whichever control has focus. Nessuno matches no Case, so nothing
    ''' is sent.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Select Case ct
            Case CheTasto.Su : c_dirx.Focus() : SendKeys.Send("E")
            Case CheTasto.Giu : c_dirx.Focus() : SendKeys.Send("Q")
            Case CheTasto.Dx : c_dirx.Focus() : SendKeys.Send("{RIGHT}")
            Case CheTasto.Sx : c_dirx.Focus() : SendKeys.Send("{LEFT}")
            Case CheTasto.OrizGiu : c_dirx.Focus() : SendKeys.Send("I")
            Case CheTasto.OrizSu : c_dirx.Focus() : SendKeys.Send("K")
            Case CheTasto.VertDx : c_dirx.Focus() : SendKeys.Send("U")
            Case CheTasto.VertSx : c_dirx.Focus() : SendKeys.Send("J")
            Case CheTasto.ZoomPiu : c_dirx.Focus() : SendKeys.Send("{UP}")
            Case CheTasto.ZoomMeno : c_dirx.Focus() : SendKeys.Send("{DOWN}")
        End Select
    End Sub


    ''' <summary>
    ''' Pressing starts the repeat. MouseUp and MouseLeave both reset ct to Nessuno, so motion stops
    ''' on release and also when the pointer slides off the button while still pressed. bt_2 to
    ''' bt_8, bt_10 and bt_11 follow the same three-handler pattern.
    ''' </summary>
    Private Sub bt_1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_1.MouseDown
        ct = CheTasto.Su
    End Sub

    Private Sub bt_1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_1.MouseLeave
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_1.MouseUp
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_2.MouseDown
        ct = CheTasto.OrizGiu
    End Sub

    Private Sub bt_2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_2.MouseLeave
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_2.MouseUp
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_3_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_3.MouseDown
        ct = CheTasto.Sx
    End Sub

    Private Sub bt_3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_3.MouseLeave
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_3_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_3.MouseUp
        ct = CheTasto.Nessuno
    End Sub

    ''' <summary>
    ''' Among bt_1 to bt_11, bt_9 is the only one that acts on Click instead of setting ct. It jumps
    ''' straight to the rear standard view.
    ''' </summary>
    Private Sub bt_9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_9.Click
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Retro)
    End Sub

    Private Sub bt_4_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_4.MouseDown
        ct = CheTasto.VertDx
    End Sub

    Private Sub bt_4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_4.MouseLeave
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_4_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_4.MouseUp
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_5_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_5.MouseDown
        ct = CheTasto.VertSx
    End Sub

    Private Sub bt_5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_5.MouseLeave
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_5_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_5.MouseUp
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_6_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_6.MouseDown
        ct = CheTasto.Dx
    End Sub

    Private Sub bt_6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_6.MouseLeave
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_6_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_6.MouseUp
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_7_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_7.MouseDown
        ct = CheTasto.OrizSu
    End Sub

    Private Sub bt_7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_7.MouseLeave
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_7_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_7.MouseUp
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_8_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_8.MouseDown
        ct = CheTasto.Giu
    End Sub

    Private Sub bt_8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_8.MouseLeave
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_8_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_8.MouseUp
        ct = CheTasto.Nessuno
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Dx)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Retro)
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Sx)
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Traversa)
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.Sopra)
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        c_dirx.XnaVistaOttimizza(MideVan.XnaBase.VistaStandard.TraversaRetro)
    End Sub

    ''' <summary>
    ''' The zoom buttons use the same ct repeat. Timer1_Tick sends the up and down arrow keys for
    ''' ZoomPiu and ZoomMeno.
    ''' </summary>
    Private Sub bt_10_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_10.MouseDown
        ct = CheTasto.ZoomPiu
    End Sub

    Private Sub bt_10_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_10.MouseLeave
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_10_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_10.MouseUp
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_11_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_11.MouseDown
        ct = CheTasto.ZoomMeno
    End Sub

    Private Sub bt_11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_11.MouseLeave
        ct = CheTasto.Nessuno
    End Sub

    Private Sub bt_11_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bt_11.MouseUp
        ct = CheTasto.Nessuno
    End Sub

    ''' <summary>
    ''' Unchecked forces a white background. Checked restores the colour held in Button1's
    ''' BackColor.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = False Then
            c_dirx.BackColor() = Color.White
        Else
            ' Button1's BackColor keeps the last custom colour chosen, so unchecking and
            ' re-checking brings it back.
            c_dirx.BackColor() = Button1.BackColor
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A custom colour cannot be picked while the white background is forced.
        If CheckBox2.Checked = False Then Exit Sub
        Dim FrmColore1 As New MideVan.FrmColore
        ' The picker opens on the current background, so cancelling leaves everything unchanged.
        FrmColore1.ColColore() = c_dirx.BackColor
        If FrmColore1.ShowDialog = Windows.Forms.DialogResult.OK Then
            c_dirx.BackColor() = FrmColore1.ColColore
            ' The colour is also stored on Button1, which acts both as the swatch and as the saved
            ' value CheckBox2 restores.
            Button1.BackColor() = FrmColore1.ColColore
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        FrmColore1.Dispose()
    End Sub

    Private Sub SalvaImmagineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaImmagineToolStripMenuItem.Click

        SaveFileDialog1.Filter = "File Paratie3D (*.jpg )|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        ' Only an OK from the dialog writes the file. XnaSalvaScreenshotJpg saves what c_dirx is
        ' showing under the chosen name.
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            c_dirx.XnaSalvaScreenshotJpg(SaveFileDialog1.FileName)
        End If

    End Sub

    ''' <summary>
    ''' Same save path as SalvaImmagineToolStripMenuItem_Click, reached from the toolbar.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        SaveFileDialog1.Filter = "File Paratie3D (*.jpg )|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            c_dirx.XnaSalvaScreenshotJpg(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub cb_opz_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_opz.CheckedChanged
        Panel3.Visible = cb_opz.Checked
    End Sub

    Private Sub bt_conci_elim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_conci_elim.Click
        ' Unchecking cb_opz raises cb_opz_CheckedChanged, which hides Panel3. The panel is not
        ' hidden directly here.
        cb_opz.Checked = False
    End Sub

    Private Sub Panel24_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel24.MouseClick
        ' PR1_dy grows by 200 and ctr_dy is given the same increase so the box and the field
        ' agree. The redraw follows at once, without checking event_off.
        ctr_dy.NumValore = ctr_dy.NumValore + 200
        PR1_dy = PR1_dy + 200
        Ridisegna3D(cb_step.SelectedIndex)
    End Sub

    Private Sub Panel25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel25.Click
        ' No decrease is made at or below 250, so a step always leaves more than 50. For example
        ' 650 becomes 450, 251 becomes 51, and 250 stays 250.
        If PR1_dy <= 250 Then Exit Sub
        ctr_dy.NumValore = ctr_dy.NumValore - 200
        PR1_dy = PR1_dy - 200
        Ridisegna3D(cb_step.SelectedIndex)
    End Sub

    Private Sub Panel4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel4.Click
        ' Same floor as for PR1_dy: with PR1_dx at 300, one click gives 100, and a second click
        ' does nothing.
        If PR1_dx <= 250 Then Exit Sub
        ctr_dx.NumValore = ctr_dx.NumValore - 200
        PR1_dx = PR1_dx - 200
        Ridisegna3D(cb_step.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Mirror of Panel24 for the other size. There is no upper limit on growth.
    ''' </summary>
    Private Sub Panel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel5.Click
        ctr_dx.NumValore = ctr_dx.NumValore + 200
        PR1_dx = PR1_dx + 200
        Ridisegna3D(cb_step.SelectedIndex)
    End Sub

    Private Sub ctr_dy_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles ctr_dy.ISNumTextChanging
        ' A value of 0 or less is refused by clearing ConsentiModifica, so PR1_dy stays positive
        ' and no redraw happens. An accepted value is copied into PR1_dy and drawn immediately.
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
            Return
        End If
        e.ConsentiModifica = True
        PR1_dy = e.ValoreNuovo
        Ridisegna3D(cb_step.SelectedIndex)
    End Sub

    Private Sub ctr_dx_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles ctr_dx.ISNumTextChanging
        ' Same rule as ctr_dy: values of 0 or less are refused, and accepted values go straight
        ' into PR1_dx with an immediate redraw.
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
            Return
        End If
        e.ConsentiModifica = True
        PR1_dx = e.ValoreNuovo
        Ridisegna3D(cb_step.SelectedIndex)
    End Sub

    Private Sub cb_render_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_render.CheckedChanged
        ' Switching the rendering option redraws the current step, guarded by event_off like the
        ' other display options.
        If event_off = False Then
            Ridisegna3D(cb_step.SelectedIndex)
        End If
    End Sub
#End Region

End Class

''' <summary>
''' Form that edits the inputs of a two-dimensional stability model and redraws it whenever one is
''' accepted. The values live in shared st2d_* variables outside the class. Load copies them into
''' the controls, draws the model and fits the view. Each numeric control's ISNumTextChanging
''' handler vetoes or accepts the typed value, writes the shared variable, then calls Disegna2D.
''' Disegna2D redraws through DisegnaStab2D and shows the safety factor(s) green or red against
''' st2d_coeff_fsmin. Checkboxes only change what is drawn, except CheckBox1, which also stores
''' st2d_f. Menu items and buttons export the view as JPEG or DXF, or save a report.
''' </summary>
Public Class Stab_2D

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione .
        InitializeComponent()

        ' Runs after InitializeComponent, so every designer control already exists when the form's
        ' fonts are rescaled.
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub

    ''' <summary>
    ''' Controls are filled from the stored values rather than the reverse, so reopening the form
    ''' shows the last accepted inputs.
    ''' </summary>
    Private Sub Stab_2D_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        c_inc_fr.NumValore = st2d_inc_fr
        c_inc_psup.NumValore = st2d_inc_psup
        c_inc_psci.NumValore = st2d_inc_psci
        c_H.NumValore = st2d_H
        c_Z.NumValore = st2d_Z
        c_Zw.NumValore = st2d_Zw
        c_c.NumValore = st2d_c
        c_phi.NumValore = st2d_phi
        c_gamma.NumValore = st2d_gamma
        ' In WinForms, assigning Checked raises CheckedChanged when the value changes, so this can
        ' run CheckBox1_CheckedChanged and an early redraw. That redraw is harmless because
        ' Disegna2D reads the st2d_* variables, not the controls.
        CheckBox1.Checked = st2d_f
        c_fe_inc.NumValore = st2d_f_inc
        c_fe_int.NumValore = st2d_f_int
        ' Placeholder text only; the Disegna2D call below replaces it with the computed factor(s).
        lb_fs.Text = "- - -"
        c_coeff_c.NumValore = st2d_coeff_c
        c_coeff_phi.NumValore = st2d_coeff_phi
        c_coeff_gamma.NumValore = st2d_coeff_gamma
        c_coeff_gammaW.NumValore = st2d_coeff_gammaW
        c_coeff_forza.NumValore = st2d_coeff_forza
        c_coeff_fs.NumValore = st2d_coeff_fsmin
        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
        ' Fits the view to the drawing once it exists; later edits redraw without refitting.
        cad_cm.CadVistaOttimizza()
    End Sub


 
 
#Region "handles textboxes cambiato testo "

    ''' <summary>
    ''' The three inclinations keep the order inc_psup &lt; inc_psci &lt; inc_fr, each within 0 to
    ''' 90. Here the new value must stay above inc_psci. Example: with inc_psci = 35, typing 35 is
    ''' rejected and 36 is accepted.
    ''' </summary>
    Private Sub c_inc_fr_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_inc_fr.ISNumTextChanging
        If e.ValoreNuovo <= st2d_inc_psci Then
            e.ConsentiModifica = False
            ' Setting ConsentiModifica to False and leaving before the assignment keeps the stored
            ' value and the drawing unchanged for a rejected entry.
            Exit Sub
        End If
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        If e.ValoreNuovo > 90 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_inc_fr = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)

    End Sub

    Private Sub c_inc_psup_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_inc_psup.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        If e.ValoreNuovo > 90 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        ' Equality is rejected too, so inc_psup can never equal inc_psci.
        If e.ValoreNuovo >= st2d_inc_psci Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_inc_psup = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)

    End Sub

    Private Sub c_inc_psci_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_inc_psci.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        If e.ValoreNuovo > 90 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        ' inc_psci is checked against both neighbours. Example: with inc_psup = 20 and inc_fr =
        ' 60, 50 is accepted, while 60 and 20 are each rejected.
        If e.ValoreNuovo >= st2d_inc_fr Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        If e.ValoreNuovo <= st2d_inc_psup Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_inc_psci = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)

    End Sub
    

    Private Sub c_H_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_H.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_H = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)

    End Sub

    ''' <summary>
    ''' Z is never vetoed for being below Zw. Instead Zw is pulled down with it, so Zw &lt;= Z still
    ''' holds.
    ''' </summary>
    Private Sub c_Z_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_Z.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        ' Example: Z = 10, Zw = 8, new Z = 5. Both st2d_Zw and the c_Zw control become 5 before
        ' st2d_Z is stored.
        If e.ValoreNuovo < st2d_Zw Then
            st2d_Zw = e.ValoreNuovo
            c_Zw.NumValore = e.ValoreNuovo
        End If
        e.ConsentiModifica = True
        st2d_Z = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)

    End Sub

    Private Sub c_Zw_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_Zw.ISNumTextChanging
        ' Zw cannot be raised above the current Z. A higher level must be reached by raising Z
        ' first.
        If e.ValoreNuovo > st2d_Z Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_Zw = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)

    End Sub

    Private Sub c_c_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_c.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_c = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)

    End Sub

    Private Sub c_phi_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_phi.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_phi = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)

    End Sub


    Private Sub c_gamma_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_gamma.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_gamma = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)

    End Sub
    

    ''' <summary>
    ''' No range check: any value typed here, negative included, is stored and drawn.
    ''' </summary>
    Private Sub c_fe_inc_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_fe_inc.ISNumTextChanging
        e.ConsentiModifica = True
        st2d_f_inc = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub

    Private Sub c_fe_int_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_fe_int.ISNumTextChanging
        e.ConsentiModifica = True
        st2d_f_int = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub

#End Region

    ''' <summary>
    ''' Parameters arrive as info, quote, scritte, riempimenti, but DisegnaStab2D takes riempimenti
    ''' before scritte. Keep that swap when adding a caller.
    ''' </summary>
    Sub Disegna2D(ByVal info As Boolean, ByVal quote As Boolean, ByVal scritte As Boolean, ByVal riempimenti As Boolean)
        Dim fs, fs_ssm_kvSu, fs_ssm_kvGiu As Double

        ' Drawing is suspended while DisegnaStab2D rebuilds the content and re-enabled afterwards,
        ' so the control refreshes only once the whole drawing is in place.
        cad_cm.CadSospendiDisegno = True
        DisegnaStab2D(cad_cm, info, quote, riempimenti, scritte)
        cad_cm.CadSospendiDisegno = False

        ' Green is the default, and the branches below only switch it to red when a factor falls
        ' below st2d_coeff_fsmin.
        lb_fs.ForeColor = Color.Green

        ' When SSM1_Si is set, three factors are shown: st2d_fs, st2d_fs_ssm_kvSu and
        ' st2d_fs_ssm_kvGiu. Any one of them below the minimum turns the label red. Example: 1.35,
        ' 1.12 and 1.28 with a minimum of 1.3 gives red because of the last two.
        If SSM1_Si = True Then
            ' Comparisons use the unrounded values. So 1.2996 against a minimum of 1.3 shows as
            ' 1.3 yet is still coloured red.
            If (st2d_fs < st2d_coeff_fsmin) Or st2d_fs_ssm_kvSu < st2d_coeff_fsmin Or st2d_fs_ssm_kvGiu < st2d_coeff_fsmin Then
                lb_fs.ForeColor = Color.Red
            End If
            ' Rounding to three decimals is for display only; the shared variables keep full
            ' precision.
            fs = Math.Round(st2d_fs, 3)
            fs_ssm_kvSu = Math.Round(st2d_fs_ssm_kvSu, 3)
            fs_ssm_kvGiu = Math.Round(st2d_fs_ssm_kvGiu, 3)
            lb_fs.Text = "fs = " & fs.ToString & vbCrLf & "fs (kv+)= " & fs_ssm_kvSu.ToString & vbCrLf & "fs (kv-)= " & fs_ssm_kvGiu.ToString
        Else
            ' Only the single factor is shown and tested when SSM1_Si is false.
            lb_fs.Text = "fs = " & Math.Round(st2d_fs, 3).ToString
            If st2d_fs < st2d_coeff_fsmin Then
                lb_fs.ForeColor = Color.Red
            End If
        End If

    End Sub


    ''' <summary>
    ''' Unlike the other checkboxes, this one changes model state (st2d_f) before redrawing.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        st2d_f = CheckBox1.Checked
        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub
    

    ''' <summary>
    ''' Display toggles store nothing; they only redraw with the current checkbox states.
    ''' </summary>
    Private Sub cb_quote_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_quote.CheckedChanged
        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub

    Private Sub cb_riempimenti_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_riempimenti.CheckedChanged
        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub

    Private Sub cb_scritte_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_scritte.CheckedChanged
        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub
    
    Private Sub OttimizzaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OttimizzaToolStripMenuItem.Click
        cad_cm.CadVistaOttimizza()
    End Sub

    ''' <summary>
    ''' A new bitmap 800 wide is rendered from the CAD control at each save. A GDI+ failure while
    ''' writing the JPEG, such as an invalid path, surfaces as ExternalException and is shown to the
    ''' user instead of ending the handler.
    ''' </summary>
    Private Sub SalvaImmagineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaImmagineToolStripMenuItem.Click
        Dim i_img As System.Drawing.Bitmap

        ' The shared SaveFileDialog1 is reconfigured for JPEG on every use, because the DXF and
        ' report exports pass the same dialog elsewhere.
        SaveFileDialog1.Filter = "File GeoRocce (*.jpg )|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            i_img = cad_cm.CadImmagineBitmap(800)
            Try
                i_img.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            Catch ex As System.Runtime.InteropServices.ExternalException
                MessageBox.Show(ex.Message)
            Finally
                ' The bitmap is created on each save, and it is disposed here once the write ends.
                i_img.Dispose()
            End Try
        End If
    End Sub

    Private Sub SalvaDXFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaDXFToolStripMenuItem.Click
        Dim opz As New MideVan.Cad.OpzEsportaDxf

        ' The EsportaRetini option is switched off before the shared dialog and the CAD control
        ' are handed to ProgSalvaDXF, which does the prompting and writing.
        opz.EsportaRetini = False
        g_dp.ProgSalvaDXF(SaveFileDialog1, cad_cm, opz)
    End Sub

    ''' <summary>
    ''' Same as the last two steps of Load: redraw with the current flags, then refit the view to
    ''' the drawing.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
        cad_cm.CadVistaOttimizza()
    End Sub

    Private Sub cb_info_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_info.CheckedChanged
        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub

    ''' <summary>
    ''' Each partial-coefficient handler follows the same pattern: reject negatives, store the
    ''' value, redraw. Zero is accepted.
    ''' </summary>
    Private Sub c_coeff_c_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_c.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_coeff_c = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)

    End Sub

    Private Sub c_coeff_phi_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_phi.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_coeff_phi = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub

    Private Sub c_coeff_gamma_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_gamma.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_coeff_gamma = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub

    Private Sub c_coeff_gammaW_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_gammaW.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_coeff_gammaW = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub

    Private Sub c_coeff_forza_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_forza.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_coeff_forza = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub

    ''' <summary>
    ''' Changing the minimum redraws immediately, so the label colour is re-evaluated against the
    ''' new threshold.
    ''' </summary>
    Private Sub c_coeff_fs_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_coeff_fs.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
        e.ConsentiModifica = True
        st2d_coeff_fsmin = e.ValoreNuovo

        Disegna2D(cb_info.Checked, cb_quote.Checked, cb_scritte.Checked, cb_riempimenti.Checked)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The report text is produced by ModuleTesti.CreaRelazioneStabilita2D, passed as a
        ' delegate. ProgSalvaRelazione handles the dialog and the file.
        g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf ModuleTesti.CreaRelazioneStabilita2D, True, True, String.Empty)

    End Sub

    ''' <summary>
    ''' Same flow as SalvaImmagine, except CadImmagineBitmap receives False as its second argument.
    ''' </summary>
    Private Sub SalvaVIstaCorrenteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SalvaVIstaCorrenteToolStripMenuItem.Click
       
        Dim i_img As System.Drawing.Bitmap

        SaveFileDialog1.Filter = "File GeoRocce (*.jpg )|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            i_img = cad_cm.CadImmagineBitmap(800, False)
            Try
                i_img.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            Catch ex As System.Runtime.InteropServices.ExternalException
                MessageBox.Show(ex.Message)
            Finally
                ' Disposing in Finally releases the bitmap even when Save throws.
                i_img.Dispose()
            End Try
        End If
    End Sub
End Class

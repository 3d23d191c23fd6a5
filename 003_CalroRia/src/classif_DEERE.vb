''' <summary>
''' Dialog for getting a rock-mass RQD value in one of three ways: typed in directly, computed from
''' a Jv value, or computed from an sm value. The chosen method is set by three radio buttons, which
''' enable only the matching inputs. Values live in shared deere_ fields, not in the form.
''' TextChanged handlers parse and check each box and store only valid input. The calculate buttons
''' turn Jv or sm into deere_rqd. ImpostaControlli writes the stored values back to the boxes with
''' the disattiva guard raised, so those writes do not trigger the parsing handlers again.
''' Confirming copies deere_rqd into deere_calcolato and records the chosen method in the three
''' deere_calc_ flags.
''' </summary>
Public Class classif_DEERE
    ''' <summary>
    ''' Guard flag, True only while ImpostaControlli is filling the text boxes; the TextChanged and
    ''' Leave handlers exit while it is set.
    ''' </summary>
    Private disattiva As Boolean

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub classif_DEERE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Restores the method saved by a previous confirm; checking a radio button raises
        ' CheckedChanged, which enables the matching input group through AggiornaScelta.
        If deere_calc_rqd = True Then
            rb_rqd.Checked = True
            txt_rqd.Text = deere_calc_rqd.ToString
        ElseIf deere_calc_jv = True Then
            rb_rqd_jv.Checked = True
            txt_jv.Text = deere_jv.ToString
            txt_rqd_jv.Text = deere_calc_jv.ToString
        ElseIf deere_calc_sm = True Then
            rb_rqd_sm.Checked = True
            txt_sm.Text = deere_sm.ToString
            txt_rqd_sm.Text = deere_calc_sm.ToString
        End If
        ' Rewrites the boxes of the selected method from deere_rqd, deere_jv and deere_sm,
        ' replacing whatever text the branches above put there.
        ImpostaControlli()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'controlli finali sull'attivazione DEMO
        If g_dp.DemoAttiva Then
            MessageBox.Show(("In modalità DEMO è possibile eseguire solamente la Classificazione GSI."), ("versione DEMO"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If

        ' Exactly one of the three flags ends up True, matching the selected radio button; if none
        ' is checked, the flags keep their previous values.
        If rb_rqd.Checked Then
            deere_calc_rqd = True
            deere_calc_jv = False
            deere_calc_sm = False
        ElseIf rb_rqd_jv.Checked Then
            deere_calc_rqd = False
            deere_calc_jv = True
            deere_calc_sm = False
        ElseIf rb_rqd_sm.Checked Then
            deere_calc_rqd = False
            deere_calc_jv = False
            deere_calc_sm = True
        End If
        ' The confirmed value is whatever deere_rqd holds now, whether it was typed in or last
        ' computed; an sm or Jv that was edited but not recalculated has no effect on it.
        deere_calcolato = deere_rqd
        deere_compilato = True

        MessageBox.Show(String.Format("RQD = {0}, corrispondente ad una classe di qualità {1}",
                                      deere_calcolato, TestoQualitàRQD(RQDqualità(deere_calcolato))),
                            "RQD Calcolato e classe rilevata!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub bt_calcola_jv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola_jv.Click
        ' deere_jv holds the last value accepted by txt_jv_TextChanged, so an invalid entry still
        ' in the box is ignored here.
        deere_rqd = RQDCalcolaDaJv(deere_jv)
        ImpostaControlli()
    End Sub

    Private Sub bt_calcola_sm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola_sm.Click
        deere_rqd = RQDCalcolaDaSm(deere_sm)
        ImpostaControlli()
    End Sub


    Public Sub ImpostaControlli()
        ' Raised first so that the programmatic Text writes below do not re-parse the boxes;
        ' txt_rqd_TextChanged itself calls this method, so without the guard the calls would nest.
        disattiva = True
        If rb_rqd.Checked Then
            ErrorProvider1.SetError(txt_rqd, "")
            txt_rqd.Text = deere_rqd.ToString
        ElseIf rb_rqd_jv.Checked Then
            ErrorProvider1.SetError(txt_jv, "")
            txt_jv.Text = deere_jv.ToString
            ErrorProvider1.SetError(txt_rqd_jv, "")
            txt_rqd_jv.Text = deere_rqd.ToString
        ElseIf rb_rqd_sm.Checked Then
            ErrorProvider1.SetError(txt_sm, "")
            txt_sm.Text = deere_sm.ToString
            ErrorProvider1.SetError(txt_rqd_sm, "")
            txt_rqd_sm.Text = deere_rqd.ToString
        End If
        ' Confirm is enabled for any RQD from 0 up, so an RQD of 0 accepted by the direct entry
        ' check can be confirmed.
        If deere_rqd >= 0 Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
        disattiva = False
    End Sub

    Private Sub txt_jv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_jv.Leave
        ' Leaving the box redisplays the stored values, so invalid text is replaced by the last
        ' accepted Jv and its error icon is cleared.
        If disattiva Then Exit Sub
        ImpostaControlli()
    End Sub

    Private Sub txt_jv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_jv.TextChanged
        If disattiva Then Exit Sub
        Dim Val As Double
        Dim Testo As String = ""

        ErrorProvider1.SetError(txt_jv, "")
        Try
            ' Parsed with the current culture's number format; a parse failure shows the exception
            ' message as the error text.
            Val = Double.Parse(txt_jv.Text)
            If Val < 0 Then
                Testo = "Esprimere un valore positivo"
            End If
        Catch ex As Exception
            Testo = ex.Message
        End Try
        ' Only a valid entry is stored, e.g. "-2" shows the positive-value error and leaves
        ' deere_jv unchanged; RQD is not recomputed until the calculate button is pressed.
        If Testo = "" Then
            deere_jv = Val
        Else
            ErrorProvider1.SetError(txt_jv, Testo)
        End If
    End Sub

    Private Sub txt_rqd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_rqd.Leave
        If disattiva Then Exit Sub
        ImpostaControlli()
    End Sub

    Private Sub txt_rqd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_rqd.TextChanged
        If disattiva Then Exit Sub
        Dim Testo As String = ""

        ErrorProvider1.SetError(txt_rqd, "")
        Dim Val As Integer
        Try
            Val = Integer.Parse(txt_rqd.Text)
            ' Accepts whole numbers 0 to 100 inclusive; "120" is rejected and "12.5" fails
            ' Integer.Parse.
            If Val < 0 Or Val > 100 Then
                Testo = "Esprimere un valore fra 0 e 100"
            End If
        Catch ex As Exception
            Testo = ex.Message
        End Try
        If Testo = "" Then
            ' A typed RQD supersedes the derived methods, so Jv and sm are zeroed;
            ' ImpostaControlli then redisplays the boxes and updates the confirm button.
            deere_rqd = Val
            deere_jv = 0.0
            deere_sm = 0.0
            ImpostaControlli()
        Else
            ErrorProvider1.SetError(txt_rqd, Testo)
        End If
    End Sub

    Private Sub txt_sm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_sm.Leave
        If disattiva Then Exit Sub
        ImpostaControlli()
    End Sub

    Private Sub txt_sm_TextChanged(sender As Object, e As System.EventArgs) Handles txt_sm.TextChanged
        If disattiva Then Exit Sub
        Dim Val As Double
        Dim Testo As String = ""

        ErrorProvider1.SetError(txt_sm, "")
        Try
            Val = Double.Parse(txt_sm.Text)
            ' Zero is excluded and 3 is allowed, e.g. "0" is rejected and "3" is stored.
            If Val <= 0 Or Val > 3 Then
                Testo = "inserire un valore positivo fra 0.01 e 3"
            End If
        Catch ex As Exception
            Testo = ex.Message
        End Try
        If Testo = "" Then
            deere_sm = Val
        Else
            ErrorProvider1.SetError(txt_sm, Testo)
        End If

    End Sub

    Private Sub rb_rqd_jv_CheckedChanged(sender As Object, e As System.EventArgs) Handles rb_rqd_jv.CheckedChanged
        AggiornaScelta()
    End Sub

    Private Sub rb_rqd_CheckedChanged(sender As Object, e As System.EventArgs) Handles rb_rqd.CheckedChanged
        AggiornaScelta()
    End Sub

    Private Sub rb_rqd_sm_CheckedChanged(sender As Object, e As System.EventArgs) Handles rb_rqd_sm.CheckedChanged
        AggiornaScelta()
    End Sub

    ''' <summary>
    ''' Runs for both the button being unchecked and the one being checked, so the final call leaves
    ''' only the selected method's inputs enabled.
    ''' </summary>
    Public Sub AggiornaScelta()
        If rb_rqd.Checked Then
            txt_rqd.Enabled = (True)
            gb_jv.Enabled = (False)
            gb_sm.Enabled = (False)
        ElseIf rb_rqd_jv.Checked Then
            txt_rqd.Enabled = (False)
            gb_jv.Enabled = (True)
            gb_sm.Enabled = (False)
        ElseIf rb_rqd_sm.Checked Then
            txt_rqd.Enabled = (False)
            gb_jv.Enabled = (False)
            gb_sm.Enabled = (True)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Closes without touching the calc flags, deere_calcolato or deere_compilato, though
        ' values accepted while typing are already in the shared deere_ fields.
        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim ret As DialogResult
        ret = MessageBox.Show(("Azzerare i dati e ripristinare il default?"), ("Attenxione"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If ret = Windows.Forms.DialogResult.Yes Then
            ' After the reset the boxes are refreshed from the shared values so the form shows the
            ' defaults.
            ResetDatiDeere()
            ImpostaControlli()
        End If

    End Sub
End Class

' Keeps the form's stored pillar inputs and their text boxes in step, and computes a resistance
' time in minutes by a closed formula. Each TextChanged handler parses and checks its box, stores
' the value in a pilA_ field and blanks the result box. Each Leave handler calls
' AggiornaControlli_2, which rewrites every box from the stored fields while b_eventoff is set, so
' those writes do not re-enter the handlers. CalcolaResistenzaFormula reads only the stored
' fields. The report and confirm handlers decide what to do from which result boxes are filled.
Imports MideVan
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports MideVan.NorNTC14gen08

Partial Public Class PilastriA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites each input box from its stored field and clears that box's error mark. A box left
    ''' holding rejected text therefore goes back to the last accepted value. b_eventoff stays True
    ''' throughout, so these writes are ignored by the TextChanged handlers.
    ''' </summary>
    Public Sub AggiornaControlli_2()
        b_eventoff = True
        txt_ac.Text = String.Format("{0:N2}", pilA_cls_ac)
        Err_Prov.SetError(txt_ac, "")
        txt_as.Text = String.Format("{0:N2}", pilA_acc_as)
        Err_Prov.SetError(txt_as, "")
        txt_numbarre.Text = pilA_nbarre.ToString
        Err_Prov.SetError(txt_numbarre, "")
        ' The length is held divided by 1000 and shown multiplied back, so a stored 3.5 shows as
        ' 3500.
        txt_lungh.Text = (pilA_lunghe * 1000).ToString
        Err_Prov.SetError(txt_lungh, "")
        txt_largh.Text = pilA_larghe.ToString
        Err_Prov.SetError(txt_largh, "")
        txt_bmin.Text = pilA_bminim.ToString
        Err_Prov.SetError(txt_bmin, "")
        txt_axis.Text = pilA_coprif.ToString
        Err_Prov.SetError(txt_axis, "")
        b_eventoff = False

    End Sub

    Private Sub cb_classecls_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_classecls.SelectedIndexChanged
        ' The combo index is zero-based while the stored class code is one-based. Changing the
        ' class changes fcd, so the shown strength is refreshed and the old result is blanked.
        pilA_cls_ec = cb_classecls.SelectedIndex + 1
        txt_fcd.Text = String.Format("{0:N0}", ClsFcd(ClsFck(pilA_cls_ec)))
        txt_rminuti.Text = ""
    End Sub

    ''' <summary>
    ''' Every input handler follows one pattern. It does nothing while AggiornaControlli_2 is
    ''' writing. Otherwise it parses the text and, on a parse failure or an out-of-range value, sets
    ''' an error mark and leaves the stored field unchanged. A valid value is stored, and
    ''' txt_rminuti is blanked so a stale result cannot be reported.
    ''' </summary>
    Private Sub txt_ac_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ac.TextChanged
        If Not b_eventoff Then
            Err_Prov.SetError(txt_ac, "")
            Dim per As Double
            Try
                per = Double.Parse(txt_ac.Text)
            Catch ex As Exception
                Err_Prov.SetError(txt_ac, "Testo non adatto perchè:" & ex.Message)
                Exit Sub
            End Try
            If per <= 0 Then
                Err_Prov.SetError(txt_ac, "Valore non corretto.")
                Exit Sub
            End If
            pilA_cls_ac = per
            txt_rminuti.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Leaving the box discards any rejected text by reloading every box from the stored fields.
    ''' </summary>
    Private Sub txt_ac_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_ac.Leave
        AggiornaControlli_2()
    End Sub


    Private Sub cb_tipoacc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_tipoacc.SelectedIndexChanged
        pilA_acc_ec = cb_tipoacc.SelectedIndex + 1
        ' Design steel strength from the characteristic value with factor 1.15, the same call
        ' CalcolaResistenzaFormula makes.
        txt_fyd.Text = String.Format("{0:N0}", BarFyd(BarFyk(pilA_acc_ec), 1.15))
        txt_rminuti.Text = ""
    End Sub

    Private Sub txt_as_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_as.TextChanged
        If Not b_eventoff Then
            Err_Prov.SetError(txt_as, "")
            Dim per As Double
            Try
                per = Double.Parse(txt_as.Text)
            Catch ex As Exception
                Err_Prov.SetError(txt_as, "Testo non adatto perchè:" & ex.Message)
                Exit Sub
            End Try
            If per <= 0 Then
                Err_Prov.SetError(txt_as, "Valore non corretto.")
                Exit Sub
            End If
            pilA_acc_as = per
            txt_rminuti.Text = ""
        End If
    End Sub
    Private Sub txt_as_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_as.Leave
        AggiornaControlli_2()
    End Sub


    Private Sub txt_lungh_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_lungh.TextChanged
        If Not b_eventoff Then
            Err_Prov.SetError(txt_lungh, "")
            Dim per As Double
            Try
                per = Double.Parse(txt_lungh.Text)
            Catch ex As Exception
                Err_Prov.SetError(txt_lungh, "Testo non adatto perchè:" & ex.Message)
                Exit Sub
            End Try
            ' Accepts 2000 to 6000 inclusive, since only values outside that range are rejected.
            ' The stored 2 to 6 keeps delta_r2 = 9.6*(5 - lung) between 28.8 and -9.6.
            If per < 2000 Or per > 6000 Then
                Err_Prov.SetError(txt_lungh, "Valore non corretto, deve essere 2000<l<6000.")
                Exit Sub
            End If
            pilA_lunghe = per / 1000
            txt_rminuti.Text = ""
        End If
    End Sub
    Private Sub txt_lungh_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_lungh.Leave
        AggiornaControlli_2()
    End Sub

    Private Sub txt_largh_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_largh.TextChanged
        If Not b_eventoff Then
            Err_Prov.SetError(txt_largh, "")
            Dim per As Double
            Try
                per = Double.Parse(txt_largh.Text)
            Catch ex As Exception
                Err_Prov.SetError(txt_largh, "Testo non adatto perchè:" & ex.Message)
                Exit Sub
            End Try
            If per <= 0 Then
                Err_Prov.SetError(txt_largh, "Valore non corretto")
                Exit Sub
            End If
            pilA_larghe = per
            txt_rminuti.Text = ""
        End If
    End Sub

    Private Sub txt_largh_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_largh.Leave
        AggiornaControlli_2()
    End Sub

    Private Sub txt_bmin_1_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_bmin.TextChanged
        If Not b_eventoff Then
            Err_Prov.SetError(txt_bmin, "")
            Dim per As Double
            Try
                per = Double.Parse(txt_bmin.Text)
            Catch ex As Exception
                Err_Prov.SetError(txt_bmin, "Testo non adatto perchè:" & ex.Message)
                Exit Sub
            End Try
            If per <= 0 Then
                Err_Prov.SetError(txt_bmin, "Valore non corretto")
                Exit Sub
            End If
            pilA_bminim = per
            txt_rminuti.Text = ""
        End If
    End Sub
    Private Sub txt_bmin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_bmin.Leave
        AggiornaControlli_2()
    End Sub

    Private Sub txt_a_1_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_axis.TextChanged
        If Not b_eventoff Then
            Err_Prov.SetError(txt_axis, "")
            Dim per As Double
            Try
                per = Double.Parse(txt_axis.Text)
            Catch ex As Exception
                Err_Prov.SetError(txt_axis, "Testo non adatto perchè:" & ex.Message)
                Exit Sub
            End Try
            If per <= 0 Then
                Err_Prov.SetError(txt_axis, "Valore non corretto")
                Exit Sub
            End If
            pilA_coprif = per
            txt_rminuti.Text = ""
        End If
    End Sub
    Private Sub txt_axis_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_axis.Leave
        AggiornaControlli_2()
    End Sub

    Private Sub txt_numbarre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_numbarre.TextChanged
        If Not b_eventoff Then
            Err_Prov.SetError(txt_numbarre, "")
            Dim per As Integer
            Try
                per = Integer.Parse(txt_numbarre.Text)
            Catch ex As Exception
                Err_Prov.SetError(txt_numbarre, "Testo non adatto perchè:" & ex.Message)
                Exit Sub
            End Try
            ' Fewer than four bars is refused. Exactly four gives delta_r3 = 0 in the formula, and
            ' any more gives 12.
            If per < 4 Then
                Err_Prov.SetError(txt_numbarre, "Valore non corretto")
                Exit Sub
            End If
            pilA_nbarre = per
            txt_rminuti.Text = ""
        End If
    End Sub
    Private Sub txt_numbarre_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_numbarre.Leave
        AggiornaControlli_2()
    End Sub

    Private Sub bt_calcola_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_calcola.Click
        CalcolaResistenzaFormula()
    End Sub
    Public Sub CalcolaResistenzaFormula()
        ' Only checks that the reduction factor box is filled; the value itself comes from
        ' CalcolaMuPilA further down.
        If txt_mufiutilizzato.Text = "" Then
            MessageBox.Show("Occorre calcolare il fattore di riduzione.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim v_cop As Double = pilA_coprif
        Dim v_cls As Double
        Dim fc As Double
        Dim v_bmin As Double = pilA_bminim
        Dim fyd As Double
        Dim fcd As Double
        Dim hr As Double
        Dim v_largh As Double = pilA_larghe
        Dim lung As Double = pilA_lunghe
        v_cls = pilA_cls_ac
        Dim mu_fi As Double
        ' Cover term: 1.6 per unit above 30, negative below 30. Cover 40 gives 16, and cover 25
        ' gives -8.
        Dim delta_r1 As Double = 1.6 * (v_cop - 30)
        Dim r2 As Double
        Dim mu1 As Double
        Dim delta_r2 As Double = 9.6 * (5 - lung)
        ' hr is twice the concrete area times 100 over the sum of the two sides. Values outside
        ' 200 to 450 stop the calculation with no result shown, leaving txt_rminuti blank.
        hr = 2 * v_cls * 100 / (v_bmin + v_largh)
        If hr < 200 Or hr > 450 Then
            MessageBox.Show("Dimensioni non adatte per il calcolo.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        r2 = 0.09 * hr
        Dim delta_r3 As Double
        ' Only exactly four bars earns no bonus, which matches the minimum enforced by the bar
        ' count input.
        If pilA_nbarre = 4 Then delta_r3 = 0 Else delta_r3 = 12
        fyd = BarFyd(BarFyk(pilA_acc_ec), 1.15)
        fcd = ClsFcd(ClsFck(pilA_cls_ec))
        fc = 0.85
        ' mu is the ratio of steel to concrete capacity, As*fyd/(Ac*fcd).
        Dim mu As Double = pilA_acc_as * fyd / (v_cls * fcd)
        mu_fi = CalcolaMuPilA()
        ' With fc set to 0.85 just above, 0.85/fc is 1, so the bracket equals 1 and mu1 reduces to
        ' 83*(1 - mu_fi). For example, mu_fi = 0.5 gives 41.5.
        mu1 = 83 * (1 - (mu_fi) * ((1 + mu) / (0.85 / fc + mu)))
        pilA_rformu = 0
        ' Worked case: cover 30, length 3000, hr 300, four bars and mu_fi 0.5 give 41.5 + 0 + 19.2
        ' + 27 + 0 = 87.7. Then 120*(87.7/120)^1.8 is about 68.6, shown as "69 min".
        pilA_rformu = 120 * (((mu1 + delta_r1 + delta_r2 + r2 + delta_r3) / 120) ^ 1.8)
        ' A negative total is shown as 0 min.
        If pilA_rformu < 0 Then pilA_rformu = 0
        txt_rminuti.Text = String.Format("{0:N0} min", pilA_rformu)
    End Sub
    Private Sub Relazione_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Relazione.Click
        ' The tabular report needs a result from the tabular side of the form, in either of these
        ' two boxes, rather than the formula result.
        If txt_rminuti_1.Text <> "" Or cb_bmin_a_ricav.Text <> "" Then
            g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazioneTabella, True, True, String.Empty)
        Else
            MessageBox.Show("Occorre eseguire il calcolo!", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
    End Sub

    Private Sub RelazioneFormula_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RelazioneFormula.Click
        ' txt_rminuti is filled only by a completed CalcolaResistenzaFormula and is blanked by
        ' every accepted input change or class change. This refuses a report whose inputs have
        ' changed since the last calculation.
        If txt_rminuti.Text <> "" Then
            g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazioneFormula, True, True, String.Empty)
        Else
            MessageBox.Show("Occorre eseguire il calcolo!", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
    End Sub


    Private Sub Conferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Conferma.Click
        Dim s_light As New Size(Scala(525, 610))
        ' The tabular flag depends on the exact size of the compact view, 525 by 610 at the
        ' designer's font. Any other size clears the flag.
        If Me.Size = s_light Then pilA_tabell = True Else pilA_tabell = False
        ' pilA_fatto records whether any of the three results is present when the form is
        ' confirmed.
        If txt_rminuti_1.Text <> "" Or cb_bmin_a_ricav.Text <> "" Or txt_rminuti.Text <> "" Then pilA_fatto = True Else pilA_fatto = False
        Me.Close()
    End Sub

    Private Sub Annulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Calls backup_ripristina before closing, and leaves pilA_tabell and pilA_fatto untouched,
        ' unlike Conferma.
        backup_ripristina()
        Me.Close()
    End Sub


End Class

' Data-entry form for the RSR classification, whose handlers record the user's choices in shared
' fields and finish by computing a result. Each radio-button handler stores a numeric code in
' wick_B, wick_C or wick_rel, calls ImpostaControlli, and then stores a matching description in
' the corresponding _txt field. Switching tabs gates what can be chosen: the C group boxes depend
' on the sum of ParametroA2 and ParametroB, and the relation choices depend on rmr_compilato and
' q_compilato. bt_elabora passes the chosen relation to RSRCalcola, stores the result in
' wick_calcolato, sets wick_compilato and closes the form with DialogResult OK, while bt_azzera
' resets the data and rebuilds the controls.
Partial Public Class classif_WICKHAM
    Inherits System.Windows.Forms.Form

    'checkbox di controllo, utilizzati per memorizzare lo stato delle checkbox(cb_A, ecc) quando vengono cliccate

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so that the controls to be rescaled already exist; 96 is
        ' passed as the reference DPI.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub


#Region "Controlli immissione/tabcontrol1"

    ''' <summary>
    ''' The parameter B handlers store codes 39 to 42, one per button, together with the full
    ''' orientation description. CheckedChanged is raised whenever Checked changes in either
    ''' direction, and these handlers do not test Checked.
    ''' </summary>
    Private Sub rb_B_6_4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rb_B_6_4.CheckedChanged
        wick_B = 39
        ImpostaControlli()
        wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 20-50) - Roccia integra"

    End Sub

    Private Sub rb_B_6_5_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rb_B_6_5.CheckedChanged
        wick_B = 40
        ImpostaControlli()
        wick_B_txt = "Immersione parallela al fronte - pendenza discorde con il verso di avanzamento (inclinazione 50-90) - Roccia integra"
    End Sub

    Private Sub rb_B_6_6_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rb_B_6_6.CheckedChanged
        wick_B = 41
        ImpostaControlli()
        wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 0-20) - Roccia integra"
    End Sub

    Private Sub rb_B_6_7_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rb_B_6_7.CheckedChanged
        wick_B = 42
        ImpostaControlli()
        wick_B_txt = "Perpendicolare al fronte - pendenza concorde o discorde con il verso di avanzamento (inclinazione 20-50) - Roccia integra"
    End Sub


    ''' <summary>
    ''' Parameter C codes run from 1 to 12 in group C1 and from 13 to 24 in group C2. Within a group
    ''' the code is (water row - 1) * 3 + joint column, so bt_C1_3_2 gives (3-1)*3+2 = 8, and the
    ''' same position in C2 adds 12 to give 20.
    ''' </summary>
    Private Sub bt_C1_1_1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_1_1.CheckedChanged
        wick_C = 1
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Buona - cond.idriche: Asciutto"
    End Sub

    Private Sub bt_C1_1_2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_1_2.CheckedChanged
        wick_C = 2
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Media - cond.idriche: Asciutto"
    End Sub

    Private Sub bt_C1_1_3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_1_3.CheckedChanged
        wick_C = 3
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Scarsa - cond.idriche: Asciutto"
    End Sub

    Private Sub bt_C1_2_1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_2_1.CheckedChanged
        wick_C = 4
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Buona - cond.idriche: Scarsa"
    End Sub

    Private Sub bt_C1_2_2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_2_2.CheckedChanged
        wick_C = 5
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Media - cond.idriche: Scarsa"
    End Sub

    Private Sub bt_C1_2_3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_2_3.CheckedChanged
        wick_C = 6
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Scarsa - cond.idriche: Scarsa"
    End Sub

    Private Sub bt_C1_3_1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_3_1.CheckedChanged
        wick_C = 7
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Buona - cond.idriche: Media"

    End Sub

    Private Sub bt_C1_3_2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_3_2.CheckedChanged
        wick_C = 8
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Media - cond.idriche: Media"
    End Sub

    Private Sub bt_C1_3_3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_3_3.CheckedChanged
        wick_C = 9
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Scarsa - cond.idriche: Media"
    End Sub

    Private Sub bt_C1_4_1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_4_1.CheckedChanged
        wick_C = 10
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Buona - cond.idriche: Forte"
    End Sub

    Private Sub bt_C1_4_2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_4_2.CheckedChanged
        wick_C = 11
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Media - cond.idriche: Forte"
    End Sub

    Private Sub bt_C1_4_3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C1_4_3.CheckedChanged
        wick_C = 12
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Scarsa - cond.idriche: Forte"
    End Sub

    ''' <summary>
    ''' The descriptions repeat those of group C1, so wick_C_txt alone does not tell the two groups
    ''' apart; only wick_C does.
    ''' </summary>
    Private Sub bt_C2_1_1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_1_1.CheckedChanged
        wick_C = 13
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Buona - cond.idriche: Asciutto"

    End Sub

    Private Sub bt_C2_1_2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_1_2.CheckedChanged
        wick_C = 14
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Media - cond.idriche: Asciutto"
    End Sub

    Private Sub bt_C2_1_3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_1_3.CheckedChanged
        wick_C = 15
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Scarsa - cond.idriche: Asciutto"
    End Sub

    Private Sub bt_C2_2_1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_2_1.CheckedChanged
        wick_C = 16
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Buona - cond.idriche: Scarsa"
    End Sub

    Private Sub bt_C2_2_2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_2_2.CheckedChanged
        wick_C = 17
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Media - cond.idriche: Scarsa"
    End Sub

    Private Sub bt_C2_2_3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_2_3.CheckedChanged
        wick_C = 18
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Scarsa - cond.idriche: Scarsa"
    End Sub

    Private Sub bt_C2_3_1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_3_1.CheckedChanged
        wick_C = 19
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Buona - cond.idriche: Media"
    End Sub

    Private Sub bt_C2_3_2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_3_2.CheckedChanged
        wick_C = 20
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Media - cond.idriche: Media"
    End Sub

    Private Sub bt_C2_3_3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_3_3.CheckedChanged
        wick_C = 21
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Scarsa - cond.idriche: Media"
    End Sub

    Private Sub bt_C2_4_1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_4_1.CheckedChanged
        wick_C = 22
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Buona - cond.idriche: Forte"
    End Sub

    Private Sub bt_C2_4_2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_4_2.CheckedChanged
        wick_C = 23
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Media - cond.idriche: Forte"
    End Sub

    Private Sub bt_C2_4_3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bt_C2_4_3.CheckedChanged
        wick_C = 24
        ImpostaControlli()
        wick_C_txt = "Condizione dei giunti: Scarsa - cond.idriche: Forte"
    End Sub


    ''' <summary>
    ''' wick_rel records which correlation the user chose, 1 for RMR and 2 for Q. bt_elabora reads
    ''' the radio buttons themselves rather than this code.
    ''' </summary>
    Private Sub rb_rmr_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rb_rmr.CheckedChanged
        wick_rel = 1
        ImpostaControlli()
        wick_rel_txt = "relazione con ""RMR"""
    End Sub

    Private Sub rb_q_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rb_q.CheckedChanged
        wick_rel = 2
        ImpostaControlli()
        wick_rel_txt = "relazione con ""Q"""
    End Sub

    ''' <summary>
    ''' The handler branches on the tab caption, so renaming a tab page in the designer silently
    ''' disables its branch.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.SelectedIndexChanged

        Select Case TabControl1.SelectedTab.Text
            Case "Parametro C"

                'Selezione dei gruppi condizionata alla scelta precedente con i controlli presenti nella tab Parametro B

                If ParametroA2(False) < 0 Or ParametroB(False) < 0 Then
                    gb_C1.Enabled = False
                    gb_C2.Enabled = False

                    AzzeraPalliniC()
                Else

                    ' Both functions are called again with False, so the sum is computed from
                    ' their current results.
                    Dim parminAB As Double = ParametroA2(False) + ParametroB(False)

                    ' For example, 20 + 15 = 35 enables only C1, and 30 + 20 = 50 enables only C2.
                    ' Since both values are non-negative here, the final branch is reached only
                    ' when the sum is 0.
                    If (parminAB > 0 And parminAB < 45) Then
                        gb_C1.Enabled = True
                        gb_C2.Enabled = False
                    ElseIf parminAB >= 45 Then
                        gb_C1.Enabled = False
                        gb_C2.Enabled = True
                    Else
                        gb_C1.Enabled = False
                        gb_C2.Enabled = False

                        AzzeraPalliniC()
                    End If
                End If

            ' Both choices are first disabled and the labels set to placeholders. Each choice is
            ' then re-enabled only if its index has been computed, so lb_errore stays visible only
            ' when neither is available.
            Case "scelta relazione"

                rb_rmr.Enabled = False
                rb_q.Enabled = False


                lb_rmr.Text = "- - -"
                lb_q.Text = "- - -"
                lb_errore.Visible = True

                If rmr_compilato Then
                    rb_rmr.Enabled = True
                    lb_rmr.Text = rmr_calcolato.ToString
                    lb_errore.Visible = False

                End If

                If q_compilato Then
                    rb_q.Enabled = True
                    lb_q.Text = q_calcolato.ToString
                    lb_errore.Visible = False

                End If

        End Select

    End Sub

#End Region


#Region "Bottoni"

    Private Sub bt_elabora_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_elabora.Click
        ' The demo check comes before any computation, so in demo mode no result is stored and the
        ' form closes without DialogResult OK.
        If g_dp.DemoAttiva Then
            MessageBox.Show("In modalità DEMO è possibile eseguire solamente la Classificazione GSI.", "versione DEMO", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Exit Sub
        End If


        ' wick_compilato is set even when neither relation button is checked. In that case no
        ' message is shown, but the form still returns OK.
        wick_calcolato = RSRCalcola(rb_rmr.Checked, rb_q.Checked)
        wick_compilato = True

        If rb_rmr.Checked Then
            MessageBox.Show(String.Format("RSR = {0} (calcolato tramite correlazione con RMR).", wick_calcolato), "RSR Calcolato!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf rb_q.Checked Then
            MessageBox.Show(String.Format("RSR = {0} (calcolato tramite correlazione con Q).", wick_calcolato), "RSR Calcolato!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The check box has already toggled itself by the time Click is raised. Writing the stored
    ''' field back undoes the user's click, so the box only ever shows the state held in m_cka_cec.
    ''' </summary>
    Private Sub cb_A_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cb_A.Click
        cb_A.Checked = m_cka_cec
    End Sub
    ''' <summary>
    ''' Same restore as cb_A, using m_ckb_cec.
    ''' </summary>
    Private Sub cb_B_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cb_B.Click
        cb_B.Checked = m_ckb_cec
    End Sub
    ''' <summary>
    ''' Same restore as cb_A, using m_ckc_cec.
    ''' </summary>
    Private Sub cb_C_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cb_C.Click
        cb_C.Checked = m_ckc_cec
    End Sub

    ''' <summary>
    ''' Same restore as cb_A, using m_ckrel_cec.
    ''' </summary>
    Private Sub cb_rel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cb_rel.Click
        cb_rel.Checked = m_ckrel_cec
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult OK, so the caller can tell that no result was confirmed.
    ''' </summary>
    Private Sub bt_annulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_annulla.Click
        Me.Close()
    End Sub
    Private Sub bt_azzera_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_azzera.Click

        ' Nothing changes unless the user confirms with Yes.
        Dim drez As DialogResult = MessageBox.Show("Azzerare i dati e ripristinare il default?", "Attenxione", _
                                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If drez = DialogResult.Yes Then

            ' ResetDatiWick runs first, then the four AssegnaPallini calls, and ImpostaControlli
            ' runs last. This way each step works on the state left by the one before it.
            ResetDatiWick()
            AssegnaPalliniA()
            AssegnaPalliniB()
            AssegnaPalliniC()
            AssegnaPalliniRel()
            ImpostaControlli()
        End If

    End Sub

#End Region

End Class

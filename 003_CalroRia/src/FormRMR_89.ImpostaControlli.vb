' Lets the user fill in six parameters of an RMR89 rating and keeps the dialog's controls in step
' with the rmr89_* fields that hold them. ImpostaControlli is the refresh routine. It writes the
' stored values into text boxes, radio groups and six read-only indicator check boxes, and enables
' Button1 only when every parameter is available. The radio-button and calculate-button handlers
' write into the stored fields and then call ImpostaControlli; the P4 handlers call ColoriRb,
' which reads the P4 buttons back into weights and texts and recomputes P4. The disattiva flag
' stays raised during each refresh, so the CheckedChanged events caused by its own assignments do
' not re-enter. Button1 runs the final calculation, reports it and closes with OK.
Partial Public Class FormRMR_89
    Inherits System.Windows.Forms.Form

    Private Sub ImpostaControlli()

        ' Every Checked assignment below raises CheckedChanged. Without this flag those handlers
        ' would store values and call ImpostaControlli or ColoriRb again from inside this method.
        ' The flag is cleared at the end.
        disattiva = True

        '-----------------------------------------------------  P1   --------------------------------------------------------
        If rmr89_p1_calc Then
            CheckBox1.Checked = True
            m_cb_1 = True
            txt_sigmaC.Text = rmr89_p1_sigma.ToString
            txt_P1.Text = rmr89_p1_val.ToString
        Else
            CheckBox1.Checked = False
            m_cb_1 = False
            ' The placeholder is not a number. Pressing bt_calcola_p1 before typing a value
            ' therefore fails to parse and shows the Sigma C error.
            txt_sigmaC.Text = "- - -"
            txt_P1.Text = "- - -"
        End If
        ' This runs on both branches, so the P1 drawing is redone even when no value has been
        ' calculated.
        DisegnaP1(False)
        '----------------------------------------------------------------------------------------------------------------------

        '-----------------------------------------------------  P2   --------------------------------------------------------
        If rmr89_p2_calc Then
            CheckBox2.Checked = True
            m_cb_2 = True
            txt_rqd.Text = rmr89_p2_rqd.ToString
            txt_P2.Text = rmr89_p2_val.ToString
        Else
            CheckBox2.Checked = False
            m_cb_2 = False
            txt_rqd.Text = "- - -"
            txt_P2.Text = "- - -"
        End If
        DisegnaP2(False)
        '----------------------------------------------------------------------------------------------------------------------

        '-----------------------------------------------------  P3   --------------------------------------------------------
        If rmr89_p3_calc Then
            CheckBox3.Checked = True
            m_cb_3 = True
            txt_spaz.Text = rmr89_p3_spaz.ToString
            txt_P3.Text = rmr89_p3_val.ToString
        Else
            CheckBox3.Checked = False
            m_cb_3 = False
            txt_spaz.Text = "- - -"
            txt_P3.Text = "- - -"
        End If
        DisegnaP3(False)
        '----------------------------------------------------------------------------------------------------------------------

        '-----------------------------------------------------  P4   --------------------------------------------------------
        If rmr89_p4_calc Then
            CheckBox4.Checked = True
            m_cb_4 = True
            ' Each weight maps to one button of its group; v5's weight 2, shared by two buttons,
            ' is told apart by its stored text. A weight not listed leaves the group unchanged. ColoriRb assigns the same weight to each button, so both tables
            ' must be edited together.
            Select Case rmr89_p4_v1_val
                Case 6
                    rb_p4_v1_1.Checked = True
                Case 4
                    rb_p4_v1_2.Checked = True
                Case 2
                    rb_p4_v1_3.Checked = True
                Case 1
                    rb_p4_v1_4.Checked = True
                Case 0
                    rb_p4_v1_5.Checked = True
            End Select
            Select Case rmr89_p4_v2_val
                Case 6
                    rb_p4_v2_1.Checked = True
                Case 5
                    rb_p4_v2_2.Checked = True
                Case 4
                    rb_p4_v2_3.Checked = True
                Case 1
                    rb_p4_v2_4.Checked = True
                Case 0
                    rb_p4_v2_5.Checked = True
            End Select
            Select Case rmr89_p4_v3_val
                Case 6
                    rb_p4_v3_1.Checked = True
                Case 5
                    rb_p4_v3_2.Checked = True
                Case 3
                    rb_p4_v3_3.Checked = True
                Case 1
                    rb_p4_v3_4.Checked = True
                Case 0
                    rb_p4_v3_5.Checked = True
            End Select
            Select Case rmr89_p4_v4_val
                Case 6
                    rb_p4_v4_1.Checked = True
                Case 5
                    rb_p4_v4_2.Checked = True
                Case 3
                    rb_p4_v4_3.Checked = True
                Case 1
                    rb_p4_v4_4.Checked = True
                Case 0
                    rb_p4_v4_5.Checked = True
            End Select
            Select Case rmr89_p4_v5_val
                Case 6
                    rb_p4_v5_1.Checked = True
                Case 4
                    rb_p4_v5_2.Checked = True
                Case 2
                    ' This text test keeps the round trip stable. With weight 2 and the "Soffice
                    ' (< 5 mm)" text stored, rb_p4_v5_4 is checked and ColoriRb writes the same
                    ' text back. Any other text selects rb_p4_v5_3, which ColoriRb then stores as
                    ' "- riempimento : Compatto (> 5 mm)".
                    If rmr89_p4_v5_txt = "- riempimento : Soffice (< 5 mm)" Then
                        rb_p4_v5_4.Checked = True
                    Else
                        rb_p4_v5_3.Checked = True
                    End If
                ' Weights 1, 3 and 5 are named here but select no button, so the v5 group keeps
                ' its current selection.
                Case 1, 3, 5
                Case 0
                    rb_p4_v5_5.Checked = True
            End Select
        Else
            ' When P4 is not calculated, the P4 radio buttons are left as they are.
            CheckBox4.Checked = False
            m_cb_4 = False
        End If
        ' This runs on both branches. It recolours all 25 P4 buttons, overwrites the weight and
        ' text of every group that has a checked button, and recomputes P4 even when rmr89_p4_calc
        ' is False.
        Call ColoriRb()
        '----------------------------------------------------------------------------------------------------------------------


        '-----------------------------------------------------  P5   --------------------------------------------------------
        Select Case rmr89_p5_scelto
            ' A recognised P5 choice checks its own button and marks P5 complete. The Case Else
            ' branch, reached by NonScelto or any unlisted value, unchecks all five buttons and
            ' clears the tick.
            Case RMRSceltaP5.Nessuna
                RadioButton27.Checked = True
                CheckBox5.Checked = True
                m_cb_5 = True
            Case RMRSceltaP5.MinoreDi10
                RadioButton26.Checked = True
                CheckBox5.Checked = True
                m_cb_5 = True
            Case RMRSceltaP5.Tra10E25
                RadioButton25.Checked = True
                CheckBox5.Checked = True
                m_cb_5 = True
            Case RMRSceltaP5.Tra25E125
                RadioButton24.Checked = True
                CheckBox5.Checked = True
                m_cb_5 = True
            Case RMRSceltaP5.MaggioreDi125
                RadioButton23.Checked = True
                CheckBox5.Checked = True
                m_cb_5 = True
            Case Else
                ' Each button is unchecked one by one because checking a button never leaves the
                ' group empty. This is the only way a previous selection disappears, for example
                ' after a reset.
                RadioButton27.Checked = False
                RadioButton26.Checked = False
                RadioButton25.Checked = False
                RadioButton24.Checked = False
                RadioButton23.Checked = False
                CheckBox5.Checked = False
                m_cb_5 = False
        End Select
        '----------------------------------------------------------------------------------------------------------------------

        '-----------------------------------------------------  P6   --------------------------------------------------------
        Select Case rmr89_p6i_scelto
            ' P6 is made of two independent choices, rmr89_p6i_scelto and rmr89_p6o_scelto. Each
            ' is shown on its own group of buttons and cleared in full when it is not one of the
            ' listed values.
            Case RMRSceltaP6tipoInclinazione.MoltoFavorevole
                RadioButton32.Checked = True
            Case RMRSceltaP6tipoInclinazione.Favorevole
                RadioButton31.Checked = True
            Case RMRSceltaP6tipoInclinazione.Mediocre
                RadioButton30.Checked = True
            Case RMRSceltaP6tipoInclinazione.Sfavorevole
                RadioButton29.Checked = True
            Case RMRSceltaP6tipoInclinazione.MoltoSfavorevole
                RadioButton28.Checked = True
            Case Else
                RadioButton32.Checked = False
                RadioButton31.Checked = False
                RadioButton30.Checked = False
                RadioButton29.Checked = False
                RadioButton28.Checked = False
        End Select
        Select Case rmr89_p6o_scelto
            Case RMRSceltaP6tipoOpera.Gallerie
                RadioButton35.Checked = True
            Case RMRSceltaP6tipoOpera.Fondazioni
                RadioButton34.Checked = True
            Case RMRSceltaP6tipoOpera.Pendii
                RadioButton33.Checked = True
            Case Else
                RadioButton35.Checked = False
                RadioButton34.Checked = False
                RadioButton33.Checked = False
        End Select
        ' The P6 tick needs both choices. For example, Favorevole with no opera type chosen leaves
        ' CheckBox6 empty and m_cb_6 False.
        If rmr89_p6i_scelto <> RMRSceltaP6tipoInclinazione.NonScelto And rmr89_p6o_scelto <> RMRSceltaP6tipoOpera.NonScelto Then
            CheckBox6.Checked = True
            m_cb_6 = True
        Else
            CheckBox6.Checked = False
            m_cb_6 = False
        End If
        '----------------------------------------------------------------------------------------------------------------------

        If rmr89_p1_calc And rmr89_p2_calc And rmr89_p3_calc And rmr89_p4_calc _
           And rmr89_p5_scelto <> RMRSceltaP5.NonScelto And rmr89_p6i_scelto <> RMRSceltaP6tipoInclinazione.NonScelto And rmr89_p6o_scelto <> RMRSceltaP6tipoOpera.NonScelto Then

            ' Reached only when all six parameters are available. The test reads the stored
            ' fields, not the check boxes, so for P4 only rmr89_p4_calc counts; selecting P4 radio
            ' buttons alone is not enough.
            Button1.Enabled = True

        Else

            ' Any missing parameter keeps the final calculation unavailable, including a P6 with
            ' only one of its two choices made.
            Button1.Enabled = False

        End If

        ' Cleared last, so the handlers react only to user changes made after the refresh.
        disattiva = False

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' In demo mode the calculation is not run, and the form closes without DialogResult being
        ' set to OK.
        If g_dp.DemoAttiva Then

            MessageBox.Show("In modalità DEMO è possibile eseguire solamente la Classificazione GSI.", "versione DEMO", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()

        Else

            ' The message below reads rmrRMRc, rmrRMRa, rmrRMRb, rmr89_coe, rmr89_phi and rmr89_E
            ' after this call, so the call must come before String.Format.
            Call RMR89_CalcolaRMR_Res()

            ' {2} is the CR+LF pair built from Chr(13) & Chr(10) and is used three times as a line
            ' break. {1} is the class text, obtained by passing rmrRMRc through RMRClasse and then
            ' TestoClasseRMR.
            MessageBox.Show(String.Format("RMRc = {0}, corrispondente ad una classe di qualità {1}{2}RMRa = {3}{2}RMRb = {4}{2}c = {5} kPa, phi = {6}°,E = {7} GPa.", rmrRMRc.ToString, TestoClasseRMR(RMRClasse(rmrRMRc)), Chr(13) & Chr(10), rmrRMRa.ToString, rmrRMRb.ToString, rmr89_coe.ToString, rmr89_phi.ToString, rmr89_E.ToString), "RMR Calcolato e classe rilevata!", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Only this path closes with OK; Button2 and the demo branch close without it.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Each of the five P5 buttons stores its own choice and rebuilds the form through
    ''' ImpostaControlli, which ticks CheckBox5 and re-evaluates Button1. The disattiva guard drops
    ''' the events raised by ImpostaControlli's own assignments.
    ''' </summary>
    Private Sub RadioButton27_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton27.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p5_scelto = RMRSceltaP5.Nessuna
        Call ImpostaControlli()

    End Sub

    Private Sub RadioButton26_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton26.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p5_scelto = RMRSceltaP5.MinoreDi10
        Call ImpostaControlli()

    End Sub

    Private Sub RadioButton25_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton25.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p5_scelto = RMRSceltaP5.Tra10E25
        Call ImpostaControlli()

    End Sub

    Private Sub RadioButton24_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton24.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p5_scelto = RMRSceltaP5.Tra25E125
        Call ImpostaControlli()

    End Sub

    Private Sub RadioButton23_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton23.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p5_scelto = RMRSceltaP5.MaggioreDi125
        Call ImpostaControlli()

    End Sub

    ''' <summary>
    ''' The five handlers from RadioButton32 to RadioButton28 set rmr89_p6i_scelto, running from
    ''' MoltoFavorevole to MoltoSfavorevole. The button-to-value pairs must match the Select Case in
    ''' ImpostaControlli, or a refresh would show a different button from the one clicked.
    ''' </summary>
    Private Sub RadioButton32_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton32.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p6i_scelto = RMRSceltaP6tipoInclinazione.MoltoFavorevole
        Call ImpostaControlli()

    End Sub

    Private Sub RadioButton31_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton31.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p6i_scelto = RMRSceltaP6tipoInclinazione.Favorevole
        Call ImpostaControlli()

    End Sub

    Private Sub RadioButton30_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton30.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p6i_scelto = RMRSceltaP6tipoInclinazione.Mediocre
        Call ImpostaControlli()

    End Sub

    Private Sub RadioButton29_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton29.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p6i_scelto = RMRSceltaP6tipoInclinazione.Sfavorevole
        Call ImpostaControlli()

    End Sub

    Private Sub RadioButton28_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton28.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p6i_scelto = RMRSceltaP6tipoInclinazione.MoltoSfavorevole
        Call ImpostaControlli()

    End Sub

    ''' <summary>
    ''' These three handlers set rmr89_p6o_scelto: RadioButton35 to Gallerie, RadioButton34 to
    ''' Fondazioni and RadioButton33 to Pendii. CheckBox6 is ticked only once an inclination is also
    ''' chosen.
    ''' </summary>
    Private Sub RadioButton35_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton35.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p6o_scelto = RMRSceltaP6tipoOpera.Gallerie
        Call ImpostaControlli()

    End Sub

    Private Sub RadioButton34_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton34.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p6o_scelto = RMRSceltaP6tipoOpera.Fondazioni
        Call ImpostaControlli()

    End Sub

    Private Sub RadioButton33_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton33.CheckedChanged

        If disattiva Then Exit Sub

        rmr89_p6o_scelto = RMRSceltaP6tipoOpera.Pendii
        Call ImpostaControlli()

    End Sub

    ''' <summary>
    ''' Fills every control from the stored rmr89_* fields before the form is first shown.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call ImpostaControlli()

    End Sub

    ''' <summary>
    ''' Closing here does not undo values the other handlers have already written into the stored
    ''' fields.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim r As DialogResult

        ' Only a Yes answer resets; No leaves data and controls untouched.
        r = MessageBox.Show("Azzerare i dati e ripristinare il default?", "Attenxione", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If r = Windows.Forms.DialogResult.Yes Then
            ' The order matters: the data must be reset before ImpostaControlli runs, so the
            ' controls show the defaults rather than the old values.
            Call ResetDatiRMR89()
            Call ImpostaControlli()

        End If

    End Sub

    ''' <summary>
    ''' A click toggles the check box before Click is raised. Restoring m_cb_1 undoes that toggle,
    ''' so the six check boxes act as read-only indicators that only ImpostaControlli changes. The
    ''' five handlers below do the same for P2 to P6.
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click

        CheckBox1.Checked = m_cb_1

    End Sub

    Private Sub CheckBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.Click

        CheckBox2.Checked = m_cb_2

    End Sub

    Private Sub CheckBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.Click

        CheckBox3.Checked = m_cb_3

    End Sub

    Private Sub CheckBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.Click

        CheckBox4.Checked = m_cb_4

    End Sub

    Private Sub CheckBox5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.Click

        CheckBox5.Checked = m_cb_5

    End Sub

    Private Sub CheckBox6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.Click

        CheckBox6.Checked = m_cb_6

    End Sub

    ''' <summary>
    ''' Reads the 25 P4 radio buttons in five groups of five. Checked buttons get a semi-transparent
    ''' highlight (alpha 80 of 255) and the others turn transparent. Each checked button's weight
    ''' and label are written into rmr89_p4_vN_val and _txt, then P4 is recomputed. A group with no
    ''' checked button keeps its previous weight and text. Weights from first to fifth button: v1
    ''' 6,4,2,1,0; v2 6,5,4,1,0; v3 and v4 6,5,3,1,0; v5 6,4,2,2,0.
    ''' </summary>
    Public Sub ColoriRb()

        ' The tests are independent If blocks, not ElseIf, so the button tested last wins within a
        ' group. For example, if both rb_p4_v1_1 and rb_p4_v1_3 were checked, weight 2 and the "3
        ' ÷ 10 m" text would remain.
        If rb_p4_v1_1.Checked Then
            rb_p4_v1_1.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v1_val = 6
            rmr89_p4_v1_txt = "- persistenza : < 1 m"
        Else
            rb_p4_v1_1.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v1_2.Checked Then
            rb_p4_v1_2.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v1_val = 4
            rmr89_p4_v1_txt = "- persistenza : 1 ÷ 3 m"
        Else
            rb_p4_v1_2.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v1_3.Checked Then
            rb_p4_v1_3.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v1_val = 2
            rmr89_p4_v1_txt = "- persistenza : 3 ÷ 10 m"
        Else
            rb_p4_v1_3.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v1_4.Checked Then
            rb_p4_v1_4.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v1_val = 1
            rmr89_p4_v1_txt = "- persistenza : 10 ÷ 20 m"
        Else
            rb_p4_v1_4.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v1_5.Checked Then
            rb_p4_v1_5.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v1_val = 0
            rmr89_p4_v1_txt = "- persistenza : > 20 m"
        Else
            rb_p4_v1_5.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v2_1.Checked Then
            rb_p4_v2_1.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v2_val = 6
            rmr89_p4_v2_txt = "- apertura : completamente chiuso"
        Else
            rb_p4_v2_1.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v2_2.Checked Then
            rb_p4_v2_2.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v2_val = 5
            rmr89_p4_v2_txt = "- apertura : < 0.1 mm"
        Else
            rb_p4_v2_2.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v2_3.Checked Then
            rb_p4_v2_3.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v2_val = 4
            rmr89_p4_v2_txt = "- apertura : 0.1 ÷ 1 mm"
        Else
            rb_p4_v2_3.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v2_4.Checked Then
            rb_p4_v2_4.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v2_val = 1
            rmr89_p4_v2_txt = "- apertura : 1 ÷ 5 mm"
        Else
            rb_p4_v2_4.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v2_5.Checked Then
            rb_p4_v2_5.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v2_val = 0
            rmr89_p4_v2_txt = "- apertura : > 5 mm"
        Else
            rb_p4_v2_5.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v3_1.Checked Then
            rb_p4_v3_1.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v3_val = 6
            rmr89_p4_v3_txt = "- rugosità : Molto rugosa"
        Else
            rb_p4_v3_1.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v3_2.Checked Then
            rb_p4_v3_2.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v3_val = 5
            rmr89_p4_v3_txt = "- rugosità : Rugosa"
        Else
            rb_p4_v3_2.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v3_3.Checked Then
            rb_p4_v3_3.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v3_val = 3
            rmr89_p4_v3_txt = "- rugosità : Leggermente rugosa"
        Else
            rb_p4_v3_3.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v3_4.Checked Then
            rb_p4_v3_4.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v3_val = 1
            rmr89_p4_v3_txt = "- rugosità : Liscia"
        Else
            rb_p4_v3_4.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v3_5.Checked Then
            rb_p4_v3_5.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v3_val = 0
            rmr89_p4_v3_txt = "- rugosità : Levigata"
        Else
            rb_p4_v3_5.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v4_1.Checked Then
            rb_p4_v4_1.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v4_val = 6
            rmr89_p4_v4_txt = "- alterazione : Non alterate"
        Else
            rb_p4_v4_1.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v4_2.Checked Then
            rb_p4_v4_2.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v4_val = 5
            rmr89_p4_v4_txt = "- alterazione : Leggermente alterate"
        Else
            rb_p4_v4_2.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v4_3.Checked Then
            rb_p4_v4_3.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v4_val = 3
            rmr89_p4_v4_txt = "- alterazione : Mediamente alterate"
        Else
            rb_p4_v4_3.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v4_4.Checked Then
            rb_p4_v4_4.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v4_val = 1
            rmr89_p4_v4_txt = "- alterazione : Molto alterate"
        Else
            rb_p4_v4_4.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v4_5.Checked Then
            rb_p4_v4_5.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v4_val = 0
            rmr89_p4_v4_txt = "- alterazione : Decomposte"
        Else
            rb_p4_v4_5.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v5_1.Checked Then
            rb_p4_v5_1.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v5_val = 6
            rmr89_p4_v5_txt = "- riempimento : Assente"
        Else
            rb_p4_v5_1.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v5_2.Checked Then
            rb_p4_v5_2.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v5_val = 4
            rmr89_p4_v5_txt = "- riempimento : Compatto (< 5 mm)"
        Else
            rb_p4_v5_2.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v5_3.Checked Then
            rb_p4_v5_3.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v5_val = 2
            rmr89_p4_v5_txt = "- riempimento : Compatto (> 5 mm)"
        Else
            rb_p4_v5_3.BackColor = System.Drawing.Color.Transparent
        End If

        ' This text must match, character for character, the string tested in ImpostaControlli.
        ' Otherwise a restored form shows rb_p4_v5_3 instead of this button.
        If rb_p4_v5_4.Checked Then
            rb_p4_v5_4.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v5_val = 2
            rmr89_p4_v5_txt = "- riempimento : Soffice (< 5 mm)"
        Else
            rb_p4_v5_4.BackColor = System.Drawing.Color.Transparent
        End If

        If rb_p4_v5_5.Checked Then
            rb_p4_v5_5.BackColor = System.Drawing.Color.FromArgb(80, 50, 50, 255)
            rmr89_p4_v5_val = 0
            rmr89_p4_v5_txt = "- riempimento : Soffice (> 5 mm)"
        Else
            rb_p4_v5_5.BackColor = System.Drawing.Color.Transparent
        End If

        ' Called last, so P4 is recomputed from the weights just stored. CheckBox4 and Button1 are
        ' not refreshed here; that waits for the next ImpostaControlli.
        Call RMR89_CalcolaP4()

    End Sub

    ''' <summary>
    ''' All 25 P4 handlers do the same. When the buttons share a container, one click raises
    ''' CheckedChanged on the button gaining the check and on the one losing it, so ColoriRb may run
    ''' twice. It reads every button each time, so the run after both changes matches the final
    ''' state.
    ''' </summary>
    Private Sub rb_p4_v1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v1_1.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v1_2.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v1_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v1_3.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v1_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v1_4.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v1_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v1_5.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v2_1.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v2_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v2_2.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v2_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v2_3.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v2_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v2_4.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v2_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v2_5.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v3_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v3_1.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v3_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v3_2.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v3_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v3_3.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v3_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v3_4.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v3_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v3_5.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v4_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v4_1.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v4_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v4_2.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v4_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v4_3.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v4_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v4_4.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v4_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v4_5.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v5_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v5_1.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v5_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v5_2.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v5_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v5_3.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v5_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v5_4.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub rb_p4_v5_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_p4_v5_5.CheckedChanged

        If disattiva Then Exit Sub

        Call ColoriRb()

    End Sub

    Private Sub bt_calcola_p1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola_p1.Click

        Try
            ' Double.Parse uses the current culture, so the decimal separator is the system's. An
            ' empty or non-numeric entry throws and ends in the Catch, as does any exception from
            ' the calls that follow.
            txt_P1.Text = RMR89_CalcolaP1(Double.Parse(txt_sigmaC.Text), False).ToString
            Call DisegnaP1(False)
            ' ImpostaControlli rewrites txt_P1 and txt_sigmaC from the stored rmr89_p1_* fields
            ' and draws P1 again. The text set above stays only if the calculation stored that
            ' same value with rmr89_p1_calc set.
            Call ImpostaControlli()

        Catch ex As Exception
            ' Shown for any exception in the Try block. When parsing fails, no text box has been
            ' changed.
            MessageBox.Show("Attenzione, valore di Sigma C non valido!", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub bt_calcola_p2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola_p2.Click

        Try
            ' Same sequence as P1 but without a direct drawing call; ImpostaControlli still runs
            ' DisegnaP2(False).
            txt_P2.Text = RMR89_CalcolaP2(Double.Parse(txt_rqd.Text), False).ToString
            Call ImpostaControlli()

        Catch ex As Exception
            MessageBox.Show("Attenzione, valore di RQD non valido!", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub bt_calcola_p3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola_p3.Click

        Try
            ' Same parse-and-refresh sequence for the spacing input. A parse failure leaves txt_P3
            ' as it was.
            txt_P3.Text = RMR89_CalcolaP3(Double.Parse(txt_spaz.Text), False).ToString
            Call ImpostaControlli()

        Catch ex As Exception
            MessageBox.Show("Attenzione, valore di Spaziatura non valido!", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

End Class

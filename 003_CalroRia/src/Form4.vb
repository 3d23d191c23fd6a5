' Edits a shared set of Q parameters: an RQD value, a Jv value and five enumerated choices (Ja,
' Jn, Jr, Jw, SRF) held in variables outside this class. Each input handler writes its value
' straight into those shared variables and then calls ImpostaControlli, which redraws every
' control from them; the disattiva flag stops the events raised by that redraw from writing back
' or recursing. The status checkboxes only show whether each parameter is set, and Button1 unlocks
' only when all five choices are made and RQD is above zero. Button1 then computes Q, shows its
' class, and closes the form with DialogResult.OK.
Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enabled by ImpostaControlli only when every parameter is set; its Click handler computes and
    ''' stores Q.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Shows q_jv; text typed here reaches q_jv only when it parses as a non-negative Double.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton28 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton29 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' True while ImpostaControlli is writing to the controls. Every TextChanged, Leave and
    ''' CheckedChanged handler returns at once while it is set, so programmatic changes to Text or
    ''' Checked are not taken as user input.
    ''' </summary>
    Private disattiva As Boolean
    ''' <summary>
    ''' Each m_cb_ flag mirrors the Checked state that ImpostaControlli gave the matching status
    ''' checkbox. The cb_ Click handlers copy it back, so the boxes act as read-only indicators and
    ''' can't be toggled by the user.
    ''' </summary>
    Private m_cb_rqd As Boolean
    Private m_cb_jn As Boolean
    Private m_cb_jr As Boolean
    Private m_cb_ja As Boolean
    Private m_cb_jw As Boolean
    Private m_cb_sfr As Boolean

    ''' <summary>
    ''' Rebuilds the whole form from the shared parameters: both text boxes, the selected radio
    ''' button of each group, each status checkbox with its mirror flag, and the enabled state of
    ''' Button1. Every handler that changes a parameter calls it afterwards, so the screen always
    ''' shows the stored values rather than what was last typed.
    ''' </summary>
    Private Sub ImpostaControlli()

        ' Must be set before any control is touched. Setting Text or Checked below raises change
        ' events, and without this guard those handlers would overwrite the shared values and call
        ' this method again.
        disattiva = True

        ' Clears any parse error, because the text is about to be replaced with the stored, valid
        ' value.
        ErrorProvider1.SetError(TextBox3, "")
        TextBox3.Text = q_rqd.ToString
        ErrorProvider1.SetError(TextBox1, "")
        TextBox1.Text = q_jv.ToString
        ' An RQD of zero counts as not entered, so the status box is ticked only for a positive
        ' value. For example, 0 leaves it clear and 1 ticks it.
        If q_rqd > 0 Then
            cb_rqd.Checked = True
            m_cb_rqd = True
        Else
            cb_rqd.Checked = False
            m_cb_rqd = False
        End If
        ' Checks the radio button that matches the stored Ja choice and marks Ja as set. The four
        ' groups below follow the same pattern for Jn, Jr, Jw and SRF.
        Select Case q_ja_scelto
            Case QSceltaJa.RiempImpNonRamm
                RadioButton32.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            Case QSceltaJa.ParetiNonAlt
                RadioButton31.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            Case QSceltaJa.LembiDebAlt
                RadioButton30.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            Case QSceltaJa.PatinaSiltosa
                RadioButton27.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            Case QSceltaJa.PatinaPocaArg
                RadioButton26.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            Case QSceltaJa.ParticelleDiSabbia
                RadioButton34.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            Case QSceltaJa.RiempArgillosiF
                RadioButton33.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            Case QSceltaJa.RiempArgillosiM
                RadioButton25.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            Case QSceltaJa.RiempArgilla
                RadioButton24.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            Case QSceltaJa.ZonaDIRoccia
                RadioButton42.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            Case QSceltaJa.ZonaArgillaSil
                RadioButton35.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            Case QSceltaJa.ZonaArgilla
                RadioButton23.Checked = True
                cb_ja.Checked = True
                m_cb_ja = True
            ' Any value not listed above, NonScelto included, clears every radio button in the
            ' group and marks Ja as unset.
            Case Else
                RadioButton32.Checked = False
                RadioButton31.Checked = False
                RadioButton30.Checked = False
                RadioButton27.Checked = False
                RadioButton26.Checked = False
                RadioButton34.Checked = False
                RadioButton33.Checked = False
                RadioButton25.Checked = False
                RadioButton24.Checked = False
                RadioButton42.Checked = False
                RadioButton35.Checked = False
                RadioButton23.Checked = False
                cb_ja.Checked = False
                m_cb_ja = False
        End Select

        ' Same mapping for the Jn choice.
        Select Case q_jn_scelto
            Case QSceltaJn.Massivo
                RadioButton17.Checked = True
                cb_jn.Checked = True
                m_cb_jn = True
            Case QSceltaJn.UnaFam
                RadioButton16.Checked = True
                cb_jn.Checked = True
                m_cb_jn = True
            Case QSceltaJn.UnaFamR
                RadioButton15.Checked = True
                cb_jn.Checked = True
                m_cb_jn = True
            Case QSceltaJn.DueFam
                RadioButton9.Checked = True
                cb_jn.Checked = True
                m_cb_jn = True
            Case QSceltaJn.DueFamR
                RadioButton8.Checked = True
                cb_jn.Checked = True
                m_cb_jn = True
            Case QSceltaJn.TreFam
                RadioButton4.Checked = True
                cb_jn.Checked = True
                m_cb_jn = True
            Case QSceltaJn.TreFamR
                RadioButton3.Checked = True
                cb_jn.Checked = True
                m_cb_jn = True
            Case QSceltaJn.PiuDiTreFam
                RadioButton2.Checked = True
                cb_jn.Checked = True
                m_cb_jn = True
            Case QSceltaJn.RocciaFrant
                RadioButton1.Checked = True
                cb_jn.Checked = True
                m_cb_jn = True
            ' An unlisted Jn value, including NonScelto, clears the whole group.
            Case Else
                RadioButton17.Checked = False
                RadioButton16.Checked = False
                RadioButton15.Checked = False
                RadioButton9.Checked = False
                RadioButton8.Checked = False
                RadioButton4.Checked = False
                RadioButton3.Checked = False
                RadioButton2.Checked = False
                RadioButton1.Checked = False
                cb_jn.Checked = False
                m_cb_jn = False
        End Select

        ' Same mapping for the Jr choice.
        Select Case q_jr_scelto
            Case QSceltaJr.Discont
                RadioButton21.Checked = True
                cb_jr.Checked = True
                m_cb_jr = True
            Case QSceltaJr.ScabriOnd
                RadioButton20.Checked = True
                cb_jr.Checked = True
                m_cb_jr = True
            Case QSceltaJr.PianiOnd
                RadioButton19.Checked = True
                cb_jr.Checked = True
                m_cb_jr = True
            Case QSceltaJr.LevigOnd
                RadioButton18.Checked = True
                cb_jr.Checked = True
                m_cb_jr = True
            Case QSceltaJr.ScabriPiani
                RadioButton7.Checked = True
                cb_jr.Checked = True
                m_cb_jr = True
            Case QSceltaJr.LisciPiani
                RadioButton6.Checked = True
                cb_jr.Checked = True
                m_cb_jr = True
            Case QSceltaJr.LevigatiPiani
                RadioButton5.Checked = True
                cb_jr.Checked = True
                m_cb_jr = True
            Case QSceltaJr.ZonaConArg
                RadioButton29.Checked = True
                cb_jr.Checked = True
                m_cb_jr = True
            Case QSceltaJr.RocciaFratt
                RadioButton28.Checked = True
                cb_jr.Checked = True
                m_cb_jr = True
            ' An unlisted Jr value, including NonScelto, clears the whole group.
            Case Else
                RadioButton21.Checked = False
                RadioButton20.Checked = False
                RadioButton19.Checked = False
                RadioButton18.Checked = False
                RadioButton7.Checked = False
                RadioButton6.Checked = False
                RadioButton5.Checked = False
                RadioButton29.Checked = False
                RadioButton28.Checked = False
                cb_jr.Checked = False
                m_cb_jr = False
        End Select

        ' Same mapping for the Jw choice.
        Select Case q_jw_scelto
            Case QSceltaJw.SenzaA
                RadioButton47.Checked = True
                cb_jw.Checked = True
                m_cb_jw = True
            Case QSceltaJw.AcquaMediaEDilav
                RadioButton46.Checked = True
                cb_jw.Checked = True
                m_cb_jw = True
            Case QSceltaJw.AcquaNotevole
                RadioButton45.Checked = True
                cb_jw.Checked = True
                m_cb_jw = True
            Case QSceltaJw.AcquaNotevoleEDilav
                RadioButton44.Checked = True
                cb_jw.Checked = True
                m_cb_jw = True
            Case QSceltaJw.AcEccezzInPiu
                RadioButton43.Checked = True
                cb_jw.Checked = True
                m_cb_jw = True
            Case QSceltaJw.AcEccInMeno
                RadioButton48.Checked = True
                cb_jw.Checked = True
                m_cb_jw = True
            ' An unlisted Jw value, including NonScelto, clears the whole group.
            Case Else
                RadioButton47.Checked = False
                RadioButton46.Checked = False
                RadioButton45.Checked = False
                RadioButton44.Checked = False
                RadioButton43.Checked = False
                RadioButton48.Checked = False
                cb_jw.Checked = False
                m_cb_jw = False
        End Select

        ' Same mapping for the SRF choice.
        Select Case q_srf_scelto
            Case QSceltaSRF.RocciaScioltConArg
                RadioButton53.Checked = True
                cb_sfr.Checked = True
                m_cb_sfr = True
            Case QSceltaSRF.RocciaSciolt
                RadioButton52.Checked = True
                cb_sfr.Checked = True
                m_cb_sfr = True
            Case QSceltaSRF.BassaCop
                RadioButton51.Checked = True
                cb_sfr.Checked = True
                m_cb_sfr = True
            Case QSceltaSRF.RocciaFratt
                RadioButton50.Checked = True
                cb_sfr.Checked = True
                m_cb_sfr = True
            ' An unlisted SRF value, including NonScelto, clears the whole group.
            Case Else
                RadioButton53.Checked = False
                RadioButton52.Checked = False
                RadioButton51.Checked = False
                RadioButton50.Checked = False
                cb_sfr.Checked = False
                m_cb_sfr = False
        End Select

        ' All six conditions must hold. For example, with all five choices made but q_rqd = 0,
        ' Button1 stays disabled until an RQD is typed or derived from Jv.
        If q_ja_scelto <> QSceltaJa.NonScelto And q_jn_scelto <> QSceltaJn.NonScelto And q_jr_scelto <> QSceltaJr.NonScelto And q_jw_scelto <> QSceltaJw.NonScelto And q_srf_scelto <> QSceltaSRF.NonScelto And q_rqd > 0 Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If

        ' Cleared only at the very end, so every change made during the redraw is ignored by the
        ' event handlers.
        disattiva = False
    End Sub

    ''' <summary>
    ''' Fills the controls from the shared values when the form opens, so previously entered data
    ''' reappears.
    ''' </summary>
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ImpostaControlli()

    End Sub

    ''' <summary>
    ''' Validates the RQD text on every keystroke. It must parse as an Integer from 0 to 100. For
    ''' example, "45" is accepted, while "150" gets a range message and "abc" or an empty box gets
    ''' the message of the parse exception. Rejected text leaves q_rqd unchanged and only shows the
    ''' error beside the box.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

        If disattiva Then Return
        Dim n_RQD As Integer
        Dim mess As String = ""
        ErrorProvider1.SetError(TextBox3, "")
        Try
            n_RQD = Integer.Parse(TextBox3.Text)
            If n_RQD < 0 Or n_RQD > 100 Then
                mess = "Esprimere un valore fra 0 e 100"
            End If

        Catch ex As Exception
            mess = ex.Message
        End Try
        If mess = "" Then
            ' A typed RQD replaces any earlier Jv, so q_jv is reset to 0 and the redraw shows 0 in
            ' TextBox1.
            q_rqd = n_RQD
            q_jv = 0.0F
            ' The redraw rewrites TextBox3 with q_rqd.ToString under the disattiva guard, so the
            ' text is normalised at once. For example, "007" becomes "7".
            ImpostaControlli()
        Else
            ErrorProvider1.SetError(TextBox3, mess)
        End If

    End Sub


    ''' <summary>
    ''' On leaving the box, a redraw puts back the last accepted RQD and clears the error, so
    ''' invalid text doesn't stay on screen.
    ''' </summary>
    Private Sub TextBox3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Leave

        If disattiva Then Return
        ImpostaControlli()

    End Sub

    ''' <summary>
    ''' Validates Jv on every keystroke as a Double of at least zero. Parsing follows the current
    ''' culture's number format. A valid value is stored without a redraw, so RQD is not recomputed
    ''' until Button3 is pressed.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        If disattiva Then Return

        Dim n_Jv As Double
        Dim mess As String = ""
        ErrorProvider1.SetError(TextBox1, "")
        Try
            n_Jv = Double.Parse(TextBox1.Text)
            If n_Jv < 0.0F Then
                mess = "Esprimere un valore positivo"
            End If

        Catch ex As Exception
            ' A parse failure leaves q_jv unchanged and shows the exception message as the error.
            mess = ex.Message
        End Try
        If mess = "" Then
            q_jv = n_Jv
        Else
            ErrorProvider1.SetError(TextBox1, mess)
        End If

    End Sub

    ''' <summary>
    ''' On leaving, the redraw replaces the typed text with q_jv.ToString and clears any error.
    ''' </summary>
    Private Sub TextBox1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Leave

        If disattiva Then Return
        ImpostaControlli()

    End Sub

    ''' <summary>
    ''' Derives q_rqd from the stored q_jv through RQDCalcolaDaJv, then redraws. The RQD box, its
    ''' status checkbox and the enabling of Button1 all depend on whether the result is above zero.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        q_rqd = RQDCalcolaDaJv(q_jv)
        ImpostaControlli()
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult. Edits are not rolled back, because every handler has
    ''' already written its value into the shared variables.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Each Ja radio button stores its own constant in q_ja_scelto and redraws. The handler doesn't
    ''' read Checked, so it reacts to any change in this button's state, not only to being selected.
    ''' </summary>
    Private Sub RadioButton32_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton32.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.RiempImpNonRamm
        ImpostaControlli()

    End Sub

    Private Sub RadioButton31_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton31.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.ParetiNonAlt
        ImpostaControlli()

    End Sub

    Private Sub RadioButton30_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton30.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.LembiDebAlt
        ImpostaControlli()

    End Sub

    Private Sub RadioButton27_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton27.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.PatinaSiltosa
        ImpostaControlli()

    End Sub

    Private Sub RadioButton26_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton26.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.PatinaPocaArg
        ImpostaControlli()

    End Sub

    Private Sub RadioButton34_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton34.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.ParticelleDiSabbia
        ImpostaControlli()

    End Sub

    Private Sub RadioButton33_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton33.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.RiempArgillosiF
        ImpostaControlli()

    End Sub

    Private Sub RadioButton25_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton25.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.RiempArgillosiM
        ImpostaControlli()

    End Sub

    Private Sub RadioButton24_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton24.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.RiempArgilla
        ImpostaControlli()

    End Sub

    Private Sub RadioButton42_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton42.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.ZonaDIRoccia
        ImpostaControlli()

    End Sub

    Private Sub RadioButton35_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton35.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.ZonaArgillaSil
        ImpostaControlli()

    End Sub

    Private Sub RadioButton23_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton23.CheckedChanged

        If disattiva Then Return
        q_ja_scelto = QSceltaJa.ZonaArgilla
        ImpostaControlli()

    End Sub

    ''' <summary>
    ''' Jn group: each radio button stores its own constant in q_jn_scelto and redraws, in the same
    ''' way as the Ja group.
    ''' </summary>
    Private Sub RadioButton17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton17.CheckedChanged

        If disattiva Then Return
        q_jn_scelto = QSceltaJn.Massivo
        ImpostaControlli()

    End Sub

    Private Sub RadioButton16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton16.CheckedChanged

        If disattiva Then Return
        q_jn_scelto = QSceltaJn.UnaFam
        ImpostaControlli()

    End Sub

    Private Sub RadioButton15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton15.CheckedChanged

        If disattiva Then Return
        q_jn_scelto = QSceltaJn.UnaFamR
        ImpostaControlli()

    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged

        If disattiva Then Return
        q_jn_scelto = QSceltaJn.DueFam
        ImpostaControlli()

    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged

        If disattiva Then Return
        q_jn_scelto = QSceltaJn.DueFamR
        ImpostaControlli()

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged

        If disattiva Then Return
        q_jn_scelto = QSceltaJn.TreFam
        ImpostaControlli()

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged

        If disattiva Then Return
        q_jn_scelto = QSceltaJn.TreFamR
        ImpostaControlli()

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

        If disattiva Then Return
        q_jn_scelto = QSceltaJn.PiuDiTreFam
        ImpostaControlli()

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

        If disattiva Then Return
        q_jn_scelto = QSceltaJn.RocciaFrant
        ImpostaControlli()

    End Sub

    ''' <summary>
    ''' Jr group: each radio button stores its own constant in q_jr_scelto and redraws.
    ''' </summary>
    Private Sub RadioButton21_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton21.CheckedChanged

        If disattiva Then Return
        q_jr_scelto = QSceltaJr.Discont
        ImpostaControlli()

    End Sub

    Private Sub RadioButton20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton20.CheckedChanged

        If disattiva Then Return
        q_jr_scelto = QSceltaJr.ScabriOnd
        ImpostaControlli()

    End Sub

    Private Sub RadioButton19_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton19.CheckedChanged

        If disattiva Then Return
        q_jr_scelto = QSceltaJr.PianiOnd
        ImpostaControlli()

    End Sub

    Private Sub RadioButton18_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton18.CheckedChanged

        If disattiva Then Return
        q_jr_scelto = QSceltaJr.LevigOnd
        ImpostaControlli()

    End Sub

    Private Sub TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage3.Click

    End Sub

    ''' <summary>
    ''' Jr choice stored from another button of the same group.
    ''' </summary>
    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged

        If disattiva Then Return
        q_jr_scelto = QSceltaJr.ScabriPiani
        ImpostaControlli()

    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged

        If disattiva Then Return
        q_jr_scelto = QSceltaJr.LisciPiani
        ImpostaControlli()

    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged

        If disattiva Then Return
        q_jr_scelto = QSceltaJr.LevigatiPiani
        ImpostaControlli()

    End Sub

    Private Sub RadioButton29_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton29.CheckedChanged

        If disattiva Then Return
        q_jr_scelto = QSceltaJr.ZonaConArg
        ImpostaControlli()

    End Sub

    Private Sub RadioButton28_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton28.CheckedChanged

        If disattiva Then Return
        q_jr_scelto = QSceltaJr.RocciaFratt
        ImpostaControlli()

    End Sub

    ''' <summary>
    ''' Jw group: each radio button stores its own constant in q_jw_scelto and redraws.
    ''' </summary>
    Private Sub RadioButton47_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton47.CheckedChanged

        If disattiva Then Return
        q_jw_scelto = QSceltaJw.SenzaA
        ImpostaControlli()

    End Sub

    Private Sub RadioButton46_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton46.CheckedChanged

        If disattiva Then Return
        q_jw_scelto = QSceltaJw.AcquaMediaEDilav
        ImpostaControlli()

    End Sub

    Private Sub RadioButton45_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton45.CheckedChanged

        If disattiva Then Return
        q_jw_scelto = QSceltaJw.AcquaNotevole
        ImpostaControlli()

    End Sub

    Private Sub RadioButton44_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton44.CheckedChanged

        If disattiva Then Return
        q_jw_scelto = QSceltaJw.AcquaNotevoleEDilav
        ImpostaControlli()

    End Sub

    Private Sub TabPage5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage5.Click

    End Sub

    ''' <summary>
    ''' Jw choice stored from another button of the same group.
    ''' </summary>
    Private Sub RadioButton43_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton43.CheckedChanged

        If disattiva Then Return
        q_jw_scelto = QSceltaJw.AcEccezzInPiu
        ImpostaControlli()

    End Sub

    Private Sub RadioButton48_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton48.CheckedChanged

        If disattiva Then Return
        q_jw_scelto = QSceltaJw.AcEccInMeno
        ImpostaControlli()

    End Sub

    ''' <summary>
    ''' SRF group: each radio button stores its own constant in q_srf_scelto and redraws.
    ''' </summary>
    Private Sub RadioButton53_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton53.CheckedChanged

        If disattiva Then Return
        q_srf_scelto = QSceltaSRF.RocciaScioltConArg
        ImpostaControlli()

    End Sub

    Private Sub RadioButton52_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton52.CheckedChanged

        If disattiva Then Return
        q_srf_scelto = QSceltaSRF.RocciaSciolt
        ImpostaControlli()

    End Sub

    Private Sub RadioButton51_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton51.CheckedChanged

        If disattiva Then Return
        q_srf_scelto = QSceltaSRF.BassaCop
        ImpostaControlli()

    End Sub

    Private Sub RadioButton50_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton50.CheckedChanged

        If disattiva Then Return
        q_srf_scelto = QSceltaSRF.RocciaFratt
        ImpostaControlli()

    End Sub

    ''' <summary>
    ''' Reached only when ImpostaControlli has enabled the button, so all parameters are set and RQD
    ''' is positive.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' In demo mode the form shows a notice and closes without computing. The form's
        ' DialogResult is not set to OK and q_compilato is not set here.
        If (g_dp.DemoAttiva) Then
            Dim risp1 As DialogResult = MessageBox.Show("In modalità DEMO è possibile eseguire solamente la Classificazione GSI.", "versione DEMO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub

        End If
        ' QCalcola works from the shared parameters. The result is stored in q_calcolato and
        ' marked as filled in through q_compilato.
        q_calcolato = QCalcola()
        q_compilato = True
        ' Reports the value together with its class: QClasse maps the value to a class and
        ' TestoClasseQ turns that class into the text shown.
        Dim risp As DialogResult = MessageBox.Show(String.Format("Q = {0}, corrispondente ad una classe di qualità {1}", q_calcolato, TestoClasseQ(QClasse(q_calcolato))), "Q Calcolato e classe rilevata!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Setting OK tells a caller that opened the form with ShowDialog that Q was computed.
        Me.DialogResult = DialogResult.OK
        Me.Close()


    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ResetDatiQ()
        ImpostaControlli()

    End Sub

    ''' <summary>
    ''' Asks for confirmation first. Any answer other than Yes leaves all data untouched.
    ''' </summary>
    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim risp As DialogResult = MessageBox.Show("Azzerare i dati e ripristinare il default?", "Attenxione", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If Not risp = Windows.Forms.DialogResult.Yes Then Exit Sub
        ' ResetDatiQ restores the shared parameters, and the redraw then shows them and
        ' re-evaluates Button1.
        ResetDatiQ()
        ImpostaControlli()

    End Sub

    ''' <summary>
    ''' A CheckBox has already toggled itself by the time Click is raised. Copying the mirror flag
    ''' back undoes the user's toggle, so the box always shows whether RQD is set.
    ''' </summary>
    Private Sub cb_rqd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_rqd.Click

        cb_rqd.Checked = m_cb_rqd

    End Sub


    ''' <summary>
    ''' Same read-only restore for the Ja status box.
    ''' </summary>
    Private Sub cb_ja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_ja.Click

        cb_ja.Checked = m_cb_ja
    End Sub


    ''' <summary>
    ''' Same read-only restore for the Jn status box.
    ''' </summary>
    Private Sub cb_jn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_jn.Click

        cb_jn.Checked = m_cb_jn
    End Sub


    ''' <summary>
    ''' Same read-only restore for the Jr status box.
    ''' </summary>
    Private Sub cb_jr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_jr.Click

        cb_jr.Checked = m_cb_jr
    End Sub

    ''' <summary>
    ''' Same read-only restore for the Jw status box.
    ''' </summary>
    Private Sub cb_jw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_jw.Click

        cb_jw.Checked = m_cb_jw
    End Sub

    ''' <summary>
    ''' Same read-only restore for the SRF status box.
    ''' </summary>
    Private Sub cb_sfr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_sfr.Click

        cb_sfr.Checked = m_cb_sfr

    End Sub
End Class

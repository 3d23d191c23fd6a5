' Keeps the complementary fs rows of this form in step with shared state and with the drawing.
' ControllaCB copies five stc_fs_compl_N result sets into their text boxes and greys out any row
' whose _ok flag is off. The row 5 handlers write checkbox flags and percentage values into the
' shared stc_fs_compl_5_* fields. They then call m_cuneo.RidisegnaTutto and DisegnaForze_of, so
' each field is set before the redraw that follows it.
Partial Public Class Cuneo3D_fin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of the five rows follows one pattern. When stc_fs_compl_N_ok is set, the main value,
    ''' ssmSU and ssmGIU are shown as text on a white background. Otherwise all three boxes get
    ''' WhiteSmoke and the "- - -" placeholder, so a number from an earlier state is not left on
    ''' screen.
    ''' </summary>
    Private Sub ControllaCB()
        If stc_fs_compl_1_ok Then
            tx_fs_1.BackColor = Color.White
            txt1_fs_su.BackColor = Color.White
            txt1_fs_giu.BackColor = Color.White
            tx_fs_1.Text = stc_fs_compl_1.ToString
            txt1_fs_su.Text = stc_fs_compl_1_ssmSU.ToString
            txt1_fs_giu.Text = stc_fs_compl_1_ssmGIU.ToString
        Else
            tx_fs_1.BackColor = Color.WhiteSmoke
            txt1_fs_su.BackColor = Color.WhiteSmoke
            txt1_fs_giu.BackColor = Color.WhiteSmoke
            tx_fs_1.Text = "- - -"
            txt1_fs_su.Text = "- - -"
            txt1_fs_giu.Text = "- - -"
        End If
        ' Rows 2 to 5 repeat the row 1 branch, each with its own flag, values and text boxes.
        If stc_fs_compl_2_ok Then
            tx_fs_2.BackColor = Color.White
            txt2_fs_su.BackColor = Color.White
            txt2_fs_giu.BackColor = Color.White
            tx_fs_2.Text = stc_fs_compl_2.ToString
            txt2_fs_su.Text = stc_fs_compl_2_ssmSU.ToString
            txt2_fs_giu.Text = stc_fs_compl_2_ssmGIU.ToString
        Else
            tx_fs_2.BackColor = Color.WhiteSmoke
            txt2_fs_su.BackColor = Color.WhiteSmoke
            txt2_fs_giu.BackColor = Color.WhiteSmoke
            tx_fs_2.Text = "- - -"
            txt2_fs_su.Text = "- - -"
            txt2_fs_giu.Text = "- - -"
        End If
        If stc_fs_compl_3_ok Then
            tx_fs_3.BackColor = Color.White
            txt3_fs_su.BackColor = Color.White
            txt3_fs_giu.BackColor = Color.White
            tx_fs_3.Text = stc_fs_compl_3.ToString
            txt3_fs_su.Text = stc_fs_compl_3_ssmSU.ToString
            txt3_fs_giu.Text = stc_fs_compl_3_ssmGIU.ToString
        Else
            tx_fs_3.BackColor = Color.WhiteSmoke
            txt3_fs_su.BackColor = Color.WhiteSmoke
            txt3_fs_giu.BackColor = Color.WhiteSmoke
            tx_fs_3.Text = "- - -"
            txt3_fs_su.Text = "- - -"
            txt3_fs_giu.Text = "- - -"
        End If
        If stc_fs_compl_4_ok Then
            tx_fs_4.BackColor = Color.White
            txt4_fs_su.BackColor = Color.White
            txt4_fs_giu.BackColor = Color.White
            tx_fs_4.Text = stc_fs_compl_4.ToString
            txt4_fs_su.Text = stc_fs_compl_4_ssmSU.ToString
            txt4_fs_giu.Text = stc_fs_compl_4_ssmGIU.ToString
        Else
            tx_fs_4.BackColor = Color.WhiteSmoke
            txt4_fs_su.BackColor = Color.WhiteSmoke
            txt4_fs_giu.BackColor = Color.WhiteSmoke
            tx_fs_4.Text = "- - -"
            txt4_fs_su.Text = "- - -"
            txt4_fs_giu.Text = "- - -"
        End If
        If stc_fs_compl_5_ok Then
            tx_fs_5.BackColor = Color.White
            txt5_fs_su.BackColor = Color.White
            txt5_fs_giu.BackColor = Color.White
            tx_fs_5.Text = stc_fs_compl_5.ToString
            txt5_fs_su.Text = stc_fs_compl_5_ssmSU.ToString
            txt5_fs_giu.Text = stc_fs_compl_5_ssmGIU.ToString
        Else
            tx_fs_5.BackColor = Color.WhiteSmoke
            txt5_fs_su.BackColor = Color.WhiteSmoke
            txt5_fs_giu.BackColor = Color.WhiteSmoke
            tx_fs_5.Text = "- - -"
            txt5_fs_su.Text = "- - -"
            txt5_fs_giu.Text = "- - -"
        End If
    End Sub

    ''' <summary>
    ''' Stores the checkbox state in stc_fs_compl_5_ok_AG before the two redraw calls that follow.
    ''' Unlike the percentage handlers, it runs even while m_eventoff is set, and it redraws whether
    ''' or not cb_fs5 is checked.
    ''' </summary>
    Private Sub cb_fs5_AcG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_fs5_AcG.CheckedChanged
        stc_fs_compl_5_ok_AG = cb_fs5_AcG.Checked
        ' RidisegnaTutto(True, False) is always followed by DisegnaForze_of(True); every handler
        ' in this file uses the same pair in the same order.
        m_cuneo.RidisegnaTutto(True, False)
        DisegnaForze_of(True)
    End Sub

    ''' <summary>
    ''' Same flow as the AcG handler, but for the stc_fs_compl_5_ok_AP flag.
    ''' </summary>
    Private Sub cb_fs5_AcP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_fs5_AcP.CheckedChanged
        stc_fs_compl_5_ok_AP = cb_fs5_AcP.Checked
        m_cuneo.RidisegnaTutto(True, False)
        DisegnaForze_of(True)
    End Sub

    ''' <summary>
    ''' Same flow as the AcG handler, but for the stc_fs_compl_5_ok_FO flag.
    ''' </summary>
    Private Sub cb_fs5_Fo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_fs5_Fo.CheckedChanged
        stc_fs_compl_5_ok_FO = cb_fs5_Fo.Checked
        m_cuneo.RidisegnaTutto(True, False)
        DisegnaForze_of(True)
    End Sub

    Private Sub Nu_fs5_AcG_prc_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nu_fs5_AcG_prc.ValueChanged
        ' While m_eventoff is set, the change is ignored: neither the stored percentage nor the
        ' drawing is updated.
        If m_eventoff Then Exit Sub
        ' The control's Value is converted to Double before it is stored in the shared field.
        stc_fs_compl_5_ok_AG_prc = Convert.ToDouble(Nu_fs5_AcG_prc.Value)
        ' The value is stored even when cb_fs5 is unchecked, but the drawing is refreshed only
        ' when it is checked.
        If cb_fs5.Checked = True Then
            ' Any exception from either redraw call is discarded. The stored percentage is kept,
            ' and DisegnaForze_of is skipped if RidisegnaTutto throws.
            Try
                m_cuneo.RidisegnaTutto(True, False)
                DisegnaForze_of(True)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the AcG percentage handler for stc_fs_compl_5_ok_AP_prc, with the same m_eventoff
    ''' guard, the same cb_fs5 condition and the same discarded exceptions.
    ''' </summary>
    Private Sub Nu_fs5_AcP_prc_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nu_fs5_AcP_prc.ValueChanged
        If m_eventoff Then Exit Sub
        stc_fs_compl_5_ok_AP_prc = Convert.ToDouble(Nu_fs5_AcP_prc.Value)
        If cb_fs5.Checked = True Then
            Try
                m_cuneo.RidisegnaTutto(True, False)
                DisegnaForze_of(True)
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class

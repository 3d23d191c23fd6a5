' A dialog for choosing among twelve combination types, one checkbox per tipo_cas value handled
' below. On load, a checkbox is enabled only if its type appears among the first PL2_cascar_num
' entries of PL2_cascar_tipo. On confirm, each checkbox's state is copied into the matching shared
' rel_sig_cb flag, and the dialog closes with OK.
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms

Public Class OpzRelSigma


    Private Sub btn_datiGen_confEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_datiGen_confEsci.Click

    ' Every flag is cleared first because the checks below only ever set flags to True, so a box
    ' unchecked now still clears a flag left over from an earlier confirmation.
    rel_sig_cb_1 = False
    rel_sig_cb_2 = False
    rel_sig_cb_3 = False
    rel_sig_cb_4 = False
    rel_sig_cb_5 = False
    rel_sig_cb_6 = False
    rel_sig_cb_7 = False
    rel_sig_cb_8 = False
    rel_sig_cb_9 = False
    rel_sig_cb_10 = False
    rel_sig_cb_11 = False
    rel_sig_cb_12 = False
    If cb_1.Checked Then rel_sig_cb_1 = True
    If cb_2.Checked Then rel_sig_cb_2 = True
    If cb_3.Checked Then rel_sig_cb_3 = True
    If cb_4.Checked Then rel_sig_cb_4 = True
    If cb_5.Checked Then rel_sig_cb_5 = True
    If cb_6.Checked Then rel_sig_cb_6 = True
    If cb_7.Checked Then rel_sig_cb_7 = True
    If cb_8.Checked Then rel_sig_cb_8 = True
    If cb_9.Checked Then rel_sig_cb_9 = True
    If cb_10.Checked Then rel_sig_cb_10 = True
    If cb_11.Checked Then rel_sig_cb_11 = True
    If cb_12.Checked Then rel_sig_cb_12 = True
    ' When the form is shown modally, setting DialogResult closes it and reports OK to the caller.
    Me.DialogResult = Windows.Forms.DialogResult.OK


    End Sub

    Private Sub OpzRelSigma_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' Start with every box disabled so that only types present in the list become selectable. If
    ' PL2_cascar_num is 0, all twelve stay disabled.
    cb_1.Enabled = False
    cb_2.Enabled = False
    cb_3.Enabled = False
    cb_4.Enabled = False
    cb_5.Enabled = False
    cb_6.Enabled = False
    cb_7.Enabled = False
    cb_8.Enabled = False
    cb_9.Enabled = False
    cb_10.Enabled = False
    cb_11.Enabled = False
    cb_12.Enabled = False

    ' Repeated types simply re-enable the same box, and types outside these twelve cases are
    ' ignored. For example, entries SLU and Rara enable cb_2 and cb_3.
    For X As Integer = 0 To PL2_cascar_num - 1
        Select Case PL2_cascar_tipo(X)
            Case tipo_cas.Tens_Amm
                cb_1.Enabled = True
            Case tipo_cas.SLU
                cb_2.Enabled = True
            Case tipo_cas.Rara
                cb_3.Enabled = True
            Case tipo_cas.Frequente
                cb_4.Enabled = True
            Case tipo_cas.Quasi_Perm
                cb_5.Enabled = True
            Case tipo_cas.SLD
                cb_6.Enabled = True
            Case tipo_cas.Non_Utiliz
                cb_7.Enabled = True
            Case tipo_cas.Spo_Sis
                cb_8.Enabled = True
            Case tipo_cas.SLU_TU_GeoA1
                cb_9.Enabled = True
            Case tipo_cas.SLU_TU_GeoA2
                cb_10.Enabled = True
            Case tipo_cas.SLU_GEO
                cb_11.Enabled = True
            Case tipo_cas.SLU_EQU
                cb_12.Enabled = True
        End Select
    Next


    End Sub
End Class

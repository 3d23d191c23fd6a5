' Copies user edits from the dialog's controls into the shared g_db arrays, always writing element
' 1 (or row 1 of pe2_ro1000), and then asks the form to refresh. Check boxes and combo boxes store
' their state at once and call PannelloDipendenzeFisse. Text boxes store only on Enter or on
' losing focus: TbKeyDown and TbValuta check the parsed number against that box's bound and then
' call PannelloScrivi(1). Every path into g_db first checks m_DisattivaEvento, which TbValuta
' raises while it works, so events fired during a programmatic update return without storing.
' Escape reaches TbValuta with origine 0, which skips the store.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class DlgNormaN08
    Inherits System.Windows.Forms.Form

#Region "Dati e routine Normativi"
    Private Sub c_clstra_EtaglioCome_CheckedChanged(sender As Object, e As System.EventArgs) Handles c_clstra_EtaglioCome.CheckedChanged
        ' While m_DisattivaEvento is True (TbValuta sets it during its update), the change is
        ' ignored. A check box rewritten by code therefore neither writes back into g_db nor
        ' triggers another refresh.
        If m_DisattivaEvento Then Exit Sub
        ' InteroDaBooleano_ turns Checked into the integer the array holds.
        ' PannelloDipendenzeFisse is called after the store, so anything it reads from g_db
        ' already includes this change.
        g_db.nr2_N08_clT_EtaglioCome(1) = InteroDaBooleano_(c_clstra_EtaglioCome.Checked)
        PannelloDipendenzeFisse()
    End Sub
    Private Sub c_fer_nute_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_fer_nute.CheckedChanged
        If m_DisattivaEvento Then Exit Sub
        ' Same pattern as the other check boxes: the integer form of Checked goes into element 1,
        ' then the dependent panel is refreshed.
        g_db.nr2_N08_Fer_UsaN(1) = InteroDaBooleano_(c_fer_nute.Checked)
        PannelloDipendenzeFisse()
    End Sub
    Private Sub c_fer_n_ISNumTextChanged(sender As Object, e As System.EventArgs)
        If m_DisattivaEvento Then Exit Sub
        ' Stores nothing in g_db; when the guard is off it only reruns PannelloDipendenzeFisse.
        PannelloDipendenzeFisse()
    End Sub
    ' --------------------------------
    ' Sezione cambiamento Check-Box
    ' --------------------------------

    Private Sub c_parzializzazione_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_parzializzazione.CheckedChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.nr2_N08_parzializzazione(1) = InteroDaBooleano_(c_parzializzazione.Checked)
        PannelloDipendenzeFisse()
    End Sub
    ' --------------------------------
    ' Sezione selezione indici classe
    ' --------------------------------

    Private Sub c_clstra_classe_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_clstra_classe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        ' SelectedIndex is stored raw, so the order of the combo's items must match the codes the
        ' rest of the program reads from this array. With no selection, SelectedIndex is -1 and -1
        ' is stored.
        g_db.nr2_N08_ClT_Classe(1) = c_clstra_classe.SelectedIndex
        PannelloDipendenzeFisse()
    End Sub

    Private Sub c_clsget_classe_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_clsget_classe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        ' Same rule as c_clstra_classe: the zero-based position itself is stored, and it is -1
        ' when nothing is selected.
        g_db.nr2_N08_ClG_Classe(1) = c_clsget_classe.SelectedIndex
        PannelloDipendenzeFisse()
    End Sub
    '-------------------------------
    ' Sezione vincoli Cavi
    '--------------------------------
    Private Sub c_cav_usaSvr_CheckedChanged(sender As Object, e As System.EventArgs) Handles c_cav_usaSvr.CheckedChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.nr2_N08_Cav_usaSvr(1) = InteroDaBooleano_(c_cav_usaSvr.Checked)
        PannelloDipendenzeFisse()
    End Sub

    '---------------------------
    ' Sezione tetavariabile
    '---------------------------

    Private Sub c_classecavi2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_classecavi2.CheckedChanged
        If m_DisattivaEvento Then Exit Sub
        ' Stored as 1 or 0, the same encoding InteroDaBooleano_ gives the other check boxes.
        If c_classecavi2.Checked = True Then
            g_db.pe2_classecavi(1) = 1
        Else
            g_db.pe2_classecavi(1) = 0
        End If
        PannelloDipendenzeFisse()
    End Sub
    Private Sub ck_tg2_tetavariabile_CheckedChanged(sender As Object, e As System.EventArgs) Handles ck_tg2_tetavariabile.CheckedChanged
        If m_DisattivaEvento Then Exit Sub
        ' Written as 1 or 0 through an explicit If, the same encoding as c_classecavi2.
        ' PannelloDipendenzeFisse follows on every unguarded change.
        If ck_tg2_tetavariabile.Checked = True Then
            g_db.tg2_tetavariabile(1) = 1
        Else
            g_db.tg2_tetavariabile(1) = 0
        End If
        PannelloDipendenzeFisse()
    End Sub

    ' -------------------------
    ' Sezione Criterio rilassamento
    ' -------------------------
    Private Sub c_attivaRiduzEC2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_attivaRiduzEC2.CheckedChanged
        If m_DisattivaEvento Then Exit Sub
        ' Same 1/0 encoding. The refresh below runs whether the box was checked or cleared.
        If c_attivaRiduzEC2.Checked = True Then
            g_db.pe2_attivaRiduzEC2(1) = 1
        Else
            g_db.pe2_attivaRiduzEC2(1) = 0
        End If
        PannelloDipendenzeFisse()
    End Sub
    ' --------------------------------
    ' Sezione ricevimento file TEXT Box
    ' --------------------------------

    Private Sub c_clstra_gc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_clstra_gc.KeyDown
        ' With Option Strict Off, the Object sender is cast to TextBox implicitly. Each
        ' KeyDown/LostFocus pair below funnels into the same two routines, so the rules for each
        ' box live only in TbValuta.
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_clstra_gc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_clstra_gc.LostFocus
        Dim Tb As TextBox = sender
        ' Leaving the box calls TbValuta with the default origine of -1. Any nonzero origine
        ' counts as a confirmation, like Enter, so the parsed value is stored if it passes the
        ' check.
        TbValuta(Tb)
    End Sub
    Private Sub c_rckmol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_rckmol.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_rckmol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_rckmol.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_fer_k_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_fer_k.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_fer_k_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_fer_k.LostFocus
        Dim Tb As TextBox = sender
        ' Passes origine 2 instead of the default. TbValuta only tests origine against zero, so on
        ' losing focus this box is stored exactly like the others.
        TbValuta(Tb, 2)
    End Sub
    Private Sub c_fer_gs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_fer_gs.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_fer_gs_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_fer_gs.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_fer_omogen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_fer_omogen.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_fer_omogen_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_fer_omogen.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_cav_gs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_cav_gs.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_cav_gs_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cav_gs.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_cav_fptk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_cav_fptk.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_cav_fptk_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cav_fptk.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_cav_fyk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_cav_fyk.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_cav_fyk_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cav_fyk.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_coprsup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_coprsup.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_coprsup_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_coprsup.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_coprinf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_coprinf.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_coprinf_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_coprinf.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_epsCS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_epsCS.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_epsCS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_epsCS.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    '------------------
    ' Sezione tetavariabile e congello
    Private Sub c_fiFluage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_fiFluage.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_fiFluage_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_fiFluage.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    ' Sezione Criterio rilassamento
    Private Sub c_cadRilas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_cadRilas.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_cadRilas_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cadRilas.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_ro1000_cl1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_ro1000_cl1.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_ro1000_cl1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ro1000_cl1.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_ro1000_cl2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_ro1000_cl2.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_ro1000_cl2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ro1000_cl2.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_ril_coefRid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_ril_coefRid.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_ril_coefRid_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ril_coefRid.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    'TRAVI 2
    Private Sub tb_tg2_Mz_trasl_tetafis_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tb_tg2_Mz_trasl_tetafis.KeyDown
        ' The tg2 boxes use the same pair of routines, but TbValuta stores their values with no
        ' range check.
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub tb_tg2_Mz_trasl_tetafis_LostFocus(sender As Object, e As System.EventArgs) Handles tb_tg2_Mz_trasl_tetafis.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub tb_tg2_Mz_trasl_tetavar_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tb_tg2_Mz_trasl_tetavar.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub tb_tg2_Mz_trasl_tetavar_LostFocus(sender As Object, e As System.EventArgs) Handles tb_tg2_Mz_trasl_tetavar.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub tb_tg2_scabrezza_c_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tb_tg2_scabrezza_c.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub tb_tg2_scabrezza_c_LostFocus(sender As Object, e As System.EventArgs) Handles tb_tg2_scabrezza_c.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub tb_tg2_scabrezza_mu_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tb_tg2_scabrezza_mu.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub tb_tg2_scabrezza_mu_LostFocus(sender As Object, e As System.EventArgs) Handles tb_tg2_scabrezza_mu.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub

    Private Sub c_clstra_Eute_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_clstra_Eute.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_clstra_Eute_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_clstra_Eute.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_clstra_EtaglioUte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_clstra_EtaglioUte.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_clstra_EtaglioUte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_clstra_EtaglioUte.LostFocus
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    Private Sub c_cav_moltDc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_cav_moltDc.KeyDown
        Dim Tb As TextBox = sender
        TbKeyDown(Tb, e)
    End Sub
    Private Sub c_cav_moltDc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cav_moltDc.LostFocus
        ' c_cav_moltDc is the only box that TbValuta checks against both a lower and an upper
        ' bound.
        Dim Tb As TextBox = sender
        TbValuta(Tb)
    End Sub
    ''' <summary>
    ''' Maps keys to the origine code: Escape gives 0 and Enter gives 1. Any other key does nothing
    ''' here, so ordinary typing is left to the TextBox.
    ''' </summary>
    Sub TbKeyDown(ByVal Tb As TextBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            ' origine 0 skips every store in TbValuta, so Escape discards the typed text and only
            ' the call to PannelloScrivi(1) runs.
            TbValuta(Tb, 0)
        ElseIf e.KeyCode = Keys.Enter Then
            TbValuta(Tb, 1)
        End If
    End Sub
    ''' <summary>
    ''' Identifies the box by reference, parses its text with VB.Val and stores the result only when
    ''' it passes that box's bound; a rejected value leaves g_db unchanged. VB.Val reads the leading
    ''' number and accepts only a period as decimal mark, so "2,5" gives 2 and "abc" gives 0. A box
    ''' not listed in the chain stores nothing.
    ''' </summary>
    Sub TbValuta(ByVal Tb As TextBox, Optional ByVal origine As Integer = -1)
        ' Read-only boxes never store or refresh. A nested call made while another update holds
        ' the flag exits at once.
        If m_DisattivaEvento Or Tb.ReadOnly Then Exit Sub
        ' Raised before any store and cleared only after PannelloScrivi(1). Any change or focus
        ' events that fire in between hit the guard and return.
        m_DisattivaEvento = True
        If origine <> 0 Then
            If Tb Is c_fer_k Then
                ' Kappa must be at least 1. "0.8" is rejected and the old value is kept, while "1"
                ' and "1.5" are stored.
                If Not (VB.Val(Tb.Text) < 1.0#) Then
                    g_db.nr2_N08_Fer_Kappa(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_clstra_gc Then
                ' The 0.000001 threshold rejects zero, negatives and any text VB.Val reads as 0.
                ' For example, "0" or "x" leaves Gammac as it was.
                If Not (VB.Val(Tb.Text) < 0.000001) Then
                    g_db.nr2_N08_ClT_Gammac(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_fer_gs Then
                If Not (VB.Val(Tb.Text) < 0.000001) Then
                    g_db.nr2_N08_Fer_Gammas(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_rckmol Then
                If Not (VB.Val(Tb.Text) < 0.000001) Then
                    ' The typed value is divided by MOLEPS before storage, so g_db holds it on a
                    ' different scale from the one typed in the box.
                    g_db.nr2_RckMol(1) = VB.Val(Tb.Text) / MOLEPS
                End If
            ElseIf Tb Is c_fer_omogen Then
                If Not (VB.Val(Tb.Text) < 0.000001) Then
                    g_db.nr2_N08_Fer_Omogen(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_cav_gs Then
                If Not (VB.Val(Tb.Text) < 0.000001) Then
                    g_db.nr2_N08_Cav_Gammas(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_cav_moltDc Then
                ' The accepted range is 0.000001 to 1 inclusive. "1" and "0.5" are stored, while
                ' "1.2" and "0" are rejected.
                If Not ((VB.Val(Tb.Text) < 0.000001) Or (VB.Val(Tb.Text) > 1.0#)) Then
                    g_db.nr2_N08_Cav_moltDc(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_cav_fptk Then
                If Not (VB.Val(Tb.Text) < 0.000001) Then
                    g_db.nr2_N08_Cav_fptk(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_cav_fyk Then
                If Not (VB.Val(Tb.Text) < 0.000001) Then
                    g_db.nr2_N08_Cav_fyk(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_clstra_Eute Then
                If Not (VB.Val(Tb.Text) < 0.000001) Then
                    g_db.nr2_N08_clT_Eute(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_clstra_EtaglioUte Then
                If Not (VB.Val(Tb.Text) < 0.000001) Then
                    g_db.nr2_N08_clT_EtaglioUte(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_coprinf Then
                If Not (VB.Val(Tb.Text) < 0.000001) Then
                    g_db.nr2_N08_coprinf(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_coprsup Then
                If Not (VB.Val(Tb.Text) < 0.000001) Then
                    g_db.nr2_N08_coprsup(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_epsCS Then
                ' From here on the bound is 0 rather than 0.000001, so zero is accepted and only
                ' negatives are refused. As with c_rckmol, the text is divided by MOLEPS.
                If Not (VB.Val(Tb.Text) < 0.0#) Then
                    g_db.pe2_epsCS(1) = VB.Val(Tb.Text) / MOLEPS
                End If
            ElseIf Tb Is c_fiFluage Then
                If Not (VB.Val(Tb.Text) < 0.0#) Then
                    g_db.pe2_fiFluage(1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_ro1000_cl1 Then
                If Not (VB.Val(Tb.Text) < 0.0#) Then
                    ' Both ro1000 boxes write into one two-dimensional array, always in row 1:
                    ' column 0 for c_ro1000_cl1 and column 1 for c_ro1000_cl2.
                    g_db.pe2_ro1000(1, 0) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_ro1000_cl2 Then
                If Not (VB.Val(Tb.Text) < 0.0#) Then
                    g_db.pe2_ro1000(1, 1) = VB.Val(Tb.Text)
                End If
            ElseIf Tb Is c_ril_coefRid Then
                If Not (VB.Val(Tb.Text) < 0.0#) Then
                    ' Accepts zero and any positive value; a negative entry leaves the stored
                    ' coefficient unchanged.
                    g_db.pe2_ril_coefRid(1) = VB.Val(Tb.Text)
                End If

            ElseIf Tb Is tb_tg2_Mz_trasl_tetafis Then
                ' The tg2 values have no bound. Negatives are stored, and text VB.Val cannot read
                ' is stored as 0.
                g_db.tg2_Mz_trasl_tetafis(1) = VB.Val(Tb.Text)
            ElseIf Tb Is tb_tg2_Mz_trasl_tetavar Then
                g_db.tg2_Mz_trasl_tetavar(1) = VB.Val(Tb.Text)
            ElseIf Tb Is tb_tg2_scabrezza_c Then
                g_db.tg2_scabrezza_c(1) = VB.Val(Tb.Text)
            ElseIf Tb Is tb_tg2_scabrezza_mu Then
                g_db.tg2_scabrezza_mu(1) = VB.Val(Tb.Text)
            End If
        End If
        ' Reached on every path past the guard, including Escape, a rejected value or an unlisted
        ' box. The panel write therefore runs even when nothing was stored.
        PannelloScrivi(1)
        ' Cleared last, so later user edits pass the guard and are handled again.
        m_DisattivaEvento = False
    End Sub

#End Region
End Class

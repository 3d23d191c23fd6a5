' Links the form's material text boxes to the shared state in L02_Module1. TbValuta reads a box's
' text into the matching l32_mat or l31_ field, and TbRipristina writes that field back into the
' box. Both methods pick the target by checking the box's identity against a fixed chain of
' controls, so a box missing from the chain is silently ignored. Both return at once while
' l31_disattivaclick is 1 or the box is read-only. The cb_ functions map an index from 0 to 4 onto
' the five boxes of one family, so callers can loop over them by index.
Imports System.Math

Partial Public Class L00_principale
    Inherits System.Windows.Forms.Form

#Region "Matrice 10 case create a mano"
    ''' <summary>
    ''' Commits one edited box to shared state and, when a numeric value was flagged as changed,
    ''' refreshes the panel once at the end. diverso starts at 0 and only the numeric branches hand
    ''' it to the helper, so text fields never reach that refresh.
    ''' </summary>
    Public Sub TbValuta(ByVal Tb As TextBox)
        If L02_Module1.l31_disattivaclick = 1 Or Tb.ReadOnly = True Then Exit Sub
        Dim diverso As Integer = 0
        ' Val reads the leading number and stops at the first character it cannot use, always with
        ' a period as decimal separator, so "3.5x" gives 3.5, "2,5" gives 2 and "abc" or an empty
        ' box gives 0.
        Dim nuovoval As Double = Val(Tb.Text)
        ' Text fields are stored trimmed, with no check and no panel refresh from this method.
        If Tb Is mat_descrizione_c Then
            'nuovo carattere
            L02_Module1.l32_mat.descrizione = Trim(Tb.Text)
        ElseIf Tb Is mat_norma_c Then
            'nuovo carattere
            L02_Module1.l32_mat.norma = Trim(Tb.Text)
        ElseIf Tb Is mat_classe_c Then
            'nuovo carattere
            L02_Module1.l32_mat.classe = Trim(Tb.Text)
        ElseIf Tb Is mat_fmk_c Then
            ' Each numeric field is passed together with the parsed value and the diverso flag;
            ' the method reads the flag only after the chain, where 1 triggers the panel update.
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.fmk, nuovoval, diverso)
        ElseIf Tb Is mat_ft0k_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.ft0k, nuovoval, diverso)
        ElseIf Tb Is mat_ft90k_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.ft90k, nuovoval, diverso)
        ElseIf Tb Is mat_fc0k_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.fc0k, nuovoval, diverso)
        ElseIf Tb Is mat_fc90k_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.fc90k, nuovoval, diverso)
        ElseIf Tb Is mat_fvk_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.fvk, nuovoval, diverso)
        ElseIf Tb Is mat_E0m_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.E0m, nuovoval, diverso)
        ElseIf Tb Is mat_E005_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.E005, nuovoval, diverso)
        ElseIf Tb Is mat_E90m_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.E90m, nuovoval, diverso)
        ElseIf Tb Is mat_Gm_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.Gm, nuovoval, diverso)
        ElseIf Tb Is mat_rok_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.Rok, nuovoval, diverso)
        ElseIf Tb Is mat_rom_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l32_mat.Rom, nuovoval, diverso)
            'con controllo
        ElseIf Tb Is nomfilout_c Then
            ' The stored output name is always the nomebase_ result plus ".txt". It is then
            ' compared with the trimmed typed text, and the selection panel is refreshed only when
            ' they differ. Typed text that does not end in ".txt" can never match, so that case
            ' always refreshes.
            L02_Module1.l31_fil_nomeoutA = VarBan.VarieBanali.nomebase_(Trim(Tb.Text), 0) + ".txt"
            If Trim(Tb.Text) <> L02_Module1.l31_fil_nomeoutA Then
                Call l10_pnn2_aggiorna_pannello_selezioni()
            End If
        ElseIf Tb Is sel_nomasteelenco_c Then
            L02_Module1.l31_sel_nomastelenco = Trim(Tb.Text)
        ElseIf Tb Is kmod0_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l31_mat_kmodA(0), nuovoval, diverso)
        ElseIf Tb Is kmod1_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l31_mat_kmodA(1), nuovoval, diverso)
        ElseIf Tb Is kmod2_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l31_mat_kmodA(2), nuovoval, diverso)
        ElseIf Tb Is kmod3_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l31_mat_kmodA(3), nuovoval, diverso)
        ElseIf Tb Is kmod4_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l31_mat_kmodA(4), nuovoval, diverso)
        ElseIf Tb Is riferimento_c Then
            L02_Module1.l31_mat_riferimentoA = Trim(Tb.Text)
        ElseIf Tb Is gammaM_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l31_mat_gammaMA, nuovoval, diverso)
        ElseIf Tb Is kdef_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l31_mat_kdefA, nuovoval, diverso)
        ElseIf Tb Is betaC_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l31_mat_betaCA, nuovoval, diverso)
        ElseIf Tb Is tauMinTor_c Then
            VarBan.VarieBanali.assegnaconcontrollo(L02_Module1.l31_mat_tauMinTorsione, nuovoval, diverso)
        End If
        ' Arguments -2, -2, 0 are passed as they stand; the refresh runs at most once per call,
        ' whichever numeric field was edited.
        If diverso = 1 Then
            Call l10_pnn2_gestione_pannello(-2, -2, 0)
        End If
    End Sub
    ''' <summary>
    ''' Undoes an edit by writing the stored value back into the box. It covers the same boxes and
    ''' uses the same guard as TbValuta, so a rejected or unfinished edit can be reverted.
    ''' </summary>
    Public Sub TbRipristina(ByVal Tb As TextBox)
        If L02_Module1.l31_disattivaclick = 1 Or Tb.ReadOnly = True Then Exit Sub
        If Tb Is mat_descrizione_c Then
            Tb.Text = L02_Module1.l32_mat.descrizione
        ElseIf Tb Is mat_norma_c Then
            Tb.Text = L02_Module1.l32_mat.norma
        ElseIf Tb Is mat_classe_c Then
            Tb.Text = L02_Module1.l32_mat.classe
        ElseIf Tb Is mat_fmk_c Then
            ' Numeric fields are assigned straight to Text, so the conversion from number to text
            ' happens implicitly.
            Tb.Text = L02_Module1.l32_mat.fmk
        ElseIf Tb Is mat_ft0k_c Then
            Tb.Text = L02_Module1.l32_mat.ft0k
        ElseIf Tb Is mat_ft90k_c Then
            Tb.Text = L02_Module1.l32_mat.ft90k
        ElseIf Tb Is mat_fc0k_c Then
            Tb.Text = L02_Module1.l32_mat.fc0k
        ElseIf Tb Is mat_fc90k_c Then
            Tb.Text = L02_Module1.l32_mat.fc90k
        ElseIf Tb Is mat_fvk_c Then
            Tb.Text = L02_Module1.l32_mat.fvk
        ElseIf Tb Is mat_E0m_c Then
            Tb.Text = L02_Module1.l32_mat.E0m
        ElseIf Tb Is mat_E005_c Then
            Tb.Text = L02_Module1.l32_mat.E005
        ElseIf Tb Is mat_E90m_c Then
            Tb.Text = L02_Module1.l32_mat.E90m
        ElseIf Tb Is mat_Gm_c Then
            Tb.Text = L02_Module1.l32_mat.Gm
        ElseIf Tb Is mat_rok_c Then
            Tb.Text = L02_Module1.l32_mat.Rok
        ElseIf Tb Is mat_rom_c Then
            Tb.Text = L02_Module1.l32_mat.Rom
        ElseIf Tb Is nomfilout_c Then
            ' The output box shows the stored name, including the ".txt" that TbValuta appended.
            Tb.Text = L02_Module1.l31_fil_nomeoutA
        ElseIf Tb Is sel_nomasteelenco_c Then
            Tb.Text = L02_Module1.l31_sel_nomastelenco
        ElseIf Tb Is kmod0_c Then
            Tb.Text = L02_Module1.l31_mat_kmodA(0)
        ElseIf Tb Is kmod1_c Then
            Tb.Text = L02_Module1.l31_mat_kmodA(1)
        ElseIf Tb Is kmod2_c Then
            Tb.Text = L02_Module1.l31_mat_kmodA(2)
        ElseIf Tb Is kmod3_c Then
            Tb.Text = L02_Module1.l31_mat_kmodA(3)
        ElseIf Tb Is kmod4_c Then
            Tb.Text = L02_Module1.l31_mat_kmodA(4)
        ElseIf Tb Is riferimento_c Then
            Tb.Text = L02_Module1.l31_mat_riferimentoA
        ElseIf Tb Is gammaM_c Then
            Tb.Text = L02_Module1.l31_mat_gammaMA
        ElseIf Tb Is kdef_c Then
            Tb.Text = L02_Module1.l31_mat_kdefA
        ElseIf Tb Is betaC_c Then
            Tb.Text = L02_Module1.l31_mat_betaCA
        ElseIf Tb Is tauMinTor_c Then
            Tb.Text = L02_Module1.l31_mat_tauMinTorsione
        End If
    End Sub
    ''' <summary>
    ''' Indices 0 to 3 select the matching box, and any other value falls to the last branch. So 4,
    ''' 7 or -1 all return kmod4_c, and an out-of-range index never fails.
    ''' </summary>
    Public Function cb_kmod_(ByVal indice As Integer) As TextBox
        If indice = 0 Then
            cb_kmod_ = kmod0_c
        ElseIf indice = 1 Then
            cb_kmod_ = kmod1_c
        ElseIf indice = 2 Then
            cb_kmod_ = kmod2_c
        ElseIf indice = 3 Then
            cb_kmod_ = kmod3_c
        Else
            cb_kmod_ = kmod4_c
        End If
    End Function
    ''' <summary>
    ''' Same index mapping as cb_kmod_: any index other than 0 to 3 gives casi3D4_c.
    ''' </summary>
    Public Function cb_casi3D_(ByVal indice As Integer) As TextBox
        If indice = 0 Then
            cb_casi3D_ = casi3D0_c
        ElseIf indice = 1 Then
            cb_casi3D_ = casi3D1_c
        ElseIf indice = 2 Then
            cb_casi3D_ = casi3D2_c
        ElseIf indice = 3 Then
            cb_casi3D_ = casi3D3_c
        Else
            cb_casi3D_ = casi3D4_c
        End If
    End Function
    ''' <summary>
    ''' Same mapping for the ft0d boxes, with ft0d4_c as the fallback for any other index.
    ''' </summary>
    Public Function cb_ft0d_(ByVal indice As Integer) As TextBox
        If indice = 0 Then
            cb_ft0d_ = ft0d0_c
        ElseIf indice = 1 Then
            cb_ft0d_ = ft0d1_c
        ElseIf indice = 2 Then
            cb_ft0d_ = ft0d2_c
        ElseIf indice = 3 Then
            cb_ft0d_ = ft0d3_c
        Else
            cb_ft0d_ = ft0d4_c
        End If
    End Function
    Public Function cb_fc0d_(ByVal indice As Integer) As TextBox
        If indice = 0 Then
            cb_fc0d_ = fc0d0_c
        ElseIf indice = 1 Then
            cb_fc0d_ = fc0d1_c
        ElseIf indice = 2 Then
            cb_fc0d_ = fc0d2_c
        ElseIf indice = 3 Then
            cb_fc0d_ = fc0d3_c
        Else
            cb_fc0d_ = fc0d4_c
        End If
    End Function
    Public Function cb_fmd_(ByVal indice As Integer) As TextBox
        If indice = 0 Then
            cb_fmd_ = fmd0_c
        ElseIf indice = 1 Then
            cb_fmd_ = fmd1_c
        ElseIf indice = 2 Then
            cb_fmd_ = fmd2_c
        ElseIf indice = 3 Then
            cb_fmd_ = fmd3_c
        Else
            cb_fmd_ = fmd4_c
        End If
    End Function
    ''' <summary>
    ''' Same mapping for the fvd boxes, with fvd4_c as the fallback for any other index.
    ''' </summary>
    Public Function cb_fvd_(ByVal indice As Integer) As TextBox
        If indice = 0 Then
            cb_fvd_ = fvd0_c
        ElseIf indice = 1 Then
            cb_fvd_ = fvd1_c
        ElseIf indice = 2 Then
            cb_fvd_ = fvd2_c
        ElseIf indice = 3 Then
            cb_fvd_ = fvd3_c
        Else
            cb_fvd_ = fvd4_c
        End If
    End Function
#End Region

End Class

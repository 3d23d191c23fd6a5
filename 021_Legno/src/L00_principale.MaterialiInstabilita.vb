' Computes timber design values and stability factors for members, and keeps the form's material,
' selection and verification panels in step with shared globals. The timber kind in
' l31_mat_tipo_legno chooses the factors: 0 and 1 use built-in tables, and any other value uses
' user-entered values. The service class also feeds kmod and kdef. Each design strength is the
' characteristic value from l32_mat times kmod and an optional size factor, divided by gammaM.
' Buckling runs from effective length to slenderness, relative slenderness, k and then kc;
' lateral-torsional buckling runs from critical stress to relative slenderness and then kcrit. The
' panel routines bracket their control writes with l31_disattivaclick, and the combo helpers map
' the -1 "all" value to the last combo item.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports p_gest





Imports Legno.VarBan

Partial Public Class L00_principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads a fixed default property set (solid timber, class C20) into the shared l32_mat record.
    ''' Every strength and stability function below reads l32_mat, so these values hold until
    ''' another material is assigned.
    ''' </summary>
    Sub l10_mat_assegna_interno()
        l32_mat.descrizione = "Legno massiccio"
        l32_mat.norma = "UNI EN 338"
        l32_mat.classe = "C20"
        l32_mat.fmk = 200
        l32_mat.ft0k = 120
        l32_mat.ft90k = 4
        l32_mat.fc0k = 190
        l32_mat.fc90k = 23
        l32_mat.fvk = 36
        l32_mat.E0m = 95000
        l32_mat.E005 = 64000
        l32_mat.E90m = 3200
        l32_mat.Gm = 5900
        l32_mat.Rok = 0.00033
        l32_mat.Rom = 0.00039

    End Sub

    ''' <summary>
    ''' -2 means "use the current l31_mat_tipo_legno". 0 and 1 give the two named timber kinds, and
    ''' any other value, including -1, gives "Altro".
    ''' </summary>
    Function l10_mat_tiplegn_descrizione_(Optional ByVal puntip As Integer = -2) As String
        If puntip = -2 Then
            puntip = l31_mat_tipo_legno
        End If
        If puntip = 0 Then
            l10_mat_tiplegn_descrizione_ = "Legno massiccio"
        ElseIf puntip = 1 Then
            l10_mat_tiplegn_descrizione_ = "Legno lamellare incollato"
        Else
            l10_mat_tiplegn_descrizione_ = "Altro"
        End If

    End Function

    ''' <summary>
    ''' Built-in kinds return a fixed reference; any other kind returns the user-entered
    ''' l31_mat_riferimentoA. gammaM, betaC, kdef and kmod below follow the same pattern.
    ''' </summary>
    Function l10_mat_riferimento_() As String
        If l31_mat_tipo_legno = 0 Then
            l10_mat_riferimento_ = "EN 14081.1"
        ElseIf l31_mat_tipo_legno = 1 Then
            l10_mat_riferimento_ = "EN 14080"
        Else
            l10_mat_riferimento_ = l31_mat_riferimentoA
        End If

    End Function
    ''' <summary>
    ''' The partial factor divides every design strength. Example: solid timber with fmk 200 and
    ''' kmod 0.8 gives fmd = 200 × 0.8 / 1.5 ≈ 106.67.
    ''' </summary>
    Function l10_mat_gammaM_() As Double
        If l31_mat_tipo_legno = 0 Then
            l10_mat_gammaM_ = 1.5
        ElseIf l31_mat_tipo_legno = 1 Then
            l10_mat_gammaM_ = 1.45
        Else
            l10_mat_gammaM_ = l31_mat_gammaMA
        End If

    End Function

    ''' <summary>
    ''' Imperfection factor read by l10_ins_kZ_ and l10_ins_kY_; a smaller value gives a smaller k
    ''' and so a larger kc.
    ''' </summary>
    Function l10_mat_betaC_() As Double
        If l31_mat_tipo_legno = 0 Then
            l10_mat_betaC_ = 0.2
        ElseIf l31_mat_tipo_legno = 1 Then
            l10_mat_betaC_ = 0.1
        Else
            l10_mat_betaC_ = l31_mat_betaCA
        End If
    End Function

    ''' <summary>
    ''' Both built-in kinds share one table: service classes 0 and 1 give 0.6 and 0.8, and any other
    ''' class gives 2.
    ''' </summary>
    Function l10_mat_kdef_() As Double
        If l31_mat_tipo_legno = 0 Then
            If l31_mat_classe_servizio = 0 Then
                l10_mat_kdef_ = 0.6
            ElseIf l31_mat_classe_servizio = 1 Then
                l10_mat_kdef_ = 0.8
            Else
                l10_mat_kdef_ = 2
            End If
        ElseIf l31_mat_tipo_legno = 1 Then
            If l31_mat_classe_servizio = 0 Then
                l10_mat_kdef_ = 0.6
            ElseIf l31_mat_classe_servizio = 1 Then
                l10_mat_kdef_ = 0.8
            Else
                l10_mat_kdef_ = 2
            End If
        Else
            l10_mat_kdef_ = l31_mat_kdefA
        End If
    End Function

    ''' <summary>
    ''' Looks up kmod by load-duration class 0–4 (permanent to instantaneous) and service class.
    ''' Service classes 0 and 1 share values, and any other class gets the lower set. User-defined
    ''' timber indexes l31_mat_kmodA directly with the duration class.
    ''' </summary>
    Function l10_mat_kmod_(ByVal puncladurata As Integer) As Double
        If l31_mat_tipo_legno = 0 Or l31_mat_tipo_legno = 1 Then
            If puncladurata = 0 Then ' Permanente
                If l31_mat_classe_servizio = 0 Then
                    l10_mat_kmod_ = 0.6
                ElseIf l31_mat_classe_servizio = 1 Then
                    l10_mat_kmod_ = 0.6
                Else
                    l10_mat_kmod_ = 0.5
                End If
            ElseIf puncladurata = 1 Then 'Lunga
                If l31_mat_classe_servizio = 0 Then
                    l10_mat_kmod_ = 0.7
                ElseIf l31_mat_classe_servizio = 1 Then
                    l10_mat_kmod_ = 0.7
                Else
                    l10_mat_kmod_ = 0.55
                End If
            ElseIf puncladurata = 2 Then 'Media
                If l31_mat_classe_servizio = 0 Then
                    l10_mat_kmod_ = 0.8
                ElseIf l31_mat_classe_servizio = 1 Then
                    l10_mat_kmod_ = 0.8
                Else
                    l10_mat_kmod_ = 0.65
                End If
            ElseIf puncladurata = 3 Then 'Breve
                If l31_mat_classe_servizio = 0 Then
                    l10_mat_kmod_ = 0.9
                ElseIf l31_mat_classe_servizio = 1 Then
                    l10_mat_kmod_ = 0.9
                Else
                    l10_mat_kmod_ = 0.7
                End If
            ElseIf puncladurata = 4 Then 'Istantanea
                If l31_mat_classe_servizio = 0 Then
                    l10_mat_kmod_ = 1.0
                ElseIf l31_mat_classe_servizio = 1 Then
                    l10_mat_kmod_ = 1.0
                Else
                    l10_mat_kmod_ = 0.9
                End If
            Else
                ' An undefined duration class shows a message, and End then stops the whole
                ' application, so built-in timber needs a class from 0 to 4.
                MsgBox("Classe di durata non definita!", MsgBoxStyle.Critical, "Kmod")
                End
            End If
        Else
            l10_mat_kmod_ = l31_mat_kmodA(puncladurata)
        End If
        Return l10_mat_kmod_
    End Function

    ''' <summary>
    ''' Design tensile strength parallel to the grain. punast -1 (the default) gives Kht = 1, so no
    ''' size factor; the verification panel calls it this way.
    ''' </summary>
    Function l10_mat_ft0d_(ByVal puncladurata As Integer, Optional ByVal punast As Integer = -1) As Double
        l10_mat_ft0d_ = l10_mat_Kht_(punast) * l32_mat.ft0k * l10_mat_kmod_(puncladurata) / l10_mat_gammaM_()
    End Function

    ''' <summary>
    ''' Compression, bending and shear design strengths apply no size factor; fmdz_ and fmdy_ add
    ''' one per axis.
    ''' </summary>
    Function l10_mat_fc0d_(ByVal puncladurata As Integer) As Double
        l10_mat_fc0d_ = l32_mat.fc0k * l10_mat_kmod_(puncladurata) / l10_mat_gammaM_()
    End Function

    Function l10_mat_fmd_(ByVal puncladurata As Integer) As Double
        l10_mat_fmd_ = l32_mat.fmk * l10_mat_kmod_(puncladurata) / l10_mat_gammaM_()
    End Function

    Function l10_mat_fvd_(ByVal puncladurata As Integer) As Double
        l10_mat_fvd_ = l32_mat.fvk * l10_mat_kmod_(puncladurata) / l10_mat_gammaM_()
    End Function

    ''' <summary>
    ''' Bending about z scales fmd by the size factor of the section height; fmdy_ uses the base
    ''' instead.
    ''' </summary>
    Function l10_mat_fmdz_(ByVal puncladurata As Integer, Optional ByVal punast As Integer = -1) As Double
        l10_mat_fmdz_ = l10_mat_Khz_(punast) * l10_mat_fmd_(puncladurata)
    End Function

    Function l10_mat_fmdy_(ByVal puncladurata As Integer, Optional ByVal punast As Integer = -1) As Double
        l10_mat_fmdy_ = l10_mat_Khy_(punast) * l10_mat_fmd_(puncladurata)
    End Function

    ''' <summary>
    ''' punast -1 means no member is given, which yields a factor of 1.
    ''' </summary>
    Function l10_mat_Khz_(ByVal punast As Integer) As Double
        If punast = -1 Then
            l10_mat_Khz_ = 1.0#
        Else
            l10_mat_Khz_ = l10_mat_Khnucleo_(l10_sez_altezza_(punast))
        End If
    End Function

    Function l10_mat_Khy_(ByVal punast As Integer) As Double
        If punast = -1 Then
            l10_mat_Khy_ = 1.0#
        Else
            l10_mat_Khy_ = l10_mat_Khnucleo_(l10_sez_base_(punast))
        End If
    End Function

    ''' <summary>
    ''' Tension takes the size factor of the larger of height and base.
    ''' </summary>
    Function l10_mat_Kht_(ByVal punast As Integer) As Double
        If punast = -1 Then
            l10_mat_Kht_ = 1.0#
        Else
            l10_mat_Kht_ = l10_mat_Khnucleo_(Math.Max(l10_sez_altezza_(punast), l10_sez_base_(punast)))
        End If
    End Function

    Function l10_mat_Km_(ByVal punast As Integer) As Double
        l10_mat_Km_ = 0.7
    End Function

    ''' <summary>
    ''' Uses the ratio of the longer side to the shorter one. Example: base 10 and height 20 give
    ''' ratio 2, so 1 + 0.15 × 2 = 1.3. The result is capped at 2, which is reached from a ratio of
    ''' about 6.67 upward.
    ''' </summary>
    Function l10_mat_Ksh_(ByVal punast As Integer) As Double
        Dim k As Double
        k = l10_sez_base_(punast) / l10_sez_altezza_(punast)
        If k < 1 Then
            k = 1 / k
        End If
        k = Math.Min(1.0# + 0.15 * k, 2)
        l10_mat_Ksh_ = k
    End Function

    ''' <summary>
    ''' Size factor from one side length. 10 × lato is compared with 150 for solid timber and 600
    ''' for glulam, so lato of 15 or 60 and above gives 1. Examples: solid with lato 10 gives
    ''' (150/100)^0.2 ≈ 1.084, and glulam with lato 30 gives 2^0.1 ≈ 1.072. The caps are 1.3 and
    ''' 1.1.
    ''' </summary>
    Function l10_mat_Khnucleo_(ByVal lato As Double) As Double
        If l31_mat_tipo_legno = 0 Then 'Legno massiccio
            If lato >= 15 Then
                l10_mat_Khnucleo_ = 1
            Else
                lato = (150 / (10 * lato)) ^ (0.2)
                lato = Math.Min(lato, 1.3)
                l10_mat_Khnucleo_ = lato
            End If
        Else 'Lamellare
            If lato >= 60 Then
                l10_mat_Khnucleo_ = 1
            Else
                lato = (600 / (10 * lato)) ^ (0.1)
                lato = Math.Min(lato, 1.1)
                l10_mat_Khnucleo_ = lato
            End If
        End If

    End Function

    ''' <summary>
    ''' Buckling length about z is the stored free length times betaZ. The stored values -1 and -2
    ''' are sentinels, compared after rounding to 3 decimals to absorb floating-point noise. -1
    ''' takes asta_lunghezzaElConti_di_appartenenza_ of the member's name, and -2 takes the member's
    ''' own astaLunghezza_. Example: -2 with length 300 and betaZ 1 gives 300.
    ''' </summary>
    Function l10_ins_fle_lzeroZ_(ByVal punast As Integer) As Double
        Dim punins As Integer, ris As Double
        ' The member index is mapped through l31_ast_pun3D into the 3D model, and m3d_punins then
        ' gives the instability record in l32_ins3D.
        punins = l32_str3d.m3d_punins(l31_ast_pun3D(punast))
        ris = l32_ins3D.lunasZ(punins)
        If Math.Round(ris, 3) = -1 Then ' Su elemento con due tratti di luna
            ris = l32_str3d.asta_lunghezzaElConti_di_appartenenza_(l32_str3d.m3d_nomast(l31_ast_pun3D(punast)))
        ElseIf Math.Round(ris, 3) = -2 Then
            ris = l32_str3d.astaLunghezza_(l31_ast_pun3D(punast))
        End If
        ris = ris * l32_ins3D.betaZ(punins)
        l10_ins_fle_lzeroZ_ = ris

    End Function

    ''' <summary>
    ''' Same procedure as the z axis, using lunasY and betaY.
    ''' </summary>
    Function l10_ins_fle_lzeroY_(ByVal punast As Integer) As Double
        Dim punins As Integer, ris As Double
        punins = l32_str3d.m3d_punins(l31_ast_pun3D(punast))
        ris = l32_ins3D.lunasY(punins)
        If Math.Round(ris, 3) = -1 Then ' Su elemento con due tratti di luna
            ris = l32_str3d.asta_lunghezzaElConti_di_appartenenza_(l32_str3d.m3d_nomast(l31_ast_pun3D(punast)))
        ElseIf Math.Round(ris, 3) = -2 Then
            ris = l32_str3d.astaLunghezza_(l31_ast_pun3D(punast))
        End If
        ris = ris * l32_ins3D.betaY(punins)
        l10_ins_fle_lzeroY_ = ris
    End Function

    ''' <summary>
    ''' Torsional length, built the same way from lunasX and betaX; the critical-stress functions
    ''' divide by it.
    ''' </summary>
    Function l10_ins_tor_lzero_(ByVal punast As Integer) As Double
        Dim punins As Integer, ris As Double
        punins = l32_str3d.m3d_punins(l31_ast_pun3D(punast))
        ris = l32_ins3D.lunasX(punins)
        If Math.Round(ris, 3) = -1 Then ' Su elemento con due tratti di luna
            ris = l32_str3d.asta_lunghezzaElConti_di_appartenenza_(l32_str3d.m3d_nomast(l31_ast_pun3D(punast)))
        ElseIf Math.Round(ris, 3) = -2 Then
            ris = l32_str3d.astaLunghezza_(l31_ast_pun3D(punast))
        End If
        ris = ris * l32_ins3D.betaX(punins)
        l10_ins_tor_lzero_ = ris

    End Function

    ''' <summary>
    ''' Slenderness is the buckling length over the radius of gyration sqrt(J/A); z pairs with Jzg
    ''' and y with Jyg.
    ''' </summary>
    Function l10_ins_fle_lambdaZ_(ByVal punast As Integer) As Double
        l10_ins_fle_lambdaZ_ = l10_ins_fle_lzeroZ_(punast) / Math.Sqrt(l10_sez_Jzg_(punast) / l10_sez_A_(punast))
    End Function

    Function l10_ins_fle_lambdaY_(ByVal punast As Integer) As Double
        l10_ins_fle_lambdaY_ = l10_ins_fle_lzeroY_(punast) / Math.Sqrt(l10_sez_Jyg_(punast) / l10_sez_A_(punast))
    End Function


    ''' <summary>
    ''' Relative slenderness is λ/π × sqrt(fc0k/E005). With the default C20 values, sqrt(190/64000)
    ''' ≈ 0.0545, so λ = 100 gives ≈ 1.73.
    ''' </summary>
    Function l10_ins_fle_lambdaRelZ_(ByVal punast As Integer) As Double
        l10_ins_fle_lambdaRelZ_ = l10_ins_fle_lambdaZ_(punast) / Math.PI * Math.Sqrt(l32_mat.fc0k / l32_mat.E005)
    End Function

    Function l10_ins_fle_lambdaRelY_(ByVal punast As Integer) As Double
        l10_ins_fle_lambdaRelY_ = l10_ins_fle_lambdaY_(punast) / Math.PI * Math.Sqrt(l32_mat.fc0k / l32_mat.E005)
    End Function

    ''' <summary>
    ''' Critical bending stress is π·sqrt(E005·Jyg·G005·Jtor) divided by the torsional length times
    ''' the section modulus Jzg/(h/2). The y version swaps the two inertias and uses the base in
    ''' place of the height.
    ''' </summary>
    Function l10_ins_tor_sigmcritZ_(ByVal punast As Integer) As Double
        l10_ins_tor_sigmcritZ_ = Math.PI * Math.Sqrt(l32_mat.E005 * l10_sez_Jyg_(punast) * l32_mat.G005_ * l10_sez_Jtor_(punast))
        l10_ins_tor_sigmcritZ_ = l10_ins_tor_sigmcritZ_ / (l10_ins_tor_lzero_(punast) * l10_sez_Jzg_(punast) / (l10_sez_altezza_(punast) / 2.0#))
    End Function

    Function l10_ins_tor_sigmcritY_(ByVal punast As Integer) As Double
        l10_ins_tor_sigmcritY_ = Math.PI * Math.Sqrt(l32_mat.E005 * l10_sez_Jzg_(punast) * l32_mat.G005_ * l10_sez_Jtor_(punast))
        l10_ins_tor_sigmcritY_ = l10_ins_tor_sigmcritY_ / (l10_ins_tor_lzero_(punast) * l10_sez_Jyg_(punast) / (l10_sez_base_(punast) / 2.0#))
    End Function

    ''' <summary>
    ''' Relative slenderness for lateral-torsional buckling is sqrt(fmk / σcrit), so a higher
    ''' critical stress lowers it.
    ''' </summary>
    Function l10_ins_tor_lambdaRelZ_(ByVal punast As Integer) As Double
        l10_ins_tor_lambdaRelZ_ = Math.Sqrt(l32_mat.fmk / l10_ins_tor_sigmcritZ_(punast))
    End Function

    Function l10_ins_tor_lambdaRelY_(ByVal punast As Integer) As Double
        l10_ins_tor_lambdaRelY_ = Math.Sqrt(l32_mat.fmk / l10_ins_tor_sigmcritY_(punast))
    End Function

    Function l10_ins_tor_KcritZ_(ByVal punast As Integer) As Double
        l10_ins_tor_KcritZ_ = l10_ins_tor_Kcrit_nucleo_(l10_ins_tor_lambdaRelZ_(punast))
    End Function
    Function l10_ins_tor_KcritY_(ByVal punast As Integer) As Double
        l10_ins_tor_KcritY_ = l10_ins_tor_Kcrit_nucleo_(l10_ins_tor_lambdaRelY_(punast))
    End Function
   
    ''' <summary>
    ''' Three-branch reduction. Up to 0.75 it gives 1. Up to 1.4 it is linear, e.g. 1.0 gives 1.56 −
    ''' 0.75 = 0.81. Above that it is 1/λ², e.g. 2 gives 0.25. The branches nearly meet: 0.9975 at
    ''' 0.75, and 0.51 against 0.5102 at 1.4.
    ''' </summary>
    Function l10_ins_tor_Kcrit_nucleo_(ByVal tor_lambda_rel As Double) As Double
        If tor_lambda_rel <= 0.75 Then
            l10_ins_tor_Kcrit_nucleo_ = 1
        ElseIf tor_lambda_rel <= 1.4 Then
            l10_ins_tor_Kcrit_nucleo_ = 1.56 - 0.75 * tor_lambda_rel
        Else
            l10_ins_tor_Kcrit_nucleo_ = 1 / tor_lambda_rel ^ 2
        End If
    End Function

    ''' <summary>
    ''' k = 0.5·(1 + βc·(λrel − 0.3) + λrel²). Example: βc 0.2 and λrel 1 give 0.5 × 2.14 = 1.07.
    ''' </summary>
    Function l10_ins_kZ_(ByVal punast As Integer) As Double
        l10_ins_kZ_ = 0.5 * (1 + l10_mat_betaC_() * (l10_ins_fle_lambdaRelZ_(punast) - 0.3) + l10_ins_fle_lambdaRelZ_(punast) ^ 2)
    End Function

    Function l10_ins_kY_(ByVal punast As Integer) As Double
        l10_ins_kY_ = 0.5 * (1 + l10_mat_betaC_() * (l10_ins_fle_lambdaRelY_(punast) - 0.3) + l10_ins_fle_lambdaRelY_(punast) ^ 2)
    End Function

    ''' <summary>
    ''' kc = 1/(k + sqrt(k² − λrel²)). Example: k 1.07 and λrel 1 give 1/(1.07 + 0.381) ≈ 0.689.
    ''' </summary>
    Function l10_ins_kcZ_(ByVal punast As Integer) As Double
        l10_ins_kcZ_ = 1 / (l10_ins_kZ_(punast) + Math.Sqrt(l10_ins_kZ_(punast) ^ 2 - l10_ins_fle_lambdaRelZ_(punast) ^ 2))
    End Function

    Function l10_ins_kcY_(ByVal punast As Integer) As Double
        l10_ins_kcY_ = 1 / (l10_ins_kY_(punast) + Math.Sqrt(l10_ins_kY_(punast) ^ 2 - l10_ins_fle_lambdaRelY_(punast) ^ 2))
    End Function


    ''' <summary>
    ''' Copies l32_mat into the text boxes, relying on implicit number-to-text conversion under
    ''' Option Strict Off. G005_ is rounded to 2 decimals for display. l31_disattivaclick is 1
    ''' during the writes and back to 0 after.
    ''' </summary>
    Sub l10_pnn2_aggiorna_pannello_materiale()

        'Disattiva click
        l31_disattivaclick = 1

        'Applica i dati nel form
        mat_descrizione_c.Text = l32_mat.descrizione
        mat_norma_c.Text = l32_mat.norma
        mat_classe_c.Text = l32_mat.classe
        mat_fmk_c.Text = l32_mat.fmk
        mat_ft0k_c.Text = l32_mat.ft0k
        mat_ft90k_c.Text = l32_mat.ft90k
        mat_fc0k_c.Text = l32_mat.fc0k
        mat_fc90k_c.Text = l32_mat.fc90k
        mat_fvk_c.Text = l32_mat.fvk
        mat_E0m_c.Text = l32_mat.E0m
        mat_E005_c.Text = l32_mat.E005
        mat_E90m_c.Text = l32_mat.E90m
        mat_Gm_c.Text = l32_mat.Gm
        mat_G005_c.Text = Math.Round(l32_mat.G005_, 2)
        mat_rok_c.Text = l32_mat.Rok
        mat_rom_c.Text = l32_mat.Rom

        'Attiva click
        l31_disattivaclick = 0

    End Sub
    Sub l10_pnn2_aggiorna_pannello_selezioni()
        'Disattiva click
        l31_disattivaclick = 1

        sel_nomiaste_c.Checked = BooleanoDaIntero_(l31_sel_nomiaste)
        ' The name list is read-only whenever name filtering is off; the search button follows the
        ' same checkbox.
        sel_nomasteelenco_c.ReadOnly = invertiScelta(sel_nomiaste_c.Checked)
        sel_nomasteelenco_c.Text = l31_sel_nomastelenco
        cerca_c.Enabled = sel_nomiaste_c.Checked
        ' The combo holds one item per material plus a trailing "Tutti", so it is rebuilt only
        ' when its count minus one differs from nromat. A stored selection beyond the range is
        ' then reset to -1 ("all").
        If l32_mat3d.nromat <> cb_materiale_c.Items.Count - 1 Then
            Dim j As Integer
            cb_materiale_c.Items.Clear()
            For j = 0 To l32_mat3d.nromat - 1
                cb_materiale_c.Items.Add(CStr(j + 1) & ") " & l32_mat3d.nome(j))
            Next j
            cb_materiale_c.Items.Add("Tutti")
        End If
        If l31_sel_materiale > l32_mat3d.nromat - 1 Then
            l31_sel_materiale = -1
        End If
        ' The stored selection is mapped to a combo index (-1 goes to the last item) and written
        ' only when it differs.
        If l30_pnn2_sel_material_cb_() <> cb_materiale_c.SelectedIndex Then
            cb_materiale_c.SelectedIndex = l30_pnn2_sel_material_cb_()
        End If

        ' Ten fixed colours 0–9 plus "Tutti" make 11 items. A stored colour above 9 falls back to
        ' -1, which is shown as index 10.
        If 10 <> cb_colore_c.Items.Count - 1 Then
            cb_colore_c.Items.Clear()
            cb_colore_c.Items.Add("0) nero")
            cb_colore_c.Items.Add("1) bianco")
            cb_colore_c.Items.Add("2) blu")
            cb_colore_c.Items.Add("3) rosso")
            cb_colore_c.Items.Add("4) verde")
            cb_colore_c.Items.Add("5) giallo")
            cb_colore_c.Items.Add("6) verde scuro")
            cb_colore_c.Items.Add("7) magenta")
            cb_colore_c.Items.Add("8) grigio")
            cb_colore_c.Items.Add("9) arancione")
            cb_colore_c.Items.Add("Tutti")
        End If
        If l31_sel_colore > 9 Then
            l31_sel_colore = -1
        End If
        If l30_pnn2_sel_color_cb_() <> cb_colore_c.SelectedIndex Then
            cb_colore_c.SelectedIndex = l30_pnn2_sel_color_cb_()
        End If
        ' With no colour filter the swatch takes the panel background and is hidden; otherwise it
        ' shows the selected colour.
        If l31_sel_colore = -1 Then
            tb_colore_c.BackColor = Panel2.BackColor
            tb_colore_c.Visible = False
        Else
            tb_colore_c.BackColor = l10_pnn2_sel_color_colore_()
            tb_colore_c.Visible = True
        End If

        ' Member descriptions follow the same rebuild, range-reset and mapping pattern, with
        ' "Tutte" as the last item.
        If l32_desast3d.nrodesast <> cb_desast_c.Items.Count - 1 Then
            Dim j As Integer
            cb_desast_c.Items.Clear()
            For j = 0 To l32_desast3d.nrodesast - 1
                cb_desast_c.Items.Add(CStr(j + 1) & ") " & l32_desast3d.descrAst(j))
            Next j
            cb_desast_c.Items.Add("Tutte")
        End If
        If l31_sel_desast > l32_desast3d.nrodesast - 1 Then
            l31_sel_desast = -1
        End If
        If l10_pnn2_sel_desast_cb_() <> cb_desast_c.SelectedIndex Then
            cb_desast_c.SelectedIndex = l10_pnn2_sel_desast_cb_()
        End If


        ' The automatic and assigned-name checkboxes are kept opposite. The output name box is
        ' editable only in assigned-name mode.
        nomfilauto_c.Checked = BooleanoDaIntero_(l31_fil_automatico)
        nomfilAssegnato_c.Checked = invertiScelta(nomfilauto_c.Checked)
        nomfilout_c.ReadOnly = invertiScelta(nomfilAssegnato_c.Checked)
        ' Both report names are recomputed on each refresh, so they follow the current description
        ' filter.
        nomfilout_c.Text = l10_fil_nome_relaz_normale_()
        nomfilout_sintetico_c.Text = l10_fil_nome_relaz_sintetico_()

        'Attiva click
        l31_disattivaclick = 0


    End Sub
    Sub l10_pnn2_aggiorna_pannello_verifiche()
        'Disattiva click
        l31_disattivaclick = 1

        ' The service class combo shows 1–3, while its index is the 0-based
        ' l31_mat_classe_servizio.
        If classeServizio_c.Items.Count <> 3 Then
            classeServizio_c.Items.Clear()
            For i As Integer = 0 To 2
                classeServizio_c.Items.Add(CStr(i + 1))
            Next i
        End If
        If l31_mat_classe_servizio <> classeServizio_c.SelectedIndex Then
            classeServizio_c.SelectedIndex = l31_mat_classe_servizio
        End If
        ' Labels come from l10_pnn2_sel_tipolegno_variabile_(i), which maps the last index to -1,
        ' so the third item reads "Altro".
        If tipolegno_c.Items.Count <> 3 Then
            tipolegno_c.Items.Clear()
            For i As Integer = 0 To 2
                tipolegno_c.Items.Add(CStr(i + 1) & ") " & l10_mat_tiplegn_descrizione_(l10_pnn2_sel_tipolegno_variabile_(i)))
            Next i
        End If
        If l10_pnn2_sel_tipolegno_cb_() <> tipolegno_c.SelectedIndex Then
            tipolegno_c.SelectedIndex = l10_pnn2_sel_tipolegno_cb_()
        End If
        ' Only user-defined timber (-1) leaves kmod, reference, gammaM, betaC and kdef editable.
        ' kmod0_c's current ReadOnly state decides whether the whole group must be toggled.
        Dim ro As Boolean
        If l31_mat_tipo_legno = -1 Then
            ro = False
        Else
            ro = True
        End If
        If ro <> kmod0_c.ReadOnly Then
            For i As Integer = 0 To 4
                cb_kmod_(i).ReadOnly = ro
            Next i
            riferimento_c.ReadOnly = ro
            gammaM_c.ReadOnly = ro
            betaC_c.ReadOnly = ro
            kdef_c.ReadOnly = ro
        End If
        ' One row per load-duration class 0–4 shows kmod and the four design strengths, each
        ' rounded to 2 decimals. ft0d is called without a member, so it carries no size factor.
        For i As Integer = 0 To 4
            cb_kmod_(i).Text = Math.Round(l10_mat_kmod_(i), 2)
            cb_casi3D_(i).Text = l11_cas_stringa_(i)

            cb_ft0d_(i).Text = Math.Round(l10_mat_ft0d_(i), 2)
            cb_fc0d_(i).Text = Math.Round(l10_mat_fc0d_(i), 2)
            cb_fmd_(i).Text = Math.Round(l10_mat_fmd_(i), 2)
            cb_fvd_(i).Text = Math.Round(l10_mat_fvd_(i), 2)
        Next i
        riferimento_c.Text = l10_mat_riferimento_()
        gammaM_c.Text = l10_mat_gammaM_()
        betaC_c.Text = l10_mat_betaC_()
        tauMinTor_c.Text = l31_mat_tauMinTorsione
        kdef_c.Text = l10_mat_kdef_()
        'Attiva click
        l31_disattivaclick = 0

    End Sub
    ''' <summary>
    ''' Reads the member list from verlegno_3d.tmp in the project folder and turns it into a name
    ''' selection for the selections panel.
    ''' </summary>
    Sub l10_pnn2_LeggiDati3D(ByVal ritorno As Integer)
        Dim i1 As Integer, npa As Integer, i2 As Integer
        Dim nomfilein As String
        Dim asc_con(-1) As Integer, k As Integer
        Dim testo As String, nroast As Integer

        testo = ""
        nomfilein = gest.Gestionale.ge2_dir.dirpro & "\" & "verlegno_3d.tmp"
        ' asc_con is sized like m3d_nomast so it can hold every named member.
        ReDim asc_con(UBound(l32_str3d.m3d_nomast))
        ' ritorno is a by-value parameter, used here only as a local status flag. It is set to 1,
        ' and 0 back from the first-line read means nothing changes.
        ritorno = 1 ' ok
        vg4_DatiDaPrimaRiga_(nomfilein, 0.0#, 0.0#, testo, ritorno)
        If ritorno = 0 Then
            Exit Sub
        End If
        ' A first line of "aggiorna_verifica" also leaves the selections as they are.
        If testo = "aggiorna_verifica" Then
            Exit Sub
        End If

        Try
            ' After the version line come a count line, then npa, then npa lines each holding a 3D
            ' member index stored in l31_ast_pun3D(0..npa-1). Using closes the reader even if a
            ' read fails.
            Using leggifile As New StreamReader(nomfilein)
                testo = leggifile.ReadLine 'Versione
                testo = leggifile.ReadLine
                nroast = Valore_(testo)
                testo = leggifile.ReadLine
                npa = Valore_(testo)
                For i1 = 0 To npa - 1
                    testo = leggifile.ReadLine
                    k = Valore_(testo)
                    l31_ast_pun3D(i1) = k
                Next i1
                leggifile.Close()
            End Using

        Catch Err As Exception
            '   Lettura dati non riuscita
            l31_ast_numero = 0
            ' On any read failure the member count is zeroed, a message is shown, and the filters
            ' are left untouched.
            ritorno = 0
            MsgBox("Errore in lettura del file " & nomfilein & vbCr & "Messaggio: " & Err.Message, MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
            Exit Sub
        End Try

        ' Resets every filter to "all" and turns on name filtering. It then packs each positive
        ' member name from the 3D model into asc_con from index 0, with i2 as the count.
        l31_sel_materiale = -1
        l31_sel_colore = -1
        l31_sel_desast = -1
        l31_sel_nomiaste = 1
        i2 = 0
        For i1 = 0 To l32_str3d.m3d_nroast - 1
            If l32_str3d.m3d_nomast(i1) > 0 Then
                i2 = i2 + 1
                asc_con(i2 - 1) = l32_str3d.m3d_nomast(i1)
            End If
        Next i1
        ' stringa_selezi_ builds the name list text; if it reports 0, name filtering is switched
        ' off again.
        l31_sel_nomastelenco = stringa_selezi_(npa, l31_ast_pun3D, i2, asc_con, ritorno)
        If ritorno = 0 Then
            l31_sel_nomiaste = 0
        End If
        ' pnn_mat -2 skips the material panel, and 0 refreshes the selections. pnn_ver defaults to
        ' -2, so the verification panel is untouched.
        l10_pnn2_gestione_pannello(-2, 0)
    End Sub
    ''' <summary>
    ''' Each argument left at -2 skips its panel, and any other value refreshes it. Panels refresh
    ''' in the order material, selections, verification.
    ''' </summary>
    Sub l10_pnn2_gestione_pannello(Optional ByVal pnn_mat As Integer = -2, Optional ByVal pnn_sel As Integer = -2, Optional ByVal pnn_ver As Integer = -2)
        If pnn_mat <> -2 Then
            l10_pnn2_aggiorna_pannello_materiale()
        End If
        If pnn_sel <> -2 Then
            l10_pnn2_aggiorna_pannello_selezioni()
        End If
        If pnn_ver <> -2 Then
            l10_pnn2_aggiorna_pannello_verifiche()
        End If
    End Sub

    ''' <summary>
    ''' -1 ("all") maps to index nromat, which is the trailing "Tutti" item. Example: with 3
    ''' materials, "all" is index 3.
    ''' </summary>
    Function l30_pnn2_sel_material_cb_() As Integer
        If l31_sel_materiale = -1 Then
            l30_pnn2_sel_material_cb_ = l32_mat3d.nromat
        Else
            l30_pnn2_sel_material_cb_ = l31_sel_materiale
        End If
    End Function
    ''' <summary>
    ''' The last item maps back to -1 and any other index is returned as is. No selection
    ''' (SelectedIndex -1) also yields -1.
    ''' </summary>
    Function l10_pnn2_sel_material_variabile_() As Integer
        If cb_materiale_c.SelectedIndex = cb_materiale_c.Items.Count - 1 Then
            l10_pnn2_sel_material_variabile_ = -1
        Else
            l10_pnn2_sel_material_variabile_ = cb_materiale_c.SelectedIndex
        End If
    End Function

    ''' <summary>
    ''' Colour -1 maps to index 10, the "Tutti" item after the ten colours.
    ''' </summary>
    Function l30_pnn2_sel_color_cb_() As Integer
        If l31_sel_colore = -1 Then
            l30_pnn2_sel_color_cb_ = 10
        Else
            l30_pnn2_sel_color_cb_ = l31_sel_colore
        End If
    End Function
    Function l10_pnn2_sel_color_variabile_() As Integer
        If cb_colore_c.SelectedIndex = cb_colore_c.Items.Count - 1 Then
            l10_pnn2_sel_color_variabile_ = -1
        Else
            l10_pnn2_sel_color_variabile_ = cb_colore_c.SelectedIndex
        End If
    End Function

    ''' <summary>
    ''' Converts the stored colour index through VarieBanDrawing.ColWinDaPrinera_. The selections
    ''' panel calls it only when a colour is selected.
    ''' </summary>
    Function l10_pnn2_sel_color_colore_() As Drawing.Color
        l10_pnn2_sel_color_colore_ = VarieBanDrawing.ColWinDaPrinera_(l31_sel_colore)
    End Function

    ''' <summary>
    ''' Description -1 maps to index nrodesast, the trailing "Tutte" item.
    ''' </summary>
    Function l10_pnn2_sel_desast_cb_() As Integer
        If l31_sel_desast = -1 Then
            l10_pnn2_sel_desast_cb_ = l32_desast3d.nrodesast
        Else
            l10_pnn2_sel_desast_cb_ = l31_sel_desast
        End If
    End Function
    Function l10_pnn2_sel_desast_variabile_() As Integer
        If cb_desast_c.SelectedIndex = cb_desast_c.Items.Count - 1 Then
            l10_pnn2_sel_desast_variabile_ = -1
        Else
            l10_pnn2_sel_desast_variabile_ = cb_desast_c.SelectedIndex
        End If
    End Function

    ''' <summary>
    ''' User-defined timber (-1) maps to combo index 2, the last item.
    ''' </summary>
    Function l10_pnn2_sel_tipolegno_cb_() As Integer
        If l31_mat_tipo_legno = -1 Then
            l10_pnn2_sel_tipolegno_cb_ = 2
        Else
            l10_pnn2_sel_tipolegno_cb_ = l31_mat_tipo_legno
        End If
    End Function

    ''' <summary>
    ''' -2 reads the current combo selection. An explicit index lets the panel label items before
    ''' any selection exists; the last index maps to -1.
    ''' </summary>
    Function l10_pnn2_sel_tipolegno_variabile_(Optional ByVal indice As Integer = -2) As Integer
        If indice = -2 Then
            indice = tipolegno_c.SelectedIndex
        End If
        If indice = tipolegno_c.Items.Count - 1 Then
            l10_pnn2_sel_tipolegno_variabile_ = -1
        Else
            l10_pnn2_sel_tipolegno_variabile_ = indice
        End If
    End Function

    ''' <summary>
    ''' Saves the settings file into dirlav and stops if that reports 0. The material file goes to
    ''' dirCus only when SalvaCus_c is checked, and ritorno then reflects that second save.
    ''' </summary>
    Sub f10_pnn2_salvaimpostazioni(ByRef ritorno As Integer)
        l10_fil_salvafile(gest.Gestionale.ge2_dir.dirlav & "\" & L30_nomefile, ritorno)
        If ritorno = 0 Then
            Exit Sub
        End If
        If SalvaCus_c.Checked Then
            l10_fil_mat_salvafile(gest.Gestionale.ge2_dir.dirCus & "\" & L30_mat_nomfil, ritorno)
        End If
    End Sub
    
    ''' <summary>
    ''' The summary report name is the main report's base name plus "_sint.txt", so it follows any
    ''' change to the main name.
    ''' </summary>
    Function l10_fil_nome_relaz_sintetico_() As String

        l10_fil_nome_relaz_sintetico_ = nomebase_(l10_fil_nome_relaz_normale_) & "_sint.txt"

    End Function
    ''' <summary>
    ''' The graphic results file takes the main report's base name with ".ris".
    ''' </summary>
    Function l10_fil_nome_risultgrafici_3D_() As String

        l10_fil_nome_risultgrafici_3D_ = nomebase_(l10_fil_nome_relaz_normale_) & ".ris"

    End Function
    ''' <summary>
    ''' In automatic mode, with no description filter, the name is "VerAstLegno.txt". Otherwise the
    ''' selected description is passed through stringaSenzaSpazi_ and appended. Manual mode returns
    ''' l31_fil_nomeoutA.
    ''' </summary>
    Function l10_fil_nome_relaz_normale_() As String

        If l31_fil_automatico = 1 Then ' nomi automatici 
            If l31_sel_desast = -1 Then
                l10_fil_nome_relaz_normale_ = "VerAstLegno.txt"
            Else
                l10_fil_nome_relaz_normale_ = "VerAstLegno_" & stringaSenzaSpazi_(l32_desast3d.descrAst(l31_sel_desast)) & ".txt"
            End If
        Else
            l10_fil_nome_relaz_normale_ = l31_fil_nomeoutA
        End If

    End Function

End Class

' Draws result annotation boxes for a wall's tiebacks and piles onto a CAD drawing for one load
' case `ccas`. Each routine loops over elements described by shared module-level arrays (ESG1_*,
' FEM_*, RIS_*). For each element it builds a multi-line text of forces, capacities and safety
' factors, picks a box color from the verification outcomes, and adds a title box and a detail box
' anchored near the element. Both routines return at once when their element type is switched off,
' and they read RIS_* arrays that must already hold values for case `ccas`. An `lc` equal to "en"
' in any letter case selects English text; any other value selects Italian.
Imports System.Math
Imports MideVan
Imports MideVan.G2d
Imports MideVan.Cad
Imports MideVan.Rnd
Imports MideVan.WiP
Imports MideVan.Dicitura
Imports MideVan.Tips
Imports TorreVik.Module1_mur

Namespace TorreVik
Partial Module Disegni
    '-------------------------------
    'grafica - disegni - sollecitazioni - tiranti
    '-------------------------------
    Public Sub DisegnaSollecitazioni_tir(ByVal dis As MideVan.ICadDisegno, ByVal ccas As Integer, ByVal lc As String, Optional v_mod As Boolean = False)


        ' With tiebacks switched off, nothing is added to `dis`, not even the text styles.
        If ESG1_tirt_si = False Then Exit Sub

        ' Limit on RIS_def_Ori at the tieback's FEM point. Above it the detail text gains a
        ' warning line, the color can turn orange, and both boxes are placed with larger offsets
        ' and heights.
        Dim soglia_visualizzazione_colore_verde As Double = 0.2

        Dim ti_0 As Integer = 0
        ' The loop covers ESG1_tirt_num tiebacks with 0-based index `ti`; a count of zero adds
        ' nothing.
        Dim tim As Integer = ESG1_tirt_num - 1
        For ti As Integer = ti_0 To tim
            ' Anchor point of the tieback: y is its elevation ESG1_tirt_z(ti), and x is computed
            ' from that elevation by Module1.CalcolaXprfV.
            Dim pm_0 As New G2dPunto(0, 0) : pm_0.y = ESG1_tirt_z(ti) : pm_0.x = Module1.CalcolaXprfV(pm_0.y)
            Dim pm_sig As G2dPunto = Nothing
            Dim pm_lib As G2dPunto = Nothing

            ' Both points start on a horizontal line from the anchor: pm_sig lies at
            ' ESG1_tirt_Llib(ti), and pm_lib lies at that length plus ESG1_tirt_Lsig(ti).
            pm_lib = pm_0.Traslato(ESG1_tirt_Llib(ti) + ESG1_tirt_Lsig(ti), 0)
            pm_sig = pm_0.Traslato(ESG1_tirt_Llib(ti), 0)

            Dim vb1 As New G2dVettore(pm_0, pm_lib)
            ' Inclination is stored in degrees and converted to radians with a negative sign
            ' before rotating, e.g. 15 degrees gives a rotation of about -0.2618 rad.
            vb1.Ruota(-ESG1_tirt_incl(ti) * Pi / 180.0#)
            pm_lib = pm_0.Traslato(vb1)

            Dim vb2 As New G2dVettore(pm_0, pm_sig)
            vb2.Ruota(-ESG1_tirt_incl(ti) * Pi / 180.0#)
            pm_sig = pm_0.Traslato(vb2)

            Dim ris_verifica_t_acciaio As Double, ris_verifica_t_bulbo As Double
            Dim col_vt As Color
            Dim ris_t_acciaio As RisultatoVerificaMuro, ris_t_bulbo As RisultatoVerificaMuro

            ' Each call returns the outcome of one check and writes that check's safety factor
            ' into its last argument.
            ris_t_acciaio = RisultatiPerCaso(TipoVerificaMuro.TiranteAcciaio, ccas, ti, ris_verifica_t_acciaio)
            ris_t_bulbo = RisultatiPerCaso(TipoVerificaMuro.TiranteBulbo, ccas, ti, ris_verifica_t_bulbo)
            ' The displayed factor is the smaller of the two available factors, e.g. bulb 1.8 and
            ' steel 2.3 give 1.8. It is one factor alone when only that check has an outcome, and
            ' it stays 1.0 when neither does.
            Dim ris_verifica As Double = 1.0#
            If ris_t_bulbo <> RisultatoVerificaMuro.Nessuno Then
                If ris_t_acciaio <> RisultatoVerificaMuro.Nessuno Then
                    ris_verifica = Min(ris_verifica_t_bulbo, ris_verifica_t_acciaio)
                Else
                    ris_verifica = ris_verifica_t_bulbo
                End If
            Else
                If ris_t_acciaio <> RisultatoVerificaMuro.Nessuno Then
                    ris_verifica = ris_verifica_t_acciaio
                Else
                    ris_verifica = 1.0#
                End If
            End If

            ' A single outcome is needed to pick the title text and color below.
            Dim ris As RisultatoVerificaMuro = CombinaTipoRisultati(ris_t_acciaio, ris_t_bulbo)

            Dim txt_pm As String = String.Empty
            ' The third argument makes the comparison ignore case, so "EN" or "En" also select
            ' English.
            If String.Compare(lc, "en", True) = 0 Then
                txt_pm = "- effective length (grout bond)   [cm] = " & Round(RIS_Tir_lef(ti, ccas)).ToString & vbCrLf
                ' Both warnings use the same values as the later color override, so the warning
                ' text and the orange color appear together.
                If RIS_def_Ori(FEM_pTir(ti), ccas) > soglia_visualizzazione_colore_verde Then
                    txt_pm += "Tieback OVERSIZED!" & vbCrLf
                End If
                ' A negative RIS_Tir_nor marks the tieback as compressed.
                If RIS_Tir_nor(ti, ccas) < 0 Then
                    txt_pm += "Tieback IN COMPRESSION!(check the model of the soil)" & vbCrLf
                End If
            Else
                txt_pm = "- lung. effettiva (bulbo)   [cm] = " & Round(RIS_Tir_lef(ti, ccas)).ToString & vbCrLf
                If RIS_def_Ori(FEM_pTir(ti), ccas) > soglia_visualizzazione_colore_verde Then
                    txt_pm += "Tirante SOVRADIMENSIONATO!" & vbCrLf
                End If
                If RIS_Tir_nor(ti, ccas) < 0 Then
                    txt_pm += "Tirante COMPRESSO!(controllare modello terreno)" & vbCrLf
                End If
            End If

            Dim ten_max As Double = 0
            ' Steel stress limit: the EC value when NOR_nor is NormativaUsata.EC, the NTC value
            ' for any other setting.
            If NOR_nor = NormativaUsata.EC Then
                ten_max = MAT1_EC_tirt_Tmax_usato
            Else
                ten_max = MAT1_NTC_tirt_Tmax_usato
            End If

            ' When v_mod is set, a per-module block precedes the per-tieback block. Per-module
            ' value = per-tieback value * ESG1_intmod_val / ESG1_tirt_dst_T(ti), e.g. 10000 * 100
            ' / 250 = 4000. RIS_Tir_nor is used as is there, so the per-tieback applied tension
            ' multiplies it by dst_T / intmod_val.
            If v_mod Then
                If String.Compare(lc, "en", True) = 0 Then
                    txt_pm = txt_pm & "----------------------------------------------------" & vbCrLf & _
                                      ">> Values refer to a single module: " & vbCrLf & _
                                      "- pullout resistance (grout bond) [daN] = " & Round(RIS_Tir_tma(ti, ccas) * ESG1_intmod_val / ESG1_tirt_dst_T(ti)).ToString & _
                                      vbCrLf & _
                                      "- allowable tension  (steel)[daN] = " & Round(ESG1_tirt_Area(ti) * ten_max * ESG1_intmod_val / ESG1_tirt_dst_T(ti)).ToString & _
                                      vbCrLf & _
                                      "- applied tension     (tieback) [daN] = " & Round(RIS_Tir_nor(ti, ccas)).ToString & _
                                      vbCrLf & _
                                      "----------------------------------------------------" & vbCrLf & _
                                      ">> Values refer to a single Tieback: " & vbCrLf & _
                                      "- pullout resistance (grout bond)  [daN] = " & Round(RIS_Tir_tma(ti, ccas)).ToString & vbCrLf & _
                                      "- allowable tension  (steel)[daN] = " & Round(ESG1_tirt_Area(ti) * ten_max).ToString & vbCrLf & _
                                      "- applied tension     (tieback) [daN] = " & Round(RIS_Tir_nor(ti, ccas) * ESG1_tirt_dst_T(ti) / ESG1_intmod_val).ToString
                Else
                    txt_pm = txt_pm & "----------------------------------------------------" & vbCrLf & _
                                      ">> Valori riferiti a modulo di calcolo: " & vbCrLf & _
                                      "- tiro limite (bulbo)  [daN] = " & Round(RIS_Tir_tma(ti, ccas) * ESG1_intmod_val / ESG1_tirt_dst_T(ti)).ToString & _
                                      vbCrLf & _
                                      "- tiro limite (acciaio)[daN] = " & Round(ESG1_tirt_Area(ti) * ten_max * ESG1_intmod_val / ESG1_tirt_dst_T(ti)).ToString & _
                                      vbCrLf & _
                                      "- tiro applicato      (tirante) [daN] = " & Round(RIS_Tir_nor(ti, ccas)).ToString & _
                                      vbCrLf & _
                                      "----------------------------------------------------" & vbCrLf & _
                                      ">> Valori riferiti al singolo Tirante: " & vbCrLf & _
                                      "- tiro limite (bulbo)  [daN] = " & Round(RIS_Tir_tma(ti, ccas)).ToString & vbCrLf & _
                                      "- tiro limite (acciaio)[daN] = " & Round(ESG1_tirt_Area(ti) * ten_max).ToString & vbCrLf & _
                                      "- tiro applicato      (tirante) [daN] = " & Round(RIS_Tir_nor(ti, ccas) * ESG1_tirt_dst_T(ti) / ESG1_intmod_val).ToString
                End If
            Else
                ' Without v_mod only the per-tieback block is shown. Its applied tension is still
                ' converted from RIS_Tir_nor with dst_T / intmod_val.
                If String.Compare(lc, "en", True) = 0 Then
                    txt_pm = txt_pm & "----------------------------------------------------" & vbCrLf & _
                                      ">> Values refer to a single Tieback: " & vbCrLf & _
                                      "- pullout resistance (grout bond)  [daN] = " & Round(RIS_Tir_tma(ti, ccas)).ToString & vbCrLf & _
                                      "- allowable tension  (steel)[daN] = " & Round(ESG1_tirt_Area(ti) * ten_max).ToString & vbCrLf & _
                                      "- applied tension     (tieback) [daN] = " & Round(RIS_Tir_nor(ti, ccas) * ESG1_tirt_dst_T(ti) / ESG1_intmod_val).ToString
                Else
                    txt_pm = txt_pm & "----------------------------------------------------" & vbCrLf & _
                                      ">> Valori riferiti al singolo Tirante: " & vbCrLf & _
                                      "- tiro limite (bulbo)  [daN] = " & Round(RIS_Tir_tma(ti, ccas)).ToString & vbCrLf & _
                                      "- tiro limite (acciaio)[daN] = " & Round(ESG1_tirt_Area(ti) * ten_max).ToString & vbCrLf & _
                                      "- tiro applicato      (tirante) [daN] = " & Round(RIS_Tir_nor(ti, ccas) * ESG1_tirt_dst_T(ti) / ESG1_intmod_val).ToString
                End If
            End If
            ' Detail box style: text height 0.5, thin black solid border, WhiteSmoke background.
            ' It is added to dis.Stili on every iteration, and the box refers to it by its Indice.
            Dim sti_txt As New CadStileTesto
            sti_txt = dis.Stili.AggiungiStileTesto(0.5, "Arial", True)
            sti_txt.UsaSfondo = True
            sti_txt.UsaBordo = True
            sti_txt.TrattoBordo.Spessore = 0.01
            sti_txt.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
            sti_txt.RiempimentoBordo.Colore = Color.Black
            sti_txt.RiempimentoSfondo.Colore = Color.WhiteSmoke

            ' Title box style: text height 0.8 with a green border. Its background is solid light
            ' blue, or a vertical LightBlue-to-White linear gradient when tmp_dis_grad is set.
            Dim StilePiccolo As New CadStileTesto
            StilePiccolo = dis.Stili.AggiungiStileTesto(0.8, "Arial", True)
            StilePiccolo.UsaSfondo = True
            StilePiccolo.UsaBordo = True
            StilePiccolo.TrattoBordo.Spessore = 0.01
            StilePiccolo.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
            StilePiccolo.RiempimentoBordo.Colore = Color.Green
            If tmp_dis_grad = False Then
                StilePiccolo.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
                StilePiccolo.RiempimentoSfondo.Colore = Color.LightBlue
            Else
                StilePiccolo.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.SfumaturaLineare
                StilePiccolo.RiempimentoSfondo.GradLinColore0 = Color.LightBlue
                StilePiccolo.RiempimentoSfondo.GradLinColore1 = Color.White
                StilePiccolo.RiempimentoSfondo.GradLinAngolo = 90.0!
            End If

            Dim txt_str As String = " "
            ' Title text and base color follow the combined outcome. The tieback number is shown
            ' 1-based, and fs uses two decimals, e.g. "Tieback 2 (Failure: fs=0.87)". Any outcome
            ' other than the two listed shows the number alone in black.
            Select Case ris
                Case RisultatoVerificaMuro.Superata
                    If String.Compare(lc, "en", True) = 0 Then
                        txt_str = String.Format("Tieback {0} (Satisfactory: fs={1:N2})", ti + 1, ris_verifica)
                    Else
                        txt_str = String.Format("Tirante {0} (Verificato: fs={1:N2})", ti + 1, ris_verifica)
                    End If
                    col_vt = Color.Green
                Case RisultatoVerificaMuro.NonSuperata
                    If String.Compare(lc, "en", True) = 0 Then
                        txt_str = String.Format("Tieback {0} (Failure: fs={1:N2})", ti + 1, ris_verifica)
                    Else
                        txt_str = String.Format("Tirante {0} (Non Verificato: fs={1:N2})", ti + 1, ris_verifica)
                    End If
                    col_vt = Color.Red
                Case Else
                    If String.Compare(lc, "en", True) = 0 Then
                        txt_str = String.Format("Tieback {0}", ti + 1)
                    Else
                        txt_str = String.Format("Tirante {0}", ti + 1)
                    End If
                    col_vt = Color.Black
            End Select

            ' Orange replaces green or black, never red, when the tieback exceeds the display
            ' threshold or is compressed. The parentheses make the Or evaluate before the And.
            If ris <> RisultatoVerificaMuro.NonSuperata And (RIS_def_Ori(FEM_pTir(ti), ccas) > soglia_visualizzazione_colore_verde Or RIS_Tir_nor(ti, ccas) < 0) Then
                col_vt = Color.Orange
            End If

            ' Detail box height depends on the lines it holds: the per-module block adds 30 (68 vs
            ' 38), and the oversized warning adds 10 (48 vs 38, 78 vs 68). The vertical offsets
            ' grow by half of that amount, 19/24/34/39, so the two boxes keep their relative
            ' position.
            If v_mod Then
                If RIS_def_Ori(FEM_pTir(ti), ccas) > soglia_visualizzazione_colore_verde Then
                    dis.AggiungiCasellaTesto(pm_0.Traslato(-110, 39), 100, 15, txt_str, 0, New G2d.Allineamento, Cad.MCAdattamento.Adatta, G2d.MarginiRett.Uguali(2),, col_vt, StilePiccolo.Indice)
                    dis.AggiungiCasellaTesto(pm_0.Traslato(-110, -39), 100, 78, txt_pm, 0, New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Centrato), Cad.MCAdattamento.Adatta, G2d.MarginiRett.Uguali(2),, col_vt, sti_txt.Indice)
                Else
                    dis.AggiungiCasellaTesto(pm_0.Traslato(-110, 34), 100, 15, txt_str, 0, New G2d.Allineamento, Cad.MCAdattamento.Adatta, G2d.MarginiRett.Uguali(2),, col_vt, StilePiccolo.Indice)
                    dis.AggiungiCasellaTesto(pm_0.Traslato(-110, -34), 100, 68, txt_pm, 0, New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Centrato), Cad.MCAdattamento.Adatta, G2d.MarginiRett.Uguali(2),, col_vt, sti_txt.Indice)
                End If
            Else
                If RIS_def_Ori(FEM_pTir(ti), ccas) > soglia_visualizzazione_colore_verde Then
                    dis.AggiungiCasellaTesto(pm_0.Traslato(-110, 24), 100, 15, txt_str, 0, New G2d.Allineamento, Cad.MCAdattamento.Adatta, G2d.MarginiRett.Uguali(2),, col_vt, StilePiccolo.Indice)
                    dis.AggiungiCasellaTesto(pm_0.Traslato(-110, -24), 100, 48, txt_pm, 0, New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Centrato), Cad.MCAdattamento.Adatta, G2d.MarginiRett.Uguali(2),, col_vt, sti_txt.Indice)
                Else
                    dis.AggiungiCasellaTesto(pm_0.Traslato(-110, 19), 100, 15, txt_str, 0, New G2d.Allineamento, Cad.MCAdattamento.Adatta, G2d.MarginiRett.Uguali(2),, col_vt, StilePiccolo.Indice)
                    dis.AggiungiCasellaTesto(pm_0.Traslato(-110, -19), 100, 38, txt_pm, 0, New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Centrato), Cad.MCAdattamento.Adatta, G2d.MarginiRett.Uguali(2),, col_vt, sti_txt.Indice)
                End If
            End If
        Next
    End Sub


    '-------------------------------
    'grafica - disegni - sollecitazioni - pali
    '-------------------------------
    Public Sub DisegnaSollecitazioni_pal(ByVal dis As MideVan.ICadDisegno, ByVal ccas As Integer, ByVal lc As String)
        ' With piles switched off, nothing is added to `dis`.
        If ESG1_pali_si = False Then Exit Sub

        Dim p_0 As Integer = 0
        Dim p_ult As Integer = ESG1_pali_num - 1
        For p As Integer = p_0 To p_ult

            ' Forces are scaled by ESG1_pali_dst_P(p) / ESG1_intmod_val, the same conversion used
            ' for the per-tieback applied tension. RIS_Cp_pal_* arrays are indexed (case, pile),
            ' while RIS_Pal_* arrays are indexed (pile, case).
            Dim pN As Double = RIS_Pal_N(p, ccas) * ESG1_pali_dst_P(p) / ESG1_intmod_val
            Dim pQz As Double = -RIS_Cp_pal_N(ccas, p)
            Dim pT As Double = RIS_Pal_T(p, ccas) * ESG1_pali_dst_P(p) / ESG1_intmod_val
            Dim pM As Double = RIS_Pal_M(p, ccas) * ESG1_pali_dst_P(p) / ESG1_intmod_val

            Dim txt_pm As String = String.Empty
            txt_pm &= "- N [daN] = "
            ' Magnitudes are printed without sign and the sign becomes an arrow: non-negative N
            ' gets a downwards arrow (U+2193), negative N an upwards arrow, e.g. pN = -1234.6
            ' gives "1235 ↑".
            If pN >= 0 Then
                txt_pm &= System.Math.Round(pN).ToString & " " & Char.ConvertFromUtf32(&H2193)
            Else
                txt_pm &= System.Math.Round(-pN).ToString & " " & Char.ConvertFromUtf32(&H2191)
            End If

            ' The bracketed value is the negated RIS_Cp_pal_N, printed with the same arrow rule.
            txt_pm += " ("

            If pQz >= 0 Then
                txt_pm &= System.Math.Round(pQz).ToString & " " & Char.ConvertFromUtf32(&H2193)
            Else
                txt_pm &= System.Math.Round(-pQz).ToString & " " & Char.ConvertFromUtf32(&H2191)
            End If

            txt_pm += ")"

            txt_pm &= vbCrLf
            txt_pm &= "- T [daN] = "

            ' Non-negative T gets a leftwards arrow (U+2190); negative T gets a rightwards arrow
            ' (U+2192).
            If pT >= 0 Then
                txt_pm &= System.Math.Round(pT).ToString & " " & Char.ConvertFromUtf32(&H2190)
            Else
                txt_pm &= System.Math.Round(-pT).ToString & " " & Char.ConvertFromUtf32(&H2192)
            End If

            txt_pm &= vbCrLf
            txt_pm &= "- M [daN*cm] = "

            ' Non-negative M gets a clockwise open circle arrow (U+21BB); negative M gets the
            ' anticlockwise one (U+21BA).
            If pM >= 0 Then
                txt_pm &= System.Math.Round(pM).ToString & " " & Char.ConvertFromUtf32(&H21BB)
            Else
                txt_pm &= System.Math.Round(-pM).ToString & " " & Char.ConvertFromUtf32(&H21BA)
            End If

            txt_pm &= vbCrLf & " - - - - - - - - - " & vbCrLf

            ' These two-argument calls are converted to Boolean and decide which capacity lines
            ' are written. When all three are False, a single "not needed" line follows the
            ' separator.
            Dim resistenza_compressione As Boolean = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaCompressione, ccas)
            Dim resistenza_trazione As Boolean = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaTrazione, ccas)
            Dim resistenza_laterale As Boolean = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaLaterale, ccas)

            If resistenza_compressione = False AndAlso resistenza_trazione = False AndAlso resistenza_laterale = False Then
                If String.Compare(lc, "en", True) = 0 Then
                    txt_pm += "verification not needed"
                Else
                    txt_pm += "verifica non prevista"
                End If
            Else

                ' The compression block is written only when RIS_Cp_pal_N is at most zero, and the
                ' tension block only when it is positive. A pile therefore shows at most one of
                ' the two, and a value of exactly zero counts as compression.
                If resistenza_compressione AndAlso RIS_Cp_pal_N(ccas, p) <= 0 Then
                    txt_pm &= "- Qtc [daN] = " & Round(RIS_Cp_pal_Qc(ccas, p)).ToString
                    ' The compression safety factor line is left out when ParIndiceStringa(3) of
                    ' the first global parameter set equals 1. The tension and lateral factors are
                    ' always written.
                    If g_dp.ParGlo(0).ParIndiceStringa(3) <> 1 Then
                        txt_pm &= vbCrLf
                        If String.Compare(lc, "en", True) = 0 Then
                            txt_pm &= "      - sf = " & Round(RIS_Cp_pal_Fsc(ccas, p), 2).ToString
                        Else
                            txt_pm &= "      - fs = " & Round(RIS_Cp_pal_Fsc(ccas, p), 2).ToString
                        End If
                    End If
                    ' The line break is added only when the lateral block follows, so the text
                    ' never ends with an empty line.
                    If resistenza_laterale Then txt_pm &= vbCrLf
                End If

                If resistenza_trazione AndAlso RIS_Cp_pal_N(ccas, p) > 0 Then
                    txt_pm &= "- Qtt [daN] = " & Round(RIS_Cp_pal_Qt(ccas, p)).ToString & vbCrLf
                    If String.Compare(lc, "en", True) = 0 Then
                        txt_pm &= "      - sf = " & Round(RIS_Cp_pal_Fst(ccas, p), 2).ToString
                    Else
                        txt_pm &= "      - fs = " & Round(RIS_Cp_pal_Fst(ccas, p), 2).ToString
                    End If
                    If resistenza_laterale Then txt_pm &= vbCrLf
                End If

                If resistenza_laterale Then
                    txt_pm &= "- Rtr [daN] = " & Round(RIS_Cp_pal_Tr(ccas, p)).ToString & vbCrLf
                    If String.Compare(lc, "en", True) = 0 Then
                        txt_pm &= "      - sf = " & Round(RIS_Cp_pal_Fstr(ccas, p), 2).ToString
                    Else
                        txt_pm &= "      - fs = " & Round(RIS_Cp_pal_Fstr(ccas, p), 2).ToString
                    End If
                End If

            End If

            ' Same two styles as for tiebacks, except the title background uses fixed ARGB colors
            ' in place of light blue.
            Dim sti_txt As New CadStileTesto
            sti_txt = dis.Stili.AggiungiStileTesto(0.5, "Arial", True)
            sti_txt.UsaSfondo = True
            sti_txt.UsaBordo = True
            sti_txt.TrattoBordo.Spessore = 0.01
            sti_txt.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
            sti_txt.RiempimentoBordo.Colore = Color.Black
            sti_txt.RiempimentoSfondo.Colore = Color.WhiteSmoke

            Dim StilePiccolo As New CadStileTesto
            StilePiccolo = dis.Stili.AggiungiStileTesto(0.8, "Arial", True)
            StilePiccolo.UsaSfondo = True
            StilePiccolo.UsaBordo = True
            StilePiccolo.TrattoBordo.Spessore = 0.01
            StilePiccolo.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Solido
            StilePiccolo.RiempimentoBordo.Colore = Color.Green
            If tmp_dis_grad = False Then
                StilePiccolo.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Solido
                StilePiccolo.RiempimentoSfondo.Colore = Color.FromArgb(255, 255, 242, 230)
            Else
                StilePiccolo.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.SfumaturaLineare
                StilePiccolo.RiempimentoSfondo.GradLinColore0 = Color.FromArgb(255, 255, 224, 192)
                StilePiccolo.RiempimentoSfondo.GradLinColore1 = Color.White
                StilePiccolo.RiempimentoSfondo.GradLinAngolo = 90.0!
            End If

            Dim ris_verifica_c As Double, ris_verifica_t As Double, ris_verifica_s As Double

            ' These overloads return each check's outcome for this pile and write its factor into
            ' the last argument. Only the outcomes are used here.
            Dim ris_c As RisultatoVerificaMuro = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaCompressione, ccas, p, ris_verifica_c)
            Dim ris_t As RisultatoVerificaMuro = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaTrazione, ccas, p, ris_verifica_t)
            Dim ris_s As RisultatoVerificaMuro = RisultatiPerCaso(TipoVerificaMuro.PaloResistenzaLaterale, ccas, p, ris_verifica_s)

            ' The three outcomes are merged pairwise: compression with tension, then that result
            ' with lateral.
            Dim ris As RisultatoVerificaMuro = CombinaTipoRisultati(ris_c, ris_t)
            ris = CombinaTipoRisultati(ris, ris_s)

            ' Title is the prefix chosen by Module1_mur.lin_txt_ from `lc`, followed by the
            ' 1-based pile number.
            Dim txt_str As String = Module1_mur.lin_txt_("Palo ", "Pile ", lc) & (p + 1).ToString

            Dim col_vt As Color
            ' Unlike tiebacks, piles have no orange override; only the combined outcome decides
            ' the color.
            Select Case ris
                Case RisultatoVerificaMuro.Superata
                    col_vt = Color.Green
                Case RisultatoVerificaMuro.NonSuperata
                    col_vt = Color.Red
                Case Else
                    col_vt = Color.Black
            End Select

            ' Anchor is the node FEM_pPal(p), taken from columns 0 and 1 of f2d.fem_nod.
            Dim pMezzoriaPal As New G2dPunto(f2d.fem_nod(FEM_pPal(p), 0), f2d.fem_nod(FEM_pPal(p), 1))

            ' Both pile boxes are 60 wide, with fixed offsets and heights. The detail box keeps
            ' height 31 whatever lines it holds, and the MCAdattamento.Adatta mode is passed for
            ' fitting the text.
            dis.AggiungiCasellaTesto(pMezzoriaPal.Traslato(-30, 35), 60, 15, txt_str, 0, New G2d.Allineamento, Cad.MCAdattamento.Adatta, G2d.MarginiRett.Uguali(2),, col_vt, StilePiccolo.Indice)
            dis.AggiungiCasellaTesto(pMezzoriaPal.Traslato(-30, 4), 60, 31, txt_pm, 0, New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Centrato), Cad.MCAdattamento.Adatta, G2d.MarginiRett.Uguali(2),, col_vt, sti_txt.Indice)

        Next
    End Sub

End Module
End Namespace

' Builds a per-layer summary of CPT results and copies it to the clipboard as CSV, and prints a
' per-layer page for the current test type. CopiaInAppuntiCPTMedia reads the shared gs_ readings
' and maps each reading to a layer with StratoQuota. For each property column it averages, per
' layer, the values from the correlation chosen for that layer, and it writes the results into a
' string matrix passed to MideVan.AppAppunti.CSVCopia2. The accumulators sz and nstz are shared by
' all the columns and are cleared after each one. The PrintPage handler picks a drawing routine
' from gs_punpro.
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Partial Public Class Risultati_utente_media
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The designer-built controls must exist before their fonts can be rescaled, so
    ''' InitializeComponent runs first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

#Region "Copia in appunti"


    ''' <summary>
    ''' Fills a table with row 0 as the title, row 1 as the column headers and one row per layer
    ''' after that. It accumulates a sum and a count per layer for each of the nine property columns
    ''' in turn, then writes sum / count as text, so each cell is the mean of the values that
    ''' qualified for that layer.
    ''' </summary>
    Private Sub CopiaInAppuntiCPTMedia()
        ' kriscz only receives the second result of CalcQcQuota, and this method never reads it.
        Dim kriscz As Double
        Dim i As Integer
        Dim mris(,) As String
        Dim NCOLO As Integer
        Dim NRIG As Integer
        Dim nstz() As Integer
        Dim numord As Integer
        Dim istr() As Integer
        Dim sz() As Double
        Dim tmps() As Double


        ' These arrays have one more slot than the count passed, since VB array bounds are upper
        ' indices. sz and nstz are indexed by layer and istr by reading.
        tmps = New Double(gs_numris) {}
        sz = New Double(gs_nrostr) {}

        nstz = New Integer(gs_nrostr) {}
        istr = New Integer(gs_numris) {}

        ' appogg is only the one-cell table used for the early exit below.
        Dim appogg(,) As String

        ' With no readings there is nothing to average, so a single-cell message is copied in
        ' place of the table and the method returns before any per-reading array is read.
        If gs_numris = 0 Then
            ReDim appogg(0, 0)
            appogg(0, 0) = "Calcoli non eseguiti."
            MideVan.AppAppunti.CSVCopia2(appogg)
            Exit Sub
        End If

        ' The row count comes from the number of layers, not the number of readings. The layer
        ' rows occupy indices 2 to gs_nrostr + 1.
        NRIG = gs_nrostr + 2
        ' There is one label column plus nine property columns (qc, Dr, Fi, E, G, Su, M, OCR, k0),
        ' at indices 0 to 9.
        NCOLO = 6 + 4
        ReDim mris(NRIG - 1, NCOLO - 1)
        mris(0, 0) = "Risultati per la prova C.P.T."
        ' The rest of the title row is set to empty strings so those cells hold text rather than
        ' Nothing when the matrix is copied.
        For i = 1 To NCOLO - 1
            mris(0, i) = ""
        Next i
        mris(1, 0) = "N. strato"
        ' Layer labels are 1-based for display, so layer index 0 appears as "Strato 1" in row 2.
        For i = 0 To gs_nrostr - 1
            mris(i + 2, 0) = "Strato " & (i + 1)
        Next i
        '********************* medie per strato

        For i = 0 To gs_numris - 1
            ' istr(i) is the layer index of reading i. It picks both the accumulator slot and
            ' that layer's chosen correlation below.
            istr(i) = StratoQuota(gs_risz(i))
            ' tmps(i) is handed to CalcQcQuota and then summed per layer below as the qc of
            ' reading i.
            CalcQcQuota(gs_risz(i), tmps(i), kriscz)
        Next i
        ' Every reading counts toward qc, so nstz ends up as the number of readings in each layer,
        ' even when a reading's qc is zero.
        For i = 0 To gs_numris - 1
            sz(istr(i)) = sz(istr(i)) + tmps(i)
            nstz(istr(i)) = nstz(istr(i)) + 1
        Next i

        'qc
        mris(1, 1) = "qc medio" & umis_tens_scritta
        For i = 0 To gs_nrostr - 1
            If sz(i) <> 0 Or nstz(i) <> 0 Then
                ' Only the qc mean is multiplied by umis_tens_moltMPa; the other columns are
                ' averaged as stored. For example, qc values 4 and 6 in one layer with a factor of
                ' 1 give 10 * 1 / 2, shown as "5.00".
                mris(i + 2, 1) = String.Format("{0:N2}", (sz(i)) * umis_tens_moltMPa / nstz(i))
            Else
                ' A layer with no readings gets the number 0, which VB converts to the text "0" in
                ' the string matrix.
                mris(i + 2, 1) = 0
            End If
            ' This reset is required because the next column reuses the same accumulators; without
            ' it Dr would start from the qc sums.
            sz(i) = 0 : nstz(i) = 0
        Next i

        'dr
        numord = 2
        mris(1, numord) = "Dr [%]"
        ' The correlation is picked per layer through gs_cpt_dr(istr(i)), but the value is read
        ' per reading through index i.
        For i = 0 To gs_numris - 1

            Select Case gs_cpt_dr(istr(i))
                Case DrCorrelCPT.baldi
                    ' A reading counts only when the chosen correlation's flag is set and its
                    ' value is above zero. Zero or negative results add nothing and leave the
                    ' count unchanged, so they do not pull the mean down.
                    If gs_cpt_dr_baldi And gs_riscpt_dr_baldi(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_dr_baldi(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        ' Adding zero without touching nstz keeps this reading out of both the sum
                        ' and the divisor.
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case DrCorrelCPT.harman
                    If gs_cpt_dr_harman And gs_riscpt_dr_harman(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_dr_harman(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case DrCorrelCPT.jamiol
                    If gs_cpt_dr_jamiol And gs_riscpt_dr_jamiol(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_dr_jamiol(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case DrCorrelCPT.lancellotta
                    If gs_cpt_dr_lancel And gs_riscpt_dr_lancel(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_dr_lancel(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                ' When a layer has no correlation chosen, none of its readings count, so the layer
                ' shows 0 in this column.
                Case DrCorrelCPT.nessun
                    sz(istr(i)) = sz(istr(i)) + 0
                Case DrCorrelCPT.schmertmann
                    If gs_cpt_dr_schmer And gs_riscpt_dr_schmer(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_dr_schmer(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
            End Select
        Next i
        ' Example: Dr values 40, 0 and 60 in one layer give sz = 100 and nstz = 2, because the
        ' zero is skipped, so the cell shows "50".
        For i = 0 To gs_nrostr - 1
            If sz(i) <> 0 Or nstz(i) <> 0 Then
                mris(i + 2, numord) = String.Format("{0:N0}", sz(i) / nstz(i))
            Else
                mris(i + 2, numord) = 0
            End If
            sz(i) = 0 : nstz(i) = 0
        Next i

        'fi
        numord = 3
        mris(1, numord) = "Fi [gradi]"
        For i = 0 To gs_numris - 1

            ' There is no Case Else, so a value of gs_cpt_fi that is not listed here contributes
            ' nothing for that layer, in the same way as nessun.
            Select Case gs_cpt_fi(istr(i))
                Case FiCorrelCPT.caquot
                    If gs_cpt_fi_caquot And gs_riscpt_fi_caquot(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_fi_caquot(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case FiCorrelCPT.debeer
                    If gs_cpt_fi_debeer And gs_riscpt_fi_debeer(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_fi_debeer(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case FiCorrelCPT.durmitc
                    If gs_cpt_fi_durmit And gs_riscpt_fi_durmit(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_fi_durmit(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case FiCorrelCPT.kleven
                    If gs_cpt_fi_kleven And gs_riscpt_fi_kleven(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_fi_kleven(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case FiCorrelCPT.koppeyan
                    If gs_cpt_fi_koppej And gs_riscpt_fi_koppej(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_fi_koppej(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case FiCorrelCPT.nessun
                    sz(istr(i)) = sz(istr(i)) + 0
                Case FiCorrelCPT.robcam
                    If gs_cpt_fi_robcam And gs_riscpt_fi_robcam(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_fi_robcam(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case FiCorrelCPT.schmer
                    If gs_cpt_fi_schmert And gs_riscpt_fi_schmert(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_fi_schmert(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
            End Select
        Next i
        ' Fi is formatted with no decimals. As with the other columns, the N format follows the
        ' current culture's separators.
        For i = 0 To gs_nrostr - 1
            If sz(i) <> 0 Or nstz(i) <> 0 Then
                mris(i + 2, numord) = String.Format("{0:N0}", sz(i) / nstz(i))
            Else
                mris(i + 2, numord) = 0
            End If
            sz(i) = 0 : nstz(i) = 0
        Next i

        'moduli
        numord = 4
        mris(1, numord) = "E " & umis_tens_scritta
        For i = 0 To gs_numris - 1

            ' Each column follows the same rule: the layer's chosen correlation, then its enable
            ' flag, then a positive value, then accumulation into the slot for that reading's
            ' layer.
            Select Case gs_cpt_e(istr(i))
                Case ECorrelCPT.jamiol
                    If gs_cpt_E_jamiol And gs_riscpt_Emin_jamiol(i) > 0 Then
                        ' This correlation gives a range, so the reading adds the midpoint of min
                        ' and max. For example, Emin 10 and Emax 20 add 15. Only the minimum is
                        ' tested against zero.
                        sz(istr(i)) = sz(istr(i)) + (gs_riscpt_Emin_jamiol(i) + gs_riscpt_Emax_jamiol(i)) / 2
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case ECorrelCPT.nessun
                    sz(istr(i)) = sz(istr(i)) + 0
                Case ECorrelCPT.schmer
                    If gs_cpt_E_schmert And gs_riscpt_E_schmert(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_E_schmert(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case ECorrelCPT.debeer
                    If gs_cpt_E_debeer And gs_riscpt_E_debeer(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_E_debeer(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case ECorrelCPT.bowles
                    ' The same midpoint rule applies here, again gated only on the minimum being
                    ' positive.
                    If gs_cpt_E_bowles And gs_riscpt_Emin_bowles(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + (gs_riscpt_Emin_bowles(i) + gs_riscpt_Emax_bowles(i)) / 2
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
            End Select
        Next i
        For i = 0 To gs_nrostr - 1
            If sz(i) <> 0 Or nstz(i) <> 0 Then
                ' The E column shows two decimals and, unlike qc, is not multiplied by
                ' umis_tens_moltMPa.
                mris(i + 2, numord) = String.Format("{0:N2}", sz(i) / nstz(i))
            Else
                mris(i + 2, numord) = 0
            End If
            sz(i) = 0 : nstz(i) = 0
        Next i


        'G0
        numord = 5
        mris(1, numord) = "G " & umis_tens_scritta
        For i = 0 To gs_numris - 1

            ' The G column uses the same per-layer selection. Layers set to nessun, or to a value
            ' not listed here, end up with 0.
            Select Case gs_cpt_g(istr(i))
                Case GCorrelCPT.imatom
                    If gs_cpt_G_imatom And gs_riscpt_G_imatom(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_G_imatom(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case GCorrelCPT.nessun
                    sz(istr(i)) = sz(istr(i)) + 0
                Case GCorrelCPT.mayrix
                    If gs_cpt_G_mayrix And gs_riscpt_G_mayrix(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_G_mayrix(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
            End Select
        Next i
        For i = 0 To gs_nrostr - 1
            If sz(i) <> 0 Or nstz(i) <> 0 Then
                mris(i + 2, numord) = String.Format("{0:N0}", sz(i) / nstz(i))
            Else
                mris(i + 2, numord) = 0
            End If
            sz(i) = 0 : nstz(i) = 0
        Next i

        'su
        numord = 6
        mris(1, numord) = "Su " & umis_tens_scritta
        For i = 0 To gs_numris - 1

            ' levbal and racagi add the midpoint of their min/max pair, while lumeid adds its
            ' single value.
            Select Case gs_cpt_su(istr(i))
                Case SuCorrelCPT.levbal
                    If gs_cpt_Su_levbal And gs_riscpt_Sumin_levbal(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + (gs_riscpt_Sumin_levbal(i) + gs_riscpt_Sumax_levbal(i)) / 2
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case SuCorrelCPT.nessun
                    sz(istr(i)) = sz(istr(i)) + 0
                Case SuCorrelCPT.racagi
                    If gs_cpt_su_agi77 And gs_riscpt_Sumin_agi77(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + (gs_riscpt_Sumin_agi77(i) + gs_riscpt_Sumax_agi77(i)) / 2
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case SuCorrelCPT.lumeid
                    If gs_cpt_su_lumeid And gs_riscpt_Su_lumeid(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_Su_lumeid(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
            End Select
        Next i
        For i = 0 To gs_nrostr - 1
            If sz(i) <> 0 Or nstz(i) <> 0 Then
                ' Su uses three decimals, the finest of any column. For example, midpoints 0.05
                ' and 0.07 average to "0.060".
                mris(i + 2, numord) = String.Format("{0:N3}", sz(i) / nstz(i))
            Else
                mris(i + 2, numord) = 0
            End If
            sz(i) = 0 : nstz(i) = 0
        Next i

        'M
        numord = 7
        mris(1, numord) = "M " & umis_tens_scritta
        For i = 0 To gs_numris - 1

            ' The M column accepts only lumchr and mitgar. Every other choice leaves the layer's
            ' count at zero.
            Select Case gs_cpt_m(istr(i))
                Case MCorrelCPT.lumchr
                    If gs_cpt_M_lumnchri And gs_riscpt_M_lumnchri(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_M_lumnchri(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case MCorrelCPT.mitgar
                    If gs_cpt_M_mitgard And gs_riscpt_M_mitgard(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_M_mitgard(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case MCorrelCPT.nessun
                    sz(istr(i)) = sz(istr(i)) + 0
            End Select
        Next i
        For i = 0 To gs_nrostr - 1
            If sz(i) <> 0 Or nstz(i) <> 0 Then
                mris(i + 2, numord) = String.Format("{0:N0}", sz(i) / nstz(i))
            Else
                mris(i + 2, numord) = 0
            End If
            sz(i) = 0 : nstz(i) = 0
        Next i

        '****popolo dati ocr, k0
        numord = 8
        mris(1, numord) = "OCR" & " [-]"
        For i = 0 To gs_numris - 1

            ' OCR and k0 follow the same rule for the last two columns.
            Select Case gs_cpt_ocr(istr(i))
                Case OCRCorrelCPT.mayhol
                    If gs_cpt_ocr_mayhol And gs_riscpt_ocr_mayhol(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_ocr_mayhol(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case OCRCorrelCPT.nessun
                    sz(istr(i)) = sz(istr(i)) + 0
                Case OCRCorrelCPT.sully
                    If gs_cpt_ocr_sully And gs_riscpt_ocr_sully(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_ocr_sully(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
            End Select
        Next i
        For i = 0 To gs_nrostr - 1
            If sz(i) <> 0 Or nstz(i) <> 0 Then
                mris(i + 2, numord) = String.Format("{0:N2}", sz(i) / nstz(i))
            Else
                mris(i + 2, numord) = 0
            End If
            sz(i) = 0 : nstz(i) = 0
        Next i


        ' numord 9 is the last column allowed by NCOLO - 1.
        numord = 9
        mris(1, numord) = "k0" & " [-]"
        For i = 0 To gs_numris - 1

            Select Case gs_cpt_k0(istr(i))
                Case KoCorrelCPT.kulmay
                    If gs_cpt_k0_kulmay And gs_riscpt_k0_kulmay(i) > 0 Then
                        sz(istr(i)) = sz(istr(i)) + gs_riscpt_k0_kulmay(i)
                        nstz(istr(i)) = nstz(istr(i)) + 1
                    Else
                        sz(istr(i)) = sz(istr(i)) + 0
                    End If
                Case KoCorrelCPT.nessun
                    sz(istr(i)) = sz(istr(i)) + 0
            End Select
        Next i
        ' The last reset leaves sz and nstz zeroed, although nothing reads them after this loop.
        For i = 0 To gs_nrostr - 1
            If sz(i) <> 0 Or nstz(i) <> 0 Then
                mris(i + 2, numord) = String.Format("{0:N2}", sz(i) / nstz(i))
            Else
                mris(i + 2, numord) = 0
            End If
            sz(i) = 0 : nstz(i) = 0
        Next i

        ' The whole matrix is copied.
        MideVan.AppAppunti.CSVCopia2(mris)

    End Sub
#End Region


    ''' <summary>
    ''' Prints a single page, since HasMorePages is left at its default of False. The drawing is
    ''' fitted to the page's margin rectangle.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics, MyRectangle As Rectangle = e.MarginBounds

        ' The drawing routine is chosen from the current test type. For any other value of
        ' gs_punpro nothing is drawn, and the page comes out blank.
        If gs_punpro = TipoProva.spt Then
            DisegnaSptUtenteMediaStrato(e.Graphics, MyRectangle)
        ElseIf gs_punpro = TipoProva.cpt Then
            DisegnaCptUtenteMediaStrato(e.Graphics, MyRectangle)
        ElseIf gs_punpro = TipoProva.dp Then
            DisegnaDpUtenteMediaStrato(e.Graphics, MyRectangle)
        End If
    End Sub
End Class

' Draws the table of per-stratum average results for the D.P. test onto a caller-supplied
' Graphics, inside a given rectangle. The layout has a gradient title band, a coloured header row
' of ten cells, and one row per stratum beneath each header cell. The method first maps every
' reading to its stratum and works out its Ndp. It then handles the Ndp column and each
' correlation column in turn, filling two per-stratum accumulators (a sum and a count) and then
' drawing and clearing them before the next column starts. All inputs come from shared gs_
' variables and g_dp. When there are no results, only the headers and a message are drawn.
Partial Public Class Risultati_utente_media
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renders the whole table inside rf. It relies on gs_numris readings and gs_nrostr strata, on
    ''' per-reading result arrays indexed by reading, and on per-stratum selection arrays that say
    ''' which correlation each stratum uses. Every pen, brush, font and StringFormat it creates is
    ''' disposed before it returns, on both exit paths. The Graphics object g belongs to the caller
    ''' and is left open.
    ''' </summary>
    Private Sub DisegnaDpUtenteMediaStrato(ByVal g As Graphics, ByVal rf As Rectangle)

        Dim brushntesto As Brush
        Dim altezzasezione As Integer
        Dim i As Integer

        Dim intercolonnestrato As Integer
        Dim interstrato As Integer
        Dim fontrigatestata As Font
        ' Per-stratum count of readings that contributed to the current column. VB's New
        ' Integer(n) {} has upper bound n, so there are gs_nrostr + 1 slots and any stratum index
        ' from 0 to gs_nrostr can be stored.
        Dim nf_ndp_quota As Integer() = New Integer(gs_nrostr) {}
        ' Ndp value for each reading, filled by CalcNdpQuota and then summed per stratum for the
        ' "Ndp medio" column.
        Dim s_ndp_quota As Double() = New Double(gs_numris) {}
        Dim penrighe As Pen, penrigheintestazione As Pen
        ' quota_ndp holds the stratum index of each reading and is the subscript into every
        ' per-stratum array below. dummy_num_nrs only receives the second output of CalcNdpQuota
        ' and is never read here.
        Dim quota_ndp() As Double, dummy_num_nrs() As Double
        Dim Recstratocorrente, recnrostrato, recprofmedio,
        recdrelativa, recfialtr, recdrelativaaltr, recMedulletto, recMeduvertoaltre, recmedcubimove, recmodedotcostcost, recedo,
        recmodimpdrent, recVsg, recColDr, recColFi, recColE, recColG, recColCu, recColM, recColEu, recColVs As Rectangle, strfCella As StringFormat
        ' Per-stratum running sum for the current column. Together with nf_ndp_quota it is reused
        ' by every column pass, which is why each drawing loop sets both back to zero as it goes.
        Dim s_num_term() As Double
        ' The bounds must cover every reading index 0 to gs_numris - 1 and every stratum index
        ' that StratoQuota can return. Otherwise the accumulation loops throw
        ' IndexOutOfRangeException.
        ReDim quota_ndp(gs_numris)
        ReDim dummy_num_nrs(gs_numris)
        ReDim s_num_term(gs_nrostr)
        'Determiniamo le grandezze dei rettangoli
        If gs_numris <= 0 Then
            ' With no results, only the title band, the header row and a message are drawn. The
            ' bands therefore take a third of the height each, and the margins and row height are
            ' zero.
            altezzasezione = CInt(rf.Height / 3)
            intercolonnestrato = 0
            interstrato = 0
        Else
            ' Fixed 100 px bands and 10 px margins, which leave the rest of the height for the
            ' stratum rows.
            altezzasezione = 100
            intercolonnestrato = CInt(altezzasezione / 10)
            ' Row height is the space left after the two 100 px header bands and three 10 px gaps,
            ' divided by gs_nrostr (at least 1) and floored. Example: rf.Height 830 and gs_nrostr 20
            ' give (830 - 200 - 30) / 20 = 30 px per row. The stratum loops then step by this
            ' height for gs_nrostr rows.
            interstrato = CInt(Math.Floor((rf.Height - (2 * altezzasezione) - (3 * intercolonnestrato)) / Math.Max(1, gs_nrostr)))
        End If
        'Setta penne
        brushntesto = New SolidBrush(Color.DarkBlue)
        penrigheintestazione = New Pen(Color.DarkBlue)
        'Definisce i vari rettangoli 
        recprofmedio = New Rectangle(CInt(rf.X + intercolonnestrato), CInt(rf.Y + intercolonnestrato), CInt(rf.Width - 2 * intercolonnestrato), altezzasezione)
        ' Header row layout: the stratum-number cell gets 1/14 of the title width and the Ndp cell
        ' 1/12. The remaining width, measured from the Ndp cell's right edge, is split into
        ' eighths for the correlation cells. Example: a width of 1400 gives 100 and 117 (CInt of
        ' 116.67), leaving 1183, so each eighth is CInt(147.875) = 148.
        recdrelativa = New Rectangle(recprofmedio.X, CInt(recprofmedio.Bottom + intercolonnestrato), CInt(recprofmedio.Width / 14), altezzasezione)
        recmodimpdrent = New Rectangle(recdrelativa.Right, recdrelativa.Top, _
                                       CInt(recprofmedio.Width / 12), altezzasezione)
        ' Seven cells use the same 1/8 formula and each starts at the previous cell's Right, so
        ' they sit edge to edge. The last cell (recVsg) is sized differently so that the row ends
        ' exactly at the title's right edge.
        recdrelativaaltr = New Rectangle(recmodimpdrent.Right, recdrelativa.Top, _
            CInt((recprofmedio.Right - recmodimpdrent.Right) / 8), altezzasezione)
        recMeduvertoaltre = New Rectangle(recdrelativaaltr.Right, recdrelativa.Top, _
            CInt(((recprofmedio.Right - recmodimpdrent.Right) / 8)), altezzasezione)

        recfialtr = New Rectangle(recMeduvertoaltre.Right, recdrelativa.Top, _
            CInt(((recprofmedio.Right - recmodimpdrent.Right) / 8)), altezzasezione)
        recMedulletto = New Rectangle(recfialtr.Right, recdrelativa.Top, _
                                      CInt((recprofmedio.Right - recmodimpdrent.Right) / 8), altezzasezione)
        recmedcubimove = New Rectangle(recMedulletto.Right, recdrelativa.Top, _
                                       CInt((recprofmedio.Right - recmodimpdrent.Right) / 8), altezzasezione)

        recmodedotcostcost = New Rectangle(recmedcubimove.Right, recdrelativa.Top, _
                                           CInt((recprofmedio.Right - recmodimpdrent.Right) / 8), altezzasezione)
        recedo = New Rectangle(recmodedotcostcost.Right, recdrelativa.Top, _
                               CInt(((recprofmedio.Right - recmodimpdrent.Right) / 8)), altezzasezione)
        ' The last cell takes whatever is left after the seven rounded eighths, so rounding errors
        ' end up here. In the 1400 example, 1183 - 7 × 148 leaves 147 px.
        recVsg = New Rectangle(recedo.Right, recdrelativa.Top, recprofmedio.Right - recedo.Right, altezzasezione)
        'Rettangoli delle colonne dei dati
        Recstratocorrente = New Rectangle(recdrelativa.X, recdrelativa.Bottom, _
                                          recdrelativa.Width, rf.Bottom - intercolonnestrato - recdrelativa.Bottom)

        ' Each data column has the X and width of the header cell above it and runs from that
        ' cell's bottom to rf.Bottom minus the margin. Its rows are then laid out by stepping
        ' interstrato from its Top.
        recnrostrato = New Rectangle(recmodimpdrent.X, recmodimpdrent.Bottom, _
            recmodimpdrent.Width, rf.Bottom - intercolonnestrato - recmodimpdrent.Bottom)
        ' The data columns pair with header cells by position, not by name. recColDr sits under
        ' recdrelativaaltr, whose label is "Densità relativa", and the next column sits under the
        ' cell labelled for the friction angle, and so on to the right.
        recColDr = New Rectangle(recdrelativaaltr.X, recdrelativaaltr.Bottom, _
            recdrelativaaltr.Width, rf.Bottom - intercolonnestrato - recdrelativaaltr.Bottom)
        recColFi = New Rectangle(recMeduvertoaltre.X, recMeduvertoaltre.Bottom, _
            recMeduvertoaltre.Width, rf.Bottom - intercolonnestrato - recMeduvertoaltre.Bottom)
        recColE = New Rectangle(recfialtr.X, recfialtr.Bottom, _
            recfialtr.Width, rf.Bottom - intercolonnestrato - recfialtr.Bottom)
        recColG = New Rectangle(recMedulletto.X, recMedulletto.Bottom, _
            recMedulletto.Width, rf.Bottom - intercolonnestrato - recMedulletto.Bottom)
        recColCu = New Rectangle(recmedcubimove.X, recmedcubimove.Bottom, _
            recmedcubimove.Width, rf.Bottom - intercolonnestrato - recmedcubimove.Bottom)
        recColM = New Rectangle(recmodedotcostcost.X, recmodedotcostcost.Bottom, _
            recmodedotcostcost.Width, rf.Bottom - intercolonnestrato - recmodedotcostcost.Bottom)
        recColEu = New Rectangle(recedo.X, recedo.Bottom, _
            recedo.Width, rf.Bottom - intercolonnestrato - recedo.Bottom)
        recColVs = New Rectangle(recVsg.X, recVsg.Bottom, _
                             recVsg.Width, rf.Bottom - intercolonnestrato - recVsg.Bottom)

        ' LineLimit draws only lines that fit completely in the layout rectangle, so text that
        ' doesn't fit is dropped rather than clipped halfway.
        strfCella = New StringFormat(StringFormatFlags.LineLimit)
        penrighe = New Pen(Color.Black, 1.0F)

        ' The gradient is spread over the title rectangle itself. The brush is disposed right
        ' after filling, and the variable is reused for the solid column brushes below.
        Dim bk As Brush = _
          New System.Drawing.Drawing2D.LinearGradientBrush(recprofmedio, _
          Color.FromArgb(255, 137, 172, 228), Color.White, _
          Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(bk, recprofmedio)
        bk.Dispose()

        ' Title font height is a third of the band height in pixels, which is about 33 px for the
        ' usual 100 px band.
        fontrigatestata = New System.Drawing.Font("Times new roman", recprofmedio.Height / 3, FontStyle.Regular, GraphicsUnit.Pixel)
        strfCella.Alignment = StringAlignment.Center
        strfCella.LineAlignment = StringAlignment.Center

        ' This one RectangleF is reassigned for every header cell, message and data cell that
        ' follows.
        Dim rectestotesr As New RectangleF(recprofmedio.X, recprofmedio.Y, recprofmedio.Width, recprofmedio.Height)
        g.DrawString("Risultati medi strato per strato per la prova D.P.", fontrigatestata, brushntesto, _
                   rectestotesr, strfCella)
        fontrigatestata.Dispose()

        g.DrawRectangle(penrighe, recprofmedio)
        ' Header cell font, one seventh of the band height: about 14.3 px for a 100 px band. It
        ' stays in use until the data font replaces it.
        fontrigatestata = New System.Drawing.Font("Times new roman", recprofmedio.Height / 7, FontStyle.Regular, GraphicsUnit.Pixel)
        penrighe.Dispose()
        penrighe = New Pen(Color.Black, 1.0F)

        ' The demo label uses LineAlignment Far, so it sits along the bottom edge of the title
        ' band under the centred title.
        If g_dp.DemoAttiva Then
            strfCella.Alignment = StringAlignment.Center
            strfCella.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", fontrigatestata, Brushes.Red, rectestotesr, strfCella)
        End If

        ' Centering is restored here because the demo branch may have changed LineAlignment, and
        ' every later cell is drawn with this same StringFormat.
        strfCella.Alignment = StringAlignment.Center
        strfCella.LineAlignment = StringAlignment.Center
        ' The first two header cells share this blue fill. Each later header colour is matched by
        ' the brush used for alternate-row shading in that column further down.
        bk = New SolidBrush(Color.FromArgb(255, 137, 172, 228))


        ' The stratum-number header and the Ndp header are filled, labelled and outlined in the
        ' same order as all later cells: fill, then text, then border. This keeps the border on
        ' top.
        rectestotesr = New RectangleF(recdrelativa.X, recdrelativa.Y, recdrelativa.Width, recdrelativa.Height)
        g.FillRectangle(bk, rectestotesr)
        g.DrawString("Numero strato", fontrigatestata, brushntesto, _
                   rectestotesr, strfCella)

        g.DrawRectangle(penrighe, recdrelativa)

        rectestotesr = New RectangleF(recmodimpdrent.X, recmodimpdrent.Y, recmodimpdrent.Width, recmodimpdrent.Height)
        g.FillRectangle(bk, rectestotesr)
        g.DrawString("Ndp medio", fontrigatestata, brushntesto, _
                   rectestotesr, strfCella)

        g.DrawRectangle(penrighe, recmodimpdrent)

        'Inserisce la scrittura della colonna densità relativa
        bk.Dispose()
        ' Before each new fill colour, the previous brush is disposed, so only one bk instance is
        ' alive at a time.
        bk = New SolidBrush(Color.FromArgb(255, 133, 213, 170))
        rectestotesr = New RectangleF(recdrelativaaltr.X, recdrelativaaltr.Y, recdrelativaaltr.Width, recdrelativaaltr.Height)
        g.FillRectangle(bk, rectestotesr)
        g.DrawString("Densità relativa [%]", fontrigatestata, brushntesto, _
                   rectestotesr, strfCella)

        g.DrawRectangle(penrighe, recdrelativaaltr)

        'Inserisce la scrittura della colonna angolo d'attrito
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 187, 232, 140))

        rectestotesr = New RectangleF(recMeduvertoaltre.X, recMeduvertoaltre.Y, recMeduvertoaltre.Width, recMeduvertoaltre.Height)
        g.FillRectangle(bk, rectestotesr)
        g.DrawString("Angolo d'attrito [gradi]", fontrigatestata, brushntesto, _
                   rectestotesr, strfCella)
        g.DrawRectangle(penrighe, recMeduvertoaltre)

        'Inserisce la scrittura della colonna modulo elastico
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 220, 243, 122))

        rectestotesr = New RectangleF(recfialtr.X, recfialtr.Y, recfialtr.Width, recfialtr.Height)
        g.FillRectangle(bk, rectestotesr)
        ' umis_tens_scritta is appended to the labels of the stress-type columns so that the
        ' header shows their unit.
        g.DrawString("Modulo elastico " & umis_tens_scritta, fontrigatestata, brushntesto, _
                   rectestotesr, strfCella)

        g.DrawRectangle(penrighe, recfialtr)

        'Inserisce la scrittura della colonna modulo di taglio
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 255, 255, 102))

        rectestotesr = New RectangleF(recMedulletto.X, recMedulletto.Y, recMedulletto.Width, recMedulletto.Height)
        g.FillRectangle(bk, rectestotesr)
        g.DrawString("Modulo di taglio " & umis_tens_scritta, fontrigatestata, brushntesto, _
                   rectestotesr, strfCella)

        g.DrawRectangle(penrighe, recMedulletto)

        'Inserisce la scrittura della colonna coesione
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 255, 231, 110))

        rectestotesr = New RectangleF(recmedcubimove.X, recmedcubimove.Y, recmedcubimove.Width, recmedcubimove.Height)
        g.FillRectangle(bk, rectestotesr)
        g.DrawString("Coesione non drenata " & umis_tens_scritta, fontrigatestata, brushntesto, _
                   rectestotesr, strfCella)

        g.DrawRectangle(penrighe, recmedcubimove)

        'Inserisce la scrittura della colonna modulo edometrico
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 255, 200, 120))

        rectestotesr = New RectangleF(recmodedotcostcost.X, recmodedotcostcost.Y, recmodedotcostcost.Width, recmodedotcostcost.Height)
        g.FillRectangle(bk, rectestotesr)
        g.DrawString("Modulo edometrico " & umis_tens_scritta, fontrigatestata, brushntesto, _
                   rectestotesr, strfCella)
        g.DrawRectangle(penrighe, recmodedotcostcost)

        'Inserisce la scrittura della colonna modulo elastico non drenato
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 255, 162, 135))

        rectestotesr = New RectangleF(recedo.X, recedo.Y, recedo.Width, recedo.Height)
        g.FillRectangle(bk, rectestotesr)
        g.DrawString("Mod. elas non dren. " & umis_tens_scritta, fontrigatestata, brushntesto, _
                   rectestotesr, strfCella)
        g.DrawRectangle(penrighe, recedo)

        'Inserisce la scrittura della colonna velocità onde di taglio
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 255, 145, 169))

        rectestotesr = New RectangleF(recVsg.X, recVsg.Y, recVsg.Width, recVsg.Height)
        g.FillRectangle(bk, rectestotesr)
        g.DrawString("Veloc. onde di taglio [m/s]", fontrigatestata, brushntesto, _
                   rectestotesr, strfCella)
        g.DrawRectangle(penrighe, recVsg)

        'Impostazione dei rettangoli per i dati
        ''''''''''''''''''''''''''''''''''''''''

        If gs_numris <= 0 Then
            ' The message box is 200 px tall, starts just under the header row and spans the full
            ' title width.
            rectestotesr = New RectangleF(recdrelativa.X, recdrelativa.Bottom, recprofmedio.Width, 200)
            g.DrawString("Calcoli non eseguiti", fontrigatestata, Brushes.Red, _
                          rectestotesr, strfCella)
            g.DrawRectangle(penrighe, Rectangle.Round(rectestotesr))
            ' This is the early exit, so the same cleanup as the normal end is done here first.
            brushntesto.Dispose()
            penrigheintestazione.Dispose()
            penrighe.Dispose()
            fontrigatestata.Dispose()
            bk.Dispose()
            strfCella.Dispose()
            Exit Sub
        End If
        fontrigatestata.Dispose()
        ' Data rows use a fixed 15 px font whatever the row height. When interstrato is smaller
        ' than one line, LineLimit stops the value from being drawn at all.
        fontrigatestata = New System.Drawing.Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        bk.Dispose()
        ' Shading brush for the stratum-number and Ndp columns, matching their header colour.
        bk = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        strfCella.Alignment = StringAlignment.Center
        strfCella.LineAlignment = StringAlignment.Center

        '' Calcola la quota i-corrispondente a ciascun numeri
        ' quota_ndp
        For i = 0 To gs_numris - 1
            ' The result of StratoQuota is used as this reading's stratum index in all the
            ' per-stratum arrays, so it must fall between 0 and gs_nrostr.
            quota_ndp(i) = Module1.StratoQuota(gs_risz(i))
            ' CalcNdpQuota leaves the reading's Ndp in s_ndp_quota(i), which the Ndp sum below
            ' reads. Its other output is not used.
            ModuleDP.CalcNdpQuota(gs_risz(i), s_ndp_quota(i), _
            dummy_num_nrs(i))
        Next
        ' avanzamento nell'assegnazione dei valori mediati su ogni strato
        For i = 0 To (gs_nrostr - 1)
            ' Row i of a column starts at Top + i × interstrato and is one row height tall. Every
            ' column uses this same stepping, so the rows line up across the table.
            rectestotesr = New RectangleF(Recstratocorrente.Left, Recstratocorrente.Top + (i * interstrato), _
            Recstratocorrente.Width, interstrato)
            ' Impostazione del fondo alternato dello strato
            If (i Mod 2 <> 0) Then
                g.FillRectangle(bk, rectestotesr)
            End If
            ' Strata are shown numbered from 1 while being indexed from 0.
            g.DrawString("Strato " & CStr(i + 1), fontrigatestata, brushntesto, rectestotesr, strfCella)
            g.DrawRectangle(penrighe, Rectangle.Round(rectestotesr))
        Next

        ' Every reading counts toward its stratum's Ndp average, including readings whose Ndp is
        ' zero. The correlation passes below are different: they skip values that are not
        ' positive.
        For i = 0 To gs_numris - 1
            ' Ricava la somma dei valori Ndp nello strato
            s_num_term(quota_ndp(i)) += s_ndp_quota(i)
            ' Ricava il numero di singoli dati associati a ciascuno strato
            nf_ndp_quota(quota_ndp(i)) += 1

        Next

        ' avanzamento nell'assegnazione dei valori mediati su ogni strato

        For i = 0 To (gs_nrostr - 1)
            ' Ndp column: for each stratum, draw the average, then clear the sum and count so that
            ' the relative-density pass starts from zero.
            rectestotesr = New RectangleF(recnrostrato.Left, _
            recnrostrato.Top + (i * interstrato), _
            recnrostrato.Width, interstrato)

            If (i Mod 2 <> 0) Then
                g.FillRectangle(bk, rectestotesr)
            End If

            ' Average = sum / count. Example: readings of 12 and 18 in one stratum give 30 / 2 =
            ' 15.0. A zero sum or a zero count prints a plain "0" and never divides by zero. Both
            ' comparisons are evaluated because VB's And does not short-circuit.
            If s_num_term(i) <> 0 And nf_ndp_quota(i) <> 0 Then

                ' N1 shows one decimal, with the separators of the current culture.
                g.DrawString( _
                String.Format("{0:N1}", (s_num_term(i) / nf_ndp_quota(i))), _
               fontrigatestata, brushntesto, rectestotesr, strfCella)
            Else
                g.DrawString(CStr(0), fontrigatestata, brushntesto, _
                rectestotesr, strfCella)
            End If
            g.DrawRectangle(penrighe, Rectangle.Round(rectestotesr))

            'reset per successive elaborazioni dati
            s_num_term(i) = 0
            nf_ndp_quota(i) = 0
        Next

        'Dichiara i dati contenuti in ciascuna sezione
        '///////////////////////////////////////////
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        'definizione dei dati di drelativo
        bk.Dispose()
        ' Relative-density pass. Each reading adds the result of the correlation selected for its
        ' stratum, and the per-stratum average is drawn afterwards.
        bk = New SolidBrush(Color.FromArgb(255, 133, 213, 170))
        For i = 0 To gs_numris - 1
            ' The selection is looked up by stratum, not by reading, so all readings in one
            ' stratum go through the same case.
            Select Case gs_spt_dr(quota_ndp(i))
                Case DrCorrelSPT.bazara
                    ' A reading is added and counted only when that correlation's flag is on and
                    ' its result is above zero. Zero or negative results are left out of the
                    ' average entirely instead of pulling it down. Both sides of And are
                    ' evaluated, so the result array is indexed even when the flag is off.
                    If gs_spt_dr_bazara And (gs_risspt_dr_bazara(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_dr_bazara(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If
                ' This selection, like "nessun", adds nothing and counts nothing, so a stratum set
                ' to it always shows 0.
                Case DrCorrelSPT.cubish
                    s_num_term(quota_ndp(i)) += 0

                Case DrCorrelSPT.gibhol
                    If gs_spt_dr_gibhol And (gs_risspt_dr_gibhol(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_dr_gibhol(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case DrCorrelSPT.meyerh
                    If gs_spt_dr_meyerh And (gs_risspt_dr_meyerh(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_dr_meyerh(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If
                Case DrCorrelSPT.nessun
                    s_num_term(quota_ndp(i)) += 0
                Case DrCorrelSPT.scmeze
                    If gs_spt_dr_scmeze And (gs_risspt_dr_scmeze(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_dr_scmeze(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If
                Case DrCorrelSPT.skempt
                    If gs_spt_dr_skempt And (gs_risspt_dr_skempt(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_dr_skempt(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If
                ' Selections not listed here fall through with no effect on the sums.
                Case Else
            End Select

        Next

        ' Drawing pass for relative density. It shades odd rows with the green of its header,
        ' prints whole numbers (N0), and resets both accumulators for the friction-angle pass.
        For i = 0 To (gs_nrostr - 1)
            rectestotesr = New RectangleF(recColDr.Left, recColDr.Top + (i * interstrato), recColDr.Width, interstrato)
            If (i Mod 2 <> 0) Then
                g.FillRectangle(bk, rectestotesr)
            End If
            If s_num_term(i) <> 0 And nf_ndp_quota(i) <> 0 Then
                g.DrawString(String.Format("{0:N0}", (s_num_term(i) / nf_ndp_quota(i))), fontrigatestata, brushntesto, rectestotesr, strfCella)
            Else
                g.DrawString(CStr(0), fontrigatestata, brushntesto, rectestotesr, strfCella)
            End If
            g.DrawRectangle(penrighe, Rectangle.Round(rectestotesr))
            'reset per successive elaborazioni dati
            s_num_term(i) = 0
            nf_ndp_quota(i) = 0
        Next

        'definizione dei dati di fi 
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 187, 232, 140))

        ' Friction-angle pass, following the same rule: the stratum's selected correlation
        ' contributes a reading only when its flag is on and the value is positive.
        For i = 0 To gs_numris - 1
            Select Case gs_spt_fi(quota_ndp(i))
                Case FiCorrelSPT.demello
                    If gs_spt_fi_demello And (gs_risspt_fi_demello(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_demello(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case FiCorrelSPT.hathuc
                    If gs_spt_fi_hatuch And (gs_risspt_fi_hatuch(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_hatuch(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case FiCorrelSPT.malcev
                    If gs_spt_fi_malcev And (gs_risspt_fi_malcev(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_malcev(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case FiCorrelSPT.meyer1
                    If gs_spt_fi_meyer1 And (gs_risspt_fi_meyer1(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_meyer1(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case FiCorrelSPT.meyer2
                    If gs_spt_fi_meyer2 And (gs_risspt_fi_meyer2(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_meyer2(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case FiCorrelSPT.mitchell
                    If gs_spt_fi_mitchel And (gs_risspt_fi_mitchel(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_mitchel(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case FiCorrelSPT.nessun
                    s_num_term(quota_ndp(i)) += 0
                Case FiCorrelSPT.owasiwas
                    If gs_spt_fi_owaiwa And (gs_risspt_fi_owaiwa(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_owaiwa(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case FiCorrelSPT.pechans
                    If gs_spt_fi_peckhan And (gs_risspt_fi_peckhan(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_peckhan(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case FiCorrelSPT.schm75
                    If gs_spt_fi_schmer75 And (gs_risspt_fi_schmer75(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_schmer75(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case FiCorrelSPT.schm78
                    If gs_spt_fi_schmer78 And (gs_risspt_fi_schmer78(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_schmer78(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case FiCorrelSPT.shifukJNR
                    If gs_spt_fi_shifukjnr And (gs_risspt_fi_shifukjnr(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_shifukjnr(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case FiCorrelSPT.shifukRBS
                    If gs_spt_fi_shifukrbs And (gs_risspt_fi_shifukrbs(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_shifukrbs(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If


                Case FiCorrelSPT.sowers
                    If gs_spt_fi_sowers And (gs_risspt_fi_sowers(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_fi_sowers(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case Else
            End Select

        Next

        ' Friction angle averages are printed as whole numbers (N0). The accumulators are cleared
        ' afterwards for the elastic-modulus pass.
        For i = 0 To (gs_nrostr - 1)
            rectestotesr = New RectangleF(recColFi.Left, recColFi.Top + (i * interstrato), recColFi.Width, interstrato)
            If (i Mod 2 <> 0) Then
                g.FillRectangle(bk, rectestotesr)
            End If
            If s_num_term(i) <> 0 And nf_ndp_quota(i) <> 0 Then
                g.DrawString(String.Format("{0:N0}", (s_num_term(i) / nf_ndp_quota(i))), fontrigatestata, brushntesto, rectestotesr, strfCella)
            Else
                g.DrawString(CStr(0), fontrigatestata, brushntesto, rectestotesr, strfCella)
            End If
            g.DrawRectangle(penrighe, Rectangle.Round(rectestotesr))
            'reset per successive elaborazioni dati
            s_num_term(i) = 0
            nf_ndp_quota(i) = 0
        Next

        'definizione dei dati di e 
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 220, 243, 122))
        ' Elastic-modulus pass. Most correlations add a single value per reading, but two of them
        ' give a min/max pair.
        For i = 0 To gs_numris - 1
            Select Case gs_spt_e(quota_ndp(i))
                Case ECorrelSPT.burbur
                    ' Only the minimum is tested for being positive. If the minimum equals the
                    ' maximum, that value is added. Otherwise their midpoint is added, so min 20
                    ' and max 30 contribute 25. Either way the reading is counted once.
                    If gs_spt_e_burbur And (gs_risspt_emin_burbur(i) > 0) Then
                        If gs_risspt_emin_burbur(i) = gs_risspt_emax_burbur(i) Then
                            s_num_term(quota_ndp(i)) += gs_risspt_emin_burbur(i)

                            nf_ndp_quota(quota_ndp(i)) += 1
                        Else

                            s_num_term(quota_ndp(i)) += (gs_risspt_emin_burbur(i) + gs_risspt_emax_burbur(i)) / 2

                            nf_ndp_quota(quota_ndp(i)) += 1
                        End If
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If
                Case ECorrelSPT.dapoll
                    If gs_spt_e_dapoll And (gs_risspt_e_dapoll(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_e_dapoll(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case ECorrelSPT.jamiol
                    If gs_spt_e_jamiol And (gs_risspt_e_jamiol(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_e_jamiol(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If


                Case ECorrelSPT.nessun
                    s_num_term(quota_ndp(i)) += 0
                Case ECorrelSPT.schmen
                    If gs_spt_e_scmenz And (gs_risspt_e_scmenz(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_e_scmenz(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case ECorrelSPT.schmer
                    If gs_spt_e_schmer And (gs_risspt_e_schmer(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_e_schmer(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                ' Same min/max rule as above. For example, min 10 and max 14 add 12 and one count.
                Case ECorrelSPT.stroud
                    If gs_spt_e_stroud And (gs_risspt_emin_stroud(i) > 0) Then
                        If gs_risspt_emin_stroud(i) = gs_risspt_emax_stroud(i) Then
                            s_num_term(quota_ndp(i)) += gs_risspt_emin_stroud(i)
                            nf_ndp_quota(quota_ndp(i)) += 1
                        Else
                            s_num_term(quota_ndp(i)) += (gs_risspt_emin_stroud(i) + gs_risspt_emax_stroud(i)) / 2
                            nf_ndp_quota(quota_ndp(i)) += 1
                        End If
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If
                Case ECorrelSPT.tornag
                    If gs_spt_e_tornag And (gs_risspt_e_tornag(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_e_tornag(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case ECorrelSPT.webb
                    If gs_spt_e_webb And (gs_risspt_e_webb(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_e_webb(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case Else
            End Select

        Next

        ' Elastic-modulus averages are printed as whole numbers (N0). The accumulators are cleared
        ' afterwards for the shear-modulus pass.
        For i = 0 To (gs_nrostr - 1)
            rectestotesr = New RectangleF(recColE.Left, recColE.Top + (i * interstrato), recColE.Width, interstrato)
            If (i Mod 2 <> 0) Then
                g.FillRectangle(bk, rectestotesr)
            End If
            If s_num_term(i) <> 0 And nf_ndp_quota(i) <> 0 Then
                g.DrawString(String.Format("{0:N0}", (s_num_term(i) / nf_ndp_quota(i))), fontrigatestata, brushntesto, rectestotesr, strfCella)
            Else
                g.DrawString(CStr(0), fontrigatestata, brushntesto, rectestotesr, strfCella)
            End If
            g.DrawRectangle(penrighe, Rectangle.Round(rectestotesr))
            'reset per successive elaborazioni dati
            s_num_term(i) = 0
            nf_ndp_quota(i) = 0
        Next

        'definizione dei dati di g 
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 255, 255, 102))

        ' Shear-modulus pass with the usual flag-and-positive rule. A stratum set to "nessun"
        ' shows 0.
        For i = 0 To gs_numris - 1
            Select Case gs_spt_g(quota_ndp(i))
                Case GCorrelSPT.crespvan
                    If gs_spt_g_crespvan And (gs_risspt_g_crespvan(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_g_crespvan(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If
                Case GCorrelSPT.nessun
                    s_num_term(quota_ndp(i)) += 0
                Case GCorrelSPT.ohsaiwas
                    If gs_spt_g_ohsaiwas And (gs_risspt_g_ohsaiwas(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_g_ohsaiwas(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case GCorrelSPT.ohtagoto
                    If gs_spt_g_othagoto And (gs_risspt_g_othagoto(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_g_othagoto(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case Else
            End Select

        Next

        ' Shear-modulus averages are printed as whole numbers (N0), and the accumulators are
        ' cleared for the next pass.
        For i = 0 To (gs_nrostr - 1)
            rectestotesr = New RectangleF(recColG.Left, recColG.Top + (i * interstrato), recColG.Width, interstrato)
            If (i Mod 2 <> 0) Then
                g.FillRectangle(bk, rectestotesr)
            End If
            If s_num_term(i) <> 0 And nf_ndp_quota(i) <> 0 Then
                g.DrawString(String.Format("{0:N0}", (s_num_term(i) / nf_ndp_quota(i))), fontrigatestata, brushntesto, rectestotesr, strfCella)
            Else
                g.DrawString(CStr(0), fontrigatestata, brushntesto, rectestotesr, strfCella)
            End If
            g.DrawRectangle(penrighe, Rectangle.Round(rectestotesr))
            'reset per successive elaborazioni dati
            s_num_term(i) = 0
            nf_ndp_quota(i) = 0
        Next

        'definizione dei dati di CU
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 255, 231, 110))

        ' Undrained-cohesion pass. It follows the same rule: add and count only when the flag is
        ' on and the value is positive.
        For i = 0 To gs_numris - 1
            Select Case gs_spt_cu(quota_ndp(i))
                Case CuCorrelSPT.dm7
                    If gs_spt_cu_dm7 And (gs_risspt_cu_dm7(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_cu_dm7(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case CuCorrelSPT.nessun
                    s_num_term(quota_ndp(i)) += 0

                Case CuCorrelSPT.sanglerat
                    If gs_spt_cu_sanglerat And (gs_risspt_cu_sanglerat(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_cu_sanglerat(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case CuCorrelSPT.shiofuk
                    If gs_spt_cu_shioifu And (gs_risspt_cu_shioifu(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_cu_shioifu(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case CuCorrelSPT.terzpeck
                    If gs_spt_cu_terpeck And (gs_risspt_cu_terpeck(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_cu_terpeck(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case Else

            End Select

        Next

        ' Cohesion averages are the only ones besides shear-wave velocity printed with two
        ' decimals (N2), since their values can be small fractions.
        For i = 0 To (gs_nrostr - 1)
            rectestotesr = New RectangleF(recColCu.Left, recColCu.Top + (i * interstrato), recColCu.Width, interstrato)
            If (i Mod 2 <> 0) Then
                g.FillRectangle(bk, rectestotesr)
            End If
            If s_num_term(i) <> 0 And nf_ndp_quota(i) <> 0 Then
                g.DrawString(String.Format("{0:N2}", (s_num_term(i) / nf_ndp_quota(i))), fontrigatestata, brushntesto, rectestotesr, strfCella)
            Else
                g.DrawString(CStr(0), fontrigatestata, brushntesto, rectestotesr, strfCella)
            End If
            g.DrawRectangle(penrighe, Rectangle.Round(rectestotesr))
            'reset per successive elaborazioni dati
            s_num_term(i) = 0
            nf_ndp_quota(i) = 0
        Next

        'definizione dei dati di EM 
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 255, 200, 120))

        ' Oedometric-modulus pass. It has two correlations plus "nessun".
        For i = 0 To gs_numris - 1
            Select Case gs_spt_m(quota_ndp(i))
                Case MCorrelSPT.farrent
                    If gs_spt_m_farrent And (gs_risspt_m_farrent(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_m_farrent(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case MCorrelSPT.menzmal
                    If gs_spt_m_menzmal And (gs_risspt_m_menzmal(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_m_menzmal(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case MCorrelSPT.nessun
                    s_num_term(quota_ndp(i)) += 0

                Case Else
            End Select

        Next

        ' Oedometric-modulus averages are printed as whole numbers (N0), and the accumulators are
        ' cleared for the next pass.
        For i = 0 To (gs_nrostr - 1)
            rectestotesr = New RectangleF(recColM.Left, recColM.Top + (i * interstrato), recColM.Width, interstrato)
            If (i Mod 2 <> 0) Then
                g.FillRectangle(bk, rectestotesr)
            End If
            If s_num_term(i) <> 0 And nf_ndp_quota(i) <> 0 Then
                g.DrawString(String.Format("{0:N0}", (s_num_term(i) / nf_ndp_quota(i))), fontrigatestata, brushntesto, rectestotesr, strfCella)
            Else
                g.DrawString(CStr(0), fontrigatestata, brushntesto, rectestotesr, strfCella)
            End If
            g.DrawRectangle(penrighe, Rectangle.Round(rectestotesr))
            'reset per successive elaborazioni dati
            s_num_term(i) = 0
            nf_ndp_quota(i) = 0
        Next

        'definizione dei dati di EU 
        bk.Dispose()
        bk = New SolidBrush(Color.FromArgb(255, 255, 145, 169))

        ' Undrained elastic-modulus pass. Its only correlation gives a min/max pair, which is
        ' combined as in the elastic-modulus pass: the equal value, or else the midpoint.
        For i = 0 To gs_numris - 1
            Select Case gs_spt_eu(quota_ndp(i))
                Case EuCorrelSPT.stroud
                    If gs_spt_eu_stroud And (gs_risspt_eumin_stroud(i) > 0) Then
                        If (gs_risspt_eumin_stroud(i) = gs_risspt_eumax_stroud(i)) Then
                            s_num_term(quota_ndp(i)) += gs_risspt_eumin_stroud(i)

                            nf_ndp_quota(quota_ndp(i)) += 1
                        Else

                            s_num_term(quota_ndp(i)) += (gs_risspt_eumin_stroud(i) + gs_risspt_eumax_stroud(i)) / 2
                            nf_ndp_quota(quota_ndp(i)) += 1
                        End If
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If
                Case EuCorrelSPT.nessun
                    s_num_term(quota_ndp(i)) += 0

                Case Else
            End Select

        Next

        ' Undrained elastic-modulus averages are printed as whole numbers (N0), and the
        ' accumulators are cleared for the last pass.
        For i = 0 To (gs_nrostr - 1)
            rectestotesr = New RectangleF(recColEu.Left, recColEu.Top + (i * interstrato), recColEu.Width, interstrato)
            If (i Mod 2 <> 0) Then
                g.FillRectangle(bk, rectestotesr)
            End If
            If s_num_term(i) <> 0 And nf_ndp_quota(i) <> 0 Then
                g.DrawString(String.Format("{0:N0}", (s_num_term(i) / nf_ndp_quota(i))), fontrigatestata, brushntesto, rectestotesr, strfCella)
            Else
                g.DrawString(CStr(0), fontrigatestata, brushntesto, rectestotesr, strfCella)
            End If
            g.DrawRectangle(penrighe, Rectangle.Round(rectestotesr))
            'reset per successive elaborazioni dati
            s_num_term(i) = 0
            nf_ndp_quota(i) = 0
        Next

        'definizione dei dati di VSG 
        bk.Dispose()
        ' Shading brush for the shear-wave-velocity column. Its colour comes from this line rather
        ' than from the header cell fill.
        bk = New SolidBrush(Color.FromArgb(255, 255, 133, 193))

        ' Shear-wave-velocity pass with two correlations, added and counted under the same
        ' flag-and-positive rule.
        For i = 0 To gs_numris - 1
            Select Case gs_spt_vs(quota_ndp(i))
                Case VsCorrelSPT.ohtgot
                    If gs_spt_vs_ohtgot And (gs_risspt_vs_ohtgot(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_vs_ohtgot(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If
                Case VsCorrelSPT.yosmot
                    If gs_spt_vs_yosmot And (gs_risspt_vs_yosmot(i) > 0) Then
                        s_num_term(quota_ndp(i)) += gs_risspt_vs_yosmot(i)
                        nf_ndp_quota(quota_ndp(i)) += 1
                    Else
                        s_num_term(quota_ndp(i)) += 0
                    End If

                Case VsCorrelSPT.nessun
                    s_num_term(quota_ndp(i)) += 0

                Case Else
            End Select

        Next

        ' Last column: averages are printed with two decimals (N2). The reset leaves both
        ' accumulators at zero for strata 0 to gs_nrostr - 1.
        For i = 0 To (gs_nrostr - 1)
            rectestotesr = New RectangleF(recColVs.Left, recColVs.Top + (i * interstrato), recColVs.Width, interstrato)
            If (i Mod 2 <> 0) Then
                g.FillRectangle(bk, rectestotesr)
            End If
            If s_num_term(i) <> 0 And nf_ndp_quota(i) <> 0 Then
                g.DrawString(String.Format("{0:N2}", (s_num_term(i) / nf_ndp_quota(i))), fontrigatestata, brushntesto, rectestotesr, strfCella)
            Else
                g.DrawString(CStr(0), fontrigatestata, brushntesto, rectestotesr, strfCella)
            End If
            g.DrawRectangle(penrighe, Rectangle.Round(rectestotesr))
            'reset per successive elaborazioni dati
            s_num_term(i) = 0
            nf_ndp_quota(i) = 0
        Next

        ' Normal-path cleanup of everything this method created. g is not disposed here because it
        ' belongs to the caller.
        brushntesto.Dispose()
        penrigheintestazione.Dispose()
        penrighe.Dispose()
        fontrigatestata.Dispose()
        bk.Dispose()
        strfCella.Dispose()

    End Sub

End Class

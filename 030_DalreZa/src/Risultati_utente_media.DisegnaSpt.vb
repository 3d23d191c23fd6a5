' Draws a table of per-layer SPT averages onto a supplied Graphics inside a given rectangle: a
' gradient title band, a coloured header row of eleven columns (layer, Nspt and nine derived
' quantities), then one row per layer beneath it. Each result point is first assigned a layer
' through StratoQuota and given an Nspt through CalcNSptQuota. Every later column reuses the
' shared tot and numvalstrato arrays: it sums the accepted values of the points in each layer,
' draws the averages, and zeroes the arrays before the next column starts. For a given layer and
' column, only the correlation selected for that layer is read, and only when its flag is set and
' its value is positive. With no results the header is followed by a single red notice and the
' method returns early.
Partial Class Risultati_utente_media
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The code shown writes only its local arrays and reads the global results and layer settings.
    ''' Every GDI object it creates is disposed before either exit, so the caller owns only g.
    ''' Layout depends on rf: when results exist, the title and header bands are fixed at 100
    ''' pixels; otherwise they scale with rf's height.
    ''' </summary>
    Private Sub DisegnaSptUtenteMediaStrato(ByVal g As Drawing.Graphics, ByVal rf As Drawing.Rectangle)
        Dim brSfondo As Drawing.Brush
        Dim brTesto As Drawing.Brush
        Dim hhead As Integer
        Dim hdatistrato As Integer
        Dim hriga As Integer
        Dim fnt As Drawing.Font
        Dim rq As Drawing.RectangleF
        Dim penna As Drawing.Pen
        Dim lp As Drawing.Pen
        Dim rTitolo As Drawing.Rectangle
        Dim rHStrato As Drawing.Rectangle
        Dim rHNspt As Drawing.Rectangle
        Dim rHDr As Drawing.Rectangle
        Dim rHFi As Drawing.Rectangle
        Dim rHE As Drawing.Rectangle
        Dim rHG As Drawing.Rectangle
        Dim rHCu As Drawing.Rectangle
        Dim rHM As Drawing.Rectangle
        Dim rHLiq As Drawing.Rectangle
        Dim rHEu As Drawing.Rectangle
        Dim rHVs As Drawing.Rectangle
        Dim rCStrato As Drawing.Rectangle
        Dim rCNspt As Drawing.Rectangle
        Dim rCDr As Drawing.Rectangle
        Dim rCFi As Drawing.Rectangle
        Dim rCE As Drawing.Rectangle
        Dim rCG As Drawing.Rectangle
        Dim rCCu As Drawing.Rectangle
        Dim rCM As Drawing.Rectangle
        Dim rCLiq As Drawing.Rectangle
        Dim rCEu As Drawing.Rectangle
        Dim rCVs As Drawing.Rectangle
        Dim stringformat As Drawing.StringFormat
        ' Dim bounds are inclusive, so numvalstrato and tot have gs_nrostr + 1 slots indexed by
        ' layer, and quot and istr have gs_numris + 1 slots indexed by result point. Every
        ' accumulation below writes to tot(CInt(istr(n))), so each layer value must round by CInt
        ' to 0..gs_nrostr, or the write throws IndexOutOfRangeException.
        Dim numvalstrato(gs_nrostr) As Integer
        Dim quot(gs_numris) As Double
        Dim tot(gs_nrostr) As Double
        Dim istr(gs_numris) As Double
        Dim n As Integer
        Dim i As Integer

        ' With no results the title band takes a third of rf's height and hhead is zero. The title
        ' therefore starts flush with rf's top-left corner, and a header band of the same height
        ' sits directly beneath it. hriga stays zero because no rows are drawn on this path.
        If gs_numris <= 0 Then
            hdatistrato = CInt(rf.Height / 3)
            hhead = 0
            hriga = 0
        Else
            ' Fixed 100-pixel title and header bands, with a 10-pixel margin (CInt(100 / 10))
            ' around the title and between the bands.
            hdatistrato = 100
            hhead = CInt(hdatistrato / 10)
            ' Row height divides the space left after the title band, the header band and three
            ' hhead gaps by the number of layers, since rows are drawn per layer. Example:
            ' rf.Height 1000, gs_nrostr 20 gives (1000 - 200 - 30) / 20 = 38.5, floored to 38.
            ' A height under 230 pixels gives a row height of zero or less.
            hriga = CInt(Math.Floor(CDbl(rf.Height - 2 * hdatistrato - 3 * hhead) / Math.Max(gs_nrostr, 1)))
        End If
        brTesto = New Drawing.SolidBrush(Drawing.Color.DarkBlue)
        lp = New Drawing.Pen(Drawing.Color.DarkBlue)
        'definisco le aree 
        '
        rTitolo = New Drawing.Rectangle(rf.X + hhead, rf.Y + hhead, rf.Width - 2 * hhead, hdatistrato)
        '
        rHStrato = New Drawing.Rectangle(rTitolo.X, rTitolo.Bottom + hhead, CInt(rTitolo.Width / 14), hdatistrato)
        ' The layer and Nspt columns each take a fourteenth of the title width, and the remaining
        ' width is split into nine columns rounded by CInt. Example: a title width of 1400 gives
        ' 100 + 100, then (1400 - 200) / 9 = 133.33, so each of the next eight columns is 133
        ' pixels wide.
        rHNspt = New Drawing.Rectangle(rHStrato.Right, rHStrato.Top, CInt(rTitolo.Width / 14), hdatistrato)
        rHDr = New Drawing.Rectangle(rHNspt.Right, rHStrato.Top, CInt((rTitolo.Right - rHNspt.Right) / 9), hdatistrato)
        rHFi = New Drawing.Rectangle(rHDr.Right, rHStrato.Top, CInt((rTitolo.Right - rHNspt.Right) / 9), hdatistrato)
        rHE = New Drawing.Rectangle(rHFi.Right, rHStrato.Top, CInt((rTitolo.Right - rHNspt.Right) / 9), hdatistrato)
        rHG = New Drawing.Rectangle(rHE.Right, rHStrato.Top, CInt((rTitolo.Right - rHNspt.Right) / 9), hdatistrato)
        rHCu = New Drawing.Rectangle(rHG.Right, rHStrato.Top, CInt((rTitolo.Right - rHNspt.Right) / 9), hdatistrato)
        rHM = New Drawing.Rectangle(rHCu.Right, rHStrato.Top, CInt((rTitolo.Right - rHNspt.Right) / 9), hdatistrato)
        rHLiq = New Drawing.Rectangle(rHM.Right, rHStrato.Top, CInt((rTitolo.Right - rHNspt.Right) / 9), hdatistrato)
        rHEu = New Drawing.Rectangle(rHLiq.Right, rHStrato.Top, CInt((rTitolo.Right - rHNspt.Right) / 9), hdatistrato)
        ' The last column is sized to reach rTitolo.Right exactly, absorbing the rounding of the
        ' eight before it: in the 1400-pixel example it gets 1200 - 8 * 133 = 136 pixels.
        rHVs = New Drawing.Rectangle(rHEu.Right, rHStrato.Top, rTitolo.Right - rHEu.Right, hdatistrato)
        '
        rCStrato = New Drawing.Rectangle(rHStrato.X, rHStrato.Bottom, rHStrato.Width, rf.Bottom - hhead - rHStrato.Bottom)
        ' Each body column reuses its header's X and width and runs from the header's bottom to
        ' hhead above rf's bottom. The row loops use only its Left, Top and Width and stack rows
        ' from Top in steps of hriga, so the row count, not this height, decides how far down
        ' drawing goes.
        rCNspt = New Drawing.Rectangle(rHNspt.X, rHNspt.Bottom, rHNspt.Width, rf.Bottom - hhead - rHNspt.Bottom)
        rCDr = New Drawing.Rectangle(rHDr.X, rHDr.Bottom, rHDr.Width, rf.Bottom - hhead - rHDr.Bottom)
        rCFi = New Drawing.Rectangle(rHFi.X, rHFi.Bottom, rHFi.Width, rf.Bottom - hhead - rHFi.Bottom)
        rCE = New Drawing.Rectangle(rHE.X, rHE.Bottom, rHE.Width, rf.Bottom - hhead - rHE.Bottom)
        rCG = New Drawing.Rectangle(rHG.X, rHG.Bottom, rHG.Width, rf.Bottom - hhead - rHG.Bottom)
        rCCu = New Drawing.Rectangle(rHCu.X, rHCu.Bottom, rHCu.Width, rf.Bottom - hhead - rHCu.Bottom)
        rCM = New Drawing.Rectangle(rHM.X, rHM.Bottom, rHM.Width, rf.Bottom - hhead - rHM.Bottom)
        rCLiq = New Drawing.Rectangle(rHLiq.X, rHLiq.Bottom, rHLiq.Width, rf.Bottom - hhead - rHLiq.Bottom)
        rCEu = New Drawing.Rectangle(rHEu.X, rHEu.Bottom, rHEu.Width, rf.Bottom - hhead - rHEu.Bottom)
        rCVs = New Drawing.Rectangle(rHVs.X, rHVs.Bottom, rHVs.Width, rf.Bottom - hhead - rHVs.Bottom)
        '
        stringformat = New Drawing.StringFormat(Drawing.StringFormatFlags.LineLimit)
        ' The StringFormat built just above uses LineLimit, so text is laid out only in whole
        ' lines that fit the rectangle; a cell shorter than one line of its font shows no text at
        ' all.
        penna = New Drawing.Pen(Drawing.Color.Black, 1)
        ' The title gets a diagonal gradient from light blue to white. The same blue (137, 172,
        ' 228) fills the first two header cells and the shaded rows of the layer and Nspt body
        ' columns.
        brSfondo = New Drawing.Drawing2D.LinearGradientBrush(rTitolo, Drawing.Color.FromArgb(255, 137, 172, 228), Drawing.Color.White, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brSfondo, rTitolo)
        brSfondo.Dispose()
        ' Font sizes follow the band height in pixels: 100 / 3 gives about 33 pixels for the
        ' title, and on the no-results path the fonts grow with rf.
        fnt = New Drawing.Font("Times new roman", CSng(rTitolo.Height / 3), Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
        stringformat.Alignment = Drawing.StringAlignment.Center
        stringformat.LineAlignment = Drawing.StringAlignment.Center
        ' rq keeps the title rectangle so the demo notice below can reuse it; Far line alignment
        ' places that notice along the band's bottom edge.
        rq = New Drawing.RectangleF(rTitolo.X, rTitolo.Y, rTitolo.Width, rTitolo.Height)
        g.DrawString("Risultati medi strato per strato per la prova S.P.T.", fnt, brTesto, rq, stringformat)
        fnt.Dispose()
        g.DrawRectangle(penna, rTitolo)
        ' Header labels use a seventh of the band height, about 14 pixels for a 100-pixel band,
        ' and this font also writes the no-results notice. Long labels wrap inside their cell.
        fnt = New Drawing.Font("Times new roman", CSng(rTitolo.Height / 7), Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
        penna.Dispose()
        penna = New Drawing.Pen(Drawing.Color.Black, 1)
        ' The red notice is drawn over the title band only when g_dp.DemoAttiva is true. Alignment
        ' is set back to centred just after, so the header cells are unaffected.
        If g_dp.DemoAttiva Then
            stringformat.Alignment = Drawing.StringAlignment.Center
            stringformat.LineAlignment = Drawing.StringAlignment.Far
            g.DrawString("Versione DEMO", fnt, Drawing.Brushes.Red, rq, stringformat)
        End If
        'assegnazione scritte ai rettangoli
        stringformat.Alignment = Drawing.StringAlignment.Center
        stringformat.LineAlignment = Drawing.StringAlignment.Center
        ' Each header cell is filled, labelled and outlined in turn. The brush is disposed and
        ' recreated for each colour, and each colour is recreated again before its column's body
        ' loop, so shaded body rows match their header.
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 137, 172, 228))
        rq = New Drawing.RectangleF(rHStrato.X, rHStrato.Y, rHStrato.Width, rHStrato.Height)
        g.FillRectangle(brSfondo, rq)
        g.DrawString("Numero strato", fnt, brTesto, rq, stringformat)
        g.DrawRectangle(penna, rHStrato)
        rq = New Drawing.RectangleF(rHNspt.X, rHNspt.Y, rHNspt.Width, rHNspt.Height)
        g.FillRectangle(brSfondo, rq)
        g.DrawString("Nspt", fnt, brTesto, rq, stringformat)
        g.DrawRectangle(penna, rHNspt)
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 133, 213, 170))
        rq = New Drawing.RectangleF(rHDr.X, rHDr.Y, rHDr.Width, rHDr.Height)
        g.FillRectangle(brSfondo, rq)
        g.DrawString("Densità relativa [%]", fnt, brTesto, rq, stringformat)
        g.DrawRectangle(penna, rHDr)
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 187, 232, 140))
        rq = New Drawing.RectangleF(rHFi.X, rHFi.Y, rHFi.Width, rHFi.Height)
        g.FillRectangle(brSfondo, rq)
        g.DrawString("Angolo d'attrito [gradi]", fnt, brTesto, rq, stringformat)
        g.DrawRectangle(penna, rHFi)
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 220, 243, 122))
        rq = New Drawing.RectangleF(rHE.X, rHE.Y, rHE.Width, rHE.Height)
        g.FillRectangle(brSfondo, rq)
        ' The same umis_tens_scritta suffix labels the E, G, Cu, M and Eu columns; their averages
        ' below are printed as stored, with no unit conversion in this method.
        g.DrawString("Modulo elastico " & umis_tens_scritta, fnt, brTesto, rq, stringformat)
        g.DrawRectangle(penna, rHE)
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 255, 102))
        rq = New Drawing.RectangleF(rHG.X, rHG.Y, rHG.Width, rHG.Height)
        g.FillRectangle(brSfondo, rq)
        g.DrawString("Modulo di taglio " & umis_tens_scritta, fnt, brTesto, rq, stringformat)
        g.DrawRectangle(penna, rHG)
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 231, 110))
        rq = New Drawing.RectangleF(rHCu.X, rHCu.Y, rHCu.Width, rHCu.Height)
        g.FillRectangle(brSfondo, rq)
        g.DrawString("Coesione non drenata " & umis_tens_scritta, fnt, brTesto, rq, stringformat)
        g.DrawRectangle(penna, rHCu)
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 200, 120))
        rq = New Drawing.RectangleF(rHM.X, rHM.Y, rHM.Width, rHM.Height)
        g.FillRectangle(brSfondo, rq)
        g.DrawString("Modulo edometrico " & umis_tens_scritta, fnt, brTesto, rq, stringformat)
        g.DrawRectangle(penna, rHM)
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 162, 135))
        rq = New Drawing.RectangleF(rHLiq.X, rHLiq.Y, rHLiq.Width, rHLiq.Height)
        g.FillRectangle(brSfondo, rq)
        g.DrawString("Potenziale di liquefazione [-]", fnt, brTesto, rq, stringformat)
        g.DrawRectangle(penna, rHLiq)
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 145, 169))
        rq = New Drawing.RectangleF(rHEu.X, rHEu.Y, rHEu.Width, rHEu.Height)
        g.FillRectangle(brSfondo, rq)
        g.DrawString("Mod. elas non dren. " & umis_tens_scritta, fnt, brTesto, rq, stringformat)
        g.DrawRectangle(penna, rHEu)
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 133, 193))
        rq = New Drawing.RectangleF(rHVs.X, rHVs.Y, rHVs.Width, rHVs.Height)
        g.FillRectangle(brSfondo, rq)
        g.DrawString("Veloc. onde taglio [m/s]", fnt, brTesto, rq, stringformat)
        g.DrawRectangle(penna, rHVs)
        '
        If gs_numris <= 0 Then
            ' The notice spans the full title width directly under the header and is 200 pixels
            ' tall whatever rf is. Every GDI object created so far, including lp, is disposed here
            ' because the return skips the cleanup at the end.
            rq = New Drawing.RectangleF(rHStrato.X, rHStrato.Bottom, rTitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", fnt, Drawing.Brushes.Red, rq, stringformat)
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
            fnt.Dispose()
            penna.Dispose()
            lp.Dispose()
            brTesto.Dispose()
            brSfondo.Dispose()
            stringformat.Dispose()
            Exit Sub
        End If
        '
        fnt.Dispose()
        ' Body text uses a fixed 15-pixel font that does not follow hriga; with LineLimit, rows
        ' shorter than one line of this font print nothing.
        fnt = New Drawing.Font("Times new roman", 15, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
        'scrive valori strato per strato'
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 137, 172, 228))
        stringformat.Alignment = Drawing.StringAlignment.Center
        stringformat.LineAlignment = Drawing.StringAlignment.Center
        ' istr and quot are filled for every result point before any column is summed, because
        ' each accumulation loop below reads istr to pick the layer and the Nspt loop reads quot.
        ' gs_risz(n) is the value passed for point n to both functions.
        For n = 0 To gs_numris - 1
            istr(n) = StratoQuota(gs_risz(n))
            quot(n) = CalcNSptQuota(gs_risz(n))
        Next
        ' Layer labels are one-based ("Strato 1" for index 0) while every array stays zero-based.
        ' Odd indices, that is the second, fourth and later rows, get the blue shading. Example:
        ' with hriga 38, row i = 2 starts 76 pixels below the column top.
        For i = 0 To gs_nrostr - 1
            rq = New System.Drawing.RectangleF(rCStrato.Left, rCStrato.Top + i * hriga, rCStrato.Width, hriga)
            If i Mod 2 <> 0 Then g.FillRectangle(brSfondo, rq)
            g.DrawString("Strato " & CStr(i + 1), fnt, brTesto, rq, stringformat)
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
        Next
        '
        For n = 0 To gs_numris - 1
            ' Unlike the columns after it, Nspt counts every point in a layer, even one whose
            ' value is zero, so zeros lower the average.
            tot(CInt(istr(n))) += quot(n)
            numvalstrato(CInt(istr(n))) += 1
        Next
        For i = 0 To gs_nrostr - 1
            rq = New System.Drawing.RectangleF(rCNspt.Left, rCNspt.Top + i * hriga, rCNspt.Width, hriga)
            If i Mod 2 <> 0 Then g.FillRectangle(brSfondo, rq)
            ' A layer with no contributing point, or with a zero sum, prints 0 instead of
            ' dividing. N0 rounds to a whole number with the current culture's group separator.
            ' Example: points with Nspt 12, 17 and 20 give 49 / 3 = 16.33, shown as 16.
            If Not (tot(i) = 0) And Not (numvalstrato(i) = 0) Then
                g.DrawString(String.Format("{0:N0}", tot(i) / numvalstrato(i)), fnt, brTesto, rq, stringformat)
            Else
                g.DrawString(CStr(0), fnt, brTesto, rq, stringformat)
            End If
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
            ' Zeroing here is required because the next column reuses tot and numvalstrato;
            ' without it, each layer's later averages would include the sums and counts of every
            ' earlier column.
            tot(i) = 0 : numvalstrato(i) = 0
        Next
        '
        'nella formula di relazione con
        'il valore della densità relativa non facciamo calcolo ma
        'veramente la media dei risultati ottenuti nei vari punti
        'per la singola formula'
        'NON DI QUELLI CALCOLATI !!!!!
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 133, 213, 170))
        For n = 0 To gs_numris - 1
            ' For each point, the Dr correlation selected for that point's own layer decides which
            ' result array is read. The point is counted only when that correlation's flag is set
            ' and its value is positive. Points using nessun, failing the test, or holding a
            ' selector that matches no Case add nothing and are not counted, so they neither lower
            ' the average nor enter its divisor. Example: three points in one layer using cubish
            ' with 55, 0 and 65 give 120 / 2 = 60.
            Select Case gs_spt_dr(CInt(istr(n)))
                Case DrCorrelSPT.bazara
                    If gs_spt_dr_bazara And (gs_risspt_dr_bazara(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_dr_bazara(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case DrCorrelSPT.cubish
                    If gs_spt_dr_cubish And (gs_risspt_dr_cubish(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_dr_cubish(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case DrCorrelSPT.gibhol
                    If gs_spt_dr_gibhol And (gs_risspt_dr_gibhol(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_dr_gibhol(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case DrCorrelSPT.meyerh
                    If gs_spt_dr_meyerh And (gs_risspt_dr_meyerh(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_dr_meyerh(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                ' nessun means no correlation for this layer, so the layer's cell in this column
                ' ends up showing 0.
                Case DrCorrelSPT.nessun
                    tot(CInt(istr(n))) += 0
                Case DrCorrelSPT.scmeze
                    If gs_spt_dr_scmeze And (gs_risspt_dr_scmeze(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_dr_scmeze(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case DrCorrelSPT.skempt
                    If gs_spt_dr_skempt And (gs_risspt_dr_skempt(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_dr_skempt(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
            End Select
        Next
        '
        For i = 0 To gs_nrostr - 1
            rq = New System.Drawing.RectangleF(rCDr.Left, rCDr.Top + i * hriga, rCDr.Width, hriga)
            If i Mod 2 <> 0 Then g.FillRectangle(brSfondo, rq)
            ' Same display rule as the Nspt column, applied to the relative density sums; N0 shows
            ' whole percent values.
            If Not (tot(i) = 0) And Not (numvalstrato(i) = 0) Then
                g.DrawString(String.Format("{0:N0}", tot(i) / numvalstrato(i)), fnt, brTesto, rq, stringformat)
            Else
                g.DrawString(CStr(0), fnt, brTesto, rq, stringformat)
            End If
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
            tot(i) = 0 : numvalstrato(i) = 0
        Next
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 187, 232, 140))
        For n = 0 To gs_numris - 1
            ' The friction angle column uses the same per-point selection, keyed by gs_spt_fi for
            ' the point's layer. A layer can pick a different correlation here from the one it
            ' uses for Dr, since each column has its own selector array.
            Select Case gs_spt_fi(CInt(istr(n)))
                Case FiCorrelSPT.demello
                    If gs_spt_fi_demello And (gs_risspt_fi_demello(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_demello(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.hathuc
                    If gs_spt_fi_hatuch And (gs_risspt_fi_hatuch(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_hatuch(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.malcev
                    If gs_spt_fi_malcev And (gs_risspt_fi_malcev(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_malcev(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.meyer1
                    If gs_spt_fi_meyer1 And (gs_risspt_fi_meyer1(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_meyer1(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.meyer2
                    If gs_spt_fi_meyer2 And (gs_risspt_fi_meyer2(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_meyer2(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.mitchell
                    If gs_spt_fi_mitchel And (gs_risspt_fi_mitchel(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_mitchel(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.nessun
                    tot(CInt(istr(n))) += 0
                Case FiCorrelSPT.owasiwas
                    If gs_spt_fi_owaiwa And (gs_risspt_fi_owaiwa(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_owaiwa(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.pechans
                    If gs_spt_fi_peckhan And (gs_risspt_fi_peckhan(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_peckhan(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.schm75
                    If gs_spt_fi_schmer75 And (gs_risspt_fi_schmer75(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_schmer75(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.schm78
                    If gs_spt_fi_schmer78 And (gs_risspt_fi_schmer78(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_schmer78(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.shifukJNR
                    If gs_spt_fi_shifukjnr And (gs_risspt_fi_shifukjnr(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_shifukjnr(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.shifukRBS
                    If gs_spt_fi_shifukrbs And (gs_risspt_fi_shifukrbs(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_shifukrbs(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case FiCorrelSPT.sowers
                    If gs_spt_fi_sowers And (gs_risspt_fi_sowers(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_fi_sowers(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
            End Select
        Next
        '
        For i = 0 To gs_nrostr - 1
            rq = New System.Drawing.RectangleF(rCFi.Left, rCFi.Top + i * hriga, rCFi.Width, hriga)
            If i Mod 2 <> 0 Then g.FillRectangle(brSfondo, rq)
            ' Averages are shown in whole degrees through N0. A layer whose points all fail their
            ' test shows 0.
            If Not (tot(i) = 0) And Not (numvalstrato(i) = 0) Then
                g.DrawString(String.Format("{0:N0}", tot(i) / numvalstrato(i)), fnt, brTesto, rq, stringformat)
            Else
                g.DrawString(CStr(0), fnt, brTesto, rq, stringformat)
            End If
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
            tot(i) = 0 : numvalstrato(i) = 0
        Next
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 220, 243, 122))
        For n = 0 To gs_numris - 1
            ' Same selection pattern for the elastic modulus. Here burbur and stroud each store a
            ' minimum and a maximum per point instead of a single value.
            Select Case gs_spt_e(CInt(istr(n)))
                Case ECorrelSPT.burbur
                    ' The gate tests only the minimum. When minimum and maximum are equal the
                    ' minimum is added; otherwise the midpoint of the range is added. Either way
                    ' the point counts once. Example: emin 10 and emax 14 add 12.
                    If gs_spt_e_burbur And (gs_risspt_emin_burbur(n) > 0) Then
                        If gs_risspt_emin_burbur(n) = gs_risspt_emax_burbur(n) Then
                            tot(CInt(istr(n))) += gs_risspt_emin_burbur(n)
                            numvalstrato(CInt(istr(n))) += 1
                        Else
                            tot(CInt(istr(n))) += (gs_risspt_emin_burbur(n) + gs_risspt_emax_burbur(n)) / 2
                            numvalstrato(CInt(istr(n))) += 1
                        End If
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case ECorrelSPT.dapoll
                    If gs_spt_e_dapoll And (gs_risspt_e_dapoll(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_e_dapoll(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case ECorrelSPT.jamiol
                    If gs_spt_e_jamiol And (gs_risspt_e_jamiol(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_e_jamiol(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case ECorrelSPT.nessun
                    tot(CInt(istr(n))) += 0
                Case ECorrelSPT.schmen
                    If gs_spt_e_scmenz And (gs_risspt_e_scmenz(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_e_scmenz(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case ECorrelSPT.schmer
                    If gs_spt_e_schmer And (gs_risspt_e_schmer(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_e_schmer(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case ECorrelSPT.stroud
                    ' As with burbur, only the minimum is tested and the range midpoint is added;
                    ' emin 20 and emax 30 add 25 and count one point.
                    If gs_spt_e_stroud And (gs_risspt_emin_stroud(n) > 0) Then
                        If gs_risspt_emin_stroud(n) = gs_risspt_emax_stroud(n) Then
                            tot(CInt(istr(n))) += gs_risspt_emin_stroud(n)
                            numvalstrato(CInt(istr(n))) += 1
                        Else
                            tot(CInt(istr(n))) += (gs_risspt_emin_stroud(n) + gs_risspt_emax_stroud(n)) / 2
                            numvalstrato(CInt(istr(n))) += 1
                        End If
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case ECorrelSPT.tornag
                    If gs_spt_e_tornag And (gs_risspt_e_tornag(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_e_tornag(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case ECorrelSPT.webb
                    If gs_spt_e_webb And (gs_risspt_e_webb(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_e_webb(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
            End Select
        Next
        '
        For i = 0 To gs_nrostr - 1
            rq = New System.Drawing.RectangleF(rCE.Left, rCE.Top + i * hriga, rCE.Width, hriga)
            If i Mod 2 <> 0 Then g.FillRectangle(brSfondo, rq)
            If Not (tot(i) = 0) And Not (numvalstrato(i) = 0) Then
                g.DrawString(String.Format("{0:N0}", tot(i) / numvalstrato(i)), fnt, brTesto, rq, stringformat)
            Else
                g.DrawString(CStr(0), fnt, brTesto, rq, stringformat)
            End If
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
            tot(i) = 0 : numvalstrato(i) = 0
        Next
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 255, 102))
        For n = 0 To gs_numris - 1
            ' The shear modulus column selects among three correlations per layer, plus nessun,
            ' with the same flag-and-positive test.
            Select Case gs_spt_g(CInt(istr(n)))
                Case GCorrelSPT.crespvan
                    If gs_spt_g_crespvan And (gs_risspt_g_crespvan(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_g_crespvan(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case GCorrelSPT.nessun
                    tot(CInt(istr(n))) += 0
                Case GCorrelSPT.ohsaiwas
                    If gs_spt_g_ohsaiwas And (gs_risspt_g_ohsaiwas(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_g_ohsaiwas(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case GCorrelSPT.ohtagoto
                    If gs_spt_g_othagoto And (gs_risspt_g_othagoto(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_g_othagoto(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
            End Select
        Next
        '
        For i = 0 To gs_nrostr - 1
            rq = New System.Drawing.RectangleF(rCG.Left, rCG.Top + i * hriga, rCG.Width, hriga)
            If i Mod 2 <> 0 Then g.FillRectangle(brSfondo, rq)
            If Not (tot(i) = 0) And Not (numvalstrato(i) = 0) Then
                g.DrawString(String.Format("{0:N0}", tot(i) / numvalstrato(i)), fnt, brTesto, rq, stringformat)
            Else
                g.DrawString(CStr(0), fnt, brTesto, rq, stringformat)
            End If
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
            tot(i) = 0 : numvalstrato(i) = 0
        Next
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 231, 110))
        For n = 0 To gs_numris - 1
            ' The undrained cohesion values are compared against the Double literal 0.0; as
            ' elsewhere, a zero or negative result leaves the point out of both sum and count.
            Select Case gs_spt_cu(CInt(istr(n)))
                Case CuCorrelSPT.dm7
                    If gs_spt_cu_dm7 And (gs_risspt_cu_dm7(n) > 0.0) Then
                        tot(CInt(istr(n))) += gs_risspt_cu_dm7(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case CuCorrelSPT.nessun
                    tot(CInt(istr(n))) += 0
                Case CuCorrelSPT.sanglerat
                    If gs_spt_cu_sanglerat And (gs_risspt_cu_sanglerat(n) > 0.0) Then
                        tot(CInt(istr(n))) += gs_risspt_cu_sanglerat(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case CuCorrelSPT.shiofuk
                    If gs_spt_cu_shioifu And (gs_risspt_cu_shioifu(n) > 0.0) Then
                        tot(CInt(istr(n))) += gs_risspt_cu_shioifu(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case CuCorrelSPT.terzpeck
                    If gs_spt_cu_terpeck And (gs_risspt_cu_terpeck(n) > 0.0) Then
                        tot(CInt(istr(n))) += gs_risspt_cu_terpeck(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
            End Select
        Next
        '
        For i = 0 To gs_nrostr - 1
            rq = New System.Drawing.RectangleF(rCCu.Left, rCCu.Top + i * hriga, rCCu.Width, hriga)
            If i Mod 2 <> 0 Then g.FillRectangle(brSfondo, rq)
            If Not (tot(i) = 0) And Not (numvalstrato(i) = 0) Then
                ' Printed with three decimals, unlike the whole numbers of most columns. Averaging
                ' 0.1 and 0.2 prints 0.150, with the culture's decimal separator.
                g.DrawString(String.Format("{0:N3}", tot(i) / numvalstrato(i)), fnt, brTesto, rq, stringformat)
            Else
                g.DrawString(CStr(0), fnt, brTesto, rq, stringformat)
            End If
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
            tot(i) = 0 : numvalstrato(i) = 0
        Next
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 200, 120))
        For n = 0 To gs_numris - 1
            ' The oedometric modulus offers two correlations plus nessun; a selector value
            ' matching none of them contributes nothing.
            Select Case gs_spt_m(CInt(istr(n)))
                Case MCorrelSPT.farrent
                    If gs_spt_m_farrent And (gs_risspt_m_farrent(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_m_farrent(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case MCorrelSPT.menzmal
                    If gs_spt_m_menzmal And (gs_risspt_m_menzmal(n) > 0) Then
                        tot(CInt(istr(n))) += gs_risspt_m_menzmal(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case MCorrelSPT.nessun
                    tot(CInt(istr(n))) += 0
            End Select
        Next
        '
        For i = 0 To gs_nrostr - 1
            rq = New System.Drawing.RectangleF(rCM.Left, rCM.Top + i * hriga, rCM.Width, hriga)
            If i Mod 2 <> 0 Then g.FillRectangle(brSfondo, rq)
            If Not (tot(i) = 0) And Not (numvalstrato(i) = 0) Then
                g.DrawString(String.Format("{0:N0}", tot(i) / numvalstrato(i)), fnt, brTesto, rq, stringformat)
            Else
                g.DrawString(CStr(0), fnt, brTesto, rq, stringformat)
            End If
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
            tot(i) = 0 : numvalstrato(i) = 0
        Next
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 162, 135))
        For n = 0 To gs_numris - 1
            ' This column reads the gs_liq_fi_* arrays, gated by the gs_spt_liq_* flags, instead
            ' of gs_risspt_* arrays. Points with a value of zero or less are left out as in the
            ' other columns.
            Select Case gs_spt_liq(CInt(istr(n)))
                Case LiqCorrelSPT.iwasaki
                    If gs_spt_liq_iwa And (gs_liq_fi_iwa(n) > 0.0) Then
                        tot(CInt(istr(n))) += gs_liq_fi_iwa(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case LiqCorrelSPT.seed
                    If gs_spt_liq_see And (gs_liq_fi_see(n) > 0.0) Then
                        tot(CInt(istr(n))) += gs_liq_fi_see(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case LiqCorrelSPT.nessun
                    tot(CInt(istr(n))) += 0
                Case LiqCorrelSPT.seedidriss
                    If gs_spt_liq_sid And (gs_liq_fi_sid(n) > 0.0) Then
                        tot(CInt(istr(n))) += gs_liq_fi_sid(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case LiqCorrelSPT.tokiyoshi
                    If gs_spt_liq_tok And (gs_liq_fi_tok(n) > 0.0) Then
                        tot(CInt(istr(n))) += gs_liq_fi_tok(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
            End Select
        Next
        '
        For i = 0 To gs_nrostr - 1
            rq = New System.Drawing.RectangleF(rCLiq.Left, rCLiq.Top + i * hriga, rCLiq.Width, hriga)
            If i Mod 2 <> 0 Then g.FillRectangle(brSfondo, rq)
            If Not (tot(i) = 0) And Not (numvalstrato(i) = 0) Then
                ' Two decimals are kept for the liquefaction average, e.g. 1.2 and 1.5 give 1.35.
                g.DrawString(String.Format("{0:N2}", tot(i) / numvalstrato(i)), fnt, brTesto, rq, stringformat)
            Else
                g.DrawString(CStr(0), fnt, brTesto, rq, stringformat)
            End If
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
            tot(i) = 0 : numvalstrato(i) = 0
        Next
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 145, 169))
        For n = 0 To gs_numris - 1
            ' Only the stroud correlation exists for the undrained modulus. Like the E column, it
            ' adds the minimum when it equals the maximum and the range midpoint otherwise.
            Select Case gs_spt_eu(CInt(istr(n)))
                Case EuCorrelSPT.stroud
                    If gs_spt_eu_stroud And (gs_risspt_eumin_stroud(n) > 0) Then
                        If gs_risspt_eumin_stroud(n) = gs_risspt_eumax_stroud(n) Then
                            tot(CInt(istr(n))) += gs_risspt_eumin_stroud(n)
                            numvalstrato(CInt(istr(n))) += 1
                        Else
                            tot(CInt(istr(n))) += (gs_risspt_eumin_stroud(n) + gs_risspt_eumax_stroud(n)) / 2
                            numvalstrato(CInt(istr(n))) += 1
                        End If
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case EuCorrelSPT.nessun
                    tot(CInt(istr(n))) += 0
            End Select
        Next
        '
        For i = 0 To gs_nrostr - 1
            rq = New System.Drawing.RectangleF(rCEu.Left, rCEu.Top + i * hriga, rCEu.Width, hriga)
            If i Mod 2 <> 0 Then g.FillRectangle(brSfondo, rq)
            If Not (tot(i) = 0) And Not (numvalstrato(i) = 0) Then
                g.DrawString(String.Format("{0:N0}", tot(i) / numvalstrato(i)), fnt, brTesto, rq, stringformat)
            Else
                g.DrawString(CStr(0), fnt, brTesto, rq, stringformat)
            End If
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
            tot(i) = 0 : numvalstrato(i) = 0
        Next
        '
        brSfondo.Dispose()
        brSfondo = New Drawing.SolidBrush(Drawing.Color.FromArgb(255, 255, 133, 193))
        For n = 0 To gs_numris - 1
            ' Shear wave velocity chooses between two correlations per layer, each gated by its
            ' flag and a positive value.
            Select Case gs_spt_vs(CInt(istr(n)))
                Case VsCorrelSPT.ohtgot
                    If gs_spt_vs_ohtgot And (gs_risspt_vs_ohtgot(n) > 0.0) Then
                        tot(CInt(istr(n))) += gs_risspt_vs_ohtgot(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case VsCorrelSPT.yosmot
                    If gs_spt_vs_yosmot And (gs_risspt_vs_yosmot(n) > 0.0) Then
                        tot(CInt(istr(n))) += gs_risspt_vs_yosmot(n)
                        numvalstrato(CInt(istr(n))) += 1
                    Else
                        tot(CInt(istr(n))) += 0
                    End If
                Case VsCorrelSPT.nessun
                    tot(CInt(istr(n))) += 0
            End Select
        Next
        '
        For i = 0 To gs_nrostr - 1
            rq = New System.Drawing.RectangleF(rCVs.Left, rCVs.Top + i * hriga, rCVs.Width, hriga)
            If i Mod 2 <> 0 Then g.FillRectangle(brSfondo, rq)
            If Not (tot(i) = 0) And Not (numvalstrato(i) = 0) Then
                ' Two decimals, e.g. 180 and 195 average to 187.50.
                g.DrawString(String.Format("{0:N2}", tot(i) / numvalstrato(i)), fnt, brTesto, rq, stringformat)
            Else
                g.DrawString(CStr(0), fnt, brTesto, rq, stringformat)
            End If
            g.DrawRectangle(penna, Drawing.Rectangle.Round(rq))
            ' The reset after the last column leaves tot and numvalstrato zeroed, though they are
            ' local and discarded on return.
            tot(i) = 0 : numvalstrato(i) = 0
        Next
        '
        brTesto.Dispose()
        lp.Dispose()
        penna.Dispose()
        fnt.Dispose()
        brSfondo.Dispose()
        stringformat.Dispose()
        '
    End Sub
End Class

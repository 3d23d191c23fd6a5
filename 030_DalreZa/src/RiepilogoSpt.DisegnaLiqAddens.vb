' Paints two summary tables onto a supplied Graphics inside a bounding rectangle. The first table
' lists, for each computed depth, the N value, the liquefaction results of four methods, their
' average and a per-layer average. The second lists depth, N and a density or consistency class
' taken from the lithology of the layer at that depth. Both read the shared globals gs_numris,
' gs_risz and gs_punpro, compute N per depth the same way, and lay out a title band, a header row
' and gs_numris equal-height rows. Toolbar handlers pass the drawing to CopiaInAppuntiDr or
' SalvaDisegnoDr.
Partial Public Class RiepilogoSpt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the liquefaction table: a title band, one header row of eight columns, and gs_numris
    ''' data rows sharing the remaining height. Only the SPT test type gets data rows. DP gets a
    ''' message instead, and with no results only the headers and a "Calcoli non eseguiti" box
    ''' appear. Drawing objects created here are disposed before each Exit Sub.
    ''' </summary>
    Private Sub DisegnaLiq(ByVal g As System.Drawing.Graphics, ByVal rf As Rectangle)
        Dim brushSfondo As Brush
        Dim brush As Brush
        Dim rtitolo As Rectangle
        Dim delta As Integer
        Dim deltaX As Integer
        Dim h As Integer
        Dim hTitolo As Integer

        ' With no results the title takes a third of the area, and margins and row height are zero
        ' because no rows follow. Otherwise the title and the header are each 100 px and there are
        ' three 10 px margins. Rows share what is left: for rf.Height 1000 and 20 results,
        ' Floor((1000 - 200 - 30) / 20) = Floor(38.5) = 38 px, so the rows span 760 px.
        If gs_numris <= 0 Then
            hTitolo = rf.Height / 3
            delta = 0
            deltaX = 0
        Else
            hTitolo = 100
            delta = hTitolo / 10
            deltaX = Math.Floor(((rf.Height - 2 * hTitolo) - 3 * delta) / gs_numris)
        End If
        ' Dark blue brush for all ordinary cell text; it is disposed on every path that leaves
        ' through Exit Sub or the SPT branch.
        brush = New SolidBrush(Color.DarkBlue)
        Dim fnt As Font
        Dim dummyI As Integer

        Dim pn As Pen
        Dim pnFill As Pen = New Pen(Color.DarkBlue)
        Dim rftmp As RectangleF
        Dim rfOmogStr As RectangleF
        Dim rfMediaS As Rectangle
        Dim rfmedia As Rectangle
        Dim rfLivMedia As Rectangle
        Dim rfLivSeed As Rectangle
        Dim rfLivIwa As Rectangle
        Dim rfLivSee As Rectangle
        Dim rfLivTok As Rectangle
        Dim rfQuota As Rectangle
        Dim rfNspt As Rectangle
        Dim rfValSeed As Rectangle
        Dim rfValIwa As Rectangle
        Dim rfValSee As Rectangle
        Dim rfValTok As Rectangle
        Dim rfValMedia As Rectangle
        Dim rfValMediaS As Rectangle


        ' Quote gets a ninth of the inner width and the next six columns a seventh of the rest
        ' each. Media strato takes whatever remains, so the header row ends exactly at the title's
        ' right edge. For an inner width of 900, Quote is 100, the six columns are 114 each (800 /
        ' 7 rounded) and Media strato is 900 - 784 = 116.
        rtitolo = New Rectangle(rf.X + delta, rf.Y + delta, rf.Width - 2 * delta, hTitolo)
        rfQuota = New Rectangle(rtitolo.X, rtitolo.Bottom + delta, rtitolo.Width / 9, hTitolo)
        rfNspt = New Rectangle(rfQuota.Right, rfQuota.Top, (rtitolo.Width - rfQuota.Width) / 7, rfQuota.Height)
        rfLivSeed = New Rectangle(rfNspt.Right, rfQuota.Top, (rtitolo.Width - rfQuota.Width) / 7, rfQuota.Height)
        rfLivIwa = New Rectangle(rfLivSeed.Right, rfQuota.Top, (rtitolo.Width - rfQuota.Width) / 7, rfQuota.Height)
        rfLivSee = New Rectangle(rfLivIwa.Right, rfQuota.Top, (rtitolo.Width - rfQuota.Width) / 7, rfQuota.Height)
        rfLivTok = New Rectangle(rfLivSee.Right, rfQuota.Top, (rtitolo.Width - rfQuota.Width) / 7, rfQuota.Height)
        rfmedia = New Rectangle(rfLivTok.Right, rfQuota.Top, (rtitolo.Width - rfQuota.Width) / 7, rfQuota.Height)
        rfMediaS = New Rectangle(rfmedia.Right, rfQuota.Top, rtitolo.Right - rfmedia.Right, rfQuota.Height)


        ' Value areas start directly under their header cell with no gap and reach 10 px above
        ' rf.Bottom. The Quote area uses delta instead, which is also 10 when rows exist. Row
        ' cells use only each area's Left, Top and Width, so these heights only bound the area.
        rfOmogStr = New Rectangle(rfQuota.X, rfQuota.Bottom, rfQuota.Width, rf.Bottom - delta - rfQuota.Bottom)
        rfLivMedia = New Rectangle(rfNspt.X, rfNspt.Bottom, rfNspt.Width, rf.Bottom - 10 - rfNspt.Bottom)
        rfValSeed = New Rectangle(rfLivSeed.X, rfLivSeed.Bottom, rfLivSeed.Width, rf.Bottom - 10 - rfLivSeed.Bottom)
        rfValIwa = New Rectangle(rfLivIwa.X, rfLivIwa.Bottom, rfLivIwa.Width, rf.Bottom - 10 - rfLivIwa.Bottom)
        rfValSee = New Rectangle(rfLivSee.X, rfLivSee.Bottom, rfLivSee.Width, rf.Bottom - 10 - rfLivSee.Bottom)
        rfValTok = New Rectangle(rfLivTok.X, rfLivTok.Bottom, rfLivTok.Width, rf.Bottom - 10 - rfLivTok.Bottom)
        rfValMedia = New Rectangle(rfmedia.X, rfmedia.Bottom, rfmedia.Width, rf.Bottom - 10 - rfmedia.Bottom)
        rfValMediaS = New Rectangle(rfMediaS.X, rfMediaS.Bottom, rfMediaS.Width, rf.Bottom - 10 - rfMediaS.Bottom)

        ' LineLimit lays out whole lines only, so a text line taller than its cell is not drawn
        ' rather than cut in half.
        Dim stringformat As New StringFormat(StringFormatFlags.LineLimit)

        pn = New Pen(Color.Black, 1)
        ' The title band gets a diagonal gradient from light blue to white. The brush is disposed
        ' at once and the variable is reused later for row shading.
        brushSfondo = New Drawing2D.LinearGradientBrush(rtitolo, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brushSfondo, rtitolo)
        brushSfondo.Dispose()
        ' The title font scales with the title height: 100 / 4.3 ≈ 23 px in the normal layout. For
        ' a DP test only the short title is written.
        fnt = New Font("Times new roman", rtitolo.Height / 4.3, FontStyle.Regular, GraphicsUnit.Pixel)
        stringformat.Alignment = StringAlignment.Center
        stringformat.LineAlignment = StringAlignment.Center

        rftmp = New RectangleF(rtitolo.X, rtitolo.Y, rtitolo.Width, rtitolo.Height)
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Liquefazione per la prova S.P.T. [-]", fnt, brush, rftmp, stringformat)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Liquefazione", fnt, brush, rftmp, stringformat)
        End If

        fnt.Dispose()
        g.DrawRectangle(pn, rtitolo)


        ' The header font is the title height / 6.5, about 15 px for a 100 px title.
        fnt = New Font("Times new roman", rtitolo.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        pn.Dispose()
        pn = New Pen(Color.Black, 1)
        ' The demo notice is drawn in the title band but aligned to its bottom edge, so it sits
        ' below the centred title text.
        If g_dp.DemoAttiva = True Then
            stringformat.Alignment = StringAlignment.Center
            stringformat.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", fnt, Brushes.Red, rftmp, stringformat)
        End If
        ' Only SPT fills the table. DP goes to the message branch further down, and any other test
        ' type leaves just the title on the page.
        If gs_punpro = TipoProva.spt Then
            stringformat.Alignment = StringAlignment.Center
            stringformat.LineAlignment = StringAlignment.Center
            'disengo Intestazione Quote
            rftmp = New RectangleF(rfQuota.X, rfQuota.Y, rfQuota.Width, rfQuota.Height)
            g.DrawString("Quote", fnt, brush, rftmp, stringformat)
            g.DrawRectangle(pn, rfQuota)
            'disegno intestazione Nspt
            rftmp = New RectangleF(rfNspt.X, rfNspt.Y, rfNspt.Width, rfNspt.Height)
            g.DrawString("Nspt", fnt, brush, rftmp, stringformat)
            g.DrawRectangle(pn, rfNspt)
            'disegno Intestazione Seed & Idriss
            rftmp = New RectangleF(rfLivSeed.X, rfLivSeed.Y, rfLivSeed.Width, rfLivSeed.Height)
            g.DrawString("Seed & Idriss", fnt, brush, rftmp, stringformat)
            g.DrawRectangle(pn, rfLivSeed)
            'disegno intestazione Iwasaki & Al.
            rftmp = New RectangleF(rfLivIwa.X, rfLivIwa.Y, rfLivIwa.Width, rfLivIwa.Height)
            g.DrawString("Iwasaki & Al.", fnt, brush, rftmp, stringformat)
            g.DrawRectangle(pn, rfLivIwa)
            'disegno intestazione Seed & Al.
            rftmp = New RectangleF(rfLivSee.X, rfLivSee.Y, rfLivSee.Width, rfLivSee.Height)
            g.DrawString("Seed & Al.", fnt, brush, rftmp, stringformat)
            g.DrawRectangle(pn, rfLivSee)
            'disegno intestazione Tokimatsu & Al.
            rftmp = New RectangleF(rfLivTok.X, rfLivTok.Y, rfLivTok.Width, rfLivTok.Height)
            g.DrawString("Tokimatsu & Yoshimi", fnt, brush, rftmp, stringformat)
            g.DrawRectangle(pn, rfLivTok)
            'disegno media livelli
            rftmp = New RectangleF(rfmedia.X, rfmedia.Y, rfmedia.Width, rfmedia.Height)
            g.DrawString("Media", fnt, brush, rftmp, stringformat)
            g.DrawRectangle(pn, rfmedia)
            'disegno media strati
            rftmp = New RectangleF(rfMediaS.X, rfMediaS.Y, rfMediaS.Width, rfMediaS.Height)
            g.DrawString("Media strato", fnt, brush, rftmp, stringformat)
            g.DrawRectangle(pn, rfMediaS)

            ' With no results the headers stay visible and a red message box 200 px high spans the
            ' full width below them. All drawing objects are released before leaving.
            If gs_numris <= 0 Then
                rftmp = New RectangleF(rfQuota.X, rfQuota.Bottom, rtitolo.Width, 200)
                g.DrawString("Calcoli non eseguiti", fnt, Brushes.Red, rftmp, stringformat)
                g.DrawRectangle(pn, Rectangle.Round(rftmp))
                brush.Dispose()
                pnFill.Dispose()
                pn.Dispose()
                fnt.Dispose()
                stringformat.Dispose()
                Exit Sub
            End If
            fnt.Dispose()
            ' Row text uses a fixed 15 px font, whatever the row height.
            fnt = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
            brushSfondo = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
            stringformat.Alignment = StringAlignment.Center
            stringformat.LineAlignment = StringAlignment.Center
            'DISEGNO QUOTE
            For h = 0 To gs_numris - 1
                ' Row h starts at Top + h × deltaX; with deltaX 38, row 3 starts 114 px below the
                ' area's top.
                rftmp = New RectangleF(rfOmogStr.Left, rfOmogStr.Top + (h * deltaX), rfOmogStr.Width, deltaX)
                If h Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)
                g.DrawString(String.Format("{0:N2}", gs_risz(h)), fnt, brush, rftmp, stringformat)
                g.DrawRectangle(pn, Rectangle.Round(rftmp))
            Next h
            ' Declared with upper bound gs_numris, so it has one more element than there are rows.
            Dim ValoreNspt(gs_numris) As Double
            'DISEGNO Nspt
            brushSfondo.Dispose()
            brushSfondo = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
            ' N at each depth is the CalcNSptQuota value times the total correction
            ' CorrezioneSptTotale at that depth, shown with one decimal.
            For h = 0 To gs_numris - 1
                rftmp = New RectangleF(rfLivMedia.Left, rfLivMedia.Top + (h * deltaX), rfLivMedia.Width, deltaX)
                If h Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)
                If gs_punpro = TipoProva.spt Then
                    ValoreNspt(h) = CalcNSptQuota(gs_risz(h)) * CorrezioneSptTotale(gs_risz(h))
                Else
                    ModuleDP.CalcNdpQuota(gs_risz(h), ValoreNspt(h), dummyI)
                End If

                g.DrawString(String.Format("{0:N1}", ValoreNspt(h)), fnt, brush, rftmp, stringformat)
                g.DrawRectangle(pn, Rectangle.Round(rftmp))
            Next h
            ' Each of the four method columns shows values only when its flag is set. Otherwise
            ' one tall cell covering all rows is outlined and given a vertical "not calculated"
            ' notice. Values come from gs_liq_fi_sid, _iwa, _see and _tok, indexed like gs_risz.
            If gs_spt_liq_sid = True Then
                'disegno Seed & Idriss
                brushSfondo.Dispose()
                brushSfondo = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For h = 0 To gs_numris - 1
                    rftmp = New RectangleF(rfValSeed.Left, rfValSeed.Top + (h * deltaX), rfValSeed.Width, deltaX)
                    If h Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)
                    g.DrawString(String.Format("{0:N2}", gs_liq_fi_sid(h)), fnt, brush, rftmp, stringformat)
                    g.DrawRectangle(pn, Rectangle.Round(rftmp))
                Next h
            Else
                ' The height deltaX × gs_numris makes the notice cell line up with the rows in the
                ' neighbouring columns.
                rftmp = New RectangleF(rfValSeed.Left, rfValSeed.Top, rfValSeed.Width, deltaX * gs_numris)
                g.DrawRectangle(pn, Rectangle.Round(rftmp))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rftmp), g)
            End If
            If gs_spt_liq_iwa = True Then
                'disegno Iwasaki
                brushSfondo.Dispose()
                brushSfondo = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For h = 0 To gs_numris - 1
                    rftmp = New RectangleF(rfValIwa.Left, rfValIwa.Top + (h * deltaX), rfValIwa.Width, deltaX)
                    If h Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)
                    g.DrawString(String.Format("{0:N2}", gs_liq_fi_iwa(h)), fnt, brush, rftmp, stringformat)
                    g.DrawRectangle(pn, Rectangle.Round(rftmp))
                Next h
            Else
                rftmp = New RectangleF(rfValIwa.Left, rfValIwa.Top, rfValIwa.Width, deltaX * gs_numris)
                g.DrawRectangle(pn, Rectangle.Round(rftmp))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rftmp), g)
            End If
            If gs_spt_liq_see = True Then
                'disegno Seed & Al
                brushSfondo.Dispose()
                brushSfondo = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For h = 0 To gs_numris - 1
                    rftmp = New RectangleF(rfValSee.Left, rfValSee.Top + (h * deltaX), rfValSee.Width, deltaX)
                    If h Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)
                    g.DrawString(String.Format("{0:N2}", gs_liq_fi_see(h)), fnt, brush, rftmp, stringformat)
                    g.DrawRectangle(pn, Rectangle.Round(rftmp))
                Next h
            Else
                rftmp = New RectangleF(rfValSee.Left, rfValSee.Top, rfValSee.Width, deltaX * gs_numris)
                g.DrawRectangle(pn, Rectangle.Round(rftmp))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rftmp), g)
            End If
            If gs_spt_liq_tok = True Then
                'disegno Tokiswhi & Al
                brushSfondo.Dispose()
                brushSfondo = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For h = 0 To gs_numris - 1
                    rftmp = New RectangleF(rfValTok.Left, rfValTok.Top + (h * deltaX), rfValTok.Width, deltaX)
                    If h Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)
                    g.DrawString(String.Format("{0:N2}", gs_liq_fi_tok(h)), fnt, brush, rftmp, stringformat)
                    g.DrawRectangle(pn, Rectangle.Round(rftmp))
                Next h
            Else
                rftmp = New RectangleF(rfValTok.Left, rfValTok.Top, rfValTok.Width, deltaX * gs_numris)
                g.DrawRectangle(pn, Rectangle.Round(rftmp))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rftmp), g)
            End If

            'disegno media
            brushSfondo.Dispose()
            brushSfondo = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For h = 0 To gs_numris - 1
                rftmp = New RectangleF(rfValMedia.Left, rfValMedia.Top + (h * deltaX), rfValMedia.Width, deltaX)
                If h Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)
                g.DrawString(String.Format("{0:N2}", gs_liq_fi_med(h)), fnt, brush, rftmp, stringformat)
                g.DrawRectangle(pn, Rectangle.Round(rftmp))
            Next h


            'DISEGNA STRATIGRAFIA
            Dim MediaStr(gs_nrostr) As Integer
            ' Per-layer accumulators: ValStr sums the positive averages, MediaStr counts them, and
            ' ContStr counts rows. All three are indexed by the layer number StratoQuota returns,
            ' which must lie in 0..gs_nrostr or the access throws.
            Dim ContStr(gs_nrostr) As Integer
            Dim istr(gs_numris) As Double
            Dim ValStr(gs_nrostr) As Double
            Dim ss As Integer
            ' Clears sums and counts for layers 0..gs_nrostr-1 before the rows are accumulated.
            For h = 0 To gs_nrostr - 1
                ValStr(h) = 0
                MediaStr(h) = 0
                If h <= UBound(ValoreNspt) Then ValoreNspt(h) = 0
                ss = 0
            Next h
            brushSfondo.Dispose()
            brushSfondo = New SolidBrush(Color.FromArgb(255, 255, 220, 210))
            Dim sp As Integer
            ' Consecutive rows in the same layer form a run, and each run becomes one merged cell
            ' in the Media strato column. The cell is drawn when the layer changes, and once more
            ' at the last row. ss counts rows already covered, so a run starts at (ss -
            ' ContStr(sp)) × deltaX. Example with layers 1, 1, 2: at row 2 ss becomes 2 and layer
            ' 1 gets a two-row cell at row 0; at the last row ss becomes 3 and layer 2 gets a
            ' one-row cell at row 2.
            For h = 0 To gs_numris - 1
                istr(h) = StratoQuota(gs_risz(h))
                ' The first row opens the group of the layer StratoQuota gives for it.
                If h = 0 Then
                    ' CInt turns the Double layer number stored in istr into an array index.
                    sp = CInt(istr(h))
                    ' A zero or negative average still counts as a row of the layer but is left
                    ' out of both the sum and the divisor, so it does not lower the layer average.
                    If gs_liq_fi_med(h) > 0 Then
                        ValStr(sp) = ValStr(sp) + gs_liq_fi_med(h)
                        MediaStr(sp) = MediaStr(sp) + 1

                    End If
                    ContStr(sp) = ContStr(sp) + 1

                Else

                    ' The layer has changed, so the open run for sp is drawn before sp moves to
                    ' the new layer.
                    If istr(h) <> sp Then

                        ss = ss + ContStr(sp)
                        rftmp = New RectangleF(rfValMediaS.Left, rfValMediaS.Top + ((ss - ContStr(sp)) * deltaX), rfValMediaS.Width, deltaX * ContStr(sp))
                        ' Shading here follows the parity of the layer number, not of the row, so
                        ' a whole run is either shaded or not.
                        If sp Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)
                        ' A nonzero sum means at least one positive value was counted, so
                        ' MediaStr(sp) is at least 1 and the division is defined. A layer with no
                        ' positive value shows 0.
                        If ValStr(sp) <> 0 Then
                            g.DrawString(String.Format("{0:N2}", ValStr(sp) / MediaStr(sp)), fnt, brush, rftmp, stringformat)
                        Else
                            g.DrawString(CStr(0), fnt, brush, rftmp, stringformat)
                        End If
                        g.DrawRectangle(pn, Rectangle.Round(rftmp))
                        sp = CInt(istr(h))
                    End If
                    If gs_liq_fi_med(h) > 0 Then
                        ValStr(sp) = ValStr(sp) + gs_liq_fi_med(h)
                        MediaStr(sp) = MediaStr(sp) + 1
                    End If
                    ContStr(sp) = ContStr(sp) + 1

                End If
                ' The last row has no following layer change, so the open run is closed here. With
                ' a single result this is the only cell drawn.
                If h = gs_numris - 1 Then
                    ss = ss + ContStr(sp)
                    rftmp = New RectangleF(rfValMediaS.Left, rfValMediaS.Top + ((ss - ContStr(sp)) * deltaX), rfValMediaS.Width, deltaX * ContStr(sp))
                    If sp Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)
                    If ValStr(sp) <> 0 Then
                        g.DrawString(String.Format("{0:N2}", ValStr(sp) / MediaStr(sp)), fnt, brush, rftmp, stringformat)
                    Else
                        g.DrawString(CStr(0), fnt, brush, rftmp, stringformat)
                    End If
                    g.DrawRectangle(pn, Rectangle.Round(rftmp))
                End If

            Next h

            ' The SPT path releases its objects here; the StringFormat is released after the If
            ' block.
            brush.Dispose()
            brushSfondo.Dispose()
            pnFill.Dispose()
            pn.Dispose()
            fnt.Dispose()
        ElseIf gs_punpro = TipoProva.dp Then
            ' DP has no liquefaction calculation. A red message in a 200 px box is placed right
            ' under the title, with a font of title height / 5.
            fnt.Dispose()
            fnt = New Font("Times new roman", rtitolo.Height / 5, FontStyle.Regular, GraphicsUnit.Pixel)

            rftmp = New RectangleF(rtitolo.X, rtitolo.Bottom, rtitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti per la prova D.P.", fnt, Brushes.Red, rftmp, stringformat)
            g.DrawRectangle(pn, Rectangle.Round(rftmp))
            brush.Dispose()
            pnFill.Dispose()
            pn.Dispose()
            fnt.Dispose()
            stringformat.Dispose()
            Exit Sub
        End If
        ' Reached by the SPT path and by any test type that is neither SPT nor DP.
        stringformat.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the density/consistency table: title, three headers (depth, N, A.G.I. class) and one
    ''' row per result. Each class comes from the lithology of the layer containing the depth,
    ''' together with N. Each label drawn is also stored in gs_risspt_addens(h), so painting this
    ''' page also fills that array.
    ''' </summary>
    Private Sub DisegnaAddens(ByVal g As System.Drawing.Graphics, ByVal rf As Rectangle)
        Dim brushSfondo As Brush
        Dim brush As Brush
        Dim rtitolo As Rectangle
        Dim delta As Integer
        Dim deltaX As Integer
        Dim h As Integer
        Dim hTitolo As Integer

        ' Same sizing rule as in DisegnaLiq: 100 px title and header, 10 px margins, and rows
        ' sharing the rest evenly.
        If gs_numris <= 0 Then
            hTitolo = rf.Height / 3
            delta = 0
            deltaX = 0
        Else
            hTitolo = 100
            delta = hTitolo / 10
            deltaX = Math.Floor(((rf.Height - 2 * hTitolo) - 3 * delta) / gs_numris)
        End If
        brush = New SolidBrush(Color.DarkBlue)
        Dim fnt As Font
        Dim Litol As Litologia
        Dim Nspt As Double()
        Dim pn As Pen
        Dim pnFill As Pen = New Pen(Color.DarkBlue)
        Dim l As Integer
        Dim Rectang As Rectangle
        Dim rftmp As RectangleF
        Dim rftot As Rectangle
        Dim rfmedia As Rectangle
        Dim rfValMedia As Rectangle
        Dim rfAddens As Rectangle
        Dim rfQuota As Rectangle
        Dim dummyI As Integer

        rtitolo = New Rectangle(rf.X + delta, rf.Y + delta, rf.Width - 2 * delta, hTitolo)
        ' Quote takes a quarter of the inner width, N a third of the rest, and the class column
        ' the remainder; for 900 px that is 225, 225 and 450. rfmedia, rftot and Rectang are the
        ' data areas under Quote, N and the class header.
        rfQuota = New Rectangle(rtitolo.X, rtitolo.Bottom + delta, rtitolo.Width / 4, hTitolo)
        rfValMedia = New Rectangle(rfQuota.Right, rfQuota.Top, (rtitolo.Width - rfQuota.Width) / 3, rfQuota.Height)
        rfAddens = New Rectangle(rfValMedia.Right, rfQuota.Top, rtitolo.Right - rfValMedia.Right, rfQuota.Height)
        rfmedia = New Rectangle(rfQuota.X, rfQuota.Bottom, rfQuota.Width, rf.Bottom - delta - rfQuota.Bottom)
        rftot = New Rectangle(rfValMedia.X, rfValMedia.Bottom, rfValMedia.Width, rf.Bottom - delta - rfValMedia.Bottom)
        Rectang = New Rectangle(rfAddens.X, rfAddens.Bottom, rfAddens.Width, rf.Bottom - delta - rfAddens.Bottom)

        Dim stringformat As New StringFormat(StringFormatFlags.LineLimit)

        pn = New Pen(Color.Black, 1)
        brushSfondo = New Drawing2D.LinearGradientBrush(rtitolo, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(brushSfondo, rtitolo)
        brushSfondo.Dispose()
        ' The title font is the title height / 5.5, about 18 px for a 100 px title.
        fnt = New Font("Times new roman", rtitolo.Height / 5.5, FontStyle.Regular, GraphicsUnit.Pixel)
        stringformat.Alignment = StringAlignment.Center
        stringformat.LineAlignment = StringAlignment.Center
        rftmp = New RectangleF(rtitolo.X, rtitolo.Y, rtitolo.Width, rtitolo.Height)

        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati valutazione Stato di Addesamento per la prova S.P.T.", fnt, brush, rftmp, stringformat)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati valutazione Stato di Addesamento per la prova D.P.", fnt, brush, rftmp, stringformat)
        End If

        fnt.Dispose()
        g.DrawRectangle(pn, rtitolo)

        fnt = New Font("Times new roman", rtitolo.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        pn.Dispose()
        pn = New Pen(Color.Black, 1)
        If g_dp.DemoAttiva = True Then
            stringformat.Alignment = StringAlignment.Center
            stringformat.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", fnt, Brushes.Red, rftmp, stringformat)
        End If
        stringformat.Alignment = StringAlignment.Center
        stringformat.LineAlignment = StringAlignment.Center

        rftmp = New RectangleF(rfQuota.X, rfQuota.Y, rfQuota.Width, rfQuota.Height)
        g.DrawString("Quote", fnt, brush, rftmp, stringformat)
        g.DrawRectangle(pn, rfQuota)

        rftmp = New RectangleF(rfValMedia.X, rfValMedia.Y, rfValMedia.Width, rfValMedia.Height)
        ' The N header reads Nspt or Ndp by test type; unlike the liquefaction page, both types
        ' get data rows here.
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Nspt", fnt, brush, rftmp, stringformat)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Ndp", fnt, brush, rftmp, stringformat)
        End If
        g.DrawRectangle(pn, rfValMedia)


        rftmp = New RectangleF(rfAddens.X, rfAddens.Y, rfAddens.Width, rfAddens.Height)
        g.DrawString("Classificazione A.G.I.", fnt, brush, rftmp, stringformat)

        g.DrawRectangle(pn, rfAddens)

        ' No results: a red message below the headers, then an early exit after releasing the
        ' drawing objects.
        If gs_numris <= 0 Then
            rftmp = New RectangleF(rfQuota.X, rfQuota.Bottom, rtitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", fnt, Brushes.Red, rftmp, stringformat)
            g.DrawRectangle(pn, Rectangle.Round(rftmp))
            brush.Dispose()
            pnFill.Dispose()
            pn.Dispose()
            fnt.Dispose()
            stringformat.Dispose()
            Exit Sub
        End If
        fnt.Dispose()
        fnt = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        brushSfondo = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        stringformat.Alignment = StringAlignment.Center
        stringformat.LineAlignment = StringAlignment.Center
        'DISEGNO QUOTE
        For h = 0 To gs_numris - 1
            rftmp = New RectangleF(rfmedia.Left, rfmedia.Top + (h * deltaX), rfmedia.Width, deltaX)
            If h Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)
            g.DrawString(String.Format("{0:N2}", gs_risz(h)), fnt, brush, rftmp, stringformat)
            g.DrawRectangle(pn, Rectangle.Round(rftmp))
        Next h
        ' ReDim with upper bound gs_numris gives gs_numris + 1 elements.
        ReDim Nspt(gs_numris)
        'DISEGNO Nspt
        brushSfondo.Dispose()
        brushSfondo = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        For h = 0 To gs_numris - 1
            rftmp = New RectangleF(rftot.Left, rftot.Top + (h * deltaX), rftot.Width, deltaX)
            If h Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)
            ' For SPT, N is the depth's value times its total correction. For DP, CalcNdpQuota
            ' receives Nspt(h) as its second argument, and the value printed is whatever that
            ' element holds afterwards. Two decimals are shown here, against one in the
            ' liquefaction table.
            If gs_punpro = TipoProva.spt Then
                Nspt(h) = CalcNSptQuota(gs_risz(h)) * CorrezioneSptTotale(gs_risz(h))
            Else
                ModuleDP.CalcNdpQuota(gs_risz(h), Nspt(h), dummyI)
            End If

            g.DrawString(String.Format("{0:N2}", Nspt(h)), fnt, brush, rftmp, stringformat)
            g.DrawRectangle(pn, Rectangle.Round(rftmp))
        Next h
        'DISEGNO Addensamento
        brushSfondo.Dispose()
        brushSfondo = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
        For h = 0 To gs_numris - 1
            rftmp = New RectangleF(Rectang.Left, Rectang.Top + (h * deltaX), Rectang.Width, deltaX)
            If h Mod 2 <> 0 Then g.FillRectangle(brushSfondo, rftmp)

            ' The row's layer comes from StratoQuota at its depth, and that layer's gs_punret
            ' entry is mapped to a lithology by RetinoClassificazione2.
            l = StratoQuota(gs_risz(h))
            Litol = RetinoClassificazione2(gs_punret(l))
            ' Granular scale on N: ≤4 Sciolto, ≤10 Poco addensato, ≤30 Moder. addensato, ≤50
            ' Addensato, above 50 Molto addensato; for example N = 12 gives Moder. addensato.
            ' ArgillaSabbiosa and SabbiaArgillosa also appear in the cohesive list, but this test
            ' comes first, so they get this scale.
            If Litol = Litologia.SabbiaFine Or _
                Litol = Litologia.SabbiaMedia Or _
                Litol = Litologia.SabbiaGrossa Or _
                Litol = Litologia.LimoSabbioso Or _
                Litol = Litologia.ArgillaSabbiosa Or _
                Litol = Litologia.SabbiaArgillosa Or _
                Litol = Litologia.SabbiaConFinePlastico Or _
                Litol = Litologia.SabbiaGhiaia Or _
                Litol = Litologia.SabbiaLimosa Then
                'sabbie e limi non coesivi
                If Nspt(h) <= 4 Then
                    ' A NaN N fails every comparison, so no label is drawn and gs_risspt_addens(h)
                    ' keeps whatever it held before.
                    g.DrawString("Sciolto", fnt, brush, rftmp, stringformat)
                    gs_risspt_addens(h) = "Sciolto"
                ElseIf Nspt(h) > 4 And Nspt(h) <= 10 Then
                    g.DrawString("Poco addensato", fnt, brush, rftmp, stringformat)
                    gs_risspt_addens(h) = "Poco addensato"
                ElseIf Nspt(h) > 10 And Nspt(h) <= 30 Then
                    g.DrawString("Moder. addensato", fnt, brush, rftmp, stringformat)
                    gs_risspt_addens(h) = "Moder. addensato"
                ElseIf Nspt(h) > 30 And Nspt(h) <= 50 Then
                    g.DrawString("Addensato", fnt, brush, rftmp, stringformat)
                    gs_risspt_addens(h) = "Addensato"
                ElseIf Nspt(h) > 50 Then
                    g.DrawString("Molto addensato", fnt, brush, rftmp, stringformat)
                    gs_risspt_addens(h) = "Molto addensato"
                End If
            ElseIf Litol = Litologia.ArgillaAltPl Or _
                Litol = Litologia.ArgillaBasPl Or _
                Litol = Litologia.ArgillaMedPl Or _
                Litol = Litologia.Argilliti Or _
                Litol = Litologia.ArgillaMarnosa Or _
                Litol = Litologia.ArgillaLimosa Or _
                Litol = Litologia.ArgillaSabbiosa Or _
                Litol = Litologia.LimoArgilloso Or _
                Litol = Litologia.SabbiaArgillosa Or _
                Litol = Litologia.Limo Then
                'argille e limi coesivi
                If Nspt(h) <= 2 Then
                    ' Cohesive scale on N: ≤2 Privo di consistenza, ≤4 Poco consistente, ≤8 Moder.
                    ' consistente, ≤15 Consistente, ≤30 Molto consistente, above 30 Estrem
                    ' consistente. Upper bounds are inclusive, so N = 8 is Moder. consistente.
                    g.DrawString("Privo di consistenza", fnt, brush, rftmp, stringformat)
                    gs_risspt_addens(h) = "Privo di consistenza"
                ElseIf Nspt(h) > 2 And Nspt(h) <= 4 Then
                    g.DrawString("Poco consistente", fnt, brush, rftmp, stringformat)
                    gs_risspt_addens(h) = "Poco consistente"
                ElseIf Nspt(h) > 4 And Nspt(h) <= 8 Then
                    g.DrawString("Moder. consistente", fnt, brush, rftmp, stringformat)
                    gs_risspt_addens(h) = "Moder. consistente"
                ElseIf Nspt(h) > 8 And Nspt(h) <= 15 Then
                    g.DrawString("Consistente", fnt, brush, rftmp, stringformat)
                    gs_risspt_addens(h) = "Consistente"
                ElseIf Nspt(h) > 15 And Nspt(h) <= 30 Then
                    g.DrawString("Molto consistente", fnt, brush, rftmp, stringformat)
                    gs_risspt_addens(h) = "Molto consistente"
                ElseIf Nspt(h) > 30 Then
                    g.DrawString("Estrem consistente", fnt, brush, rftmp, stringformat)
                    gs_risspt_addens(h) = "Estrem consistente"
                End If
            Else
                ' A lithology in neither list is labelled Non valutata, whatever N is.
                g.DrawString("Non valutata", fnt, brush, rftmp, stringformat)
                gs_risspt_addens(h) = "Non valutata"
            End If

            g.DrawRectangle(pn, Rectangle.Round(rftmp))
        Next h

        ' Objects created here are released; Brushes.Red is a shared stock brush and is not
        ' disposed.
        brush.Dispose()
        brushSfondo.Dispose()
        pnFill.Dispose()
        pn.Dispose()
        fnt.Dispose()
        stringformat.Dispose()
    End Sub
    ''' <summary>
    ''' Writes the red text "Risultati Non Calcolati" vertically, centred in the given cell. The
    ''' font size is a quarter of the cell width, for example 28.5 px for a 114 px column.
    ''' </summary>
    Private Sub DisegnaGraficoNonDisponibile(ByVal rd As Rectangle, ByVal g As Graphics)
        Dim rfsonda As RectangleF
        Dim stringformat As New StringFormat(StringFormatFlags.DirectionVertical)
        Dim fntsonda As Font
        fntsonda = New Font("Times new roman", rd.Width / 4, FontStyle.Regular, GraphicsUnit.Pixel)
        stringformat.Alignment = StringAlignment.Center
        stringformat.LineAlignment = StringAlignment.Center
        rfsonda = New RectangleF(rd.X, rd.Y, rd.Width, rd.Height)
        g.DrawString("Risultati Non Calcolati", fntsonda, Brushes.Red, rfsonda, stringformat)
        fntsonda.Dispose()
        stringformat.Dispose()
    End Sub
    ''' <summary>
    ''' The copy button delegates to CopiaInAppuntiDr.
    ''' </summary>
    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppuntiDr()
    End Sub
    ''' <summary>
    ''' The save button offers JPG first (FilterIndex is 1-based) with "*.jpg" prefilled as the
    ''' name. Only a dialog closed with OK passes the chosen path to SalvaDisegnoDr.
    ''' </summary>
    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SalvaDisegnoDr(SaveFileDialog1.FileName)
        End If
    End Sub
End Class

' Draws the edometric deformation modulus summary for an SPT or DP test into a target rectangle on
' a Graphics surface. It lays out a title band, a header row and one table row per depth. The
' table has six columns: depth, blow count, Farrent value, Menzebach & Malcev value, mean value,
' and a per-layer mean. The per-layer mean cell is merged vertically across consecutive rows of
' the same layer. All values are read from gs_ state that must be filled before painting,
' including gs_numris rows of gs_risz and the gs_risspt_m_ arrays.
Imports System.Drawing
Imports System.Windows.Forms
Partial Public Class RiepilogoSpt
    Inherits Form
    Private Sub DisegnaM(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim d As Integer
        Dim id As Integer
        Dim ih As Integer

        ' With no results the title and header bands are sized to a third of the height with no
        ' margin and zero row height. Otherwise they are fixed 100 px bands with a 10 px margin,
        ' and the remaining height is split evenly into rows.
        If gs_numris <= 0 Then
            id = rf.Height / 3
            ih = 0
            d = 0
        Else
            id = 100
            ih = id / 10
            ' For example, rf.Height 830 and 20 rows give (830 - 200 - 30) / 20 = 30 px per row.
            d = Math.Floor((rf.Height - (2 * id) - (3 * ih)) / gs_numris)
        End If

        Dim br As Brush

        Dim hbr As Brush = New SolidBrush(Color.DarkBlue)

        Dim pen As Pen = New Pen(Color.DarkBlue)

        Dim font As Font = Nothing
        Dim ns As StringFormat = New StringFormat(StringFormatFlags.LineLimit)
        Dim jk As Integer
        Dim ncolpi() As Double
        Dim nrstr As Integer
        Dim nstr As Integer
        Dim pms() As Double
        Dim nst As Integer
        Dim rec As RectangleF

        Dim rt As Pen
        rt = New Pen(Color.Black, 1)

        Dim ir1 As Rectangle
        Dim ir2 As Rectangle
        Dim ir3 As Rectangle
        Dim ir4 As Rectangle
        Dim ir5 As Rectangle
        Dim ir6 As Rectangle
        Dim ir7 As Rectangle

        Dim rtot As Rectangle = New Rectangle(rf.X + ih, rf.Y + ih, rf.Width - (2 * ih), id)

        ' The first column takes a seventh of the width and the next four split the rest in
        ' fifths. Under implicit Double-to-Integer rounding a width of 703 gives 100 then 121
        ' each.
        Dim ii1 As Rectangle = New Rectangle(rtot.X, rtot.Bottom + ih, rtot.Width / 7, id)
        Dim ii2 As Rectangle = New Rectangle(ii1.Right, ii1.Top, (rtot.Width - ii1.Width) / 5, ii1.Height)
        ir3 = New Rectangle(ii2.Right, ii1.Top, (rtot.Width - ii1.Width) / 5, ii1.Height)
        ir4 = New Rectangle(ir3.Right, ii1.Top, (rtot.Width - ii1.Width) / 5, ii1.Height)
        ir5 = New Rectangle(ir4.Right, ii1.Top, (rtot.Width - ii1.Width) / 5, ii1.Height)
        ' The last column takes whatever is left up to rtot.Right, so rounding never leaves a gap
        ' at the right edge; with a width of 703 it gets 119.
        ir6 = New Rectangle(ir5.Right, ii1.Top, rtot.Right - ir5.Right, ii1.Height)
        ' Body columns sit under their header cells and reach down to the bottom margin; rows are
        ' stacked inside them at height d.
        ir7 = New Rectangle(ii1.X, ii1.Bottom, ii1.Width, rf.Bottom - ih - ii1.Bottom)
        Dim ir11 As Rectangle = New Rectangle(ii2.X, ii2.Bottom, ii2.Width, rf.Bottom - ih - ii2.Bottom)
        ir1 = New Rectangle(ir3.X, ir3.Bottom, ir3.Width, rf.Bottom - ih - ir3.Bottom)
        ir2 = New Rectangle(ir4.X, ir4.Bottom, ir4.Width, rf.Bottom - ih - ir4.Bottom)
        Dim ir8 As Rectangle = New Rectangle(ir5.X, ir5.Bottom, ir5.Width, rf.Bottom - ih - ir5.Bottom)
        Dim ir9 As Rectangle = New Rectangle(ir6.X, ir6.Bottom, ir6.Width, rf.Bottom - ih - ir6.Bottom)

        br = New Drawing2D.LinearGradientBrush(rtot, _
                                                    Color.FromArgb(255, 137, 172, 228), _
                                                         Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br, rtot)
        br.Dispose()

        ' Font size is in pixels and scales with the band height, about 16.7 px for a 100 px band.
        font = New Font("Times new roman", rtot.Height / 6, FontStyle.Regular, GraphicsUnit.Pixel)

        ns.Alignment = StringAlignment.Center
        ns.LineAlignment = StringAlignment.Center

        rec = New RectangleF(rtot.X, rtot.Y, rtot.Width, rtot.Height)

        ' Only the SPT and DP test types get a title; any other value leaves the band empty.
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Modulo di Deformazione Edometrica per la prova S.P.T. " & umis_tens_scritta, font, hbr, rec, ns)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Modulo di Deformazione Edometrica per la prova D.P. " & umis_tens_scritta, font, hbr, rec, ns)
        End If
        font.Dispose()

        g.DrawRectangle(rt, rtot)

        font = New Font("Times new roman", rtot.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        rt.Dispose()
        rt = New Pen(Color.Black, 1)

        ' The demo notice reuses the title rectangle but is aligned to its bottom edge, so it does
        ' not overlap the centred title.
        If g_dp.DemoAttiva Then
            ns.Alignment = StringAlignment.Center
            ns.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, rec, ns)
        End If

        ns.Alignment = StringAlignment.Center
        ns.LineAlignment = StringAlignment.Center

        rec = New RectangleF(ii1.X, ii1.Y, ii1.Width, ii1.Height)
        g.DrawString("Quote", font, hbr, rec, ns)
        g.DrawRectangle(rt, ii1)

        rec = New RectangleF(ii2.X, ii2.Y, ii2.Width, ii2.Height)
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Nspt", font, hbr, rec, ns)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Ndp", font, hbr, rec, ns)
        End If

        g.DrawRectangle(rt, ii2)

        rec = New RectangleF(ir3.X, ir3.Y, ir3.Width, ir3.Height)
        g.DrawString("Farrent", font, hbr, rec, ns)
        g.DrawRectangle(rt, ir3)

        rec = New RectangleF(ir4.X, ir4.Y, ir4.Width, ir4.Height)
        g.DrawString("Menzebach & Malcev", font, hbr, rec, ns)
        g.DrawRectangle(rt, ir4)

        rec = New RectangleF(ir5.X, ir5.Y, ir5.Width, ir5.Height)
        g.DrawString("Media", font, hbr, rec, ns)
        g.DrawRectangle(rt, ir5)

        rec = New RectangleF(ir6.X, ir6.Y, ir6.Width, ir6.Height)
        g.DrawString("Media strato", font, hbr, rec, ns)
        g.DrawRectangle(rt, ir6)

        ' With no results, a red notice replaces the table and every GDI object created so far is
        ' disposed before the early return.
        If gs_numris <= 0 Then
            rec = New RectangleF(ii1.X, ii1.Bottom, rtot.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, rec, ns)
            g.DrawRectangle(rt, Rectangle.Round(rec))
            hbr.Dispose()
            pen.Dispose()
            rt.Dispose()
            font.Dispose()
            ns.Dispose()
            Exit Sub
        End If

        font.Dispose()
        font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)

        br = New SolidBrush(Color.FromArgb(255, 137, 172, 228))

        ns.Alignment = StringAlignment.Center
        ns.LineAlignment = StringAlignment.Center

        ' Alternate rows (odd jk) get a tinted fill; the same striping pattern is repeated in
        ' every column below.
        For jk = 0 To gs_numris - 1
            rec = New RectangleF(ir7.Left, ir7.Top + (jk * d), ir7.Width, d)
            If Not (jk Mod 2) = 0 Then
                g.FillRectangle(br, rec)
            End If

            g.DrawString(String.Format("{0:N2}", gs_risz(jk)), font, hbr, rec, ns)
            g.DrawRectangle(rt, Rectangle.Round(rec))
        Next jk

        ' ncolpi holds one blow count per row for this column only.
        ReDim ncolpi(gs_numris)
        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 186, 166))


        For jk = 0 To gs_numris - 1
            rec = New RectangleF(ir11.Left, ir11.Top + (jk * d), ir11.Width, d)
            If Not (jk Mod 2) = 0 Then
                g.FillRectangle(br, rec)
            End If

            ' For SPT the depth's blow count is multiplied by the total correction factor for that
            ' depth.
            If gs_punpro = TipoProva.spt Then

                ncolpi(jk) = CalcNSptQuota(gs_risz(jk)) * (CorrezioneSptTotale(gs_risz(jk)))

            Else

                ' For DP the cell shows whatever ncolpi(jk) holds after this call.
                CalcNdpQuota(gs_risz(jk), ncolpi(jk), nst)

            End If

            g.DrawString(String.Format("{0:N1}", ncolpi(jk)), font, hbr, rec, ns)
            g.DrawRectangle(rt, Rectangle.Round(rec))
        Next jk

        ' When the Farrent result is not enabled, a single cell spanning all rows shows the
        ' not-available graphic instead of values.
        If gs_spt_m_farrent Then

            br.Dispose()
            br = New SolidBrush(Color.FromArgb(255, 227, 238, 255))

            For jk = 0 To gs_numris - 1
                rec = New RectangleF(ir1.Left, ir1.Top + (jk * d), ir1.Width, d)
                If Not (jk Mod 2) = 0 Then
                    g.FillRectangle(br, rec)
                End If

                g.DrawString(String.Format("{0:N0}", gs_risspt_m_farrent(jk)), font, hbr, rec, ns)
                g.DrawRectangle(rt, Rectangle.Round(rec))
            Next jk
        Else
            rec = New RectangleF(ir1.Left, ir1.Top, ir1.Width, d * gs_numris)
            g.DrawRectangle(rt, Rectangle.Round(rec))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rec), g)
        End If

        If gs_spt_m_menzmal Then
            br.Dispose()
            br = New SolidBrush(Color.FromArgb(255, 227, 238, 255))

            For jk = 0 To gs_numris - 1
                rec = New RectangleF(ir2.Left, ir2.Top + (jk * d), ir2.Width, d)
                If Not (jk Mod 2) = 0 Then
                    g.FillRectangle(br, rec)
                End If

                g.DrawString(String.Format("{0:N0}", gs_risspt_m_menzmal(jk)), font, hbr, rec, ns)
                g.DrawRectangle(rt, Rectangle.Round(rec))
            Next jk
        Else
            rec = New RectangleF(ir2.Left, ir2.Top, ir2.Width, d * gs_numris)
            g.DrawRectangle(rt, Rectangle.Round(rec))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rec), g)
        End If

        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 227, 238, 255))


        ' The mean column is always drawn, with no availability check.
        For jk = 0 To gs_numris - 1
            rec = New RectangleF(ir8.Left, ir8.Top + (jk * d), ir8.Width, d)
            If Not (jk Mod 2) = 0 Then
                g.FillRectangle(br, rec)
            End If

            g.DrawString(String.Format("{0:N0}", gs_risspt_m_medio(jk)), font, hbr, rec, ns)
            g.DrawRectangle(rt, Rectangle.Round(rec))
        Next jk

        ' nn counts positive means per layer, nns counts rows per layer, and baa sums the positive
        ' means. Each array has a slot per layer index up to gs_nrostr.
        Dim nn() As Integer
        Dim nns() As Integer
        Dim baa() As Double
        ReDim nn(gs_nrostr)
        ReDim nns(gs_nrostr)
        ReDim pms(gs_numris)
        ReDim baa(gs_nrostr)

        For jk = 0 To gs_nrostr - 1
            baa(jk) = 0
            nn(jk) = 0
            If jk <= UBound(ncolpi) Then ncolpi(jk) = 0
            nrstr = 0
        Next jk

        br.Dispose()
        br = New SolidBrush(Color.FromArgb(255, 255, 220, 210))


        ' pms(jk) is the layer index of row jk. A run of consecutive rows with the same index
        ' forms one merged cell in the last column.
        For jk = 0 To gs_numris - 1
            pms(jk) = StratoQuota(gs_risz(jk))
            ' The first row is counted in the slot of the layer that pms(0) gives.
            If jk = 0 Then
                nstr = pms(jk)
                If gs_risspt_m_medio(jk) > 0 Then
                    baa(nstr) = baa(nstr) + gs_risspt_m_medio(jk)
                    nn(nstr) += 1
                End If
                nns(nstr) += 1
            Else
                ' A layer change closes the previous run. nrstr becomes the running count of rows
                ' already placed, so the run starts at row nrstr - nns(nstr).
                If Not pms(jk) = nstr Then
                    nrstr += nns(nstr)
                    ' For example, with layers 0,0,1,1,1 the change at jk = 2 gives nrstr = 2. The
                    ' layer 0 cell then starts at row 0 with height 2d.
                    rec = New RectangleF(ir9.Left, ir9.Top + ((nrstr - nns(nstr)) * d), ir9.Width, d * nns(nstr))

                    ' Shading here follows the parity of the layer index, not of the row.
                    If Not (nstr Mod 2) = 0 Then
                        g.FillRectangle(br, rec)
                    End If
                    ' The average uses only rows whose mean was positive. With values 0, 40 and 60
                    ' it is 100 / 2 = 50; if no row was positive it shows 0.
                    If baa(nstr) <> 0 Then
                        g.DrawString(String.Format("{0:N0}", baa(nstr) / nn(nstr)), font, hbr, rec, ns)
                    Else
                        g.DrawString(0, font, hbr, rec, ns)
                    End If
                    g.DrawRectangle(rt, Rectangle.Round(rec))

                    nstr = pms(jk)
                End If

                ' Zero or negative means still count toward the run length in nns but not toward
                ' the average.
                If gs_risspt_m_medio(jk) > 0 Then
                    baa(nstr) = baa(nstr) + gs_risspt_m_medio(jk)
                    nn(nstr) += 1
                End If

                nns(nstr) += 1

            End If
            ' The last row has no following change to close its run, so it is closed here. In the
            ' 0,0,1,1,1 example nrstr becomes 5 and the layer 1 cell starts at row 2 with height
            ' 3d.
            If jk = gs_numris - 1 Then

                nrstr += nns(nstr)
                rec = New RectangleF(ir9.Left, ir9.Top + ((nrstr - nns(nstr)) * d), ir9.Width, d * nns(nstr))

                If Not (nstr Mod 2) = 0 Then
                    g.FillRectangle(br, rec)
                End If
                If baa(nstr) <> 0 Then
                    g.DrawString(String.Format("{0:N0}", baa(nstr) / nn(nstr)), font, hbr, rec, ns)
                Else
                    g.DrawString(0, font, hbr, rec, ns)
                End If
                g.DrawRectangle(rt, Rectangle.Round(rec))
            End If
        Next jk

        ' Brushes, pens, the font and the StringFormat were created in this method and are
        ' released here.
        br.Dispose()
        hbr.Dispose()
        pen.Dispose()
        rt.Dispose()
        font.Dispose()
        ns.Dispose()
    End Sub
End Class

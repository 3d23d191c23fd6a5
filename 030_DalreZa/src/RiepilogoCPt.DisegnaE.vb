' Draws a summary table of CPT elastic modulus results onto a Graphics surface, inside a rectangle
' supplied by the caller. DisegnaE2 first lays out a title box, then a header row of eight columns
' with one body column under each header. It then fills each body with one row per result depth,
' reading the shared gs_ arrays and flags. The depth, qc and Media columns are filled for every
' row, while the Schmertmann, Jamiolkowski, Bowles and De Beer columns show values only when their
' gs_cpt_E_ flag is set. The last column merges consecutive rows of the same layer into one cell
' showing the layer average. With no results, only the headers and a notice are drawn before
' returning.
Imports System.Drawing.Drawing2D
Partial Public Class RiepilogoCpt
    Inherits Form

    ''' <summary>
    ''' rf bounds the whole table and all positions are derived from it and gs_numris; every brush,
    ''' pen, font and StringFormat created here is disposed on both the early and the normal return.
    ''' </summary>
    Private Sub DisegnaE2(ByVal g As Graphics, ByVal rf As Rectangle)

        Dim sb As Brush
        Dim BrushPenDisegna As Brush
        Dim dblq() As Double
        Dim font As Font
        Dim xf As Integer, interl As Integer
        Dim rctF As RectangleF
        Dim penL As New Pen(Color.DarkBlue)
        Dim pen As Pen
        Dim j As Integer

        Dim quota() As Double

        Dim istr() As Double

        Dim increm As Integer
        Dim rect1, rect2, rect3, rect4, rect5, rect6, rect7, rect8 As Rectangle
        Dim riquadro As Rectangle
        Dim riquadro1, riquadro2, riquadro3, riquadro4, riquadro5 As Rectangle
        Dim riquadro6, riquadro7, riquadro8 As Rectangle

        Dim yy As Integer
        Dim cont As Integer()
        Dim somma As Double()
        Dim nrighe As Integer
        Dim valnetto As Integer()
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)

        ' With no results the header boxes each take a third of rf and there are no rows.
        ' Otherwise the headers are fixed at 100 px with a 10 px gap, and the remaining height is
        ' split evenly among the rows. Example: rf.Height 730 and 10 results give increm =
        ' Floor((730 - 200 - 30) / 10) = 50.
        If gs_numris <= 0 Then
            xf = rf.Height / 3
            interl = 0
            increm = 0
        Else
            xf = 100
            interl = xf / 10
            increm = Math.Floor((rf.Height - 2 * xf - 3 * interl) / gs_numris)
        End If

        BrushPenDisegna = New SolidBrush(Color.DarkBlue)

        ' The title box is offset 10 px into rf; when interl is 10 its width is rf.Width - 20,
        ' leaving equal side margins.
        riquadro = New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 2 * interl, xf)

        ' The depth column takes a ninth of the title width and the other seven share the rest.
        ' Each division is converted to Integer, so riquadro8 is stretched to riquadro.Right to
        ' absorb the rounding. Example: width 900 gives 100, six columns of 114 (800 / 7) and a
        ' last column of 116.
        riquadro1 = New Rectangle(riquadro.X, riquadro.Bottom + 10, riquadro.Width / 9, xf)
        riquadro2 = New Rectangle(riquadro1.Right, riquadro1.Top, (riquadro.Width - riquadro1.Width) / 7, riquadro1.Height)
        riquadro3 = New Rectangle(riquadro2.Right, riquadro1.Top, (riquadro.Width - riquadro1.Width) / 7, riquadro1.Height)
        riquadro4 = New Rectangle(riquadro3.Right, riquadro1.Top, (riquadro.Width - riquadro1.Width) / 7, riquadro1.Height)
        riquadro5 = New Rectangle(riquadro4.Right, riquadro1.Top, (riquadro.Width - riquadro1.Width) / 7, riquadro1.Height)
        riquadro6 = New Rectangle(riquadro5.Right, riquadro1.Top, (riquadro.Width - riquadro1.Width) / 7, riquadro1.Height)
        riquadro7 = New Rectangle(riquadro6.Right, riquadro1.Top, (riquadro.Width - riquadro1.Width) / 7, riquadro1.Height)
        riquadro8 = New Rectangle(riquadro7.Right, riquadro1.Top, riquadro.Right - riquadro7.Right, riquadro1.Height)
        ' Each body rectangle sits under its header and reaches down to interl above rf.Bottom.
        ' The rect numbers do not follow column order: rect3 is under Jamiolkowski, rect1 under De
        ' Beer and rect2 under Bowles.
        rect4 = New Rectangle(riquadro1.X, riquadro1.Bottom, riquadro1.Width, rf.Bottom - interl - riquadro1.Bottom)
        rect5 = New Rectangle(riquadro2.X, riquadro2.Bottom, riquadro2.Width, rf.Bottom - interl - riquadro2.Bottom)
        rect6 = New Rectangle(riquadro3.X, riquadro3.Bottom, riquadro3.Width, rf.Bottom - interl - riquadro3.Bottom)
        rect3 = New Rectangle(riquadro4.X, riquadro4.Bottom, riquadro4.Width, rf.Bottom - interl - riquadro4.Bottom)
        rect1 = New Rectangle(riquadro5.X, riquadro5.Bottom, riquadro5.Width, rf.Bottom - interl - riquadro5.Bottom)
        rect2 = New Rectangle(riquadro6.X, riquadro6.Bottom, riquadro6.Width, rf.Bottom - interl - riquadro6.Bottom)
        rect7 = New Rectangle(riquadro7.X, riquadro7.Bottom, riquadro7.Width, rf.Bottom - interl - riquadro7.Bottom)
        rect8 = New Rectangle(riquadro8.X, riquadro8.Bottom, riquadro8.Width, rf.Bottom - interl - riquadro8.Bottom)

        pen = New Pen(Color.Black, 1)
        sb = New LinearGradientBrush(riquadro, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)

        g.FillRectangle(sb, riquadro)
        sb.Dispose()

        ' Font sizes follow the box height, so with xf 100 the title font is about 22 px and the
        ' header font (below) about 15 px, while body rows use a fixed 15 px.
        font = New Font("Times new roman", riquadro.Height / 4.5, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rctF = New RectangleF(riquadro.X, riquadro.Y, riquadro.Width, riquadro.Height)
        g.DrawString("Risultati Modulo Elastico per la prova C.P.T. " & umis_tens_scritta, font, BrushPenDisegna, rctF, sf)
        font.Dispose()

        g.DrawRectangle(pen, riquadro)
        font = New Font("Times new roman", riquadro1.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        pen.Dispose()
        pen = New Pen(Color.Black, 1)

        ' rctF still holds the title box here, so the demo notice is drawn along the bottom of the
        ' title in the header font.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, rctF, sf)
        End If

        ' Alignment is set back to centered because the demo branch changed LineAlignment to Far.
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rctF = New RectangleF(riquadro1.X, riquadro1.Y, riquadro1.Width, riquadro1.Height)
        g.DrawString("Quote", font, BrushPenDisegna, rctF, sf)
        g.DrawRectangle(pen, riquadro1)
        rctF = New RectangleF(riquadro2.X, riquadro2.Y, riquadro2.Width, riquadro2.Height)
        g.DrawString("qc " & umis_tens_scritta, font, BrushPenDisegna, rctF, sf)
        g.DrawRectangle(pen, riquadro2)
        rctF = New RectangleF(riquadro3.X, riquadro3.Y, riquadro3.Width, riquadro3.Height)
        g.DrawString("Schmertmann", font, BrushPenDisegna, rctF, sf)
        g.DrawRectangle(pen, riquadro3)
        rctF = New RectangleF(riquadro4.X, riquadro4.Y, riquadro4.Width, riquadro4.Height)
        g.DrawString("Jamiolkowski", font, BrushPenDisegna, rctF, sf)
        g.DrawRectangle(pen, riquadro4)
        rctF = New RectangleF(riquadro5.X, riquadro5.Y, riquadro5.Width, riquadro5.Height)
        g.DrawString("De Beer", font, BrushPenDisegna, rctF, sf)
        g.DrawRectangle(pen, riquadro5)
        rctF = New RectangleF(riquadro6.X, riquadro6.Y, riquadro6.Width, riquadro6.Height)
        g.DrawString("Bowles", font, BrushPenDisegna, rctF, sf)
        g.DrawRectangle(pen, riquadro6)
        rctF = New RectangleF(riquadro7.X, riquadro7.Y, riquadro7.Width, riquadro7.Height)
        g.DrawString("Media", font, BrushPenDisegna, rctF, sf)
        g.DrawRectangle(pen, riquadro7)
        rctF = New RectangleF(riquadro8.X, riquadro8.Y, riquadro8.Width, riquadro8.Height)
        g.DrawString("Media strato", font, BrushPenDisegna, rctF, sf)
        g.DrawRectangle(pen, riquadro8)

        ' No results: one red notice box, 200 px tall and as wide as the title, goes under the
        ' headers. Everything is disposed here because the exit skips the cleanup at the end.
        If gs_numris <= 0 Then
            rctF = New RectangleF(riquadro1.X, riquadro1.Bottom, riquadro.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, rctF, sf)
            g.DrawRectangle(pen, Rectangle.Round(rctF))
            BrushPenDisegna.Dispose()
            penL.Dispose()
            pen.Dispose()
            font.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        font.Dispose()
        font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        sb = New SolidBrush(Color.FromArgb(255, 137, 172, 228))

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        ' Row j occupies rect.Top + j * increm with height increm, and odd rows are filled so
        ' shading alternates; every per-row column below repeats this pattern.
        For j = 0 To gs_numris - 1
            rctF = New RectangleF(rect4.Left, rect4.Top + (j * increm), rect4.Width, increm)
            If j Mod 2 <> 0 Then
                g.FillRectangle(sb, rctF)
            End If
            g.DrawString(String.Format("{0:N2}", gs_risz(j)), font, BrushPenDisegna, rctF, sf)
            g.DrawRectangle(pen, Rectangle.Round(rctF))
        Next

        ' quota and dblq get one slot per result plus one, but only indexes 0 to gs_numris - 1 are
        ' passed to CalcQcQuota.
        ReDim quota(0 To gs_numris)
        ReDim dblq(0 To gs_numris)
        sb.Dispose()
        sb = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        For j = 0 To gs_numris - 1
            rctF = New RectangleF(rect5.Left, rect5.Top + (j * increm), rect5.Width, increm)
            If j Mod 2 <> 0 Then
                g.FillRectangle(sb, rctF)
            End If

            ' The qc cell shows dblq(j), read after CalcQcQuota is called with the depth and both
            ' slots, multiplied by umis_tens_moltMPa.
            CalcQcQuota(gs_risz(j), dblq(j), quota(j))
            g.DrawString(String.Format("{0:N2}", dblq(j) * umis_tens_moltMPa), font, BrushPenDisegna, rctF, sf)
            g.DrawRectangle(pen, Rectangle.Round(rctF))
        Next


        ' When a method's flag is off, its column gets one box spanning all rows, drawn by
        ' DisegnaGraficoNonDisponibile, instead of per-row values.
        If gs_cpt_E_schmert = True Then
            sb.Dispose()
            sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For j = 0 To gs_numris - 1
                rctF = New RectangleF(rect6.Left, rect6.Top + (j * increm), rect6.Width, increm)
                If j Mod 2 <> 0 Then
                    g.FillRectangle(sb, rctF)
                End If

                g.DrawString(String.Format("{0:N2}", gs_riscpt_E_schmert(j)), font, BrushPenDisegna, rctF, sf)
                g.DrawRectangle(pen, Rectangle.Round(rctF))
            Next
        Else
            rctF = New RectangleF(rect6.Left, rect6.Top, rect6.Width, increm * gs_numris)
            g.DrawRectangle(pen, Rectangle.Round(rctF))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rctF), g)
        End If


        If gs_cpt_E_jamiol = True Then
            sb.Dispose()
            sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For j = 0 To gs_numris - 1
                rctF = New RectangleF(rect3.Left, rect3.Top + (j * increm), rect3.Width, increm)
                If j Mod 2 <> 0 Then
                    g.FillRectangle(sb, rctF)
                End If

                ' Jamiolkowski stores a minimum and a maximum per row: equal bounds print as one
                ' value, different bounds as min ÷ max.
                If gs_riscpt_Emin_jamiol(j) <> gs_riscpt_Emax_jamiol(j) Then
                    g.DrawString(String.Format("{0:N2} ÷ {1:N2}", gs_riscpt_Emin_jamiol(j), gs_riscpt_Emax_jamiol(j)), font, BrushPenDisegna, rctF, sf)
                Else
                    g.DrawString(String.Format("{0:N2}", gs_riscpt_Emin_jamiol(j)), font, BrushPenDisegna, rctF, sf)
                End If
                g.DrawRectangle(pen, Rectangle.Round(rctF))
            Next
        Else
            rctF = New RectangleF(rect3.Left, rect3.Top, rect3.Width, increm * gs_numris)
            g.DrawRectangle(pen, Rectangle.Round(rctF))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rctF), g)
        End If


        If gs_cpt_E_bowles = True Then
            sb.Dispose()
            sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For j = 0 To gs_numris - 1
                rctF = New RectangleF(rect2.Left, rect2.Top + (j * increm), rect2.Width, increm)
                If j Mod 2 <> 0 Then
                    g.FillRectangle(sb, rctF)
                End If

                ' Bowles uses the same range rule as Jamiolkowski.
                If gs_riscpt_Emin_bowles(j) <> gs_riscpt_Emax_bowles(j) Then
                    g.DrawString(String.Format("{0:N2} ÷ {1:N2}", gs_riscpt_Emin_bowles(j), gs_riscpt_Emax_bowles(j)), font, BrushPenDisegna, rctF, sf)
                Else
                    g.DrawString(String.Format("{0:N2}", gs_riscpt_Emin_bowles(j)), font, BrushPenDisegna, rctF, sf)
                End If
                g.DrawRectangle(pen, Rectangle.Round(rctF))
            Next
        Else
            rctF = New RectangleF(rect2.Left, rect2.Top, rect2.Width, increm * gs_numris)
            g.DrawRectangle(pen, Rectangle.Round(rctF))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rctF), g)
        End If


        If gs_cpt_E_debeer = True Then
            sb.Dispose()
            sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For j = 0 To gs_numris - 1
                rctF = New RectangleF(rect1.Left, rect1.Top + (j * increm), rect1.Width, increm)
                If j Mod 2 <> 0 Then
                    g.FillRectangle(sb, rctF)
                End If

                g.DrawString(String.Format("{0:N2}", gs_riscpt_E_debeer(j)), font, BrushPenDisegna, rctF, sf)
                g.DrawRectangle(pen, Rectangle.Round(rctF))
            Next
        Else
            rctF = New RectangleF(rect1.Left, rect1.Top, rect1.Width, increm * gs_numris)
            g.DrawRectangle(pen, Rectangle.Round(rctF))
            DisegnaGraficoNonDisponibile(Rectangle.Round(rctF), g)
        End If

        ' The Media column has no flag check and is filled for every row.
        sb.Dispose()
        sb = New SolidBrush(Color.FromArgb(255, 227, 238, 255))

        For j = 0 To gs_numris - 1
            rctF = New RectangleF(rect7.Left, rect7.Top + (j * increm), rect7.Width, increm)
            If j Mod 2 <> 0 Then
                g.FillRectangle(sb, rctF)
            End If

            g.DrawString(String.Format("{0:N2}", gs_riscpt_E_medio(j)), font, BrushPenDisegna, rctF, sf)
            g.DrawRectangle(pen, Rectangle.Round(rctF))
        Next

        ' The layer arrays are indexed by the layer number from StratoQuota, so that number must
        ' lie between 0 and gs_nrostr; istr keeps one layer number per depth.
        ReDim valnetto(0 To gs_nrostr)
        ReDim cont(0 To gs_nrostr)
        ReDim istr(0 To gs_numris)
        ReDim somma(0 To gs_nrostr)

        ' Every layer starts with a zero running sum, a zero count of positive values and a zero
        ' row count.
        For j = 0 To gs_nrostr - 1
            somma(j) = 0
            valnetto(j) = 0
            cont(j) = 0
            nrighe = 0
        Next

        sb.Dispose()
        sb = New SolidBrush(Color.FromArgb(255, 255, 220, 210))

        ' Each layer's depths must be consecutive, because a layer cell is drawn only when the
        ' layer number changes. nrighe counts the rows already covered by drawn cells. For example,
        ' with layers 0,0,1,1,1 the first cell covers rows 0 to 1 and the last covers rows 2 to 4.
        For j = 0 To gs_numris - 1

            ' istr is Double and yy is Integer, so the layer number is converted whenever it is
            ' assigned to yy.
            istr(j) = StratoQuota(gs_risz(j))

            ' The first depth starts the layer that StratoQuota returned for it.
            If j = 0 Then
                yy = istr(j)
                ' Only positive averages go into somma and valnetto, while cont counts every row:
                ' the sum and valnetto give the cell value, and cont gives the cell height.
                If gs_riscpt_E_medio(j) > 0 Then
                    somma(yy) = somma(yy) + gs_riscpt_E_medio(j)
                    valnetto(yy) = valnetto(yy) + 1
                End If
                cont(yy) = cont(yy) + 1
            Else
                ' A different layer number closes the previous layer. Its cell is drawn before yy
                ' moves on, so the current row is then counted in the new layer.
                If istr(j) <> yy Then

                    nrighe = nrighe + cont(yy)

                    ' Example with increm 50 and layers 0,0,1,1,1: at j = 2, nrighe becomes 2 and
                    ' cont(0) is 2, giving a cell at rect8.Top + 0 that is 100 px tall.
                    rctF = New RectangleF(rect8.Left, rect8.Top + (nrighe - cont(yy)) * increm, rect8.Width, increm * cont(yy))

                    ' Shading here alternates by layer number rather than by row.
                    If yy Mod 2 <> 0 Then
                        g.FillRectangle(sb, rctF)
                    End If

                    ' The average divides by valnetto, the count of positive values, so rows with
                    ' zero or negative averages do not lower it; a layer whose sum is zero shows
                    ' 0.
                    If somma(yy) <> 0 Then
                        g.DrawString(String.Format("{0:N2}", (somma(yy) / valnetto(yy))), font, BrushPenDisegna, rctF, sf)
                    Else
                        g.DrawString(0, font, BrushPenDisegna, rctF, sf)
                    End If
                    g.DrawRectangle(pen, Rectangle.Round(rctF))

                    yy = istr(j)
                End If

                If gs_riscpt_E_medio(j) > 0 Then
                    somma(yy) = somma(yy) + gs_riscpt_E_medio(j)
                    valnetto(yy) = valnetto(yy) + 1
                End If
                cont(yy) = cont(yy) + 1
            End If

            ' The last row never sees a layer change, so the still-open layer is drawn here. In
            ' the example above, j = 4 gives cont 3 and nrighe 5, so the cell sits at rect8.Top +
            ' 100 and is 150 px tall. With a single result, j = 0 both opens and closes its layer.
            If j = gs_numris - 1 Then
                nrighe = nrighe + cont(yy)

                rctF = New RectangleF(rect8.Left, rect8.Top + (nrighe - cont(yy)) * increm, rect8.Width, increm * cont(yy))
                If yy Mod 2 <> 0 Then
                    g.FillRectangle(sb, rctF)
                End If

                If somma(yy) <> 0 Then
                    g.DrawString(String.Format("{0:N2}", (somma(yy) / valnetto(yy))), font, BrushPenDisegna, rctF, sf)
                Else
                    g.DrawString(0, font, BrushPenDisegna, rctF, sf)
                End If
                g.DrawRectangle(pen, Rectangle.Round(rctF))

            End If
        Next
        sb.Dispose()
        BrushPenDisegna.Dispose()
        penL.Dispose()
        pen.Dispose()
        font.Dispose()
        sf.Dispose()

    End Sub

End Class

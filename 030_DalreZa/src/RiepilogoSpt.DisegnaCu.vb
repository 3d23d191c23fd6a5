' Paints a summary table of undrained cohesion results for SPT or DP tests inside the rectangle
' rf: a gradient title band, a header row of eight columns, then one body row per depth in
' gs_risz. The row height is derived once from gs_numris and shared by every column, so the depth,
' blow count, four method columns, mean column and per-layer mean column stay aligned. A method
' column whose flag is off is replaced by a single box handed to DisegnaGraficoNonDisponibile. The
' last column merges consecutive rows that StratoQuota puts in the same layer into one cell
' showing the mean of their positive values. When gs_numris is zero or less, only the title, the
' header and a "Calcoli non eseguiti" notice are drawn.
Imports System.Drawing.Drawing2D

Partial Public Class RiepilogoSpt
    Inherits System.Windows.Forms.Form

    Private Sub DisegnaCu(ByVal g As Graphics, ByVal rf As Rectangle)

        Dim miniz, hrig, intervallo As Integer
        Dim i As Integer
        Dim penRosso As New Pen(Color.DarkBlue)
        Dim penNero As Pen
        Dim sbrushb As Drawing2D.LinearGradientBrush

        Dim brush, brushligth As System.Drawing.SolidBrush

        Dim rquote As Rectangle
        Dim rnspt, rskempt, rterzaghi, rdm7 As Rectangle

        Dim drw As New RectangleF
        Dim font As Font
        Dim sf As StringFormat = New StringFormat(StringFormatFlags.LineLimit)

        ' With no results, the title and header each take a third of rf and there is no margin.
        ' Otherwise both are fixed at 100 px with a 10 px margin, and the height left after two
        ' bands and three margins is split evenly among the rows. Example: rf.Height 830 with 20
        ' results gives hrig = floor((830 - 200 - 30) / 20) = 30.
        If gs_numris <= 0 Then
            ' "/" yields a Double here, so the Integer assignment rounds rather than truncates;
            ' for example, 500 / 3 gives 167.
            miniz = rf.Height / 3
            intervallo = 0
            hrig = 0

        Else
            miniz = 100
            intervallo = miniz / 10
            hrig = Math.Floor((rf.Height - (2 * miniz) - (3 * intervallo)) / gs_numris)
        End If

        brush = New SolidBrush(Color.DarkBlue)


        ' The title band spans rf's width minus one margin on each side, at the top of rf.
        rquote = New Rectangle(rf.X + intervallo, rf.Y + intervallo, rf.Width - (2 * intervallo), miniz)

        Dim rn, rnscent, rk30, rk50 As Rectangle
        Dim rz As Rectangle
        ' The depth column is a ninth of the title width, and each of the next six columns gets a
        ' seventh of the rest, rounded on assignment. Example with width 900: rn = 100 and each of
        ' the six = 800 / 7, which rounds to 114.
        rn = New Rectangle(rquote.X, rquote.Bottom + intervallo, rquote.Width / 9, miniz)

        rnscent = New Rectangle(rn.Right, rn.Top, (rquote.Width - rn.Width) / 7, rn.Height)
        rk30 = New Rectangle(rnscent.Right, rn.Top, (rquote.Width - rn.Width) / 7, rn.Height)
        rk50 = New Rectangle(rk30.Right, rn.Top, (rquote.Width - rn.Width) / 7, rn.Height)
        rz = New Rectangle(rk50.Right, rn.Top, (rquote.Width - rn.Width) / 7, rn.Height)
        rdm7 = New Rectangle(rz.Right, rn.Top, (rquote.Width - rn.Width) / 7, rn.Height)
        rskempt = New Rectangle(rdm7.Right, rn.Top, (rquote.Width - rn.Width) / 7, rn.Height)
        ' The last column takes whatever is left up to the title's right edge, so the rounding of
        ' the six equal columns ends up here instead of leaving a gap. With width 900 it is 900 -
        ' 100 - 6 * 114 = 116.
        rterzaghi = New Rectangle(rskempt.Right, rn.Top, rquote.Right - rskempt.Right, rn.Height)

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        penNero = New Pen(Color.Black, 1)
        ' The gradient is built on rquote so that it runs from the title's top-left corner. It is
        ' disposed right after the one fill that uses it.
        sbrushb = New Drawing2D.LinearGradientBrush(rquote, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(sbrushb, rquote)

        sbrushb.Dispose()
        ' The title font size is a fifth of the title height in pixels, which is 20 px for a 100
        ' px band.
        font = New System.Drawing.Font("Times new roman", rquote.Height / 5, FontStyle.Regular, GraphicsUnit.Pixel)

        drw = New RectangleF(rquote.X, rquote.Y, rquote.Width, rquote.Height)

        ' Any other test type leaves the title band without text.
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Coesione non Drenata per la prova S.P.T. " & umis_tens_scritta, font, brush, drw, sf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Coesione non Drenata per la prova D.P. " & umis_tens_scritta, font, brush, drw, sf)
        End If


        font.Dispose()

        g.DrawRectangle(penNero, rquote)

        ' The header font is smaller, title height / 6.5, about 15 px for a 100 px band. It is
        ' also used for the "Calcoli non eseguiti" notice.
        font = New System.Drawing.Font("Times new roman", rquote.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)

        penNero.Dispose()
        penNero = New Pen(Color.Black, 1)

        ' drw still covers the title band, so Far line alignment puts the demo notice along its
        ' bottom edge. The alignment is set back to centred right after.
        If g_dp.DemoAttiva Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, drw, sf)
        End If

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        ' Each header cell gets its label centred inside and a black border. The labels pair with
        ' the rectangle variables as written here, not as the variable names suggest.
        drw = New RectangleF(rn.X, rn.Y, rn.Width, rn.Height)
        g.DrawString("Quote", font, brush, drw, sf)
        g.DrawRectangle(penNero, rn)

        drw = New RectangleF(rnscent.X, rnscent.Y, rnscent.Width, rnscent.Height)
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Nspt", font, brush, drw, sf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Ndp", font, brush, drw, sf)

        End If

        g.DrawRectangle(penNero, rnscent)

        drw = New RectangleF(rk30.X, rk30.Y, rk30.Width, rk30.Height)

        g.DrawString("Terzaghi & peck", font, brush, drw, sf)
        g.DrawRectangle(penNero, rk30)

        drw = New RectangleF(rk50.X, rk50.Y, rk50.Width, rk50.Height)
        g.DrawString("DM-7", font, brush, drw, sf)
        g.DrawRectangle(penNero, rk50)

        drw = New RectangleF(rz.X, rz.Y, rz.Width, rz.Height)
        g.DrawString("Sanglerat", font, brush, drw, sf)
        g.DrawRectangle(penNero, rz)

        drw = New RectangleF(rdm7.X, rdm7.Y, rdm7.Width, rdm7.Height)
        g.DrawString("Shioi & Fukui", font, brush, drw, sf)
        g.DrawRectangle(penNero, rdm7)


        drw = New RectangleF(rskempt.X, rskempt.Y, rskempt.Width, rskempt.Height)
        g.DrawString("Media", font, brush, drw, sf)
        g.DrawRectangle(penNero, rskempt)

        drw = New RectangleF(rterzaghi.X, rterzaghi.Y, rterzaghi.Width, rterzaghi.Height)
        g.DrawString("Media strato", font, brush, drw, sf)
        g.DrawRectangle(penNero, rterzaghi)

        ' From here on the column rectangles start at the header bottom and reach rf.Bottom minus
        ' the margin. rn keeps the header cell and rnspt holds its body column.
        rnspt = New Rectangle(rn.X, rn.Bottom, rn.Width, ((rf.Bottom - intervallo)) - rn.Bottom)
        ' Each column's body is rebuilt from its header rectangle, keeping X and width so that the
        ' body cells line up under their headings.
        rnscent = New Rectangle(rnscent.X, rnscent.Bottom, rnscent.Width, ((rf.Bottom - intervallo)) - rnscent.Bottom)
        rk30 = New Rectangle(rk30.X, rk30.Bottom, rk30.Width, ((rf.Bottom - intervallo)) - rk30.Bottom)
        rk50 = New Rectangle(rk50.X, rk50.Bottom, rk50.Width, ((rf.Bottom - intervallo)) - rk50.Bottom)
        rz = New Rectangle(rz.X, rz.Bottom, rz.Width, ((rf.Bottom - intervallo)) - rz.Bottom)
        rdm7 = New Rectangle(rdm7.X, rdm7.Bottom, rdm7.Width, ((rf.Bottom - intervallo)) - rdm7.Bottom)
        rskempt = New Rectangle(rskempt.X, rskempt.Bottom, rskempt.Width, ((rf.Bottom - intervallo)) - rskempt.Bottom)
        rterzaghi = New Rectangle(rterzaghi.X, rterzaghi.Bottom, rterzaghi.Width, ((rf.Bottom - intervallo)) - rterzaghi.Bottom)

        ' With no results, the notice box starts under the header, spans the full title width and
        ' is 200 px tall. The sub returns here, so no body column is drawn.
        If gs_numris <= 0 Then
            drw = New RectangleF(rn.X, rn.Bottom, rquote.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, drw, sf)
            g.DrawRectangle(penNero, Rectangle.Round(drw))

            Exit Sub
        Else
            font.Dispose()
            ' Body rows use a fixed 15 px font whatever hrig is.
            font = New System.Drawing.Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        End If

        brushligth = New SolidBrush(Color.FromArgb(255, 137, 172, 228))

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        Dim difpast As Integer

        ' Depth column: one cell per entry of gs_risz, with its top at i * hrig and the value
        ' shown with two decimals. Odd rows are filled light blue before the text and border are
        ' drawn.
        For i = 0 To gs_numris - 1
            drw = New RectangleF(rnspt.Left, rnspt.Top + (i * hrig), rnspt.Width, hrig)
            If i Mod 2 <> 0 Then
                g.FillRectangle(brushligth, drw)
            End If
            g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, brush, drw, sf)
            g.DrawRectangle(penNero, Rectangle.Round(drw))
        Next

        Dim dbl() As Double
        ' ReDim with gs_numris as upper bound gives gs_numris + 1 slots, one more than the rows
        ' read.
        ReDim dbl(gs_numris)

        brushligth = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        For i = 0 To gs_numris - 1
            drw = New RectangleF(rnscent.Left, rnscent.Top + (i * hrig), rnscent.Width, hrig)
            If i Mod 2 <> 0 Then
                g.FillRectangle(brushligth, drw)
            End If
            If gs_punpro = TipoProva.spt Then
                ' For SPT, the printed count is the count at that depth times its total
                ' correction, both computed from the depth alone.
                dbl(i) = CalcNSptQuota(gs_risz(i)) * CorrezioneSptTotale(gs_risz(i))
            Else

                ' For DP, the value printed is whatever dbl(i) holds after this call. difpast is
                ' also passed in and is not read again in this method.
                ModuleDP.CalcNdpQuota(gs_risz(i), dbl(i), difpast)

            End If
            ' Blow counts are shown with one decimal, in cells the same height as the depth
            ' column.
            g.DrawString(String.Format("{0:N1}", dbl(i)), font, brush, drw, sf)
            g.DrawRectangle(penNero, Rectangle.Round(drw))
        Next

        ' Each method column prints its array with three decimals when its flag is set. When the
        ' flag is off, one bordered box covering all gs_numris rows is drawn and passed to
        ' DisegnaGraficoNonDisponibile instead, so the grid keeps the same height.
        If gs_spt_cu_terpeck = True Then
            brushligth = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                drw = New RectangleF(rk30.Left, rk30.Top + (i * hrig), rk30.Width, hrig)
                If i Mod 2 <> 0 Then
                    g.FillRectangle(brushligth, drw)
                End If
                g.DrawString(String.Format("{0:N3}", gs_risspt_cu_terpeck(i)), font, brush, drw, sf)
                g.DrawRectangle(penNero, Rectangle.Round(drw))
            Next
        Else
            drw = New RectangleF(rk30.Left, rk30.Top, rk30.Width, hrig * gs_numris)
            g.DrawRectangle(penNero, Rectangle.Round(drw))
            DisegnaGraficoNonDisponibile(Rectangle.Round(drw), g)
        End If

        If gs_spt_cu_dm7 = True Then
            brushligth = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                drw = New RectangleF(rk50.Left, rk50.Top + (i * hrig), rk50.Width, hrig)
                If i Mod 2 <> 0 Then
                    g.FillRectangle(brushligth, drw)
                End If
                g.DrawString(String.Format("{0:N3}", gs_risspt_cu_dm7(i)), font, brush, drw, sf)
                g.DrawRectangle(penNero, Rectangle.Round(drw))
            Next
        Else
            drw = New RectangleF(rk50.Left, rk50.Top, rk50.Width, hrig * gs_numris)
            g.DrawRectangle(penNero, Rectangle.Round(drw))
            DisegnaGraficoNonDisponibile(Rectangle.Round(drw), g)
        End If

        If gs_spt_cu_sanglerat = True Then
            brushligth = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                drw = New RectangleF(rz.Left, rz.Top + (i * hrig), rz.Width, hrig)
                If i Mod 2 <> 0 Then
                    g.FillRectangle(brushligth, drw)
                End If
                g.DrawString(String.Format("{0:N3}", gs_risspt_cu_sanglerat(i)), font, brush, drw, sf)
                g.DrawRectangle(penNero, Rectangle.Round(drw))
            Next
        Else
            drw = New RectangleF(rz.Left, rz.Top, rz.Width, hrig * gs_numris)
            g.DrawRectangle(penNero, Rectangle.Round(drw))
            DisegnaGraficoNonDisponibile(Rectangle.Round(drw), g)
        End If

        If gs_spt_cu_shioifu = True Then
            brushligth = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                drw = New RectangleF(rdm7.Left, rdm7.Top + (i * hrig), rdm7.Width, hrig)
                If i Mod 2 <> 0 Then
                    g.FillRectangle(brushligth, drw)
                End If
                g.DrawString(String.Format("{0:N3}", gs_risspt_cu_shioifu(i)), font, brush, drw, sf)
                g.DrawRectangle(penNero, Rectangle.Round(drw))
            Next
        Else
            drw = New RectangleF(rdm7.Left, rdm7.Top, rdm7.Width, hrig * gs_numris)
            g.DrawRectangle(penNero, Rectangle.Round(drw))
            DisegnaGraficoNonDisponibile(Rectangle.Round(drw), g)
        End If

        ' The mean column has no flag and is always filled from gs_risspt_cu_medio.
        brushligth = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
        For i = 0 To gs_numris - 1
            drw = New RectangleF(rskempt.Left, rskempt.Top + (i * hrig), rskempt.Width, hrig)
            If i Mod 2 <> 0 Then
                g.FillRectangle(brushligth, drw)
            End If
            g.DrawString(String.Format("{0:N3}", gs_risspt_cu_medio(i)), font, brush, drw, sf)
            g.DrawRectangle(penNero, Rectangle.Round(drw))
        Next

        ' The per-layer arrays are indexed by the layer number that StratoQuota returns, with
        ' gs_nrostr as upper bound. medio sums the values, conta counts the positive values and
        ' conq counts the rows.
        Dim conta(gs_nrostr) As Integer
        Dim conq(gs_nrostr) As Integer
        Dim st(gs_numris) As Double
        Dim medio(gs_nrostr) As Double
        Dim prec, cont2 As Integer

        ' Clears each layer's sum and positive-value count before the grouping pass.
        For i = 0 To gs_nrostr - 1
            medio(i) = 0
            conta(i) = 0
            If i <= UBound(dbl) Then dbl(i) = 0
            cont2 = 0
        Next

        brushligth = New SolidBrush(Color.FromArgb(255, 255, 220, 210))

        ' Grouping pass: consecutive rows in the same layer are collected, and when the layer
        ' changes, or at the last row, one merged cell is drawn for the group just closed.
        For i = 0 To gs_numris - 1

            st(i) = StratoQuota(gs_risz(i))

            ' The first row is booked under its own layer number, where prec starts.
            If i = 0 Then

                prec = st(i)
                If gs_risspt_cu_medio(i) > 0 Then
                    medio(prec) = medio(prec) + gs_risspt_cu_medio(i)
                    conta(prec) = conta(prec) + 1
                End If
                conq(prec) = conq(prec) + 1

            Else

                ' A change of layer closes the previous group. cont2 becomes the number of rows
                ' covered so far, so the group's first row is cont2 - conq(prec). Example with
                ' layers 1,1,2,2,2: at i = 2, cont2 = 2 and the cell covers rows 0 and 1; at the
                ' last row, cont2 = 5 and the layer 2 cell covers rows 2 to 4.
                If st(i) <> prec Then


                    cont2 = cont2 + conq(prec)

                    drw = New RectangleF(rterzaghi.Left, rterzaghi.Top + ((cont2 - conq(prec)) * hrig), rterzaghi.Width, hrig * conq(prec))

                    ' Shading follows the parity of the layer number, not the position of the
                    ' group.
                    If prec Mod 2 <> 0 Then
                        g.FillRectangle(brushligth, drw)
                    End If

                    ' The mean uses only positive values. Values 0.5 and 0 in one layer give medio
                    ' 0.5 over conta 1, printed as 0.500. A layer with no positive value prints 0.
                    If medio(prec) <> 0 Then
                        g.DrawString(String.Format("{0:N3}", medio(prec) / conta(prec)), font, brush, drw, sf)
                    Else
                        g.DrawString(0, font, brush, drw, sf)
                    End If

                    g.DrawRectangle(penNero, Rectangle.Round(drw))

                    prec = st(i)

                End If

                ' Values of zero or less still make the layer cell taller through conq but do not
                ' enter the mean.
                If gs_risspt_cu_medio(i) > 0 Then
                    medio(prec) = medio(prec) + gs_risspt_cu_medio(i)
                    conta(prec) = conta(prec) + 1
                End If
                conq(prec) = conq(prec) + 1

            End If
            ' The last row also closes the group still open, which no change of layer would draw.
            ' With a single row, this draws a one-row cell.
            If i = gs_numris - 1 Then

                cont2 = cont2 + conq(prec)

                drw = New RectangleF(rterzaghi.Left, rterzaghi.Top + ((cont2 - conq(prec)) * hrig), rterzaghi.Width, hrig * conq(prec))

                If prec Mod 2 <> 0 Then
                    g.FillRectangle(brushligth, drw)
                End If

                If medio(prec) <> 0 Then
                    g.DrawString(String.Format("{0:N3}", medio(prec) / conta(prec)), font, brush, drw, sf)
                Else
                    g.DrawString(0, font, brush, drw, sf)
                End If


                g.DrawRectangle(penNero, Rectangle.Round(drw))

            End If

        Next
        brush.Dispose()

        penRosso.Dispose()
        penNero.Dispose()
        font.Dispose()

    End Sub

End Class

' Renders a multi-sheet summary of CPT results, with one scrollable panel per result type. Load
' sizes every panel's virtual scroll area from the sample count gs_numris. Each Paint handler
' builds a rectangle from its panel's scroll offset and full virtual size and passes it with the
' Graphics to that panel's drawing routine. The only drawing routine here, DisegnaDr, draws the
' relative-density table from the shared gs_ globals. Those globals must be filled before the
' panels are painted, and the table falls back to a "not computed" notice when gs_numris is zero
' or negative.
Partial Public Class RiepilogoCpt
    Inherits System.Windows.Forms.Form


    '**************CONTROLS paint e resize
    Private Sub RiepilogoCpt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each virtual height is 300 plus 30 per sample, so the sheets scroll to fit the rows. For
        ' 10 samples that is 600; the widths differ per sheet. DisegnaDr derives its row height
        ' from this same height, so changing the formula here changes the row sizes.
        fogliodr.AutoScrollMinSize = New Size(850, 300 + 30 * gs_numris)
        fogliofi.AutoScrollMinSize = New Size(1100, 300 + 30 * gs_numris)
        foglioe.AutoScrollMinSize = New Size(800, 300 + 30 * gs_numris)
        fogliosu.AutoScrollMinSize = New Size(700, 300 + 30 * gs_numris)
        fogliog.AutoScrollMinSize = New Size(650, 300 + 30 * gs_numris)
        fogliom.AutoScrollMinSize = New Size(650, 300 + 30 * gs_numris)
        foglioocr.AutoScrollMinSize = New Size(650, 300 + 30 * gs_numris)
        fogliok0.AutoScrollMinSize = New Size(450, 300 + 30 * gs_numris)

    End Sub
    Private Sub fogliodr_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliodr.Paint
        ' AutoScrollPosition is zero or negative once the panel is scrolled, so using it as the
        ' origin shifts the whole drawing up and left with the scrollbars. The size is the full
        ' virtual area, not the visible client area.
        Dim tmpr As New Rectangle(fogliodr.AutoScrollPosition, fogliodr.AutoScrollMinSize)
        DisegnaDr(e.Graphics, tmpr)
    End Sub
    Private Sub fogliodr_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles fogliodr.Resize
        ' Asks for a repaint after a size change. Every Resize handler below does the same, and
        ' every Paint handler follows the pattern of this one.
        Invalidate()
    End Sub

    Private Sub fogliofi_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliofi.Paint
        Dim tmpr As New Rectangle(fogliofi.AutoScrollPosition, fogliofi.AutoScrollMinSize)
        DisegnaFi(e.Graphics, tmpr)
    End Sub
    Private Sub fogliofi_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles fogliofi.Resize
        Invalidate()
    End Sub

    Private Sub foglioe_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglioe.Paint
        Dim tmpr As New Rectangle(foglioe.AutoScrollPosition, foglioe.AutoScrollMinSize)
        DisegnaE2(e.Graphics, tmpr)
    End Sub
    Private Sub foglioe_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglioe.Resize
        Invalidate()
    End Sub

    Private Sub fogliog_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliog.Paint
        Dim tmpr As New Rectangle(fogliog.AutoScrollPosition, fogliog.AutoScrollMinSize)
        DisegnaG(e.Graphics, tmpr)
    End Sub
    Private Sub fogliog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles fogliog.Resize
        Invalidate()
    End Sub

    Private Sub fogliom_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliom.Paint
        Dim tmpr As New Rectangle(fogliom.AutoScrollPosition, fogliom.AutoScrollMinSize)
        DisegnaM(e.Graphics, tmpr)
    End Sub
    Private Sub fogliom_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles fogliom.Resize
        Invalidate()
    End Sub

    Private Sub fogliosu_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliosu.Paint
        Dim tmpr As New Rectangle(fogliosu.AutoScrollPosition, fogliosu.AutoScrollMinSize)
        DisegnaSu(e.Graphics, tmpr)
    End Sub
    Private Sub fogliosu_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles fogliosu.Resize
        Invalidate()
    End Sub

    Private Sub foglioocr_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglioocr.Paint
        Dim tmpr As New Rectangle(foglioocr.AutoScrollPosition, foglioocr.AutoScrollMinSize)
        Disegnaocr(e.Graphics, tmpr)
    End Sub
    Private Sub foglioocr_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglioocr.Resize
        Invalidate()
    End Sub

    Private Sub fogliok0_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fogliok0.Paint
        Dim tmpr As New Rectangle(fogliok0.AutoScrollPosition, fogliok0.AutoScrollMinSize)
        Disegnak0(e.Graphics, tmpr)
    End Sub
    Private Sub fogliok0_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles fogliok0.Resize
        Invalidate()
    End Sub


    ''' <summary>
    ''' Draws a title band, one header row of nine columns (depth, qc, five methods, average, layer
    ''' average) and one row per sample below it, all inside rf. Assigning a "/" result to an
    ''' Integer rounds it rather than truncating, which every layout value below relies on.
    ''' </summary>
    Private Sub DisegnaDr(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim bb As Brush
        Dim diffy, ybase, dy As Integer

        ' With no results, the title takes a third of the height and the margins collapse to zero
        ' so only the notice band follows.
        If gs_numris <= 0 Then
            ybase = rf.Height() / 3
            dy = 0
            diffy = 0
        Else
            ybase = 100
            dy = ybase / 10
            ' With 100 for the title and header rows and 10 for the margin, the row height is
            ' (height - 230) / n rounded down. For n = 10 the Load height is 600, so (600 - 230) /
            ' 10 = 37 pixels per row.
            diffy = Math.Floor((rf.Height - 2 * ybase - 3 * dy) / gs_numris)
        End If

        bb = New SolidBrush(Color.DarkBlue)
        Dim pp As New Pen(Color.DarkBlue)

        ' The title band is inset 10 from the top-left, and its width is reduced by twice the
        ' margin.
        Dim r As New Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 2 * dy, ybase)

        Dim rz, rqc, riscpt_dr_baldi, riscpt_dr_jamiol, riscpt_dr_harman, riscpt_dr_schmer, riscpt_dr_lancel, r2, r3, r4, r5, r6, r7, r8 As Rectangle
        Dim rrz, rrqc, rmedio, rstrato As Rectangle
        'tabella calcoli
        Dim wz As Integer = r.Width / 10
        ' The depth column takes a tenth of the width. For rf width 850, r.Width is 830 and wz is
        ' 83.
        rz = New Rectangle(r.X, r.Bottom + 10, wz, ybase)
        ' The next seven columns each take an eighth of the rest. (830 - 83) / 8 = 93.375 rounds
        ' to 93.
        rqc = New Rectangle(rz.Right, rz.Top, ((r.Width - rz.Width) / 8), rz.Height)
        r2 = New Rectangle(rqc.Right, rz.Top, (r.Width - rz.Width) / 8, rz.Height)
        r3 = New Rectangle(r2.Right, rz.Top, (r.Width - rz.Width) / 8, rz.Height)

        r4 = New Rectangle(r3.Right, rz.Top, (r.Width - rz.Width) / 8, rz.Height)
        r5 = New Rectangle(r4.Right, rz.Top, (r.Width - rz.Width) / 8, rz.Height)
        r6 = New Rectangle(r5.Right, rz.Top, (r.Width - rz.Width) / 8, rz.Height)
        r7 = New Rectangle(r6.Right, rz.Top, (r.Width - rz.Width) / 8, rz.Height)

        ' The last column takes whatever remains up to the title's right edge, absorbing the
        ' rounding. Here that is 830 - 83 - 7 * 93 = 96.
        r8 = New Rectangle(r7.Right, rz.Top, r.Right - r7.Right, rz.Height)

        ' The data columns start under their headers and run down to the bottom of rf less the
        ' margin. Rows are later placed inside them at multiples of diffy.
        rrz = New Rectangle(rz.X, rz.Bottom, rz.Width, rf.Bottom - dy - rz.Bottom)
        rrqc = New Rectangle(rqc.X, rqc.Bottom, rqc.Width, rf.Bottom - dy - rqc.Bottom)
        riscpt_dr_baldi = New Rectangle(r2.X, r2.Bottom, r2.Width, rf.Bottom - dy - r2.Bottom)
        riscpt_dr_jamiol = New Rectangle(r3.X, r3.Bottom, r3.Width, rf.Bottom - dy - r3.Bottom)
        riscpt_dr_harman = New Rectangle(r4.X, r4.Bottom, r4.Width, rf.Bottom - dy - r4.Bottom)
        riscpt_dr_schmer = New Rectangle(r5.X, r5.Bottom, r5.Width, rf.Bottom - dy - r5.Bottom)
        riscpt_dr_lancel = New Rectangle(r6.X, r6.Bottom, r6.Width, rf.Bottom - dy - r6.Bottom)
        rmedio = New Rectangle(r7.X, r7.Bottom, r7.Width, rf.Bottom - dy - r7.Bottom)
        rstrato = New Rectangle(r8.X, r8.Bottom, r8.Width, rf.Bottom - dy - r8.Bottom)
        Dim fo As New StringFormat(StringFormatFlags.LineLimit)
        Dim p As New Pen(Color.Black, 1)

        ' The gradient brush is disposed right after the fill because b is reassigned to solid
        ' brushes later.
        Dim b As Brush = New Drawing2D.LinearGradientBrush(r, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(b, r)
        b.Dispose()
        ' The title font is a quarter of the band height, 25 pixels for the 100-pixel band.
        Dim f As New Font("Times new roman", r.Height / 4, FontStyle.Regular, GraphicsUnit.Pixel)
        fo.Alignment = StringAlignment.Center
        fo.LineAlignment = StringAlignment.Center
        Dim rfs As New RectangleF(r.X, r.Y, r.Width, r.Height)
        g.DrawString("Risultati Densità Relativa per la prova C.P.T. [%]", f, bb, rfs, fo)
        f.Dispose()
        g.DrawRectangle(p, r)


        ' The header font is a seventh of the header height, about 14 pixels. It is created before
        ' the demo check so the demo label uses it too.
        f = New Font("Times new roman", rz.Height / 7, FontStyle.Regular, GraphicsUnit.Pixel)
        p.Dispose()
        p = New Pen(Color.Black, 1)

        ' rfs still holds the title rectangle here, so the demo label sits at the bottom of the
        ' title band.
        If g_dp.DemoAttiva Then
            fo.Alignment = StringAlignment.Center
            fo.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", f, Brushes.Red, rfs, fo)
        End If

        fo.Alignment = StringAlignment.Center
        fo.LineAlignment = StringAlignment.Center
        rfs = New RectangleF(rz.X, rz.Y, rz.Width, rz.Height)
        g.DrawString("Quote", f, bb, rfs, fo)
        g.DrawRectangle(p, rz)

        rfs = New RectangleF(rqc.X, rqc.Y, rqc.Width, rqc.Height)
        ' The qc header carries the unit text umis_tens_scritta. The values below it are scaled by
        ' umis_tens_moltMPa.
        g.DrawString("qc " & umis_tens_scritta, f, bb, rfs, fo)
        g.DrawRectangle(p, rqc)

        rfs = New RectangleF(r2.X, r2.Y, r2.Width, r2.Height)
        g.DrawString("Baldi", f, bb, rfs, fo)
        g.DrawRectangle(p, r2)

        rfs = New RectangleF(r3.X, r3.Y, r3.Width, r3.Height)
        g.DrawString("Jamiolkowski", f, bb, rfs, fo)
        g.DrawRectangle(p, r3)

        rfs = New RectangleF(r4.X, r4.Y, r4.Width, r4.Height)
        g.DrawString("Harman", f, bb, rfs, fo)
        g.DrawRectangle(p, r4)

        rfs = New RectangleF(r5.X, r5.Y, r5.Width, r5.Height)
        g.DrawString("Schmertmann", f, bb, rfs, fo)
        g.DrawRectangle(p, r5)

        rfs = New RectangleF(r6.X, r6.Y, r6.Width, r6.Height)
        g.DrawString("Lancellotta", f, bb, rfs, fo)
        g.DrawRectangle(p, r6)

        rfs = New RectangleF(r7.X, r7.Y, r7.Width, r7.Height)
        g.DrawString("Media", f, bb, rfs, fo)
        g.DrawRectangle(p, r7)

        rfs = New RectangleF(r8.X, r8.Y, r8.Width, r8.Height)
        g.DrawString("Media strato", f, bb, rfs, fo)
        g.DrawRectangle(p, r8)


        ' This path releases everything it created before returning, because it skips the shared
        ' disposal at the end.
        If gs_numris <= 0 Then
            rfs = New RectangleF(rz.X, rz.Bottom, r.Width, 200)
            g.DrawString("Calcoli non eseguiti", f, Brushes.Red, rfs, fo)
            g.DrawRectangle(p, Rectangle.Round(rfs))
            bb.Dispose()
            pp.Dispose()
            p.Dispose()
            f.Dispose()
            fo.Dispose()
            Exit Sub
        Else
            Dim i As Integer
            Dim Qc, Qz As Double()

            f.Dispose()
            ' Data rows use a fixed 15-pixel font, whatever the row height.
            f = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)


            b = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
            fo.Alignment = StringAlignment.Center
            fo.LineAlignment = StringAlignment.Center

            For i = 0 To gs_numris - 1
                rfs = New RectangleF(rrz.Left, rrz.Top + i * diffy, rrz.Width, diffy)
                ' Mod gives an Integer that VB converts to Boolean, so only odd rows (1, 3, 5…)
                ' get the stripe fill.
                If i Mod 2 Then g.FillRectangle(b, rfs)
                g.DrawString(String.Format("{0:N2}", gs_risz(i)), f, bb, rfs, fo)
                g.DrawRectangle(p, Rectangle.Round(rfs))
            Next

            ' ReDim takes an upper bound, so these arrays hold gs_numris + 1 elements; only
            ' indices up to gs_numris - 1 are used.
            ReDim Qz(gs_numris) : ReDim Qc(gs_numris)

            b.Dispose()
            b = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
            For i = 0 To gs_numris - 1
                rfs = New RectangleF(rrqc.Left, rrqc.Top + i * diffy, rrqc.Width, diffy)
                If i Mod 2 Then g.FillRectangle(b, rfs)
                ' The qc shown for each depth is the value read from Qc(i) after CalcQcQuota runs
                ' for that depth.
                CalcQcQuota(gs_risz(i), Qc(i), Qz(i))
                g.DrawString(String.Format("{0:N2}", Qc(i) * umis_tens_moltMPa), f, bb, rfs, fo)
                g.DrawRectangle(p, Rectangle.Round(rfs))
            Next

            ' When a method's flag is set, its column lists per-sample values rounded to whole
            ' numbers. Otherwise a single box spanning all rows is drawn and handed to
            ' DisegnaGraficoNonDisponibile. The same pattern repeats for the next four methods.
            If gs_cpt_dr_baldi Then
                b.Dispose()
                b = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For i = 0 To gs_numris - 1
                    rfs = New RectangleF(riscpt_dr_baldi.Left, riscpt_dr_baldi.Top + i * diffy, riscpt_dr_baldi.Width, diffy)
                    If i Mod 2 Then g.FillRectangle(b, rfs)
                    g.DrawString(String.Format("{0:N0}", gs_riscpt_dr_baldi(i)), f, bb, rfs, fo)
                    g.DrawRectangle(p, Rectangle.Round(rfs))
                Next
            Else
                rfs = New RectangleF(riscpt_dr_baldi.Left, riscpt_dr_baldi.Top, riscpt_dr_baldi.Width, diffy * gs_numris)
                g.DrawRectangle(p, Rectangle.Round(rfs))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rfs), g)
            End If

            If gs_cpt_dr_jamiol Then
                b.Dispose()
                b = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For i = 0 To gs_numris - 1
                    rfs = New RectangleF(riscpt_dr_jamiol.Left, riscpt_dr_jamiol.Top + i * diffy, riscpt_dr_jamiol.Width, diffy)
                    If i Mod 2 Then g.FillRectangle(b, rfs)
                    g.DrawString(String.Format("{0:N0}", gs_riscpt_dr_jamiol(i)), f, bb, rfs, fo)
                    g.DrawRectangle(p, Rectangle.Round(rfs))
                Next
            Else
                rfs = New RectangleF(riscpt_dr_jamiol.Left, riscpt_dr_jamiol.Top, riscpt_dr_jamiol.Width, diffy * gs_numris)
                g.DrawRectangle(p, Rectangle.Round(rfs))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rfs), g)
            End If

            If gs_cpt_dr_harman Then
                b.Dispose()
                b = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For i = 0 To gs_numris - 1
                    rfs = New RectangleF(riscpt_dr_harman.Left, riscpt_dr_harman.Top + i * diffy, riscpt_dr_harman.Width, diffy)
                    If i Mod 2 Then g.FillRectangle(b, rfs)
                    g.DrawString(String.Format("{0:N0}", gs_riscpt_dr_harman(i)), f, bb, rfs, fo)
                    g.DrawRectangle(p, Rectangle.Round(rfs))
                Next
            Else
                rfs = New RectangleF(riscpt_dr_harman.Left, riscpt_dr_harman.Top, riscpt_dr_harman.Width, diffy * gs_numris)
                g.DrawRectangle(p, Rectangle.Round(rfs))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rfs), g)
            End If

            If gs_cpt_dr_schmer Then
                b.Dispose()
                b = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For i = 0 To gs_numris - 1
                    rfs = New RectangleF(riscpt_dr_schmer.Left, riscpt_dr_schmer.Top + i * diffy, riscpt_dr_schmer.Width, diffy)
                    If i Mod 2 Then g.FillRectangle(b, rfs)
                    g.DrawString(String.Format("{0:N0}", gs_riscpt_dr_schmer(i)), f, bb, rfs, fo)
                    g.DrawRectangle(p, Rectangle.Round(rfs))
                Next
            Else
                rfs = New RectangleF(riscpt_dr_schmer.Left, riscpt_dr_schmer.Top, riscpt_dr_schmer.Width, diffy * gs_numris)
                g.DrawRectangle(p, Rectangle.Round(rfs))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rfs), g)
            End If

            If gs_cpt_dr_lancel Then
                b.Dispose()
                b = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
                For i = 0 To gs_numris - 1
                    rfs = New RectangleF(riscpt_dr_lancel.Left, riscpt_dr_lancel.Top + i * diffy, riscpt_dr_lancel.Width, diffy)
                    If i Mod 2 Then g.FillRectangle(b, rfs)
                    g.DrawString(String.Format("{0:N0}", gs_riscpt_dr_lancel(i)), f, bb, rfs, fo)
                    g.DrawRectangle(p, Rectangle.Round(rfs))
                Next
            Else
                rfs = New RectangleF(riscpt_dr_lancel.Left, riscpt_dr_lancel.Top, riscpt_dr_lancel.Width, diffy * gs_numris)
                g.DrawRectangle(p, Rectangle.Round(rfs))
                DisegnaGraficoNonDisponibile(Rectangle.Round(rfs), g)
            End If


            ' The average column has no flag and is always drawn.
            b.Dispose()
            b = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                rfs = New RectangleF(rmedio.Left, rmedio.Top + i * diffy, rmedio.Width, diffy)
                If i Mod 2 Then g.FillRectangle(b, rfs)
                g.DrawString(String.Format("{0:N0}", gs_riscpt_dr_medio(i)), f, bb, rfs, fo)
                g.DrawRectangle(p, Rectangle.Round(rfs))
            Next

            'gestione medie strati
            Dim nrostrato(), j(), numcampioni As Integer
            Dim strato(), Med() As Double
            Dim s_prec As Integer

            ' Per-layer arrays are indexed by the value StratoQuota returns. That value must lie
            ' between 0 and gs_nrostr, or indexing fails.
            ReDim nrostrato(gs_nrostr), j(gs_nrostr) : ReDim Med(gs_nrostr)
            ReDim strato(gs_numris)

            ' Med sums the layer's positive averages, nrostrato counts those samples, and j counts
            ' every sample in the layer so the merged cell spans the right number of rows.
            For i = 0 To gs_nrostr - 1
                Med(i) = 0 : nrostrato(i) = 0 : j(i) = 0 : numcampioni = 0
            Next

            b.Dispose()
            b = New SolidBrush(Color.FromArgb(255, 255, 220, 210))

            For i = 0 To gs_numris - 1
                ' Layer cells are drawn only when the layer changes or at the last sample, so one
                ' merged cell covers a whole run of rows.
                strato(i) = StratoQuota(gs_risz(i))
                If i = 0 Then
                    s_prec = strato(i)
                    If gs_riscpt_dr_medio(i) > 0 Then
                        Med(s_prec) += gs_riscpt_dr_medio(i)
                        nrostrato(s_prec) += 1
                    End If
                    j(s_prec) += 1
                Else
                    ' On a layer change, the previous layer's cell is drawn. It starts numcampioni
                    ' - j(s_prec) rows down and is j(s_prec) rows tall. Example: layers 0, 0, 1
                    ' with averages 40, 0, 60. At i = 2 the layer-0 cell covers rows 0–1 and shows
                    ' 40 / 1 = 40, because the zero value is not counted.
                    If strato(i) <> s_prec Then
                        numcampioni += j(s_prec)
                        rfs = New RectangleF(rstrato.Left, rstrato.Top + (numcampioni - j(s_prec)) * diffy, rstrato.Width, diffy * j(s_prec))
                        If s_prec Mod 2 Then g.FillRectangle(b, rfs)
                        If Med(s_prec) <> 0 Then
                            g.DrawString(String.Format("{0:N0}", Med(s_prec) / nrostrato(s_prec)), f, bb, rfs, fo)
                        Else
                            ' A layer with no positive values shows 0 rather than dividing by a
                            ' zero count.
                            g.DrawString(0, f, bb, rfs, fo)
                        End If
                        g.DrawRectangle(p, Rectangle.Round(rfs))
                        s_prec = strato(i)
                    End If
                    ' The current sample is added after any flush, so it counts toward its own
                    ' layer and not the previous one.
                    If gs_riscpt_dr_medio(i) > 0 Then
                        Med(s_prec) += gs_riscpt_dr_medio(i)
                        nrostrato(s_prec) += 1
                    End If
                    j(s_prec) += 1
                End If
                ' The last sample flushes the open layer. In the example above, numcampioni
                ' reaches 3 and the layer-1 cell covers row 2, showing 60.
                If i = gs_numris - 1 Then
                    numcampioni += j(s_prec)
                    rfs = New RectangleF(rstrato.Left, rstrato.Top + (numcampioni - j(s_prec)) * diffy, rstrato.Width, diffy * j(s_prec))
                    ' Stripes here alternate by layer number, not by row.
                    If s_prec Mod 2 Then g.FillRectangle(b, rfs)
                    If Med(s_prec) <> 0 Then
                        g.DrawString(String.Format("{0:N0}", Med(s_prec) / nrostrato(s_prec)), f, bb, rfs, fo)
                    Else
                        g.DrawString(0, f, bb, rfs, fo)
                    End If
                    g.DrawRectangle(p, Rectangle.Round(rfs))
                End If
            Next
        End If
        ' Shared cleanup for the path with results. The no-results path has already released its
        ' objects and returned.
        b.Dispose()
        bb.Dispose()
        pp.Dispose()
        p.Dispose()
        f.Dispose()
        fo.Dispose()
    End Sub


End Class

' Draws the relative density summary table for an SPT or DP test onto a Graphics surface, inside
' the rectangle it is given. DisegnaDrDp lays out a title band, a header row of nine columns and
' one data row per depth, reading counts and results from the form's shared gs_ fields. The Ndp
' value is recomputed for each depth through CalcNSptQuota and CorrezioneSptTotale, or through
' CalcNdpQuota. The five method columns and their mean come from the gs_risspt_dr_ arrays. The
' last column merges the rows of each run of one layer from StratoQuota into a single cell holding
' their average.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math
Imports System.Data.SqlClient
Imports IS_MideVanBase

Partial Public Class RiepilogoSpt
    Inherits Form

    ''' <summary>
    ''' Everything is placed relative to rf. The title band and header row are maxh high, y2 is the
    ''' outer margin, and h is the height of one data row. All rows share the space left below the
    ''' headers.
    ''' </summary>
    Private Sub DisegnaDrDp(ByVal g As Graphics, ByVal rf As Rectangle)
        Dim oldbrush, brush As Brush
        Dim maxh, h, y2 As Integer
        ' With no results there are no rows, so the margin and row height are zero. The title and
        ' headers each take a third of the height. The "/" gives a Double, which is rounded to
        ' Integer on assignment.
        If gs_numris <= 0 Then
            maxh = rf.Height / 3
            y2 = 0
            h = 0
        Else
            maxh = 100
            y2 = maxh / 10
            ' Example: rf.Height 830 and gs_numris 20 give maxh 100 and y2 10. That leaves 830 -
            ' 200 - 30 = 600 pixels, so h = 30 per row. Floor keeps the rows from growing past the
            ' bottom margin.
            h = Floor((rf.Height - 2 * maxh - 3 * y2) / gs_numris)
        End If
        brush = New SolidBrush(Color.DarkBlue)
        Dim pn As New Pen(Color.DarkBlue)
        Dim font As Font
        ' Title band spanning the full inner width. The header cells below share its width: the
        ' depth column takes a tenth and each of the next seven takes an eighth of the rest.
        Dim rf_qt As Rectangle = New Rectangle(rf.X + y2, rf.Y + y2, rf.Width - 2 * y2, maxh)
        'rettangolo quote
        Dim rqt As Rectangle = New Rectangle(rf_qt.X, rf_qt.Bottom + y2, rf_qt.Width / 10, maxh)
        'rettangoli prove
        Dim rndp As Rectangle = New Rectangle(rqt.Right, rqt.Top, (rf_qt.Width - rqt.Width) / 8, rqt.Height)
        Dim rskem As Rectangle = New Rectangle(rndp.Right, rqt.Top, (rf_qt.Width - rqt.Width) / 8, rqt.Height)
        Dim rgibhol As Rectangle = New Rectangle(rskem.Right, rqt.Top, (rf_qt.Width - rqt.Width) / 8, rqt.Height)
        Dim rmeyer As Rectangle = New Rectangle(rgibhol.Right, rqt.Top, (rf_qt.Width - rqt.Width) / 8, rqt.Height)
        Dim rbazara As Rectangle = New Rectangle(rmeyer.Right, rqt.Top, (rf_qt.Width - rqt.Width) / 8, rqt.Height)
        Dim rscmeze As Rectangle = New Rectangle(rbazara.Right, rqt.Top, (rf_qt.Width - rqt.Width) / 8, rqt.Height)
        Dim rmedia As Rectangle = New Rectangle(rscmeze.Right, rqt.Top, (rf_qt.Width - rqt.Width) / 8, rqt.Height)
        ' The per-layer column takes whatever width is left, so it absorbs rounding. Example:
        ' width 1000 gives a depth column of 100 and seven columns of 112 (112.5 rounded), so this
        ' one gets 1000 - 884 = 116.
        Dim rmediastrato As Rectangle = New Rectangle(rmedia.Right, rqt.Top, rf_qt.Right - rmedia.Right, rqt.Height)
        'rettangoli dati
        Dim rqt_dati As Rectangle = New Rectangle(rqt.X, rqt.Bottom, rqt.Width, rf.Bottom - y2 - rqt.Bottom)
        ' Each data area sits directly under its header cell, with the same X and width, and
        ' reaches down to the bottom margin. Rows are later cut from its Top in steps of h.
        Dim q_spt_ndp_dati As Rectangle = New Rectangle(rndp.X, rndp.Bottom, rndp.Width, rf.Bottom - y2 - rndp.Bottom)
        Dim q_spt_skem_dati As Rectangle = New Rectangle(rskem.X, rskem.Bottom, rskem.Width, rf.Bottom - y2 - rskem.Bottom)
        Dim q_spt_gibhol_dati As Rectangle = New Rectangle(rgibhol.X, rgibhol.Bottom, rgibhol.Width, rf.Bottom - y2 - rgibhol.Bottom)
        Dim q_spt_meyer_dati As Rectangle = New Rectangle(rmeyer.X, rmeyer.Bottom, rmeyer.Width, rf.Bottom - y2 - rmeyer.Bottom)
        Dim q_spt_bazara_dati As Rectangle = New Rectangle(rbazara.X, rbazara.Bottom, rbazara.Width, rf.Bottom - y2 - rbazara.Bottom)
        Dim q_spt_scmeze_dati As Rectangle = New Rectangle(rscmeze.X, rscmeze.Bottom, rscmeze.Width, rf.Bottom - y2 - rscmeze.Bottom)
        Dim q_spt_medio_dati As Rectangle = New Rectangle(rmedia.X, rmedia.Bottom, rmedia.Width, rf.Bottom - y2 - rmedia.Bottom)
        Dim q_spt_mediastrato_dati As Rectangle = New Rectangle(rmediastrato.X, rmediastrato.Bottom, rmediastrato.Width, rf.Bottom - y2 - rmediastrato.Bottom)
        Dim drawformat As New StringFormat(StringFormatFlags.LineLimit)
        'matita
        Dim pnx As New Pen(Color.Black, 1)
        ' The gradient brush is only needed for this fill, so it is disposed at once.
        oldbrush = New LinearGradientBrush(rf_qt, Color.FromArgb(255, 137, 172, 228), Color.White, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(oldbrush, rf_qt)
        oldbrush.Dispose()
        font = New Font("Times new roman", rf_qt.Height / 4, FontStyle.Regular, GraphicsUnit.Pixel)
        drawformat.Alignment = StringAlignment.Center
        drawformat.LineAlignment = StringAlignment.Center
        Dim recf As New RectangleF(rf_qt.X, rf_qt.Y, rf_qt.Width, rf_qt.Height)
        ' The title text depends on the test type. Any other value of gs_punpro leaves the band
        ' with its fill and border only.
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Densità Relativa per la prova S.P.T. [%]", font, brush, recf, drawformat)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Densità Relativa per la prova D.P. [%]", font, brush, recf, drawformat)
        End If
        font.Dispose()
        g.DrawRectangle(pnx, rf_qt)

        ' Header captions use a smaller font, derived from the band height so they scale with the
        ' drawing.
        font = New Font("Times new roman", rf_qt.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        pnx.Dispose()
        pnx = New Pen(Color.Black, 1)
        ' The demo notice shares the title rectangle but is aligned to the far (bottom) edge,
        ' below the centred title.
        If g_dp.DemoAttiva Then
            drawformat.Alignment = StringAlignment.Center
            drawformat.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", font, Brushes.Red, recf, drawformat)
        End If

        ' Alignment is reset to centred because the demo branch may have left LineAlignment at
        ' Far.
        drawformat.Alignment = StringAlignment.Center
        drawformat.LineAlignment = StringAlignment.Center
        recf = New RectangleF(rqt.X, rqt.Y, rqt.Width, rqt.Height)
        g.DrawString("Quote", font, brush, recf, drawformat)
        g.DrawRectangle(pnx, rqt)

        recf = New RectangleF(rndp.X, rndp.Y, rndp.Width, rndp.Height)
        g.DrawString("Ndp", font, brush, recf, drawformat)
        g.DrawRectangle(pnx, rndp)

        recf = New RectangleF(rskem.X, rskem.Y, rskem.Width, rskem.Height)
        g.DrawString("Skempton", font, brush, recf, drawformat)
        g.DrawRectangle(pnx, rskem)

        recf = New RectangleF(rgibhol.X, rgibhol.Y, rgibhol.Width, rgibhol.Height)
        g.DrawString("Gibbs & Holts", font, brush, recf, drawformat)
        g.DrawRectangle(pnx, rgibhol)

        recf = New RectangleF(rmeyer.X, rmeyer.Y, rmeyer.Width, rmeyer.Height)
        g.DrawString("Meyerhof", font, brush, recf, drawformat)
        g.DrawRectangle(pnx, rmeyer)

        recf = New RectangleF(rbazara.X, rbazara.Y, rbazara.Width, rbazara.Height)
        g.DrawString("Bazaraa", font, brush, recf, drawformat)
        g.DrawRectangle(pnx, rbazara)

        recf = New RectangleF(rscmeze.X, rscmeze.Y, rscmeze.Width, rscmeze.Height)
        g.DrawString("Schultze & Mezembach", font, brush, recf, drawformat)
        g.DrawRectangle(pnx, rscmeze)

        recf = New RectangleF(rmedia.X, rmedia.Y, rmedia.Width, rmedia.Height)
        g.DrawString("Media", font, brush, recf, drawformat)
        g.DrawRectangle(pnx, rmedia)

        recf = New RectangleF(rmediastrato.X, rmediastrato.Y, rmediastrato.Width, rmediastrato.Height)
        g.DrawString("Media strato", font, brush, recf, drawformat)
        g.DrawRectangle(pnx, rmediastrato)


        ' Without results, a red notice is drawn below the headers across the full table width and
        ' the method returns before any data row.
        If gs_numris <= 0 Then
            recf = New RectangleF(rqt.X, rqt.Bottom, rf_qt.Width, 200)
            g.DrawString("Calcoli non eseguiti", font, Brushes.Red, recf, drawformat)
            g.DrawRectangle(pnx, Rectangle.Round(recf))
            Exit Sub
        End If

        font.Dispose()
        ' Data rows use a fixed 15-pixel font, independent of h. Very short rows may clip their
        ' text.
        font = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        oldbrush = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        drawformat.Alignment = StringAlignment.Center
        drawformat.LineAlignment = StringAlignment.Center
        'dati risultati spt
        Dim i, k, hd As Integer
        Dim qt() As Double
        ' Depth column: one cell per result, with the depth shown to two decimals. Odd rows get a
        ' tinted fill, giving a striped look that every data column repeats.
        For i = 0 To gs_numris - 1
            recf = New RectangleF(rqt_dati.Left, rqt_dati.Top + i * h, rqt_dati.Width, h)
            If i Mod 2 <> 0 Then
                g.FillRectangle(oldbrush, recf)
            End If
            g.DrawString(String.Format("{0:N2}", gs_risz(i)), font, brush, recf, drawformat)
            g.DrawRectangle(pnx, Rectangle.Round(recf))
        Next
        ' qt is sized gs_numris + 1, so the index gs_numris - 1 used below is always inside it.
        ReDim qt(gs_numris)
        oldbrush = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        For i = 0 To gs_numris - 1
            recf = New RectangleF(q_spt_ndp_dati.Left, q_spt_ndp_dati.Top + i * h, q_spt_ndp_dati.Width, h)
            If i Mod 2 <> 0 Then
                g.FillRectangle(oldbrush, recf)
            End If
            ' SPT values are the count at that depth times the total correction. For DP, qt(i) and
            ' k are passed to CalcNdpQuota, so the value shown is whatever that call leaves in
            ' qt(i).
            If gs_punpro = TipoProva.spt Then
                qt(i) = CalcNSptQuota(gs_risz(i)) * CorrezioneSptTotale(gs_risz(i))
            Else
                CalcNdpQuota(gs_risz(i), qt(i), k)
            End If
            g.DrawString(String.Format("{0:N1}", qt(i)), font, brush, recf, drawformat)
            g.DrawRectangle(pnx, Rectangle.Round(recf))
        Next

        ' A method column is filled row by row only when its flag is set. Otherwise one rectangle
        ' as tall as all rows (h * gs_numris) is outlined and handed to
        ' DisegnaGraficoNonDisponibile.
        If gs_spt_dr_skempt Then
            oldbrush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                recf = New RectangleF(q_spt_skem_dati.Left, q_spt_skem_dati.Top + i * h, q_spt_skem_dati.Width, h)
                If i Mod 2 <> 0 Then
                    g.FillRectangle(oldbrush, recf)
                End If
                g.DrawString(String.Format("{0:N0}", gs_risspt_dr_skempt(i)), font, brush, recf, drawformat)
                g.DrawRectangle(pnx, Rectangle.Round(recf))
            Next
        Else
            'non disponibile    
            recf = New RectangleF(q_spt_skem_dati.Left, q_spt_skem_dati.Top, q_spt_skem_dati.Width, h * gs_numris)
            g.DrawRectangle(pnx, Rectangle.Round(recf))
            DisegnaGraficoNonDisponibile(Rectangle.Round(recf), g)
        End If

        If gs_spt_dr_gibhol Then
            oldbrush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                recf = New RectangleF(q_spt_gibhol_dati.Left, q_spt_gibhol_dati.Top + i * h, q_spt_gibhol_dati.Width, h)
                If i Mod 2 <> 0 Then
                    g.FillRectangle(oldbrush, recf)
                End If
                g.DrawString(String.Format("{0:N0}", gs_risspt_dr_gibhol(i)), font, brush, recf, drawformat)
                g.DrawRectangle(pnx, Rectangle.Round(recf))
            Next
        Else
            'non disponibile    
            recf = New RectangleF(q_spt_gibhol_dati.Left, q_spt_gibhol_dati.Top, q_spt_gibhol_dati.Width, h * gs_numris)
            g.DrawRectangle(pnx, Rectangle.Round(recf))
            DisegnaGraficoNonDisponibile(Rectangle.Round(recf), g)
        End If

        If gs_spt_dr_meyerh Then
            oldbrush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                recf = New RectangleF(q_spt_meyer_dati.Left, q_spt_meyer_dati.Top + i * h, q_spt_meyer_dati.Width, h)
                If i Mod 2 <> 0 Then
                    g.FillRectangle(oldbrush, recf)
                End If
                g.DrawString(String.Format("{0:N0}", gs_risspt_dr_meyerh(i)), font, brush, recf, drawformat)
                g.DrawRectangle(pnx, Rectangle.Round(recf))
            Next
        Else
            'non disponibile    
            recf = New RectangleF(q_spt_meyer_dati.Left, q_spt_meyer_dati.Top, q_spt_meyer_dati.Width, h * gs_numris)
            g.DrawRectangle(pnx, Rectangle.Round(recf))
            DisegnaGraficoNonDisponibile(Rectangle.Round(recf), g)
        End If

        If gs_spt_dr_bazara Then
            oldbrush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                recf = New RectangleF(q_spt_bazara_dati.Left, q_spt_bazara_dati.Top + i * h, q_spt_bazara_dati.Width, h)
                If i Mod 2 <> 0 Then
                    g.FillRectangle(oldbrush, recf)
                End If
                g.DrawString(String.Format("{0:N0}", gs_risspt_dr_bazara(i)), font, brush, recf, drawformat)
                g.DrawRectangle(pnx, Rectangle.Round(recf))
            Next
        Else
            'non disponibile    
            recf = New RectangleF(q_spt_bazara_dati.Left, q_spt_bazara_dati.Top, q_spt_bazara_dati.Width, h * gs_numris)
            g.DrawRectangle(pnx, Rectangle.Round(recf))
            DisegnaGraficoNonDisponibile(Rectangle.Round(recf), g)
        End If

        If gs_spt_dr_scmeze Then
            oldbrush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For i = 0 To gs_numris - 1
                recf = New RectangleF(q_spt_scmeze_dati.Left, q_spt_scmeze_dati.Top + i * h, q_spt_scmeze_dati.Width, h)
                If i Mod 2 <> 0 Then
                    g.FillRectangle(oldbrush, recf)
                End If
                g.DrawString(String.Format("{0:N0}", gs_risspt_dr_scmeze(i)), font, brush, recf, drawformat)
                g.DrawRectangle(pnx, Rectangle.Round(recf))
            Next
        Else
            'non disponibile    
            recf = New RectangleF(q_spt_scmeze_dati.Left, q_spt_scmeze_dati.Top, q_spt_scmeze_dati.Width, h * gs_numris)
            g.DrawRectangle(pnx, Rectangle.Round(recf))
            DisegnaGraficoNonDisponibile(Rectangle.Round(recf), g)
        End If


        'rettangolo medio prove
        oldbrush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
        ' The mean column has no availability flag and is always drawn from gs_risspt_dr_medio.
        For i = 0 To gs_numris - 1
            recf = New RectangleF(q_spt_medio_dati.Left, q_spt_medio_dati.Top + i * h, q_spt_medio_dati.Width, h)
            If i Mod 2 <> 0 Then
                g.FillRectangle(oldbrush, recf)
            End If
            g.DrawString(String.Format("{0:N0}", gs_risspt_dr_medio(i)), font, brush, recf, drawformat)
            g.DrawRectangle(pnx, Rectangle.Round(recf))
        Next

        ' These arrays are indexed by layer number: media counts the rows of a layer, num_str
        ' counts its rows with a positive mean, and media_str sums those means.
        Dim num_str(), media() As Integer
        Dim tot_str As Integer
        Dim media_str(), qt_str() As Double
        ' ReDim sizes these arrays gs_nrostr + 1, so every layer index StratoQuota returns must
        ' lie in 0..gs_nrostr.
        ReDim num_str(gs_nrostr), media(gs_nrostr)
        ReDim qt_str(gs_numris), media_str(gs_nrostr)
        For i = 0 To gs_nrostr - 1
            media_str(i) = 0
            num_str(i) = 0
            If i <= UBound(qt) Then qt(i) = 0
            tot_str = 0
        Next

        oldbrush = New SolidBrush(Color.FromArgb(255, 255, 220, 210))
        ' hd holds the layer of the run being built and tot_str the number of rows already covered
        ' by finished runs. A cell is drawn each time the layer changes, plus once at the end.
        For i = 0 To gs_numris - 1
            qt_str(i) = StratoQuota(gs_risz(i))
            ' The first row opens the layer count at the index StratoQuota returned for it.
            If i = 0 Then
                hd = CInt(qt_str(i))
                If gs_risspt_dr_medio(i) > 0 Then
                    media_str(hd) = media_str(hd) + gs_risspt_dr_medio(i)
                    num_str(hd) = num_str(hd) + 1
                End If
                media(hd) = media(hd) + 1
            Else
                ' A change of layer closes the run for hd. Each layer's cell starts tot_str -
                ' media(hd) rows down, so the rows of one layer are expected to form a single
                ' consecutive run.
                If qt_str(i) <> hd Then
                    tot_str = tot_str + media(hd)
                    ' Example: rows 0-2 in layer 1 and rows 3-4 in layer 2. At i = 3, tot_str
                    ' becomes 3 and the layer 1 cell spans from Top to 3h. At i = 4, the final
                    ' block adds 2, and the layer 2 cell starts at Top + 3h with height 2h.
                    recf = New RectangleF(q_spt_mediastrato_dati.Left, q_spt_mediastrato_dati.Top + (tot_str - media(hd)) * h, q_spt_mediastrato_dati.Width, h * media(hd))
                    ' The tint alternates by layer index, not by row, so a whole merged cell is
                    ' either filled or plain.
                    If hd Mod 2 <> 0 Then
                        g.FillRectangle(oldbrush, recf)
                    End If
                    ' The average counts only rows whose mean was positive. When none were, "0" is
                    ' drawn, which avoids dividing by a zero count.
                    If media_str(hd) <> 0 Then
                        g.DrawString(String.Format("{0:N0}", media_str(hd) / num_str(hd)), font, brush, recf, drawformat)
                    Else
                        g.DrawString(0, font, brush, recf, drawformat)
                    End If
                    g.DrawRectangle(pnx, Rectangle.Round(recf))
                    ' The run switches to the new layer only after the old cell is drawn, so the
                    ' current row is added to the new layer below.
                    hd = CInt(qt_str(i))
                End If
                If gs_risspt_dr_medio(i) > 0 Then
                    media_str(hd) = media_str(hd) + gs_risspt_dr_medio(i)
                    num_str(hd) = num_str(hd) + 1
                End If
                media(hd) = media(hd) + 1

            End If
            ' The last layer has no following change to trigger its cell, so it is drawn here.
            If i = gs_numris - 1 Then
                ' The same placement as a layer change, applied to the open run: tot_str reaches
                ' gs_numris here, so the last cell ends exactly at the bottom row.
                tot_str = tot_str + media(hd)
                recf = New RectangleF(q_spt_mediastrato_dati.Left, q_spt_mediastrato_dati.Top + (tot_str - media(hd)) * h, q_spt_mediastrato_dati.Width, h * media(hd))
                If hd Mod 2 <> 0 Then
                    g.FillRectangle(oldbrush, recf)
                End If
                If media_str(hd) <> 0 Then
                    g.DrawString(String.Format("{0:N0}", media_str(hd) / num_str(hd)), font, brush, recf, drawformat)
                Else
                    g.DrawString(0, font, brush, recf, drawformat)
                End If
                g.DrawRectangle(pnx, Rectangle.Round(recf))
            End If
        Next

        ' The drawing objects created at the start are released here.
        brush.Dispose()
        pn.Dispose()
        pnx.Dispose()
        font.Dispose()
    End Sub

End Class

Partial Public Class RiepilogoSpt
    Inherits Form

    ''' <summary>
    ''' Draws the friction angle summary into rf with the layout of DisegnaDr: the title band, the
    ''' header row, then one row per result depth with the depth, the blow count at that depth,
    ''' one column per correlation and their mean. A correlation that was not chosen shows the
    ''' not-computed notice over its whole column.
    ''' </summary>
    Private Sub DisegnaFi(ByVal g As Graphics, ByVal rf As Rectangle)
        ' The three arrays run in parallel, one entry per correlation. Header column j reads entry
        ' j - 2, because columns 0 and 1 hold the depth and the blow count. The last entry, the
        ' mean, is flagged True, so its column is always filled.
        Dim nomi() As String = {"Shioi & Fukuni RBS", "Shioi & Fukuni JNR", "De Mello", "Peck, Hansen & Thorburn", _
                                "Mitchell", "Hatanaka & Uchida", "Schmertmann 1975", "Schmertmann 1978", "Owasaki & Iwasaki", _
                                "Sowers", "Malcev", "Meyerhof (<5% limo)", "Meyerhof (>5% limo)", "Media"}
        Dim attivi() As Boolean = {gs_spt_fi_shifukrbs, gs_spt_fi_shifukjnr, gs_spt_fi_demello, gs_spt_fi_peckhan, _
                                   gs_spt_fi_mitchel, gs_spt_fi_hatuch, gs_spt_fi_schmer75, gs_spt_fi_schmer78, gs_spt_fi_owaiwa, _
                                   gs_spt_fi_sowers, gs_spt_fi_malcev, gs_spt_fi_meyer1, gs_spt_fi_meyer2, True}
        Dim ris()() As Integer = {gs_risspt_fi_shifukrbs, gs_risspt_fi_shifukjnr, gs_risspt_fi_demello, gs_risspt_fi_peckhan, _
                                  gs_risspt_fi_mitchel, gs_risspt_fi_hatuch, gs_risspt_fi_schmer75, gs_risspt_fi_schmer78, gs_risspt_fi_owaiwa, _
                                  gs_risspt_fi_sowers, gs_risspt_fi_malcev, gs_risspt_fi_meyer1, gs_risspt_fi_meyer2, gs_risspt_fi_medio}
        Dim i, j, fok As Integer
        Dim hst, gap, rh As Integer
        ' With no results, gap and rh keep their default 0. The title then sits at the corner of
        ' rf and takes a third of its height.
        If gs_numris <= 0 Then
            hst = CInt(rf.Height / 3)
        Else
            hst = 100
            gap = CInt(hst / 10)
            ' The rows share what is left after the title and header bands and three gaps.
            ' Example: height 1000 with 20 results gives (1000 - 200 - 30) / 20 = 38.5, floored to
            ' 38.
            rh = CInt(Math.Floor((rf.Height - (2 * hst) - (3 * gap)) / gs_numris))
        End If
        Dim hbr As New SolidBrush(Color.DarkBlue)
        Dim pn As New Pen(Color.Black, 1)
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        'titolo
        Dim rtitolo As New Rectangle(rf.X + gap, rf.Y + gap, rf.Width - 2 * gap, hst)
        Dim bg As Brush = New Drawing2D.LinearGradientBrush(rtitolo, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(bg, rtitolo)
        bg.Dispose()
        ' The title font scales with its band. The 100 px band gives a 25 px font.
        Dim fo As New Font("Times new roman", rtitolo.Height / 4, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim rs As New RectangleF(rtitolo.X, rtitolo.Y, rtitolo.Width, rtitolo.Height)
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Angolo di Attrito per la prova S.P.T. [gradi]", fo, hbr, rs, sf)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Angolo di Attrito per la prova D.P. [gradi]", fo, hbr, rs, sf)
        End If
        fo.Dispose()
        g.DrawRectangle(pn, rtitolo)
        fo = New Font("Times new roman", rtitolo.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        ' The watermark is drawn at the bottom edge of the title box. The alignment is set back to
        ' centre before the headers use the same format.
        If g_dp.DemoAttiva Then
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", fo, Brushes.Red, rs, sf)
            sf.LineAlignment = StringAlignment.Center
        End If

        'intestazioni: quote, Nspt, le correlazioni e la media
        Dim ncol As Integer = nomi.Length + 2
        ' There are 14 correlation entries plus 2, so 16 columns. Example: width 980 gives
        ' CInt(61.25) = 61 per column.
        Dim lc As Integer = CInt(rtitolo.Width / ncol)
        Dim intest(ncol - 1) As Rectangle
        For j = 0 To ncol - 1
            ' The last column takes whatever width remains, so rounding never leaves a gap at the
            ' right edge. With width 980 it is 980 - 15 * 61 = 65.
            Dim lar As Integer = If(j = ncol - 1, rtitolo.Right - (rtitolo.X + j * lc), lc)
            intest(j) = New Rectangle(rtitolo.X + j * lc, rtitolo.Bottom + gap, lar, hst)
            If j = 0 Then
                g.DrawString("Quote", fo, hbr, intest(j), sf)
            ElseIf j = 1 Then
                g.DrawString("Nspt", fo, hbr, intest(j), sf)
            Else
                g.DrawString(nomi(j - 2), fo, hbr, intest(j), sf)
            End If
            g.DrawRectangle(pn, intest(j))
        Next
        ' Without results, the headers stay and a 200 px notice replaces the body, whatever the
        ' height of rf.
        If gs_numris <= 0 Then
            rs = New RectangleF(intest(0).X, intest(0).Bottom, rtitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", fo, Brushes.Red, rs, sf)
            g.DrawRectangle(pn, Rectangle.Round(rs))
            fo.Dispose()
            Exit Sub
        End If
        fo.Dispose()

        'righe
        fo = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim bq As New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        Dim bn As New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        Dim bc As New SolidBrush(Color.FromArgb(255, 227, 238, 255))
        Dim nspt As Double
        For j = 0 To ncol - 1
            Dim top As Integer = intest(j).Bottom
            ' For a correlation that was not chosen, a single box spans the height of all the
            ' per-row cells (rh * gs_numris). Continue For then skips the cells, so the box lines
            ' up with the other columns.
            If j >= 2 AndAlso Not attivi(j - 2) Then
                Dim rn As New Rectangle(intest(j).X, top, intest(j).Width, rh * gs_numris)
                g.DrawRectangle(pn, rn)
                DisegnaGraficoNonDisponibile(rn, g)
                Continue For
            End If
            For i = 0 To gs_numris - 1
                rs = New RectangleF(intest(j).X, top + i * rh, intest(j).Width, rh)
                ' Odd rows are shaded in the colour of their column kind. The fill comes before
                ' the grid line so the line stays visible.
                If i Mod 2 <> 0 Then g.FillRectangle(If(j = 0, bq, If(j = 1, bn, bc)), rs)
                If j = 0 Then
                    g.DrawString(String.Format("{0:N2}", gs_risz(i)), fo, hbr, rs, sf)
                ElseIf j = 1 Then
                    ' The blow count is the one DisegnaDr shows at the same depth.
                    If gs_punpro = TipoProva.spt Then
                        ' For SPT, the raw N at the depth is multiplied by its total correction
                        ' factor.
                        nspt = CalcNSptQuota(gs_risz(i)) * CorrezioneSptTotale(gs_risz(i))
                    Else
                        ' For DP, nspt is passed to CalcNdpQuota and then drawn. fok is handed
                        ' along but not read in this method.
                        CalcNdpQuota(gs_risz(i), nspt, fok)
                    End If
                    g.DrawString(String.Format("{0:N1}", nspt), fo, hbr, rs, sf)
                Else
                    ' ris(j - 2)(i) is correlation j - 2 at result row i, shown as whole degrees.
                    g.DrawString(String.Format("{0:N0}", ris(j - 2)(i)), fo, hbr, rs, sf)
                End If
                g.DrawRectangle(pn, Rectangle.Round(rs))
            Next
        Next
        ' The brushes, font, pen and format made in this method are released once every column is
        ' drawn.
        bq.Dispose()
        bn.Dispose()
        bc.Dispose()
        fo.Dispose()
        hbr.Dispose()
        pn.Dispose()
        sf.Dispose()
    End Sub

End Class

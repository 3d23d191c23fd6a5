Partial Public Class RiepilogoSpt
    Inherits Form

    ''' <summary>
    ''' Draws a four-column table into rf: a title band, a header row, then one row per depth in
    ''' gs_risz with the depth, the blow count, the Stroud value and a stratum average. When
    ''' gs_numris is zero or less it draws only the headers and a red notice, then returns early.
    ''' </summary>
    Private Sub DisegnaEu(ByVal g As Graphics, ByVal rf As Rectangle)

        '---------------------------------------------------------------------------------
        'Define basic drawing values
        '---------------------------------------------------------------------------------

        Dim F As Font
        Dim ABrush As Brush
        Dim TitleBrush As Brush
        Dim PenLine As Pen
        Dim PenContour As Pen
        Dim R As RectangleF

        Dim rQuote As Rectangle
        Dim rTitolo As Rectangle
        Dim rAlpha As Rectangle
        Dim rSubTitle As Rectangle
        Dim rRiga As Rectangle
        Dim rData As Rectangle
        Dim rHora As Rectangle
        Dim rgrafico As Rectangle
        Dim rstra As Rectangle
        Dim sf As StringFormat

        ' AlturaTitulo is the height of both the title band and the header row. MargemTexto is the
        ' outer gap around and between the blocks. AlturaLine is the height of one data row.
        Dim AlturaTitulo As Integer
        Dim MargemTexto As Integer
        Dim AlturaLine As Integer

        '---------------------------------------------------------------------------------
        'Set Block Dimensions
        '---------------------------------------------------------------------------------

        If (gs_numris <= 0) Then
            'No depth in this quota -------------->  size for message
            AlturaTitulo = rf.Height / 3
            ' With no rows there is no margin and no row height. The title band takes a third of
            ' rf.Height, and the division result is converted to Integer on assignment, so a
            ' height of 601 gives 200.
            MargemTexto = 0
            AlturaLine = 0
        Else
            'For depths calculate size depends on texts
            AlturaTitulo = 100
            MargemTexto = AlturaTitulo / 10
            ' The vertical budget is two bands, three margins and the rows. For example, with
            ' rf.Height 800 and gs_numris 10, 800 - 200 - 30 leaves 570, so each row is 57 pixels.
            ' Math.Floor keeps the rows from running past the bottom margin.
            AlturaLine = Math.Floor((rf.Height - (2 * AlturaTitulo) - (3 * MargemTexto)) / gs_numris)
        End If

        ' TitleBrush colours every header and data text, and it is released at both exits of the
        ' method.
        TitleBrush = New SolidBrush(Color.DarkBlue)
        PenContour = New Pen(Color.DarkBlue)

        ' ValeurZ holds the blow count per depth and Somma holds the Stroud value per depth.
        ' ValeurZold holds the stratum index per depth, and ValeurZstr holds the running sum per
        ' stratum. StrNSpt counts the positive contributions per stratum and MediaSpt counts the
        ' rows per stratum. Nfld is the cumulative row count of closed groups, and VZstr is the
        ' stratum currently being accumulated.
        Dim ValeurZ() As Double
        Dim Somma() As Integer
        Dim ValeurZold() As Double
        Dim ValeurZstr() As Double
        Dim MediaSpt() As Integer
        Dim StrNSpt() As Integer
        Dim Nfld As Integer
        Dim NfldDp As Integer
        Dim IJspt As Integer
        Dim VZstr As Integer

        '--------------------------------------------------------------------------
        ' Main title block
        '---------------------------------------------------------------------------------

        rTitolo = New Rectangle(rf.X + MargemTexto, rf.Y + MargemTexto, rf.Width - 2 * MargemTexto, AlturaTitulo)

        '---------------------------------------------------------------------------------
        ' Quota block
        '---------------------------------------------------------------------------------

        rQuote = New Rectangle(rTitolo.X, rTitolo.Bottom + MargemTexto, rTitolo.Width / 4, AlturaTitulo)
        ' The depth column takes a quarter of the title width and the next two columns share a
        ' third of the rest each. rRiga takes whatever is left, so it absorbs rounding. With a
        ' width of 800, the first three columns are 200 each and rRiga gets the last 200.
        rAlpha = New Rectangle(rQuote.Right, rQuote.Top, (rTitolo.Width - rQuote.Width) / 3, rQuote.Height)
        rSubTitle = New Rectangle(rAlpha.Right, rQuote.Top, (rTitolo.Width - rQuote.Width) / 3, rQuote.Height)
        rRiga = New Rectangle(rSubTitle.Right, rQuote.Top, rTitolo.Right - rSubTitle.Right, rQuote.Height)

        ' Each data column reuses the x and width of its header cell. It runs from the header's
        ' bottom to rf.Bottom minus the margin, so the rows line up under their headers.
        rData = New Rectangle(rQuote.X, rQuote.Bottom, rQuote.Width, rf.Bottom - MargemTexto - rQuote.Bottom)
        rHora = New Rectangle(rAlpha.X, rAlpha.Bottom, rAlpha.Width, rf.Bottom - MargemTexto - rAlpha.Bottom)
        rstra = New Rectangle(rSubTitle.X, rSubTitle.Bottom, rSubTitle.Width, rf.Bottom - MargemTexto - rSubTitle.Bottom)
        rgrafico = New Rectangle(rRiga.X, rRiga.Bottom, rRiga.Width, rf.Bottom - MargemTexto - rRiga.Bottom)

        '---------------------------------------------------------------------------------
        ' Set text and line formats
        '---------------------------------------------------------------------------------

        sf = New StringFormat(StringFormatFlags.LineLimit)
        ' With LineLimit, only lines that fit completely in the layout rectangle are drawn, so
        ' text in a row that is too short is hidden rather than clipped.
        PenLine = New Pen(Color.Black, 1)

        '---------------------------------------------------------------------------------
        ' Main legend -------------------------------------->
        '---------------------------------------------------------------------------------

        'Main Title block -------------------------------->

        ABrush = New Drawing2D.LinearGradientBrush(rTitolo, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        ' The gradient runs diagonally from light blue to white across the title band only, and
        ' its brush is released right after the fill.
        g.FillRectangle(ABrush, rTitolo)
        ABrush.Dispose()
        ' The font size is in pixels and tracks the band height. A 100-pixel title gives about
        ' 18.2 px, and in the no-rows case the font grows with rf.
        F = New Font("Times new roman", rTitolo.Height / 5.5, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        R = New RectangleF(rTitolo.X, rTitolo.Y, rTitolo.Width, rTitolo.Height)

        ' The title text depends on the test type. If gs_punpro is neither spt nor dp, the band is
        ' left without text.
        If (gs_punpro = TipoProva.spt) Then
            g.DrawString("Risultati Modulo Elastico non drenato per la prova S.P.T. " & umis_tens_scritta, F, TitleBrush, R, sf)
        ElseIf (gs_punpro = TipoProva.dp) Then
            g.DrawString("Risultati Modulo Elastico non drenato per la prova D.P. " & umis_tens_scritta, F, TitleBrush, R, sf)
        End If

        F.Dispose()
        g.DrawRectangle(PenLine, rTitolo)

        'Demo data ------------------------------------->

        F = New Font("Times new roman", rTitolo.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        PenLine.Dispose()
        PenLine = New Pen(Color.Black, 1)
        ' R still holds the title rectangle here, so "Versione DEMO" is drawn at the bottom edge
        ' of the title band. The alignment is then set back to centre, which every later cell
        ' depends on.
        If g_dp.DemoAttiva = True Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", F, Brushes.Red, R, sf)
        End If
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        'Quota Block -------------------------------->

        R = New RectangleF(rQuote.X, rQuote.Y, rQuote.Width, rQuote.Height)
        ' Header cells use the smaller height/6.5 font created above, about 15.4 px for a
        ' 100-pixel band.
        g.DrawString("Quote", F, TitleBrush, R, sf)
        g.DrawRectangle(PenLine, rQuote)

        R = New RectangleF(rAlpha.X, rAlpha.Y, rAlpha.Width, rAlpha.Height)
        ' The second header reads Nspt or Ndp according to the test type, matching the values
        ' computed in the second data column.
        If (gs_punpro = TipoProva.spt) Then
            g.DrawString("Nspt", F, TitleBrush, R, sf)
        ElseIf (gs_punpro = TipoProva.dp) Then
            g.DrawString("Ndp", F, TitleBrush, R, sf)
        End If

        g.DrawRectangle(PenLine, rAlpha)

        R = New RectangleF(rSubTitle.X, rSubTitle.Y, rSubTitle.Width, rSubTitle.Height)
        g.DrawString("Stroud", F, TitleBrush, R, sf)
        g.DrawRectangle(PenLine, rSubTitle)

        R = New RectangleF(rRiga.X, rRiga.Y, rRiga.Width, rRiga.Height)
        g.DrawString("Media strato", F, TitleBrush, R, sf)
        g.DrawRectangle(PenLine, rRiga)

        '---------------------------------------------------------------------------------
        ' Data
        '---------------------------------------------------------------------------------

        If (gs_numris <= 0) Then
            ' The notice is 200 pixels high, spans the full title width and sits right under the
            ' header row. The objects created so far are released before leaving; ABrush was
            ' already released after the gradient fill.
            R = New RectangleF(rQuote.X, rQuote.Bottom, rTitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", F, Brushes.Red, R, sf)
            g.DrawRectangle(PenLine, Rectangle.Round(R))
            TitleBrush.Dispose()
            PenContour.Dispose()
            PenLine.Dispose()
            F.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        '***************************************************************************
        ' Info block --------------------------------------------------)
        ' -> titles y Z / Nspt / media stroud / media strato
        '***************************************************************************

        '---------------------------------------------------------------------------------
        ' Distinct Fonts for header and data
        '---------------------------------------------------------------------------------

        F.Dispose()
        ' Data rows use a fixed 15-pixel font whatever AlturaLine is. Because of LineLimit, rows
        ' shorter than one text line show no value.
        F = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        ABrush = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        '---------------------------------------------------------------------------------
        ' z analysis results valeurZ -------------------------------------------
        '---------------------------------------------------------------------------------

        For IJspt = 0 To gs_numris - 1
            ' Row i starts at rData.Top + i*AlturaLine. With 57-pixel rows, row 3 starts 171
            ' pixels below the header.
            R = New RectangleF(rData.Left, rData.Top + (IJspt * AlturaLine), rData.Width, AlturaLine)

            ' Odd rows are filled before the text and border are drawn, giving alternating
            ' stripes; every column below repeats this.
            If (IJspt Mod 2) <> 0 Then
                g.FillRectangle(ABrush, R)
            End If

            ' Depths are shown with two decimals using the current culture's separators.
            g.DrawString(String.Format("{0:N2}", gs_risz(IJspt)), F, TitleBrush, R, sf)
            g.DrawRectangle(PenLine, Rectangle.Round(R))
        Next IJspt

        '---------------------------------------------------------------------------------
        ' Spt values for valeurZ -----------------------------------------------
        '---------------------------------------------------------------------------------

        ReDim ValeurZ(gs_numris)
        ABrush.Dispose()
        ABrush = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        ' The ReDim above takes an upper bound, so ValeurZ has gs_numris+1 slots, one more than
        ' the rows written.
        For IJspt = 0 To gs_numris - 1
            R = New RectangleF(rHora.Left, rHora.Top + (IJspt * AlturaLine), rHora.Width, AlturaLine)
            If (IJspt Mod 2) <> 0 Then
                g.FillRectangle(ABrush, R)
            End If

            If (gs_punpro = TipoProva.spt) Then
                ' For SPT, the count is the blow count at that depth multiplied by the total
                ' correction at the same depth. For DP, the depth, the slot and NfldDp are handed
                ' to ModuleDP.CalcNdpQuota, and the line below prints whatever the slot holds
                ' after that call.
                ValeurZ(IJspt) = CalcNSptQuota(gs_risz(IJspt)) * CorrezioneSptTotale(gs_risz(IJspt))
            Else
                ModuleDP.CalcNdpQuota(gs_risz(IJspt), ValeurZ(IJspt), NfldDp)
            End If

            ' Blow counts are printed with one decimal.
            g.DrawString(String.Format("{0:N1}", ValeurZ(IJspt)), F, TitleBrush, R, sf)
            g.DrawRectangle(PenLine, Rectangle.Round(R))
        Next IJspt

        '---------------------------------------------------------------------------------
        '--------- Stroud values for spts associated
        '---------------------------------------------------------------------------------

        ReDim Somma(IJspt)

        ' When the previous loop ends, IJspt equals gs_numris, so Somma was sized with gs_numris+1
        ' zeroed slots. If the Stroud flag is off, Somma stays all zero, no row adds to any
        ' stratum and every stratum cell later shows 0.
        If (gs_spt_eu_stroud = True) Then
            ABrush.Dispose()
            ABrush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For IJspt = 0 To gs_numris - 1
                R = New RectangleF(rstra.Left, rstra.Top + (IJspt * AlturaLine), rstra.Width, AlturaLine)
                If (IJspt Mod 2) <> 0 Then
                    g.FillRectangle(ABrush, R)
                End If
                ' Differing minimum and maximum values are shown as a range, and Somma gets their
                ' midpoint. Equal values are shown once and stored as they are.
                If (gs_risspt_eumin_stroud(IJspt) <> gs_risspt_eumax_stroud(IJspt)) Then
                    g.DrawString(String.Format("{0:N0} ÷ {1:N0}", gs_risspt_eumin_stroud(IJspt),
                                               gs_risspt_eumax_stroud(IJspt)), F, TitleBrush, R, sf)
                    ' Math.Round rounds halves to the even integer. For example, 4 and 7 give 5.5,
                    ' which becomes 6, while 3 and 6 give 4.5, which becomes 4.
                    Somma(IJspt) = Math.Round((gs_risspt_eumin_stroud(IJspt) + gs_risspt_eumax_stroud(IJspt)) / 2)
                Else
                    g.DrawString(String.Format("{0:N0}", gs_risspt_eumin_stroud(IJspt)), F, TitleBrush, R, sf)
                    Somma(IJspt) = (gs_risspt_eumin_stroud(IJspt))
                End If
                g.DrawRectangle(PenLine, Rectangle.Round(R))
            Next IJspt
        Else
            ' When the flag is off, one rectangle covering all rows of the column gets a border
            ' and the DisegnaGraficoNonDisponibile drawing instead of per-row cells.
            R = New RectangleF(rstra.Left, rstra.Top, rstra.Width, AlturaLine * gs_numris)
            g.DrawRectangle(PenLine, Rectangle.Round(R))
            DisegnaGraficoNonDisponibile(Rectangle.Round(R), g)
        End If

        '---------------------------------------------------------------------------------
        '--------- END Stroud Spt for strati
        '---------------------------------------------------------------------------------

        ReDim StrNSpt(gs_nrostr)
        ' These arrays are indexed by the stratum number that StratoQuota returns, with gs_nrostr
        ' as the upper bound, so every such number must lie between 0 and gs_nrostr.
        ReDim MediaSpt(gs_nrostr)
        ReDim ValeurZold(gs_numris)
        ReDim ValeurZstr(gs_nrostr)

        ' The UBound guard stops the clearing from running past ValeurZ when gs_nrostr is larger
        ' than gs_numris.
        For IJspt = 0 To gs_nrostr - 1
            ValeurZstr(IJspt) = 0
            StrNSpt(IJspt) = 0
            If IJspt <= UBound(ValeurZ) Then ValeurZ(IJspt) = 0
            Nfld = 0
        Next IJspt


        ABrush.Dispose()
        ' Stratum cells use a lighter salmon fill than the per-row stripes, so merged cells stand
        ' out from single rows.
        ABrush = New SolidBrush(Color.FromArgb(255, 255, 220, 210))
        ' Rows are grouped into runs of consecutive depths with the same stratum number. Each run
        ' becomes one tall cell showing the average of its positive Somma values. A run is drawn
        ' when the stratum number changes or the last row is reached.
        For IJspt = 0 To gs_numris - 1

            ' The stratum number is stored in a Double array and converted to Integer when it is
            ' assigned to VZstr and used as an index.
            ValeurZold(IJspt) = StratoQuota(gs_risz(IJspt))


            ' The first row opens the first group without drawing anything, because a group is
            ' drawn only once it is complete.
            If (IJspt = 0) Then
                VZstr = ValeurZold(IJspt)
                ' Only positive values add to the sum and to StrNSpt. MediaSpt counts every row,
                ' so the cell height covers zero rows too, while the average ignores them.
                If (Somma(IJspt) > 0) Then
                    ValeurZstr(VZstr) = ValeurZstr(VZstr) + Somma(IJspt)
                    StrNSpt(VZstr) = StrNSpt(VZstr) + 1
                End If
                MediaSpt(VZstr) = MediaSpt(VZstr) + 1
            Else
                ' A different stratum number closes the group held in VZstr, which is drawn before
                ' the current row is counted.
                If (VZstr <> ValeurZold(IJspt)) Then

                    Nfld = Nfld + MediaSpt(VZstr)


                    ' The cell height is the number of rows in the group, and its top is the row
                    ' count before the group. For strata 0,0,1,1,1, the first group closes with
                    ' Nfld 2, giving a top at row 0 and a height of 2 rows; the second later gets
                    ' a top at row 2 and a height of 3 rows.
                    R = New RectangleF(rgrafico.Left, rgrafico.Top + ((Nfld - MediaSpt(VZstr)) * AlturaLine), rgrafico.Width, AlturaLine * MediaSpt(VZstr))
                    ' Shading follows the stratum number rather than the row index, so
                    ' odd-numbered strata are filled.
                    If (VZstr Mod 2) <> 0 Then g.FillRectangle(ABrush, R)
                    If (ValeurZstr(VZstr) <> 0) Then
                        ' The average is the sum divided by the contributing count, shown with no
                        ' decimals. For example, 12 and 16 give 14. When the sum is nonzero,
                        ' StrNSpt is at least 1, since only positive values raise the sum.
                        g.DrawString(String.Format("{0:N0}", ValeurZstr(VZstr) / StrNSpt(VZstr)), F, TitleBrush, R, sf)
                    Else
                        ' A group with no positive value shows the number 0, converted to text by
                        ' the call.
                        g.DrawString(0, F, TitleBrush, R, sf)
                    End If
                    g.DrawRectangle(PenLine, Rectangle.Round(R))

                    ' The current row then starts the new group and is counted just below.
                    VZstr = ValeurZold(IJspt)

                End If

                ' This adds the current row to whichever group is open, either the one just
                ' started or the continuing one.
                If (Somma(IJspt) > 0) Then

                    ValeurZstr(VZstr) = ValeurZstr(VZstr) + Somma(IJspt)
                    StrNSpt(VZstr) = StrNSpt(VZstr) + 1
                End If

                MediaSpt(VZstr) = MediaSpt(VZstr) + 1
            End If

            ' The last row closes the open group, since no later stratum change will trigger a
            ' draw. The drawing repeats the group-close steps above.
            If (IJspt = gs_numris - 1) Then

                Nfld = Nfld + MediaSpt(VZstr)

                R = New RectangleF(rgrafico.Left, rgrafico.Top + ((Nfld - MediaSpt(VZstr)) * AlturaLine), rgrafico.Width, AlturaLine * MediaSpt(VZstr))
                If (VZstr Mod 2) <> 0 Then g.FillRectangle(ABrush, R)

                If (ValeurZstr(VZstr) <> 0) Then
                    g.DrawString(String.Format("{0:N0}", ValeurZstr(VZstr) / StrNSpt(VZstr)), F, TitleBrush, R, sf)
                Else
                    g.DrawString(0, F, TitleBrush, R, sf)
                End If

                g.DrawRectangle(PenLine, Rectangle.Round(R))

            End If

        Next IJspt

        '---------------------------------------------------------------------------------
        'End Media spt for strati
        '---------------------------------------------------------------------------------

        TitleBrush.Dispose()
        ' Every pen, brush, font and format created in the method is released here, including
        ' ABrush from the last column.
        PenContour.Dispose()
        PenLine.Dispose()
        F.Dispose()
        ABrush.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the shear-wave velocity table into rf with six columns: depth, blow count, Ohta &amp;
    ''' Goto, Yoshida &amp; Motonori, the per-depth mean and the stratum mean. It follows the same
    ''' layout, striping, early exit and stratum grouping as DisegnaEu, but the averages come from
    ''' gs_risspt_vs_medio.
    ''' </summary>
    Private Sub DisegnaVs2(ByVal g As Graphics, ByVal rf As Rectangle)
        '---------------------------------------------------------------------------------
        'Define basic drawing values
        '---------------------------------------------------------------------------------

        Dim F As Font
        Dim ABrush As Brush
        Dim TitleBrush As Brush
        Dim PenLine As Pen
        Dim PenContour As Pen
        Dim R As RectangleF

        Dim rQuote As Rectangle
        Dim rTitolo As Rectangle
        Dim rAlpha As Rectangle
        Dim rSubTitle As Rectangle
        Dim rRiga As Rectangle
        Dim rData As Rectangle
        Dim rHora As Rectangle
        Dim rydr As Rectangle
        Dim rdes As Rectangle
        Dim rtxt As Rectangle
        Dim rgrafico As Rectangle
        Dim r11 As Rectangle
        Dim rMediaStr As Rectangle

        Dim sf As StringFormat

        Dim AlturaTitulo As Integer
        Dim MargemTexto As Integer
        Dim AlturaLine As Integer

        '---------------------------------------------------------------------------------
        'Set Block Dimensions
        '---------------------------------------------------------------------------------

        If (gs_numris <= 0) Then
            'No depth in this quota -------------->  size for message
            AlturaTitulo = rf.Height / 3
            MargemTexto = 0
            AlturaLine = 0
        Else
            'For depths calculate size depends on texts
            AlturaTitulo = 100
            MargemTexto = AlturaTitulo / 10
            ' This uses the same sizing as DisegnaEu: a 100-pixel title and header, a 10-pixel
            ' margin and rows splitting what remains evenly, rounded down.
            AlturaLine = Math.Floor((rf.Height - (2 * AlturaTitulo) - (3 * MargemTexto)) / gs_numris)
        End If

        TitleBrush = New SolidBrush(Color.DarkBlue)
        PenContour = New Pen(Color.DarkBlue)

        Dim ValeurZ() As Double
        Dim ValeurZold() As Double
        Dim ValeurZstr() As Double
        Dim MediaSpt() As Integer
        Dim StrNSpt() As Integer
        Dim IJspt As Integer
        Dim NN As Integer
        Dim Nfld As Integer
        Dim NfldDp As Integer

        '--------------------------------------------------------------------------
        ' Main title block
        '---------------------------------------------------------------------------------

        rTitolo = New Rectangle(rf.X + MargemTexto, rf.Y + MargemTexto, rf.Width - 2 * MargemTexto, AlturaTitulo)

        '---------------------------------------------------------------------------------
        ' Quota block
        '---------------------------------------------------------------------------------

        rQuote = New Rectangle(rTitolo.X, rTitolo.Bottom + MargemTexto, rTitolo.Width / 7, AlturaTitulo)
        ' The depth column takes a seventh of the width and the next four columns take a fifth of
        ' the rest each, with each width rounded when converted. r11 absorbs the leftover. With a
        ' width of 703, the depth column is 100, the next four are 121 each, and r11 is 119.
        rAlpha = New Rectangle(rQuote.Right, rQuote.Top, ((rTitolo.Width - rQuote.Width) / 5), rQuote.Height)
        rSubTitle = New Rectangle(rAlpha.Right, rQuote.Top, ((rTitolo.Width - rQuote.Width) / 5), rQuote.Height)
        rRiga = New Rectangle(rSubTitle.Right, rQuote.Top, ((rTitolo.Width - rQuote.Width) / 5), rQuote.Height)
        rydr = New Rectangle(rRiga.Right, rQuote.Top, ((rTitolo.Width - rQuote.Width) / 5), rQuote.Height)
        r11 = New Rectangle(rydr.Right, rQuote.Top, rTitolo.Right - rydr.Right, rQuote.Height)

        ' The six data columns sit under their header cells, from the header row bottom to
        ' rf.Bottom minus the margin.
        rData = New Rectangle(rQuote.X, rQuote.Bottom, rQuote.Width, rf.Bottom - MargemTexto - rQuote.Bottom)
        rHora = New Rectangle(rAlpha.X, rAlpha.Bottom, rAlpha.Width, rf.Bottom - MargemTexto - rAlpha.Bottom)
        rdes = New Rectangle(rSubTitle.X, rSubTitle.Bottom, rSubTitle.Width, rf.Bottom - MargemTexto - rSubTitle.Bottom)
        rtxt = New Rectangle(rRiga.X, rRiga.Bottom, rRiga.Width, rf.Bottom - MargemTexto - rRiga.Bottom)
        rgrafico = New Rectangle(rydr.X, rydr.Bottom, rydr.Width, rf.Bottom - MargemTexto - rydr.Bottom)
        rMediaStr = New Rectangle(r11.X, r11.Bottom, r11.Width, rf.Bottom - MargemTexto - r11.Bottom)

        '---------------------------------------------------------------------------------
        ' Set text and line formats
        '---------------------------------------------------------------------------------

        sf = New StringFormat(StringFormatFlags.LineLimit)
        PenLine = New Pen(Color.Black, 1)

        '---------------------------------------------------------------------------------
        ' Main legend -------------------------------------->
        '---------------------------------------------------------------------------------
        'Main Title block -------------------------------->

        ABrush = New Drawing2D.LinearGradientBrush(rTitolo, Color.FromArgb(255, 137, 172, 228), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(ABrush, rTitolo)
        ABrush.Dispose()
        ' The title font here is height/5, larger than DisegnaEu's /5.5: 20 px for a 100-pixel
        ' band.
        F = New Font("Times new roman", rTitolo.Height / 5, FontStyle.Regular, GraphicsUnit.Pixel)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        R = New RectangleF(rTitolo.X, rTitolo.Y, rTitolo.Width, rTitolo.Height)

        ' The title names the test type and the [m/s] unit; no title text is drawn for any other
        ' test type.
        If (gs_punpro = TipoProva.spt) Then
            g.DrawString("Risultati Velocità onde di taglio per la prova S.P.T. [m/s]", F, TitleBrush, R, sf)
        ElseIf (gs_punpro = TipoProva.dp) Then
            g.DrawString("Risultati Velocità onde di taglio per la prova D.P. [m/s]", F, TitleBrush, R, sf)
        End If

        F.Dispose()
        g.DrawRectangle(PenLine, rTitolo)

        'Demo data ------------------------------------->

        F = New Font("Times new roman", rTitolo.Height / 6.5, FontStyle.Regular, GraphicsUnit.Pixel)
        PenLine.Dispose()
        PenLine = New Pen(Color.Black, 1)
        ' R is still the title rectangle, so the demo notice sits at the bottom of the title band
        ' before the alignment returns to centre.
        If g_dp.DemoAttiva = True Then
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Far
            g.DrawString("Versione DEMO", F, Brushes.Red, R, sf)
        End If
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        'Quota Block -------------------------------->

        R = New RectangleF(rQuote.X, rQuote.Y, rQuote.Width, rQuote.Height)
        g.DrawString("Quote", F, TitleBrush, R, sf)
        g.DrawRectangle(PenLine, rQuote)

        R = New RectangleF(rAlpha.X, rAlpha.Y, rAlpha.Width, rAlpha.Height)
        If (gs_punpro = TipoProva.spt) Then
            g.DrawString("Nspt", F, TitleBrush, R, sf)
        ElseIf (gs_punpro = TipoProva.dp) Then
            g.DrawString("Ndp", F, TitleBrush, R, sf)
        End If
        g.DrawRectangle(PenLine, rAlpha)

        R = New RectangleF(rSubTitle.X, rSubTitle.Y, rSubTitle.Width, rSubTitle.Height)
        ' The two velocity headers match the two flags checked below, which decide whether their
        ' columns get values or the unavailable drawing.
        g.DrawString("Ohta & Goto", F, TitleBrush, R, sf)
        g.DrawRectangle(PenLine, rSubTitle)

        R = New RectangleF(rRiga.X, rRiga.Y, rRiga.Width, rRiga.Height)
        g.DrawString("Yoshida & Motonori", F, TitleBrush, R, sf)
        g.DrawRectangle(PenLine, rRiga)

        R = New RectangleF(rydr.X, rydr.Y, rydr.Width, rydr.Height)
        g.DrawString("Media", F, TitleBrush, R, sf)
        g.DrawRectangle(PenLine, rydr)

        R = New RectangleF(r11.X, r11.Y, r11.Width, r11.Height)
        g.DrawString("Media strato", F, TitleBrush, R, sf)
        g.DrawRectangle(PenLine, r11)

        ' With no rows, a 200-pixel red notice spans the full width under the headers. The method
        ' then releases its objects and returns.
        If (gs_numris <= 0) Then
            R = New RectangleF(rQuote.X, rQuote.Bottom, rTitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", F, Brushes.Red, R, sf)
            g.DrawRectangle(PenLine, Rectangle.Round(R))
            TitleBrush.Dispose()
            PenContour.Dispose()
            PenLine.Dispose()
            F.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        '***************************************************************************
        ' Info block --------------------------------------------------)
        ' -> titles y Z / Nspt / Ohta e  Goto /yoshida y motonori /
        ' Media  Media Strato 
        '***************************************************************************

        '---------------------------------------------------------------------------------
        ' Distinct Fonts for header and data
        '---------------------------------------------------------------------------------

        F.Dispose()
        ' Data rows use a fixed 15-pixel font, separate from the header font sized by the title
        ' band.
        F = New Font("Times new roman", 15, FontStyle.Regular, GraphicsUnit.Pixel)
        ABrush = New SolidBrush(Color.FromArgb(255, 137, 172, 228))
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        '---------------------------------------------------------------------------------
        ' z analysis results valeurZ -------------------------------------------
        '---------------------------------------------------------------------------------

        For IJspt = 0 To gs_numris - 1
            ' Depth rows stack at AlturaLine steps below rData.Top, with odd rows striped.
            R = New RectangleF(rData.Left, rData.Top + (IJspt * AlturaLine), rData.Width, AlturaLine)

            If (IJspt Mod 2) <> 0 Then
                g.FillRectangle(ABrush, R)
            End If

            g.DrawString(String.Format("{0:N2}", gs_risz(IJspt)), F, TitleBrush, R, sf)
            g.DrawRectangle(PenLine, Rectangle.Round(R))
        Next IJspt

        '---------------------------------------------------------------------------------
        ' Spt values for valeurZ -----------------------------------------------
        '---------------------------------------------------------------------------------

        ReDim ValeurZ(gs_numris)
        ABrush.Dispose()
        ABrush = New SolidBrush(Color.FromArgb(255, 255, 186, 166))
        ' The blow count column is computed exactly as in DisegnaEu, using the corrected SPT count
        ' or the DP routine, and printed with one decimal.
        For IJspt = 0 To gs_numris - 1
            R = New RectangleF(rHora.Left, rHora.Top + (IJspt * AlturaLine), rHora.Width, AlturaLine)
            If (IJspt Mod 2) <> 0 Then
                g.FillRectangle(ABrush, R)
            End If

            If (gs_punpro = TipoProva.spt) Then
                ValeurZ(IJspt) = CalcNSptQuota(gs_risz(IJspt)) * CorrezioneSptTotale(gs_risz(IJspt))
            Else
                ModuleDP.CalcNdpQuota(gs_risz(IJspt), ValeurZ(IJspt), NfldDp)
            End If
            g.DrawString(String.Format("{0:N1}", ValeurZ(IJspt)), F, TitleBrush, R, sf)
            g.DrawRectangle(PenLine, Rectangle.Round(R))
        Next IJspt

        '---------------------------------------------------------------------------------
        'Ohta & Goto
        '---------------------------------------------------------------------------------

        If (gs_spt_vs_ohtgot = True) Then
            ' When the Ohta & Goto flag is set, each row prints gs_risspt_vs_ohtgot for that depth
            ' with two decimals. Otherwise the whole column gets a single unavailable drawing.
            ABrush.Dispose()
            ABrush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For IJspt = 0 To gs_numris - 1
                R = New RectangleF(rdes.Left, rdes.Top + (IJspt * AlturaLine), rdes.Width, AlturaLine)
                If (IJspt Mod 2) <> 0 Then
                    g.FillRectangle(ABrush, R)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risspt_vs_ohtgot(IJspt)), F, TitleBrush, R, sf)
                g.DrawRectangle(PenLine, Rectangle.Round(R))
            Next IJspt
        Else

            R = New RectangleF(rdes.Left, rdes.Top, rdes.Width, AlturaLine * gs_numris)
            g.DrawRectangle(PenLine, Rectangle.Round(R))
            DisegnaGraficoNonDisponibile(Rectangle.Round(R), g)
        End If

        '---------------------------------------------------------------------------------
        'END Ohta & Goto
        '---------------------------------------------------------------------------------

        '---------------------------------------------------------------------------------
        'Yoshida & Motonori
        '---------------------------------------------------------------------------------

        If (gs_spt_vs_yosmot = True) Then
            ' The Yoshida & Motonori column follows the same pattern with its own flag and
            ' gs_risspt_vs_yosmot.
            ABrush.Dispose()
            ABrush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
            For IJspt = 0 To gs_numris - 1
                R = New RectangleF(rtxt.Left, rtxt.Top + (IJspt * AlturaLine), rtxt.Width, AlturaLine)
                If (IJspt Mod 2) <> 0 Then
                    g.FillRectangle(ABrush, R)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risspt_vs_yosmot(IJspt)), F, TitleBrush, R, sf)
                g.DrawRectangle(PenLine, Rectangle.Round(R))
            Next IJspt
        Else
            R = New RectangleF(rtxt.Left, rtxt.Top, rtxt.Width, AlturaLine * gs_numris)
            g.DrawRectangle(PenLine, Rectangle.Round(R))
            DisegnaGraficoNonDisponibile(Rectangle.Round(R), g)
        End If

        '---------------------------------------------------------------------------------
        'END Yoshida & Motonori
        '---------------------------------------------------------------------------------

        '---------------------------------------------------------------------------------
        'Media
        '---------------------------------------------------------------------------------

        ABrush.Dispose()
        ABrush = New SolidBrush(Color.FromArgb(255, 227, 238, 255))
        ' The per-depth mean column has no flag and is always filled from gs_risspt_vs_medio, the
        ' same array the stratum averages use.
        For IJspt = 0 To gs_numris - 1
            R = New RectangleF(rgrafico.Left, rgrafico.Top + (IJspt * AlturaLine), rgrafico.Width, AlturaLine)
            If (IJspt Mod 2) <> 0 Then
                g.FillRectangle(ABrush, R)
            End If
            g.DrawString(String.Format("{0:N2}", gs_risspt_vs_medio(IJspt)), F, TitleBrush, R, sf)
            g.DrawRectangle(PenLine, Rectangle.Round(R))
        Next IJspt

        '---------------------------------------------------------------------------------
        'END Media
        '---------------------------------------------------------------------------------

        '---------------------------------------------------------------------------------
        'Media Strato
        '---------------------------------------------------------------------------------


        '**************************************'

        ReDim StrNSpt(gs_nrostr)
        ' These per-stratum arrays need every StratoQuota result to lie between 0 and gs_nrostr.
        ReDim MediaSpt(gs_nrostr)
        ReDim ValeurZold(gs_numris)
        ReDim ValeurZstr(gs_nrostr)

        For IJspt = 0 To gs_nrostr - 1
            ValeurZstr(IJspt) = 0
            StrNSpt(IJspt) = 0
            If IJspt <= UBound(ValeurZ) Then ValeurZ(IJspt) = 0
            Nfld = 0
        Next IJspt


        ABrush.Dispose()
        ABrush = New SolidBrush(Color.FromArgb(255, 255, 220, 210))
        ' This loop groups runs of consecutive depths that share a stratum, as in DisegnaEu. Here
        ' it sums the positive gs_risspt_vs_medio values, and NN tracks the open stratum.
        For IJspt = 0 To gs_numris - 1

            ValeurZold(IJspt) = StratoQuota(gs_risz(IJspt))

            If (IJspt = 0) Then
                NN = ValeurZold(IJspt)

                ' Velocities of zero or below are left out of the average but still add to the
                ' group height through MediaSpt.
                If (gs_risspt_vs_medio(IJspt) > 0) Then
                    ValeurZstr(NN) = ValeurZstr(NN) + gs_risspt_vs_medio(IJspt)
                    StrNSpt(NN) = StrNSpt(NN) + 1
                End If
                MediaSpt(NN) = MediaSpt(NN) + 1
            Else
                ' A stratum change draws the finished group NN, with its top at the rows before it
                ' and its height of MediaSpt(NN) rows.
                If (NN <> ValeurZold(IJspt)) Then

                    Nfld = Nfld + MediaSpt(NN)

                    R = New RectangleF(rMediaStr.Left, rMediaStr.Top + ((Nfld - MediaSpt(NN)) * AlturaLine), rMediaStr.Width, AlturaLine * MediaSpt(NN))

                    If (NN Mod 2) <> 0 Then g.FillRectangle(ABrush, R)

                    If (ValeurZstr(NN) <> 0) Then
                        ' Stratum means are shown with two decimals. For example, 180 and 210 over
                        ' two contributions give 195.00.
                        g.DrawString(String.Format("{0:N2}", ValeurZstr(NN) / StrNSpt(NN)), F, TitleBrush, R, sf)
                    Else
                        g.DrawString(0, F, TitleBrush, R, sf)
                    End If
                    g.DrawRectangle(PenLine, Rectangle.Round(R))

                    NN = ValeurZold(IJspt)

                End If
                ' The current row then joins the open group, whether just started or continuing.
                If (gs_risspt_vs_medio(IJspt) > 0) Then

                    ValeurZstr(NN) = ValeurZstr(NN) + gs_risspt_vs_medio(IJspt)
                    StrNSpt(NN) = StrNSpt(NN) + 1
                End If
                MediaSpt(NN) = MediaSpt(NN) + 1
            End If


            ' The last row closes and draws the final group, which would otherwise never be drawn.
            If (IJspt = gs_numris - 1) Then

                Nfld = Nfld + MediaSpt(NN)

                R = New RectangleF(rMediaStr.Left, rMediaStr.Top + ((Nfld - MediaSpt(NN)) * AlturaLine), rMediaStr.Width, AlturaLine * MediaSpt(NN))
                If (NN Mod 2) <> 0 Then g.FillRectangle(ABrush, R)

                If (ValeurZstr(NN) <> 0) Then
                    g.DrawString(String.Format("{0:N2}", ValeurZstr(NN) / StrNSpt(NN)), F, TitleBrush, R, sf)
                Else
                    g.DrawString(0, F, TitleBrush, R, sf)
                End If

                g.DrawRectangle(PenLine, Rectangle.Round(R))

            End If
        Next IJspt


        '***********************'
        '--------------------------------------------------------------------------------- 
        'END media Strato
        '---------------------------------------------------------------------------------

        TitleBrush.Dispose()
        ' All drawing objects created in the method are released before returning.
        PenContour.Dispose()
        PenLine.Dispose()
        F.Dispose()
        ABrush.Dispose()
        sf.Dispose()

    End Sub

End Class

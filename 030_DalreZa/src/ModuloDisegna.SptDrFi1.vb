' Draws the result sheets of a penetration test (S.P.T. or D.P., chosen by gs_punpro) as a table
' of vertical column charts on any Graphics, inside a given rectangle, reading every value from
' module-level gs_ fields. DisegnaSptDr lays out relative-density results as a depth column, six
' method columns and a mean column. DisegnaSptFi_1 lays out friction-angle results as a depth
' column and seven method columns. Both follow the same order: gradient title band, caption cells,
' a depth axis scaled from gs_risz, then one chart per method drawn by DisegnaGrafico,
' DisegnaGraficoNoSabbia or DisegnaGraficoNonDisponibile. SalvaDisegnoSptDr runs the
' relative-density drawing on a white in-memory bitmap and writes it as a JPEG, and when gs_numris
' is zero or less both sheets stop after the captions with a notice.
Partial Public Module ModuloDisegna

    ''' <summary>
    ''' Every rectangle is derived from rf, so the same call serves a screen surface or a bitmap of
    ''' any size. The title takes a tenth of rf's height and the captions a twelfth, and each chart
    ''' column runs down to 10 pixels above rf.Bottom. Pens, brushes, fonts and the StringFormat are
    ''' created here and disposed on both ways out, including the early exit.
    ''' </summary>
    Public Sub DisegnaSptDr(ByVal g As Drawing.Graphics, ByVal rf As Drawing.Rectangle)
        Dim stringa As Drawing.StringFormat
        Dim fontetesti As Drawing.Font
        Dim penna As Drawing.Pen
        Dim scalax As Single
        Dim pennafondo As Drawing.Pen
        Dim pennatesti As Drawing.Brush
        Dim pennafiltro As Drawing.Brush

        pennatesti = New Drawing.SolidBrush(Drawing.Color.DarkBlue)
        pennafondo = New Drawing.Pen(Drawing.Color.DarkBlue)
        'creazione dei rettangoli per il disegno
        Dim rtitolo As New Drawing.Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 10)
        ' Integer / Integer yields a Double, which is rounded to Integer when it becomes a
        ' Rectangle argument, so every width below is rounded; the depth column takes a tenth of
        ' the title width.
        Dim rquote As New Drawing.Rectangle(rtitolo.X, rtitolo.Bottom + 10, rtitolo.Width / 10, rf.Height / 12)
        ' Each of the six method columns takes a seventh of the width left after the depth column,
        ' which leaves roughly one seventh for the mean column.
        Dim rskempt As New Drawing.Rectangle(rquote.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        Dim rgibhol As New Drawing.Rectangle(rskempt.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        Dim rmeyerh As New Drawing.Rectangle(rgibhol.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        Dim rbazara As New Drawing.Rectangle(rmeyerh.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        Dim rcubish As New Drawing.Rectangle(rbazara.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        Dim rscmeze As New Drawing.Rectangle(rcubish.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        ' The mean column takes whatever remains up to the title's right edge, so it absorbs the
        ' rounding of the six columns before it. Example: rf.Width 1020 gives a title 1000 wide
        ' from X 10 and a depth column 100 wide; 900/7 = 128.57 rounds to 129, so rscmeze ends at
        ' 110 + 6*129 = 884 and the mean column is 1010 - 884 = 126 wide.
        Dim rmedio As New Drawing.Rectangle(rscmeze.Right, rquote.Top, rtitolo.Right - rscmeze.Right, rquote.Height)
        ' Each chart rectangle sits directly under its caption cell with the same X and width and
        ' stretches to 10 pixels above rf.Bottom, so all eight columns share one top and one
        ' bottom.
        Dim rquotegr As New Drawing.Rectangle(rquote.X, rquote.Bottom, rquote.Width, rf.Bottom - 10 - rquote.Bottom)
        Dim rskemptgr As New Drawing.Rectangle(rskempt.X, rskempt.Bottom, rskempt.Width, rf.Bottom - 10 - rskempt.Bottom)
        Dim rgibholgr As New Drawing.Rectangle(rgibhol.X, rgibhol.Bottom, rgibhol.Width, rf.Bottom - 10 - rgibhol.Bottom)
        Dim rmeyerhgr As New Drawing.Rectangle(rmeyerh.X, rmeyerh.Bottom, rmeyerh.Width, rf.Bottom - 10 - rmeyerh.Bottom)
        Dim rbazaragr As New Drawing.Rectangle(rbazara.X, rbazara.Bottom, rbazara.Width, rf.Bottom - 10 - rbazara.Bottom)
        Dim rcubishgr As New Drawing.Rectangle(rcubish.X, rcubish.Bottom, rcubish.Width, rf.Bottom - 10 - rcubish.Bottom)
        Dim rscmezegr As New Drawing.Rectangle(rscmeze.X, rscmeze.Bottom, rscmeze.Width, rf.Bottom - 10 - rscmeze.Bottom)
        Dim rmediogr As New Drawing.Rectangle(rmedio.X, rmedio.Bottom, rmedio.Width, rf.Bottom - 10 - rmedio.Bottom)
        Dim ii As Integer
        Dim r As Drawing.RectangleF

        ' One StringFormat is reused for every label, with its alignment switched before each
        ' group; LineLimit lays out only lines that fit entirely in the layout rectangle.
        stringa = New Drawing.StringFormat(Drawing.StringFormatFlags.LineLimit)
        penna = New Drawing.Pen(Drawing.Color.Black, 2)
        'riempimento sfondo titolo
        pennafiltro = New Drawing.Drawing2D.LinearGradientBrush(rtitolo, Drawing.Color.FromArgb(255, 137, 172, 228), Drawing.Color.White, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(pennafiltro, rtitolo)
        pennafiltro.Dispose()
        'titolo
        fontetesti = New Drawing.Font("Times new roman", CSng(rtitolo.Height / 4), Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
        stringa.Alignment = Drawing.StringAlignment.Center
        stringa.LineAlignment = Drawing.StringAlignment.Center
        r = New Drawing.RectangleF(rtitolo.X, rtitolo.Y, rtitolo.Width, rtitolo.Height)
        ' When gs_punpro matches neither value, the band is filled and framed but left without
        ' text.
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Densità Relativa per la prova S.P.T. [%]", fontetesti, pennatesti, r, stringa)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Densità Relativa per la prova D.P. [%]", fontetesti, pennatesti, r, stringa)
        End If
        fontetesti.Dispose()
        g.DrawRectangle(penna, rtitolo)
        'titoli dei grafici
        fontetesti = New Drawing.Font("Times new roman", CSng(rquote.Height / 6), Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
        penna.Dispose()
        penna = New Drawing.Pen(Drawing.Color.Black, 2)
        ' r still holds the title rectangle set above, so the red notice is placed along the
        ' bottom edge of the title band, in the caption font.
        If g_dp.DemoAttiva Then
            stringa.Alignment = Drawing.StringAlignment.Center
            stringa.LineAlignment = Drawing.StringAlignment.Far
            g.DrawString("Versione DEMO", fontetesti, Drawing.Brushes.Red, r, stringa)
        End If
        stringa.Alignment = Drawing.StringAlignment.Center
        stringa.LineAlignment = Drawing.StringAlignment.Center
        r = New Drawing.RectangleF(rquote.X, rquote.Y, rquote.Width, rquote.Height)
        g.DrawString("Quote", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rquote)
        r = New Drawing.RectangleF(rskempt.X, rskempt.Y, rskempt.Width, rskempt.Height)
        g.DrawString("Skempton", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rskempt)
        r = New Drawing.RectangleF(rgibhol.X, rgibhol.Y, rgibhol.Width, rgibhol.Height)
        g.DrawString("Gibbs & Holts", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rgibhol)
        r = New Drawing.RectangleF(rmeyerh.X, rmeyerh.Y, rmeyerh.Width, rmeyerh.Height)
        g.DrawString("Meyerhof", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rmeyerh)
        r = New Drawing.RectangleF(rbazara.X, rbazara.Y, rbazara.Width, rbazara.Height)
        g.DrawString("Bazaraa", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rbazara)
        r = New Drawing.RectangleF(rcubish.X, rcubish.Y, rcubish.Width, rcubish.Height)
        g.DrawString("Cubrinowski & Ischiara", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rcubish)
        r = New Drawing.RectangleF(rscmeze.X, rscmeze.Y, rscmeze.Width, rscmeze.Height)
        g.DrawString("Schultze & Mezembach", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rscmeze)
        r = New Drawing.RectangleF(rmedio.X, rmedio.Y, rmedio.Width, rmedio.Height)
        g.DrawString("Media", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rmedio)

        ' With no result rows, the scale below would read gs_risz(-1). A red notice is therefore
        ' drawn in a 200-pixel band across the full width under the captions, and everything
        ' created so far is disposed before leaving.
        If gs_numris <= 0 Then
            r = New Drawing.RectangleF(rquote.X, rquote.Bottom, rtitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", fontetesti, Drawing.Brushes.Red, r, stringa)
            g.DrawRectangle(penna, Drawing.Rectangle.Round(r))
            fontetesti.Dispose() : penna.Dispose() : pennatesti.Dispose() : pennafondo.Dispose() : stringa.Dispose()
            Exit Sub
        End If

        ' The caption font and the border pen are released here, because the depth labels need
        ' only a fixed 15-pixel font and pennafondo; a new border pen is created after the labels.
        fontetesti.Dispose()
        penna.Dispose()
        ' This is pixels per unit of depth: the span from the first to the last gs_risz value,
        ' plus one gs_pascal step for the last row, is mapped onto the chart height. Offsets are
        ' taken as gs_risz(0) - gs_risz(ii), so gs_risz is read as decreasing with index. Example:
        ' 10.0, 9.5, 9.0, 8.5 with gs_pascal 0.5 give a span of 2.0, and a 600-pixel column gives
        ' scalax 300; row 2 then starts 300 pixels down, is 150 tall, and the last row ends
        ' exactly at 600.
        scalax = rquotegr.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)
        fontetesti = New Drawing.Font("Times new roman", 15, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
        stringa.Alignment = Drawing.StringAlignment.Center
        ' Each depth label is placed at the top of its band, which starts at the y of that depth,
        ' and a line is drawn along the band's bottom.
        stringa.LineAlignment = Drawing.StringAlignment.Near
        'disegnamo le quote
        If gs_pundov = TipoOrizz.cpass Then
            For ii = 0 To gs_numris - 1
                If (ii <> gs_numris - 1) Then
                    r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii) - gs_risz(ii + 1)) * scalax)
                Else
                    r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, gs_pascal * scalax)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risz(ii)), fontetesti, pennatesti, r, stringa)
                g.DrawLine(pennafondo, r.Left, r.Bottom, r.Right, r.Bottom)
            Next
        ElseIf gs_pundov = 1 Then
            If gs_pascal > 0.5 Then
                For ii = 0 To gs_numris - 1
                    If (ii <> gs_numris - 1) Then
                        r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii) - gs_risz(ii + 1)) * scalax)
                    Else
                        r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, gs_pascal * scalax)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(ii)), fontetesti, pennatesti, r, stringa)
                    g.DrawLine(pennafondo, r.Left, r.Bottom, r.Right, r.Bottom)
                Next
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                For ii = 0 To gs_numris - 1
                    ' Only rows 0, 4, 8 and so on are labelled, so text does not crowd closely
                    ' spaced depths.
                    If ii Mod 4 = 0 Then
                        If ii = 0 Then
                            ' Down to gs_risz(4), or under the last row when there are fewer depths.
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii) - If(ii + 4 < gs_numris, gs_risz(ii + 4), gs_risz(gs_numris - 1) - gs_pascal)) * scalax)
                        ElseIf ii <> gs_numris - 1 Then
                            ' The top stays at gs_risz(ii), but the height runs from gs_risz(ii -
                            ' 3) to gs_risz(ii + 1), four steps in all, without reading beyond ii
                            ' + 1. With equal spacing this matches the band from ii down to ii +
                            ' 4. Example: a step of 0.25 at ii = 4 gives risz(1) - risz(5) = 1.0
                            ' unit.
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii - 3) - gs_risz(ii + 1)) * scalax)
                        Else
                            ' A labelled row that is also the last one gets a single gs_pascal
                            ' step, matching the extra step added to the scale.
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, gs_pascal * scalax)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(ii)), fontetesti, pennatesti, r, stringa)
                        g.DrawLine(pennafondo, r.Left, r.Bottom, r.Right, r.Bottom)
                    End If
                Next
            ElseIf gs_pascal = 0.1 Then
                For ii = 0 To gs_numris - 1
                    If ii Mod 5 = 0 Then
                        If ii = 0 Then
                            ' Down to gs_risz(5), or under the last row when there are fewer depths.
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii) - If(ii + 5 < gs_numris, gs_risz(ii + 5), gs_risz(gs_numris - 1) - gs_pascal)) * scalax)
                        ElseIf ii <> gs_numris - 1 Then
                            ' The height runs from gs_risz(ii - 4) to gs_risz(ii + 1), five steps,
                            ' which with equal spacing equals the band from ii down to ii + 5.
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii - 4) - gs_risz(ii + 1)) * scalax)
                        Else
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, gs_pascal * scalax)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(ii)), fontetesti, pennatesti, r, stringa)
                        g.DrawLine(pennafondo, r.Left, r.Bottom, r.Right, r.Bottom)
                    End If
                Next
            End If
        End If

        ' A new 2-pixel pen is created for the chart frames and disposed at the end of the method.
        fontetesti.Dispose()
        penna = New Drawing.Pen(Drawing.Color.Black, 2)
        'disegnamo le caselle dei grafici
        g.DrawRectangle(penna, rquotegr)

        ' Each method column follows one pattern. If its enable flag is off, the column is marked
        ' not available. If the flag is on and the method has a sand flag, the no-sand panel is
        ' drawn when that flag is off. Otherwise DisegnaGrafico plots the method's result array in
        ' the method's own colour. The frame is drawn after the chart so it stays on top.
        If gs_spt_dr_skempt Then
            If gs_spt_drskempt_sisab Then
                Call DisegnaGrafico(gs_risspt_dr_skempt, rskemptgr, g, Drawing.Color.FromArgb(255, 170, 0, 0))
            Else
                Call DisegnaGraficoNoSabbia(rskemptgr, g)
            End If
        Else
            Call DisegnaGraficoNonDisponibile(rskemptgr, g)
        End If
        g.DrawRectangle(penna, rskemptgr)
        If gs_spt_dr_gibhol Then
            Call DisegnaGrafico(gs_risspt_dr_gibhol, rgibholgr, g, Drawing.Color.FromArgb(255, 255, 0, 0))
        Else
            Call DisegnaGraficoNonDisponibile(rgibholgr, g)
        End If
        g.DrawRectangle(penna, rgibholgr)
        If gs_spt_dr_meyerh Then
            Call DisegnaGrafico(gs_risspt_dr_meyerh, rmeyerhgr, g, Drawing.Color.FromArgb(255, 255, 77, 32))
        Else
            Call DisegnaGraficoNonDisponibile(rmeyerhgr, g)
        End If
        g.DrawRectangle(penna, rmeyerhgr)
        If gs_spt_dr_bazara Then
            Call DisegnaGrafico(gs_risspt_dr_bazara, rbazaragr, g, Drawing.Color.FromArgb(255, 255, 130, 32))
        Else
            Call DisegnaGraficoNonDisponibile(rbazaragr, g)
        End If
        g.DrawRectangle(penna, rbazaragr)
        If gs_spt_dr_cubish Then
            Call DisegnaGrafico(gs_risspt_dr_cubish, rcubishgr, g, Drawing.Color.FromArgb(255, 255, 187, 32))
        Else
            Call DisegnaGraficoNonDisponibile(rcubishgr, g)
        End If
        g.DrawRectangle(penna, rcubishgr)
        If gs_spt_dr_scmeze Then
            If gs_spt_drscmeze_sisab Then
                Call DisegnaGrafico(gs_risspt_dr_scmeze, rscmezegr, g, Drawing.Color.FromArgb(255, 255, 225, 30))
            Else
                Call DisegnaGraficoNoSabbia(rscmezegr, g)
            End If
        Else
            Call DisegnaGraficoNonDisponibile(rscmezegr, g)
        End If
        g.DrawRectangle(penna, rscmezegr)
        ' The mean column is marked not available only when all six method flags are off. If any
        ' one flag is on, even for a method whose sand flag is off, gs_risspt_dr_medio is plotted.
        If (gs_spt_dr_skempt = 0) And (gs_spt_dr_gibhol = 0) And _
                (gs_spt_dr_meyerh = 0) And (gs_spt_dr_bazara = 0) And _
                (gs_spt_dr_cubish = 0) And (gs_spt_dr_scmeze = 0) Then
            Call DisegnaGraficoNonDisponibile(rmediogr, g)
        Else
            Call DisegnaGrafico(gs_risspt_dr_medio, rmediogr, g, Drawing.Color.FromArgb(255, 255, 255, 0))
        End If
        g.DrawRectangle(penna, rmediogr)
        ' Only objects created in this method are disposed; the shared Brushes.Red used for the
        ' notices is not.
        pennatesti.Dispose()
        pennafondo.Dispose()
        penna.Dispose()
        stringa.Dispose()
    End Sub

    ''' <summary>
    ''' Renders the relative-density sheet into a JPEG file nf of lar by alt pixels.
    ''' </summary>
    Public Sub SalvaDisegnoSptDr(ByVal nf As String, ByVal lar As Integer, ByVal alt As Integer)
        Dim im As Drawing.Bitmap
        Dim g As Drawing.Graphics
        Dim rf As Drawing.Rectangle

        im = New Drawing.Bitmap(lar, alt)
        g = Drawing.Graphics.FromImage(im)
        ' The bitmap is cleared to white because DisegnaSptDr fills only its title band itself.
        g.Clear(Drawing.Color.White)
        ' The drawing area is the whole bitmap; DisegnaSptDr applies its own 10-pixel margins
        ' inside it.
        rf = New Drawing.Rectangle(0, 0, im.Width, im.Height)

        Call DisegnaSptDr(g, rf)
        ' The Graphics is released once drawing is done and before the image is written; the
        ' bitmap is disposed after saving, so neither outlives the call.
        g.Dispose()

        im.Save(nf, Drawing.Imaging.ImageFormat.Jpeg)
        im.Dispose()
    End Sub

    ''' <summary>
    ''' Uses the same layout and depth axis as DisegnaSptDr, but for friction angle in degrees. The
    ''' depth column is followed by seven method columns and there is no mean column. The captions
    ''' use a fifth rather than a sixth of the caption row height.
    ''' </summary>
    Public Sub DisegnaSptFi_1(ByVal g As Drawing.Graphics, ByVal rf As Drawing.Rectangle)
        Dim stringa As Drawing.StringFormat
        Dim fontetesti As Drawing.Font
        Dim penna As Drawing.Pen
        Dim scalax As Single
        Dim pennafondo As Drawing.Pen
        Dim pennatesti As Drawing.Brush
        Dim pennafiltro As Drawing.Brush

        pennatesti = New Drawing.SolidBrush(Drawing.Color.DarkBlue)
        pennafondo = New Drawing.Pen(Drawing.Color.DarkBlue)
        'creazione dei rettangoli per il disegno
        Dim rtitolo As New Drawing.Rectangle(rf.X + 10, rf.Y + 10, rf.Width - 20, rf.Height / 10)
        Dim rquote As New Drawing.Rectangle(rtitolo.X, rtitolo.Bottom + 10, rtitolo.Width / 10, rf.Height / 12)
        Dim rshior2 As New Drawing.Rectangle(rquote.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        Dim rshiojnr As New Drawing.Rectangle(rshior2.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        Dim rpeckhansen As New Drawing.Rectangle(rshiojnr.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        Dim rosaiiwa As New Drawing.Rectangle(rpeckhansen.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        Dim rsowers As New Drawing.Rectangle(rosaiiwa.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        Dim rmeyerh1 As New Drawing.Rectangle(rsowers.Right, rquote.Top, (rtitolo.Width - rquote.Width) / 7, rquote.Height)
        ' The last method column takes the width remaining up to the title's right edge, absorbing
        ' the rounding of the six columns before it.
        Dim rmeyerh2 As New Drawing.Rectangle(rmeyerh1.Right, rquote.Top, rtitolo.Right - rmeyerh1.Right, rquote.Height)

        Dim rquotegr As New Drawing.Rectangle(rquote.X, rquote.Bottom, rquote.Width, rf.Bottom - 10 - rquote.Bottom)
        Dim rshior2gr As New Drawing.Rectangle(rshior2.X, rshior2.Bottom, rshior2.Width, rf.Bottom - 10 - rshior2.Bottom)
        Dim rshiojnrgr As New Drawing.Rectangle(rshiojnr.X, rshiojnr.Bottom, rshiojnr.Width, rf.Bottom - 10 - rshiojnr.Bottom)
        Dim rpeckhansengr As New Drawing.Rectangle(rpeckhansen.X, rpeckhansen.Bottom, rpeckhansen.Width, rf.Bottom - 10 - rpeckhansen.Bottom)
        Dim rosaiiwagr As New Drawing.Rectangle(rosaiiwa.X, rosaiiwa.Bottom, rosaiiwa.Width, rf.Bottom - 10 - rosaiiwa.Bottom)
        Dim rsowersgr As New Drawing.Rectangle(rsowers.X, rsowers.Bottom, rsowers.Width, rf.Bottom - 10 - rsowers.Bottom)
        Dim rmeyerh1gr As New Drawing.Rectangle(rmeyerh1.X, rmeyerh1.Bottom, rmeyerh1.Width, rf.Bottom - 10 - rmeyerh1.Bottom)
        Dim rmeyerh2gr As New Drawing.Rectangle(rmeyerh2.X, rmeyerh2.Bottom, rmeyerh2.Width, rf.Bottom - 10 - rmeyerh2.Bottom)

        Dim ii As Integer
        Dim r As Drawing.RectangleF

        stringa = New Drawing.StringFormat(Drawing.StringFormatFlags.LineLimit)
        penna = New Drawing.Pen(Drawing.Color.Black, 2)
        'riempimento sfondo titolo
        pennafiltro = New Drawing.Drawing2D.LinearGradientBrush(rtitolo, Drawing.Color.FromArgb(255, 137, 172, 228), Drawing.Color.White, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(pennafiltro, rtitolo)
        pennafiltro.Dispose()
        'titolo
        fontetesti = New Drawing.Font("Times new roman", CSng(rtitolo.Height / 4), Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
        stringa.Alignment = Drawing.StringAlignment.Center
        stringa.LineAlignment = Drawing.StringAlignment.Center
        r = New Drawing.RectangleF(rtitolo.X, rtitolo.Y, rtitolo.Width, rtitolo.Height)
        If gs_punpro = TipoProva.spt Then
            g.DrawString("Risultati Angolo di Attrito per la prova S.P.T. [gradi]", fontetesti, pennatesti, r, stringa)
        ElseIf gs_punpro = TipoProva.dp Then
            g.DrawString("Risultati Angolo di Attrito per la prova D.P. [gradi]", fontetesti, pennatesti, r, stringa)
        End If
        fontetesti.Dispose()
        g.DrawRectangle(penna, rtitolo)
        'titoli dei grafici
        fontetesti = New Drawing.Font("Times new roman", CSng(rquote.Height / 5), Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
        penna.Dispose()
        penna = New Drawing.Pen(Drawing.Color.Black, 2)
        If g_dp.DemoAttiva Then
            stringa.Alignment = Drawing.StringAlignment.Center
            stringa.LineAlignment = Drawing.StringAlignment.Far
            g.DrawString("Versione DEMO", fontetesti, Drawing.Brushes.Red, r, stringa)
        End If
        stringa.Alignment = Drawing.StringAlignment.Center
        stringa.LineAlignment = Drawing.StringAlignment.Center
        r = New Drawing.RectangleF(rquote.X, rquote.Y, rquote.Width, rquote.Height)
        g.DrawString("Quote", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rquote)
        r = New Drawing.RectangleF(rshior2.X, rshior2.Y, rshior2.Width, rshior2.Height)
        g.DrawString("Shioi & Fukuni RBS", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rshior2)
        r = New Drawing.RectangleF(rshiojnr.X, rshiojnr.Y, rshiojnr.Width, rshiojnr.Height)
        g.DrawString("Shioi & Fukuni JNR", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rshiojnr)
        r = New Drawing.RectangleF(rpeckhansen.X, rpeckhansen.Y, rpeckhansen.Width, rpeckhansen.Height)
        g.DrawString("Peck, Hansen & Thorburn", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rpeckhansen)
        r = New Drawing.RectangleF(rosaiiwa.X, rosaiiwa.Y, rosaiiwa.Width, rosaiiwa.Height)
        g.DrawString("Owasaki & Iwasaki", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rosaiiwa)
        r = New Drawing.RectangleF(rsowers.X, rsowers.Y, rsowers.Width, rsowers.Height)
        g.DrawString("Sowers", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rsowers)
        r = New Drawing.RectangleF(rmeyerh1.X, rmeyerh1.Y, rmeyerh1.Width, rmeyerh1.Height)
        g.DrawString("Meyerhof (<5% limo)", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rmeyerh1)
        r = New Drawing.RectangleF(rmeyerh2.X, rmeyerh2.Y, rmeyerh2.Width, rmeyerh2.Height)
        g.DrawString("Meyerhof (>5% limo)", fontetesti, pennatesti, r, stringa)
        g.DrawRectangle(penna, rmeyerh2)

        ' As in DisegnaSptDr, an empty result set stops here with a notice, because the scale
        ' would otherwise read gs_risz(-1).
        If gs_numris <= 0 Then
            r = New Drawing.RectangleF(rquote.X, rquote.Bottom, rtitolo.Width, 200)
            g.DrawString("Calcoli non eseguiti", fontetesti, Drawing.Brushes.Red, r, stringa)
            g.DrawRectangle(penna, Drawing.Rectangle.Round(r))
            fontetesti.Dispose() : penna.Dispose() : pennatesti.Dispose() : pennafondo.Dispose() : stringa.Dispose()
            Exit Sub
        End If

        fontetesti.Dispose()
        penna.Dispose()
        ' This is the same depth scale as the relative-density sheet: the gs_risz span plus one
        ' gs_pascal step, spread over the column height.
        scalax = rquotegr.Height / (gs_risz(0) - gs_risz(gs_numris - 1) + gs_pascal)
        fontetesti = New Drawing.Font("Times new roman", 15, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
        stringa.Alignment = Drawing.StringAlignment.Center
        stringa.LineAlignment = Drawing.StringAlignment.Near
        'disegnamo le quote
        If gs_pundov = TipoOrizz.cpass Then
            For ii = 0 To gs_numris - 1
                If (ii <> gs_numris - 1) Then
                    r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii) - gs_risz(ii + 1)) * scalax)
                Else
                    r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, gs_pascal * scalax)
                End If
                g.DrawString(String.Format("{0:N2}", gs_risz(ii)), fontetesti, pennatesti, r, stringa)
                g.DrawLine(pennafondo, r.Left, r.Bottom, r.Right, r.Bottom)
            Next
        ElseIf gs_pundov = 1 Then
            If gs_pascal > 0.5 Then
                For ii = 0 To gs_numris - 1
                    If (ii <> gs_numris - 1) Then
                        r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii) - gs_risz(ii + 1)) * scalax)
                    Else
                        r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, gs_pascal * scalax)
                    End If
                    g.DrawString(String.Format("{0:N2}", gs_risz(ii)), fontetesti, pennatesti, r, stringa)
                    g.DrawLine(pennafondo, r.Left, r.Bottom, r.Right, r.Bottom)
                Next
            ElseIf gs_pascal > 0.1 And gs_pascal <= 0.5 Then
                For ii = 0 To gs_numris - 1
                    ' Rows are grouped by four, as in DisegnaSptDr. When fewer than five rows
                    ' exist, the first band reaches the bottom of the scale, one gs_pascal below
                    ' the last depth.
                    If ii Mod 4 = 0 Then
                        If ii = 0 Then
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii) - If(ii + 4 < gs_numris, gs_risz(ii + 4), gs_risz(gs_numris - 1) - gs_pascal)) * scalax)
                        ElseIf ii <> gs_numris - 1 Then
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii - 3) - gs_risz(ii + 1)) * scalax)
                        Else
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, gs_pascal * scalax)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(ii)), fontetesti, pennatesti, r, stringa)
                        g.DrawLine(pennafondo, r.Left, r.Bottom, r.Right, r.Bottom)
                    End If
                Next
            ElseIf gs_pascal = 0.1 Then
                For ii = 0 To gs_numris - 1
                    If ii Mod 5 = 0 Then
                        If ii = 0 Then
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii) - If(ii + 5 < gs_numris, gs_risz(ii + 5), gs_risz(gs_numris - 1) - gs_pascal)) * scalax)
                        ElseIf ii <> gs_numris - 1 Then
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, (gs_risz(ii - 4) - gs_risz(ii + 1)) * scalax)
                        Else
                            r = New Drawing.RectangleF(rquotegr.Left, rquotegr.Top + (gs_risz(0) - gs_risz(ii)) * scalax, rquotegr.Width, gs_pascal * scalax)
                        End If
                        g.DrawString(String.Format("{0:N2}", gs_risz(ii)), fontetesti, pennatesti, r, stringa)
                        g.DrawLine(pennafondo, r.Left, r.Bottom, r.Right, r.Bottom)
                    End If
                Next
            End If
        End If

        fontetesti.Dispose()
        penna = New Drawing.Pen(Drawing.Color.Black, 2)
        'disegnamo le caselle dei grafici
        g.DrawRectangle(penna, rquotegr)
        ' The first three method columns have no sand flag, so they are either plotted or marked
        ' not available. The next four also check a sand flag and show the no-sand panel when it
        ' is off.
        If gs_spt_fi_shifukrbs Then
            Call DisegnaGrafico(gs_risspt_fi_shifukrbs, rshior2gr, g, Drawing.Color.FromArgb(255, 255, 115, 0))
        Else
            Call DisegnaGraficoNonDisponibile(rshior2gr, g)
        End If
        g.DrawRectangle(penna, rshior2gr)
        If gs_spt_fi_shifukjnr Then
            Call DisegnaGrafico(gs_risspt_fi_shifukjnr, rshiojnrgr, g, Drawing.Color.FromArgb(255, 235, 50, 45))
        Else
            Call DisegnaGraficoNonDisponibile(rshiojnrgr, g)
        End If
        g.DrawRectangle(penna, rshiojnrgr)
        If gs_spt_fi_peckhan Then
            Call DisegnaGrafico(gs_risspt_fi_peckhan, rpeckhansengr, g, Drawing.Color.FromArgb(255, 128, 0, 64))
        Else
            Call DisegnaGraficoNonDisponibile(rpeckhansengr, g)
        End If
        g.DrawRectangle(penna, rpeckhansengr)
        If gs_spt_fi_owaiwa Then
            If gs_spt_fiowaiwa_sisab Then
                Call DisegnaGrafico(gs_risspt_fi_owaiwa, rosaiiwagr, g, Drawing.Color.FromArgb(255, 0, 64, 128))
            Else
                Call DisegnaGraficoNoSabbia(rosaiiwagr, g)
            End If
        Else
            Call DisegnaGraficoNonDisponibile(rosaiiwagr, g)
        End If
        g.DrawRectangle(penna, rosaiiwagr)
        If gs_spt_fi_sowers Then
            If gs_spt_fisowers_sisab Then
                Call DisegnaGrafico(gs_risspt_fi_sowers, rsowersgr, g, Drawing.Color.FromArgb(255, 0, 128, 255))
            Else
                Call DisegnaGraficoNoSabbia(rsowersgr, g)
            End If
        Else
            Call DisegnaGraficoNonDisponibile(rsowersgr, g)
        End If
        g.DrawRectangle(penna, rsowersgr)
        If gs_spt_fi_meyer1 Then
            If gs_spt_fimeyer1_sisab Then
                Call DisegnaGrafico(gs_risspt_fi_meyer1, rmeyerh1gr, g, Drawing.Color.FromArgb(255, 0, 217, 217))
            Else
                Call DisegnaGraficoNoSabbia(rmeyerh1gr, g)
            End If
        Else
            Call DisegnaGraficoNonDisponibile(rmeyerh1gr, g)
        End If
        g.DrawRectangle(penna, rmeyerh1gr)
        If gs_spt_fi_meyer2 Then
            If gs_spt_fimeyer2_sisab Then
                Call DisegnaGrafico(gs_risspt_fi_meyer2, rmeyerh2gr, g, Drawing.Color.FromArgb(255, 113, 255, 113))
            Else
                Call DisegnaGraficoNoSabbia(rmeyerh2gr, g)
            End If
        Else
            Call DisegnaGraficoNonDisponibile(rmeyerh2gr, g)
        End If
        g.DrawRectangle(penna, rmeyerh2gr)

        ' There is no exit between the charts and here, so the four remaining objects are released
        ' at this point.
        pennatesti.Dispose()
        pennafondo.Dispose()
        penna.Dispose()
        stringa.Dispose()
    End Sub

End Module
